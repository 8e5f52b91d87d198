<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProdFind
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
        Me.pnlProduct = New System.Windows.Forms.Panel()
        Me.chkFindOnlySet = New System.Windows.Forms.CheckBox()
        Me.lnklblKeyboard = New System.Windows.Forms.LinkLabel()
        Me.btnTxtClear = New System.Windows.Forms.Button()
        Me.txtLoadplace = New System.Windows.Forms.TextBox()
        Me.cmbLimit = New System.Windows.Forms.ComboBox()
        Me.PnlChoSungPro = New System.Windows.Forms.Panel()
        Me.BtnStrPro14 = New System.Windows.Forms.Button()
        Me.BtnStrPro13 = New System.Windows.Forms.Button()
        Me.BtnStrPro12 = New System.Windows.Forms.Button()
        Me.BtnStrPro11 = New System.Windows.Forms.Button()
        Me.BtnStrPro10 = New System.Windows.Forms.Button()
        Me.BtnStrPro09 = New System.Windows.Forms.Button()
        Me.BtnStrPro08 = New System.Windows.Forms.Button()
        Me.BtnStrPro07 = New System.Windows.Forms.Button()
        Me.BtnStrPro06 = New System.Windows.Forms.Button()
        Me.BtnStrPro05 = New System.Windows.Forms.Button()
        Me.BtnStrPro04 = New System.Windows.Forms.Button()
        Me.BtnStrPro03 = New System.Windows.Forms.Button()
        Me.BtnStrPro02 = New System.Windows.Forms.Button()
        Me.BtnStrPro01 = New System.Windows.Forms.Button()
        Me.BtnMultiSave = New System.Windows.Forms.Button()
        Me.BtnProSelect = New System.Windows.Forms.Button()
        Me.CmbGubun = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel82 = New System.Windows.Forms.Panel()
        Me.DGProduct = New System.Windows.Forms.DataGrid()
        Me.btnPclose = New System.Windows.Forms.Button()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.pnlProduct.SuspendLayout()
        Me.PnlChoSungPro.SuspendLayout()
        Me.Panel82.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlProduct
        '
        Me.pnlProduct.BackColor = System.Drawing.Color.White
        Me.pnlProduct.Controls.Add(Me.chkFindOnlySet)
        Me.pnlProduct.Controls.Add(Me.lnklblKeyboard)
        Me.pnlProduct.Controls.Add(Me.btnTxtClear)
        Me.pnlProduct.Controls.Add(Me.txtLoadplace)
        Me.pnlProduct.Controls.Add(Me.cmbLimit)
        Me.pnlProduct.Controls.Add(Me.PnlChoSungPro)
        Me.pnlProduct.Controls.Add(Me.BtnMultiSave)
        Me.pnlProduct.Controls.Add(Me.BtnProSelect)
        Me.pnlProduct.Controls.Add(Me.CmbGubun)
        Me.pnlProduct.Controls.Add(Me.Label1)
        Me.pnlProduct.Controls.Add(Me.Label28)
        Me.pnlProduct.Controls.Add(Me.Panel82)
        Me.pnlProduct.Controls.Add(Me.btnPclose)
        Me.pnlProduct.Location = New System.Drawing.Point(1, -2)
        Me.pnlProduct.Name = "pnlProduct"
        Me.pnlProduct.Size = New System.Drawing.Size(240, 298)
        '
        'chkFindOnlySet
        '
        Me.chkFindOnlySet.Enabled = False
        Me.chkFindOnlySet.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.chkFindOnlySet.Location = New System.Drawing.Point(4, 77)
        Me.chkFindOnlySet.Name = "chkFindOnlySet"
        Me.chkFindOnlySet.Size = New System.Drawing.Size(148, 20)
        Me.chkFindOnlySet.TabIndex = 120
        Me.chkFindOnlySet.Text = "세트상품만 조회"
        '
        'lnklblKeyboard
        '
        Me.lnklblKeyboard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lnklblKeyboard.Location = New System.Drawing.Point(181, 52)
        Me.lnklblKeyboard.Name = "lnklblKeyboard"
        Me.lnklblKeyboard.Size = New System.Drawing.Size(55, 23)
        Me.lnklblKeyboard.TabIndex = 115
        Me.lnklblKeyboard.Text = "키보드"
        Me.lnklblKeyboard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnTxtClear
        '
        Me.btnTxtClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnTxtClear.ForeColor = System.Drawing.Color.Red
        Me.btnTxtClear.Location = New System.Drawing.Point(165, 52)
        Me.btnTxtClear.Name = "btnTxtClear"
        Me.btnTxtClear.Size = New System.Drawing.Size(13, 23)
        Me.btnTxtClear.TabIndex = 114
        Me.btnTxtClear.Text = "C"
        '
        'txtLoadplace
        '
        Me.txtLoadplace.Location = New System.Drawing.Point(59, 52)
        Me.txtLoadplace.Name = "txtLoadplace"
        Me.txtLoadplace.Size = New System.Drawing.Size(103, 23)
        Me.txtLoadplace.TabIndex = 109
        '
        'cmbLimit
        '
        Me.cmbLimit.Items.Add("50건")
        Me.cmbLimit.Items.Add("100건")
        Me.cmbLimit.Items.Add("200건")
        Me.cmbLimit.Items.Add("500건")
        Me.cmbLimit.Location = New System.Drawing.Point(8, 249)
        Me.cmbLimit.Name = "cmbLimit"
        Me.cmbLimit.Size = New System.Drawing.Size(59, 23)
        Me.cmbLimit.TabIndex = 104
        '
        'PnlChoSungPro
        '
        Me.PnlChoSungPro.BackColor = System.Drawing.Color.White
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro14)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro13)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro12)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro11)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro10)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro09)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro08)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro07)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro06)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro05)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro04)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro03)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro02)
        Me.PnlChoSungPro.Controls.Add(Me.BtnStrPro01)
        Me.PnlChoSungPro.Location = New System.Drawing.Point(4, 5)
        Me.PnlChoSungPro.Name = "PnlChoSungPro"
        Me.PnlChoSungPro.Size = New System.Drawing.Size(232, 21)
        '
        'BtnStrPro14
        '
        Me.BtnStrPro14.Location = New System.Drawing.Point(212, 2)
        Me.BtnStrPro14.Name = "BtnStrPro14"
        Me.BtnStrPro14.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro14.TabIndex = 36
        Me.BtnStrPro14.Text = "ㅎ"
        '
        'BtnStrPro13
        '
        Me.BtnStrPro13.Location = New System.Drawing.Point(196, 2)
        Me.BtnStrPro13.Name = "BtnStrPro13"
        Me.BtnStrPro13.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro13.TabIndex = 35
        Me.BtnStrPro13.Text = "ㅍ"
        '
        'BtnStrPro12
        '
        Me.BtnStrPro12.Location = New System.Drawing.Point(180, 2)
        Me.BtnStrPro12.Name = "BtnStrPro12"
        Me.BtnStrPro12.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro12.TabIndex = 34
        Me.BtnStrPro12.Text = "ㅌ"
        '
        'BtnStrPro11
        '
        Me.BtnStrPro11.Location = New System.Drawing.Point(164, 2)
        Me.BtnStrPro11.Name = "BtnStrPro11"
        Me.BtnStrPro11.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro11.TabIndex = 33
        Me.BtnStrPro11.Text = "ㅋ"
        '
        'BtnStrPro10
        '
        Me.BtnStrPro10.Location = New System.Drawing.Point(148, 2)
        Me.BtnStrPro10.Name = "BtnStrPro10"
        Me.BtnStrPro10.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro10.TabIndex = 32
        Me.BtnStrPro10.Text = "ㅊ"
        '
        'BtnStrPro09
        '
        Me.BtnStrPro09.Location = New System.Drawing.Point(132, 2)
        Me.BtnStrPro09.Name = "BtnStrPro09"
        Me.BtnStrPro09.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro09.TabIndex = 31
        Me.BtnStrPro09.Text = "ㅈ"
        '
        'BtnStrPro08
        '
        Me.BtnStrPro08.Location = New System.Drawing.Point(116, 2)
        Me.BtnStrPro08.Name = "BtnStrPro08"
        Me.BtnStrPro08.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro08.TabIndex = 30
        Me.BtnStrPro08.Text = "ㅇ"
        '
        'BtnStrPro07
        '
        Me.BtnStrPro07.Location = New System.Drawing.Point(100, 2)
        Me.BtnStrPro07.Name = "BtnStrPro07"
        Me.BtnStrPro07.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro07.TabIndex = 29
        Me.BtnStrPro07.Text = "ㅅ"
        '
        'BtnStrPro06
        '
        Me.BtnStrPro06.Location = New System.Drawing.Point(84, 2)
        Me.BtnStrPro06.Name = "BtnStrPro06"
        Me.BtnStrPro06.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro06.TabIndex = 28
        Me.BtnStrPro06.Text = "ㅂ"
        '
        'BtnStrPro05
        '
        Me.BtnStrPro05.Location = New System.Drawing.Point(68, 2)
        Me.BtnStrPro05.Name = "BtnStrPro05"
        Me.BtnStrPro05.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro05.TabIndex = 27
        Me.BtnStrPro05.Text = "ㅁ"
        '
        'BtnStrPro04
        '
        Me.BtnStrPro04.Location = New System.Drawing.Point(52, 2)
        Me.BtnStrPro04.Name = "BtnStrPro04"
        Me.BtnStrPro04.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro04.TabIndex = 26
        Me.BtnStrPro04.Text = "ㄹ"
        '
        'BtnStrPro03
        '
        Me.BtnStrPro03.Location = New System.Drawing.Point(36, 2)
        Me.BtnStrPro03.Name = "BtnStrPro03"
        Me.BtnStrPro03.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro03.TabIndex = 25
        Me.BtnStrPro03.Text = "ㄷ"
        '
        'BtnStrPro02
        '
        Me.BtnStrPro02.Location = New System.Drawing.Point(20, 2)
        Me.BtnStrPro02.Name = "BtnStrPro02"
        Me.BtnStrPro02.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro02.TabIndex = 24
        Me.BtnStrPro02.Text = "ㄴ"
        '
        'BtnStrPro01
        '
        Me.BtnStrPro01.Location = New System.Drawing.Point(4, 2)
        Me.BtnStrPro01.Name = "BtnStrPro01"
        Me.BtnStrPro01.Size = New System.Drawing.Size(16, 18)
        Me.BtnStrPro01.TabIndex = 23
        Me.BtnStrPro01.Text = "ㄱ"
        '
        'BtnMultiSave
        '
        Me.BtnMultiSave.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnMultiSave.ForeColor = System.Drawing.Color.Black
        Me.BtnMultiSave.Location = New System.Drawing.Point(104, 251)
        Me.BtnMultiSave.Name = "BtnMultiSave"
        Me.BtnMultiSave.Size = New System.Drawing.Size(76, 21)
        Me.BtnMultiSave.TabIndex = 101
        Me.BtnMultiSave.Text = "다중처리"
        Me.BtnMultiSave.Visible = False
        '
        'BtnProSelect
        '
        Me.BtnProSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnProSelect.ForeColor = System.Drawing.Color.Black
        Me.BtnProSelect.Location = New System.Drawing.Point(181, 26)
        Me.BtnProSelect.Name = "BtnProSelect"
        Me.BtnProSelect.Size = New System.Drawing.Size(54, 23)
        Me.BtnProSelect.TabIndex = 96
        Me.BtnProSelect.Text = "조회"
        '
        'CmbGubun
        '
        Me.CmbGubun.Location = New System.Drawing.Point(59, 26)
        Me.CmbGubun.Name = "CmbGubun"
        Me.CmbGubun.Size = New System.Drawing.Size(121, 23)
        Me.CmbGubun.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.Text = "적재위치"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(4, 29)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(54, 15)
        Me.Label28.Text = "소분류"
        '
        'Panel82
        '
        Me.Panel82.BackColor = System.Drawing.Color.Teal
        Me.Panel82.Controls.Add(Me.DGProduct)
        Me.Panel82.Location = New System.Drawing.Point(4, 100)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Size = New System.Drawing.Size(232, 147)
        '
        'DGProduct
        '
        Me.DGProduct.BackgroundColor = System.Drawing.Color.White
        Me.DGProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.DGProduct.Location = New System.Drawing.Point(2, 3)
        Me.DGProduct.Name = "DGProduct"
        Me.DGProduct.Size = New System.Drawing.Size(228, 142)
        Me.DGProduct.TabIndex = 3
        '
        'btnPclose
        '
        Me.btnPclose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnPclose.ForeColor = System.Drawing.Color.Black
        Me.btnPclose.Location = New System.Drawing.Point(181, 251)
        Me.btnPclose.Name = "btnPclose"
        Me.btnPclose.Size = New System.Drawing.Size(54, 21)
        Me.btnPclose.TabIndex = 1
        Me.btnPclose.Text = "닫기"
        '
        'FrmProdFind
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(242, 294)
        Me.Controls.Add(Me.pnlProduct)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmProdFind"
        Me.Text = "상품 검색"
        Me.pnlProduct.ResumeLayout(False)
        Me.PnlChoSungPro.ResumeLayout(False)
        Me.Panel82.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlProduct As System.Windows.Forms.Panel
    Friend WithEvents PnlChoSungPro As System.Windows.Forms.Panel
    Friend WithEvents BtnStrPro14 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro13 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro12 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro11 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro10 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro09 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro08 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro07 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro06 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro05 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro04 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro03 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro02 As System.Windows.Forms.Button
    Friend WithEvents BtnStrPro01 As System.Windows.Forms.Button
    Friend WithEvents BtnMultiSave As System.Windows.Forms.Button
    Friend WithEvents BtnProSelect As System.Windows.Forms.Button
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel82 As System.Windows.Forms.Panel
    Friend WithEvents DGProduct As System.Windows.Forms.DataGrid
    Friend WithEvents btnPclose As System.Windows.Forms.Button
    Friend WithEvents cmbLimit As System.Windows.Forms.ComboBox
    Friend WithEvents txtLoadplace As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTxtClear As System.Windows.Forms.Button
    Friend WithEvents lnklblKeyboard As System.Windows.Forms.LinkLabel
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents chkFindOnlySet As System.Windows.Forms.CheckBox
End Class
