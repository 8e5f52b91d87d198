<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoadPlace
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

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    'Windows Form 디자이너를 사용하여 수정할 수 있습니다.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PnlSilsaMain = New System.Windows.Forms.Panel
        Me.txtLoadPlace = New System.Windows.Forms.TextBox
        Me.BtnRef = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.DGLoadPlace = New System.Windows.Forms.DataGrid
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.PnlSilsaMain.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlSilsaMain
        '
        Me.PnlSilsaMain.BackColor = System.Drawing.Color.White
        Me.PnlSilsaMain.Controls.Add(Me.txtLoadPlace)
        Me.PnlSilsaMain.Controls.Add(Me.BtnRef)
        Me.PnlSilsaMain.Controls.Add(Me.BtnClose)
        Me.PnlSilsaMain.Controls.Add(Me.Panel30)
        Me.PnlSilsaMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlSilsaMain.Name = "PnlSilsaMain"
        Me.PnlSilsaMain.Size = New System.Drawing.Size(240, 291)
        '
        'txtLoadPlace
        '
        Me.txtLoadPlace.BackColor = System.Drawing.Color.White
        Me.txtLoadPlace.ForeColor = System.Drawing.Color.Black
        Me.txtLoadPlace.Location = New System.Drawing.Point(6, 243)
        Me.txtLoadPlace.Name = "txtLoadPlace"
        Me.txtLoadPlace.Size = New System.Drawing.Size(123, 23)
        Me.txtLoadPlace.TabIndex = 119
        '
        'BtnRef
        '
        Me.BtnRef.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnRef.ForeColor = System.Drawing.Color.Black
        Me.BtnRef.Location = New System.Drawing.Point(135, 245)
        Me.BtnRef.Name = "BtnRef"
        Me.BtnRef.Size = New System.Drawing.Size(47, 21)
        Me.BtnRef.TabIndex = 115
        Me.BtnRef.Text = "조회"
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(188, 245)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(47, 21)
        Me.BtnClose.TabIndex = 101
        Me.BtnClose.Text = "닫기"
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.Green
        Me.Panel30.Controls.Add(Me.DGLoadPlace)
        Me.Panel30.Location = New System.Drawing.Point(4, 29)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(232, 210)
        '
        'DGLoadPlace
        '
        Me.DGLoadPlace.BackgroundColor = System.Drawing.Color.White
        Me.DGLoadPlace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGLoadPlace.Location = New System.Drawing.Point(2, 3)
        Me.DGLoadPlace.Name = "DGLoadPlace"
        Me.DGLoadPlace.SelectionForeColor = System.Drawing.Color.Black
        Me.DGLoadPlace.Size = New System.Drawing.Size(228, 204)
        Me.DGLoadPlace.TabIndex = 72
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem4)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem5)
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "키보드"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "닫기"
        '
        'FrmLoadPlace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(242, 294)
        Me.Controls.Add(Me.PnlSilsaMain)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmLoadPlace"
        Me.Text = "적재 위치"
        Me.PnlSilsaMain.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlSilsaMain As System.Windows.Forms.Panel
    Friend WithEvents BtnRef As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents DGLoadPlace As System.Windows.Forms.DataGrid
    Friend WithEvents txtLoadPlace As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
