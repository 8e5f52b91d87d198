<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBcode
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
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
    '코드 편집기는 사용하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PnlMultyPro = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnSend = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TxtBcode = New System.Windows.Forms.TextBox
        Me.BtnClose = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.PnlMultyPro.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "스캐너"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "키보드"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "닫기"
        '
        'PnlMultyPro
        '
        Me.PnlMultyPro.BackColor = System.Drawing.Color.White
        Me.PnlMultyPro.Controls.Add(Me.Label1)
        Me.PnlMultyPro.Controls.Add(Me.BtnSend)
        Me.PnlMultyPro.Controls.Add(Me.Panel3)
        Me.PnlMultyPro.Controls.Add(Me.BtnClose)
        Me.PnlMultyPro.Location = New System.Drawing.Point(0, 0)
        Me.PnlMultyPro.Name = "PnlMultyPro"
        Me.PnlMultyPro.Size = New System.Drawing.Size(240, 298)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 146)
        Me.Label1.Text = "PDA를 PC와 연결하여 핸드스캐너로 사용 합니다." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Active Sync " & _
            "로 연결되었는지 확인하세요." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "바코드를 " & _
            "리딩하시면 PC로 전달 됩니다." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BtnSend
        '
        Me.BtnSend.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnSend.Location = New System.Drawing.Point(124, 269)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(54, 21)
        Me.BtnSend.TabIndex = 2
        Me.BtnSend.Text = "전송"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Teal
        Me.Panel3.Controls.Add(Me.TxtBcode)
        Me.Panel3.Location = New System.Drawing.Point(15, 46)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(210, 44)
        '
        'TxtBcode
        '
        Me.TxtBcode.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.TxtBcode.Location = New System.Drawing.Point(2, 2)
        Me.TxtBcode.Name = "TxtBcode"
        Me.TxtBcode.Size = New System.Drawing.Size(206, 39)
        Me.TxtBcode.TabIndex = 0
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BtnClose.Location = New System.Drawing.Point(181, 269)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(54, 21)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "닫기"
        '
        'FrmBcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(285, 400)
        Me.Controls.Add(Me.PnlMultyPro)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmBcode"
        Me.Text = "스캐너"
        Me.PnlMultyPro.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMultyPro As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSend As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TxtBcode As System.Windows.Forms.TextBox
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel

End Class
