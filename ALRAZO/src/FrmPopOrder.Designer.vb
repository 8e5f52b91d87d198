<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPopOrder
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
        Me.pnlCustomer = New System.Windows.Forms.Panel
        Me.BtnLastOrderDt = New System.Windows.Forms.Button
        Me.BtnSelect = New System.Windows.Forms.Button
        Me.DTdate1 = New System.Windows.Forms.DateTimePicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.TxtCustom = New System.Windows.Forms.TextBox
        Me.Panel80 = New System.Windows.Forms.Panel
        Me.DGOrderBook = New System.Windows.Forms.DataGrid
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCclose = New System.Windows.Forms.Button
        Me.pnlCustomer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel80.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCustomer
        '
        Me.pnlCustomer.BackColor = System.Drawing.Color.White
        Me.pnlCustomer.Controls.Add(Me.BtnLastOrderDt)
        Me.pnlCustomer.Controls.Add(Me.BtnSelect)
        Me.pnlCustomer.Controls.Add(Me.DTdate1)
        Me.pnlCustomer.Controls.Add(Me.Panel2)
        Me.pnlCustomer.Controls.Add(Me.Panel4)
        Me.pnlCustomer.Controls.Add(Me.TxtCusCode)
        Me.pnlCustomer.Controls.Add(Me.TxtCustom)
        Me.pnlCustomer.Controls.Add(Me.Panel80)
        Me.pnlCustomer.Controls.Add(Me.btnOK)
        Me.pnlCustomer.Controls.Add(Me.btnCclose)
        Me.pnlCustomer.Location = New System.Drawing.Point(1, -2)
        Me.pnlCustomer.Name = "pnlCustomer"
        Me.pnlCustomer.Size = New System.Drawing.Size(240, 276)
        '
        'BtnLastOrderDt
        '
        Me.BtnLastOrderDt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnLastOrderDt.ForeColor = System.Drawing.Color.Black
        Me.BtnLastOrderDt.Location = New System.Drawing.Point(150, 30)
        Me.BtnLastOrderDt.Name = "BtnLastOrderDt"
        Me.BtnLastOrderDt.Size = New System.Drawing.Size(85, 21)
        Me.BtnLastOrderDt.TabIndex = 176
        Me.BtnLastOrderDt.Text = "최종수주일"
        '
        'BtnSelect
        '
        Me.BtnSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnSelect.Location = New System.Drawing.Point(4, 250)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(85, 21)
        Me.BtnSelect.TabIndex = 172
        Me.BtnSelect.Text = "조회"
        '
        'DTdate1
        '
        Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTdate1.Location = New System.Drawing.Point(55, 30)
        Me.DTdate1.Name = "DTdate1"
        Me.DTdate1.Size = New System.Drawing.Size(90, 22)
        Me.DTdate1.TabIndex = 171
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(3, 31)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(48, 21)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(46, 19)
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 14)
        Me.Label1.Text = "납품일"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Location = New System.Drawing.Point(3, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(48, 21)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(46, 19)
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 14)
        Me.Label3.Text = "거래처"
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.TxtCusCode.Location = New System.Drawing.Point(215, 5)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(20, 21)
        Me.TxtCusCode.TabIndex = 112
        Me.TxtCusCode.Visible = False
        '
        'TxtCustom
        '
        Me.TxtCustom.BackColor = System.Drawing.Color.White
        Me.TxtCustom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCustom.ForeColor = System.Drawing.Color.Black
        Me.TxtCustom.Location = New System.Drawing.Point(55, 5)
        Me.TxtCustom.Name = "TxtCustom"
        Me.TxtCustom.Size = New System.Drawing.Size(174, 21)
        Me.TxtCustom.TabIndex = 110
        '
        'Panel80
        '
        Me.Panel80.BackColor = System.Drawing.Color.Teal
        Me.Panel80.Controls.Add(Me.DGOrderBook)
        Me.Panel80.Location = New System.Drawing.Point(3, 57)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(232, 188)
        '
        'DGOrderBook
        '
        Me.DGOrderBook.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGOrderBook.BackgroundColor = System.Drawing.Color.White
        Me.DGOrderBook.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGOrderBook.Location = New System.Drawing.Point(1, 1)
        Me.DGOrderBook.Name = "DGOrderBook"
        Me.DGOrderBook.Size = New System.Drawing.Size(230, 185)
        Me.DGOrderBook.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(120, 250)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(54, 21)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "선택"
        '
        'btnCclose
        '
        Me.btnCclose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCclose.ForeColor = System.Drawing.Color.Black
        Me.btnCclose.Location = New System.Drawing.Point(180, 250)
        Me.btnCclose.Name = "btnCclose"
        Me.btnCclose.Size = New System.Drawing.Size(54, 21)
        Me.btnCclose.TabIndex = 2
        Me.btnCclose.Text = "닫기"
        '
        'FrmPopOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(243, 277)
        Me.Controls.Add(Me.pnlCustomer)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPopOrder"
        Me.Text = "수주조회"
        Me.pnlCustomer.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel80.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCustomer As System.Windows.Forms.Panel
    Friend WithEvents Panel80 As System.Windows.Forms.Panel
    Friend WithEvents DGOrderBook As System.Windows.Forms.DataGrid
    Friend WithEvents btnCclose As System.Windows.Forms.Button
    Friend WithEvents TxtCustom As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTdate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents BtnLastOrderDt As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
