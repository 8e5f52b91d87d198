Partial Class FrmConsign
	Inherits System.Windows.Forms.Form

	'참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
	'Windows Form 디자이너를 사용하여 수정하십시오.  
	'코드 편집기를 사용하여 수정하지 마십시오.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConsign))
        Me.pnlCustomer = New System.Windows.Forms.Panel
        Me.BtnKeyPad = New System.Windows.Forms.Button
        Me.cbStorage = New System.Windows.Forms.ComboBox
        Me.txtStorage = New System.Windows.Forms.TextBox
        Me.TxtBigo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DGConsign = New System.Windows.Forms.DataGrid
        Me.BtnPnt = New System.Windows.Forms.Button
        Me.txtPCode = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtFee = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.BtnPnt2List = New System.Windows.Forms.Button
        Me.BtnSend = New System.Windows.Forms.Button
        Me.BtnDel = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.BtnCls = New System.Windows.Forms.Button
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.BtnTxtClear5 = New System.Windows.Forms.Button
        Me.txtPNorm = New System.Windows.Forms.TextBox
        Me.BtnMinus = New System.Windows.Forms.Button
        Me.BtnPlus = New System.Windows.Forms.Button
        Me.BtnProduct = New System.Windows.Forms.Button
        Me.BtnTxtClear4 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtPrice = New System.Windows.Forms.TextBox
        Me.BtnCustom = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtBoxQnt = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.CmbProdSel = New System.Windows.Forms.ComboBox
        Me.txtPName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmbCusSel = New System.Windows.Forms.ComboBox
        Me.txtCcode = New System.Windows.Forms.TextBox
        Me.txtCName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.BtnChoSel02 = New System.Windows.Forms.Button
        Me.i_cbWhere = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnChoSel01 = New System.Windows.Forms.Button
        Me.PnlSelect = New System.Windows.Forms.Panel
        Me.PicSelect = New System.Windows.Forms.PictureBox
        Me.PnlSave = New System.Windows.Forms.Panel
        Me.PicSave = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.PnlDel = New System.Windows.Forms.Panel
        Me.PicDel = New System.Windows.Forms.PictureBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlCustomer.SuspendLayout()
        Me.PnlSelect.SuspendLayout()
        Me.PnlSave.SuspendLayout()
        Me.PnlDel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCustomer
        '
        Me.pnlCustomer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlCustomer.Controls.Add(Me.BtnKeyPad)
        Me.pnlCustomer.Controls.Add(Me.cbStorage)
        Me.pnlCustomer.Controls.Add(Me.txtStorage)
        Me.pnlCustomer.Controls.Add(Me.TxtBigo)
        Me.pnlCustomer.Controls.Add(Me.Label2)
        Me.pnlCustomer.Controls.Add(Me.DGConsign)
        Me.pnlCustomer.Controls.Add(Me.BtnPnt)
        Me.pnlCustomer.Controls.Add(Me.txtPCode)
        Me.pnlCustomer.Controls.Add(Me.Label13)
        Me.pnlCustomer.Controls.Add(Me.TxtFee)
        Me.pnlCustomer.Controls.Add(Me.Label12)
        Me.pnlCustomer.Controls.Add(Me.BtnPnt2List)
        Me.pnlCustomer.Controls.Add(Me.BtnSend)
        Me.pnlCustomer.Controls.Add(Me.BtnDel)
        Me.pnlCustomer.Controls.Add(Me.BtnSave)
        Me.pnlCustomer.Controls.Add(Me.BtnCls)
        Me.pnlCustomer.Controls.Add(Me.txtQty)
        Me.pnlCustomer.Controls.Add(Me.BtnTxtClear5)
        Me.pnlCustomer.Controls.Add(Me.txtPNorm)
        Me.pnlCustomer.Controls.Add(Me.BtnMinus)
        Me.pnlCustomer.Controls.Add(Me.BtnPlus)
        Me.pnlCustomer.Controls.Add(Me.BtnProduct)
        Me.pnlCustomer.Controls.Add(Me.BtnTxtClear4)
        Me.pnlCustomer.Controls.Add(Me.Label8)
        Me.pnlCustomer.Controls.Add(Me.TxtPrice)
        Me.pnlCustomer.Controls.Add(Me.BtnCustom)
        Me.pnlCustomer.Controls.Add(Me.Label9)
        Me.pnlCustomer.Controls.Add(Me.TxtBoxQnt)
        Me.pnlCustomer.Controls.Add(Me.Label10)
        Me.pnlCustomer.Controls.Add(Me.Label11)
        Me.pnlCustomer.Controls.Add(Me.CmbProdSel)
        Me.pnlCustomer.Controls.Add(Me.txtPName)
        Me.pnlCustomer.Controls.Add(Me.Label7)
        Me.pnlCustomer.Controls.Add(Me.CmbCusSel)
        Me.pnlCustomer.Controls.Add(Me.txtCcode)
        Me.pnlCustomer.Controls.Add(Me.txtCName)
        Me.pnlCustomer.Controls.Add(Me.Label3)
        Me.pnlCustomer.Controls.Add(Me.BtnChoSel02)
        Me.pnlCustomer.Controls.Add(Me.i_cbWhere)
        Me.pnlCustomer.Controls.Add(Me.Label1)
        Me.pnlCustomer.Controls.Add(Me.BtnChoSel01)
        Me.pnlCustomer.Location = New System.Drawing.Point(0, -2)
        Me.pnlCustomer.Name = "pnlCustomer"
        Me.pnlCustomer.Size = New System.Drawing.Size(240, 276)
        '
        'BtnKeyPad
        '
        Me.BtnKeyPad.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnKeyPad.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnKeyPad.ForeColor = System.Drawing.Color.Black
        Me.BtnKeyPad.Location = New System.Drawing.Point(193, 121)
        Me.BtnKeyPad.Name = "BtnKeyPad"
        Me.BtnKeyPad.Size = New System.Drawing.Size(43, 21)
        Me.BtnKeyPad.TabIndex = 290
        Me.BtnKeyPad.Text = "키보드"
        '
        'cbStorage
        '
        Me.cbStorage.Location = New System.Drawing.Point(143, 3)
        Me.cbStorage.Name = "cbStorage"
        Me.cbStorage.Size = New System.Drawing.Size(94, 23)
        Me.cbStorage.TabIndex = 233
        Me.cbStorage.Visible = False
        '
        'txtStorage
        '
        Me.txtStorage.Enabled = False
        Me.txtStorage.Location = New System.Drawing.Point(90, 4)
        Me.txtStorage.Name = "txtStorage"
        Me.txtStorage.Size = New System.Drawing.Size(94, 23)
        Me.txtStorage.TabIndex = 279
        Me.txtStorage.Visible = False
        '
        'TxtBigo
        '
        Me.TxtBigo.BackColor = System.Drawing.Color.White
        Me.TxtBigo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TxtBigo.ForeColor = System.Drawing.Color.Black
        Me.TxtBigo.Location = New System.Drawing.Point(35, 119)
        Me.TxtBigo.Name = "TxtBigo"
        Me.TxtBigo.Size = New System.Drawing.Size(155, 23)
        Me.TxtBigo.TabIndex = 268
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(7, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label2.Text = "비고"
        '
        'DGConsign
        '
        Me.DGConsign.BackgroundColor = System.Drawing.Color.White
        Me.DGConsign.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGConsign.Location = New System.Drawing.Point(6, 144)
        Me.DGConsign.Name = "DGConsign"
        Me.DGConsign.Size = New System.Drawing.Size(230, 106)
        Me.DGConsign.TabIndex = 266
        '
        'BtnPnt
        '
        Me.BtnPnt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPnt.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnPnt.ForeColor = System.Drawing.Color.Black
        Me.BtnPnt.Location = New System.Drawing.Point(157, 250)
        Me.BtnPnt.Name = "BtnPnt"
        Me.BtnPnt.Size = New System.Drawing.Size(43, 21)
        Me.BtnPnt.TabIndex = 140
        Me.BtnPnt.Text = "영수증"
        '
        'txtPCode
        '
        Me.txtPCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtPCode.Location = New System.Drawing.Point(145, 48)
        Me.txtPCode.Name = "txtPCode"
        Me.txtPCode.Size = New System.Drawing.Size(31, 21)
        Me.txtPCode.TabIndex = 265
        Me.txtPCode.Visible = False
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(209, 102)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(COL_E비고, COL_E비고)
        Me.Label13.Text = "%"
        '
        'TxtFee
        '
        Me.TxtFee.BackColor = System.Drawing.Color.White
        Me.TxtFee.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TxtFee.ForeColor = System.Drawing.Color.Black
        Me.TxtFee.Location = New System.Drawing.Point(152, 95)
        Me.TxtFee.Name = "TxtFee"
        Me.TxtFee.Size = New System.Drawing.Size(55, 23)
        Me.TxtFee.TabIndex = 261
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(105, 97)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, COL_E비고)
        Me.Label12.Text = "수수료"
        '
        'BtnPnt2List
        '
        Me.BtnPnt2List.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPnt2List.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.BtnPnt2List.ForeColor = System.Drawing.Color.Black
        Me.BtnPnt2List.Location = New System.Drawing.Point(77, 250)
        Me.BtnPnt2List.Name = "BtnPnt2List"
        Me.BtnPnt2List.Size = New System.Drawing.Size(43, 21)
        Me.BtnPnt2List.TabIndex = 259
        Me.BtnPnt2List.Text = "내역서"
        '
        'BtnSend
        '
        Me.BtnSend.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSend.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSend.ForeColor = System.Drawing.Color.Black
        Me.BtnSend.Location = New System.Drawing.Point(121, 250)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(36, 21)
        Me.BtnSend.TabIndex = 258
        Me.BtnSend.Text = "전송"
        '
        'BtnDel
        '
        Me.BtnDel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnDel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnDel.ForeColor = System.Drawing.Color.Black
        Me.BtnDel.Location = New System.Drawing.Point(42, 250)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(35, 21)
        Me.BtnDel.TabIndex = 257
        Me.BtnDel.Text = "삭제"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSave.ForeColor = System.Drawing.Color.Black
        Me.BtnSave.Location = New System.Drawing.Point(7, 250)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(35, 21)
        Me.BtnSave.TabIndex = 256
        Me.BtnSave.Text = "저장"
        '
        'BtnCls
        '
        Me.BtnCls.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCls.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCls.ForeColor = System.Drawing.Color.Black
        Me.BtnCls.Location = New System.Drawing.Point(201, 250)
        Me.BtnCls.Name = "BtnCls"
        Me.BtnCls.Size = New System.Drawing.Size(35, 21)
        Me.BtnCls.TabIndex = 255
        Me.BtnCls.Text = "닫기"
        '
        'txtQty
        '
        Me.txtQty.BackColor = System.Drawing.Color.White
        Me.txtQty.ForeColor = System.Drawing.Color.Black
        Me.txtQty.Location = New System.Drawing.Point(91, 71)
        Me.txtQty.Multiline = True
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(29, 23)
        Me.txtQty.TabIndex = 245
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnTxtClear5
        '
        Me.BtnTxtClear5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear5.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear5.Location = New System.Drawing.Point(177, 48)
        Me.BtnTxtClear5.Name = "BtnTxtClear5"
        Me.BtnTxtClear5.Size = New System.Drawing.Size(COL_E상품코드, 21)
        Me.BtnTxtClear5.TabIndex = 134
        Me.BtnTxtClear5.Text = "C"
        '
        'txtPNorm
        '
        Me.txtPNorm.BackColor = System.Drawing.Color.White
        Me.txtPNorm.ForeColor = System.Drawing.Color.Black
        Me.txtPNorm.Location = New System.Drawing.Point(152, 71)
        Me.txtPNorm.Name = "txtPNorm"
        Me.txtPNorm.Size = New System.Drawing.Size(86, 23)
        Me.txtPNorm.TabIndex = 246
        '
        'BtnMinus
        '
        Me.BtnMinus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnMinus.Location = New System.Drawing.Point(121, 83)
        Me.BtnMinus.Name = "BtnMinus"
        Me.BtnMinus.Size = New System.Drawing.Size(COL_E거래처코드, COL_E입고창고코드)
        Me.BtnMinus.TabIndex = 104
        Me.BtnMinus.Text = "-"
        '
        'BtnPlus
        '
        Me.BtnPlus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnPlus.Location = New System.Drawing.Point(121, 72)
        Me.BtnPlus.Name = "BtnPlus"
        Me.BtnPlus.Size = New System.Drawing.Size(COL_E거래처코드, COL_E입고창고코드)
        Me.BtnPlus.TabIndex = 103
        Me.BtnPlus.Text = "+"
        '
        'BtnProduct
        '
        Me.BtnProduct.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnProduct.ForeColor = System.Drawing.Color.Black
        Me.BtnProduct.Location = New System.Drawing.Point(209, 48)
        Me.BtnProduct.Name = "BtnProduct"
        Me.BtnProduct.Size = New System.Drawing.Size(28, 21)
        Me.BtnProduct.TabIndex = 136
        Me.BtnProduct.Text = "..."
        '
        'BtnTxtClear4
        '
        Me.BtnTxtClear4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear4.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear4.Location = New System.Drawing.Point(177, 27)
        Me.BtnTxtClear4.Name = "BtnTxtClear4"
        Me.BtnTxtClear4.Size = New System.Drawing.Size(COL_E상품코드, 21)
        Me.BtnTxtClear4.TabIndex = 133
        Me.BtnTxtClear4.Text = "C"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(137, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(COL_E처리일자, 24)
        Me.Label8.Text = "규격"
        '
        'TxtPrice
        '
        Me.TxtPrice.BackColor = System.Drawing.Color.White
        Me.TxtPrice.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPrice.ForeColor = System.Drawing.Color.Black
        Me.TxtPrice.Location = New System.Drawing.Point(35, 95)
        Me.TxtPrice.Name = "TxtPrice"
        Me.TxtPrice.Size = New System.Drawing.Size(55, 23)
        Me.TxtPrice.TabIndex = 248
        '
        'BtnCustom
        '
        Me.BtnCustom.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCustom.ForeColor = System.Drawing.Color.Black
        Me.BtnCustom.Location = New System.Drawing.Point(209, 27)
        Me.BtnCustom.Name = "BtnCustom"
        Me.BtnCustom.Size = New System.Drawing.Size(28, 21)
        Me.BtnCustom.TabIndex = 135
        Me.BtnCustom.Text = "..."
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(7, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label9.Text = "단가"
        '
        'TxtBoxQnt
        '
        Me.TxtBoxQnt.BackColor = System.Drawing.Color.White
        Me.TxtBoxQnt.ForeColor = System.Drawing.Color.Black
        Me.TxtBoxQnt.Location = New System.Drawing.Point(35, 71)
        Me.TxtBoxQnt.Multiline = True
        Me.TxtBoxQnt.Name = "TxtBoxQnt"
        Me.TxtBoxQnt.Size = New System.Drawing.Size(29, 23)
        Me.TxtBoxQnt.TabIndex = 249
        Me.TxtBoxQnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(7, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label10.Text = "박스"
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(64, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label11.Text = "낱개"
        '
        'CmbProdSel
        '
        Me.CmbProdSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbProdSel.Location = New System.Drawing.Point(35, 49)
        Me.CmbProdSel.Name = "CmbProdSel"
        Me.CmbProdSel.Size = New System.Drawing.Size(55, 21)
        Me.CmbProdSel.TabIndex = 238
        '
        'txtPName
        '
        Me.txtPName.BackColor = System.Drawing.Color.White
        Me.txtPName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPName.ForeColor = System.Drawing.Color.Black
        Me.txtPName.Location = New System.Drawing.Point(90, 48)
        Me.txtPName.Name = "txtPName"
        Me.txtPName.Size = New System.Drawing.Size(86, 21)
        Me.txtPName.TabIndex = 235
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(7, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label7.Text = "상품"
        '
        'CmbCusSel
        '
        Me.CmbCusSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbCusSel.Location = New System.Drawing.Point(35, 28)
        Me.CmbCusSel.Name = "CmbCusSel"
        Me.CmbCusSel.Size = New System.Drawing.Size(55, 21)
        Me.CmbCusSel.TabIndex = 231
        '
        'txtCcode
        '
        Me.txtCcode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtCcode.Location = New System.Drawing.Point(145, 27)
        Me.txtCcode.Name = "txtCcode"
        Me.txtCcode.Size = New System.Drawing.Size(31, 21)
        Me.txtCcode.TabIndex = 31
        Me.txtCcode.Visible = False
        '
        'txtCName
        '
        Me.txtCName.BackColor = System.Drawing.Color.White
        Me.txtCName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtCName.ForeColor = System.Drawing.Color.Black
        Me.txtCName.Location = New System.Drawing.Point(90, 27)
        Me.txtCName.Name = "txtCName"
        Me.txtCName.Size = New System.Drawing.Size(86, 21)
        Me.txtCName.TabIndex = 228
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(7, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label3.Text = "상호"
        '
        'BtnChoSel02
        '
        Me.BtnChoSel02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnChoSel02.ForeColor = System.Drawing.Color.Red
        Me.BtnChoSel02.Location = New System.Drawing.Point(191, 48)
        Me.BtnChoSel02.Name = "BtnChoSel02"
        Me.BtnChoSel02.Size = New System.Drawing.Size(COL_ETYPE, 21)
        Me.BtnChoSel02.TabIndex = 228
        Me.BtnChoSel02.Text = "ㄱ"
        '
        'i_cbWhere
        '
        Me.i_cbWhere.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.i_cbWhere.ForeColor = System.Drawing.Color.Blue
        Me.i_cbWhere.Items.Add("입고")
        Me.i_cbWhere.Items.Add("출고")
        Me.i_cbWhere.Location = New System.Drawing.Point(35, 4)
        Me.i_cbWhere.Name = "i_cbWhere"
        Me.i_cbWhere.Size = New System.Drawing.Size(55, 23)
        Me.i_cbWhere.TabIndex = 181
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, COL_E비고)
        Me.Label1.Text = "구분"
        '
        'BtnChoSel01
        '
        Me.BtnChoSel01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnChoSel01.ForeColor = System.Drawing.Color.Red
        Me.BtnChoSel01.Location = New System.Drawing.Point(191, 27)
        Me.BtnChoSel01.Name = "BtnChoSel01"
        Me.BtnChoSel01.Size = New System.Drawing.Size(COL_ETYPE, 21)
        Me.BtnChoSel01.TabIndex = 227
        Me.BtnChoSel01.Text = "ㄱ"
        '
        'PnlSelect
        '
        Me.PnlSelect.BackColor = System.Drawing.Color.White
        Me.PnlSelect.Controls.Add(Me.PicSelect)
        Me.PnlSelect.Location = New System.Drawing.Point(42, 424)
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
        'PnlSave
        '
        Me.PnlSave.BackColor = System.Drawing.Color.White
        Me.PnlSave.Controls.Add(Me.PicSave)
        Me.PnlSave.Location = New System.Drawing.Point(42, 376)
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
        'PnlDel
        '
        Me.PnlDel.BackColor = System.Drawing.Color.White
        Me.PnlDel.Controls.Add(Me.PicDel)
        Me.PnlDel.Location = New System.Drawing.Point(42, 328)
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
        'FrmConsign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(398, 546)
        Me.Controls.Add(Me.PnlDel)
        Me.Controls.Add(Me.PnlSelect)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.pnlCustomer)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsign"
        Me.Text = "위탁출고등록"
        Me.pnlCustomer.ResumeLayout(False)
        Me.PnlSelect.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.PnlDel.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
End Class
