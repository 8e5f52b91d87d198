<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderManage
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
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderManage))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PnlSelect = New System.Windows.Forms.Panel
        Me.PicSelect = New System.Windows.Forms.PictureBox
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.BtnChk = New System.Windows.Forms.Button
        Me.BtnBig = New System.Windows.Forms.Button
        Me.DGMain = New System.Windows.Forms.DataGrid
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtQnt = New System.Windows.Forms.TextBox
        Me.BtnInt = New System.Windows.Forms.Button
        Me.TxtProCode = New System.Windows.Forms.TextBox
        Me.BtnProSelect = New System.Windows.Forms.Button
        Me.TxtProduct = New System.Windows.Forms.TextBox
        Me.BtnTxtClear4 = New System.Windows.Forms.Button
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChkAutoSave = New System.Windows.Forms.CheckBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.CmbStore = New System.Windows.Forms.ComboBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnSelect = New System.Windows.Forms.Button
        Me.DTdate1 = New System.Windows.Forms.DateTimePicker
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbOffice = New System.Windows.Forms.ComboBox
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.BtnCusSelect = New System.Windows.Forms.Button
        Me.TxtCustom = New System.Windows.Forms.TextBox
        Me.CmbGubun = New System.Windows.Forms.ComboBox
        Me.BtnTxtClear3 = New System.Windows.Forms.Button
        Me.BtnSend = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.pnlProduct = New System.Windows.Forms.Panel
        Me.Panel82 = New System.Windows.Forms.Panel
        Me.DGProduct = New System.Windows.Forms.DataGrid
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnPclose = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlOrdList = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.dtpDate1 = New System.Windows.Forms.DateTimePicker
        Me.Label86 = New System.Windows.Forms.Label
        Me.btnQuery = New System.Windows.Forms.Button
        Me.btnOrdListSelect = New System.Windows.Forms.Button
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.DGOrdList = New System.Windows.Forms.DataGrid
        Me.btnOrdListClose = New System.Windows.Forms.Button
        Me.dtpDate2 = New System.Windows.Forms.DateTimePicker
        Me.PnlSelect.SuspendLayout()
        Me.PnlMain.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlProduct.SuspendLayout()
        Me.Panel82.SuspendLayout()
        Me.pnlOrdList.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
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
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.Text = "주문처리"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "주문 검색"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "키보드"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "닫기"
        '
        'PnlSelect
        '
        Me.PnlSelect.BackColor = System.Drawing.Color.White
        Me.PnlSelect.Controls.Add(Me.PicSelect)
        Me.PnlSelect.Location = New System.Drawing.Point(55, 346)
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
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.Panel30)
        Me.PnlMain.Controls.Add(Me.Panel12)
        Me.PnlMain.Controls.Add(Me.ChkAutoSave)
        Me.PnlMain.Controls.Add(Me.Panel13)
        Me.PnlMain.Controls.Add(Me.BtnSend)
        Me.PnlMain.Controls.Add(Me.BtnClose)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 311)
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel30.Controls.Add(Me.BtnChk)
        Me.Panel30.Controls.Add(Me.BtnBig)
        Me.Panel30.Controls.Add(Me.DGMain)
        Me.Panel30.Location = New System.Drawing.Point(3, 133)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(233, 136)
        '
        'BtnChk
        '
        Me.BtnChk.ForeColor = System.Drawing.Color.Black
        Me.BtnChk.Location = New System.Drawing.Point(24, 3)
        Me.BtnChk.Name = "BtnChk"
        Me.BtnChk.Size = New System.Drawing.Size(13, 19)
        Me.BtnChk.TabIndex = 164
        Me.BtnChk.Text = "C"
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
        Me.DGMain.Size = New System.Drawing.Size(229, 132)
        Me.DGMain.TabIndex = 72
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.Red
        Me.Panel12.Controls.Add(Me.Label6)
        Me.Panel12.Controls.Add(Me.TxtQnt)
        Me.Panel12.Controls.Add(Me.BtnInt)
        Me.Panel12.Controls.Add(Me.TxtProCode)
        Me.Panel12.Controls.Add(Me.BtnProSelect)
        Me.Panel12.Controls.Add(Me.TxtProduct)
        Me.Panel12.Controls.Add(Me.BtnTxtClear4)
        Me.Panel12.Controls.Add(Me.Panel10)
        Me.Panel12.Location = New System.Drawing.Point(3, 105)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(233, 26)
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(157, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 25)
        Me.Label6.Text = "수량"
        '
        'TxtQnt
        '
        Me.TxtQnt.BackColor = System.Drawing.Color.White
        Me.TxtQnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtQnt.ForeColor = System.Drawing.Color.Black
        Me.TxtQnt.Location = New System.Drawing.Point(170, 3)
        Me.TxtQnt.Multiline = True
        Me.TxtQnt.Name = "TxtQnt"
        Me.TxtQnt.Size = New System.Drawing.Size(25, 21)
        Me.TxtQnt.TabIndex = 152
        Me.TxtQnt.Text = "1"
        Me.TxtQnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnInt
        '
        Me.BtnInt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnInt.ForeColor = System.Drawing.Color.Black
        Me.BtnInt.Location = New System.Drawing.Point(197, 3)
        Me.BtnInt.Name = "BtnInt"
        Me.BtnInt.Size = New System.Drawing.Size(33, 21)
        Me.BtnInt.TabIndex = 157
        Me.BtnInt.Text = "등록"
        '
        'TxtProCode
        '
        Me.TxtProCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtProCode.Location = New System.Drawing.Point(104, 3)
        Me.TxtProCode.Name = "TxtProCode"
        Me.TxtProCode.Size = New System.Drawing.Size(20, 21)
        Me.TxtProCode.TabIndex = 155
        Me.TxtProCode.Visible = False
        '
        'BtnProSelect
        '
        Me.BtnProSelect.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnProSelect.Location = New System.Drawing.Point(140, 3)
        Me.BtnProSelect.Name = "BtnProSelect"
        Me.BtnProSelect.Size = New System.Drawing.Size(17, 21)
        Me.BtnProSelect.TabIndex = 154
        Me.BtnProSelect.Text = "..."
        '
        'TxtProduct
        '
        Me.TxtProduct.BackColor = System.Drawing.Color.White
        Me.TxtProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtProduct.ForeColor = System.Drawing.Color.Black
        Me.TxtProduct.Location = New System.Drawing.Point(52, 3)
        Me.TxtProduct.Name = "TxtProduct"
        Me.TxtProduct.Size = New System.Drawing.Size(72, 21)
        Me.TxtProduct.TabIndex = 153
        '
        'BtnTxtClear4
        '
        Me.BtnTxtClear4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear4.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear4.Location = New System.Drawing.Point(126, 3)
        Me.BtnTxtClear4.Name = "BtnTxtClear4"
        Me.BtnTxtClear4.Size = New System.Drawing.Size(12, 21)
        Me.BtnTxtClear4.TabIndex = 156
        Me.BtnTxtClear4.Text = "C"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Black
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Location = New System.Drawing.Point(2, 3)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(48, 21)
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel11.Controls.Add(Me.Label5)
        Me.Panel11.Location = New System.Drawing.Point(1, 1)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(46, 19)
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 14)
        Me.Label5.Text = "상품명"
        '
        'ChkAutoSave
        '
        Me.ChkAutoSave.ForeColor = System.Drawing.Color.Black
        Me.ChkAutoSave.Location = New System.Drawing.Point(20, 272)
        Me.ChkAutoSave.Name = "ChkAutoSave"
        Me.ChkAutoSave.Size = New System.Drawing.Size(97, 21)
        Me.ChkAutoSave.TabIndex = 124
        Me.ChkAutoSave.Text = "자동등록"
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel13.Controls.Add(Me.CmbStore)
        Me.Panel13.Controls.Add(Me.Panel7)
        Me.Panel13.Controls.Add(Me.BtnSelect)
        Me.Panel13.Controls.Add(Me.DTdate1)
        Me.Panel13.Controls.Add(Me.Panel3)
        Me.Panel13.Controls.Add(Me.Panel1)
        Me.Panel13.Controls.Add(Me.Panel4)
        Me.Panel13.Controls.Add(Me.CmbOffice)
        Me.Panel13.Controls.Add(Me.TxtCusCode)
        Me.Panel13.Controls.Add(Me.BtnCusSelect)
        Me.Panel13.Controls.Add(Me.TxtCustom)
        Me.Panel13.Controls.Add(Me.CmbGubun)
        Me.Panel13.Controls.Add(Me.BtnTxtClear3)
        Me.Panel13.Location = New System.Drawing.Point(3, 28)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(233, 75)
        '
        'CmbStore
        '
        Me.CmbStore.Location = New System.Drawing.Point(141, 27)
        Me.CmbStore.Name = "CmbStore"
        Me.CmbStore.Size = New System.Drawing.Size(89, 23)
        Me.CmbStore.TabIndex = 172
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Location = New System.Drawing.Point(2, 27)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(48, 22)
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Location = New System.Drawing.Point(1, 1)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(46, 20)
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 14)
        Me.Label4.Text = "납품일"
        '
        'BtnSelect
        '
        Me.BtnSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnSelect.Location = New System.Drawing.Point(197, 51)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(33, 21)
        Me.BtnSelect.TabIndex = 171
        Me.BtnSelect.Text = "조회"
        '
        'DTdate1
        '
        Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTdate1.Location = New System.Drawing.Point(52, 27)
        Me.DTdate1.Name = "DTdate1"
        Me.DTdate1.Size = New System.Drawing.Size(87, 22)
        Me.DTdate1.TabIndex = 170
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Location = New System.Drawing.Point(105, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(48, 22)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(46, 20)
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
        Me.Panel1.Location = New System.Drawing.Point(2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(48, 22)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(46, 20)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 14)
        Me.Label1.Text = "구   분"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(2, 51)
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
        Me.CmbOffice.Location = New System.Drawing.Point(155, 3)
        Me.CmbOffice.Name = "CmbOffice"
        Me.CmbOffice.Size = New System.Drawing.Size(75, 23)
        Me.CmbOffice.TabIndex = 169
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Location = New System.Drawing.Point(137, 51)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(20, 23)
        Me.TxtCusCode.TabIndex = 167
        Me.TxtCusCode.Visible = False
        '
        'BtnCusSelect
        '
        Me.BtnCusSelect.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnCusSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnCusSelect.Location = New System.Drawing.Point(176, 51)
        Me.BtnCusSelect.Name = "BtnCusSelect"
        Me.BtnCusSelect.Size = New System.Drawing.Size(19, 21)
        Me.BtnCusSelect.TabIndex = 166
        Me.BtnCusSelect.Text = "..."
        '
        'TxtCustom
        '
        Me.TxtCustom.BackColor = System.Drawing.Color.White
        Me.TxtCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCustom.ForeColor = System.Drawing.Color.Black
        Me.TxtCustom.Location = New System.Drawing.Point(52, 51)
        Me.TxtCustom.Name = "TxtCustom"
        Me.TxtCustom.Size = New System.Drawing.Size(105, 21)
        Me.TxtCustom.TabIndex = 165
        '
        'CmbGubun
        '
        Me.CmbGubun.Location = New System.Drawing.Point(52, 3)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(51, 23)
        Me.CmbGubun.TabIndex = 164
        '
        'BtnTxtClear3
        '
        Me.BtnTxtClear3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear3.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear3.Location = New System.Drawing.Point(159, 51)
        Me.BtnTxtClear3.Name = "BtnTxtClear3"
        Me.BtnTxtClear3.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear3.TabIndex = 168
        Me.BtnTxtClear3.Text = "C"
        '
        'BtnSend
        '
        Me.BtnSend.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSend.ForeColor = System.Drawing.Color.Black
        Me.BtnSend.Location = New System.Drawing.Point(123, 272)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(54, 21)
        Me.BtnSend.TabIndex = 122
        Me.BtnSend.Text = "전송"
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(180, 272)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(54, 21)
        Me.BtnClose.TabIndex = 101
        Me.BtnClose.Text = "닫기"
        '
        'pnlProduct
        '
        Me.pnlProduct.BackColor = System.Drawing.Color.White
        Me.pnlProduct.Controls.Add(Me.Panel82)
        Me.pnlProduct.Controls.Add(Me.Label9)
        Me.pnlProduct.Controls.Add(Me.btnPclose)
        Me.pnlProduct.Location = New System.Drawing.Point(532, 1)
        Me.pnlProduct.Name = "pnlProduct"
        Me.pnlProduct.Size = New System.Drawing.Size(240, 309)
        Me.pnlProduct.Visible = False
        '
        'Panel82
        '
        Me.Panel82.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel82.Controls.Add(Me.DGProduct)
        Me.Panel82.Location = New System.Drawing.Point(4, 28)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Size = New System.Drawing.Size(232, 241)
        '
        'DGProduct
        '
        Me.DGProduct.BackgroundColor = System.Drawing.Color.White
        Me.DGProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGProduct.Location = New System.Drawing.Point(2, 2)
        Me.DGProduct.Name = "DGProduct"
        Me.DGProduct.Size = New System.Drawing.Size(228, 237)
        Me.DGProduct.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(9, 275)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(172, 15)
        Me.Label9.Text = "(검색된 상품을 선택하세요)"
        '
        'btnPclose
        '
        Me.btnPclose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPclose.ForeColor = System.Drawing.Color.Black
        Me.btnPclose.Location = New System.Drawing.Point(181, 272)
        Me.btnPclose.Name = "btnPclose"
        Me.btnPclose.Size = New System.Drawing.Size(54, 21)
        Me.btnPclose.TabIndex = 1
        Me.btnPclose.Text = "닫기"
        '
        'Timer1
        '
        '
        'pnlOrdList
        '
        Me.pnlOrdList.BackColor = System.Drawing.Color.White
        Me.pnlOrdList.Controls.Add(Me.Panel9)
        Me.pnlOrdList.Controls.Add(Me.btnQuery)
        Me.pnlOrdList.Controls.Add(Me.btnOrdListSelect)
        Me.pnlOrdList.Controls.Add(Me.Panel14)
        Me.pnlOrdList.Controls.Add(Me.btnOrdListClose)
        Me.pnlOrdList.Location = New System.Drawing.Point(259, 1)
        Me.pnlOrdList.Name = "pnlOrdList"
        Me.pnlOrdList.Size = New System.Drawing.Size(240, 309)
        Me.pnlOrdList.Visible = False
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel9.Controls.Add(Me.dtpDate2)
        Me.Panel9.Controls.Add(Me.Panel15)
        Me.Panel9.Controls.Add(Me.dtpDate1)
        Me.Panel9.Controls.Add(Me.Label86)
        Me.Panel9.Location = New System.Drawing.Point(4, 27)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(233, 30)
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel15.Controls.Add(Me.Label7)
        Me.Panel15.Location = New System.Drawing.Point(1, 4)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(46, 20)
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(-1, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 14)
        Me.Label7.Text = "납품일"
        '
        'dtpDate1
        '
        Me.dtpDate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpDate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate1.Location = New System.Drawing.Point(48, 3)
        Me.dtpDate1.Name = "dtpDate1"
        Me.dtpDate1.Size = New System.Drawing.Size(87, 22)
        Me.dtpDate1.TabIndex = 119
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label86.Location = New System.Drawing.Point(133, 5)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(19, 19)
        Me.Label86.Text = "~"
        '
        'btnQuery
        '
        Me.btnQuery.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnQuery.ForeColor = System.Drawing.Color.Black
        Me.btnQuery.Location = New System.Drawing.Point(6, 272)
        Me.btnQuery.Name = "btnQuery"
        Me.btnQuery.Size = New System.Drawing.Size(54, 21)
        Me.btnQuery.TabIndex = 3
        Me.btnQuery.Text = "조회"
        '
        'btnOrdListSelect
        '
        Me.btnOrdListSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOrdListSelect.ForeColor = System.Drawing.Color.Black
        Me.btnOrdListSelect.Location = New System.Drawing.Point(124, 272)
        Me.btnOrdListSelect.Name = "btnOrdListSelect"
        Me.btnOrdListSelect.Size = New System.Drawing.Size(54, 21)
        Me.btnOrdListSelect.TabIndex = 2
        Me.btnOrdListSelect.Text = "선택"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel14.Controls.Add(Me.DGOrdList)
        Me.Panel14.Location = New System.Drawing.Point(4, 57)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(232, 209)
        '
        'DGOrdList
        '
        Me.DGOrdList.BackgroundColor = System.Drawing.Color.White
        Me.DGOrdList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGOrdList.Location = New System.Drawing.Point(2, 3)
        Me.DGOrdList.Name = "DGOrdList"
        Me.DGOrdList.Size = New System.Drawing.Size(228, 203)
        Me.DGOrdList.TabIndex = 1
        '
        'btnOrdListClose
        '
        Me.btnOrdListClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOrdListClose.ForeColor = System.Drawing.Color.Black
        Me.btnOrdListClose.Location = New System.Drawing.Point(181, 272)
        Me.btnOrdListClose.Name = "btnOrdListClose"
        Me.btnOrdListClose.Size = New System.Drawing.Size(54, 21)
        Me.btnOrdListClose.TabIndex = 1
        Me.btnOrdListClose.Text = "닫기"
        '
        'dtpDate2
        '
        Me.dtpDate2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpDate2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate2.Location = New System.Drawing.Point(146, 3)
        Me.dtpDate2.Name = "dtpDate2"
        Me.dtpDate2.Size = New System.Drawing.Size(87, 22)
        Me.dtpDate2.TabIndex = 122
        '
        'FrmOrderManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(779, 406)
        Me.Controls.Add(Me.pnlOrdList)
        Me.Controls.Add(Me.pnlProduct)
        Me.Controls.Add(Me.PnlSelect)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmOrderManage"
        Me.Text = "자동주문"
        Me.PnlSelect.ResumeLayout(False)
        Me.PnlMain.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnlProduct.ResumeLayout(False)
        Me.Panel82.ResumeLayout(False)
        Me.pnlOrdList.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlSelect As System.Windows.Forms.Panel
    Friend WithEvents PicSelect As System.Windows.Forms.PictureBox
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents BtnBig As System.Windows.Forms.Button
    Friend WithEvents DGMain As System.Windows.Forms.DataGrid
    Friend WithEvents BtnSend As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents pnlProduct As System.Windows.Forms.Panel
    Friend WithEvents Panel82 As System.Windows.Forms.Panel
    Friend WithEvents DGProduct As System.Windows.Forms.DataGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnPclose As System.Windows.Forms.Button
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents CmbStore As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents DTdate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbOffice As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents BtnCusSelect As System.Windows.Forms.Button
    Friend WithEvents TxtCustom As System.Windows.Forms.TextBox
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents BtnTxtClear3 As System.Windows.Forms.Button
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtQnt As System.Windows.Forms.TextBox
    Friend WithEvents BtnInt As System.Windows.Forms.Button
    Friend WithEvents TxtProCode As System.Windows.Forms.TextBox
    Friend WithEvents BtnProSelect As System.Windows.Forms.Button
    Friend WithEvents TxtProduct As System.Windows.Forms.TextBox
    Friend WithEvents BtnTxtClear4 As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents ChkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents BtnChk As System.Windows.Forms.Button
    Friend WithEvents pnlOrdList As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents DGOrdList As System.Windows.Forms.DataGrid
    Friend WithEvents btnOrdListClose As System.Windows.Forms.Button
    Friend WithEvents btnOrdListSelect As System.Windows.Forms.Button
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents btnQuery As System.Windows.Forms.Button
    Friend WithEvents dtpDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents dtpDate2 As System.Windows.Forms.DateTimePicker

End Class
