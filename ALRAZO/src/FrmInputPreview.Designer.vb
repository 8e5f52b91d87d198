<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInputPreview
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
        Me.pnlPreveiw = New System.Windows.Forms.Panel()
        Me.txtPreview = New System.Windows.Forms.TextBox()
        Me.btnPrints = New System.Windows.Forms.Button()
        Me.btnPreClose1 = New System.Windows.Forms.Button()
        Me.pnlPreveiw.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPreveiw
        '
        Me.pnlPreveiw.BackColor = System.Drawing.Color.White
        Me.pnlPreveiw.Controls.Add(Me.txtPreview)
        Me.pnlPreveiw.Controls.Add(Me.btnPrints)
        Me.pnlPreveiw.Controls.Add(Me.btnPreClose1)
        Me.pnlPreveiw.Location = New System.Drawing.Point(1, -2)
        Me.pnlPreveiw.Name = "pnlPreveiw"
        Me.pnlPreveiw.Size = New System.Drawing.Size(240, 298)
        '
        'txtPreview
        '
        Me.txtPreview.Location = New System.Drawing.Point(6, 7)
        Me.txtPreview.Multiline = True
        Me.txtPreview.Name = "txtPreview"
        Me.txtPreview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPreview.Size = New System.Drawing.Size(228, 237)
        Me.txtPreview.TabIndex = 9
        '
        'btnPrints
        '
        Me.btnPrints.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPrints.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnPrints.ForeColor = System.Drawing.Color.Black
        Me.btnPrints.Location = New System.Drawing.Point(125, 250)
        Me.btnPrints.Name = "btnPrints"
        Me.btnPrints.Size = New System.Drawing.Size(54, 21)
        Me.btnPrints.TabIndex = 6
        Me.btnPrints.Text = "인쇄"
        '
        'btnPreClose1
        '
        Me.btnPreClose1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPreClose1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPreClose1.ForeColor = System.Drawing.Color.Black
        Me.btnPreClose1.Location = New System.Drawing.Point(181, 250)
        Me.btnPreClose1.Name = "btnPreClose1"
        Me.btnPreClose1.Size = New System.Drawing.Size(54, 21)
        Me.btnPreClose1.TabIndex = 3
        Me.btnPreClose1.Text = "취소"
        '
        'FrmInputPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(242, 294)
        Me.Controls.Add(Me.pnlPreveiw)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInputPreview"
        Me.Text = "미리보기"
        Me.pnlPreveiw.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPreveiw As System.Windows.Forms.Panel
    Friend WithEvents btnPrints As System.Windows.Forms.Button
    Friend WithEvents btnPreClose1 As System.Windows.Forms.Button
    Friend WithEvents txtPreview As System.Windows.Forms.TextBox
End Class
