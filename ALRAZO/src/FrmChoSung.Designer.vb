<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChoSung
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
        Me.BtnCho01 = New System.Windows.Forms.Button
        Me.BtnCho02 = New System.Windows.Forms.Button
        Me.BtnCho03 = New System.Windows.Forms.Button
        Me.BtnCho04 = New System.Windows.Forms.Button
        Me.BtnCho05 = New System.Windows.Forms.Button
        Me.BtnCho06 = New System.Windows.Forms.Button
        Me.BtnCho07 = New System.Windows.Forms.Button
        Me.BtnCho08 = New System.Windows.Forms.Button
        Me.BtnCho09 = New System.Windows.Forms.Button
        Me.BtnCho10 = New System.Windows.Forms.Button
        Me.BtnCho11 = New System.Windows.Forms.Button
        Me.BtnCho12 = New System.Windows.Forms.Button
        Me.BtnCho13 = New System.Windows.Forms.Button
        Me.BtnCho14 = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.PnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.Label1)
        Me.PnlMain.Controls.Add(Me.BtnCho01)
        Me.PnlMain.Controls.Add(Me.BtnCho02)
        Me.PnlMain.Controls.Add(Me.BtnCho03)
        Me.PnlMain.Controls.Add(Me.BtnCho04)
        Me.PnlMain.Controls.Add(Me.BtnCho05)
        Me.PnlMain.Controls.Add(Me.BtnCho06)
        Me.PnlMain.Controls.Add(Me.BtnCho07)
        Me.PnlMain.Controls.Add(Me.BtnCho08)
        Me.PnlMain.Controls.Add(Me.BtnCho09)
        Me.PnlMain.Controls.Add(Me.BtnCho10)
        Me.PnlMain.Controls.Add(Me.BtnCho11)
        Me.PnlMain.Controls.Add(Me.BtnCho12)
        Me.PnlMain.Controls.Add(Me.BtnCho13)
        Me.PnlMain.Controls.Add(Me.BtnCho14)
        Me.PnlMain.Controls.Add(Me.BtnCancel)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 298)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(5, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(230, 20)
        Me.Label1.Text = "초성을 선택하세요."
        '
        'BtnCho01
        '
        Me.BtnCho01.BackColor = System.Drawing.Color.White
        Me.BtnCho01.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho01.Location = New System.Drawing.Point(5, 32)
        Me.BtnCho01.Name = "BtnCho01"
        Me.BtnCho01.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho01.TabIndex = 0
        Me.BtnCho01.Text = "ㄱ"
        '
        'BtnCho02
        '
        Me.BtnCho02.BackColor = System.Drawing.Color.White
        Me.BtnCho02.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho02.Location = New System.Drawing.Point(63, 32)
        Me.BtnCho02.Name = "BtnCho02"
        Me.BtnCho02.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho02.TabIndex = 1
        Me.BtnCho02.Text = "ㄴ"
        '
        'BtnCho03
        '
        Me.BtnCho03.BackColor = System.Drawing.Color.White
        Me.BtnCho03.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho03.Location = New System.Drawing.Point(121, 32)
        Me.BtnCho03.Name = "BtnCho03"
        Me.BtnCho03.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho03.TabIndex = 2
        Me.BtnCho03.Text = "ㄷ"
        '
        'BtnCho04
        '
        Me.BtnCho04.BackColor = System.Drawing.Color.White
        Me.BtnCho04.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho04.Location = New System.Drawing.Point(179, 32)
        Me.BtnCho04.Name = "BtnCho04"
        Me.BtnCho04.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho04.TabIndex = 3
        Me.BtnCho04.Text = "ㄹ"
        '
        'BtnCho05
        '
        Me.BtnCho05.BackColor = System.Drawing.Color.White
        Me.BtnCho05.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho05.Location = New System.Drawing.Point(5, 84)
        Me.BtnCho05.Name = "BtnCho05"
        Me.BtnCho05.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho05.TabIndex = 4
        Me.BtnCho05.Text = "ㅁ"
        '
        'BtnCho06
        '
        Me.BtnCho06.BackColor = System.Drawing.Color.White
        Me.BtnCho06.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho06.Location = New System.Drawing.Point(63, 84)
        Me.BtnCho06.Name = "BtnCho06"
        Me.BtnCho06.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho06.TabIndex = 5
        Me.BtnCho06.Text = "ㅂ"
        '
        'BtnCho07
        '
        Me.BtnCho07.BackColor = System.Drawing.Color.White
        Me.BtnCho07.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho07.Location = New System.Drawing.Point(121, 84)
        Me.BtnCho07.Name = "BtnCho07"
        Me.BtnCho07.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho07.TabIndex = 6
        Me.BtnCho07.Text = "ㅅ"
        '
        'BtnCho08
        '
        Me.BtnCho08.BackColor = System.Drawing.Color.White
        Me.BtnCho08.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho08.Location = New System.Drawing.Point(179, 84)
        Me.BtnCho08.Name = "BtnCho08"
        Me.BtnCho08.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho08.TabIndex = 7
        Me.BtnCho08.Text = "ㅇ"
        '
        'BtnCho09
        '
        Me.BtnCho09.BackColor = System.Drawing.Color.White
        Me.BtnCho09.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho09.Location = New System.Drawing.Point(5, 136)
        Me.BtnCho09.Name = "BtnCho09"
        Me.BtnCho09.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho09.TabIndex = 8
        Me.BtnCho09.Text = "ㅈ"
        '
        'BtnCho10
        '
        Me.BtnCho10.BackColor = System.Drawing.Color.White
        Me.BtnCho10.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho10.Location = New System.Drawing.Point(63, 136)
        Me.BtnCho10.Name = "BtnCho10"
        Me.BtnCho10.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho10.TabIndex = 9
        Me.BtnCho10.Text = "ㅊ"
        '
        'BtnCho11
        '
        Me.BtnCho11.BackColor = System.Drawing.Color.White
        Me.BtnCho11.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho11.Location = New System.Drawing.Point(121, 136)
        Me.BtnCho11.Name = "BtnCho11"
        Me.BtnCho11.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho11.TabIndex = 10
        Me.BtnCho11.Text = "ㅋ"
        '
        'BtnCho12
        '
        Me.BtnCho12.BackColor = System.Drawing.Color.White
        Me.BtnCho12.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho12.Location = New System.Drawing.Point(179, 136)
        Me.BtnCho12.Name = "BtnCho12"
        Me.BtnCho12.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho12.TabIndex = 11
        Me.BtnCho12.Text = "ㅌ"
        '
        'BtnCho13
        '
        Me.BtnCho13.BackColor = System.Drawing.Color.White
        Me.BtnCho13.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho13.Location = New System.Drawing.Point(5, 188)
        Me.BtnCho13.Name = "BtnCho13"
        Me.BtnCho13.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho13.TabIndex = 12
        Me.BtnCho13.Text = "ㅍ"
        '
        'BtnCho14
        '
        Me.BtnCho14.BackColor = System.Drawing.Color.White
        Me.BtnCho14.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCho14.Location = New System.Drawing.Point(63, 188)
        Me.BtnCho14.Name = "BtnCho14"
        Me.BtnCho14.Size = New System.Drawing.Size(56, 50)
        Me.BtnCho14.TabIndex = 13
        Me.BtnCho14.Text = "ㅎ"
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCancel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.Location = New System.Drawing.Point(121, 188)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(114, 50)
        Me.BtnCancel.TabIndex = 14
        Me.BtnCancel.Text = "취소"
        '
        'FrmChoSung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.PnlMain)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmChoSung"
        Me.Text = "초성 검색"
        Me.PnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnCho01 As System.Windows.Forms.Button
    Friend WithEvents BtnCho02 As System.Windows.Forms.Button
    Friend WithEvents BtnCho03 As System.Windows.Forms.Button
    Friend WithEvents BtnCho04 As System.Windows.Forms.Button
    Friend WithEvents BtnCho05 As System.Windows.Forms.Button
    Friend WithEvents BtnCho06 As System.Windows.Forms.Button
    Friend WithEvents BtnCho07 As System.Windows.Forms.Button
    Friend WithEvents BtnCho08 As System.Windows.Forms.Button
    Friend WithEvents BtnCho09 As System.Windows.Forms.Button
    Friend WithEvents BtnCho10 As System.Windows.Forms.Button
    Friend WithEvents BtnCho11 As System.Windows.Forms.Button
    Friend WithEvents BtnCho12 As System.Windows.Forms.Button
    Friend WithEvents BtnCho13 As System.Windows.Forms.Button
    Friend WithEvents BtnCho14 As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
