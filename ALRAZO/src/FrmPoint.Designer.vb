<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPoint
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TxtPointPecent = New System.Windows.Forms.TextBox
        Me.TxtTotalPnt = New System.Windows.Forms.TextBox
        Me.TxtUsePnt = New System.Windows.Forms.TextBox
        Me.TxtSavePnt = New System.Windows.Forms.TextBox
        Me.TxtOldPnt = New System.Windows.Forms.TextBox
        Me.BtnClose = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnCal = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.BtnCal)
        Me.Panel1.Controls.Add(Me.TxtPointPecent)
        Me.Panel1.Controls.Add(Me.TxtTotalPnt)
        Me.Panel1.Controls.Add(Me.TxtUsePnt)
        Me.Panel1.Controls.Add(Me.TxtSavePnt)
        Me.Panel1.Controls.Add(Me.TxtOldPnt)
        Me.Panel1.Controls.Add(Me.BtnClose)
        Me.Panel1.Controls.Add(Me.BtnSave)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(195, 179)
        '
        'TxtPointPecent
        '
        Me.TxtPointPecent.BackColor = System.Drawing.Color.White
        Me.TxtPointPecent.ForeColor = System.Drawing.Color.Black
        Me.TxtPointPecent.Location = New System.Drawing.Point(76, 9)
        Me.TxtPointPecent.MaxLength = 40
        Me.TxtPointPecent.Multiline = True
        Me.TxtPointPecent.Name = "TxtPointPecent"
        Me.TxtPointPecent.Size = New System.Drawing.Size(38, 21)
        Me.TxtPointPecent.TabIndex = 60
        Me.TxtPointPecent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotalPnt
        '
        Me.TxtTotalPnt.BackColor = System.Drawing.Color.White
        Me.TxtTotalPnt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotalPnt.Location = New System.Drawing.Point(95, 114)
        Me.TxtTotalPnt.MaxLength = 40
        Me.TxtTotalPnt.Multiline = True
        Me.TxtTotalPnt.Name = "TxtTotalPnt"
        Me.TxtTotalPnt.ReadOnly = True
        Me.TxtTotalPnt.Size = New System.Drawing.Size(92, 21)
        Me.TxtTotalPnt.TabIndex = 59
        Me.TxtTotalPnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtUsePnt
        '
        Me.TxtUsePnt.BackColor = System.Drawing.Color.White
        Me.TxtUsePnt.ForeColor = System.Drawing.Color.Black
        Me.TxtUsePnt.Location = New System.Drawing.Point(95, 89)
        Me.TxtUsePnt.MaxLength = 40
        Me.TxtUsePnt.Multiline = True
        Me.TxtUsePnt.Name = "TxtUsePnt"
        Me.TxtUsePnt.Size = New System.Drawing.Size(92, 21)
        Me.TxtUsePnt.TabIndex = 58
        Me.TxtUsePnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSavePnt
        '
        Me.TxtSavePnt.BackColor = System.Drawing.Color.White
        Me.TxtSavePnt.ForeColor = System.Drawing.Color.Black
        Me.TxtSavePnt.Location = New System.Drawing.Point(95, 64)
        Me.TxtSavePnt.MaxLength = 40
        Me.TxtSavePnt.Multiline = True
        Me.TxtSavePnt.Name = "TxtSavePnt"
        Me.TxtSavePnt.Size = New System.Drawing.Size(92, 21)
        Me.TxtSavePnt.TabIndex = 57
        Me.TxtSavePnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOldPnt
        '
        Me.TxtOldPnt.BackColor = System.Drawing.Color.White
        Me.TxtOldPnt.ForeColor = System.Drawing.Color.Black
        Me.TxtOldPnt.Location = New System.Drawing.Point(95, 39)
        Me.TxtOldPnt.MaxLength = 40
        Me.TxtOldPnt.Multiline = True
        Me.TxtOldPnt.Name = "TxtOldPnt"
        Me.TxtOldPnt.ReadOnly = True
        Me.TxtOldPnt.Size = New System.Drawing.Size(92, 21)
        Me.TxtOldPnt.TabIndex = 56
        Me.TxtOldPnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(100, 149)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(88, 21)
        Me.BtnClose.TabIndex = 50
        Me.BtnClose.Text = "닫기"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSave.ForeColor = System.Drawing.Color.Black
        Me.BtnSave.Location = New System.Drawing.Point(7, 149)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(88, 21)
        Me.BtnSave.TabIndex = 49
        Me.BtnSave.Text = "저장"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(8, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 18)
        Me.Label5.Text = "잔여 포인트 :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(8, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 18)
        Me.Label4.Text = "사용 포인트 :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(8, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 18)
        Me.Label3.Text = "적립 포인트 :"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(8, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 18)
        Me.Label2.Text = "이전 포인트 :"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(179, 19)
        Me.Label1.Text = "* 입금액의          %적립"
        '
        'BtnCal
        '
        Me.BtnCal.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCal.ForeColor = System.Drawing.Color.Black
        Me.BtnCal.Location = New System.Drawing.Point(159, 9)
        Me.BtnCal.Name = "BtnCal"
        Me.BtnCal.Size = New System.Drawing.Size(27, 21)
        Me.BtnCal.TabIndex = 66
        Me.BtnCal.Text = "Cal"
        '
        'FrmPoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(199, 183)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "FrmPoint"
        Me.Text = "포인트"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents TxtOldPnt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalPnt As System.Windows.Forms.TextBox
    Friend WithEvents TxtUsePnt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSavePnt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPointPecent As System.Windows.Forms.TextBox
    Friend WithEvents BtnCal As System.Windows.Forms.Button
End Class
