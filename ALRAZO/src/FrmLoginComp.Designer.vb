<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoginComp
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlLogin As System.Windows.Forms.Panel
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnloginSel As System.Windows.Forms.Button
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu2 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labVer As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnIntConn As System.Windows.Forms.Button
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlSvrInfo As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnConnectSvr As System.Windows.Forms.Button
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents CmbProdGubun As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLoginComp))
        Me.pnlLogin = New System.Windows.Forms.Panel()
        Me.BtnIntConn = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.labVer = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbProdGubun = New System.Windows.Forms.ComboBox()
        Me.BtnloginSel = New System.Windows.Forms.Button()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.MainMenu2 = New System.Windows.Forms.MainMenu()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.pnlSvrInfo = New System.Windows.Forms.Panel()
        Me.btnConnectSvr = New System.Windows.Forms.Button()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlLogin.SuspendLayout()
        Me.pnlSvrInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLogin
        '
        Me.pnlLogin.BackColor = System.Drawing.Color.White
        Me.pnlLogin.Controls.Add(Me.BtnIntConn)
        Me.pnlLogin.Controls.Add(Me.Label2)
        Me.pnlLogin.Controls.Add(Me.labVer)
        Me.pnlLogin.Controls.Add(Me.Label1)
        Me.pnlLogin.Controls.Add(Me.CmbProdGubun)
        Me.pnlLogin.Controls.Add(Me.BtnloginSel)
        Me.pnlLogin.Controls.Add(Me.txtPass)
        Me.pnlLogin.Controls.Add(Me.txtID)
        Me.pnlLogin.Controls.Add(Me.PictureBox1)
        Me.pnlLogin.Controls.Add(Me.PictureBox2)
        Me.pnlLogin.Location = New System.Drawing.Point(0, 3)
        Me.pnlLogin.Name = "pnlLogin"
        Me.pnlLogin.Size = New System.Drawing.Size(239, 347)
        '
        'BtnIntConn
        '
        Me.BtnIntConn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnIntConn.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnIntConn.ForeColor = System.Drawing.Color.Black
        Me.BtnIntConn.Location = New System.Drawing.Point(166, 116)
        Me.BtnIntConn.Name = "BtnIntConn"
        Me.BtnIntConn.Size = New System.Drawing.Size(70, 21)
        Me.BtnIntConn.TabIndex = 203
        Me.BtnIntConn.Text = "인터넷연결"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 18)
        Me.Label2.Text = "APP :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labVer
        '
        Me.labVer.BackColor = System.Drawing.Color.Transparent
        Me.labVer.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.labVer.ForeColor = System.Drawing.Color.Red
        Me.labVer.Location = New System.Drawing.Point(8, 29)
        Me.labVer.Name = "labVer"
        Me.labVer.Size = New System.Drawing.Size(119, 14)
        Me.labVer.Text = "Ver. 1.1.1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(226, 32)
        Me.Label1.Text = "※ 가온정보 홈페이지에 등록된 회원ID와 암호를 입력하세요."
        '
        'CmbProdGubun
        '
        Me.CmbProdGubun.Items.Add("천년경영CS")
        Me.CmbProdGubun.Items.Add("제조경영CS")
        Me.CmbProdGubun.Items.Add("제조경영ProCS")
        Me.CmbProdGubun.Location = New System.Drawing.Point(57, 116)
        Me.CmbProdGubun.Name = "CmbProdGubun"
        Me.CmbProdGubun.Size = New System.Drawing.Size(106, 23)
        Me.CmbProdGubun.TabIndex = 46
        '
        'BtnloginSel
        '
        Me.BtnloginSel.BackColor = System.Drawing.Color.LemonChiffon
        Me.BtnloginSel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnloginSel.ForeColor = System.Drawing.Color.Black
        Me.BtnloginSel.Location = New System.Drawing.Point(166, 142)
        Me.BtnloginSel.Name = "BtnloginSel"
        Me.BtnloginSel.Size = New System.Drawing.Size(70, 51)
        Me.BtnloginSel.TabIndex = 3
        Me.BtnloginSel.Text = "로그인"
        '
        'txtPass
        '
        Me.txtPass.BackColor = System.Drawing.Color.White
        Me.txtPass.ForeColor = System.Drawing.Color.Black
        Me.txtPass.Location = New System.Drawing.Point(57, 170)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(104, 23)
        Me.txtPass.TabIndex = 2
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.Color.White
        Me.txtID.ForeColor = System.Drawing.Color.Black
        Me.txtID.Location = New System.Drawing.Point(57, 142)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(104, 23)
        Me.txtID.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(-246, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 280)
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(240, 320)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem6)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.Text = "메뉴(M)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "제품정보"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "최신버전 재설치"
        '
        'MenuItem13
        '
        Me.MenuItem13.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "서버IP 직접입력"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "키보드"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "닫기"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Icon))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Icon))
        '
        'MainMenu2
        '
        Me.MainMenu2.MenuItems.Add(Me.MenuItem7)
        Me.MainMenu2.MenuItems.Add(Me.MenuItem11)
        Me.MainMenu2.MenuItems.Add(Me.MenuItem12)
        '
        'MenuItem7
        '
        Me.MenuItem7.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem7.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem7.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem7.Text = "메뉴(M)"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "제품정보"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "최신버전 재설치"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "데이터 초기화"
        '
        'MenuItem11
        '
        Me.MenuItem11.Text = "키보드"
        '
        'MenuItem12
        '
        Me.MenuItem12.Text = "종료"
        '
        'pnlSvrInfo
        '
        Me.pnlSvrInfo.BackColor = System.Drawing.Color.White
        Me.pnlSvrInfo.Controls.Add(Me.btnConnectSvr)
        Me.pnlSvrInfo.Controls.Add(Me.txtHost)
        Me.pnlSvrInfo.Controls.Add(Me.Label3)
        Me.pnlSvrInfo.Location = New System.Drawing.Point(257, 145)
        Me.pnlSvrInfo.Name = "pnlSvrInfo"
        Me.pnlSvrInfo.Size = New System.Drawing.Size(240, 90)
        Me.pnlSvrInfo.Visible = False
        '
        'btnConnectSvr
        '
        Me.btnConnectSvr.BackColor = System.Drawing.Color.LemonChiffon
        Me.btnConnectSvr.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnConnectSvr.ForeColor = System.Drawing.Color.Black
        Me.btnConnectSvr.Location = New System.Drawing.Point(186, 23)
        Me.btnConnectSvr.Name = "btnConnectSvr"
        Me.btnConnectSvr.Size = New System.Drawing.Size(51, 29)
        Me.btnConnectSvr.TabIndex = 4
        Me.btnConnectSvr.Text = "접속"
        '
        'txtHost
        '
        Me.txtHost.BackColor = System.Drawing.Color.White
        Me.txtHost.ForeColor = System.Drawing.Color.Black
        Me.txtHost.Location = New System.Drawing.Point(61, 26)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(121, 23)
        Me.txtHost.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 20)
        Me.Label3.Text = "서버 IP:"
        '
        'FrmLoginComp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(498, 413)
        Me.Controls.Add(Me.pnlSvrInfo)
        Me.Controls.Add(Me.pnlLogin)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmLoginComp"
        Me.Text = "가온정보"
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlSvrInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
