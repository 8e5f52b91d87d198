Partial Public Class FrmLogin
    Inherits System.Windows.Forms.Form

    'Form이 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlLogin As System.Windows.Forms.Panel
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents txtUserPass As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents labVer As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlImpo As System.Windows.Forms.Panel
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labVer2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnloginSel As System.Windows.Forms.Button
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BtnConn1 As System.Windows.Forms.Button
    Friend WithEvents pnlUpgrade As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents progBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbOS As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPicel As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnConn2 As System.Windows.Forms.Button
    Friend WithEvents ProgressBarLogin As System.Windows.Forms.ProgressBar
    Friend WithEvents CmbProdGubun As System.Windows.Forms.ComboBox
    Friend WithEvents Btnlogin As System.Windows.Forms.Button

#Region " Windows Form 디자이너에서 생성한 코드 "

    'Windows Form 디자이너에 필요합니다.
    'Windows Form 디자이너를 사용하여 수정하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLogin))
        Me.pnlLogin = New System.Windows.Forms.Panel
        Me.CmbProdGubun = New System.Windows.Forms.ComboBox
        Me.BtnConn2 = New System.Windows.Forms.Button
        Me.BtnloginSel = New System.Windows.Forms.Button
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtID = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.pnlUser = New System.Windows.Forms.Panel
        Me.ProgressBarLogin = New System.Windows.Forms.ProgressBar
        Me.CmbPicel = New System.Windows.Forms.ComboBox
        Me.CmbOS = New System.Windows.Forms.ComboBox
        Me.BtnConn1 = New System.Windows.Forms.Button
        Me.Btnlogin = New System.Windows.Forms.Button
        Me.labVer = New System.Windows.Forms.Label
        Me.txtUserPass = New System.Windows.Forms.TextBox
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.chkSave = New System.Windows.Forms.CheckBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.PnlImpo = New System.Windows.Forms.Panel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.BtnOK = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.labVer2 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.pnlUpgrade = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.progBar = New System.Windows.Forms.ProgressBar
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlLogin.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        Me.PnlImpo.SuspendLayout()
        Me.pnlUpgrade.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLogin
        '
        Me.pnlLogin.BackColor = System.Drawing.Color.White
        Me.pnlLogin.Controls.Add(Me.CmbProdGubun)
        Me.pnlLogin.Controls.Add(Me.BtnConn2)
        Me.pnlLogin.Controls.Add(Me.BtnloginSel)
        Me.pnlLogin.Controls.Add(Me.txtPass)
        Me.pnlLogin.Controls.Add(Me.txtID)
        Me.pnlLogin.Controls.Add(Me.PictureBox1)
        Me.pnlLogin.Controls.Add(Me.PictureBox2)
        Me.pnlLogin.Location = New System.Drawing.Point(0, 0)
        Me.pnlLogin.Name = "pnlLogin"
        Me.pnlLogin.Size = New System.Drawing.Size(239, 347)
        '
        'CmbProdGubun
        '
        Me.CmbProdGubun.Items.Add("WINDOWS CE")
        Me.CmbProdGubun.Items.Add("POCKET PC")
        Me.CmbProdGubun.Items.Add("WINDOWS MOBILE")
        Me.CmbProdGubun.Location = New System.Drawing.Point(57, 116)
        Me.CmbProdGubun.Name = "CmbProdGubun"
        Me.CmbProdGubun.Size = New System.Drawing.Size(106, 23)
        Me.CmbProdGubun.TabIndex = 46
        '
        'BtnConn2
        '
        Me.BtnConn2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnConn2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnConn2.ForeColor = System.Drawing.Color.Black
        Me.BtnConn2.Location = New System.Drawing.Point(157, 200)
        Me.BtnConn2.Name = "BtnConn2"
        Me.BtnConn2.Size = New System.Drawing.Size(79, 20)
        Me.BtnConn2.TabIndex = 37
        Me.BtnConn2.Text = "인터넷 연결"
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
        Me.PictureBox2.Location = New System.Drawing.Point(0, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(240, 320)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picMain
        '
        Me.picMain.Image = CType(resources.GetObject("picMain.Image"), System.Drawing.Image)
        Me.picMain.Location = New System.Drawing.Point(0, 1)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(240, 320)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnlUser
        '
        Me.pnlUser.BackColor = System.Drawing.Color.White
        Me.pnlUser.Controls.Add(Me.ProgressBarLogin)
        Me.pnlUser.Controls.Add(Me.CmbPicel)
        Me.pnlUser.Controls.Add(Me.CmbOS)
        Me.pnlUser.Controls.Add(Me.BtnConn1)
        Me.pnlUser.Controls.Add(Me.Btnlogin)
        Me.pnlUser.Controls.Add(Me.labVer)
        Me.pnlUser.Controls.Add(Me.txtUserPass)
        Me.pnlUser.Controls.Add(Me.txtUserID)
        Me.pnlUser.Controls.Add(Me.chkSave)
        Me.pnlUser.Controls.Add(Me.picMain)
        Me.pnlUser.Location = New System.Drawing.Point(249, 0)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(241, 347)
        Me.pnlUser.Visible = False
        '
        'ProgressBarLogin
        '
        Me.ProgressBarLogin.Location = New System.Drawing.Point(0, 230)
        Me.ProgressBarLogin.Name = "ProgressBarLogin"
        Me.ProgressBarLogin.Size = New System.Drawing.Size(240, 16)
        Me.ProgressBarLogin.Visible = False
        '
        'CmbPicel
        '
        Me.CmbPicel.Items.Add("WINDOWS CE")
        Me.CmbPicel.Items.Add("POCKET PC")
        Me.CmbPicel.Items.Add("WINDOWS MOBILE")
        Me.CmbPicel.Location = New System.Drawing.Point(124, 128)
        Me.CmbPicel.Name = "CmbPicel"
        Me.CmbPicel.Size = New System.Drawing.Size(115, 23)
        Me.CmbPicel.TabIndex = 45
        '
        'CmbOS
        '
        Me.CmbOS.Location = New System.Drawing.Point(57, 128)
        Me.CmbOS.Name = "CmbOS"
        Me.CmbOS.Size = New System.Drawing.Size(63, 23)
        Me.CmbOS.TabIndex = 39
        '
        'BtnConn1
        '
        Me.BtnConn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnConn1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnConn1.ForeColor = System.Drawing.Color.Black
        Me.BtnConn1.Location = New System.Drawing.Point(158, 209)
        Me.BtnConn1.Name = "BtnConn1"
        Me.BtnConn1.Size = New System.Drawing.Size(79, 20)
        Me.BtnConn1.TabIndex = 36
        Me.BtnConn1.Text = "인터넷 연결"
        '
        'Btnlogin
        '
        Me.Btnlogin.BackColor = System.Drawing.Color.LightBlue
        Me.Btnlogin.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Btnlogin.ForeColor = System.Drawing.Color.Black
        Me.Btnlogin.Location = New System.Drawing.Point(165, 153)
        Me.Btnlogin.Name = "Btnlogin"
        Me.Btnlogin.Size = New System.Drawing.Size(72, 51)
        Me.Btnlogin.TabIndex = 6
        Me.Btnlogin.Text = "로그인"
        '
        'labVer
        '
        Me.labVer.BackColor = System.Drawing.Color.White
        Me.labVer.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.labVer.ForeColor = System.Drawing.Color.Red
        Me.labVer.Location = New System.Drawing.Point(8, 35)
        Me.labVer.Name = "labVer"
        Me.labVer.Size = New System.Drawing.Size(119, 14)
        Me.labVer.Text = "Ver. 1.1.1"
        '
        'txtUserPass
        '
        Me.txtUserPass.BackColor = System.Drawing.Color.White
        Me.txtUserPass.ForeColor = System.Drawing.Color.Black
        Me.txtUserPass.Location = New System.Drawing.Point(57, 181)
        Me.txtUserPass.Name = "txtUserPass"
        Me.txtUserPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPass.Size = New System.Drawing.Size(104, 23)
        Me.txtUserPass.TabIndex = 5
        '
        'txtUserID
        '
        Me.txtUserID.BackColor = System.Drawing.Color.White
        Me.txtUserID.ForeColor = System.Drawing.Color.Black
        Me.txtUserID.Location = New System.Drawing.Point(57, 153)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(104, 23)
        Me.txtUserID.TabIndex = 4
        '
        'chkSave
        '
        Me.chkSave.BackColor = System.Drawing.Color.White
        Me.chkSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.chkSave.ForeColor = System.Drawing.Color.Black
        Me.chkSave.Location = New System.Drawing.Point(57, 211)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(101, 19)
        Me.chkSave.TabIndex = 3
        Me.chkSave.Text = "ID PW 저장"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem6)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.Text = "메뉴(M)"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "제품정보"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "최신버젼 재설치"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "데이터 초기화"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "키보드"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "종료"
        '
        'PnlImpo
        '
        Me.PnlImpo.BackColor = System.Drawing.Color.White
        Me.PnlImpo.Controls.Add(Me.PictureBox3)
        Me.PnlImpo.Controls.Add(Me.BtnOK)
        Me.PnlImpo.Controls.Add(Me.Label5)
        Me.PnlImpo.Controls.Add(Me.Label4)
        Me.PnlImpo.Controls.Add(Me.Label3)
        Me.PnlImpo.Controls.Add(Me.labVer2)
        Me.PnlImpo.Controls.Add(Me.Label2)
        Me.PnlImpo.Location = New System.Drawing.Point(503, 3)
        Me.PnlImpo.Name = "PnlImpo"
        Me.PnlImpo.Size = New System.Drawing.Size(239, 296)
        Me.PnlImpo.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(56, 46)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(132, 86)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(57, 233)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(127, 30)
        Me.BtnOK.TabIndex = 9
        Me.BtnOK.Text = "OK"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(42, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 20)
        Me.Label5.Text = "Http://www.erpvendor.example"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(30, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(187, 20)
        Me.Label4.Text = "Present by info@erpvendor.example"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(34, 162)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(179, 20)
        Me.Label3.Text = "CopyRight 1990 by VelmeTor"
        '
        'labVer2
        '
        Me.labVer2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.labVer2.ForeColor = System.Drawing.Color.Red
        Me.labVer2.Location = New System.Drawing.Point(133, 140)
        Me.labVer2.Name = "labVer2"
        Me.labVer2.Size = New System.Drawing.Size(87, 14)
        Me.labVer2.Text = "Ver. 1.1.1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(37, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "MJ-PDA Version"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Icon))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Icon))
        '
        'pnlUpgrade
        '
        Me.pnlUpgrade.BackColor = System.Drawing.Color.White
        Me.pnlUpgrade.Controls.Add(Me.Label10)
        Me.pnlUpgrade.Controls.Add(Me.Label9)
        Me.pnlUpgrade.Controls.Add(Me.Label8)
        Me.pnlUpgrade.Controls.Add(Me.Label7)
        Me.pnlUpgrade.Controls.Add(Me.Label6)
        Me.pnlUpgrade.Controls.Add(Me.progBar)
        Me.pnlUpgrade.Controls.Add(Me.lblTitle)
        Me.pnlUpgrade.Controls.Add(Me.Label1)
        Me.pnlUpgrade.Location = New System.Drawing.Point(754, 3)
        Me.pnlUpgrade.Name = "pnlUpgrade"
        Me.pnlUpgrade.Size = New System.Drawing.Size(239, 296)
        Me.pnlUpgrade.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 198)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(226, 16)
        Me.Label10.Text = "4. 재설치 시작 (진행상태 표시)"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 178)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(226, 16)
        Me.Label9.Text = "3. 설치 폴더 지정 -> OK"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(7, 158)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(226, 16)
        Me.Label8.Text = "2. 다시 설치 물음 -> OK"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(226, 16)
        Me.Label7.Text = "1. 다운로드 완료 후 자동 설치 시작"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(2, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(233, 20)
        Me.Label6.Text = "설치파일 다운로드 중..."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'progBar
        '
        Me.progBar.Location = New System.Drawing.Point(6, 116)
        Me.progBar.Name = "progBar"
        Me.progBar.Size = New System.Drawing.Size(227, 16)
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(75, 95)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(159, 20)
        Me.lblTitle.Text = "Label6"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 17)
        Me.Label1.Text = "진행상태 : "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 413)
        Me.Controls.Add(Me.pnlUpgrade)
        Me.Controls.Add(Me.PnlImpo)
        Me.Controls.Add(Me.pnlUser)
        Me.Controls.Add(Me.pnlLogin)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmLogin"
        Me.Text = "meldebex"
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlUser.ResumeLayout(False)
        Me.PnlImpo.ResumeLayout(False)
        Me.pnlUpgrade.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
