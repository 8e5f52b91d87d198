<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAppRegist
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
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Web1 = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'Web1
        '
        Me.Web1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Web1.Location = New System.Drawing.Point(0, 0)
        Me.Web1.Name = "Web1"
        Me.Web1.Size = New System.Drawing.Size(238, 269)
        '
        'FrmCardRegist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 269)
        Me.Controls.Add(Me.Web1)
        Me.MaximizeBox = False
        Me.Name = "FrmCardRegist"
        Me.Text = "정품인증"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Web1 As System.Windows.Forms.WebBrowser
End Class
