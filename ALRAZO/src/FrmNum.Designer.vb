<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNum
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
        Me.LblTitle = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TxtNum = New System.Windows.Forms.TextBox
        Me.Btn7 = New System.Windows.Forms.Button
        Me.Btn8 = New System.Windows.Forms.Button
        Me.Btn9 = New System.Windows.Forms.Button
        Me.BtnBack = New System.Windows.Forms.Button
        Me.Btn4 = New System.Windows.Forms.Button
        Me.Btn5 = New System.Windows.Forms.Button
        Me.Btn6 = New System.Windows.Forms.Button
        Me.Btn1 = New System.Windows.Forms.Button
        Me.Btn2 = New System.Windows.Forms.Button
        Me.Btn3 = New System.Windows.Forms.Button
        Me.BtnClear = New System.Windows.Forms.Button
        Me.Btn0 = New System.Windows.Forms.Button
        Me.BtnDot = New System.Windows.Forms.Button
        Me.BtnMinus = New System.Windows.Forms.Button
        Me.BtnApply = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.PnlMain.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.LblTitle)
        Me.PnlMain.Controls.Add(Me.Panel3)
        Me.PnlMain.Controls.Add(Me.Btn7)
        Me.PnlMain.Controls.Add(Me.Btn8)
        Me.PnlMain.Controls.Add(Me.Btn9)
        Me.PnlMain.Controls.Add(Me.BtnBack)
        Me.PnlMain.Controls.Add(Me.Btn4)
        Me.PnlMain.Controls.Add(Me.Btn5)
        Me.PnlMain.Controls.Add(Me.Btn6)
        Me.PnlMain.Controls.Add(Me.Btn1)
        Me.PnlMain.Controls.Add(Me.Btn2)
        Me.PnlMain.Controls.Add(Me.Btn3)
        Me.PnlMain.Controls.Add(Me.BtnClear)
        Me.PnlMain.Controls.Add(Me.Btn0)
        Me.PnlMain.Controls.Add(Me.BtnDot)
        Me.PnlMain.Controls.Add(Me.BtnMinus)
        Me.PnlMain.Controls.Add(Me.BtnApply)
        Me.PnlMain.Controls.Add(Me.BtnSave)
        Me.PnlMain.Controls.Add(Me.BtnCancel)
        Me.PnlMain.Location = New System.Drawing.Point(0, 0)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(240, 298)
        '
        'LblTitle
        '
        Me.LblTitle.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblTitle.Location = New System.Drawing.Point(5, 6)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(230, 20)
        Me.LblTitle.Text = "숫자 입력"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Teal
        Me.Panel3.Controls.Add(Me.TxtNum)
        Me.Panel3.Location = New System.Drawing.Point(5, 28)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(230, 38)
        '
        'TxtNum
        '
        Me.TxtNum.BackColor = System.Drawing.Color.White
        Me.TxtNum.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TxtNum.Location = New System.Drawing.Point(2, 2)
        Me.TxtNum.Name = "TxtNum"
        Me.TxtNum.ReadOnly = True
        Me.TxtNum.Size = New System.Drawing.Size(226, 34)
        Me.TxtNum.TabIndex = 0
        Me.TxtNum.TabStop = False
        Me.TxtNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Btn7
        '
        Me.Btn7.BackColor = System.Drawing.Color.White
        Me.Btn7.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn7.Location = New System.Drawing.Point(5, 70)
        Me.Btn7.Name = "Btn7"
        Me.Btn7.Size = New System.Drawing.Size(56, 44)
        Me.Btn7.TabIndex = 1
        Me.Btn7.Text = "7"
        '
        'Btn8
        '
        Me.Btn8.BackColor = System.Drawing.Color.White
        Me.Btn8.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn8.Location = New System.Drawing.Point(63, 70)
        Me.Btn8.Name = "Btn8"
        Me.Btn8.Size = New System.Drawing.Size(56, 44)
        Me.Btn8.TabIndex = 2
        Me.Btn8.Text = "8"
        '
        'Btn9
        '
        Me.Btn9.BackColor = System.Drawing.Color.White
        Me.Btn9.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn9.Location = New System.Drawing.Point(121, 70)
        Me.Btn9.Name = "Btn9"
        Me.Btn9.Size = New System.Drawing.Size(56, 44)
        Me.Btn9.TabIndex = 3
        Me.Btn9.Text = "9"
        '
        'BtnBack
        '
        Me.BtnBack.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnBack.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnBack.Location = New System.Drawing.Point(179, 70)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(56, 90)
        Me.BtnBack.TabIndex = 4
        Me.BtnBack.Text = "←"
        '
        'Btn4
        '
        Me.Btn4.BackColor = System.Drawing.Color.White
        Me.Btn4.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn4.Location = New System.Drawing.Point(5, 116)
        Me.Btn4.Name = "Btn4"
        Me.Btn4.Size = New System.Drawing.Size(56, 44)
        Me.Btn4.TabIndex = 5
        Me.Btn4.Text = "4"
        '
        'Btn5
        '
        Me.Btn5.BackColor = System.Drawing.Color.White
        Me.Btn5.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn5.Location = New System.Drawing.Point(63, 116)
        Me.Btn5.Name = "Btn5"
        Me.Btn5.Size = New System.Drawing.Size(56, 44)
        Me.Btn5.TabIndex = 6
        Me.Btn5.Text = "5"
        '
        'Btn6
        '
        Me.Btn6.BackColor = System.Drawing.Color.White
        Me.Btn6.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn6.Location = New System.Drawing.Point(121, 116)
        Me.Btn6.Name = "Btn6"
        Me.Btn6.Size = New System.Drawing.Size(56, 44)
        Me.Btn6.TabIndex = 7
        Me.Btn6.Text = "6"
        '
        'Btn1
        '
        Me.Btn1.BackColor = System.Drawing.Color.White
        Me.Btn1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn1.Location = New System.Drawing.Point(5, 162)
        Me.Btn1.Name = "Btn1"
        Me.Btn1.Size = New System.Drawing.Size(56, 44)
        Me.Btn1.TabIndex = 8
        Me.Btn1.Text = "1"
        '
        'Btn2
        '
        Me.Btn2.BackColor = System.Drawing.Color.White
        Me.Btn2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn2.Location = New System.Drawing.Point(63, 162)
        Me.Btn2.Name = "Btn2"
        Me.Btn2.Size = New System.Drawing.Size(56, 44)
        Me.Btn2.TabIndex = 9
        Me.Btn2.Text = "2"
        '
        'Btn3
        '
        Me.Btn3.BackColor = System.Drawing.Color.White
        Me.Btn3.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn3.Location = New System.Drawing.Point(121, 162)
        Me.Btn3.Name = "Btn3"
        Me.Btn3.Size = New System.Drawing.Size(56, 44)
        Me.Btn3.TabIndex = 10
        Me.Btn3.Text = "3"
        '
        'BtnClear
        '
        Me.BtnClear.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClear.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnClear.Location = New System.Drawing.Point(179, 162)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(56, 44)
        Me.BtnClear.TabIndex = 11
        Me.BtnClear.Text = "C"
        '
        'Btn0
        '
        Me.Btn0.BackColor = System.Drawing.Color.White
        Me.Btn0.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Btn0.Location = New System.Drawing.Point(5, 208)
        Me.Btn0.Name = "Btn0"
        Me.Btn0.Size = New System.Drawing.Size(114, 44)
        Me.Btn0.TabIndex = 12
        Me.Btn0.Text = "0"
        '
        'BtnDot
        '
        Me.BtnDot.BackColor = System.Drawing.Color.White
        Me.BtnDot.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnDot.Location = New System.Drawing.Point(121, 208)
        Me.BtnDot.Name = "BtnDot"
        Me.BtnDot.Size = New System.Drawing.Size(56, 44)
        Me.BtnDot.TabIndex = 13
        Me.BtnDot.Text = "."
        '
        'BtnMinus
        '
        Me.BtnMinus.BackColor = System.Drawing.Color.White
        Me.BtnMinus.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.BtnMinus.Location = New System.Drawing.Point(179, 208)
        Me.BtnMinus.Name = "BtnMinus"
        Me.BtnMinus.Size = New System.Drawing.Size(56, 44)
        Me.BtnMinus.TabIndex = 14
        Me.BtnMinus.Text = "-"
        '
        'BtnApply
        '
        Me.BtnApply.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnApply.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnApply.Location = New System.Drawing.Point(5, 258)
        Me.BtnApply.Name = "BtnApply"
        Me.BtnApply.Size = New System.Drawing.Size(74, 34)
        Me.BtnApply.TabIndex = 15
        Me.BtnApply.Text = "적용"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSave.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.Location = New System.Drawing.Point(83, 258)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(74, 34)
        Me.BtnSave.TabIndex = 16
        Me.BtnSave.Text = "저장"
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCancel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.Location = New System.Drawing.Point(161, 258)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(74, 34)
        Me.BtnCancel.TabIndex = 17
        Me.BtnCancel.Text = "취소"
        '
        'FrmNum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.PnlMain)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmNum"
        Me.Text = "숫자 입력"
        Me.PnlMain.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TxtNum As System.Windows.Forms.TextBox
    Friend WithEvents Btn7 As System.Windows.Forms.Button
    Friend WithEvents Btn8 As System.Windows.Forms.Button
    Friend WithEvents Btn9 As System.Windows.Forms.Button
    Friend WithEvents BtnBack As System.Windows.Forms.Button
    Friend WithEvents Btn4 As System.Windows.Forms.Button
    Friend WithEvents Btn5 As System.Windows.Forms.Button
    Friend WithEvents Btn6 As System.Windows.Forms.Button
    Friend WithEvents Btn1 As System.Windows.Forms.Button
    Friend WithEvents Btn2 As System.Windows.Forms.Button
    Friend WithEvents Btn3 As System.Windows.Forms.Button
    Friend WithEvents BtnClear As System.Windows.Forms.Button
    Friend WithEvents Btn0 As System.Windows.Forms.Button
    Friend WithEvents BtnDot As System.Windows.Forms.Button
    Friend WithEvents BtnMinus As System.Windows.Forms.Button
    Friend WithEvents BtnApply As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
