<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCustFind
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
        Me.pnlCustomer = New System.Windows.Forms.Panel()
        Me.cmbLimit = New System.Windows.Forms.ComboBox()
        Me.chkAlias = New System.Windows.Forms.CheckBox()
        Me.PnlChoSung = New System.Windows.Forms.Panel()
        Me.BtnStrCus14 = New System.Windows.Forms.Button()
        Me.BtnStrCus13 = New System.Windows.Forms.Button()
        Me.BtnStrCus12 = New System.Windows.Forms.Button()
        Me.BtnStrCus11 = New System.Windows.Forms.Button()
        Me.BtnStrCus10 = New System.Windows.Forms.Button()
        Me.BtnStrCus09 = New System.Windows.Forms.Button()
        Me.BtnStrCus08 = New System.Windows.Forms.Button()
        Me.BtnStrCus07 = New System.Windows.Forms.Button()
        Me.BtnStrCus06 = New System.Windows.Forms.Button()
        Me.BtnStrCus05 = New System.Windows.Forms.Button()
        Me.BtnStrCus04 = New System.Windows.Forms.Button()
        Me.BtnStrCus03 = New System.Windows.Forms.Button()
        Me.BtnStrCus02 = New System.Windows.Forms.Button()
        Me.BtnStrCus01 = New System.Windows.Forms.Button()
        Me.Panel80 = New System.Windows.Forms.Panel()
        Me.DGCustomer = New System.Windows.Forms.DataGrid()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnCclose = New System.Windows.Forms.Button()
        Me.pnlCustomer.SuspendLayout()
        Me.PnlChoSung.SuspendLayout()
        Me.Panel80.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCustomer
        '
        Me.pnlCustomer.BackColor = System.Drawing.Color.White
        Me.pnlCustomer.Controls.Add(Me.cmbLimit)
        Me.pnlCustomer.Controls.Add(Me.chkAlias)
        Me.pnlCustomer.Controls.Add(Me.PnlChoSung)
        Me.pnlCustomer.Controls.Add(Me.Panel80)
        Me.pnlCustomer.Controls.Add(Me.Label11)
        Me.pnlCustomer.Controls.Add(Me.btnCclose)
        Me.pnlCustomer.Location = New System.Drawing.Point(1, -2)
        Me.pnlCustomer.Name = "pnlCustomer"
        Me.pnlCustomer.Size = New System.Drawing.Size(240, 298)
        '
        'cmbLimit
        '
        Me.cmbLimit.Items.Add("50건")
        Me.cmbLimit.Items.Add("100건")
        Me.cmbLimit.Items.Add("200건")
        Me.cmbLimit.Location = New System.Drawing.Point(6, 250)
        Me.cmbLimit.Name = "cmbLimit"
        Me.cmbLimit.Size = New System.Drawing.Size(59, 23)
        Me.cmbLimit.TabIndex = 105
        '
        'chkAlias
        '
        Me.chkAlias.Location = New System.Drawing.Point(86, 251)
        Me.chkAlias.Name = "chkAlias"
        Me.chkAlias.Size = New System.Drawing.Size(66, 20)
        Me.chkAlias.TabIndex = 3
        Me.chkAlias.Text = "약칭"
        '
        'PnlChoSung
        '
        Me.PnlChoSung.BackColor = System.Drawing.Color.White
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus14)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus13)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus12)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus11)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus10)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus09)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus08)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus07)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus06)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus05)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus04)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus03)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus02)
        Me.PnlChoSung.Controls.Add(Me.BtnStrCus01)
        Me.PnlChoSung.Location = New System.Drawing.Point(4, 7)
        Me.PnlChoSung.Name = "PnlChoSung"
        Me.PnlChoSung.Size = New System.Drawing.Size(232, 22)
        '
        'BtnStrCus14
        '
        Me.BtnStrCus14.Location = New System.Drawing.Point(212, 2)
        Me.BtnStrCus14.Name = "BtnStrCus14"
        Me.BtnStrCus14.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus14.TabIndex = 36
        Me.BtnStrCus14.TabStop = False
        Me.BtnStrCus14.Text = "ㅎ"
        '
        'BtnStrCus13
        '
        Me.BtnStrCus13.Location = New System.Drawing.Point(196, 2)
        Me.BtnStrCus13.Name = "BtnStrCus13"
        Me.BtnStrCus13.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus13.TabIndex = 35
        Me.BtnStrCus13.TabStop = False
        Me.BtnStrCus13.Text = "ㅍ"
        '
        'BtnStrCus12
        '
        Me.BtnStrCus12.Location = New System.Drawing.Point(180, 2)
        Me.BtnStrCus12.Name = "BtnStrCus12"
        Me.BtnStrCus12.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus12.TabIndex = 34
        Me.BtnStrCus12.TabStop = False
        Me.BtnStrCus12.Text = "ㅌ"
        '
        'BtnStrCus11
        '
        Me.BtnStrCus11.Location = New System.Drawing.Point(164, 2)
        Me.BtnStrCus11.Name = "BtnStrCus11"
        Me.BtnStrCus11.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus11.TabIndex = 33
        Me.BtnStrCus11.TabStop = False
        Me.BtnStrCus11.Text = "ㅋ"
        '
        'BtnStrCus10
        '
        Me.BtnStrCus10.Location = New System.Drawing.Point(148, 2)
        Me.BtnStrCus10.Name = "BtnStrCus10"
        Me.BtnStrCus10.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus10.TabIndex = 32
        Me.BtnStrCus10.TabStop = False
        Me.BtnStrCus10.Text = "ㅊ"
        '
        'BtnStrCus09
        '
        Me.BtnStrCus09.Location = New System.Drawing.Point(132, 2)
        Me.BtnStrCus09.Name = "BtnStrCus09"
        Me.BtnStrCus09.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus09.TabIndex = 31
        Me.BtnStrCus09.TabStop = False
        Me.BtnStrCus09.Text = "ㅈ"
        '
        'BtnStrCus08
        '
        Me.BtnStrCus08.Location = New System.Drawing.Point(116, 2)
        Me.BtnStrCus08.Name = "BtnStrCus08"
        Me.BtnStrCus08.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus08.TabIndex = 30
        Me.BtnStrCus08.TabStop = False
        Me.BtnStrCus08.Text = "ㅇ"
        '
        'BtnStrCus07
        '
        Me.BtnStrCus07.Location = New System.Drawing.Point(100, 2)
        Me.BtnStrCus07.Name = "BtnStrCus07"
        Me.BtnStrCus07.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus07.TabIndex = 29
        Me.BtnStrCus07.TabStop = False
        Me.BtnStrCus07.Text = "ㅅ"
        '
        'BtnStrCus06
        '
        Me.BtnStrCus06.Location = New System.Drawing.Point(84, 2)
        Me.BtnStrCus06.Name = "BtnStrCus06"
        Me.BtnStrCus06.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus06.TabIndex = 28
        Me.BtnStrCus06.TabStop = False
        Me.BtnStrCus06.Text = "ㅂ"
        '
        'BtnStrCus05
        '
        Me.BtnStrCus05.Location = New System.Drawing.Point(68, 2)
        Me.BtnStrCus05.Name = "BtnStrCus05"
        Me.BtnStrCus05.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus05.TabIndex = 27
        Me.BtnStrCus05.TabStop = False
        Me.BtnStrCus05.Text = "ㅁ"
        '
        'BtnStrCus04
        '
        Me.BtnStrCus04.Location = New System.Drawing.Point(52, 2)
        Me.BtnStrCus04.Name = "BtnStrCus04"
        Me.BtnStrCus04.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus04.TabIndex = 26
        Me.BtnStrCus04.TabStop = False
        Me.BtnStrCus04.Text = "ㄹ"
        '
        'BtnStrCus03
        '
        Me.BtnStrCus03.Location = New System.Drawing.Point(36, 2)
        Me.BtnStrCus03.Name = "BtnStrCus03"
        Me.BtnStrCus03.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus03.TabIndex = 25
        Me.BtnStrCus03.TabStop = False
        Me.BtnStrCus03.Text = "ㄷ"
        '
        'BtnStrCus02
        '
        Me.BtnStrCus02.Location = New System.Drawing.Point(20, 2)
        Me.BtnStrCus02.Name = "BtnStrCus02"
        Me.BtnStrCus02.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus02.TabIndex = 24
        Me.BtnStrCus02.TabStop = False
        Me.BtnStrCus02.Text = "ㄴ"
        '
        'BtnStrCus01
        '
        Me.BtnStrCus01.Location = New System.Drawing.Point(3, 2)
        Me.BtnStrCus01.Name = "BtnStrCus01"
        Me.BtnStrCus01.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrCus01.TabIndex = 23
        Me.BtnStrCus01.TabStop = False
        Me.BtnStrCus01.Text = "ㄱ"
        '
        'Panel80
        '
        Me.Panel80.BackColor = System.Drawing.Color.Teal
        Me.Panel80.Controls.Add(Me.DGCustomer)
        Me.Panel80.Location = New System.Drawing.Point(4, 28)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(232, 220)
        '
        'DGCustomer
        '
        Me.DGCustomer.BackgroundColor = System.Drawing.Color.White
        Me.DGCustomer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGCustomer.Location = New System.Drawing.Point(2, 2)
        Me.DGCustomer.Name = "DGCustomer"
        Me.DGCustomer.Size = New System.Drawing.Size(228, 216)
        Me.DGCustomer.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(7, 274)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(172, 15)
        Me.Label11.Text = "거래처를 선택하세요."
        Me.Label11.Visible = False
        '
        'btnCclose
        '
        Me.btnCclose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCclose.ForeColor = System.Drawing.Color.Black
        Me.btnCclose.Location = New System.Drawing.Point(181, 250)
        Me.btnCclose.Name = "btnCclose"
        Me.btnCclose.Size = New System.Drawing.Size(54, 21)
        Me.btnCclose.TabIndex = 2
        Me.btnCclose.Text = "닫기"
        '
        'FrmCustFind
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(242, 294)
        Me.Controls.Add(Me.pnlCustomer)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCustFind"
        Me.Text = "거래처 검색"
        Me.pnlCustomer.ResumeLayout(False)
        Me.PnlChoSung.ResumeLayout(False)
        Me.Panel80.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCustomer As System.Windows.Forms.Panel
    Friend WithEvents PnlChoSung As System.Windows.Forms.Panel
    Friend WithEvents BtnStrCus14 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus13 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus12 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus11 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus10 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus09 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus08 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus07 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus06 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus05 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus04 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus03 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus02 As System.Windows.Forms.Button
    Friend WithEvents BtnStrCus01 As System.Windows.Forms.Button
    Friend WithEvents Panel80 As System.Windows.Forms.Panel
    Friend WithEvents DGCustomer As System.Windows.Forms.DataGrid
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCclose As System.Windows.Forms.Button
    Friend WithEvents chkAlias As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLimit As System.Windows.Forms.ComboBox
End Class
