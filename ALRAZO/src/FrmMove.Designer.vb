Partial Class FrmMove
    Inherits System.Windows.Forms.Form

#Region " Windows Form 디자이너에 의해 생성된 코드 "

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMove))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.menuSaveGrid = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PnlSilsaMain = New System.Windows.Forms.Panel
        Me.CmbProdSel = New System.Windows.Forms.ComboBox
        Me.TxtBoxQnt = New System.Windows.Forms.TextBox
        Me.BtnPrint = New System.Windows.Forms.Button
        Me.BtnSelect = New System.Windows.Forms.Button
        Me.ChkAll = New System.Windows.Forms.CheckBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Label33 = New System.Windows.Forms.Label
        Me.CmbIpStore = New System.Windows.Forms.ComboBox
        Me.CmbIpOffice = New System.Windows.Forms.ComboBox
        Me.CmbCulStore = New System.Windows.Forms.ComboBox
        Me.BtnClose = New System.Windows.Forms.Button
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.DGStore = New System.Windows.Forms.DataGrid
        Me.btnStoreSave = New System.Windows.Forms.Button
        Me.btnStoreMinus = New System.Windows.Forms.Button
        Me.btnStorePlus = New System.Windows.Forms.Button
        Me.txtStoreNum = New System.Windows.Forms.TextBox
        Me.txtStoreProCode = New System.Windows.Forms.TextBox
        Me.btnStoreProSel = New System.Windows.Forms.Button
        Me.txtStorePro = New System.Windows.Forms.TextBox
        Me.CmbCulOffice = New System.Windows.Forms.ComboBox
        Me.BtnTxtClear3 = New System.Windows.Forms.Button
        Me.ChkStoreAutSave = New System.Windows.Forms.CheckBox
        Me.LabStoreAutSave = New System.Windows.Forms.Label
        Me.pnlProductStore = New System.Windows.Forms.Panel
        Me.Panel57 = New System.Windows.Forms.Panel
        Me.DGProductStore = New System.Windows.Forms.DataGrid
        Me.Label37 = New System.Windows.Forms.Label
        Me.btnPcloseStore = New System.Windows.Forms.Button
        Me.PnlSave = New System.Windows.Forms.Panel
        Me.PicSave = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.PnlSelect = New System.Windows.Forms.Panel
        Me.PicSelect = New System.Windows.Forms.PictureBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.DTPstore = New System.Windows.Forms.DateTimePicker
        Me.PnlSilsaMain.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.pnlProductStore.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.PnlSave.SuspendLayout()
        Me.PnlSelect.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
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
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.menuSaveGrid)
        Me.MenuItem1.Text = "재고이동"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "재고이동"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "재고이동계획"
        '
        'menuSaveGrid
        '
        Me.menuSaveGrid.Text = "그리드저장"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "키보드"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "닫기"
        '
        'PnlSilsaMain
        '
        Me.PnlSilsaMain.BackColor = System.Drawing.Color.White
        Me.PnlSilsaMain.Controls.Add(Me.DTPstore)
        Me.PnlSilsaMain.Controls.Add(Me.Panel8)
        Me.PnlSilsaMain.Controls.Add(Me.CmbProdSel)
        Me.PnlSilsaMain.Controls.Add(Me.TxtBoxQnt)
        Me.PnlSilsaMain.Controls.Add(Me.BtnPrint)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSelect)
        Me.PnlSilsaMain.Controls.Add(Me.ChkAll)
        Me.PnlSilsaMain.Controls.Add(Me.Panel6)
        Me.PnlSilsaMain.Controls.Add(Me.Panel4)
        Me.PnlSilsaMain.Controls.Add(Me.Panel2)
        Me.PnlSilsaMain.Controls.Add(Me.Panel1)
        Me.PnlSilsaMain.Controls.Add(Me.CmbIpStore)
        Me.PnlSilsaMain.Controls.Add(Me.CmbIpOffice)
        Me.PnlSilsaMain.Controls.Add(Me.CmbCulStore)
        Me.PnlSilsaMain.Controls.Add(Me.BtnClose)
        Me.PnlSilsaMain.Controls.Add(Me.Panel30)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreSave)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreMinus)
        Me.PnlSilsaMain.Controls.Add(Me.btnStorePlus)
        Me.PnlSilsaMain.Controls.Add(Me.txtStoreNum)
        Me.PnlSilsaMain.Controls.Add(Me.txtStoreProCode)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreProSel)
        Me.PnlSilsaMain.Controls.Add(Me.txtStorePro)
        Me.PnlSilsaMain.Controls.Add(Me.CmbCulOffice)
        Me.PnlSilsaMain.Controls.Add(Me.BtnTxtClear3)
        Me.PnlSilsaMain.Controls.Add(Me.ChkStoreAutSave)
        Me.PnlSilsaMain.Controls.Add(Me.LabStoreAutSave)
        Me.PnlSilsaMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlSilsaMain.Name = "PnlSilsaMain"
        Me.PnlSilsaMain.Size = New System.Drawing.Size(240, 311)
        '
        'CmbProdSel
        '
        Me.CmbProdSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbProdSel.Location = New System.Drawing.Point(58, 100)
        Me.CmbProdSel.Name = "CmbProdSel"
        Me.CmbProdSel.Size = New System.Drawing.Size(55, 21)
        Me.CmbProdSel.TabIndex = 216
        '
        'TxtBoxQnt
        '
        Me.TxtBoxQnt.BackColor = System.Drawing.Color.White
        Me.TxtBoxQnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtBoxQnt.ForeColor = System.Drawing.Color.Black
        Me.TxtBoxQnt.Location = New System.Drawing.Point(58, 122)
        Me.TxtBoxQnt.Name = "TxtBoxQnt"
        Me.TxtBoxQnt.Size = New System.Drawing.Size(36, 21)
        Me.TxtBoxQnt.TabIndex = 125
        Me.TxtBoxQnt.Text = "0"
        '
        'BtnPrint
        '
        Me.BtnPrint.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPrint.ForeColor = System.Drawing.Color.Black
        Me.BtnPrint.Location = New System.Drawing.Point(139, 272)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(47, 21)
        Me.BtnPrint.TabIndex = 117
        Me.BtnPrint.Text = "출력"
        '
        'BtnSelect
        '
        Me.BtnSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnSelect.Location = New System.Drawing.Point(90, 272)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(47, 21)
        Me.BtnSelect.TabIndex = 115
        Me.BtnSelect.Text = "조회"
        '
        'ChkAll
        '
        Me.ChkAll.ForeColor = System.Drawing.Color.Black
        Me.ChkAll.Location = New System.Drawing.Point(9, 274)
        Me.ChkAll.Name = "ChkAll"
        Me.ChkAll.Size = New System.Drawing.Size(82, 20)
        Me.ChkAll.TabIndex = 116
        Me.ChkAll.Text = "전체상품"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Location = New System.Drawing.Point(4, 122)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(52, 21)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.GreenYellow
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Location = New System.Drawing.Point(1, 1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(50, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 14)
        Me.Label3.Text = "수 량"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(4, 99)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(52, 21)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.GreenYellow
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(50, 19)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 14)
        Me.Label2.Text = "상 품"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(4, 51)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(20, 21)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.GreenYellow
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(18, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(1, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 14)
        Me.Label1.Text = "입"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel12)
        Me.Panel1.Location = New System.Drawing.Point(4, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(20, 21)
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.GreenYellow
        Me.Panel12.Controls.Add(Me.Label33)
        Me.Panel12.Location = New System.Drawing.Point(1, 1)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(18, 19)
        '
        'Label33
        '
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(1, 1)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(16, 14)
        Me.Label33.Text = "출"
        '
        'CmbIpStore
        '
        Me.CmbIpStore.Location = New System.Drawing.Point(132, 51)
        Me.CmbIpStore.Name = "CmbIpStore"
        Me.CmbIpStore.Size = New System.Drawing.Size(104, 23)
        Me.CmbIpStore.TabIndex = 111
        '
        'CmbIpOffice
        '
        Me.CmbIpOffice.Location = New System.Drawing.Point(26, 51)
        Me.CmbIpOffice.Name = "CmbIpOffice"
        Me.CmbIpOffice.Size = New System.Drawing.Size(104, 23)
        Me.CmbIpOffice.TabIndex = 110
        '
        'CmbCulStore
        '
        Me.CmbCulStore.Location = New System.Drawing.Point(132, 28)
        Me.CmbCulStore.Name = "CmbCulStore"
        Me.CmbCulStore.Size = New System.Drawing.Size(104, 23)
        Me.CmbCulStore.TabIndex = 109
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(188, 272)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(47, 21)
        Me.BtnClose.TabIndex = 101
        Me.BtnClose.Text = "닫기"
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.Green
        Me.Panel30.Controls.Add(Me.DGStore)
        Me.Panel30.Location = New System.Drawing.Point(4, 148)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(232, 121)
        '
        'DGStore
        '
        Me.DGStore.BackgroundColor = System.Drawing.Color.White
        Me.DGStore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGStore.Location = New System.Drawing.Point(2, 2)
        Me.DGStore.Name = "DGStore"
        Me.DGStore.SelectionForeColor = System.Drawing.Color.Black
        Me.DGStore.Size = New System.Drawing.Size(228, 117)
        Me.DGStore.TabIndex = 72
        '
        'btnStoreSave
        '
        Me.btnStoreSave.BackColor = System.Drawing.Color.SkyBlue
        Me.btnStoreSave.ForeColor = System.Drawing.Color.Black
        Me.btnStoreSave.Location = New System.Drawing.Point(197, 122)
        Me.btnStoreSave.Name = "btnStoreSave"
        Me.btnStoreSave.Size = New System.Drawing.Size(39, 21)
        Me.btnStoreSave.TabIndex = 86
        Me.btnStoreSave.Text = "저장"
        '
        'btnStoreMinus
        '
        Me.btnStoreMinus.BackColor = System.Drawing.Color.LightSalmon
        Me.btnStoreMinus.Location = New System.Drawing.Point(133, 132)
        Me.btnStoreMinus.Name = "btnStoreMinus"
        Me.btnStoreMinus.Size = New System.Drawing.Size(15, 11)
        Me.btnStoreMinus.TabIndex = 85
        Me.btnStoreMinus.Text = "━"
        '
        'btnStorePlus
        '
        Me.btnStorePlus.BackColor = System.Drawing.Color.LightSalmon
        Me.btnStorePlus.Location = New System.Drawing.Point(133, 122)
        Me.btnStorePlus.Name = "btnStorePlus"
        Me.btnStorePlus.Size = New System.Drawing.Size(15, 11)
        Me.btnStorePlus.TabIndex = 84
        Me.btnStorePlus.Text = "╋"
        '
        'txtStoreNum
        '
        Me.txtStoreNum.BackColor = System.Drawing.Color.White
        Me.txtStoreNum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtStoreNum.ForeColor = System.Drawing.Color.Black
        Me.txtStoreNum.Location = New System.Drawing.Point(96, 122)
        Me.txtStoreNum.Name = "txtStoreNum"
        Me.txtStoreNum.Size = New System.Drawing.Size(36, 21)
        Me.txtStoreNum.TabIndex = 83
        Me.txtStoreNum.Text = "1"
        '
        'txtStoreProCode
        '
        Me.txtStoreProCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtStoreProCode.Location = New System.Drawing.Point(158, 99)
        Me.txtStoreProCode.Name = "txtStoreProCode"
        Me.txtStoreProCode.Size = New System.Drawing.Size(20, 21)
        Me.txtStoreProCode.TabIndex = 82
        Me.txtStoreProCode.Visible = False
        '
        'btnStoreProSel
        '
        Me.btnStoreProSel.BackColor = System.Drawing.Color.SkyBlue
        Me.btnStoreProSel.ForeColor = System.Drawing.Color.Black
        Me.btnStoreProSel.Location = New System.Drawing.Point(197, 99)
        Me.btnStoreProSel.Name = "btnStoreProSel"
        Me.btnStoreProSel.Size = New System.Drawing.Size(39, 21)
        Me.btnStoreProSel.TabIndex = 81
        Me.btnStoreProSel.Text = "검색"
        '
        'txtStorePro
        '
        Me.txtStorePro.BackColor = System.Drawing.Color.White
        Me.txtStorePro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtStorePro.ForeColor = System.Drawing.Color.Black
        Me.txtStorePro.Location = New System.Drawing.Point(114, 99)
        Me.txtStorePro.Name = "txtStorePro"
        Me.txtStorePro.Size = New System.Drawing.Size(62, 21)
        Me.txtStorePro.TabIndex = 80
        '
        'CmbCulOffice
        '
        Me.CmbCulOffice.Location = New System.Drawing.Point(26, 28)
        Me.CmbCulOffice.Name = "CmbCulOffice"
        Me.CmbCulOffice.Size = New System.Drawing.Size(104, 23)
        Me.CmbCulOffice.TabIndex = 78
        '
        'BtnTxtClear3
        '
        Me.BtnTxtClear3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear3.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear3.Location = New System.Drawing.Point(180, 99)
        Me.BtnTxtClear3.Name = "BtnTxtClear3"
        Me.BtnTxtClear3.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear3.TabIndex = 93
        Me.BtnTxtClear3.Text = "C"
        '
        'ChkStoreAutSave
        '
        Me.ChkStoreAutSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ChkStoreAutSave.Location = New System.Drawing.Point(150, 122)
        Me.ChkStoreAutSave.Name = "ChkStoreAutSave"
        Me.ChkStoreAutSave.Size = New System.Drawing.Size(19, 21)
        Me.ChkStoreAutSave.TabIndex = 87
        '
        'LabStoreAutSave
        '
        Me.LabStoreAutSave.ForeColor = System.Drawing.Color.Black
        Me.LabStoreAutSave.Location = New System.Drawing.Point(168, 125)
        Me.LabStoreAutSave.Name = "LabStoreAutSave"
        Me.LabStoreAutSave.Size = New System.Drawing.Size(32, 16)
        Me.LabStoreAutSave.Text = "자동"
        '
        'pnlProductStore
        '
        Me.pnlProductStore.BackColor = System.Drawing.Color.White
        Me.pnlProductStore.Controls.Add(Me.Panel57)
        Me.pnlProductStore.Controls.Add(Me.Label37)
        Me.pnlProductStore.Controls.Add(Me.btnPcloseStore)
        Me.pnlProductStore.Location = New System.Drawing.Point(266, 0)
        Me.pnlProductStore.Name = "pnlProductStore"
        Me.pnlProductStore.Size = New System.Drawing.Size(240, 311)
        Me.pnlProductStore.Visible = False
        '
        'Panel57
        '
        Me.Panel57.BackColor = System.Drawing.Color.Green
        Me.Panel57.Controls.Add(Me.DGProductStore)
        Me.Panel57.Location = New System.Drawing.Point(4, 28)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(232, 242)
        '
        'DGProductStore
        '
        Me.DGProductStore.BackgroundColor = System.Drawing.Color.White
        Me.DGProductStore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGProductStore.Location = New System.Drawing.Point(2, 2)
        Me.DGProductStore.Name = "DGProductStore"
        Me.DGProductStore.Size = New System.Drawing.Size(228, 238)
        Me.DGProductStore.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(8, 274)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(168, 18)
        Me.Label37.Text = "※상품을 클릭하세요(클릭)"
        '
        'btnPcloseStore
        '
        Me.btnPcloseStore.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPcloseStore.ForeColor = System.Drawing.Color.Black
        Me.btnPcloseStore.Location = New System.Drawing.Point(181, 272)
        Me.btnPcloseStore.Name = "btnPcloseStore"
        Me.btnPcloseStore.Size = New System.Drawing.Size(54, 21)
        Me.btnPcloseStore.TabIndex = 1
        Me.btnPcloseStore.Text = "닫기"
        '
        'PnlSave
        '
        Me.PnlSave.BackColor = System.Drawing.Color.White
        Me.PnlSave.Controls.Add(Me.PicSave)
        Me.PnlSave.Location = New System.Drawing.Point(28, 353)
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
        'PnlSelect
        '
        Me.PnlSelect.BackColor = System.Drawing.Color.White
        Me.PnlSelect.Controls.Add(Me.PicSelect)
        Me.PnlSelect.Location = New System.Drawing.Point(245, 353)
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
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Location = New System.Drawing.Point(3, 75)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(52, 21)
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.GreenYellow
        Me.Panel9.Controls.Add(Me.Label4)
        Me.Panel9.Location = New System.Drawing.Point(1, 1)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(50, 19)
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 14)
        Me.Label4.Text = "일 자"
        '
        'DTPstore
        '
        Me.DTPstore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTPstore.Location = New System.Drawing.Point(58, 75)
        Me.DTPstore.Name = "DTPstore"
        Me.DTPstore.Size = New System.Drawing.Size(177, 22)
        Me.DTPstore.TabIndex = 223
        '
        'FrmMove
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(521, 461)
        Me.Controls.Add(Me.PnlSelect)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.pnlProductStore)
        Me.Controls.Add(Me.PnlSilsaMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmMove"
        Me.Text = "재고이동"
        Me.PnlSilsaMain.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.pnlProductStore.ResumeLayout(False)
        Me.Panel57.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.PnlSelect.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
