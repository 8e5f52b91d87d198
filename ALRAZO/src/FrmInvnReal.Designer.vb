<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
 Partial Class FrmInvnReal
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInvnReal))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.CmbBunruGubun = New System.Windows.Forms.ComboBox
        Me.CmbQntGubun = New System.Windows.Forms.ComboBox
        Me.BtnPrt = New System.Windows.Forms.Button
        Me.CmbSelectCount = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbOffice = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtnTxtClear6 = New System.Windows.Forms.Button
        Me.btnMoveProSel = New System.Windows.Forms.Button
        Me.TxtFind = New System.Windows.Forms.TextBox
        Me.CmbGubun = New System.Windows.Forms.ComboBox
        Me.CmbBunru = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmbStore = New System.Windows.Forms.ComboBox
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.DGMain = New System.Windows.Forms.DataGrid
        Me.BtnClose = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.PnlSelect = New System.Windows.Forms.Panel
        Me.PicSelect = New System.Windows.Forms.PictureBox
        Me.PnlMain.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel37.SuspendLayout()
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
        Me.MenuItem1.Text = "재고현황"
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
        Me.PnlMain.Controls.Add(Me.CmbBunruGubun)
        Me.PnlMain.Controls.Add(Me.CmbQntGubun)
        Me.PnlMain.Controls.Add(Me.BtnPrt)
        Me.PnlMain.Controls.Add(Me.CmbSelectCount)
        Me.PnlMain.Controls.Add(Me.Panel3)
        Me.PnlMain.Controls.Add(Me.CmbOffice)
        Me.PnlMain.Controls.Add(Me.Label2)
        Me.PnlMain.Controls.Add(Me.BtnTxtClear6)
        Me.PnlMain.Controls.Add(Me.btnMoveProSel)
        Me.PnlMain.Controls.Add(Me.TxtFind)
        Me.PnlMain.Controls.Add(Me.CmbGubun)
        Me.PnlMain.Controls.Add(Me.CmbBunru)
        Me.PnlMain.Controls.Add(Me.Panel1)
        Me.PnlMain.Controls.Add(Me.CmbStore)
        Me.PnlMain.Controls.Add(Me.Panel33)
        Me.PnlMain.Controls.Add(Me.Panel37)
        Me.PnlMain.Controls.Add(Me.BtnClose)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 311)
        '
        'CmbBunruGubun
        '
        Me.CmbBunruGubun.Location = New System.Drawing.Point(39, 73)
        Me.CmbBunruGubun.Name = "CmbBunruGubun"
        Me.CmbBunruGubun.Size = New System.Drawing.Size(64, 23)
        Me.CmbBunruGubun.TabIndex = 171
        '
        'CmbQntGubun
        '
        Me.CmbQntGubun.Location = New System.Drawing.Point(138, 96)
        Me.CmbQntGubun.Name = "CmbQntGubun"
        Me.CmbQntGubun.Size = New System.Drawing.Size(99, 23)
        Me.CmbQntGubun.TabIndex = 165
        '
        'BtnPrt
        '
        Me.BtnPrt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnPrt.ForeColor = System.Drawing.Color.Black
        Me.BtnPrt.Location = New System.Drawing.Point(82, 28)
        Me.BtnPrt.Name = "BtnPrt"
        Me.BtnPrt.Size = New System.Drawing.Size(75, 21)
        Me.BtnPrt.TabIndex = 158
        Me.BtnPrt.Text = "인쇄"
        '
        'CmbSelectCount
        '
        Me.CmbSelectCount.Location = New System.Drawing.Point(39, 96)
        Me.CmbSelectCount.Name = "CmbSelectCount"
        Me.CmbSelectCount.Size = New System.Drawing.Size(98, 23)
        Me.CmbSelectCount.TabIndex = 151
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Location = New System.Drawing.Point(4, 96)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(33, 21)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(31, 19)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 14)
        Me.Label3.Text = "제한"
        '
        'CmbOffice
        '
        Me.CmbOffice.Location = New System.Drawing.Point(39, 50)
        Me.CmbOffice.Name = "CmbOffice"
        Me.CmbOffice.Size = New System.Drawing.Size(98, 23)
        Me.CmbOffice.TabIndex = 148
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(0, 128, 255)
        Me.Label2.Location = New System.Drawing.Point(4, 274)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(230, 16)
        Me.Label2.Text = "※ 최대 100건씩 조회 가능합니다."
        '
        'BtnTxtClear6
        '
        Me.BtnTxtClear6.BackColor = System.Drawing.Color.FromArgb(192, 224, 255)
        Me.BtnTxtClear6.ForeColor = System.Drawing.Color.Red
        Me.BtnTxtClear6.Location = New System.Drawing.Point(221, 119)
        Me.BtnTxtClear6.Name = "BtnTxtClear6"
        Me.BtnTxtClear6.Size = New System.Drawing.Size(15, 21)
        Me.BtnTxtClear6.TabIndex = 143
        Me.BtnTxtClear6.Text = "C"
        '
        'btnMoveProSel
        '
        Me.btnMoveProSel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMoveProSel.ForeColor = System.Drawing.Color.Black
        Me.btnMoveProSel.Location = New System.Drawing.Point(3, 28)
        Me.btnMoveProSel.Name = "btnMoveProSel"
        Me.btnMoveProSel.Size = New System.Drawing.Size(77, 21)
        Me.btnMoveProSel.TabIndex = 137
        Me.btnMoveProSel.Text = "조회"
        '
        'TxtFind
        '
        Me.TxtFind.BackColor = System.Drawing.Color.White
        Me.TxtFind.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtFind.ForeColor = System.Drawing.Color.Black
        Me.TxtFind.Location = New System.Drawing.Point(67, 119)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(152, 21)
        Me.TxtFind.TabIndex = 136
        '
        'CmbGubun
        '
        Me.CmbGubun.Location = New System.Drawing.Point(4, 119)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(62, 23)
        Me.CmbGubun.TabIndex = 101
        '
        'CmbBunru
        '
        Me.CmbBunru.Location = New System.Drawing.Point(103, 73)
        Me.CmbBunru.Name = "CmbBunru"
        Me.CmbBunru.Size = New System.Drawing.Size(134, 23)
        Me.CmbBunru.TabIndex = 98
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 73)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(33, 21)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(31, 19)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 14)
        Me.Label1.Text = "분류"
        '
        'CmbStore
        '
        Me.CmbStore.Location = New System.Drawing.Point(138, 50)
        Me.CmbStore.Name = "CmbStore"
        Me.CmbStore.Size = New System.Drawing.Size(99, 23)
        Me.CmbStore.TabIndex = 95
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.Black
        Me.Panel33.Controls.Add(Me.Panel34)
        Me.Panel33.Location = New System.Drawing.Point(4, 50)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(33, 21)
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Panel34.Controls.Add(Me.Label16)
        Me.Panel34.Location = New System.Drawing.Point(1, 1)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(31, 19)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(2, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(28, 14)
        Me.Label16.Text = "구분"
        '
        'Panel37
        '
        Me.Panel37.AutoScroll = True
        Me.Panel37.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.Panel37.Controls.Add(Me.DGMain)
        Me.Panel37.Location = New System.Drawing.Point(4, 142)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(232, 128)
        '
        'DGMain
        '
        Me.DGMain.BackgroundColor = System.Drawing.Color.White
        Me.DGMain.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGMain.Location = New System.Drawing.Point(2, 2)
        Me.DGMain.Name = "DGMain"
        Me.DGMain.SelectionForeColor = System.Drawing.Color.Black
        Me.DGMain.Size = New System.Drawing.Size(228, 124)
        Me.DGMain.TabIndex = 73
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(159, 28)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(78, 21)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "닫기"
        '
        'PnlSelect
        '
        Me.PnlSelect.BackColor = System.Drawing.Color.White
        Me.PnlSelect.Controls.Add(Me.PicSelect)
        Me.PnlSelect.Location = New System.Drawing.Point(51, 356)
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
        'FrmInvnReal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(290, 434)
        Me.Controls.Add(Me.PnlSelect)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmInvnReal"
        Me.Text = "재고현황"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.PnlSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents BtnTxtClear6 As System.Windows.Forms.Button
    Friend WithEvents btnMoveProSel As System.Windows.Forms.Button
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents CmbBunru As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbStore As System.Windows.Forms.ComboBox
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents DGMain As System.Windows.Forms.DataGrid
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PnlSelect As System.Windows.Forms.Panel
    Friend WithEvents PicSelect As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbOffice As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSelectCount As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnPrt As System.Windows.Forms.Button
    Friend WithEvents CmbQntGubun As System.Windows.Forms.ComboBox
    Friend WithEvents CmbBunruGubun As System.Windows.Forms.ComboBox
End Class
