<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSilsa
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
    '이 프로시저는 Windows Form 디자이너를 사용하여 수정할 수 있습니다.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSilsa))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PnlSilsaMain = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnSel = New System.Windows.Forms.Button
        Me.TxtBoxQnt = New System.Windows.Forms.TextBox
        Me.BtnSilsaMinus = New System.Windows.Forms.Button
        Me.BtnSilsaPlus = New System.Windows.Forms.Button
        Me.PicHelp = New System.Windows.Forms.PictureBox
        Me.ChkStoreAutSave = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.BtnClose = New System.Windows.Forms.Button
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.DGStore = New System.Windows.Forms.DataGrid
        Me.btnStoreSave = New System.Windows.Forms.Button
        Me.txtStoreNum = New System.Windows.Forms.TextBox
        Me.txtStoreProCode = New System.Windows.Forms.TextBox
        Me.btnStoreProSel = New System.Windows.Forms.Button
        Me.txtStorePro = New System.Windows.Forms.TextBox
        Me.DTPstore = New System.Windows.Forms.DateTimePicker
        Me.CmbStore = New System.Windows.Forms.ComboBox
        Me.BtnTxtClear3 = New System.Windows.Forms.Button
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
        Me.PnlSilsaMain.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.pnlProductStore.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.PnlSave.SuspendLayout()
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
        Me.MenuItem1.Text = "재고실사"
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
        Me.PnlSilsaMain.Controls.Add(Me.Label4)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSel)
        Me.PnlSilsaMain.Controls.Add(Me.TxtBoxQnt)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSilsaMinus)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSilsaPlus)
        Me.PnlSilsaMain.Controls.Add(Me.PicHelp)
        Me.PnlSilsaMain.Controls.Add(Me.ChkStoreAutSave)
        Me.PnlSilsaMain.Controls.Add(Me.Panel5)
        Me.PnlSilsaMain.Controls.Add(Me.Panel3)
        Me.PnlSilsaMain.Controls.Add(Me.Panel1)
        Me.PnlSilsaMain.Controls.Add(Me.Panel21)
        Me.PnlSilsaMain.Controls.Add(Me.BtnClose)
        Me.PnlSilsaMain.Controls.Add(Me.Panel30)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreSave)
        Me.PnlSilsaMain.Controls.Add(Me.txtStoreNum)
        Me.PnlSilsaMain.Controls.Add(Me.txtStoreProCode)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreProSel)
        Me.PnlSilsaMain.Controls.Add(Me.txtStorePro)
        Me.PnlSilsaMain.Controls.Add(Me.DTPstore)
        Me.PnlSilsaMain.Controls.Add(Me.CmbStore)
        Me.PnlSilsaMain.Controls.Add(Me.BtnTxtClear3)
        Me.PnlSilsaMain.Controls.Add(Me.LabStoreAutSave)
        Me.PnlSilsaMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlSilsaMain.Name = "PnlSilsaMain"
        Me.PnlSilsaMain.Size = New System.Drawing.Size(240, 327)
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(37, 275)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 18)
        '
        'BtnSel
        '
        Me.BtnSel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSel.ForeColor = System.Drawing.Color.Black
        Me.BtnSel.Location = New System.Drawing.Point(125, 272)
        Me.BtnSel.Name = "BtnSel"
        Me.BtnSel.Size = New System.Drawing.Size(54, 21)
        Me.BtnSel.TabIndex = 149
        Me.BtnSel.Text = "조회"
        '
        'TxtBoxQnt
        '
        Me.TxtBoxQnt.BackColor = System.Drawing.Color.White
        Me.TxtBoxQnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtBoxQnt.ForeColor = System.Drawing.Color.Black
        Me.TxtBoxQnt.Location = New System.Drawing.Point(58, 97)
        Me.TxtBoxQnt.Multiline = True
        Me.TxtBoxQnt.Name = "TxtBoxQnt"
        Me.TxtBoxQnt.Size = New System.Drawing.Size(36, 21)
        Me.TxtBoxQnt.TabIndex = 141
        Me.TxtBoxQnt.Text = "0"
        Me.TxtBoxQnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BtnSilsaMinus
        '
        Me.BtnSilsaMinus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnSilsaMinus.Location = New System.Drawing.Point(132, 107)
        Me.BtnSilsaMinus.Name = "BtnSilsaMinus"
        Me.BtnSilsaMinus.Size = New System.Drawing.Size(15, 11)
        Me.BtnSilsaMinus.TabIndex = 132
        Me.BtnSilsaMinus.Text = "-"
        '
        'BtnSilsaPlus
        '
        Me.BtnSilsaPlus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnSilsaPlus.Location = New System.Drawing.Point(132, 97)
        Me.BtnSilsaPlus.Name = "BtnSilsaPlus"
        Me.BtnSilsaPlus.Size = New System.Drawing.Size(15, 11)
        Me.BtnSilsaPlus.TabIndex = 131
        Me.BtnSilsaPlus.Text = "+"
        '
        'PicHelp
        '
        Me.PicHelp.Image = CType(resources.GetObject("PicHelp.Image"), System.Drawing.Image)
        Me.PicHelp.Location = New System.Drawing.Point(4, 272)
        Me.PicHelp.Name = "PicHelp"
        Me.PicHelp.Size = New System.Drawing.Size(27, 24)
        Me.PicHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ChkStoreAutSave
        '
        Me.ChkStoreAutSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ChkStoreAutSave.Location = New System.Drawing.Point(149, 97)
        Me.ChkStoreAutSave.Name = "ChkStoreAutSave"
        Me.ChkStoreAutSave.Size = New System.Drawing.Size(20, 21)
        Me.ChkStoreAutSave.TabIndex = 87
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Location = New System.Drawing.Point(4, 97)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(52, 21)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(50, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(11, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 14)
        Me.Label3.Text = "수량"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(4, 74)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(52, 21)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Location = New System.Drawing.Point(1, 1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(50, 19)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(11, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 14)
        Me.Label2.Text = "상품"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(52, 21)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(50, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(11, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 14)
        Me.Label1.Text = "일자"
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.Black
        Me.Panel21.Controls.Add(Me.Panel22)
        Me.Panel21.Location = New System.Drawing.Point(4, 28)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(52, 21)
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel22.Controls.Add(Me.Label12)
        Me.Panel22.Location = New System.Drawing.Point(1, 1)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(50, 19)
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(11, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 14)
        Me.Label12.Text = "창고"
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
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel30.Controls.Add(Me.DGStore)
        Me.Panel30.Location = New System.Drawing.Point(4, 123)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(232, 147)
        '
        'DGStore
        '
        Me.DGStore.BackgroundColor = System.Drawing.Color.White
        Me.DGStore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGStore.Location = New System.Drawing.Point(2, 4)
        Me.DGStore.Name = "DGStore"
        Me.DGStore.SelectionForeColor = System.Drawing.Color.Black
        Me.DGStore.Size = New System.Drawing.Size(228, 140)
        Me.DGStore.TabIndex = 72
        '
        'btnStoreSave
        '
        Me.btnStoreSave.BackColor = System.Drawing.Color.SkyBlue
        Me.btnStoreSave.ForeColor = System.Drawing.Color.Black
        Me.btnStoreSave.Location = New System.Drawing.Point(197, 97)
        Me.btnStoreSave.Name = "btnStoreSave"
        Me.btnStoreSave.Size = New System.Drawing.Size(39, 21)
        Me.btnStoreSave.TabIndex = 86
        Me.btnStoreSave.Text = "저장"
        '
        'txtStoreNum
        '
        Me.txtStoreNum.BackColor = System.Drawing.Color.White
        Me.txtStoreNum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtStoreNum.ForeColor = System.Drawing.Color.Black
        Me.txtStoreNum.Location = New System.Drawing.Point(95, 97)
        Me.txtStoreNum.Multiline = True
        Me.txtStoreNum.Name = "txtStoreNum"
        Me.txtStoreNum.Size = New System.Drawing.Size(36, 21)
        Me.txtStoreNum.TabIndex = 83
        Me.txtStoreNum.Text = "1"
        Me.txtStoreNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStoreProCode
        '
        Me.txtStoreProCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtStoreProCode.Location = New System.Drawing.Point(158, 74)
        Me.txtStoreProCode.Name = "txtStoreProCode"
        Me.txtStoreProCode.Size = New System.Drawing.Size(20, 21)
        Me.txtStoreProCode.TabIndex = 82
        Me.txtStoreProCode.Visible = False
        '
        'btnStoreProSel
        '
        Me.btnStoreProSel.BackColor = System.Drawing.Color.SkyBlue
        Me.btnStoreProSel.ForeColor = System.Drawing.Color.Black
        Me.btnStoreProSel.Location = New System.Drawing.Point(197, 74)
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
        Me.txtStorePro.Location = New System.Drawing.Point(58, 74)
        Me.txtStorePro.Name = "txtStorePro"
        Me.txtStorePro.Size = New System.Drawing.Size(120, 21)
        Me.txtStorePro.TabIndex = 80
        '
        'DTPstore
        '
        Me.DTPstore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTPstore.Location = New System.Drawing.Point(58, 51)
        Me.DTPstore.Name = "DTPstore"
        Me.DTPstore.Size = New System.Drawing.Size(178, 22)
        Me.DTPstore.TabIndex = 79
        '
        'CmbStore
        '
        Me.CmbStore.Location = New System.Drawing.Point(58, 28)
        Me.CmbStore.Name = "CmbStore"
        Me.CmbStore.Size = New System.Drawing.Size(178, 23)
        Me.CmbStore.TabIndex = 78
        '
        'BtnTxtClear3
        '
        Me.BtnTxtClear3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnTxtClear3.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear3.Location = New System.Drawing.Point(180, 74)
        Me.BtnTxtClear3.Name = "BtnTxtClear3"
        Me.BtnTxtClear3.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear3.TabIndex = 93
        Me.BtnTxtClear3.Text = "C"
        '
        'LabStoreAutSave
        '
        Me.LabStoreAutSave.ForeColor = System.Drawing.Color.Black
        Me.LabStoreAutSave.Location = New System.Drawing.Point(166, 100)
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
        Me.pnlProductStore.Location = New System.Drawing.Point(261, 0)
        Me.pnlProductStore.Name = "pnlProductStore"
        Me.pnlProductStore.Size = New System.Drawing.Size(240, 327)
        Me.pnlProductStore.Visible = False
        '
        'Panel57
        '
        Me.Panel57.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.Label37.Text = "※상품을 선택하세요(클릭)"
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
        Me.PnlSave.Location = New System.Drawing.Point(28, 359)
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
        'FrmSilsa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(510, 443)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.pnlProductStore)
        Me.Controls.Add(Me.PnlSilsaMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmSilsa"
        Me.Text = "재고실사"
        Me.PnlSilsaMain.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.pnlProductStore.ResumeLayout(False)
        Me.Panel57.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlSilsaMain As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents DGStore As System.Windows.Forms.DataGrid
    Friend WithEvents LabStoreAutSave As System.Windows.Forms.Label
    Friend WithEvents ChkStoreAutSave As System.Windows.Forms.CheckBox
    Friend WithEvents btnStoreSave As System.Windows.Forms.Button
    Friend WithEvents txtStoreNum As System.Windows.Forms.TextBox
    Friend WithEvents txtStoreProCode As System.Windows.Forms.TextBox
    Friend WithEvents btnStoreProSel As System.Windows.Forms.Button
    Friend WithEvents txtStorePro As System.Windows.Forms.TextBox
    Friend WithEvents DTPstore As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbStore As System.Windows.Forms.ComboBox
    Friend WithEvents BtnTxtClear3 As System.Windows.Forms.Button
    Friend WithEvents pnlProductStore As System.Windows.Forms.Panel
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents DGProductStore As System.Windows.Forms.DataGrid
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnPcloseStore As System.Windows.Forms.Button
    Friend WithEvents PnlSave As System.Windows.Forms.Panel
    Friend WithEvents PicSave As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PicHelp As System.Windows.Forms.PictureBox
    Friend WithEvents BtnSilsaMinus As System.Windows.Forms.Button
    Friend WithEvents BtnSilsaPlus As System.Windows.Forms.Button
    Friend WithEvents TxtBoxQnt As System.Windows.Forms.TextBox
    Friend WithEvents BtnSel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label


End Class
