<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInfo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.PnlMain = New System.Windows.Forms.Panel()
        Me.CmbGubun = New System.Windows.Forms.ComboBox()
        Me.TxtFind = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.DGInfo = New System.Windows.Forms.DataGrid()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.PnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem4)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem5)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.Text = "기초관리"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "등록관리"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "처리내역"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "키보드"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "닫기"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.CmbGubun)
        Me.PnlMain.Controls.Add(Me.TxtFind)
        Me.PnlMain.Controls.Add(Me.btnSearch)
        Me.PnlMain.Controls.Add(Me.DGInfo)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'CmbGubun
        '
        Me.CmbGubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGubun.Location = New System.Drawing.Point(4, 4)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(66, 23)
        Me.CmbGubun.TabIndex = 0
        '
        'TxtFind
        '
        Me.TxtFind.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtFind.Location = New System.Drawing.Point(74, 4)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(104, 22)
        Me.TxtFind.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.SkyBlue
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.Location = New System.Drawing.Point(182, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(54, 22)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "검색"
        '
        'DGInfo
        '
        Me.DGInfo.BackgroundColor = System.Drawing.Color.White
        Me.DGInfo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGInfo.Location = New System.Drawing.Point(4, 30)
        Me.DGInfo.Name = "DGInfo"
        Me.DGInfo.Size = New System.Drawing.Size(232, 262)
        Me.DGInfo.TabIndex = 3
        '
        'FrmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 296)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmInfo"
        Me.Text = "기초관리"
        Me.PnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents DGInfo As System.Windows.Forms.DataGrid
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
