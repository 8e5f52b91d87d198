<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConSilsa
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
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
    Friend WithEvents PicHelp As System.Windows.Forms.PictureBox
    Friend WithEvents BtnSilsaMinus As System.Windows.Forms.Button
    Friend WithEvents BtnSilsaPlus As System.Windows.Forms.Button
    Friend WithEvents TxtBoxQnt As System.Windows.Forms.TextBox
    Friend WithEvents BtnSel As System.Windows.Forms.Button
    Friend WithEvents BtnTxtClear4 As System.Windows.Forms.Button
    Friend WithEvents BtnCustom As System.Windows.Forms.Button
    Friend WithEvents CmbCusSel As System.Windows.Forms.ComboBox
    Friend WithEvents txtCcode As System.Windows.Forms.TextBox
    Friend WithEvents txtCName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnChoSel01 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConSilsa))
        Me.PnlSilsaMain = New System.Windows.Forms.Panel
        Me.BtnTxtClear4 = New System.Windows.Forms.Button
        Me.BtnCustom = New System.Windows.Forms.Button
        Me.CmbCusSel = New System.Windows.Forms.ComboBox
        Me.txtCcode = New System.Windows.Forms.TextBox
        Me.txtCName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnChoSel01 = New System.Windows.Forms.Button
        Me.BtnSel = New System.Windows.Forms.Button
        Me.TxtBoxQnt = New System.Windows.Forms.TextBox
        Me.BtnSilsaMinus = New System.Windows.Forms.Button
        Me.BtnSilsaPlus = New System.Windows.Forms.Button
        Me.PicHelp = New System.Windows.Forms.PictureBox
        Me.ChkStoreAutSave = New System.Windows.Forms.CheckBox
        Me.BtnClose = New System.Windows.Forms.Button
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.DGStore = New System.Windows.Forms.DataGrid
        Me.btnStoreSave = New System.Windows.Forms.Button
        Me.txtStoreNum = New System.Windows.Forms.TextBox
        Me.txtStoreProCode = New System.Windows.Forms.TextBox
        Me.btnStoreProSel = New System.Windows.Forms.Button
        Me.txtStorePro = New System.Windows.Forms.TextBox
        Me.DTPstore = New System.Windows.Forms.DateTimePicker
        Me.BtnTxtClear3 = New System.Windows.Forms.Button
        Me.LabStoreAutSave = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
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
        Me.Panel30.SuspendLayout()
        Me.pnlProductStore.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.PnlSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlSilsaMain
        '
        Me.PnlSilsaMain.BackColor = System.Drawing.Color.FromArgb(255, 192, 255)
        Me.PnlSilsaMain.Controls.Add(Me.BtnTxtClear4)
        Me.PnlSilsaMain.Controls.Add(Me.BtnCustom)
        Me.PnlSilsaMain.Controls.Add(Me.CmbCusSel)
        Me.PnlSilsaMain.Controls.Add(Me.txtCcode)
        Me.PnlSilsaMain.Controls.Add(Me.txtCName)
        Me.PnlSilsaMain.Controls.Add(Me.Label4)
        Me.PnlSilsaMain.Controls.Add(Me.BtnChoSel01)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSel)
        Me.PnlSilsaMain.Controls.Add(Me.TxtBoxQnt)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSilsaMinus)
        Me.PnlSilsaMain.Controls.Add(Me.BtnSilsaPlus)
        Me.PnlSilsaMain.Controls.Add(Me.PicHelp)
        Me.PnlSilsaMain.Controls.Add(Me.ChkStoreAutSave)
        Me.PnlSilsaMain.Controls.Add(Me.BtnClose)
        Me.PnlSilsaMain.Controls.Add(Me.Panel30)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreSave)
        Me.PnlSilsaMain.Controls.Add(Me.txtStoreNum)
        Me.PnlSilsaMain.Controls.Add(Me.txtStoreProCode)
        Me.PnlSilsaMain.Controls.Add(Me.btnStoreProSel)
        Me.PnlSilsaMain.Controls.Add(Me.txtStorePro)
        Me.PnlSilsaMain.Controls.Add(Me.DTPstore)
        Me.PnlSilsaMain.Controls.Add(Me.BtnTxtClear3)
        Me.PnlSilsaMain.Controls.Add(Me.LabStoreAutSave)
        Me.PnlSilsaMain.Controls.Add(Me.Label7)
        Me.PnlSilsaMain.Controls.Add(Me.Label1)
        Me.PnlSilsaMain.Controls.Add(Me.Label2)
        Me.PnlSilsaMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlSilsaMain.Name = "PnlSilsaMain"
        Me.PnlSilsaMain.Size = New System.Drawing.Size(240, 276)
        '
        'BtnTxtClear4
        '
        Me.BtnTxtClear4.BackColor = System.Drawing.Color.FromArgb(192, 224, 255)
        Me.BtnTxtClear4.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear4.Location = New System.Drawing.Point(175, 4)
        Me.BtnTxtClear4.Name = "BtnTxtClear4"
        Me.BtnTxtClear4.Size = New System.Drawing.Size(13, 21)
        Me.BtnTxtClear4.TabIndex = 234
        Me.BtnTxtClear4.Text = "C"
        '
        'BtnCustom
        '
        Me.BtnCustom.BackColor = System.Drawing.Color.SkyBlue
        Me.BtnCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCustom.ForeColor = System.Drawing.Color.Black
        Me.BtnCustom.Location = New System.Drawing.Point(207, 4)
        Me.BtnCustom.Name = "BtnCustom"
        Me.BtnCustom.Size = New System.Drawing.Size(28, 21)
        Me.BtnCustom.TabIndex = 235
        Me.BtnCustom.Text = "..."
        '
        'CmbCusSel
        '
        Me.CmbCusSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.CmbCusSel.Location = New System.Drawing.Point(33, 5)
        Me.CmbCusSel.Name = "CmbCusSel"
        Me.CmbCusSel.Size = New System.Drawing.Size(55, 21)
        Me.CmbCusSel.TabIndex = 238
        '
        'txtCcode
        '
        Me.txtCcode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtCcode.Location = New System.Drawing.Point(143, 4)
        Me.txtCcode.Name = "txtCcode"
        Me.txtCcode.Size = New System.Drawing.Size(31, 21)
        Me.txtCcode.TabIndex = 233
        Me.txtCcode.Visible = False
        '
        'txtCName
        '
        Me.txtCName.BackColor = System.Drawing.Color.White
        Me.txtCName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtCName.ForeColor = System.Drawing.Color.Black
        Me.txtCName.Location = New System.Drawing.Point(88, 4)
        Me.txtCName.Name = "txtCName"
        Me.txtCName.Size = New System.Drawing.Size(86, 21)
        Me.txtCName.TabIndex = 237
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(5, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 16)
        Me.Label4.Text = "상호"
        '
        'BtnChoSel01
        '
        Me.BtnChoSel01.BackColor = System.Drawing.Color.FromArgb(192, 192, 0)
        Me.BtnChoSel01.ForeColor = System.Drawing.Color.Red
        Me.BtnChoSel01.Location = New System.Drawing.Point(189, 4)
        Me.BtnChoSel01.Name = "BtnChoSel01"
        Me.BtnChoSel01.Size = New System.Drawing.Size(17, 21)
        Me.BtnChoSel01.TabIndex = 236
        Me.BtnChoSel01.Text = "ㄱ"
        '
        'BtnSel
        '
        Me.BtnSel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSel.ForeColor = System.Drawing.Color.Black
        Me.BtnSel.Location = New System.Drawing.Point(125, 245)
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
        Me.TxtBoxQnt.Location = New System.Drawing.Point(33, 76)
        Me.TxtBoxQnt.Multiline = True
        Me.TxtBoxQnt.Name = "TxtBoxQnt"
        Me.TxtBoxQnt.Size = New System.Drawing.Size(36, 21)
        Me.TxtBoxQnt.TabIndex = 141
        Me.TxtBoxQnt.Text = "0"
        Me.TxtBoxQnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBoxQnt.Visible = False
        '
        'BtnSilsaMinus
        '
        Me.BtnSilsaMinus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnSilsaMinus.Location = New System.Drawing.Point(107, 86)
        Me.BtnSilsaMinus.Name = "BtnSilsaMinus"
        Me.BtnSilsaMinus.Size = New System.Drawing.Size(15, 11)
        Me.BtnSilsaMinus.TabIndex = 132
        Me.BtnSilsaMinus.Text = "-"
        '
        'BtnSilsaPlus
        '
        Me.BtnSilsaPlus.BackColor = System.Drawing.Color.LightSalmon
        Me.BtnSilsaPlus.Location = New System.Drawing.Point(107, 76)
        Me.BtnSilsaPlus.Name = "BtnSilsaPlus"
        Me.BtnSilsaPlus.Size = New System.Drawing.Size(15, 11)
        Me.BtnSilsaPlus.TabIndex = 131
        Me.BtnSilsaPlus.Text = "+"
        '
        'PicHelp
        '
        Me.PicHelp.Image = CType(resources.GetObject("PicHelp.Image"), System.Drawing.Image)
        Me.PicHelp.Location = New System.Drawing.Point(6, 245)
        Me.PicHelp.Name = "PicHelp"
        Me.PicHelp.Size = New System.Drawing.Size(27, 24)
        Me.PicHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ChkStoreAutSave
        '
        Me.ChkStoreAutSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ChkStoreAutSave.Location = New System.Drawing.Point(133, 76)
        Me.ChkStoreAutSave.Name = "ChkStoreAutSave"
        Me.ChkStoreAutSave.Size = New System.Drawing.Size(20, 21)
        Me.ChkStoreAutSave.TabIndex = 87
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(181, 245)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(54, 21)
        Me.BtnClose.TabIndex = 101
        Me.BtnClose.Text = "닫기"
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.FromArgb(0, 128, 255)
        Me.Panel30.Controls.Add(Me.DGStore)
        Me.Panel30.Location = New System.Drawing.Point(4, 98)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(232, 141)
        '
        'DGStore
        '
        Me.DGStore.BackgroundColor = System.Drawing.Color.White
        Me.DGStore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGStore.Location = New System.Drawing.Point(2, 1)
        Me.DGStore.Name = "DGStore"
        Me.DGStore.SelectionForeColor = System.Drawing.Color.Black
        Me.DGStore.Size = New System.Drawing.Size(228, 137)
        Me.DGStore.TabIndex = 72
        '
        'btnStoreSave
        '
        Me.btnStoreSave.BackColor = System.Drawing.Color.SkyBlue
        Me.btnStoreSave.ForeColor = System.Drawing.Color.Black
        Me.btnStoreSave.Location = New System.Drawing.Point(197, 76)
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
        Me.txtStoreNum.Location = New System.Drawing.Point(70, 76)
        Me.txtStoreNum.Multiline = True
        Me.txtStoreNum.Name = "txtStoreNum"
        Me.txtStoreNum.Size = New System.Drawing.Size(36, 21)
        Me.txtStoreNum.TabIndex = 83
        Me.txtStoreNum.Text = "1"
        Me.txtStoreNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStoreProCode
        '
        Me.txtStoreProCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtStoreProCode.Location = New System.Drawing.Point(158, 53)
        Me.txtStoreProCode.Name = "txtStoreProCode"
        Me.txtStoreProCode.Size = New System.Drawing.Size(20, 21)
        Me.txtStoreProCode.TabIndex = 82
        Me.txtStoreProCode.Visible = False
        '
        'btnStoreProSel
        '
        Me.btnStoreProSel.BackColor = System.Drawing.Color.SkyBlue
        Me.btnStoreProSel.ForeColor = System.Drawing.Color.Black
        Me.btnStoreProSel.Location = New System.Drawing.Point(197, 53)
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
        Me.txtStorePro.Location = New System.Drawing.Point(33, 53)
        Me.txtStorePro.Name = "txtStorePro"
        Me.txtStorePro.Size = New System.Drawing.Size(145, 21)
        Me.txtStorePro.TabIndex = 80
        '
        'DTPstore
        '
        Me.DTPstore.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTPstore.Location = New System.Drawing.Point(33, 30)
        Me.DTPstore.Name = "DTPstore"
        Me.DTPstore.Size = New System.Drawing.Size(203, 22)
        Me.DTPstore.TabIndex = 79
        '
        'BtnTxtClear3
        '
        Me.BtnTxtClear3.BackColor = System.Drawing.Color.FromArgb(192, 224, 255)
        Me.BtnTxtClear3.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear3.Location = New System.Drawing.Point(180, 53)
        Me.BtnTxtClear3.Name = "BtnTxtClear3"
        Me.BtnTxtClear3.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear3.TabIndex = 93
        Me.BtnTxtClear3.Text = "C"
        '
        'LabStoreAutSave
        '
        Me.LabStoreAutSave.ForeColor = System.Drawing.Color.Black
        Me.LabStoreAutSave.Location = New System.Drawing.Point(156, 79)
        Me.LabStoreAutSave.Name = "LabStoreAutSave"
        Me.LabStoreAutSave.Size = New System.Drawing.Size(32, 16)
        Me.LabStoreAutSave.Text = "자동"
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(5, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 16)
        Me.Label7.Text = "상품"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 16)
        Me.Label1.Text = "일자"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(5, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 16)
        Me.Label2.Text = "상품"
        '
        'pnlProductStore
        '
        Me.pnlProductStore.BackColor = System.Drawing.Color.White
        Me.pnlProductStore.Controls.Add(Me.Panel57)
        Me.pnlProductStore.Controls.Add(Me.Label37)
        Me.pnlProductStore.Controls.Add(Me.btnPcloseStore)
        Me.pnlProductStore.Location = New System.Drawing.Point(261, 0)
        Me.pnlProductStore.Name = "pnlProductStore"
        Me.pnlProductStore.Size = New System.Drawing.Size(240, 276)
        Me.pnlProductStore.Visible = False
        '
        'Panel57
        '
        Me.Panel57.BackColor = System.Drawing.Color.FromArgb(0, 128, 255)
        Me.Panel57.Controls.Add(Me.DGProductStore)
        Me.Panel57.Location = New System.Drawing.Point(4, 4)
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
        Me.Label37.Location = New System.Drawing.Point(8, 250)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(168, 18)
        Me.Label37.Text = "※상품을 선택하세요(클릭)"
        '
        'btnPcloseStore
        '
        Me.btnPcloseStore.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPcloseStore.ForeColor = System.Drawing.Color.Black
        Me.btnPcloseStore.Location = New System.Drawing.Point(181, 248)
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
        'FrmConSilsa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(510, 443)
        Me.Controls.Add(Me.PnlSave)
        Me.Controls.Add(Me.pnlProductStore)
        Me.Controls.Add(Me.PnlSilsaMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConSilsa"
        Me.Text = "위탁재고실사"
        Me.PnlSilsaMain.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.pnlProductStore.ResumeLayout(False)
        Me.Panel57.ResumeLayout(False)
        Me.PnlSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
