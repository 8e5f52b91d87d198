Partial Class FrmCard
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너를 지원하는 데 필요한 기존 메서드입니다.
    '이 메서드의 내용을 코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCard))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.PnlMain = New System.Windows.Forms.Panel()
        Me.BtnIntConn = New System.Windows.Forms.Button()
        Me.cmbTaxType = New System.Windows.Forms.ComboBox()
        Me.PicOpt = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbGubun = New System.Windows.Forms.ComboBox()
        Me.Panel84 = New System.Windows.Forms.Panel()
        Me.BtnSelect = New System.Windows.Forms.Button()
        Me.DTdate2 = New System.Windows.Forms.DateTimePicker()
        Me.DTdate1 = New System.Windows.Forms.DateTimePicker()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DGCreditCard = New System.Windows.Forms.DataGrid()
        Me.CmbGubun2 = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DTCardDate = New System.Windows.Forms.DateTimePicker()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmbInstallment = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BtnSendData = New System.Windows.Forms.Button()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtCardNO = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtMoney = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtUnitNO = New System.Windows.Forms.TextBox()
        Me.RdoCancle = New System.Windows.Forms.RadioButton()
        Me.RdoApp = New System.Windows.Forms.RadioButton()
        Me.BtnMainPrt = New System.Windows.Forms.Button()
        Me.BtnMainClose = New System.Windows.Forms.Button()
        Me.TxtAppNO = New System.Windows.Forms.TextBox()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.PnlOffice = New System.Windows.Forms.Panel()
        Me.PnlColwidth2 = New System.Windows.Forms.Panel()
        Me.chkESignUse = New System.Windows.Forms.CheckBox()
        Me.ChkOfficeUse = New System.Windows.Forms.CheckBox()
        Me.TxtNum06 = New System.Windows.Forms.TextBox()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtNum05 = New System.Windows.Forms.TextBox()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtNum04 = New System.Windows.Forms.TextBox()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtNum03 = New System.Windows.Forms.TextBox()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtNum02 = New System.Windows.Forms.TextBox()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtNum01 = New System.Windows.Forms.TextBox()
        Me.BtnCancle2 = New System.Windows.Forms.Button()
        Me.BtnSave2 = New System.Windows.Forms.Button()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.PnlMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel84.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PnlOffice.SuspendLayout()
        Me.PnlColwidth2.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel42.SuspendLayout()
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
        Me.MenuItem1.Enabled = False
        Me.MenuItem1.Text = "정품인증"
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
        Me.PnlMain.Controls.Add(Me.BtnIntConn)
        Me.PnlMain.Controls.Add(Me.cmbTaxType)
        Me.PnlMain.Controls.Add(Me.PicOpt)
        Me.PnlMain.Controls.Add(Me.Panel1)
        Me.PnlMain.Controls.Add(Me.CmbGubun)
        Me.PnlMain.Controls.Add(Me.Panel84)
        Me.PnlMain.Controls.Add(Me.CmbGubun2)
        Me.PnlMain.Controls.Add(Me.Panel2)
        Me.PnlMain.Controls.Add(Me.DTCardDate)
        Me.PnlMain.Controls.Add(Me.Panel18)
        Me.PnlMain.Controls.Add(Me.CmbInstallment)
        Me.PnlMain.Controls.Add(Me.Panel3)
        Me.PnlMain.Controls.Add(Me.BtnSendData)
        Me.PnlMain.Controls.Add(Me.Panel14)
        Me.PnlMain.Controls.Add(Me.TxtCardNO)
        Me.PnlMain.Controls.Add(Me.Panel8)
        Me.PnlMain.Controls.Add(Me.TxtMoney)
        Me.PnlMain.Controls.Add(Me.Panel4)
        Me.PnlMain.Controls.Add(Me.TxtUnitNO)
        Me.PnlMain.Controls.Add(Me.RdoCancle)
        Me.PnlMain.Controls.Add(Me.RdoApp)
        Me.PnlMain.Controls.Add(Me.BtnMainPrt)
        Me.PnlMain.Controls.Add(Me.BtnMainClose)
        Me.PnlMain.Controls.Add(Me.TxtAppNO)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(251, 298)
        '
        'BtnIntConn
        '
        Me.BtnIntConn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnIntConn.ForeColor = System.Drawing.Color.Black
        Me.BtnIntConn.Location = New System.Drawing.Point(104, 271)
        Me.BtnIntConn.Name = "BtnIntConn"
        Me.BtnIntConn.Size = New System.Drawing.Size(19, 21)
        Me.BtnIntConn.TabIndex = 80
        Me.BtnIntConn.Text = "I"
        '
        'cmbTaxType
        '
        Me.cmbTaxType.ForeColor = System.Drawing.Color.White
        Me.cmbTaxType.Items.Add("면세")
        Me.cmbTaxType.Items.Add("과세")
        Me.cmbTaxType.Location = New System.Drawing.Point(181, 52)
        Me.cmbTaxType.Name = "cmbTaxType"
        Me.cmbTaxType.Size = New System.Drawing.Size(55, 23)
        Me.cmbTaxType.TabIndex = 70
        Me.cmbTaxType.TabStop = False
        '
        'PicOpt
        '
        Me.PicOpt.Image = CType(resources.GetObject("PicOpt.Image"), System.Drawing.Image)
        Me.PicOpt.Location = New System.Drawing.Point(6, 271)
        Me.PicOpt.Name = "PicOpt"
        Me.PicOpt.Size = New System.Drawing.Size(22, 21)
        Me.PicOpt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Location = New System.Drawing.Point(4, 122)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(43, 21)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(41, 19)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 14)
        Me.Label1.Text = "구분"
        '
        'CmbGubun
        '
        Me.CmbGubun.Location = New System.Drawing.Point(4, 30)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(121, 23)
        Me.CmbGubun.TabIndex = 62
        '
        'Panel84
        '
        Me.Panel84.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Panel84.Controls.Add(Me.BtnSelect)
        Me.Panel84.Controls.Add(Me.DTdate2)
        Me.Panel84.Controls.Add(Me.DTdate1)
        Me.Panel84.Controls.Add(Me.Label86)
        Me.Panel84.Controls.Add(Me.Label12)
        Me.Panel84.Controls.Add(Me.DGCreditCard)
        Me.Panel84.Location = New System.Drawing.Point(4, 168)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Size = New System.Drawing.Size(232, 101)
        '
        'BtnSelect
        '
        Me.BtnSelect.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnSelect.Location = New System.Drawing.Point(208, 3)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(22, 22)
        Me.BtnSelect.TabIndex = 53
        Me.BtnSelect.Text = "S"
        '
        'DTdate2
        '
        Me.DTdate2.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTdate2.Location = New System.Drawing.Point(120, 3)
        Me.DTdate2.Name = "DTdate2"
        Me.DTdate2.Size = New System.Drawing.Size(87, 22)
        Me.DTdate2.TabIndex = 51
        Me.DTdate2.Value = New Date(2008, 3, 10, 0, 0, 0, 0)
        '
        'DTdate1
        '
        Me.DTdate1.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTdate1.Location = New System.Drawing.Point(18, 3)
        Me.DTdate1.Name = "DTdate1"
        Me.DTdate1.Size = New System.Drawing.Size(87, 22)
        Me.DTdate1.TabIndex = 50
        Me.DTdate1.Value = New Date(2008, 3, 10, 0, 0, 0, 0)
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label86.Location = New System.Drawing.Point(105, 4)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(15, 19)
        Me.Label86.Text = "~"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label12.Location = New System.Drawing.Point(2, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 26)
        Me.Label12.Text = "기간"
        '
        'DGCreditCard
        '
        Me.DGCreditCard.BackgroundColor = System.Drawing.Color.White
        Me.DGCreditCard.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGCreditCard.Location = New System.Drawing.Point(2, 29)
        Me.DGCreditCard.Name = "DGCreditCard"
        Me.DGCreditCard.Size = New System.Drawing.Size(228, 70)
        Me.DGCreditCard.TabIndex = 4
        '
        'CmbGubun2
        '
        Me.CmbGubun2.Location = New System.Drawing.Point(49, 122)
        Me.CmbGubun2.Name = "CmbGubun2"
        Me.CmbGubun2.Size = New System.Drawing.Size(54, 23)
        Me.CmbGubun2.TabIndex = 39
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Panel21)
        Me.Panel2.Location = New System.Drawing.Point(105, 122)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(43, 21)
        Me.Panel2.Visible = False
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel21.Controls.Add(Me.Label14)
        Me.Panel21.Location = New System.Drawing.Point(1, 1)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(41, 19)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 14)
        Me.Label14.Text = "일자"
        '
        'DTCardDate
        '
        Me.DTCardDate.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTCardDate.Enabled = False
        Me.DTCardDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTCardDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTCardDate.Location = New System.Drawing.Point(149, 122)
        Me.DTCardDate.Name = "DTCardDate"
        Me.DTCardDate.Size = New System.Drawing.Size(87, 22)
        Me.DTCardDate.TabIndex = 51
        Me.DTCardDate.Value = New Date(2008, 3, 10, 0, 0, 0, 0)
        Me.DTCardDate.Visible = False
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.Black
        Me.Panel18.Controls.Add(Me.Panel19)
        Me.Panel18.Location = New System.Drawing.Point(4, 122)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(43, 21)
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel19.Controls.Add(Me.Label13)
        Me.Panel19.Location = New System.Drawing.Point(1, 1)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(41, 19)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 14)
        Me.Label13.Text = "할부"
        '
        'CmbInstallment
        '
        Me.CmbInstallment.Location = New System.Drawing.Point(49, 122)
        Me.CmbInstallment.Name = "CmbInstallment"
        Me.CmbInstallment.Size = New System.Drawing.Size(54, 23)
        Me.CmbInstallment.TabIndex = 37
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel17)
        Me.Panel3.Location = New System.Drawing.Point(4, 145)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(76, 21)
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel17.Controls.Add(Me.Label11)
        Me.Panel17.Location = New System.Drawing.Point(1, 1)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(74, 19)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 14)
        Me.Label11.Text = "승인번호"
        '
        'BtnSendData
        '
        Me.BtnSendData.BackColor = System.Drawing.Color.Thistle
        Me.BtnSendData.Location = New System.Drawing.Point(30, 271)
        Me.BtnSendData.Name = "BtnSendData"
        Me.BtnSendData.Size = New System.Drawing.Size(73, 21)
        Me.BtnSendData.TabIndex = 28
        Me.BtnSendData.Text = "전송"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Black
        Me.Panel14.Controls.Add(Me.Panel15)
        Me.Panel14.Location = New System.Drawing.Point(4, 99)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(76, 21)
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel15.Controls.Add(Me.Label10)
        Me.Panel15.Location = New System.Drawing.Point(1, 1)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(74, 19)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 14)
        Me.Label10.Text = "카드번호"
        '
        'TxtCardNO
        '
        Me.TxtCardNO.Enabled = False
        Me.TxtCardNO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCardNO.Location = New System.Drawing.Point(82, 99)
        Me.TxtCardNO.MaxLength = 20
        Me.TxtCardNO.Name = "TxtCardNO"
        Me.TxtCardNO.Size = New System.Drawing.Size(154, 21)
        Me.TxtCardNO.TabIndex = 19
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Controls.Add(Me.Panel12)
        Me.Panel8.Location = New System.Drawing.Point(4, 76)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(76, 21)
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel12.Controls.Add(Me.Label6)
        Me.Panel12.Location = New System.Drawing.Point(1, 1)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(74, 19)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 14)
        Me.Label6.Text = "결제금액"
        '
        'TxtMoney
        '
        Me.TxtMoney.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtMoney.Location = New System.Drawing.Point(82, 76)
        Me.TxtMoney.Multiline = True
        Me.TxtMoney.Name = "TxtMoney"
        Me.TxtMoney.Size = New System.Drawing.Size(153, 21)
        Me.TxtMoney.TabIndex = 18
        Me.TxtMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(4, 53)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(76, 21)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(74, 19)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 14)
        Me.Label5.Text = "단말기번호"
        '
        'TxtUnitNO
        '
        Me.TxtUnitNO.Enabled = False
        Me.TxtUnitNO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtUnitNO.Location = New System.Drawing.Point(82, 53)
        Me.TxtUnitNO.MaxLength = 10
        Me.TxtUnitNO.Name = "TxtUnitNO"
        Me.TxtUnitNO.Size = New System.Drawing.Size(97, 21)
        Me.TxtUnitNO.TabIndex = 17
        '
        'RdoCancle
        '
        Me.RdoCancle.Location = New System.Drawing.Point(185, 33)
        Me.RdoCancle.Name = "RdoCancle"
        Me.RdoCancle.Size = New System.Drawing.Size(50, 16)
        Me.RdoCancle.TabIndex = 16
        Me.RdoCancle.TabStop = False
        Me.RdoCancle.Text = "취소"
        '
        'RdoApp
        '
        Me.RdoApp.Checked = True
        Me.RdoApp.Location = New System.Drawing.Point(133, 33)
        Me.RdoApp.Name = "RdoApp"
        Me.RdoApp.Size = New System.Drawing.Size(50, 16)
        Me.RdoApp.TabIndex = 15
        Me.RdoApp.Text = "승인"
        '
        'BtnMainPrt
        '
        Me.BtnMainPrt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnMainPrt.Location = New System.Drawing.Point(125, 271)
        Me.BtnMainPrt.Name = "BtnMainPrt"
        Me.BtnMainPrt.Size = New System.Drawing.Size(54, 21)
        Me.BtnMainPrt.TabIndex = 6
        Me.BtnMainPrt.Text = "영수증"
        '
        'BtnMainClose
        '
        Me.BtnMainClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnMainClose.Location = New System.Drawing.Point(181, 271)
        Me.BtnMainClose.Name = "BtnMainClose"
        Me.BtnMainClose.Size = New System.Drawing.Size(55, 21)
        Me.BtnMainClose.TabIndex = 3
        Me.BtnMainClose.Text = "닫기"
        '
        'TxtAppNO
        '
        Me.TxtAppNO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAppNO.Location = New System.Drawing.Point(82, 145)
        Me.TxtAppNO.Name = "TxtAppNO"
        Me.TxtAppNO.Size = New System.Drawing.Size(154, 21)
        Me.TxtAppNO.TabIndex = 61
        '
        'PnlOffice
        '
        Me.PnlOffice.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PnlOffice.Controls.Add(Me.PnlColwidth2)
        Me.PnlOffice.Location = New System.Drawing.Point(288, 76)
        Me.PnlOffice.Name = "PnlOffice"
        Me.PnlOffice.Size = New System.Drawing.Size(211, 222)
        Me.PnlOffice.Visible = False
        '
        'PnlColwidth2
        '
        Me.PnlColwidth2.AutoScroll = True
        Me.PnlColwidth2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PnlColwidth2.Controls.Add(Me.chkESignUse)
        Me.PnlColwidth2.Controls.Add(Me.ChkOfficeUse)
        Me.PnlColwidth2.Controls.Add(Me.TxtNum06)
        Me.PnlColwidth2.Controls.Add(Me.Panel31)
        Me.PnlColwidth2.Controls.Add(Me.TxtNum05)
        Me.PnlColwidth2.Controls.Add(Me.Panel33)
        Me.PnlColwidth2.Controls.Add(Me.TxtNum04)
        Me.PnlColwidth2.Controls.Add(Me.Panel35)
        Me.PnlColwidth2.Controls.Add(Me.TxtNum03)
        Me.PnlColwidth2.Controls.Add(Me.Panel37)
        Me.PnlColwidth2.Controls.Add(Me.TxtNum02)
        Me.PnlColwidth2.Controls.Add(Me.Panel39)
        Me.PnlColwidth2.Controls.Add(Me.TxtNum01)
        Me.PnlColwidth2.Controls.Add(Me.BtnCancle2)
        Me.PnlColwidth2.Controls.Add(Me.BtnSave2)
        Me.PnlColwidth2.Controls.Add(Me.Panel41)
        Me.PnlColwidth2.Location = New System.Drawing.Point(2, 3)
        Me.PnlColwidth2.Name = "PnlColwidth2"
        Me.PnlColwidth2.Size = New System.Drawing.Size(207, 216)
        '
        'chkESignUse
        '
        Me.chkESignUse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.chkESignUse.Location = New System.Drawing.Point(4, 161)
        Me.chkESignUse.Name = "chkESignUse"
        Me.chkESignUse.Size = New System.Drawing.Size(191, 20)
        Me.chkESignUse.TabIndex = 220
        Me.chkESignUse.Text = "전자서명 사용"
        '
        'ChkOfficeUse
        '
        Me.ChkOfficeUse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ChkOfficeUse.Location = New System.Drawing.Point(4, 2)
        Me.ChkOfficeUse.Name = "ChkOfficeUse"
        Me.ChkOfficeUse.Size = New System.Drawing.Size(194, 20)
        Me.ChkOfficeUse.TabIndex = 212
        Me.ChkOfficeUse.Text = "아래의 공급자 정보 사용"
        '
        'TxtNum06
        '
        Me.TxtNum06.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtNum06.Location = New System.Drawing.Point(72, 134)
        Me.TxtNum06.MaxLength = 200
        Me.TxtNum06.Multiline = True
        Me.TxtNum06.Name = "TxtNum06"
        Me.TxtNum06.Size = New System.Drawing.Size(132, 21)
        Me.TxtNum06.TabIndex = 178
        '
        'Panel31
        '
        Me.Panel31.BackColor = System.Drawing.Color.Black
        Me.Panel31.Controls.Add(Me.Panel32)
        Me.Panel31.Location = New System.Drawing.Point(3, 134)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(68, 21)
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel32.Controls.Add(Me.Label9)
        Me.Panel32.Location = New System.Drawing.Point(1, 1)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(66, 19)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(3, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 14)
        Me.Label9.Text = "전화번호"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtNum05
        '
        Me.TxtNum05.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtNum05.Location = New System.Drawing.Point(72, 112)
        Me.TxtNum05.MaxLength = 200
        Me.TxtNum05.Multiline = True
        Me.TxtNum05.Name = "TxtNum05"
        Me.TxtNum05.Size = New System.Drawing.Size(132, 21)
        Me.TxtNum05.TabIndex = 175
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.Black
        Me.Panel33.Controls.Add(Me.Panel34)
        Me.Panel33.Location = New System.Drawing.Point(3, 112)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(68, 21)
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel34.Controls.Add(Me.Label15)
        Me.Panel34.Location = New System.Drawing.Point(1, 1)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(66, 19)
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label15.Location = New System.Drawing.Point(3, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 14)
        Me.Label15.Text = "주소"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtNum04
        '
        Me.TxtNum04.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtNum04.Location = New System.Drawing.Point(72, 90)
        Me.TxtNum04.MaxLength = 200
        Me.TxtNum04.Multiline = True
        Me.TxtNum04.Name = "TxtNum04"
        Me.TxtNum04.Size = New System.Drawing.Size(132, 21)
        Me.TxtNum04.TabIndex = 172
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.Black
        Me.Panel35.Controls.Add(Me.Panel36)
        Me.Panel35.Location = New System.Drawing.Point(3, 90)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(68, 21)
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel36.Controls.Add(Me.Label20)
        Me.Panel36.Location = New System.Drawing.Point(1, 1)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(66, 19)
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label20.Location = New System.Drawing.Point(3, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 14)
        Me.Label20.Text = "담당자"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtNum03
        '
        Me.TxtNum03.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtNum03.Location = New System.Drawing.Point(72, 68)
        Me.TxtNum03.MaxLength = 200
        Me.TxtNum03.Multiline = True
        Me.TxtNum03.Name = "TxtNum03"
        Me.TxtNum03.Size = New System.Drawing.Size(132, 21)
        Me.TxtNum03.TabIndex = 169
        '
        'Panel37
        '
        Me.Panel37.BackColor = System.Drawing.Color.Black
        Me.Panel37.Controls.Add(Me.Panel38)
        Me.Panel37.Location = New System.Drawing.Point(3, 68)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(68, 21)
        '
        'Panel38
        '
        Me.Panel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel38.Controls.Add(Me.Label21)
        Me.Panel38.Location = New System.Drawing.Point(1, 1)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(66, 19)
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label21.Location = New System.Drawing.Point(3, 2)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 14)
        Me.Label21.Text = "대표자"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtNum02
        '
        Me.TxtNum02.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtNum02.Location = New System.Drawing.Point(72, 46)
        Me.TxtNum02.MaxLength = 200
        Me.TxtNum02.Multiline = True
        Me.TxtNum02.Name = "TxtNum02"
        Me.TxtNum02.Size = New System.Drawing.Size(132, 21)
        Me.TxtNum02.TabIndex = 166
        '
        'Panel39
        '
        Me.Panel39.BackColor = System.Drawing.Color.Black
        Me.Panel39.Controls.Add(Me.Panel40)
        Me.Panel39.Location = New System.Drawing.Point(3, 46)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(68, 21)
        '
        'Panel40
        '
        Me.Panel40.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel40.Controls.Add(Me.Label22)
        Me.Panel40.Location = New System.Drawing.Point(1, 1)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(66, 19)
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label22.Location = New System.Drawing.Point(3, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 14)
        Me.Label22.Text = "사업자NO"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtNum01
        '
        Me.TxtNum01.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtNum01.Location = New System.Drawing.Point(72, 24)
        Me.TxtNum01.MaxLength = 200
        Me.TxtNum01.Multiline = True
        Me.TxtNum01.Name = "TxtNum01"
        Me.TxtNum01.Size = New System.Drawing.Size(132, 21)
        Me.TxtNum01.TabIndex = 163
        '
        'BtnCancle2
        '
        Me.BtnCancle2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCancle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCancle2.Location = New System.Drawing.Point(130, 187)
        Me.BtnCancle2.Name = "BtnCancle2"
        Me.BtnCancle2.Size = New System.Drawing.Size(68, 20)
        Me.BtnCancle2.TabIndex = 162
        Me.BtnCancle2.Text = "취소"
        '
        'BtnSave2
        '
        Me.BtnSave2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSave2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSave2.Location = New System.Drawing.Point(61, 187)
        Me.BtnSave2.Name = "BtnSave2"
        Me.BtnSave2.Size = New System.Drawing.Size(68, 20)
        Me.BtnSave2.TabIndex = 161
        Me.BtnSave2.Text = "저장"
        '
        'Panel41
        '
        Me.Panel41.BackColor = System.Drawing.Color.Black
        Me.Panel41.Controls.Add(Me.Panel42)
        Me.Panel41.Location = New System.Drawing.Point(3, 24)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(68, 21)
        '
        'Panel42
        '
        Me.Panel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel42.Controls.Add(Me.Label23)
        Me.Panel42.Location = New System.Drawing.Point(1, 1)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(66, 19)
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label23.Location = New System.Drawing.Point(3, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 14)
        Me.Label23.Text = "공급자"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrmCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(573, 426)
        Me.Controls.Add(Me.PnlOffice)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmCard"
        Me.Text = "신용카드 승인/취소"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel84.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PnlOffice.ResumeLayout(False)
        Me.PnlColwidth2.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.Panel40.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
