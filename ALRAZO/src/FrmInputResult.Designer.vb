<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInputResult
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
        Me.LabComp = New System.Windows.Forms.Label()
        Me.DGResult = New System.Windows.Forms.DataGrid()
        Me.LabTotal = New System.Windows.Forms.Label()
        Me.PnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "확인"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.LabComp)
        Me.PnlMain.Controls.Add(Me.DGResult)
        Me.PnlMain.Controls.Add(Me.LabTotal)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 296)
        '
        'LabComp
        '
        Me.LabComp.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LabComp.ForeColor = System.Drawing.Color.Black
        Me.LabComp.Location = New System.Drawing.Point(4, 4)
        Me.LabComp.Name = "LabComp"
        Me.LabComp.Size = New System.Drawing.Size(232, 20)
        '
        'DGResult
        '
        Me.DGResult.BackgroundColor = System.Drawing.Color.White
        Me.DGResult.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGResult.Location = New System.Drawing.Point(4, 26)
        Me.DGResult.Name = "DGResult"
        Me.DGResult.Size = New System.Drawing.Size(232, 244)
        Me.DGResult.TabIndex = 1
        '
        'LabTotal
        '
        Me.LabTotal.ForeColor = System.Drawing.Color.Black
        Me.LabTotal.Location = New System.Drawing.Point(4, 274)
        Me.LabTotal.Name = "LabTotal"
        Me.LabTotal.Size = New System.Drawing.Size(232, 18)
        '
        'FrmInputResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 296)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmInputResult"
        Me.Text = "전표등록확인"
        Me.PnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents LabComp As System.Windows.Forms.Label
    Friend WithEvents DGResult As System.Windows.Forms.DataGrid
    Friend WithEvents LabTotal As System.Windows.Forms.Label
End Class
