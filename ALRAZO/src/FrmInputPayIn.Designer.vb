<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInputPayIn
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlReceive = New System.Windows.Forms.Panel
        Me.btnBill = New System.Windows.Forms.Button
        Me.BtnIpDCP = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtIpDCP = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtMisu = New System.Windows.Forms.TextBox
        Me.BtnPoint = New System.Windows.Forms.Button
        Me.BtnReceipt = New System.Windows.Forms.Button
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.CmbCard2 = New System.Windows.Forms.ComboBox
        Me.CmbCashType2 = New System.Windows.Forms.ComboBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.TxtIpDC = New System.Windows.Forms.TextBox
        Me.TxtIpMemo = New System.Windows.Forms.TextBox
        Me.TxtCusName = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DGReceive = New System.Windows.Forms.DataGrid
        Me.BtnipSave = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.txtTodayM = New System.Windows.Forms.TextBox
        Me.txtTotalm = New System.Windows.Forms.TextBox
        Me.txtInPrice = New System.Windows.Forms.TextBox
        Me.CmbBank = New System.Windows.Forms.ComboBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.CmbCash = New System.Windows.Forms.ComboBox
        Me.pnlReceive.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlReceive
        '
        Me.pnlReceive.BackColor = System.Drawing.Color.White
        Me.pnlReceive.Controls.Add(Me.btnBill)
        Me.pnlReceive.Controls.Add(Me.BtnIpDCP)
        Me.pnlReceive.Controls.Add(Me.Label2)
        Me.pnlReceive.Controls.Add(Me.TxtIpDCP)
        Me.pnlReceive.Controls.Add(Me.LinkLabel1)
        Me.pnlReceive.Controls.Add(Me.Panel6)
        Me.pnlReceive.Controls.Add(Me.Panel13)
        Me.pnlReceive.Controls.Add(Me.Panel4)
        Me.pnlReceive.Controls.Add(Me.TxtMisu)
        Me.pnlReceive.Controls.Add(Me.BtnPoint)
        Me.pnlReceive.Controls.Add(Me.BtnReceipt)
        Me.pnlReceive.Controls.Add(Me.Panel37)
        Me.pnlReceive.Controls.Add(Me.CmbCard2)
        Me.pnlReceive.Controls.Add(Me.CmbCashType2)
        Me.pnlReceive.Controls.Add(Me.Panel16)
        Me.pnlReceive.Controls.Add(Me.Panel9)
        Me.pnlReceive.Controls.Add(Me.Panel3)
        Me.pnlReceive.Controls.Add(Me.Panel5)
        Me.pnlReceive.Controls.Add(Me.Panel8)
        Me.pnlReceive.Controls.Add(Me.TxtIpDC)
        Me.pnlReceive.Controls.Add(Me.TxtIpMemo)
        Me.pnlReceive.Controls.Add(Me.TxtCusName)
        Me.pnlReceive.Controls.Add(Me.Panel1)
        Me.pnlReceive.Controls.Add(Me.BtnipSave)
        Me.pnlReceive.Controls.Add(Me.BtnClose)
        Me.pnlReceive.Controls.Add(Me.txtTodayM)
        Me.pnlReceive.Controls.Add(Me.txtTotalm)
        Me.pnlReceive.Controls.Add(Me.txtInPrice)
        Me.pnlReceive.Controls.Add(Me.CmbBank)
        Me.pnlReceive.Location = New System.Drawing.Point(1, -2)
        Me.pnlReceive.Name = "pnlReceive"
        Me.pnlReceive.Size = New System.Drawing.Size(240, 298)
        '
        'btnBill
        '
        Me.btnBill.BackColor = System.Drawing.Color.SkyBlue
        Me.btnBill.ForeColor = System.Drawing.Color.Black
        Me.btnBill.Location = New System.Drawing.Point(130, 28)
        Me.btnBill.Name = "btnBill"
        Me.btnBill.Size = New System.Drawing.Size(105, 21)
        Me.btnBill.TabIndex = 186
        Me.btnBill.Text = "어음 등록"
        Me.btnBill.Visible = False
        '
        'BtnIpDCP
        '
        Me.BtnIpDCP.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnIpDCP.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnIpDCP.ForeColor = System.Drawing.Color.Black
        Me.BtnIpDCP.Location = New System.Drawing.Point(204, 73)
        Me.BtnIpDCP.Name = "BtnIpDCP"
        Me.BtnIpDCP.Size = New System.Drawing.Size(32, 21)
        Me.BtnIpDCP.TabIndex = 238
        Me.BtnIpDCP.Text = "적용"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(189, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 18)
        Me.Label2.Text = "%"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TxtIpDCP
        '
        Me.TxtIpDCP.BackColor = System.Drawing.Color.White
        Me.TxtIpDCP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtIpDCP.ForeColor = System.Drawing.Color.Black
        Me.TxtIpDCP.Location = New System.Drawing.Point(152, 73)
        Me.TxtIpDCP.Multiline = True
        Me.TxtIpDCP.Name = "TxtIpDCP"
        Me.TxtIpDCP.Size = New System.Drawing.Size(37, 21)
        Me.TxtIpDCP.TabIndex = 227
        Me.TxtIpDCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(180, 97)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(55, 18)
        Me.LinkLabel1.TabIndex = 216
        Me.LinkLabel1.Text = "키보드"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(179, 96)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(57, 21)
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Black
        Me.Panel13.Controls.Add(Me.Panel14)
        Me.Panel13.Location = New System.Drawing.Point(4, 225)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(72, 21)
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel14.Controls.Add(Me.Label3)
        Me.Panel14.Location = New System.Drawing.Point(1, 1)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(70, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 14)
        Me.Label3.Text = "당일입금"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Location = New System.Drawing.Point(4, 202)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(72, 21)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(70, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 14)
        Me.Label1.Text = "당일매출"
        '
        'TxtMisu
        '
        Me.TxtMisu.BackColor = System.Drawing.Color.White
        Me.TxtMisu.ForeColor = System.Drawing.Color.Black
        Me.TxtMisu.Location = New System.Drawing.Point(78, 248)
        Me.TxtMisu.MaxLength = 49
        Me.TxtMisu.Multiline = True
        Me.TxtMisu.Name = "TxtMisu"
        Me.TxtMisu.Size = New System.Drawing.Size(158, 21)
        Me.TxtMisu.TabIndex = 1
        Me.TxtMisu.TabStop = False
        Me.TxtMisu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnPoint
        '
        Me.BtnPoint.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnPoint.ForeColor = System.Drawing.Color.Black
        Me.BtnPoint.Location = New System.Drawing.Point(5, 272)
        Me.BtnPoint.Name = "BtnPoint"
        Me.BtnPoint.Size = New System.Drawing.Size(55, 21)
        Me.BtnPoint.TabIndex = 185
        Me.BtnPoint.Text = "포인트"
        Me.BtnPoint.Visible = False
        '
        'BtnReceipt
        '
        Me.BtnReceipt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnReceipt.ForeColor = System.Drawing.Color.Black
        Me.BtnReceipt.Location = New System.Drawing.Point(121, 272)
        Me.BtnReceipt.Name = "BtnReceipt"
        Me.BtnReceipt.Size = New System.Drawing.Size(55, 21)
        Me.BtnReceipt.TabIndex = 175
        Me.BtnReceipt.Text = "영수증"
        '
        'Panel37
        '
        Me.Panel37.BackColor = System.Drawing.Color.Black
        Me.Panel37.Controls.Add(Me.Panel38)
        Me.Panel37.Location = New System.Drawing.Point(3, 27)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(72, 21)
        '
        'Panel38
        '
        Me.Panel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel38.Controls.Add(Me.Label23)
        Me.Panel38.Location = New System.Drawing.Point(1, 1)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(70, 19)
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(9, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(57, 14)
        Me.Label23.Text = "결제방법"
        '
        'CmbCard2
        '
        Me.CmbCard2.Location = New System.Drawing.Point(131, 27)
        Me.CmbCard2.Name = "CmbCard2"
        Me.CmbCard2.Size = New System.Drawing.Size(105, 23)
        Me.CmbCard2.TabIndex = 3
        Me.CmbCard2.Visible = False
        '
        'CmbCashType2
        '
        Me.CmbCashType2.Items.Add("현금")
        Me.CmbCashType2.Items.Add("카드")
        Me.CmbCashType2.Items.Add("통장")
        Me.CmbCashType2.Location = New System.Drawing.Point(77, 27)
        Me.CmbCashType2.Name = "CmbCashType2"
        Me.CmbCashType2.Size = New System.Drawing.Size(52, 23)
        Me.CmbCashType2.TabIndex = 2
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.Black
        Me.Panel16.Controls.Add(Me.Panel17)
        Me.Panel16.Location = New System.Drawing.Point(3, 96)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(72, 21)
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel17.Controls.Add(Me.Label19)
        Me.Panel17.Location = New System.Drawing.Point(1, 1)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(70, 19)
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(9, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 14)
        Me.Label19.Text = "메모"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Location = New System.Drawing.Point(3, 73)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(72, 21)
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel10.Controls.Add(Me.Label14)
        Me.Panel10.Location = New System.Drawing.Point(1, 1)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(70, 19)
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(9, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 14)
        Me.Label14.Text = "할인액"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Location = New System.Drawing.Point(3, 50)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(72, 21)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Location = New System.Drawing.Point(1, 1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(70, 19)
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(9, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 14)
        Me.Label13.Text = "입금액"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Controls.Add(Me.Panel11)
        Me.Panel5.Location = New System.Drawing.Point(3, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(72, 21)
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel11.Controls.Add(Me.Label20)
        Me.Panel11.Location = New System.Drawing.Point(1, 1)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(70, 19)
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(9, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 14)
        Me.Label20.Text = "거래처명"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Controls.Add(Me.Panel24)
        Me.Panel8.Location = New System.Drawing.Point(4, 248)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(72, 21)
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel24.Controls.Add(Me.Label25)
        Me.Panel24.Location = New System.Drawing.Point(1, 1)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(70, 19)
        '
        'Label25
        '
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(3, 2)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(60, 14)
        Me.Label25.Text = "전미수액"
        '
        'TxtIpDC
        '
        Me.TxtIpDC.BackColor = System.Drawing.Color.White
        Me.TxtIpDC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtIpDC.ForeColor = System.Drawing.Color.Black
        Me.TxtIpDC.Location = New System.Drawing.Point(77, 73)
        Me.TxtIpDC.Multiline = True
        Me.TxtIpDC.Name = "TxtIpDC"
        Me.TxtIpDC.Size = New System.Drawing.Size(72, 21)
        Me.TxtIpDC.TabIndex = 5
        Me.TxtIpDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIpMemo
        '
        Me.TxtIpMemo.BackColor = System.Drawing.Color.White
        Me.TxtIpMemo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtIpMemo.ForeColor = System.Drawing.Color.Black
        Me.TxtIpMemo.Location = New System.Drawing.Point(77, 96)
        Me.TxtIpMemo.MaxLength = 49
        Me.TxtIpMemo.Name = "TxtIpMemo"
        Me.TxtIpMemo.Size = New System.Drawing.Size(99, 21)
        Me.TxtIpMemo.TabIndex = 6
        '
        'TxtCusName
        '
        Me.TxtCusName.BackColor = System.Drawing.Color.White
        Me.TxtCusName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCusName.ForeColor = System.Drawing.Color.Black
        Me.TxtCusName.Location = New System.Drawing.Point(77, 4)
        Me.TxtCusName.Name = "TxtCusName"
        Me.TxtCusName.Size = New System.Drawing.Size(159, 21)
        Me.TxtCusName.TabIndex = 0
        Me.TxtCusName.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Teal
        Me.Panel1.Controls.Add(Me.DGReceive)
        Me.Panel1.Location = New System.Drawing.Point(3, 119)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(233, 81)
        '
        'DGReceive
        '
        Me.DGReceive.BackgroundColor = System.Drawing.Color.White
        Me.DGReceive.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGReceive.Location = New System.Drawing.Point(2, 2)
        Me.DGReceive.Name = "DGReceive"
        Me.DGReceive.Size = New System.Drawing.Size(229, 77)
        Me.DGReceive.TabIndex = 0
        '
        'BtnipSave
        '
        Me.BtnipSave.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnipSave.ForeColor = System.Drawing.Color.Black
        Me.BtnipSave.Location = New System.Drawing.Point(63, 272)
        Me.BtnipSave.Name = "BtnipSave"
        Me.BtnipSave.Size = New System.Drawing.Size(55, 21)
        Me.BtnipSave.TabIndex = 36
        Me.BtnipSave.Text = "입금"
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(179, 272)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(55, 21)
        Me.BtnClose.TabIndex = 35
        Me.BtnClose.Text = "닫기"
        '
        'txtTodayM
        '
        Me.txtTodayM.BackColor = System.Drawing.Color.White
        Me.txtTodayM.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtTodayM.ForeColor = System.Drawing.Color.Black
        Me.txtTodayM.Location = New System.Drawing.Point(78, 202)
        Me.txtTodayM.Multiline = True
        Me.txtTodayM.Name = "txtTodayM"
        Me.txtTodayM.Size = New System.Drawing.Size(158, 21)
        Me.txtTodayM.TabIndex = 19
        Me.txtTodayM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalm
        '
        Me.txtTotalm.BackColor = System.Drawing.Color.White
        Me.txtTotalm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtTotalm.ForeColor = System.Drawing.Color.Black
        Me.txtTotalm.Location = New System.Drawing.Point(78, 225)
        Me.txtTotalm.Multiline = True
        Me.txtTotalm.Name = "txtTotalm"
        Me.txtTotalm.Size = New System.Drawing.Size(158, 21)
        Me.txtTotalm.TabIndex = 19
        Me.txtTotalm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInPrice
        '
        Me.txtInPrice.BackColor = System.Drawing.Color.White
        Me.txtInPrice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtInPrice.ForeColor = System.Drawing.Color.Black
        Me.txtInPrice.Location = New System.Drawing.Point(77, 50)
        Me.txtInPrice.Multiline = True
        Me.txtInPrice.Name = "txtInPrice"
        Me.txtInPrice.Size = New System.Drawing.Size(159, 21)
        Me.txtInPrice.TabIndex = 4
        Me.txtInPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmbBank
        '
        Me.CmbBank.Location = New System.Drawing.Point(131, 27)
        Me.CmbBank.Name = "CmbBank"
        Me.CmbBank.Size = New System.Drawing.Size(105, 23)
        Me.CmbBank.TabIndex = 205
        Me.CmbBank.Visible = False
        '
        'CmbCash
        '
        Me.CmbCash.Location = New System.Drawing.Point(131, 25)
        Me.CmbCash.Name = "CmbCash"
        Me.CmbCash.Size = New System.Drawing.Size(105, 23)
        Me.CmbCash.TabIndex = 4
        Me.CmbCash.Visible = False
        '
        'FrmInputPayIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(242, 294)
        Me.Controls.Add(Me.CmbCash)
        Me.Controls.Add(Me.pnlReceive)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInputPayIn"
        Me.Text = "입금 등록"
        Me.pnlReceive.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlReceive As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents BtnipSave As System.Windows.Forms.Button
    Friend WithEvents CmbBank As System.Windows.Forms.ComboBox
    Friend WithEvents DGReceive As System.Windows.Forms.DataGrid
    Friend WithEvents txtInPrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusName As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpDC As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpMemo As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalm As System.Windows.Forms.TextBox
    Friend WithEvents txtTodayM As System.Windows.Forms.TextBox
    Friend WithEvents CmbCashType2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCard2 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents BtnReceipt As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMisu As System.Windows.Forms.TextBox
    Friend WithEvents BtnPoint As System.Windows.Forms.Button
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbCash As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TxtIpDCP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnIpDCP As System.Windows.Forms.Button
    Friend WithEvents btnBill As System.Windows.Forms.Button

End Class
