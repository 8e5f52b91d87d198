<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConTrade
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
        Me.PnlMain = New System.Windows.Forms.Panel()
        Me.CmbGubun = New System.Windows.Forms.ComboBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.DTdate1 = New System.Windows.Forms.DateTimePicker()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.DTdate2 = New System.Windows.Forms.DateTimePicker()
        Me.DGConTrade = New System.Windows.Forms.DataGrid()
        Me.PnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "닫기"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.CmbGubun)
        Me.PnlMain.Controls.Add(Me.btnSearch)
        Me.PnlMain.Controls.Add(Me.DTdate1)
        Me.PnlMain.Controls.Add(Me.Label86)
        Me.PnlMain.Controls.Add(Me.DTdate2)
        Me.PnlMain.Controls.Add(Me.DGConTrade)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'CmbGubun
        '
        Me.CmbGubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGubun.Location = New System.Drawing.Point(4, 4)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(110, 23)
        Me.CmbGubun.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.Location = New System.Drawing.Point(182, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(54, 22)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "조회"
        '
        'DTdate1
        '
        Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTdate1.Location = New System.Drawing.Point(4, 30)
        Me.DTdate1.Name = "DTdate1"
        Me.DTdate1.Size = New System.Drawing.Size(100, 22)
        Me.DTdate1.TabIndex = 1
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label86.Location = New System.Drawing.Point(110, 31)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(19, 19)
        Me.Label86.Text = "~"
        '
        'DTdate2
        '
        Me.DTdate2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTdate2.Location = New System.Drawing.Point(136, 30)
        Me.DTdate2.Name = "DTdate2"
        Me.DTdate2.Size = New System.Drawing.Size(100, 22)
        Me.DTdate2.TabIndex = 2
        '
        'DGConTrade
        '
        Me.DGConTrade.BackgroundColor = System.Drawing.Color.White
        Me.DGConTrade.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGConTrade.Location = New System.Drawing.Point(4, 56)
        Me.DGConTrade.Name = "DGConTrade"
        Me.DGConTrade.Size = New System.Drawing.Size(232, 236)
        Me.DGConTrade.TabIndex = 4
        '
        'FrmConTrade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 296)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmConTrade"
        Me.Text = "위탁처리내역"
        Me.PnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents DTdate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents DTdate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DGConTrade As System.Windows.Forms.DataGrid
End Class
