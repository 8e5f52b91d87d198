<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrder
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기에서는 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrder))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.BtnBig = New System.Windows.Forms.Button
        Me.DGMain = New System.Windows.Forms.DataGrid
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChkYhun = New System.Windows.Forms.CheckBox
        Me.ChkBo = New System.Windows.Forms.CheckBox
        Me.ChkChu = New System.Windows.Forms.CheckBox
        Me.ChkHwan = New System.Windows.Forms.CheckBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnSelect = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.DTdate2 = New System.Windows.Forms.DateTimePicker
        Me.DTdate1 = New System.Windows.Forms.DateTimePicker
        Me.Label86 = New System.Windows.Forms.Label
        Me.CmbKind = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbOffice = New System.Windows.Forms.ComboBox
        Me.BtnClose = New System.Windows.Forms.Button
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.BtnCusSelect = New System.Windows.Forms.Button
        Me.TxtCustom = New System.Windows.Forms.TextBox
        Me.CmbGubun = New System.Windows.Forms.ComboBox
        Me.BtnTxtClear3 = New System.Windows.Forms.Button
        Me.ChkMi = New System.Windows.Forms.CheckBox
        Me.PnlSelect = New System.Windows.Forms.Panel
        Me.PicSelect = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.PnlMain.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PnlSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "주문내역조회"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "키보드"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "닫기"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.Panel30)
        Me.PnlMain.Controls.Add(Me.Label9)
        Me.PnlMain.Controls.Add(Me.Label8)
        Me.PnlMain.Controls.Add(Me.Label7)
        Me.PnlMain.Controls.Add(Me.Label6)
        Me.PnlMain.Controls.Add(Me.Label5)
        Me.PnlMain.Controls.Add(Me.ChkYhun)
        Me.PnlMain.Controls.Add(Me.ChkBo)
        Me.PnlMain.Controls.Add(Me.ChkChu)
        Me.PnlMain.Controls.Add(Me.ChkHwan)
        Me.PnlMain.Controls.Add(Me.Panel7)
        Me.PnlMain.Controls.Add(Me.BtnSelect)
        Me.PnlMain.Controls.Add(Me.Panel3)
        Me.PnlMain.Controls.Add(Me.Panel1)
        Me.PnlMain.Controls.Add(Me.DTdate2)
        Me.PnlMain.Controls.Add(Me.DTdate1)
        Me.PnlMain.Controls.Add(Me.Label86)
        Me.PnlMain.Controls.Add(Me.CmbKind)
        Me.PnlMain.Controls.Add(Me.Panel4)
        Me.PnlMain.Controls.Add(Me.CmbOffice)
        Me.PnlMain.Controls.Add(Me.BtnClose)
        Me.PnlMain.Controls.Add(Me.TxtCusCode)
        Me.PnlMain.Controls.Add(Me.BtnCusSelect)
        Me.PnlMain.Controls.Add(Me.TxtCustom)
        Me.PnlMain.Controls.Add(Me.CmbGubun)
        Me.PnlMain.Controls.Add(Me.BtnTxtClear3)
        Me.PnlMain.Controls.Add(Me.ChkMi)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 311)
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel30.Controls.Add(Me.BtnBig)
        Me.Panel30.Controls.Add(Me.DGMain)
        Me.Panel30.Location = New System.Drawing.Point(4, 141)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(232, 129)
        '
        'BtnBig
        '
        Me.BtnBig.ForeColor = System.Drawing.Color.Black
        Me.BtnBig.Location = New System.Drawing.Point(2, 2)
        Me.BtnBig.Name = "BtnBig"
        Me.BtnBig.Size = New System.Drawing.Size(22, 20)
        Me.BtnBig.TabIndex = 160
        Me.BtnBig.Text = "B"
        '
        'DGMain
        '
        Me.DGMain.BackgroundColor = System.Drawing.Color.White
        Me.DGMain.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGMain.Location = New System.Drawing.Point(2, 2)
        Me.DGMain.Name = "DGMain"
        Me.DGMain.SelectionForeColor = System.Drawing.Color.Black
        Me.DGMain.Size = New System.Drawing.Size(228, 125)
        Me.DGMain.TabIndex = 72
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(220, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(15, 25)
        Me.Label9.Text = "연기"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(184, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 25)
        Me.Label8.Text = "보관"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(147, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 25)
        Me.Label7.Text = "취소"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(111, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 25)
        Me.Label6.Text = "완납"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(74, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 25)
        Me.Label5.Text = "미납"
        '
        'ChkYhun
        '
        Me.ChkYhun.Checked = True
        Me.ChkYhun.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkYhun.Location = New System.Drawing.Point(201, 53)
        Me.ChkYhun.Name = "ChkYhun"
        Me.ChkYhun.Size = New System.Drawing.Size(19, 17)
        Me.ChkYhun.TabIndex = 135
        '
        'ChkBo
        '
        Me.ChkBo.Checked = True
        Me.ChkBo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBo.Location = New System.Drawing.Point(165, 53)
        Me.ChkBo.Name = "ChkBo"
        Me.ChkBo.Size = New System.Drawing.Size(19, 17)
        Me.ChkBo.TabIndex = 134
        '
        'ChkChu
        '
        Me.ChkChu.Checked = True
        Me.ChkChu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkChu.Location = New System.Drawing.Point(128, 53)
        Me.ChkChu.Name = "ChkChu"
        Me.ChkChu.Size = New System.Drawing.Size(19, 17)
        Me.ChkChu.TabIndex = 133
        '
        'ChkHwan
        '
        Me.ChkHwan.Checked = True
        Me.ChkHwan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkHwan.Location = New System.Drawing.Point(92, 53)
        Me.ChkHwan.Name = "ChkHwan"
        Me.ChkHwan.Size = New System.Drawing.Size(19, 17)
        Me.ChkHwan.TabIndex = 132
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Location = New System.Drawing.Point(4, 51)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(48, 21)
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Location = New System.Drawing.Point(1, 1)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(46, 19)
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(3, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 14)
        Me.Label4.Text = "상   태"
        '
        'BtnSelect
        '
        Me.BtnSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnSelect.Location = New System.Drawing.Point(124, 272)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(54, 21)
        Me.BtnSelect.TabIndex = 122
        Me.BtnSelect.Text = "조회"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Location = New System.Drawing.Point(4, 74)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(48, 21)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(46, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 14)
        Me.Label3.Text = "사업장"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(48, 21)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(46, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 14)
        Me.Label1.Text = "구   분"
        '
        'DTdate2
        '
        Me.DTdate2.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTdate2.Location = New System.Drawing.Point(151, 119)
        Me.DTdate2.Name = "DTdate2"
        Me.DTdate2.Size = New System.Drawing.Size(87, 22)
        Me.DTdate2.TabIndex = 117
        Me.DTdate2.Value = New Date(2008, 3, 10, 0, 0, 0, 0)
        '
        'DTdate1
        '
        Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTdate1.Location = New System.Drawing.Point(53, 119)
        Me.DTdate1.Name = "DTdate1"
        Me.DTdate1.Size = New System.Drawing.Size(87, 22)
        Me.DTdate1.TabIndex = 116
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label86.Location = New System.Drawing.Point(139, 121)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(19, 19)
        Me.Label86.Text = "~"
        '
        'CmbKind
        '
        Me.CmbKind.Location = New System.Drawing.Point(4, 119)
        Me.CmbKind.Name = "CmbKind"
        Me.CmbKind.Size = New System.Drawing.Size(48, 23)
        Me.CmbKind.TabIndex = 114
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(4, 97)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(48, 21)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(46, 19)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 14)
        Me.Label2.Text = "거래처"
        '
        'CmbOffice
        '
        Me.CmbOffice.Location = New System.Drawing.Point(54, 74)
        Me.CmbOffice.Name = "CmbOffice"
        Me.CmbOffice.Size = New System.Drawing.Size(183, 23)
        Me.CmbOffice.TabIndex = 110
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(181, 272)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(54, 21)
        Me.BtnClose.TabIndex = 101
        Me.BtnClose.Text = "닫기"
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtCusCode.Location = New System.Drawing.Point(158, 97)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(20, 21)
        Me.TxtCusCode.TabIndex = 82
        Me.TxtCusCode.Visible = False
        '
        'BtnCusSelect
        '
        Me.BtnCusSelect.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnCusSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnCusSelect.Location = New System.Drawing.Point(197, 97)
        Me.BtnCusSelect.Name = "BtnCusSelect"
        Me.BtnCusSelect.Size = New System.Drawing.Size(39, 21)
        Me.BtnCusSelect.TabIndex = 81
        Me.BtnCusSelect.Text = "검색"
        '
        'TxtCustom
        '
        Me.TxtCustom.BackColor = System.Drawing.Color.White
        Me.TxtCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCustom.ForeColor = System.Drawing.Color.Black
        Me.TxtCustom.Location = New System.Drawing.Point(54, 97)
        Me.TxtCustom.Name = "TxtCustom"
        Me.TxtCustom.Size = New System.Drawing.Size(124, 21)
        Me.TxtCustom.TabIndex = 80
        '
        'CmbGubun
        '
        Me.CmbGubun.Location = New System.Drawing.Point(54, 28)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(183, 23)
        Me.CmbGubun.TabIndex = 78
        '
        'BtnTxtClear3
        '
        Me.BtnTxtClear3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear3.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear3.Location = New System.Drawing.Point(180, 97)
        Me.BtnTxtClear3.Name = "BtnTxtClear3"
        Me.BtnTxtClear3.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear3.TabIndex = 93
        Me.BtnTxtClear3.Text = "C"
        '
        'ChkMi
        '
        Me.ChkMi.Checked = True
        Me.ChkMi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMi.Location = New System.Drawing.Point(55, 53)
        Me.ChkMi.Name = "ChkMi"
        Me.ChkMi.Size = New System.Drawing.Size(19, 17)
        Me.ChkMi.TabIndex = 131
        '
        'PnlSelect
        '
        Me.PnlSelect.BackColor = System.Drawing.Color.White
        Me.PnlSelect.Controls.Add(Me.PicSelect)
        Me.PnlSelect.Location = New System.Drawing.Point(29, 389)
        Me.PnlSelect.Name = "PnlSelect"
        Me.PnlSelect.Size = New System.Drawing.Size(150, 42)
        Me.PnlSelect.Visible = False
        '
        'PicSelect
        '
        Me.PicSelect.Image = CType(resources.GetObject("PicSelect.Image"), System.Drawing.Image)
        Me.PicSelect.Location = New System.Drawing.Point(0, 0)
        Me.PicSelect.Name = "PicSelect"
        Me.PicSelect.Size = New System.Drawing.Size(150, 42)
        Me.PicSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Timer1
        '
        '
        'InputPanel1
        '
        '
        'FrmOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(398, 464)
        Me.Controls.Add(Me.PnlSelect)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmOrder"
        Me.Text = "주문내역확인"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PnlSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbOffice As System.Windows.Forms.ComboBox
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents DGMain As System.Windows.Forms.DataGrid
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents BtnCusSelect As System.Windows.Forms.Button
    Friend WithEvents TxtCustom As System.Windows.Forms.TextBox
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents BtnTxtClear3 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTdate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTdate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents CmbKind As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents PnlSelect As System.Windows.Forms.Panel
    Friend WithEvents PicSelect As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkYhun As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBo As System.Windows.Forms.CheckBox
    Friend WithEvents ChkChu As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHwan As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMi As System.Windows.Forms.CheckBox
    Friend WithEvents BtnBig As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
