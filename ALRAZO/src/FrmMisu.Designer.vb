<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMisu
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.BtnSearch = New System.Windows.Forms.Button
        Me.Panel80 = New System.Windows.Forms.Panel
        Me.DGMisu = New System.Windows.Forms.DataGrid
        Me.BtnClose = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.PnlMain.SuspendLayout()
        Me.Panel80.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.Label1)
        Me.PnlMain.Controls.Add(Me.TxtName)
        Me.PnlMain.Controls.Add(Me.BtnSearch)
        Me.PnlMain.Controls.Add(Me.Panel80)
        Me.PnlMain.Controls.Add(Me.BtnClose)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 298)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 18)
        Me.Label1.Text = "거래처"
        '
        'TxtName
        '
        Me.TxtName.Location = New System.Drawing.Point(52, 5)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(126, 23)
        Me.TxtName.TabIndex = 0
        '
        'BtnSearch
        '
        Me.BtnSearch.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSearch.Location = New System.Drawing.Point(181, 5)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(54, 23)
        Me.BtnSearch.TabIndex = 1
        Me.BtnSearch.Text = "검색"
        '
        'Panel80
        '
        Me.Panel80.BackColor = System.Drawing.Color.Teal
        Me.Panel80.Controls.Add(Me.DGMisu)
        Me.Panel80.Location = New System.Drawing.Point(4, 33)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(232, 230)
        '
        'DGMisu
        '
        Me.DGMisu.BackgroundColor = System.Drawing.Color.White
        Me.DGMisu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGMisu.Location = New System.Drawing.Point(2, 2)
        Me.DGMisu.Name = "DGMisu"
        Me.DGMisu.RowHeadersVisible = False
        Me.DGMisu.Size = New System.Drawing.Size(228, 226)
        Me.DGMisu.TabIndex = 2
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.Location = New System.Drawing.Point(181, 269)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(54, 21)
        Me.BtnClose.TabIndex = 3
        Me.BtnClose.Text = "닫기"
        '
        'FrmMisu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmMisu"
        Me.Text = "미수현황"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel80.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents BtnSearch As System.Windows.Forms.Button
    Friend WithEvents Panel80 As System.Windows.Forms.Panel
    Friend WithEvents DGMisu As System.Windows.Forms.DataGrid
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
