<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMessageBox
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.txtLabel = New System.Windows.Forms.Label()
        Me.btnFocus = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtLabel
        '
        Me.txtLabel.Location = New System.Drawing.Point(3, 25)
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.Size = New System.Drawing.Size(140, 20)
        Me.txtLabel.Text = "Label1"
        '
        'btnFocus
        '
        Me.btnFocus.Location = New System.Drawing.Point(3, 62)
        Me.btnFocus.Name = "btnFocus"
        Me.btnFocus.Size = New System.Drawing.Size(24, 20)
        Me.btnFocus.TabIndex = 1
        Me.btnFocus.Text = "Button1"
        Me.btnFocus.Visible = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(89, 61)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(54, 21)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "확인"
        '
        'FrmMessageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(147, 87)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnFocus)
        Me.Controls.Add(Me.txtLabel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMessageBox"
        Me.Text = "ALRAZO"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtLabel As System.Windows.Forms.Label
    Friend WithEvents btnFocus As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
