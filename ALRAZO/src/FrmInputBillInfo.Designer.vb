<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInputBillInfo
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.PnlBillInfo = New System.Windows.Forms.Panel
        Me.BtnCancle = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.cmbPublish_type = New System.Windows.Forms.ComboBox
        Me.dtpDate_issue = New System.Windows.Forms.DateTimePicker
        Me.dtpDate_expire = New System.Windows.Forms.DateTimePicker
        Me.txtBigo = New System.Windows.Forms.TextBox
        Me.txtBackSign = New System.Windows.Forms.TextBox
        Me.txtPublisher = New System.Windows.Forms.TextBox
        Me.txtBankName = New System.Windows.Forms.TextBox
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtBillno = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.PnlBillInfo.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBillInfo
        '
        Me.PnlBillInfo.BackColor = System.Drawing.Color.White
        Me.PnlBillInfo.Controls.Add(Me.BtnCancle)
        Me.PnlBillInfo.Controls.Add(Me.BtnSave)
        Me.PnlBillInfo.Controls.Add(Me.cmbPublish_type)
        Me.PnlBillInfo.Controls.Add(Me.dtpDate_issue)
        Me.PnlBillInfo.Controls.Add(Me.dtpDate_expire)
        Me.PnlBillInfo.Controls.Add(Me.txtBigo)
        Me.PnlBillInfo.Controls.Add(Me.txtBackSign)
        Me.PnlBillInfo.Controls.Add(Me.txtPublisher)
        Me.PnlBillInfo.Controls.Add(Me.txtBankName)
        Me.PnlBillInfo.Controls.Add(Me.txtAmount)
        Me.PnlBillInfo.Controls.Add(Me.txtBillno)
        Me.PnlBillInfo.Controls.Add(Me.Panel8)
        Me.PnlBillInfo.Controls.Add(Me.Panel7)
        Me.PnlBillInfo.Controls.Add(Me.Panel6)
        Me.PnlBillInfo.Controls.Add(Me.Panel5)
        Me.PnlBillInfo.Controls.Add(Me.Panel4)
        Me.PnlBillInfo.Controls.Add(Me.Panel3)
        Me.PnlBillInfo.Controls.Add(Me.Panel2)
        Me.PnlBillInfo.Controls.Add(Me.Panel1)
        Me.PnlBillInfo.Controls.Add(Me.Panel11)
        Me.PnlBillInfo.Location = New System.Drawing.Point(0, 0)
        Me.PnlBillInfo.Name = "PnlBillInfo"
        Me.PnlBillInfo.Size = New System.Drawing.Size(242, 264)
        '
        'BtnCancle
        '
        Me.BtnCancle.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCancle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnCancle.Location = New System.Drawing.Point(171, 240)
        Me.BtnCancle.Name = "BtnCancle"
        Me.BtnCancle.Size = New System.Drawing.Size(68, 20)
        Me.BtnCancle.TabIndex = 164
        Me.BtnCancle.Text = "취소"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.BtnSave.Location = New System.Drawing.Point(102, 240)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(68, 20)
        Me.BtnSave.TabIndex = 163
        Me.BtnSave.Text = "저장"
        '
        'cmbPublish_type
        '
        Me.cmbPublish_type.Location = New System.Drawing.Point(87, 206)
        Me.cmbPublish_type.Name = "cmbPublish_type"
        Me.cmbPublish_type.Size = New System.Drawing.Size(152, 23)
        Me.cmbPublish_type.TabIndex = 71
        Me.cmbPublish_type.TabStop = False
        '
        'dtpDate_issue
        '
        Me.dtpDate_issue.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpDate_issue.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpDate_issue.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate_issue.Location = New System.Drawing.Point(87, 56)
        Me.dtpDate_issue.Name = "dtpDate_issue"
        Me.dtpDate_issue.Size = New System.Drawing.Size(152, 22)
        Me.dtpDate_issue.TabIndex = 53
        Me.dtpDate_issue.Value = New Date(2008, 3, 10, 0, 0, 0, 0)
        '
        'dtpDate_expire
        '
        Me.dtpDate_expire.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpDate_expire.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpDate_expire.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate_expire.Location = New System.Drawing.Point(87, 82)
        Me.dtpDate_expire.Name = "dtpDate_expire"
        Me.dtpDate_expire.Size = New System.Drawing.Size(152, 22)
        Me.dtpDate_expire.TabIndex = 52
        Me.dtpDate_expire.Value = New Date(2008, 3, 10, 0, 0, 0, 0)
        '
        'txtBigo
        '
        Me.txtBigo.BackColor = System.Drawing.Color.White
        Me.txtBigo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtBigo.ForeColor = System.Drawing.Color.Black
        Me.txtBigo.Location = New System.Drawing.Point(87, 181)
        Me.txtBigo.Name = "txtBigo"
        Me.txtBigo.Size = New System.Drawing.Size(152, 21)
        Me.txtBigo.TabIndex = 23
        '
        'txtBackSign
        '
        Me.txtBackSign.BackColor = System.Drawing.Color.White
        Me.txtBackSign.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtBackSign.ForeColor = System.Drawing.Color.Black
        Me.txtBackSign.Location = New System.Drawing.Point(87, 156)
        Me.txtBackSign.Name = "txtBackSign"
        Me.txtBackSign.Size = New System.Drawing.Size(152, 21)
        Me.txtBackSign.TabIndex = 22
        '
        'txtPublisher
        '
        Me.txtPublisher.BackColor = System.Drawing.Color.White
        Me.txtPublisher.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPublisher.ForeColor = System.Drawing.Color.Black
        Me.txtPublisher.Location = New System.Drawing.Point(87, 132)
        Me.txtPublisher.Name = "txtPublisher"
        Me.txtPublisher.Size = New System.Drawing.Size(152, 21)
        Me.txtPublisher.TabIndex = 21
        '
        'txtBankName
        '
        Me.txtBankName.BackColor = System.Drawing.Color.White
        Me.txtBankName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtBankName.ForeColor = System.Drawing.Color.Black
        Me.txtBankName.Location = New System.Drawing.Point(87, 107)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(152, 21)
        Me.txtBankName.TabIndex = 20
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.White
        Me.txtAmount.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAmount.ForeColor = System.Drawing.Color.Black
        Me.txtAmount.Location = New System.Drawing.Point(87, 31)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(152, 21)
        Me.txtAmount.TabIndex = 19
        '
        'txtBillno
        '
        Me.txtBillno.BackColor = System.Drawing.Color.White
        Me.txtBillno.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtBillno.ForeColor = System.Drawing.Color.Black
        Me.txtBillno.Location = New System.Drawing.Point(87, 6)
        Me.txtBillno.Name = "txtBillno"
        Me.txtBillno.Size = New System.Drawing.Size(152, 21)
        Me.txtBillno.TabIndex = 18
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Location = New System.Drawing.Point(3, 207)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(81, 19)
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(9, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 14)
        Me.Label8.Text = "어음종류"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Location = New System.Drawing.Point(3, 182)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(81, 19)
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(9, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 14)
        Me.Label7.Text = " 메     모"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Location = New System.Drawing.Point(3, 157)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(81, 19)
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(9, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 14)
        Me.Label6.Text = " 배 서 인"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Location = New System.Drawing.Point(3, 132)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(81, 19)
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(9, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 14)
        Me.Label5.Text = " 발 행 인"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Location = New System.Drawing.Point(3, 107)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(81, 19)
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 14)
        Me.Label4.Text = "지급은행"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(3, 57)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(81, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 14)
        Me.Label3.Text = "*발행일자"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(3, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(81, 19)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 14)
        Me.Label2.Text = "*액면가"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 83)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(81, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 14)
        Me.Label1.Text = "*만기일자"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel11.Controls.Add(Me.Label20)
        Me.Panel11.Location = New System.Drawing.Point(3, 7)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(81, 19)
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(9, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(69, 14)
        Me.Label20.Text = "*어음번호"
        '
        'FrmInputBillInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(242, 265)
        Me.Controls.Add(Me.PnlBillInfo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInputBillInfo"
        Me.Text = "어음정보입력"
        Me.PnlBillInfo.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlBillInfo As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBillno As System.Windows.Forms.TextBox
    Friend WithEvents txtBigo As System.Windows.Forms.TextBox
    Friend WithEvents txtBackSign As System.Windows.Forms.TextBox
    Friend WithEvents txtPublisher As System.Windows.Forms.TextBox
    Friend WithEvents txtBankName As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents dtpDate_issue As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDate_expire As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbPublish_type As System.Windows.Forms.ComboBox
    Friend WithEvents BtnCancle As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
End Class
