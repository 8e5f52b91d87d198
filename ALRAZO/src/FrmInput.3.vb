Imports ALRAZO.BDESCOM.BDBizFunc
Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form


#Region " Windows Form 디자이너에서 생성한 코드 "

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInput))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.PnlTrade = New System.Windows.Forms.Panel()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.txtTotPic = New System.Windows.Forms.TextBox()
        Me.txtTotBox = New System.Windows.Forms.TextBox()
        Me.TxtTotQty = New System.Windows.Forms.TextBox()
        Me.pnlJego = New System.Windows.Forms.Panel()
        Me.lblJego = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnChk = New System.Windows.Forms.Button()
        Me.CmbBigo = New System.Windows.Forms.ComboBox()
        Me.labelBigo = New System.Windows.Forms.Label()
        Me.BtnPnt2List = New System.Windows.Forms.Button()
        Me.BtnBig = New System.Windows.Forms.Button()
        Me.DGTrade = New System.Windows.Forms.DataGrid()
        Me.CmbProdSel = New System.Windows.Forms.ComboBox()
        Me.CmbCusSel = New System.Windows.Forms.ComboBox()
        Me.dtPDate = New System.Windows.Forms.DateTimePicker()
        Me.BtnSend = New System.Windows.Forms.Button()
        Me.BtnPnt = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnCls = New System.Windows.Forms.Button()
        Me.BtnTxtClear5 = New System.Windows.Forms.Button()
        Me.BtnTxtClear4 = New System.Windows.Forms.Button()
        Me.BtnProduct = New System.Windows.Forms.Button()
        Me.BtnCustom = New System.Windows.Forms.Button()
        Me.BtnMinus = New System.Windows.Forms.Button()
        Me.BtnPlus = New System.Windows.Forms.Button()
        Me.i_cbWhere = New System.Windows.Forms.ComboBox()
        Me.txtPDate = New System.Windows.Forms.TextBox()
        Me.txtODate = New System.Windows.Forms.TextBox()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.cbStorage = New System.Windows.Forms.ComboBox()
        Me.txtCcode = New System.Windows.Forms.TextBox()
        Me.txtCName = New System.Windows.Forms.TextBox()
        Me.lblCname = New System.Windows.Forms.Label()
        Me.txtPCode = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtPNorm = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPrice = New System.Windows.Forms.TextBox()
        Me.LabDan = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnPrice = New System.Windows.Forms.Button()
        Me.TxtDC = New System.Windows.Forms.TextBox()
        Me.LabDC = New System.Windows.Forms.Label()
        Me.TxtBoxQnt = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabDCGubun = New System.Windows.Forms.Label()
        Me.BtnChoSel02 = New System.Windows.Forms.Button()
        Me.BtnChoSel01 = New System.Windows.Forms.Button()
        Me.cbDate = New System.Windows.Forms.ComboBox()
        Me.PnlDel = New System.Windows.Forms.Panel()
        Me.PicDel = New System.Windows.Forms.PictureBox()
        Me.PnlSave = New System.Windows.Forms.Panel()
        Me.PicSave = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.PnlSelect = New System.Windows.Forms.Panel()
        Me.PicSelect = New System.Windows.Forms.PictureBox()
        Me.PnlTrade.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlJego.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PnlDel.SuspendLayout()
        Me.PnlSave.SuspendLayout()
        Me.PnlSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem8)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem4)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem6)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem5)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem1.Text = "등록관리"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "기초관리"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "처리내역"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "그리드저장"
        '
        'MenuItem9
        '
        Me.MenuItem9.Enabled = False
        Me.MenuItem9.Text = "위탁입출고"
        '
        'MenuItem10
        '
        Me.MenuItem10.Enabled = False
        Me.MenuItem10.Text = "위탁재고실사"
        '
        'MenuItem11
        '
        Me.MenuItem11.Enabled = False
        Me.MenuItem11.Text = "위탁처리내역"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "수주"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "키보드"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "연결"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "닫기"
        '
        'PnlTrade
        '
        Me.PnlTrade.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlTrade.Controls.Add(Me.pnlBottom)
        Me.PnlTrade.Controls.Add(Me.Button1)
        Me.PnlTrade.Controls.Add(Me.BtnChk)
        Me.PnlTrade.Controls.Add(Me.CmbBigo)
        Me.PnlTrade.Controls.Add(Me.labelBigo)
        Me.PnlTrade.Controls.Add(Me.BtnPnt2List)
        Me.PnlTrade.Controls.Add(Me.BtnBig)
        Me.PnlTrade.Controls.Add(Me.DGTrade)
        Me.PnlTrade.Controls.Add(Me.CmbProdSel)
        Me.PnlTrade.Controls.Add(Me.CmbCusSel)
        Me.PnlTrade.Controls.Add(Me.dtPDate)
        Me.PnlTrade.Controls.Add(Me.BtnSend)
        Me.PnlTrade.Controls.Add(Me.BtnPnt)
        Me.PnlTrade.Controls.Add(Me.BtnDel)
        Me.PnlTrade.Controls.Add(Me.BtnSave)
        Me.PnlTrade.Controls.Add(Me.BtnCls)
        Me.PnlTrade.Controls.Add(Me.BtnTxtClear5)
        Me.PnlTrade.Controls.Add(Me.BtnTxtClear4)
        Me.PnlTrade.Controls.Add(Me.BtnProduct)
        Me.PnlTrade.Controls.Add(Me.BtnCustom)
        Me.PnlTrade.Controls.Add(Me.BtnMinus)
        Me.PnlTrade.Controls.Add(Me.BtnPlus)
        Me.PnlTrade.Controls.Add(Me.i_cbWhere)
        Me.PnlTrade.Controls.Add(Me.txtPDate)
        Me.PnlTrade.Controls.Add(Me.txtODate)
        Me.PnlTrade.Controls.Add(Me.lblWhere)
        Me.PnlTrade.Controls.Add(Me.cbStorage)
        Me.PnlTrade.Controls.Add(Me.txtCcode)
        Me.PnlTrade.Controls.Add(Me.txtCName)
        Me.PnlTrade.Controls.Add(Me.lblCname)
        Me.PnlTrade.Controls.Add(Me.txtPCode)
        Me.PnlTrade.Controls.Add(Me.txtQty)
        Me.PnlTrade.Controls.Add(Me.txtPNorm)
        Me.PnlTrade.Controls.Add(Me.Label3)
        Me.PnlTrade.Controls.Add(Me.txtPName)
        Me.PnlTrade.Controls.Add(Me.Label2)
        Me.PnlTrade.Controls.Add(Me.TxtPrice)
        Me.PnlTrade.Controls.Add(Me.LabDan)
        Me.PnlTrade.Controls.Add(Me.Label5)
        Me.PnlTrade.Controls.Add(Me.btnPrice)
        Me.PnlTrade.Controls.Add(Me.TxtDC)
        Me.PnlTrade.Controls.Add(Me.LabDC)
        Me.PnlTrade.Controls.Add(Me.TxtBoxQnt)
        Me.PnlTrade.Controls.Add(Me.Label24)
        Me.PnlTrade.Controls.Add(Me.Label4)
        Me.PnlTrade.Controls.Add(Me.LabDCGubun)
        Me.PnlTrade.Controls.Add(Me.BtnChoSel02)
        Me.PnlTrade.Controls.Add(Me.BtnChoSel01)
        Me.PnlTrade.Location = New System.Drawing.Point(0, 3)
        Me.PnlTrade.Name = "PnlTrade"
        Me.PnlTrade.Size = New System.Drawing.Size(240, 298)
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlBottom.Controls.Add(Me.txtTotPic)
        Me.pnlBottom.Controls.Add(Me.txtTotBox)
        Me.pnlBottom.Controls.Add(Me.TxtTotQty)
        Me.pnlBottom.Controls.Add(Me.pnlJego)
        Me.pnlBottom.Controls.Add(Me.Panel1)
        Me.pnlBottom.Controls.Add(Me.TxtTotal)
        Me.pnlBottom.Location = New System.Drawing.Point(3, 231)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(233, 38)
        '
        'txtTotPic
        '
        Me.txtTotPic.BackColor = System.Drawing.Color.White
        Me.txtTotPic.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.txtTotPic.ForeColor = System.Drawing.Color.Black
        Me.txtTotPic.Location = New System.Drawing.Point(148, 0)
        Me.txtTotPic.Name = "txtTotPic"
        Me.txtTotPic.Size = New System.Drawing.Size(39, COL_E시리얼코드)
        Me.txtTotPic.TabIndex = 266
        Me.txtTotPic.TabStop = False
        Me.txtTotPic.Visible = False
        '
        'txtTotBox
        '
        Me.txtTotBox.BackColor = System.Drawing.Color.White
        Me.txtTotBox.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.txtTotBox.ForeColor = System.Drawing.Color.Black
        Me.txtTotBox.Location = New System.Drawing.Point(109, 0)
        Me.txtTotBox.Name = "txtTotBox"
        Me.txtTotBox.Size = New System.Drawing.Size(39, COL_E시리얼코드)
        Me.txtTotBox.TabIndex = 265
        Me.txtTotBox.TabStop = False
        Me.txtTotBox.Visible = False
        '
        'TxtTotQty
        '
        Me.TxtTotQty.BackColor = System.Drawing.Color.White
        Me.TxtTotQty.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.TxtTotQty.ForeColor = System.Drawing.Color.Black
        Me.TxtTotQty.Location = New System.Drawing.Point(187, 0)
        Me.TxtTotQty.Name = "TxtTotQty"
        Me.TxtTotQty.Size = New System.Drawing.Size(45, COL_E시리얼코드)
        Me.TxtTotQty.TabIndex = 259
        Me.TxtTotQty.TabStop = False
        '
        'pnlJego
        '
        Me.pnlJego.BackColor = System.Drawing.Color.Black
        Me.pnlJego.Controls.Add(Me.lblJego)
        Me.pnlJego.Location = New System.Drawing.Point(237, 0)
        Me.pnlJego.Name = "pnlJego"
        Me.pnlJego.Size = New System.Drawing.Size(77, COL_E시리얼코드)
        Me.pnlJego.Visible = False
        '
        'lblJego
        '
        Me.lblJego.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblJego.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.lblJego.ForeColor = System.Drawing.Color.Black
        Me.lblJego.Location = New System.Drawing.Point(1, 1)
        Me.lblJego.Name = "lblJego"
        Me.lblJego.Size = New System.Drawing.Size(75, COL_E부가세)
        Me.lblJego.Text = "재고:0"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Location = New System.Drawing.Point(3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(34, COL_E시리얼코드)
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(1, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, COL_E부가세)
        Me.Label27.Text = "합계"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.White
        Me.TxtTotal.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.TxtTotal.ForeColor = System.Drawing.Color.Black
        Me.TxtTotal.Location = New System.Drawing.Point(37, 0)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(72, COL_E시리얼코드)
        Me.TxtTotal.TabIndex = 258
        Me.TxtTotal.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(174, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, COL_E시리얼코드)
        Me.Button1.TabIndex = 283
        Me.Button1.Text = "저장"
        Me.Button1.Visible = False
        '
        'BtnChk
        '
        Me.BtnChk.Location = New System.Drawing.Point(28, 168)
        Me.BtnChk.Name = "BtnChk"
        Me.BtnChk.Size = New System.Drawing.Size(COL_E바코드, COL_E시리얼코드)
        Me.BtnChk.TabIndex = 269
        Me.BtnChk.Text = "C"
        '
        'CmbBigo
        '
        Me.CmbBigo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.CmbBigo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CmbBigo.ForeColor = System.Drawing.Color.Blue
        Me.CmbBigo.Location = New System.Drawing.Point(32, 144)
        Me.CmbBigo.Name = "CmbBigo"
        Me.CmbBigo.Size = New System.Drawing.Size(203, 23)
        Me.CmbBigo.TabIndex = 240
        '
        'labelBigo
        '
        Me.labelBigo.Location = New System.Drawing.Point(4, 148)
        Me.labelBigo.Name = "labelBigo"
        Me.labelBigo.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.labelBigo.Text = "비고"
        '
        'BtnPnt2List
        '
        Me.BtnPnt2List.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPnt2List.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnPnt2List.ForeColor = System.Drawing.Color.Black
        Me.BtnPnt2List.Location = New System.Drawing.Point(75, 272)
        Me.BtnPnt2List.Name = "BtnPnt2List"
        Me.BtnPnt2List.Size = New System.Drawing.Size(43, COL_E시리얼코드)
        Me.BtnPnt2List.TabIndex = 229
        Me.BtnPnt2List.Text = "내역서"
        '
        'BtnBig
        '
        Me.BtnBig.ForeColor = System.Drawing.Color.Black
        Me.BtnBig.Location = New System.Drawing.Point(5, 168)
        Me.BtnBig.Name = "BtnBig"
        Me.BtnBig.Size = New System.Drawing.Size(23, COL_E시리얼코드)
        Me.BtnBig.TabIndex = 159
        Me.BtnBig.Text = "B"
        '
        'DGTrade
        '
        Me.DGTrade.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGTrade.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGTrade.Location = New System.Drawing.Point(5, 168)
        Me.DGTrade.Name = "DGTrade"
        Me.DGTrade.Size = New System.Drawing.Size(231, 61)
        Me.DGTrade.TabIndex = 28
        '
        'CmbProdSel
        '
        Me.CmbProdSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbProdSel.Location = New System.Drawing.Point(32, 74)
        Me.CmbProdSel.Name = "CmbProdSel"
        Me.CmbProdSel.Size = New System.Drawing.Size(55, COL_E시리얼코드)
        Me.CmbProdSel.TabIndex = 215
        '
        'CmbCusSel
        '
        Me.CmbCusSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbCusSel.Location = New System.Drawing.Point(32, 52)
        Me.CmbCusSel.Name = "CmbCusSel"
        Me.CmbCusSel.Size = New System.Drawing.Size(55, COL_E시리얼코드)
        Me.CmbCusSel.TabIndex = 214
        '
        'dtPDate
        '
        Me.dtPDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtPDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPDate.Location = New System.Drawing.Point(87, 29)
        Me.dtPDate.Name = "dtPDate"
        Me.dtPDate.Size = New System.Drawing.Size(94, 22)
        Me.dtPDate.TabIndex = 150
        Me.dtPDate.Value = New Date(2008, 3, 27, 0, 0, 0, 0)
        '
        'BtnSend
        '
        Me.BtnSend.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSend.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSend.ForeColor = System.Drawing.Color.Black
        Me.BtnSend.Location = New System.Drawing.Point(119, 272)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(36, COL_E시리얼코드)
        Me.BtnSend.TabIndex = 141
        Me.BtnSend.Text = "전송"
        '
        'BtnPnt
        '
        Me.BtnPnt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPnt.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnPnt.ForeColor = System.Drawing.Color.Black
        Me.BtnPnt.Location = New System.Drawing.Point(156, 272)
        Me.BtnPnt.Name = "BtnPnt"
        Me.BtnPnt.Size = New System.Drawing.Size(43, COL_E시리얼코드)
        Me.BtnPnt.TabIndex = 140
        Me.BtnPnt.Text = "영수증"
        '
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnDel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnDel.ForeColor = System.Drawing.Color.Black
        Me.BtnDel.Location = New System.Drawing.Point(40, 272)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(35, COL_E시리얼코드)
        Me.BtnDel.TabIndex = 139
        Me.BtnDel.Text = "삭제"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSave.ForeColor = System.Drawing.Color.Black
        Me.BtnSave.Location = New System.Drawing.Point(5, 272)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(35, COL_E시리얼코드)
        Me.BtnSave.TabIndex = 138
        Me.BtnSave.Text = "저장"
        '
        'BtnCls
        '
        Me.BtnCls.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCls.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCls.ForeColor = System.Drawing.Color.Black
        Me.BtnCls.Location = New System.Drawing.Point(199, 272)
        Me.BtnCls.Name = "BtnCls"
        Me.BtnCls.Size = New System.Drawing.Size(35, COL_E시리얼코드)
        Me.BtnCls.TabIndex = 137
        Me.BtnCls.Text = "닫기"
        '
        'BtnTxtClear5
        '
        Me.BtnTxtClear5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear5.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear5.Location = New System.Drawing.Point(174, 74)
        Me.BtnTxtClear5.Name = "BtnTxtClear5"
        Me.BtnTxtClear5.Size = New System.Drawing.Size(COL_E바코드, COL_E시리얼코드)
        Me.BtnTxtClear5.TabIndex = 134
        Me.BtnTxtClear5.Text = "C"
        '
        'BtnTxtClear4
        '
        Me.BtnTxtClear4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear4.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear4.Location = New System.Drawing.Point(174, 52)
        Me.BtnTxtClear4.Name = "BtnTxtClear4"
        Me.BtnTxtClear4.Size = New System.Drawing.Size(COL_E바코드, COL_E시리얼코드)
        Me.BtnTxtClear4.TabIndex = 133
        Me.BtnTxtClear4.Text = "C"
        '
        'BtnProduct
        '
        Me.BtnProduct.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnProduct.ForeColor = System.Drawing.Color.Black
        Me.BtnProduct.Location = New System.Drawing.Point(206, 74)
        Me.BtnProduct.Name = "BtnProduct"
        Me.BtnProduct.Size = New System.Drawing.Size(28, COL_E시리얼코드)
        Me.BtnProduct.TabIndex = 136
        Me.BtnProduct.Text = "..."
        '
        'BtnCustom
        '
        Me.BtnCustom.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCustom.ForeColor = System.Drawing.Color.Black
        Me.BtnCustom.Location = New System.Drawing.Point(206, 52)
        Me.BtnCustom.Name = "BtnCustom"
        Me.BtnCustom.Size = New System.Drawing.Size(28, COL_E시리얼코드)
        Me.BtnCustom.TabIndex = 135
        Me.BtnCustom.Text = "..."
        '
        'BtnMinus
        '
        Me.BtnMinus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnMinus.Location = New System.Drawing.Point(119, 107)
        Me.BtnMinus.Name = "BtnMinus"
        Me.BtnMinus.Size = New System.Drawing.Size(COL_E할일액_수발주구분, COL_E상품코드)
        Me.BtnMinus.TabIndex = 104
        Me.BtnMinus.Text = "-"
        '
        'BtnPlus
        '
        Me.BtnPlus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnPlus.Location = New System.Drawing.Point(119, 96)
        Me.BtnPlus.Name = "BtnPlus"
        Me.BtnPlus.Size = New System.Drawing.Size(COL_E할일액_수발주구분, COL_E상품코드)
        Me.BtnPlus.TabIndex = 103
        Me.BtnPlus.Text = "+"
        '
        'i_cbWhere
        '
        Me.i_cbWhere.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.i_cbWhere.ForeColor = System.Drawing.Color.Blue
        Me.i_cbWhere.Items.Add("주문")
        Me.i_cbWhere.Items.Add("매입")
        Me.i_cbWhere.Items.Add("매출")
        Me.i_cbWhere.Location = New System.Drawing.Point(32, 29)
        Me.i_cbWhere.Name = "i_cbWhere"
        Me.i_cbWhere.Size = New System.Drawing.Size(55, 23)
        Me.i_cbWhere.TabIndex = 26
        '
        'txtPDate
        '
        Me.txtPDate.Location = New System.Drawing.Point(88, 29)
        Me.txtPDate.Name = "txtPDate"
        Me.txtPDate.Size = New System.Drawing.Size(94, 23)
        Me.txtPDate.TabIndex = 23
        Me.txtPDate.Visible = False
        '
        'txtODate
        '
        Me.txtODate.Location = New System.Drawing.Point(32, 29)
        Me.txtODate.Name = "txtODate"
        Me.txtODate.Size = New System.Drawing.Size(54, 23)
        Me.txtODate.TabIndex = 24
        '
        'lblWhere
        '
        Me.lblWhere.ForeColor = System.Drawing.Color.Black
        Me.lblWhere.Location = New System.Drawing.Point(4, 33)
        Me.lblWhere.Name = "lblWhere"
        Me.lblWhere.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.lblWhere.Text = "구분"
        '
        'cbStorage
        '
        Me.cbStorage.Location = New System.Drawing.Point(89, 29)
        Me.cbStorage.Name = "cbStorage"
        Me.cbStorage.Size = New System.Drawing.Size(94, 23)
        Me.cbStorage.TabIndex = 30
        Me.cbStorage.Visible = False
        '
        'txtCcode
        '
        Me.txtCcode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtCcode.Location = New System.Drawing.Point(142, 52)
        Me.txtCcode.Name = "txtCcode"
        Me.txtCcode.Size = New System.Drawing.Size(31, COL_E시리얼코드)
        Me.txtCcode.TabIndex = 31
        Me.txtCcode.Visible = False
        '
        'txtCName
        '
        Me.txtCName.BackColor = System.Drawing.Color.White
        Me.txtCName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtCName.ForeColor = System.Drawing.Color.Black
        Me.txtCName.Location = New System.Drawing.Point(87, 52)
        Me.txtCName.Name = "txtCName"
        Me.txtCName.Size = New System.Drawing.Size(86, COL_E시리얼코드)
        Me.txtCName.TabIndex = 32
        '
        'lblCname
        '
        Me.lblCname.ForeColor = System.Drawing.Color.Black
        Me.lblCname.Location = New System.Drawing.Point(4, 55)
        Me.lblCname.Name = "lblCname"
        Me.lblCname.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.lblCname.Text = "상호"
        '
        'txtPCode
        '
        Me.txtPCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtPCode.Location = New System.Drawing.Point(142, 74)
        Me.txtPCode.Name = "txtPCode"
        Me.txtPCode.Size = New System.Drawing.Size(31, COL_E시리얼코드)
        Me.txtPCode.TabIndex = 34
        Me.txtPCode.Visible = False
        '
        'txtQty
        '
        Me.txtQty.BackColor = System.Drawing.Color.White
        Me.txtQty.ForeColor = System.Drawing.Color.Black
        Me.txtQty.Location = New System.Drawing.Point(88, 96)
        Me.txtQty.Multiline = True
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(29, 23)
        Me.txtQty.TabIndex = 36
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPNorm
        '
        Me.txtPNorm.BackColor = System.Drawing.Color.White
        Me.txtPNorm.ForeColor = System.Drawing.Color.Black
        Me.txtPNorm.Location = New System.Drawing.Point(149, 96)
        Me.txtPNorm.Name = "txtPNorm"
        Me.txtPNorm.Size = New System.Drawing.Size(86, 23)
        Me.txtPNorm.TabIndex = 38
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(134, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(COL_E특별단가적용, 24)
        Me.Label3.Text = "규격"
        '
        'txtPName
        '
        Me.txtPName.BackColor = System.Drawing.Color.White
        Me.txtPName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPName.ForeColor = System.Drawing.Color.Black
        Me.txtPName.Location = New System.Drawing.Point(87, 74)
        Me.txtPName.Name = "txtPName"
        Me.txtPName.Size = New System.Drawing.Size(86, COL_E시리얼코드)
        Me.txtPName.TabIndex = 40
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(4, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.Label2.Text = "상품"
        '
        'TxtPrice
        '
        Me.TxtPrice.BackColor = System.Drawing.Color.White
        Me.TxtPrice.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPrice.ForeColor = System.Drawing.Color.Black
        Me.TxtPrice.Location = New System.Drawing.Point(32, 120)
        Me.TxtPrice.MaxLength = COL_E할일액_수발주구분
        Me.TxtPrice.Multiline = True
        Me.TxtPrice.Name = "TxtPrice"
        Me.TxtPrice.Size = New System.Drawing.Size(86, 23)
        Me.TxtPrice.TabIndex = 168
        Me.TxtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabDan
        '
        Me.LabDan.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabDan.ForeColor = System.Drawing.Color.Blue
        Me.LabDan.Location = New System.Drawing.Point(117, 119)
        Me.LabDan.Name = "LabDan"
        Me.LabDan.Size = New System.Drawing.Size(COL_E특별단가적용, 26)
        Me.LabDan.Text = "기본"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(4, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.Label5.Text = "단가"
        '
        'btnPrice
        '
        Me.btnPrice.BackColor = System.Drawing.Color.PeachPuff
        Me.btnPrice.ForeColor = System.Drawing.Color.Black
        Me.btnPrice.Location = New System.Drawing.Point(184, 30)
        Me.btnPrice.Name = "btnPrice"
        Me.btnPrice.Size = New System.Drawing.Size(51, COL_E시리얼코드)
        Me.btnPrice.TabIndex = 171
        Me.btnPrice.Text = "입금"
        Me.btnPrice.Visible = False
        '
        'TxtDC
        '
        Me.TxtDC.BackColor = System.Drawing.Color.White
        Me.TxtDC.ForeColor = System.Drawing.Color.Black
        Me.TxtDC.Location = New System.Drawing.Point(149, 120)
        Me.TxtDC.Multiline = True
        Me.TxtDC.Name = "TxtDC"
        Me.TxtDC.Size = New System.Drawing.Size(70, 23)
        Me.TxtDC.TabIndex = 173
        Me.TxtDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabDC
        '
        Me.LabDC.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabDC.ForeColor = System.Drawing.Color.Black
        Me.LabDC.Location = New System.Drawing.Point(134, 119)
        Me.LabDC.Name = "LabDC"
        Me.LabDC.Size = New System.Drawing.Size(COL_E특별단가적용, 26)
        Me.LabDC.Text = "할인"
        '
        'TxtBoxQnt
        '
        Me.TxtBoxQnt.BackColor = System.Drawing.Color.White
        Me.TxtBoxQnt.ForeColor = System.Drawing.Color.Black
        Me.TxtBoxQnt.Location = New System.Drawing.Point(32, 96)
        Me.TxtBoxQnt.MaxLength = COL_E할일액_수발주구분
        Me.TxtBoxQnt.Multiline = True
        Me.TxtBoxQnt.Name = "TxtBoxQnt"
        Me.TxtBoxQnt.Size = New System.Drawing.Size(29, 23)
        Me.TxtBoxQnt.TabIndex = 176
        Me.TxtBoxQnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(4, 100)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.Label24.Text = "박스"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(61, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, COL_E셋트상품셋트명처리)
        Me.Label4.Text = "낱개"
        '
        'LabDCGubun
        '
        Me.LabDCGubun.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.LabDCGubun.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabDCGubun.Location = New System.Drawing.Point(217, 124)
        Me.LabDCGubun.Name = "LabDCGubun"
        Me.LabDCGubun.Size = New System.Drawing.Size(COL_E셋트상품셋트명처리, COL_E셋트상품셋트명처리)
        Me.LabDCGubun.Text = "원"
        '
        'BtnChoSel02
        '
        Me.BtnChoSel02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnChoSel02.ForeColor = System.Drawing.Color.Red
        Me.BtnChoSel02.Location = New System.Drawing.Point(188, 74)
        Me.BtnChoSel02.Name = "BtnChoSel02"
        Me.BtnChoSel02.Size = New System.Drawing.Size(COL_E합계액, COL_E시리얼코드)
        Me.BtnChoSel02.TabIndex = 228
        Me.BtnChoSel02.Text = "ㄱ"
        '
        'BtnChoSel01
        '
        Me.BtnChoSel01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnChoSel01.ForeColor = System.Drawing.Color.Red
        Me.BtnChoSel01.Location = New System.Drawing.Point(188, 52)
        Me.BtnChoSel01.Name = "BtnChoSel01"
        Me.BtnChoSel01.Size = New System.Drawing.Size(COL_E합계액, COL_E시리얼코드)
        Me.BtnChoSel01.TabIndex = 227
        Me.BtnChoSel01.Text = "ㄱ"
        '
        'cbDate
        '
        Me.cbDate.Location = New System.Drawing.Point(184, 29)
        Me.cbDate.Name = "cbDate"
        Me.cbDate.Size = New System.Drawing.Size(51, 23)
        Me.cbDate.TabIndex = 25
        '
        'PnlDel
        '
        Me.PnlDel.BackColor = System.Drawing.Color.White
        Me.PnlDel.Controls.Add(Me.PicDel)
        Me.PnlDel.Location = New System.Drawing.Point(34, 425)
        Me.PnlDel.Name = "PnlDel"
        Me.PnlDel.Size = New System.Drawing.Size(150, 42)
        Me.PnlDel.Visible = False
        '
        'PicDel
        '
        Me.PicDel.Image = CType(resources.GetObject("PicDel.Image"), System.Drawing.Image)
        Me.PicDel.Location = New System.Drawing.Point(0, 0)
        Me.PicDel.Name = "PicDel"
        Me.PicDel.Size = New System.Drawing.Size(150, 42)
        Me.PicDel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PnlSave
        '
        Me.PnlSave.BackColor = System.Drawing.Color.White
        Me.PnlSave.Controls.Add(Me.PicSave)
        Me.PnlSave.Location = New System.Drawing.Point(34, 473)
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
        '
        'PnlSelect
        '
        Me.PnlSelect.BackColor = System.Drawing.Color.White
        Me.PnlSelect.Controls.Add(Me.PicSelect)
        Me.PnlSelect.Location = New System.Drawing.Point(34, 521)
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
        'FrmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(398, 609)
        Me.Controls.Add(Me.cbDate)
        Me.Controls.Add(Me.PnlSelect)
        Me.Controls.Add(Me.PnlDel)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.PnlTrade)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmInput"
        Me.Text = "주문등록"
        Me.PnlTrade.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlJego.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PnlDel.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.PnlSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
