<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoginEmp
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLoginEmp))
        Me.pnlUser = New System.Windows.Forms.Panel
        Me.BtnIntConn = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgressBarLogin = New System.Windows.Forms.ProgressBar
        Me.CmbPicel = New System.Windows.Forms.ComboBox
        Me.CmbOS = New System.Windows.Forms.ComboBox
        Me.Btnlogin = New System.Windows.Forms.Button
        Me.labVer = New System.Windows.Forms.Label
        Me.txtUserPass = New System.Windows.Forms.TextBox
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.chkSave = New System.Windows.Forms.CheckBox
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuLicense = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlUser.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' pnlUser
        ' 
        Me.pnlUser.BackColor = System.Drawing.Color.White
        Me.pnlUser.Controls.Add(Me.BtnIntConn)
        Me.pnlUser.Controls.Add(Me.Label1)
        Me.pnlUser.Controls.Add(Me.ProgressBarLogin)
        Me.pnlUser.Controls.Add(Me.CmbPicel)
        Me.pnlUser.Controls.Add(Me.CmbOS)
        Me.pnlUser.Controls.Add(Me.Btnlogin)
        Me.pnlUser.Controls.Add(Me.labVer)
        Me.pnlUser.Controls.Add(Me.txtUserPass)
        Me.pnlUser.Controls.Add(Me.txtUserID)
        Me.pnlUser.Controls.Add(Me.chkSave)
        Me.pnlUser.Controls.Add(Me.picMain)
        Me.pnlUser.Location = New System.Drawing.Point(3, 3)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(241, 347)
        ' 
        ' BtnIntConn
        ' 
        Me.BtnIntConn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnIntConn.Font = New System.Drawing.Font("Tahoma", 8!, System.Drawing.FontStyle.Regular)
        Me.BtnIntConn.ForeColor = System.Drawing.Color.Black
        Me.BtnIntConn.Location = New System.Drawing.Point(165, 208)
        Me.BtnIntConn.Name = "BtnIntConn"
        Me.BtnIntConn.Size = New System.Drawing.Size(72, 21)
        Me.BtnIntConn.TabIndex = 203
        Me.BtnIntConn.Text = "인터넷연결"
        ' 
        ' Label1
        ' 
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 17)
        Me.Label1.Text = "(직원)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ' 
        ' ProgressBarLogin
        ' 
        Me.ProgressBarLogin.Location = New System.Drawing.Point(0, 229)
        Me.ProgressBarLogin.Name = "ProgressBarLogin"
        Me.ProgressBarLogin.Size = New System.Drawing.Size(240, 16)
        Me.ProgressBarLogin.Visible = False
        ' 
        ' CmbPicel
        ' 
        Me.CmbPicel.Items.Add("240*320 CE")
        Me.CmbPicel.Items.Add("240*320")
        Me.CmbPicel.Items.Add("480*640")
        Me.CmbPicel.Items.Add("480*800")
        Me.CmbPicel.Location = New System.Drawing.Point(124, 127)
        Me.CmbPicel.Name = "CmbPicel"
        Me.CmbPicel.Size = New System.Drawing.Size(115, 23)
        Me.CmbPicel.TabIndex = 45
        ' 
        ' CmbOS
        ' 
        Me.CmbOS.Items.Add("CE")
        Me.CmbOS.Items.Add("WM")
        Me.CmbOS.Items.Add("PPC")
        Me.CmbOS.Location = New System.Drawing.Point(57, 127)
        Me.CmbOS.Name = "CmbOS"
        Me.CmbOS.Size = New System.Drawing.Size(63, 23)
        Me.CmbOS.TabIndex = 39
        ' 
        ' Btnlogin
        ' 
        Me.Btnlogin.BackColor = System.Drawing.Color.LightBlue
        Me.Btnlogin.Enabled = False
        Me.Btnlogin.Font = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
        Me.Btnlogin.ForeColor = System.Drawing.Color.Black
        Me.Btnlogin.Location = New System.Drawing.Point(165, 152)
        Me.Btnlogin.Name = "Btnlogin"
        Me.Btnlogin.Size = New System.Drawing.Size(72, 51)
        Me.Btnlogin.TabIndex = 6
        Me.Btnlogin.Text = "로그인"
        ' 
        ' labVer
        ' 
        Me.labVer.BackColor = System.Drawing.Color.White
        Me.labVer.Font = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
        Me.labVer.ForeColor = System.Drawing.Color.Red
        Me.labVer.Location = New System.Drawing.Point(3, 28)
        Me.labVer.Name = "labVer"
        Me.labVer.Size = New System.Drawing.Size(140, 21)
        Me.labVer.Text = "Ver. 1.1.1"
        ' 
        ' txtUserPass
        ' 
        Me.txtUserPass.BackColor = System.Drawing.Color.White
        Me.txtUserPass.ForeColor = System.Drawing.Color.Black
        Me.txtUserPass.Location = New System.Drawing.Point(57, 180)
        Me.txtUserPass.Name = "txtUserPass"
        Me.txtUserPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPass.Size = New System.Drawing.Size(104, 23)
        Me.txtUserPass.TabIndex = 5
        ' 
        ' txtUserID
        ' 
        Me.txtUserID.BackColor = System.Drawing.Color.White
        Me.txtUserID.ForeColor = System.Drawing.Color.Black
        Me.txtUserID.Location = New System.Drawing.Point(57, 151)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(104, 23)
        Me.txtUserID.TabIndex = 4
        ' 
        ' chkSave
        ' 
        Me.chkSave.BackColor = System.Drawing.Color.White
        Me.chkSave.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.chkSave.ForeColor = System.Drawing.Color.Black
        Me.chkSave.Location = New System.Drawing.Point(57, 210)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(101, 19)
        Me.chkSave.TabIndex = 3
        Me.chkSave.Text = "ID PW 저장"
        ' 
        ' picMain
        ' 
        Me.picMain.Image = (CType(resources.GetObject("picMain.Image"), System.Drawing.Image))
        Me.picMain.Location = New System.Drawing.Point(0, -1)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(240, 320)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ' 
        ' MenuItem4
        ' 
        Me.MenuItem4.Text = "제품정보"
        ' 
        ' MenuItem5
        ' 
        Me.MenuItem5.Text = "최신버전 재설치"
        ' 
        ' MenuItem2
        ' 
        Me.MenuItem2.Text = "데이터 초기화"
        ' 
        ' MenuItem1
        ' 
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.Text = "메뉴(M)"
        ' 
        ' MenuItem8
        ' 
        Me.MenuItem8.Text = "-"
        ' 
        ' MenuItem7
        ' 
        Me.MenuItem7.Text = "가입자ID 새로입력"
        ' 
        ' MenuItem9
        ' 
        Me.MenuItem9.Text = "장치ID확인"
        ' 
        ' MenuItem10
        ' 
        Me.MenuItem10.Text = "해상도 변경"
        ' 
        ' MenuItem6
        ' 
        Me.MenuItem6.Text = "종료"
        ' 
        ' MainMenu1
        ' 
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.mnuLicense)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem6)
        ' 
        ' mnuLicense
        ' 
        Me.mnuLicense.Enabled = False
        Me.mnuLicense.Text = "정품인증"
        ' 
        ' MenuItem3
        ' 
        Me.MenuItem3.Text = "키보드"
        ' 
        ' FrmLoginEmp
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96, 96)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(335, 460)
        Me.Controls.Add(Me.pnlUser)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmLoginEmp"
        Me.Text = "직원 로그인"
        Me.pnlUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents ProgressBarLogin As System.Windows.Forms.ProgressBar
    Friend WithEvents CmbPicel As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOS As System.Windows.Forms.ComboBox
    Friend WithEvents Btnlogin As System.Windows.Forms.Button
    Friend WithEvents labVer As System.Windows.Forms.Label
    Friend WithEvents txtUserPass As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnIntConn As System.Windows.Forms.Button
    Friend WithEvents mnuLicense As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
End Class
