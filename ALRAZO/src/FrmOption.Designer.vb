Partial Class FrmOption
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOption))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.pnlBuySell = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.chkBoxSumView = New System.Windows.Forms.CheckBox()
        Me.ChkBoxAutoCalc = New System.Windows.Forms.CheckBox()
        Me.chkCheckProd = New System.Windows.Forms.CheckBox()
        Me.CmbQtyUpdateType = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ChkUseProdSetFind = New System.Windows.Forms.CheckBox()
        Me.ChkSPCusDC = New System.Windows.Forms.CheckBox()
        Me.ChkCurrentSalePrice = New System.Windows.Forms.CheckBox()
        Me.CmbReturnSelKind = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ChkBoxhidden = New System.Windows.Forms.CheckBox()
        Me.ChkInputPrice = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.txtUsrBigo3 = New System.Windows.Forms.TextBox()
        Me.chkUsrBigo3 = New System.Windows.Forms.CheckBox()
        Me.txtUsrBigo2 = New System.Windows.Forms.TextBox()
        Me.chkUsrBigo2 = New System.Windows.Forms.CheckBox()
        Me.txtUsrBigo1 = New System.Windows.Forms.TextBox()
        Me.chkUsrBigo1 = New System.Windows.Forms.CheckBox()
        Me.txtSysBigo2 = New System.Windows.Forms.TextBox()
        Me.chkSysBigo2 = New System.Windows.Forms.CheckBox()
        Me.txtSysBigo1 = New System.Windows.Forms.TextBox()
        Me.chkSysBigo1 = New System.Windows.Forms.CheckBox()
        Me.ChkInputCard = New System.Windows.Forms.CheckBox()
        Me.ChkNoSprice = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.CmbBunru = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CmbProLine = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CmbProSelKind = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CmbCusSelKind = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ChkStartNum = New System.Windows.Forms.CheckBox()
        Me.CmbDCGubun = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbDCKind = New System.Windows.Forms.ComboBox()
        Me.cmbBasicNum = New System.Windows.Forms.ComboBox()
        Me.ChkCusFix = New System.Windows.Forms.CheckBox()
        Me.ChkCusDC = New System.Windows.Forms.CheckBox()
        Me.ChkSpriceMsg = New System.Windows.Forms.CheckBox()
        Me.ChkCusPro = New System.Windows.Forms.CheckBox()
        Me.ChkProBunru = New System.Windows.Forms.CheckBox()
        Me.ChkAddQnt = New System.Windows.Forms.CheckBox()
        Me.ChkJuBuy = New System.Windows.Forms.CheckBox()
        Me.ChkSPPrice = New System.Windows.Forms.CheckBox()
        Me.ChkStockMsg = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.ChkJego = New System.Windows.Forms.CheckBox()
        Me.CmbStore = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ChkBoxUse = New System.Windows.Forms.CheckBox()
        Me.ChkChargeCus = New System.Windows.Forms.CheckBox()
        Me.ChkMultyPrice = New System.Windows.Forms.CheckBox()
        Me.chkStartSave = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.BtnOptSave_Buy = New System.Windows.Forms.Button()
        Me.btnOptionClose1 = New System.Windows.Forms.Button()
        Me.pnlPrint = New System.Windows.Forms.Panel()
        Me.BtnPortiTest = New System.Windows.Forms.Button()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.ChkPrtOffsetMisuVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtSale3 = New System.Windows.Forms.CheckBox()
        Me.ChkPrtSale2 = New System.Windows.Forms.CheckBox()
        Me.ChkPrtSale1 = New System.Windows.Forms.CheckBox()
        Me.ChkPrtPointVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtTotalCnt = New System.Windows.Forms.CheckBox()
        Me.ChkPrtTotalVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtSainVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtNowMisuVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtOldMisuVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtToipVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtBatVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtGongVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtDateVeiw = New System.Windows.Forms.CheckBox()
        Me.ChkPrtTitleVeiw = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.CmbOffice = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.chkPDASign = New System.Windows.Forms.CheckBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.chkDesc = New System.Windows.Forms.CheckBox()
        Me.CmbPrintNum2 = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ChkDivLine = New System.Windows.Forms.CheckBox()
        Me.ChkNorm = New System.Windows.Forms.CheckBox()
        Me.CmbPrintNum1 = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CmbPrintBlank = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtPrintTitle = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.chkFont = New System.Windows.Forms.CheckBox()
        Me.chkPpreview = New System.Windows.Forms.CheckBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.ChkPrintMemo = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtPrintMemo = New System.Windows.Forms.TextBox()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CmbPda = New System.Windows.Forms.ComboBox()
        Me.m_cboCtrlSetPrinter = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.m_cboCtrlProtocol = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.m_cboCtrlBaud = New System.Windows.Forms.ComboBox()
        Me.m_cboCtrlSetPort = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.BtnOptSave_Print = New System.Windows.Forms.Button()
        Me.btnOptionClose2 = New System.Windows.Forms.Button()
        Me.pnlEtcOpt = New System.Windows.Forms.Panel()
        Me.ChkEnterSave = New System.Windows.Forms.CheckBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.chkSkipSendResult = New System.Windows.Forms.CheckBox()
        Me.chkDirectMysql = New System.Windows.Forms.CheckBox()
        Me.ChkConPriceView = New System.Windows.Forms.CheckBox()
        Me.cmbInterval1 = New System.Windows.Forms.ComboBox()
        Me.chkCDMACnnOmnia = New System.Windows.Forms.CheckBox()
        Me.chkCDMACnn = New System.Windows.Forms.CheckBox()
        Me.BtnOptSave_Etc = New System.Windows.Forms.Button()
        Me.ChkKeyNum = New System.Windows.Forms.CheckBox()
        Me.ChkKeyBoard = New System.Windows.Forms.CheckBox()
        Me.btnOptionClose3 = New System.Windows.Forms.Button()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.PnlOption = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.BtnOptCard = New System.Windows.Forms.Button()
        Me.btnEtcOpt = New System.Windows.Forms.Button()
        Me.btnPritenOpt = New System.Windows.Forms.Button()
        Me.btnBuySellOpt = New System.Windows.Forms.Button()
        Me.BtnCloseOpt = New System.Windows.Forms.Button()
        Me.PnlOptionCard = New System.Windows.Forms.Panel()
        Me.BtnOptSave = New System.Windows.Forms.Button()
        Me.BtnOptClose = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.pnlPGTitle = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlPGMain = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtEmployeeName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtStoreName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlVanTitle = New System.Windows.Forms.Panel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.pnlVanMain = New System.Windows.Forms.Panel()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.btnCertInit = New System.Windows.Forms.Button()
        Me.btnCert = New System.Windows.Forms.Button()
        Me.TxtOfficeCompNo = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TxtDanNO = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.pnlEtcTitle = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlEtcMain = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.CmbPrtNO_CardCompany = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.CmbPrtNO_Store = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtCardMemo = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbPrtNO_Customer = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CmbPrtKind = New System.Windows.Forms.ComboBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.CmbCardKind = New System.Windows.Forms.ComboBox()
        Me.PnlSave = New System.Windows.Forms.Panel()
        Me.PicSave = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.DGOptions = New System.Windows.Forms.DataGrid()
        Me.pnlBuySell.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.pnlPrint.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.pnlEtcOpt.SuspendLayout()
        Me.PnlOption.SuspendLayout()
        Me.PnlOptionCard.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlPGTitle.SuspendLayout()
        Me.pnlPGMain.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.pnlVanTitle.SuspendLayout()
        Me.pnlVanMain.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.pnlEtcTitle.SuspendLayout()
        Me.pnlEtcMain.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.PnlSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "환경설정"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "키보드"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "닫기"
        '
        'pnlBuySell
        '
        Me.pnlBuySell.BackColor = System.Drawing.Color.White
        Me.pnlBuySell.Controls.Add(Me.Panel25)
        Me.pnlBuySell.Controls.Add(Me.BtnOptSave_Buy)
        Me.pnlBuySell.Controls.Add(Me.btnOptionClose1)
        Me.pnlBuySell.Location = New System.Drawing.Point(738, 3)
        Me.pnlBuySell.Name = "pnlBuySell"
        Me.pnlBuySell.Size = New System.Drawing.Size(240, 308)
        Me.pnlBuySell.Visible = False
        '
        'Panel25
        '
        Me.Panel25.AutoScroll = True
        Me.Panel25.BackColor = System.Drawing.Color.White
        Me.Panel25.Controls.Add(Me.chkBoxSumView)
        Me.Panel25.Controls.Add(Me.ChkBoxAutoCalc)
        Me.Panel25.Controls.Add(Me.chkCheckProd)
        Me.Panel25.Controls.Add(Me.CmbQtyUpdateType)
        Me.Panel25.Controls.Add(Me.Label46)
        Me.Panel25.Controls.Add(Me.ChkUseProdSetFind)
        Me.Panel25.Controls.Add(Me.ChkSPCusDC)
        Me.Panel25.Controls.Add(Me.ChkCurrentSalePrice)
        Me.Panel25.Controls.Add(Me.CmbReturnSelKind)
        Me.Panel25.Controls.Add(Me.Label39)
        Me.Panel25.Controls.Add(Me.ChkBoxhidden)
        Me.Panel25.Controls.Add(Me.ChkInputPrice)
        Me.Panel25.Controls.Add(Me.Panel1)
        Me.Panel25.Controls.Add(Me.Panel2)
        Me.Panel25.Controls.Add(Me.ChkInputCard)
        Me.Panel25.Controls.Add(Me.ChkNoSprice)
        Me.Panel25.Controls.Add(Me.CheckBox1)
        Me.Panel25.Controls.Add(Me.Panel32)
        Me.Panel25.Controls.Add(Me.Panel30)
        Me.Panel25.Controls.Add(Me.CmbProSelKind)
        Me.Panel25.Controls.Add(Me.Label15)
        Me.Panel25.Controls.Add(Me.CmbCusSelKind)
        Me.Panel25.Controls.Add(Me.Label25)
        Me.Panel25.Controls.Add(Me.ChkStartNum)
        Me.Panel25.Controls.Add(Me.CmbDCGubun)
        Me.Panel25.Controls.Add(Me.Label14)
        Me.Panel25.Controls.Add(Me.CmbDCKind)
        Me.Panel25.Controls.Add(Me.cmbBasicNum)
        Me.Panel25.Controls.Add(Me.ChkCusFix)
        Me.Panel25.Controls.Add(Me.ChkCusDC)
        Me.Panel25.Controls.Add(Me.ChkSpriceMsg)
        Me.Panel25.Controls.Add(Me.ChkCusPro)
        Me.Panel25.Controls.Add(Me.ChkProBunru)
        Me.Panel25.Controls.Add(Me.ChkAddQnt)
        Me.Panel25.Controls.Add(Me.ChkJuBuy)
        Me.Panel25.Controls.Add(Me.ChkSPPrice)
        Me.Panel25.Controls.Add(Me.ChkStockMsg)
        Me.Panel25.Controls.Add(Me.Label16)
        Me.Panel25.Controls.Add(Me.Panel22)
        Me.Panel25.Controls.Add(Me.Panel23)
        Me.Panel25.Controls.Add(Me.Label34)
        Me.Panel25.Controls.Add(Me.ChkBoxUse)
        Me.Panel25.Controls.Add(Me.ChkChargeCus)
        Me.Panel25.Controls.Add(Me.ChkMultyPrice)
        Me.Panel25.Controls.Add(Me.chkStartSave)
        Me.Panel25.Controls.Add(Me.Label22)
        Me.Panel25.Location = New System.Drawing.Point(2, 25)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(235, 242)
        '
        'chkBoxSumView
        '
        Me.chkBoxSumView.Location = New System.Drawing.Point(9, 626)
        Me.chkBoxSumView.Name = "chkBoxSumView"
        Me.chkBoxSumView.Size = New System.Drawing.Size(179, 20)
        Me.chkBoxSumView.TabIndex = 316
        Me.chkBoxSumView.Text = "박스/낱개 합계 보기"
        '
        'ChkBoxAutoCalc
        '
        Me.ChkBoxAutoCalc.Location = New System.Drawing.Point(25, 204)
        Me.ChkBoxAutoCalc.Name = "ChkBoxAutoCalc"
        Me.ChkBoxAutoCalc.Size = New System.Drawing.Size(163, 17)
        Me.ChkBoxAutoCalc.TabIndex = 301
        Me.ChkBoxAutoCalc.Text = " 박스/낱개 자동계산"
        '
        'chkCheckProd
        '
        Me.chkCheckProd.Location = New System.Drawing.Point(9, 366)
        Me.chkCheckProd.Name = "chkCheckProd"
        Me.chkCheckProd.Size = New System.Drawing.Size(181, 17)
        Me.chkCheckProd.TabIndex = 300
        Me.chkCheckProd.Text = "검색 후 중복 상품 확인"
        '
        'CmbQtyUpdateType
        '
        Me.CmbQtyUpdateType.Location = New System.Drawing.Point(107, 748)
        Me.CmbQtyUpdateType.Name = "CmbQtyUpdateType"
        Me.CmbQtyUpdateType.Size = New System.Drawing.Size(104, 23)
        Me.CmbQtyUpdateType.TabIndex = 285
        Me.CmbQtyUpdateType.Visible = False
        '
        'Label46
        '
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(9, 729)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(202, 20)
        Me.Label46.Text = "재고실사 수량 저장방법:"
        Me.Label46.Visible = False
        '
        'ChkUseProdSetFind
        '
        Me.ChkUseProdSetFind.Enabled = False
        Me.ChkUseProdSetFind.Location = New System.Drawing.Point(9, 605)
        Me.ChkUseProdSetFind.Name = "ChkUseProdSetFind"
        Me.ChkUseProdSetFind.Size = New System.Drawing.Size(179, 20)
        Me.ChkUseProdSetFind.TabIndex = 269
        Me.ChkUseProdSetFind.Text = "세트상품만 조회 사용"
        '
        'ChkSPCusDC
        '
        Me.ChkSPCusDC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ChkSPCusDC.Location = New System.Drawing.Point(9, 456)
        Me.ChkSPCusDC.Name = "ChkSPCusDC"
        Me.ChkSPCusDC.Size = New System.Drawing.Size(206, 17)
        Me.ChkSPCusDC.TabIndex = 255
        Me.ChkSPCusDC.Text = "거래처별/소분류별 할인(특별단가)"
        '
        'ChkCurrentSalePrice
        '
        Me.ChkCurrentSalePrice.Location = New System.Drawing.Point(25, 564)
        Me.ChkCurrentSalePrice.Name = "ChkCurrentSalePrice"
        Me.ChkCurrentSalePrice.Size = New System.Drawing.Size(187, 16)
        Me.ChkCurrentSalePrice.TabIndex = 241
        Me.ChkCurrentSalePrice.Text = "전송 전 매출액 포함 여부"
        '
        'CmbReturnSelKind
        '
        Me.CmbReturnSelKind.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbReturnSelKind.Location = New System.Drawing.Point(95, 652)
        Me.CmbReturnSelKind.Name = "CmbReturnSelKind"
        Me.CmbReturnSelKind.Size = New System.Drawing.Size(116, 21)
        Me.CmbReturnSelKind.TabIndex = 227
        '
        'Label39
        '
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(9, 655)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(90, 20)
        Me.Label39.Text = "반품제한 :"
        '
        'ChkBoxhidden
        '
        Me.ChkBoxhidden.Location = New System.Drawing.Point(9, 586)
        Me.ChkBoxhidden.Name = "ChkBoxhidden"
        Me.ChkBoxhidden.Size = New System.Drawing.Size(206, 17)
        Me.ChkBoxhidden.TabIndex = 213
        Me.ChkBoxhidden.Text = "박스등록창 숨김"
        '
        'ChkInputPrice
        '
        Me.ChkInputPrice.Location = New System.Drawing.Point(9, 541)
        Me.ChkInputPrice.Name = "ChkInputPrice"
        Me.ChkInputPrice.Size = New System.Drawing.Size(206, 17)
        Me.ChkInputPrice.TabIndex = 200
        Me.ChkInputPrice.Text = "입금등록시 입금액 자동"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Location = New System.Drawing.Point(15, 984)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(67, 21)
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label37.Location = New System.Drawing.Point(3, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(63, 15)
        Me.Label37.Text = "비고"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Panel11)
        Me.Panel2.Location = New System.Drawing.Point(2, 994)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(216, 163)
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.White
        Me.Panel11.Controls.Add(Me.txtUsrBigo3)
        Me.Panel11.Controls.Add(Me.chkUsrBigo3)
        Me.Panel11.Controls.Add(Me.txtUsrBigo2)
        Me.Panel11.Controls.Add(Me.chkUsrBigo2)
        Me.Panel11.Controls.Add(Me.txtUsrBigo1)
        Me.Panel11.Controls.Add(Me.chkUsrBigo1)
        Me.Panel11.Controls.Add(Me.txtSysBigo2)
        Me.Panel11.Controls.Add(Me.chkSysBigo2)
        Me.Panel11.Controls.Add(Me.txtSysBigo1)
        Me.Panel11.Controls.Add(Me.chkSysBigo1)
        Me.Panel11.Location = New System.Drawing.Point(3, 3)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(210, 157)
        '
        'txtUsrBigo3
        '
        Me.txtUsrBigo3.Location = New System.Drawing.Point(34, 127)
        Me.txtUsrBigo3.MaxLength = 40
        Me.txtUsrBigo3.Name = "txtUsrBigo3"
        Me.txtUsrBigo3.Size = New System.Drawing.Size(164, 23)
        Me.txtUsrBigo3.TabIndex = 88
        '
        'chkUsrBigo3
        '
        Me.chkUsrBigo3.Location = New System.Drawing.Point(5, 129)
        Me.chkUsrBigo3.Name = "chkUsrBigo3"
        Me.chkUsrBigo3.Size = New System.Drawing.Size(27, 18)
        Me.chkUsrBigo3.TabIndex = 87
        '
        'txtUsrBigo2
        '
        Me.txtUsrBigo2.Location = New System.Drawing.Point(34, 98)
        Me.txtUsrBigo2.MaxLength = 40
        Me.txtUsrBigo2.Name = "txtUsrBigo2"
        Me.txtUsrBigo2.Size = New System.Drawing.Size(164, 23)
        Me.txtUsrBigo2.TabIndex = 86
        '
        'chkUsrBigo2
        '
        Me.chkUsrBigo2.Location = New System.Drawing.Point(5, 100)
        Me.chkUsrBigo2.Name = "chkUsrBigo2"
        Me.chkUsrBigo2.Size = New System.Drawing.Size(27, 18)
        Me.chkUsrBigo2.TabIndex = 85
        '
        'txtUsrBigo1
        '
        Me.txtUsrBigo1.Location = New System.Drawing.Point(34, 70)
        Me.txtUsrBigo1.MaxLength = 40
        Me.txtUsrBigo1.Name = "txtUsrBigo1"
        Me.txtUsrBigo1.Size = New System.Drawing.Size(164, 23)
        Me.txtUsrBigo1.TabIndex = 84
        '
        'chkUsrBigo1
        '
        Me.chkUsrBigo1.Location = New System.Drawing.Point(5, 72)
        Me.chkUsrBigo1.Name = "chkUsrBigo1"
        Me.chkUsrBigo1.Size = New System.Drawing.Size(27, 18)
        Me.chkUsrBigo1.TabIndex = 83
        '
        'txtSysBigo2
        '
        Me.txtSysBigo2.Location = New System.Drawing.Point(34, 40)
        Me.txtSysBigo2.MaxLength = 40
        Me.txtSysBigo2.Name = "txtSysBigo2"
        Me.txtSysBigo2.ReadOnly = True
        Me.txtSysBigo2.Size = New System.Drawing.Size(164, 23)
        Me.txtSysBigo2.TabIndex = 82
        Me.txtSysBigo2.Text = "(교환)"
        '
        'chkSysBigo2
        '
        Me.chkSysBigo2.Checked = True
        Me.chkSysBigo2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSysBigo2.Location = New System.Drawing.Point(5, 42)
        Me.chkSysBigo2.Name = "chkSysBigo2"
        Me.chkSysBigo2.Size = New System.Drawing.Size(27, 18)
        Me.chkSysBigo2.TabIndex = 81
        '
        'txtSysBigo1
        '
        Me.txtSysBigo1.Location = New System.Drawing.Point(34, 11)
        Me.txtSysBigo1.MaxLength = 40
        Me.txtSysBigo1.Name = "txtSysBigo1"
        Me.txtSysBigo1.ReadOnly = True
        Me.txtSysBigo1.Size = New System.Drawing.Size(164, 23)
        Me.txtSysBigo1.TabIndex = 80
        Me.txtSysBigo1.Text = "(폐기)"
        '
        'chkSysBigo1
        '
        Me.chkSysBigo1.Checked = True
        Me.chkSysBigo1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSysBigo1.Location = New System.Drawing.Point(5, 13)
        Me.chkSysBigo1.Name = "chkSysBigo1"
        Me.chkSysBigo1.Size = New System.Drawing.Size(27, 18)
        Me.chkSysBigo1.TabIndex = 79
        '
        'ChkInputCard
        '
        Me.ChkInputCard.Location = New System.Drawing.Point(9, 520)
        Me.ChkInputCard.Name = "ChkInputCard"
        Me.ChkInputCard.Size = New System.Drawing.Size(206, 17)
        Me.ChkInputCard.TabIndex = 189
        Me.ChkInputCard.Text = "입금등록시 카드결제 연계"
        '
        'ChkNoSprice
        '
        Me.ChkNoSprice.Location = New System.Drawing.Point(9, 296)
        Me.ChkNoSprice.Name = "ChkNoSprice"
        Me.ChkNoSprice.Size = New System.Drawing.Size(208, 17)
        Me.ChkNoSprice.TabIndex = 178
        Me.ChkNoSprice.Text = "0원 매출 시 특별단가 미지정"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(9, 497)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(206, 17)
        Me.CheckBox1.TabIndex = 167
        Me.CheckBox1.Text = "매출처리시 현재고 보기"
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.White
        Me.Panel32.Controls.Add(Me.Label35)
        Me.Panel32.Location = New System.Drawing.Point(14, 778)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(66, 21)
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(5, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(70, 14)
        Me.Label35.Text = "정렬방식"
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel30.Controls.Add(Me.Panel31)
        Me.Panel30.Location = New System.Drawing.Point(2, 787)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(216, 94)
        '
        'Panel31
        '
        Me.Panel31.BackColor = System.Drawing.Color.White
        Me.Panel31.Controls.Add(Me.CmbBunru)
        Me.Panel31.Controls.Add(Me.Label17)
        Me.Panel31.Controls.Add(Me.CmbProLine)
        Me.Panel31.Controls.Add(Me.Label36)
        Me.Panel31.Location = New System.Drawing.Point(3, 3)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(210, 88)
        '
        'CmbBunru
        '
        Me.CmbBunru.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbBunru.Location = New System.Drawing.Point(90, 45)
        Me.CmbBunru.Name = "CmbBunru"
        Me.CmbBunru.Size = New System.Drawing.Size(108, 21)
        Me.CmbBunru.TabIndex = 170
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label17.Location = New System.Drawing.Point(20, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(64, 20)
        Me.Label17.Text = "소 분 류 : "
        '
        'CmbProLine
        '
        Me.CmbProLine.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbProLine.Items.Add("상품명")
        Me.CmbProLine.Items.Add("상품코드")
        Me.CmbProLine.Items.Add("관리코드")
        Me.CmbProLine.Location = New System.Drawing.Point(90, 18)
        Me.CmbProLine.Name = "CmbProLine"
        Me.CmbProLine.Size = New System.Drawing.Size(108, 21)
        Me.CmbProLine.TabIndex = 4
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label36.Location = New System.Drawing.Point(16, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(74, 16)
        Me.Label36.Text = "상품검색 : "
        '
        'CmbProSelKind
        '
        Me.CmbProSelKind.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbProSelKind.Location = New System.Drawing.Point(122, 702)
        Me.CmbProSelKind.Name = "CmbProSelKind"
        Me.CmbProSelKind.Size = New System.Drawing.Size(89, 21)
        Me.CmbProSelKind.TabIndex = 158
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(9, 705)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(144, 20)
        Me.Label15.Text = "상품 검색방법 : "
        '
        'CmbCusSelKind
        '
        Me.CmbCusSelKind.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbCusSelKind.Location = New System.Drawing.Point(122, 677)
        Me.CmbCusSelKind.Name = "CmbCusSelKind"
        Me.CmbCusSelKind.Size = New System.Drawing.Size(89, 21)
        Me.CmbCusSelKind.TabIndex = 83
        '
        'Label25
        '
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(9, 680)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(144, 20)
        Me.Label25.Text = "거래처 검색방법 : "
        '
        'ChkStartNum
        '
        Me.ChkStartNum.Location = New System.Drawing.Point(9, 111)
        Me.ChkStartNum.Name = "ChkStartNum"
        Me.ChkStartNum.Size = New System.Drawing.Size(201, 17)
        Me.ChkStartNum.TabIndex = 149
        Me.ChkStartNum.Text = "상품검색 후 숫자판 자동띄움"
        '
        'CmbDCGubun
        '
        Me.CmbDCGubun.Location = New System.Drawing.Point(87, 62)
        Me.CmbDCGubun.Name = "CmbDCGubun"
        Me.CmbDCGubun.Size = New System.Drawing.Size(124, 23)
        Me.CmbDCGubun.TabIndex = 142
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(6, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(105, 21)
        Me.Label14.Text = "◎ 할인방식 :"
        '
        'CmbDCKind
        '
        Me.CmbDCKind.Location = New System.Drawing.Point(87, 35)
        Me.CmbDCKind.Name = "CmbDCKind"
        Me.CmbDCKind.Size = New System.Drawing.Size(124, 23)
        Me.CmbDCKind.TabIndex = 82
        '
        'cmbBasicNum
        '
        Me.cmbBasicNum.Location = New System.Drawing.Point(161, 8)
        Me.cmbBasicNum.Name = "cmbBasicNum"
        Me.cmbBasicNum.Size = New System.Drawing.Size(50, 23)
        Me.cmbBasicNum.TabIndex = 77
        '
        'ChkCusFix
        '
        Me.ChkCusFix.Location = New System.Drawing.Point(9, 477)
        Me.ChkCusFix.Name = "ChkCusFix"
        Me.ChkCusFix.Size = New System.Drawing.Size(206, 17)
        Me.ChkCusFix.TabIndex = 135
        Me.ChkCusFix.Text = "전송 후 거래처 고정"
        '
        'ChkCusDC
        '
        Me.ChkCusDC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ChkCusDC.Location = New System.Drawing.Point(9, 435)
        Me.ChkCusDC.Name = "ChkCusDC"
        Me.ChkCusDC.Size = New System.Drawing.Size(206, 17)
        Me.ChkCusDC.TabIndex = 129
        Me.ChkCusDC.Text = "거래처별/소분류별 할인 사용"
        '
        'ChkSpriceMsg
        '
        Me.ChkSpriceMsg.Location = New System.Drawing.Point(9, 250)
        Me.ChkSpriceMsg.Name = "ChkSpriceMsg"
        Me.ChkSpriceMsg.Size = New System.Drawing.Size(201, 17)
        Me.ChkSpriceMsg.TabIndex = 123
        Me.ChkSpriceMsg.Text = "특별단가 지정 메시지 사용"
        '
        'ChkCusPro
        '
        Me.ChkCusPro.Location = New System.Drawing.Point(9, 413)
        Me.ChkCusPro.Name = "ChkCusPro"
        Me.ChkCusPro.Size = New System.Drawing.Size(206, 17)
        Me.ChkCusPro.TabIndex = 117
        Me.ChkCusPro.Text = "거래처별 상품 검색 기능 사용"
        '
        'ChkProBunru
        '
        Me.ChkProBunru.Location = New System.Drawing.Point(9, 390)
        Me.ChkProBunru.Name = "ChkProBunru"
        Me.ChkProBunru.Size = New System.Drawing.Size(195, 17)
        Me.ChkProBunru.TabIndex = 111
        Me.ChkProBunru.Text = "상품 소분류 사용"
        '
        'ChkAddQnt
        '
        Me.ChkAddQnt.Location = New System.Drawing.Point(9, 343)
        Me.ChkAddQnt.Name = "ChkAddQnt"
        Me.ChkAddQnt.Size = New System.Drawing.Size(195, 17)
        Me.ChkAddQnt.TabIndex = 105
        Me.ChkAddQnt.Text = "등록처리 시 수량 누적 사용"
        '
        'ChkJuBuy
        '
        Me.ChkJuBuy.Location = New System.Drawing.Point(9, 319)
        Me.ChkJuBuy.Name = "ChkJuBuy"
        Me.ChkJuBuy.Size = New System.Drawing.Size(201, 17)
        Me.ChkJuBuy.TabIndex = 99
        Me.ChkJuBuy.Text = "주 매입처 자동 등록 사용"
        '
        'ChkSPPrice
        '
        Me.ChkSPPrice.Location = New System.Drawing.Point(9, 273)
        Me.ChkSPPrice.Name = "ChkSPPrice"
        Me.ChkSPPrice.Size = New System.Drawing.Size(208, 17)
        Me.ChkSPPrice.TabIndex = 93
        Me.ChkSPPrice.Text = "PDA 처리 단가 특별단가로 지정"
        '
        'ChkStockMsg
        '
        Me.ChkStockMsg.Location = New System.Drawing.Point(9, 227)
        Me.ChkStockMsg.Name = "ChkStockMsg"
        Me.ChkStockMsg.Size = New System.Drawing.Size(201, 17)
        Me.ChkStockMsg.TabIndex = 87
        Me.ChkStockMsg.Text = "재고부족 메시지 사용"
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(4, 1160)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(211, 16)
        Me.Label16.Text = "vendor.example"
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.White
        Me.Panel22.Controls.Add(Me.Label20)
        Me.Panel22.Location = New System.Drawing.Point(16, 895)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(67, 21)
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.Location = New System.Drawing.Point(3, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 15)
        Me.Label20.Text = "관리창고"
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel23.Controls.Add(Me.Panel24)
        Me.Panel23.Location = New System.Drawing.Point(2, 904)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(216, 74)
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.White
        Me.Panel24.Controls.Add(Me.ChkJego)
        Me.Panel24.Controls.Add(Me.CmbStore)
        Me.Panel24.Location = New System.Drawing.Point(3, 3)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(210, 68)
        '
        'ChkJego
        '
        Me.ChkJego.Location = New System.Drawing.Point(13, 43)
        Me.ChkJego.Name = "ChkJego"
        Me.ChkJego.Size = New System.Drawing.Size(185, 17)
        Me.ChkJego.TabIndex = 79
        Me.ChkJego.Text = "재고가 있는 상품만 검색"
        '
        'CmbStore
        '
        Me.CmbStore.Location = New System.Drawing.Point(8, 14)
        Me.CmbStore.Name = "CmbStore"
        Me.CmbStore.Size = New System.Drawing.Size(195, 23)
        Me.CmbStore.TabIndex = 78
        '
        'Label34
        '
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(6, 37)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(105, 21)
        Me.Label34.Text = "◎ 할인기준 :"
        '
        'ChkBoxUse
        '
        Me.ChkBoxUse.Location = New System.Drawing.Point(9, 181)
        Me.ChkBoxUse.Name = "ChkBoxUse"
        Me.ChkBoxUse.Size = New System.Drawing.Size(195, 17)
        Me.ChkBoxUse.TabIndex = 81
        Me.ChkBoxUse.Text = "등록처리 시 박스 사용"
        '
        'ChkChargeCus
        '
        Me.ChkChargeCus.Location = New System.Drawing.Point(9, 158)
        Me.ChkChargeCus.Name = "ChkChargeCus"
        Me.ChkChargeCus.Size = New System.Drawing.Size(201, 17)
        Me.ChkChargeCus.TabIndex = 80
        Me.ChkChargeCus.Text = "담당자별 거래처 검색 사용"
        '
        'ChkMultyPrice
        '
        Me.ChkMultyPrice.Location = New System.Drawing.Point(9, 135)
        Me.ChkMultyPrice.Name = "ChkMultyPrice"
        Me.ChkMultyPrice.Size = New System.Drawing.Size(201, 17)
        Me.ChkMultyPrice.TabIndex = 79
        Me.ChkMultyPrice.Text = "매입/매출 시 다중단가 사용"
        '
        'chkStartSave
        '
        Me.chkStartSave.Location = New System.Drawing.Point(9, 87)
        Me.chkStartSave.Name = "chkStartSave"
        Me.chkStartSave.Size = New System.Drawing.Size(201, 17)
        Me.chkStartSave.TabIndex = 78
        Me.chkStartSave.Text = "상품검색 후 바로 저장 사용"
        '
        'Label22
        '
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(6, 11)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(170, 21)
        Me.Label22.Text = "◎ 매입/매출 기본 수량 : "
        '
        'BtnOptSave_Buy
        '
        Me.BtnOptSave_Buy.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnOptSave_Buy.ForeColor = System.Drawing.Color.Black
        Me.BtnOptSave_Buy.Location = New System.Drawing.Point(124, 272)
        Me.BtnOptSave_Buy.Name = "BtnOptSave_Buy"
        Me.BtnOptSave_Buy.Size = New System.Drawing.Size(54, 21)
        Me.BtnOptSave_Buy.TabIndex = 59
        Me.BtnOptSave_Buy.Text = "저장"
        '
        'btnOptionClose1
        '
        Me.btnOptionClose1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOptionClose1.ForeColor = System.Drawing.Color.Black
        Me.btnOptionClose1.Location = New System.Drawing.Point(181, 272)
        Me.btnOptionClose1.Name = "btnOptionClose1"
        Me.btnOptionClose1.Size = New System.Drawing.Size(54, 21)
        Me.btnOptionClose1.TabIndex = 3
        Me.btnOptionClose1.Text = "닫기"
        '
        'pnlPrint
        '
        Me.pnlPrint.BackColor = System.Drawing.Color.White
        Me.pnlPrint.Controls.Add(Me.BtnPortiTest)
        Me.pnlPrint.Controls.Add(Me.Panel10)
        Me.pnlPrint.Controls.Add(Me.BtnOptSave_Print)
        Me.pnlPrint.Controls.Add(Me.btnOptionClose2)
        Me.pnlPrint.Location = New System.Drawing.Point(492, 0)
        Me.pnlPrint.Name = "pnlPrint"
        Me.pnlPrint.Size = New System.Drawing.Size(240, 311)
        Me.pnlPrint.Visible = False
        '
        'BtnPortiTest
        '
        Me.BtnPortiTest.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPortiTest.ForeColor = System.Drawing.Color.Black
        Me.BtnPortiTest.Location = New System.Drawing.Point(67, 272)
        Me.BtnPortiTest.Name = "BtnPortiTest"
        Me.BtnPortiTest.Size = New System.Drawing.Size(54, 21)
        Me.BtnPortiTest.TabIndex = 49
        Me.BtnPortiTest.Text = "TEST"
        '
        'Panel10
        '
        Me.Panel10.AutoScroll = True
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.Label23)
        Me.Panel10.Controls.Add(Me.Panel26)
        Me.Panel10.Controls.Add(Me.Panel27)
        Me.Panel10.Controls.Add(Me.Panel19)
        Me.Panel10.Controls.Add(Me.Panel20)
        Me.Panel10.Controls.Add(Me.Panel16)
        Me.Panel10.Controls.Add(Me.Panel17)
        Me.Panel10.Controls.Add(Me.Panel33)
        Me.Panel10.Controls.Add(Me.Panel34)
        Me.Panel10.Controls.Add(Me.Label18)
        Me.Panel10.Location = New System.Drawing.Point(2, 27)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(237, 241)
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label23.Location = New System.Drawing.Point(18, 634)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 15)
        Me.Label23.Text = "양식 설정"
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.White
        Me.Panel26.Location = New System.Drawing.Point(16, 630)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(68, 21)
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel27.Controls.Add(Me.Panel28)
        Me.Panel27.Location = New System.Drawing.Point(4, 643)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(216, 353)
        '
        'Panel28
        '
        Me.Panel28.BackColor = System.Drawing.Color.White
        Me.Panel28.Controls.Add(Me.ChkPrtOffsetMisuVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtSale3)
        Me.Panel28.Controls.Add(Me.ChkPrtSale2)
        Me.Panel28.Controls.Add(Me.ChkPrtSale1)
        Me.Panel28.Controls.Add(Me.ChkPrtPointVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtTotalCnt)
        Me.Panel28.Controls.Add(Me.ChkPrtTotalVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtSainVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtNowMisuVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtOldMisuVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtToipVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtBatVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtGongVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtDateVeiw)
        Me.Panel28.Controls.Add(Me.ChkPrtTitleVeiw)
        Me.Panel28.Controls.Add(Me.Label24)
        Me.Panel28.Location = New System.Drawing.Point(3, 3)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(210, 347)
        '
        'ChkPrtOffsetMisuVeiw
        '
        Me.ChkPrtOffsetMisuVeiw.Checked = True
        Me.ChkPrtOffsetMisuVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtOffsetMisuVeiw.Location = New System.Drawing.Point(8, 305)
        Me.ChkPrtOffsetMisuVeiw.Name = "ChkPrtOffsetMisuVeiw"
        Me.ChkPrtOffsetMisuVeiw.Size = New System.Drawing.Size(186, 20)
        Me.ChkPrtOffsetMisuVeiw.TabIndex = 73
        Me.ChkPrtOffsetMisuVeiw.Text = "미수액 상계처리"
        '
        'ChkPrtSale3
        '
        Me.ChkPrtSale3.Checked = True
        Me.ChkPrtSale3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtSale3.Location = New System.Drawing.Point(8, 157)
        Me.ChkPrtSale3.Name = "ChkPrtSale3"
        Me.ChkPrtSale3.Size = New System.Drawing.Size(197, 19)
        Me.ChkPrtSale3.TabIndex = 71
        Me.ChkPrtSale3.Text = "판매(3줄)"
        '
        'ChkPrtSale2
        '
        Me.ChkPrtSale2.Checked = True
        Me.ChkPrtSale2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtSale2.Location = New System.Drawing.Point(8, 136)
        Me.ChkPrtSale2.Name = "ChkPrtSale2"
        Me.ChkPrtSale2.Size = New System.Drawing.Size(193, 19)
        Me.ChkPrtSale2.TabIndex = 70
        Me.ChkPrtSale2.Text = "판매(2줄)"
        '
        'ChkPrtSale1
        '
        Me.ChkPrtSale1.Checked = True
        Me.ChkPrtSale1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtSale1.Location = New System.Drawing.Point(8, 115)
        Me.ChkPrtSale1.Name = "ChkPrtSale1"
        Me.ChkPrtSale1.Size = New System.Drawing.Size(193, 19)
        Me.ChkPrtSale1.TabIndex = 69
        Me.ChkPrtSale1.Text = "판매(1줄)"
        '
        'ChkPrtPointVeiw
        '
        Me.ChkPrtPointVeiw.Checked = True
        Me.ChkPrtPointVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtPointVeiw.Location = New System.Drawing.Point(8, 221)
        Me.ChkPrtPointVeiw.Name = "ChkPrtPointVeiw"
        Me.ChkPrtPointVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtPointVeiw.TabIndex = 67
        Me.ChkPrtPointVeiw.Text = "누적포인트"
        '
        'ChkPrtTotalCnt
        '
        Me.ChkPrtTotalCnt.Checked = True
        Me.ChkPrtTotalCnt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtTotalCnt.Location = New System.Drawing.Point(8, 179)
        Me.ChkPrtTotalCnt.Name = "ChkPrtTotalCnt"
        Me.ChkPrtTotalCnt.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtTotalCnt.TabIndex = 65
        Me.ChkPrtTotalCnt.Text = "총수량합계"
        '
        'ChkPrtTotalVeiw
        '
        Me.ChkPrtTotalVeiw.Checked = True
        Me.ChkPrtTotalVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtTotalVeiw.Location = New System.Drawing.Point(8, 200)
        Me.ChkPrtTotalVeiw.Name = "ChkPrtTotalVeiw"
        Me.ChkPrtTotalVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtTotalVeiw.TabIndex = 64
        Me.ChkPrtTotalVeiw.Text = "합계"
        '
        'ChkPrtSainVeiw
        '
        Me.ChkPrtSainVeiw.Checked = True
        Me.ChkPrtSainVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtSainVeiw.Location = New System.Drawing.Point(8, 326)
        Me.ChkPrtSainVeiw.Name = "ChkPrtSainVeiw"
        Me.ChkPrtSainVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtSainVeiw.TabIndex = 62
        Me.ChkPrtSainVeiw.Text = "서명"
        '
        'ChkPrtNowMisuVeiw
        '
        Me.ChkPrtNowMisuVeiw.Checked = True
        Me.ChkPrtNowMisuVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtNowMisuVeiw.Location = New System.Drawing.Point(8, 284)
        Me.ChkPrtNowMisuVeiw.Name = "ChkPrtNowMisuVeiw"
        Me.ChkPrtNowMisuVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtNowMisuVeiw.TabIndex = 61
        Me.ChkPrtNowMisuVeiw.Text = "현 미수액"
        '
        'ChkPrtOldMisuVeiw
        '
        Me.ChkPrtOldMisuVeiw.Checked = True
        Me.ChkPrtOldMisuVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtOldMisuVeiw.Location = New System.Drawing.Point(8, 263)
        Me.ChkPrtOldMisuVeiw.Name = "ChkPrtOldMisuVeiw"
        Me.ChkPrtOldMisuVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtOldMisuVeiw.TabIndex = 60
        Me.ChkPrtOldMisuVeiw.Text = "전 미수액"
        '
        'ChkPrtToipVeiw
        '
        Me.ChkPrtToipVeiw.Checked = True
        Me.ChkPrtToipVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtToipVeiw.Location = New System.Drawing.Point(8, 242)
        Me.ChkPrtToipVeiw.Name = "ChkPrtToipVeiw"
        Me.ChkPrtToipVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtToipVeiw.TabIndex = 59
        Me.ChkPrtToipVeiw.Text = "당일입금액"
        '
        'ChkPrtBatVeiw
        '
        Me.ChkPrtBatVeiw.Checked = True
        Me.ChkPrtBatVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtBatVeiw.Location = New System.Drawing.Point(8, 94)
        Me.ChkPrtBatVeiw.Name = "ChkPrtBatVeiw"
        Me.ChkPrtBatVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtBatVeiw.TabIndex = 58
        Me.ChkPrtBatVeiw.Text = "공급받는자"
        '
        'ChkPrtGongVeiw
        '
        Me.ChkPrtGongVeiw.Checked = True
        Me.ChkPrtGongVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtGongVeiw.Location = New System.Drawing.Point(8, 73)
        Me.ChkPrtGongVeiw.Name = "ChkPrtGongVeiw"
        Me.ChkPrtGongVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtGongVeiw.TabIndex = 57
        Me.ChkPrtGongVeiw.Text = "공급자"
        '
        'ChkPrtDateVeiw
        '
        Me.ChkPrtDateVeiw.Checked = True
        Me.ChkPrtDateVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtDateVeiw.Location = New System.Drawing.Point(8, 52)
        Me.ChkPrtDateVeiw.Name = "ChkPrtDateVeiw"
        Me.ChkPrtDateVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtDateVeiw.TabIndex = 56
        Me.ChkPrtDateVeiw.Text = "발행일시"
        '
        'ChkPrtTitleVeiw
        '
        Me.ChkPrtTitleVeiw.Checked = True
        Me.ChkPrtTitleVeiw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrtTitleVeiw.Location = New System.Drawing.Point(8, 31)
        Me.ChkPrtTitleVeiw.Name = "ChkPrtTitleVeiw"
        Me.ChkPrtTitleVeiw.Size = New System.Drawing.Size(130, 19)
        Me.ChkPrtTitleVeiw.TabIndex = 55
        Me.ChkPrtTitleVeiw.Text = "제목"
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(8, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(196, 17)
        Me.Label24.Text = "※ 양식에 포함할 내역을 선택"
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.White
        Me.Panel19.Controls.Add(Me.Label2)
        Me.Panel19.Location = New System.Drawing.Point(16, 286)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(38, 21)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 15)
        Me.Label2.Text = "기타"
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel20.Controls.Add(Me.Panel21)
        Me.Panel20.Location = New System.Drawing.Point(4, 294)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(229, 320)
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.White
        Me.Panel21.Controls.Add(Me.CmbOffice)
        Me.Panel21.Controls.Add(Me.Label47)
        Me.Panel21.Controls.Add(Me.chkPDASign)
        Me.Panel21.Controls.Add(Me.Label38)
        Me.Panel21.Controls.Add(Me.chkDesc)
        Me.Panel21.Controls.Add(Me.CmbPrintNum2)
        Me.Panel21.Controls.Add(Me.Label31)
        Me.Panel21.Controls.Add(Me.ChkDivLine)
        Me.Panel21.Controls.Add(Me.ChkNorm)
        Me.Panel21.Controls.Add(Me.CmbPrintNum1)
        Me.Panel21.Controls.Add(Me.Label33)
        Me.Panel21.Controls.Add(Me.CmbPrintBlank)
        Me.Panel21.Controls.Add(Me.Label32)
        Me.Panel21.Controls.Add(Me.txtPrintTitle)
        Me.Panel21.Controls.Add(Me.Label30)
        Me.Panel21.Controls.Add(Me.chkFont)
        Me.Panel21.Controls.Add(Me.chkPpreview)
        Me.Panel21.Location = New System.Drawing.Point(3, 3)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(210, 314)
        '
        'CmbOffice
        '
        Me.CmbOffice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbOffice.Location = New System.Drawing.Point(88, 283)
        Me.CmbOffice.Name = "CmbOffice"
        Me.CmbOffice.Size = New System.Drawing.Size(117, 21)
        Me.CmbOffice.TabIndex = 108
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label47.Location = New System.Drawing.Point(9, 286)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(85, 15)
        Me.Label47.Text = "공급자 선택 :"
        '
        'chkPDASign
        '
        Me.chkPDASign.Location = New System.Drawing.Point(6, 259)
        Me.chkPDASign.Name = "chkPDASign"
        Me.chkPDASign.Size = New System.Drawing.Size(180, 20)
        Me.chkPDASign.TabIndex = 101
        Me.chkPDASign.Text = "출력시 전자서명 사용"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(31, 233)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(170, 20)
        Me.Label38.Text = "※ bip1300기종만 지원"
        '
        'chkDesc
        '
        Me.chkDesc.Location = New System.Drawing.Point(6, 215)
        Me.chkDesc.Name = "chkDesc"
        Me.chkDesc.Size = New System.Drawing.Size(190, 19)
        Me.chkDesc.TabIndex = 96
        Me.chkDesc.Text = "내역 역순 인쇄"
        '
        'CmbPrintNum2
        '
        Me.CmbPrintNum2.Items.Add("0")
        Me.CmbPrintNum2.Items.Add("1")
        Me.CmbPrintNum2.Items.Add("2")
        Me.CmbPrintNum2.Items.Add("3")
        Me.CmbPrintNum2.Items.Add("4")
        Me.CmbPrintNum2.Items.Add("5")
        Me.CmbPrintNum2.Items.Add("6")
        Me.CmbPrintNum2.Items.Add("7")
        Me.CmbPrintNum2.Items.Add("8")
        Me.CmbPrintNum2.Items.Add("9")
        Me.CmbPrintNum2.Location = New System.Drawing.Point(58, 189)
        Me.CmbPrintNum2.Name = "CmbPrintNum2"
        Me.CmbPrintNum2.Size = New System.Drawing.Size(55, 23)
        Me.CmbPrintNum2.TabIndex = 91
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(9, 194)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(187, 16)
        Me.Label31.Text = "내역서                   장 인쇄"
        '
        'ChkDivLine
        '
        Me.ChkDivLine.Location = New System.Drawing.Point(6, 119)
        Me.ChkDivLine.Name = "ChkDivLine"
        Me.ChkDivLine.Size = New System.Drawing.Size(190, 19)
        Me.ChkDivLine.TabIndex = 85
        Me.ChkDivLine.Text = "판매 내역 구분선 출력"
        '
        'ChkNorm
        '
        Me.ChkNorm.Location = New System.Drawing.Point(6, 98)
        Me.ChkNorm.Name = "ChkNorm"
        Me.ChkNorm.Size = New System.Drawing.Size(130, 19)
        Me.ChkNorm.TabIndex = 81
        Me.ChkNorm.Text = "규격 인쇄 안함"
        '
        'CmbPrintNum1
        '
        Me.CmbPrintNum1.Items.Add("0")
        Me.CmbPrintNum1.Items.Add("1")
        Me.CmbPrintNum1.Items.Add("2")
        Me.CmbPrintNum1.Items.Add("3")
        Me.CmbPrintNum1.Items.Add("4")
        Me.CmbPrintNum1.Items.Add("5")
        Me.CmbPrintNum1.Items.Add("6")
        Me.CmbPrintNum1.Items.Add("7")
        Me.CmbPrintNum1.Items.Add("8")
        Me.CmbPrintNum1.Items.Add("9")
        Me.CmbPrintNum1.Location = New System.Drawing.Point(59, 163)
        Me.CmbPrintNum1.Name = "CmbPrintNum1"
        Me.CmbPrintNum1.Size = New System.Drawing.Size(55, 23)
        Me.CmbPrintNum1.TabIndex = 77
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 167)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(187, 16)
        Me.Label33.Text = "영수증                   장 인쇄"
        '
        'CmbPrintBlank
        '
        Me.CmbPrintBlank.Location = New System.Drawing.Point(117, 140)
        Me.CmbPrintBlank.Name = "CmbPrintBlank"
        Me.CmbPrintBlank.Size = New System.Drawing.Size(55, 23)
        Me.CmbPrintBlank.TabIndex = 70
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 143)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(116, 14)
        Me.Label32.Text = "영수증 하단 여백 :"
        '
        'txtPrintTitle
        '
        Me.txtPrintTitle.Location = New System.Drawing.Point(7, 29)
        Me.txtPrintTitle.MaxLength = 40
        Me.txtPrintTitle.Name = "txtPrintTitle"
        Me.txtPrintTitle.Size = New System.Drawing.Size(197, 23)
        Me.txtPrintTitle.TabIndex = 55
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(4, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(199, 14)
        Me.Label30.Text = "◎ 영수증 제목 설정"
        '
        'chkFont
        '
        Me.chkFont.Location = New System.Drawing.Point(6, 77)
        Me.chkFont.Name = "chkFont"
        Me.chkFont.Size = New System.Drawing.Size(150, 19)
        Me.chkFont.TabIndex = 54
        Me.chkFont.Text = "폰트 진하게 출력"
        '
        'chkPpreview
        '
        Me.chkPpreview.Location = New System.Drawing.Point(6, 56)
        Me.chkPpreview.Name = "chkPpreview"
        Me.chkPpreview.Size = New System.Drawing.Size(180, 20)
        Me.chkPpreview.TabIndex = 53
        Me.chkPpreview.Text = "영수증 미리보기 사용"
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.White
        Me.Panel16.Controls.Add(Me.Label1)
        Me.Panel16.Location = New System.Drawing.Point(16, 157)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(113, 21)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 15)
        Me.Label1.Text = "영수증 하단 메모"
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel17.Controls.Add(Me.Panel18)
        Me.Panel17.Location = New System.Drawing.Point(4, 166)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(216, 113)
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.White
        Me.Panel18.Controls.Add(Me.ChkPrintMemo)
        Me.Panel18.Controls.Add(Me.Label29)
        Me.Panel18.Controls.Add(Me.TxtPrintMemo)
        Me.Panel18.Location = New System.Drawing.Point(3, 3)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(210, 107)
        '
        'ChkPrintMemo
        '
        Me.ChkPrintMemo.Location = New System.Drawing.Point(4, 83)
        Me.ChkPrintMemo.Name = "ChkPrintMemo"
        Me.ChkPrintMemo.Size = New System.Drawing.Size(201, 20)
        Me.ChkPrintMemo.TabIndex = 52
        Me.ChkPrintMemo.Text = "내역서에 출력하기"
        '
        'Label29
        '
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(8, 64)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(196, 17)
        Me.Label29.Text = "※ 띄어쓰기 포함 30자 입력가능"
        '
        'TxtPrintMemo
        '
        Me.TxtPrintMemo.Location = New System.Drawing.Point(4, 12)
        Me.TxtPrintMemo.MaxLength = 35
        Me.TxtPrintMemo.Multiline = True
        Me.TxtPrintMemo.Name = "TxtPrintMemo"
        Me.TxtPrintMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtPrintMemo.Size = New System.Drawing.Size(202, 49)
        Me.TxtPrintMemo.TabIndex = 51
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.White
        Me.Panel33.Controls.Add(Me.Label43)
        Me.Panel33.Location = New System.Drawing.Point(16, 3)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(87, 21)
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label43.Location = New System.Drawing.Point(6, 3)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 14)
        Me.Label43.Text = "영수증 양식"
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel34.Controls.Add(Me.Panel35)
        Me.Panel34.Location = New System.Drawing.Point(4, 11)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(216, 141)
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.White
        Me.Panel35.Controls.Add(Me.Label27)
        Me.Panel35.Controls.Add(Me.CmbPda)
        Me.Panel35.Controls.Add(Me.m_cboCtrlSetPrinter)
        Me.Panel35.Controls.Add(Me.Label11)
        Me.Panel35.Controls.Add(Me.Label8)
        Me.Panel35.Controls.Add(Me.m_cboCtrlProtocol)
        Me.Panel35.Controls.Add(Me.Label9)
        Me.Panel35.Controls.Add(Me.Label10)
        Me.Panel35.Controls.Add(Me.m_cboCtrlBaud)
        Me.Panel35.Controls.Add(Me.m_cboCtrlSetPort)
        Me.Panel35.Location = New System.Drawing.Point(3, 3)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(210, 135)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(21, 14)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(62, 20)
        Me.Label27.Text = "PDA :"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CmbPda
        '
        Me.CmbPda.Location = New System.Drawing.Point(85, 11)
        Me.CmbPda.Name = "CmbPda"
        Me.CmbPda.Size = New System.Drawing.Size(120, 23)
        Me.CmbPda.TabIndex = 24
        '
        'm_cboCtrlSetPrinter
        '
        Me.m_cboCtrlSetPrinter.Location = New System.Drawing.Point(85, 35)
        Me.m_cboCtrlSetPrinter.Name = "m_cboCtrlSetPrinter"
        Me.m_cboCtrlSetPrinter.Size = New System.Drawing.Size(120, 23)
        Me.m_cboCtrlSetPrinter.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(21, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 20)
        Me.Label11.Text = "PRINTER :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(2, 109)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 20)
        Me.Label8.Text = "PROTOCOL : "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'm_cboCtrlProtocol
        '
        Me.m_cboCtrlProtocol.Location = New System.Drawing.Point(85, 107)
        Me.m_cboCtrlProtocol.Name = "m_cboCtrlProtocol"
        Me.m_cboCtrlProtocol.Size = New System.Drawing.Size(120, 23)
        Me.m_cboCtrlProtocol.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(2, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 20)
        Me.Label9.Text = "BAUD RATE :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(32, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 20)
        Me.Label10.Text = "PORT :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'm_cboCtrlBaud
        '
        Me.m_cboCtrlBaud.Location = New System.Drawing.Point(85, 83)
        Me.m_cboCtrlBaud.Name = "m_cboCtrlBaud"
        Me.m_cboCtrlBaud.Size = New System.Drawing.Size(120, 23)
        Me.m_cboCtrlBaud.TabIndex = 17
        '
        'm_cboCtrlSetPort
        '
        Me.m_cboCtrlSetPort.Location = New System.Drawing.Point(85, 59)
        Me.m_cboCtrlSetPort.Name = "m_cboCtrlSetPort"
        Me.m_cboCtrlSetPort.Size = New System.Drawing.Size(120, 23)
        Me.m_cboCtrlSetPort.TabIndex = 18
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(7, 1001)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(211, 16)
        Me.Label18.Text = "vendor.example"
        '
        'BtnOptSave_Print
        '
        Me.BtnOptSave_Print.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnOptSave_Print.ForeColor = System.Drawing.Color.Black
        Me.BtnOptSave_Print.Location = New System.Drawing.Point(124, 272)
        Me.BtnOptSave_Print.Name = "BtnOptSave_Print"
        Me.BtnOptSave_Print.Size = New System.Drawing.Size(54, 21)
        Me.BtnOptSave_Print.TabIndex = 48
        Me.BtnOptSave_Print.Text = "저장"
        '
        'btnOptionClose2
        '
        Me.btnOptionClose2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOptionClose2.ForeColor = System.Drawing.Color.Black
        Me.btnOptionClose2.Location = New System.Drawing.Point(181, 272)
        Me.btnOptionClose2.Name = "btnOptionClose2"
        Me.btnOptionClose2.Size = New System.Drawing.Size(54, 21)
        Me.btnOptionClose2.TabIndex = 1
        Me.btnOptionClose2.Text = "닫기"
        '
        'pnlEtcOpt
        '
        Me.pnlEtcOpt.BackColor = System.Drawing.Color.White
        Me.pnlEtcOpt.Controls.Add(Me.ChkEnterSave)
        Me.pnlEtcOpt.Controls.Add(Me.Label45)
        Me.pnlEtcOpt.Controls.Add(Me.chkSkipSendResult)
        Me.pnlEtcOpt.Controls.Add(Me.chkDirectMysql)
        Me.pnlEtcOpt.Controls.Add(Me.ChkConPriceView)
        Me.pnlEtcOpt.Controls.Add(Me.cmbInterval1)
        Me.pnlEtcOpt.Controls.Add(Me.chkCDMACnnOmnia)
        Me.pnlEtcOpt.Controls.Add(Me.chkCDMACnn)
        Me.pnlEtcOpt.Controls.Add(Me.BtnOptSave_Etc)
        Me.pnlEtcOpt.Controls.Add(Me.ChkKeyNum)
        Me.pnlEtcOpt.Controls.Add(Me.ChkKeyBoard)
        Me.pnlEtcOpt.Controls.Add(Me.btnOptionClose3)
        Me.pnlEtcOpt.Location = New System.Drawing.Point(492, 317)
        Me.pnlEtcOpt.Name = "pnlEtcOpt"
        Me.pnlEtcOpt.Size = New System.Drawing.Size(240, 311)
        Me.pnlEtcOpt.Visible = False
        '
        'ChkEnterSave
        '
        Me.ChkEnterSave.Location = New System.Drawing.Point(6, 80)
        Me.ChkEnterSave.Name = "ChkEnterSave"
        Me.ChkEnterSave.Size = New System.Drawing.Size(207, 20)
        Me.ChkEnterSave.TabIndex = 154
        Me.ChkEnterSave.Text = "숫자판 엔터키시 자동 저장"
        '
        'Label45
        '
        Me.Label45.ForeColor = System.Drawing.Color.Red
        Me.Label45.Location = New System.Drawing.Point(32, 196)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(192, 20)
        Me.Label45.Text = "※ BIP1300 고객 사용금지!!"
        '
        'chkSkipSendResult
        '
        Me.chkSkipSendResult.Location = New System.Drawing.Point(6, 177)
        Me.chkSkipSendResult.Name = "chkSkipSendResult"
        Me.chkSkipSendResult.Size = New System.Drawing.Size(222, 20)
        Me.chkSkipSendResult.TabIndex = 153
        Me.chkSkipSendResult.Text = "자료전송 결과 확인 생략"
        '
        'chkDirectMysql
        '
        Me.chkDirectMysql.Location = New System.Drawing.Point(6, 223)
        Me.chkDirectMysql.Name = "chkDirectMysql"
        Me.chkDirectMysql.Size = New System.Drawing.Size(199, 20)
        Me.chkDirectMysql.TabIndex = 152
        Me.chkDirectMysql.Text = "전송 통신방식 (DIRECT)"
        Me.chkDirectMysql.Visible = False
        '
        'ChkConPriceView
        '
        Me.ChkConPriceView.Location = New System.Drawing.Point(6, 153)
        Me.ChkConPriceView.Name = "ChkConPriceView"
        Me.ChkConPriceView.Size = New System.Drawing.Size(206, 17)
        Me.ChkConPriceView.TabIndex = 151
        Me.ChkConPriceView.Text = "[옵션]위탁관리 금액숨김"
        Me.ChkConPriceView.Visible = False
        '
        'cmbInterval1
        '
        Me.cmbInterval1.Items.Add("30초")
        Me.cmbInterval1.Items.Add("40초")
        Me.cmbInterval1.Items.Add("50초")
        Me.cmbInterval1.Items.Add("60초")
        Me.cmbInterval1.Location = New System.Drawing.Point(182, 103)
        Me.cmbInterval1.Name = "cmbInterval1"
        Me.cmbInterval1.Size = New System.Drawing.Size(53, 23)
        Me.cmbInterval1.TabIndex = 88
        '
        'chkCDMACnnOmnia
        '
        Me.chkCDMACnnOmnia.Location = New System.Drawing.Point(6, 128)
        Me.chkCDMACnnOmnia.Name = "chkCDMACnnOmnia"
        Me.chkCDMACnnOmnia.Size = New System.Drawing.Size(199, 20)
        Me.chkCDMACnnOmnia.TabIndex = 87
        Me.chkCDMACnnOmnia.Text = "옴니아 연결 유지 (CDMA)"
        '
        'chkCDMACnn
        '
        Me.chkCDMACnn.Location = New System.Drawing.Point(6, 104)
        Me.chkCDMACnn.Name = "chkCDMACnn"
        Me.chkCDMACnn.Size = New System.Drawing.Size(199, 20)
        Me.chkCDMACnn.TabIndex = 86
        Me.chkCDMACnn.Text = "인터넷 연결 유지 (CDMA)"
        '
        'BtnOptSave_Etc
        '
        Me.BtnOptSave_Etc.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnOptSave_Etc.ForeColor = System.Drawing.Color.Black
        Me.BtnOptSave_Etc.Location = New System.Drawing.Point(124, 272)
        Me.BtnOptSave_Etc.Name = "BtnOptSave_Etc"
        Me.BtnOptSave_Etc.Size = New System.Drawing.Size(54, 21)
        Me.BtnOptSave_Etc.TabIndex = 49
        Me.BtnOptSave_Etc.Text = "저장"
        '
        'ChkKeyNum
        '
        Me.ChkKeyNum.Location = New System.Drawing.Point(6, 57)
        Me.ChkKeyNum.Name = "ChkKeyNum"
        Me.ChkKeyNum.Size = New System.Drawing.Size(183, 20)
        Me.ChkKeyNum.TabIndex = 28
        Me.ChkKeyNum.Text = "숫자판 사용"
        '
        'ChkKeyBoard
        '
        Me.ChkKeyBoard.Location = New System.Drawing.Point(6, 35)
        Me.ChkKeyBoard.Name = "ChkKeyBoard"
        Me.ChkKeyBoard.Size = New System.Drawing.Size(209, 20)
        Me.ChkKeyBoard.TabIndex = 25
        Me.ChkKeyBoard.Text = "화면 키보드 자동 활성화"
        '
        'btnOptionClose3
        '
        Me.btnOptionClose3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOptionClose3.ForeColor = System.Drawing.Color.Black
        Me.btnOptionClose3.Location = New System.Drawing.Point(181, 272)
        Me.btnOptionClose3.Name = "btnOptionClose3"
        Me.btnOptionClose3.Size = New System.Drawing.Size(54, 21)
        Me.btnOptionClose3.TabIndex = 3
        Me.btnOptionClose3.Text = "닫기"
        '
        'PnlOption
        '
        Me.PnlOption.BackColor = System.Drawing.Color.White
        Me.PnlOption.Controls.Add(Me.PictureBox2)
        Me.PnlOption.Controls.Add(Me.BtnOptCard)
        Me.PnlOption.Controls.Add(Me.btnEtcOpt)
        Me.PnlOption.Controls.Add(Me.btnPritenOpt)
        Me.PnlOption.Controls.Add(Me.btnBuySellOpt)
        Me.PnlOption.Controls.Add(Me.BtnCloseOpt)
        Me.PnlOption.Location = New System.Drawing.Point(0, 0)
        Me.PnlOption.Name = "PnlOption"
        Me.PnlOption.Size = New System.Drawing.Size(240, 298)
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 28)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(232, 39)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'BtnOptCard
        '
        Me.BtnOptCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnOptCard.ForeColor = System.Drawing.Color.Black
        Me.BtnOptCard.Location = New System.Drawing.Point(3, 192)
        Me.BtnOptCard.Name = "BtnOptCard"
        Me.BtnOptCard.Size = New System.Drawing.Size(232, 39)
        Me.BtnOptCard.TabIndex = 21
        Me.BtnOptCard.Text = "신용카드결제 옵션"
        '
        'btnEtcOpt
        '
        Me.btnEtcOpt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEtcOpt.ForeColor = System.Drawing.Color.Black
        Me.btnEtcOpt.Location = New System.Drawing.Point(3, 151)
        Me.btnEtcOpt.Name = "btnEtcOpt"
        Me.btnEtcOpt.Size = New System.Drawing.Size(232, 39)
        Me.btnEtcOpt.TabIndex = 19
        Me.btnEtcOpt.Text = "기타 옵션"
        '
        'btnPritenOpt
        '
        Me.btnPritenOpt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPritenOpt.ForeColor = System.Drawing.Color.Black
        Me.btnPritenOpt.Location = New System.Drawing.Point(3, 69)
        Me.btnPritenOpt.Name = "btnPritenOpt"
        Me.btnPritenOpt.Size = New System.Drawing.Size(232, 39)
        Me.btnPritenOpt.TabIndex = 17
        Me.btnPritenOpt.Text = "영수증 프린트 관련 옵션"
        '
        'btnBuySellOpt
        '
        Me.btnBuySellOpt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBuySellOpt.ForeColor = System.Drawing.Color.Black
        Me.btnBuySellOpt.Location = New System.Drawing.Point(3, 110)
        Me.btnBuySellOpt.Name = "btnBuySellOpt"
        Me.btnBuySellOpt.Size = New System.Drawing.Size(232, 39)
        Me.btnBuySellOpt.TabIndex = 18
        Me.btnBuySellOpt.Text = "매입/매출 관련 옵션"
        '
        'BtnCloseOpt
        '
        Me.BtnCloseOpt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCloseOpt.ForeColor = System.Drawing.Color.Black
        Me.BtnCloseOpt.Location = New System.Drawing.Point(181, 272)
        Me.BtnCloseOpt.Name = "BtnCloseOpt"
        Me.BtnCloseOpt.Size = New System.Drawing.Size(54, 21)
        Me.BtnCloseOpt.TabIndex = 15
        Me.BtnCloseOpt.Text = "닫기"
        '
        'PnlOptionCard
        '
        Me.PnlOptionCard.BackColor = System.Drawing.Color.White
        Me.PnlOptionCard.Controls.Add(Me.BtnOptSave)
        Me.PnlOptionCard.Controls.Add(Me.BtnOptClose)
        Me.PnlOptionCard.Controls.Add(Me.Panel3)
        Me.PnlOptionCard.Location = New System.Drawing.Point(246, 0)
        Me.PnlOptionCard.Name = "PnlOptionCard"
        Me.PnlOptionCard.Size = New System.Drawing.Size(240, 297)
        Me.PnlOptionCard.Visible = False
        '
        'BtnOptSave
        '
        Me.BtnOptSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnOptSave.ForeColor = System.Drawing.Color.Black
        Me.BtnOptSave.Location = New System.Drawing.Point(124, 272)
        Me.BtnOptSave.Name = "BtnOptSave"
        Me.BtnOptSave.Size = New System.Drawing.Size(54, 21)
        Me.BtnOptSave.TabIndex = 28
        Me.BtnOptSave.Text = "저장"
        '
        'BtnOptClose
        '
        Me.BtnOptClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnOptClose.ForeColor = System.Drawing.Color.Black
        Me.BtnOptClose.Location = New System.Drawing.Point(181, 272)
        Me.BtnOptClose.Name = "BtnOptClose"
        Me.BtnOptClose.Size = New System.Drawing.Size(54, 21)
        Me.BtnOptClose.TabIndex = 3
        Me.BtnOptClose.Text = "닫기"
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.HScrollBar1)
        Me.Panel3.Controls.Add(Me.pnlPGTitle)
        Me.Panel3.Controls.Add(Me.pnlPGMain)
        Me.Panel3.Controls.Add(Me.pnlVanTitle)
        Me.Panel3.Controls.Add(Me.pnlVanMain)
        Me.Panel3.Controls.Add(Me.lblBottom)
        Me.Panel3.Controls.Add(Me.pnlEtcTitle)
        Me.Panel3.Controls.Add(Me.pnlEtcMain)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Panel9)
        Me.Panel3.Controls.Add(Me.Panel13)
        Me.Panel3.Location = New System.Drawing.Point(2, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(237, 242)
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(1, 197)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(100, 13)
        Me.HScrollBar1.TabIndex = 11
        '
        'pnlPGTitle
        '
        Me.pnlPGTitle.BackColor = System.Drawing.Color.White
        Me.pnlPGTitle.Controls.Add(Me.Label19)
        Me.pnlPGTitle.Location = New System.Drawing.Point(7, 520)
        Me.pnlPGTitle.Name = "pnlPGTitle"
        Me.pnlPGTitle.Size = New System.Drawing.Size(105, 21)
        Me.pnlPGTitle.Visible = False
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(3, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 15)
        Me.Label19.Text = "PG사 정보 설정"
        '
        'pnlPGMain
        '
        Me.pnlPGMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlPGMain.Controls.Add(Me.Panel8)
        Me.pnlPGMain.Location = New System.Drawing.Point(1, 528)
        Me.pnlPGMain.Name = "pnlPGMain"
        Me.pnlPGMain.Size = New System.Drawing.Size(216, 132)
        Me.pnlPGMain.Visible = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Controls.Add(Me.Label51)
        Me.Panel8.Controls.Add(Me.Label26)
        Me.Panel8.Controls.Add(Me.txtEmployeeName)
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Controls.Add(Me.txtStoreName)
        Me.Panel8.Controls.Add(Me.Label7)
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(210, 125)
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(7, 92)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(198, 26)
        Me.Label51.Text = "(payat.co.kr에서 만든 아이디를 입력하십시오."
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(7, 35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(198, 26)
        Me.Label26.Text = "(PG사 계약시 기입한 아이디를 입력하십시오)"
        '
        'txtEmployeeName
        '
        Me.txtEmployeeName.Location = New System.Drawing.Point(96, 66)
        Me.txtEmployeeName.MaxLength = 12
        Me.txtEmployeeName.Name = "txtEmployeeName"
        Me.txtEmployeeName.Size = New System.Drawing.Size(112, 23)
        Me.txtEmployeeName.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 20)
        Me.Label4.Text = "직원 아이디 :"
        '
        'txtStoreName
        '
        Me.txtStoreName.Location = New System.Drawing.Point(96, 12)
        Me.txtStoreName.MaxLength = 10
        Me.txtStoreName.Name = "txtStoreName"
        Me.txtStoreName.Size = New System.Drawing.Size(112, 23)
        Me.txtStoreName.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(5, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 20)
        Me.Label7.Text = "가맹점 아이디:"
        '
        'pnlVanTitle
        '
        Me.pnlVanTitle.BackColor = System.Drawing.Color.White
        Me.pnlVanTitle.Controls.Add(Me.Label49)
        Me.pnlVanTitle.Location = New System.Drawing.Point(15, 143)
        Me.pnlVanTitle.Name = "pnlVanTitle"
        Me.pnlVanTitle.Size = New System.Drawing.Size(129, 21)
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(3, 3)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(128, 15)
        Me.Label49.Text = "단말기 인증(VAN사)"
        '
        'pnlVanMain
        '
        Me.pnlVanMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlVanMain.Controls.Add(Me.Panel49)
        Me.pnlVanMain.Location = New System.Drawing.Point(3, 152)
        Me.pnlVanMain.Name = "pnlVanMain"
        Me.pnlVanMain.Size = New System.Drawing.Size(216, 132)
        '
        'Panel49
        '
        Me.Panel49.BackColor = System.Drawing.Color.White
        Me.Panel49.Controls.Add(Me.btnCertInit)
        Me.Panel49.Controls.Add(Me.btnCert)
        Me.Panel49.Controls.Add(Me.TxtOfficeCompNo)
        Me.Panel49.Controls.Add(Me.Label50)
        Me.Panel49.Controls.Add(Me.TxtDanNO)
        Me.Panel49.Controls.Add(Me.Label28)
        Me.Panel49.Controls.Add(Me.Label48)
        Me.Panel49.Location = New System.Drawing.Point(3, 3)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(210, 126)
        '
        'btnCertInit
        '
        Me.btnCertInit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCertInit.ForeColor = System.Drawing.Color.Black
        Me.btnCertInit.Location = New System.Drawing.Point(58, 98)
        Me.btnCertInit.Name = "btnCertInit"
        Me.btnCertInit.Size = New System.Drawing.Size(54, 21)
        Me.btnCertInit.TabIndex = 30
        Me.btnCertInit.Text = "초기화"
        Me.btnCertInit.Visible = False
        '
        'btnCert
        '
        Me.btnCert.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCert.ForeColor = System.Drawing.Color.Black
        Me.btnCert.Location = New System.Drawing.Point(118, 98)
        Me.btnCert.Name = "btnCert"
        Me.btnCert.Size = New System.Drawing.Size(87, 21)
        Me.btnCert.TabIndex = 29
        Me.btnCert.Text = "인증 확인"
        '
        'TxtOfficeCompNo
        '
        Me.TxtOfficeCompNo.Location = New System.Drawing.Point(94, 66)
        Me.TxtOfficeCompNo.MaxLength = 12
        Me.TxtOfficeCompNo.Name = "TxtOfficeCompNo"
        Me.TxtOfficeCompNo.Size = New System.Drawing.Size(110, 23)
        Me.TxtOfficeCompNo.TabIndex = 7
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(6, 69)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(90, 20)
        Me.Label50.Text = "사업자번호:"
        '
        'TxtDanNO
        '
        Me.TxtDanNO.Location = New System.Drawing.Point(94, 36)
        Me.TxtDanNO.MaxLength = 10
        Me.TxtDanNO.Name = "TxtDanNO"
        Me.TxtDanNO.Size = New System.Drawing.Size(110, 23)
        Me.TxtDanNO.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(7, 39)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(90, 20)
        Me.Label28.Text = "단말기번호:"
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(6, 14)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(195, 20)
        Me.Label48.Text = "※ 단말기번호 대소문자 구분!!!"
        '
        'lblBottom
        '
        Me.lblBottom.ForeColor = System.Drawing.Color.Black
        Me.lblBottom.Location = New System.Drawing.Point(5, 481)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(211, 16)
        Me.lblBottom.Text = "www.vendor.example"
        '
        'pnlEtcTitle
        '
        Me.pnlEtcTitle.BackColor = System.Drawing.Color.White
        Me.pnlEtcTitle.Controls.Add(Me.Label3)
        Me.pnlEtcTitle.Location = New System.Drawing.Point(15, 296)
        Me.pnlEtcTitle.Name = "pnlEtcTitle"
        Me.pnlEtcTitle.Size = New System.Drawing.Size(67, 21)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(2, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 15)
        Me.Label3.Text = "기타설정"
        '
        'pnlEtcMain
        '
        Me.pnlEtcMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlEtcMain.Controls.Add(Me.Panel12)
        Me.pnlEtcMain.Location = New System.Drawing.Point(3, 302)
        Me.pnlEtcMain.Name = "pnlEtcMain"
        Me.pnlEtcMain.Size = New System.Drawing.Size(216, 208)
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.White
        Me.Panel12.Controls.Add(Me.Label42)
        Me.Panel12.Controls.Add(Me.CmbPrtNO_CardCompany)
        Me.Panel12.Controls.Add(Me.Label44)
        Me.Panel12.Controls.Add(Me.Label40)
        Me.Panel12.Controls.Add(Me.CmbPrtNO_Store)
        Me.Panel12.Controls.Add(Me.Label41)
        Me.Panel12.Controls.Add(Me.TxtCardMemo)
        Me.Panel12.Controls.Add(Me.Label21)
        Me.Panel12.Controls.Add(Me.Label6)
        Me.Panel12.Controls.Add(Me.CmbPrtNO_Customer)
        Me.Panel12.Controls.Add(Me.Label5)
        Me.Panel12.Location = New System.Drawing.Point(3, 3)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(210, 198)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(147, 68)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(55, 18)
        Me.Label42.Text = "부 인쇄"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CmbPrtNO_CardCompany
        '
        Me.CmbPrtNO_CardCompany.Location = New System.Drawing.Point(110, 65)
        Me.CmbPrtNO_CardCompany.Name = "CmbPrtNO_CardCompany"
        Me.CmbPrtNO_CardCompany.Size = New System.Drawing.Size(39, 23)
        Me.CmbPrtNO_CardCompany.TabIndex = 61
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(5, 68)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(100, 18)
        Me.Label44.Text = "카드사 영수증"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(147, 43)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(55, 18)
        Me.Label40.Text = "부 인쇄"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CmbPrtNO_Store
        '
        Me.CmbPrtNO_Store.Location = New System.Drawing.Point(110, 40)
        Me.CmbPrtNO_Store.Name = "CmbPrtNO_Store"
        Me.CmbPrtNO_Store.Size = New System.Drawing.Size(39, 23)
        Me.CmbPrtNO_Store.TabIndex = 56
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(5, 43)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(100, 18)
        Me.Label41.Text = "가맹점 영수증"
        '
        'TxtCardMemo
        '
        Me.TxtCardMemo.Location = New System.Drawing.Point(7, 117)
        Me.TxtCardMemo.MaxLength = 35
        Me.TxtCardMemo.Multiline = True
        Me.TxtCardMemo.Name = "TxtCardMemo"
        Me.TxtCardMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtCardMemo.Size = New System.Drawing.Size(194, 47)
        Me.TxtCardMemo.TabIndex = 40
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(7, 100)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(196, 16)
        Me.Label21.Text = "◎ 영수증 하단 메모 추가 작성"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(147, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 18)
        Me.Label6.Text = "부 인쇄"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CmbPrtNO_Customer
        '
        Me.CmbPrtNO_Customer.Location = New System.Drawing.Point(110, 15)
        Me.CmbPrtNO_Customer.Name = "CmbPrtNO_Customer"
        Me.CmbPrtNO_Customer.Size = New System.Drawing.Size(39, 23)
        Me.CmbPrtNO_Customer.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 18)
        Me.Label5.Text = "고객 영수증"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Location = New System.Drawing.Point(15, 72)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(67, 21)
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 15)
        Me.Label12.Text = "장치선택"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Location = New System.Drawing.Point(3, 80)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(216, 54)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.CmbPrtKind)
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(210, 48)
        '
        'CmbPrtKind
        '
        Me.CmbPrtKind.Location = New System.Drawing.Point(9, 15)
        Me.CmbPrtKind.Name = "CmbPrtKind"
        Me.CmbPrtKind.Size = New System.Drawing.Size(190, 23)
        Me.CmbPrtKind.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.Controls.Add(Me.Label13)
        Me.Panel9.Location = New System.Drawing.Point(15, 4)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(67, 21)
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(4, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 15)
        Me.Label13.Text = "결제방식"
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel13.Controls.Add(Me.Panel14)
        Me.Panel13.Location = New System.Drawing.Point(3, 12)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(216, 54)
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.White
        Me.Panel14.Controls.Add(Me.CmbCardKind)
        Me.Panel14.Location = New System.Drawing.Point(3, 3)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(210, 48)
        '
        'CmbCardKind
        '
        Me.CmbCardKind.Location = New System.Drawing.Point(9, 15)
        Me.CmbCardKind.Name = "CmbCardKind"
        Me.CmbCardKind.Size = New System.Drawing.Size(190, 23)
        Me.CmbCardKind.TabIndex = 0
        '
        'PnlSave
        '
        Me.PnlSave.BackColor = System.Drawing.Color.White
        Me.PnlSave.Controls.Add(Me.PicSave)
        Me.PnlSave.Location = New System.Drawing.Point(51, 417)
        Me.PnlSave.Name = "PnlSave"
        Me.PnlSave.Size = New System.Drawing.Size(150, 42)
        Me.PnlSave.Visible = False
        '
        'PicSave
        '
        Me.PicSave.Image = CType(resources.GetObject("PicSave.Image"), System.Drawing.Image)
        Me.PicSave.Location = New System.Drawing.Point(0, 0)
        Me.PicSave.Name = "PicSave"
        Me.PicSave.Size = New System.Drawing.Size(150, 42)
        Me.PicSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Timer1
        '
        Me.Timer1.Interval = 1500
        '
        'DGOptions
        '
        Me.DGOptions.BackgroundColor = System.Drawing.Color.White
        Me.DGOptions.Location = New System.Drawing.Point(750, 336)
        Me.DGOptions.Name = "DGOptions"
        Me.DGOptions.Size = New System.Drawing.Size(228, 161)
        Me.DGOptions.TabIndex = 15
        Me.DGOptions.Visible = False
        '
        'FrmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(992, 629)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.DGOptions)
        Me.Controls.Add(Me.PnlOptionCard)
        Me.Controls.Add(Me.pnlEtcOpt)
        Me.Controls.Add(Me.pnlPrint)
        Me.Controls.Add(Me.pnlBuySell)
        Me.Controls.Add(Me.PnlOption)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmOption"
        Me.Text = "환경설정"
        Me.pnlBuySell.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.pnlPrint.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.pnlEtcOpt.ResumeLayout(False)
        Me.PnlOption.ResumeLayout(False)
        Me.PnlOptionCard.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlPGTitle.ResumeLayout(False)
        Me.pnlPGMain.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.pnlVanTitle.ResumeLayout(False)
        Me.pnlVanMain.ResumeLayout(False)
        Me.Panel49.ResumeLayout(False)
        Me.pnlEtcTitle.ResumeLayout(False)
        Me.pnlEtcMain.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
