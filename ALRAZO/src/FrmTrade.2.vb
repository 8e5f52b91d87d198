Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form


#Region " Windows 폼 디자이너에서 생성한 코드 "

    '참고: 다음 프로시저는 Windows 폼 디자이너에 필요합니다.
    '수정하려면 Windows 폼 디자이너를 사용하십시오. 
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTrade))
      Me.mainMenu1 = New System.Windows.Forms.MainMenu
      Me.MenuItem1 = New System.Windows.Forms.MenuItem
      Me.MenuItem4 = New System.Windows.Forms.MenuItem
      Me.MenuItem5 = New System.Windows.Forms.MenuItem
      Me.MenuItem6 = New System.Windows.Forms.MenuItem
      Me.MenuItem7 = New System.Windows.Forms.MenuItem
      Me.MenuItem8 = New System.Windows.Forms.MenuItem
      Me.MenuItem2 = New System.Windows.Forms.MenuItem
      Me.MenuItem3 = New System.Windows.Forms.MenuItem
      Me.PnlMain = New System.Windows.Forms.Panel
      Me.ChkAll = New System.Windows.Forms.CheckBox
      Me.btnDel = New System.Windows.Forms.Button
      Me.BtnPrint = New System.Windows.Forms.Button
      Me.Panel12 = New System.Windows.Forms.Panel
      Me.Panel13 = New System.Windows.Forms.Panel
      Me.Label9 = New System.Windows.Forms.Label
      Me.Panel10 = New System.Windows.Forms.Panel
      Me.Panel11 = New System.Windows.Forms.Panel
      Me.Label8 = New System.Windows.Forms.Label
      Me.Panel8 = New System.Windows.Forms.Panel
      Me.Panel9 = New System.Windows.Forms.Panel
      Me.Label7 = New System.Windows.Forms.Label
      Me.DTdate2 = New System.Windows.Forms.DateTimePicker
      Me.DTdate1 = New System.Windows.Forms.DateTimePicker
      Me.BtnCls = New System.Windows.Forms.Button
      Me.Panel63 = New System.Windows.Forms.Panel
      Me.BtnChk = New System.Windows.Forms.Button
      Me.DGTradeSearch = New System.Windows.Forms.DataGrid
      Me.BtnTxtClear2 = New System.Windows.Forms.Button
      Me.txtCCode = New System.Windows.Forms.TextBox
      Me.btnCSearch = New System.Windows.Forms.Button
      Me.txtCName = New System.Windows.Forms.TextBox
      Me.CmbGubun = New System.Windows.Forms.ComboBox
      Me.btnSearch = New System.Windows.Forms.Button
      Me.Label86 = New System.Windows.Forms.Label
      Me.PnlSelect = New System.Windows.Forms.Panel
      Me.PicSelect = New System.Windows.Forms.PictureBox
      Me.Timer1 = New System.Windows.Forms.Timer
      Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
      Me.PictureBox = New System.Windows.Forms.PictureBox
      Me.chkOrderClsCode = New System.Windows.Forms.CheckBox
      Me.PnlMain.SuspendLayout()
      Me.Panel12.SuspendLayout()
      Me.Panel13.SuspendLayout()
      Me.Panel10.SuspendLayout()
      Me.Panel11.SuspendLayout()
      Me.Panel8.SuspendLayout()
      Me.Panel9.SuspendLayout()
      Me.Panel63.SuspendLayout()
      Me.PnlSelect.SuspendLayout()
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
      Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
      Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
      Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
      Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
      Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
      Me.MenuItem1.Text = "매입/매출 조회"
      '
      'MenuItem4
      '
      Me.MenuItem4.Text = "기초관리"
      '
      'MenuItem5
      '
      Me.MenuItem5.Text = "등록관리"
      '
      'MenuItem6
      '
      Me.MenuItem6.Text = "처리내역"
      '
      'MenuItem7
      '
      Me.MenuItem7.Text = "그리드저장"
      '
      'MenuItem8
      '
      Me.MenuItem8.Text = "사업장출고"
      '
      'MenuItem2
      '
      Me.MenuItem2.Text = "키보드"
      '
      'MenuItem3
      '
      Me.MenuItem3.Text = "닫기"
      '
      'PnlMain
      '
      Me.PnlMain.BackColor = System.Drawing.Color.White
      Me.PnlMain.Controls.Add(Me.chkOrderClsCode)
      Me.PnlMain.Controls.Add(Me.ChkAll)
      Me.PnlMain.Controls.Add(Me.btnDel)
      Me.PnlMain.Controls.Add(Me.BtnPrint)
      Me.PnlMain.Controls.Add(Me.Panel12)
      Me.PnlMain.Controls.Add(Me.Panel10)
      Me.PnlMain.Controls.Add(Me.Panel8)
      Me.PnlMain.Controls.Add(Me.DTdate2)
      Me.PnlMain.Controls.Add(Me.DTdate1)
      Me.PnlMain.Controls.Add(Me.BtnCls)
      Me.PnlMain.Controls.Add(Me.Panel63)
      Me.PnlMain.Controls.Add(Me.BtnTxtClear2)
      Me.PnlMain.Controls.Add(Me.txtCCode)
      Me.PnlMain.Controls.Add(Me.btnCSearch)
      Me.PnlMain.Controls.Add(Me.txtCName)
      Me.PnlMain.Controls.Add(Me.CmbGubun)
      Me.PnlMain.Controls.Add(Me.btnSearch)
      Me.PnlMain.Controls.Add(Me.Label86)
      Me.PnlMain.Location = New System.Drawing.Point(0, 0)
      Me.PnlMain.Name = "PnlMain"
      Me.PnlMain.Size = New System.Drawing.Size(240, 296)
      '
      'ChkAll
      '
      Me.ChkAll.ForeColor = System.Drawing.Color.Black
      Me.ChkAll.Location = New System.Drawing.Point(152, 31)
      Me.ChkAll.Name = "ChkAll"
      Me.ChkAll.Size = New System.Drawing.Size(83, 18)
      Me.ChkAll.TabIndex = 111
      Me.ChkAll.Text = "전체내역"
      '
      'btnDel
      '
      Me.btnDel.BackColor = System.Drawing.Color.LightSteelBlue
      Me.btnDel.ForeColor = System.Drawing.Color.Black
      Me.btnDel.Location = New System.Drawing.Point(65, 272)
      Me.btnDel.Name = "btnDel"
      Me.btnDel.Size = New System.Drawing.Size(55, 21)
      Me.btnDel.TabIndex = 104
      Me.btnDel.Text = "삭제"
      '
      'BtnPrint
      '
      Me.BtnPrint.BackColor = System.Drawing.Color.LightSteelBlue
      Me.BtnPrint.ForeColor = System.Drawing.Color.Black
      Me.BtnPrint.Location = New System.Drawing.Point(122, 272)
      Me.BtnPrint.Name = "BtnPrint"
      Me.BtnPrint.Size = New System.Drawing.Size(57, 21)
      Me.BtnPrint.TabIndex = 97
      Me.BtnPrint.Text = "영수증"
      '
      'Panel12
      '
      Me.Panel12.BackColor = System.Drawing.Color.Black
      Me.Panel12.Controls.Add(Me.Panel13)
      Me.Panel12.Location = New System.Drawing.Point(4, 75)
      Me.Panel12.Name = "Panel12"
      Me.Panel12.Size = New System.Drawing.Size(35, 21)
      '
      'Panel13
      '
      Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
      Me.Panel13.Controls.Add(Me.Label9)
      Me.Panel13.Location = New System.Drawing.Point(1, 1)
      Me.Panel13.Name = "Panel13"
      Me.Panel13.Size = New System.Drawing.Size(33, COL_적재위치)
      '
      'Label9
      '
      Me.Label9.ForeColor = System.Drawing.Color.Black
      Me.Label9.Location = New System.Drawing.Point(2, 2)
      Me.Label9.Name = "Label9"
      Me.Label9.Size = New System.Drawing.Size(30, COL_거래처코드)
      Me.Label9.Text = "상호"
      '
      'Panel10
      '
      Me.Panel10.BackColor = System.Drawing.Color.Black
      Me.Panel10.Controls.Add(Me.Panel11)
      Me.Panel10.Location = New System.Drawing.Point(4, 52)
      Me.Panel10.Name = "Panel10"
      Me.Panel10.Size = New System.Drawing.Size(35, 21)
      '
      'Panel11
      '
      Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
      Me.Panel11.Controls.Add(Me.Label8)
      Me.Panel11.Location = New System.Drawing.Point(1, 1)
      Me.Panel11.Name = "Panel11"
      Me.Panel11.Size = New System.Drawing.Size(33, COL_적재위치)
      '
      'Label8
      '
      Me.Label8.ForeColor = System.Drawing.Color.Black
      Me.Label8.Location = New System.Drawing.Point(2, 2)
      Me.Label8.Name = "Label8"
      Me.Label8.Size = New System.Drawing.Size(30, COL_거래처코드)
      Me.Label8.Text = "일자"
      '
      'Panel8
      '
      Me.Panel8.BackColor = System.Drawing.Color.Black
      Me.Panel8.Controls.Add(Me.Panel9)
      Me.Panel8.Location = New System.Drawing.Point(4, 29)
      Me.Panel8.Name = "Panel8"
      Me.Panel8.Size = New System.Drawing.Size(35, 21)
      '
      'Panel9
      '
      Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
      Me.Panel9.Controls.Add(Me.Label7)
      Me.Panel9.Location = New System.Drawing.Point(1, 1)
      Me.Panel9.Name = "Panel9"
      Me.Panel9.Size = New System.Drawing.Size(33, COL_적재위치)
      '
      'Label7
      '
      Me.Label7.ForeColor = System.Drawing.Color.Black
      Me.Label7.Location = New System.Drawing.Point(2, 2)
      Me.Label7.Name = "Label7"
      Me.Label7.Size = New System.Drawing.Size(30, COL_거래처코드)
      Me.Label7.Text = "구분"
      '
      'DTdate2
      '
      Me.DTdate2.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.DTdate2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.DTdate2.Format = System.Windows.Forms.DateTimePickerFormat.Short
      Me.DTdate2.Location = New System.Drawing.Point(149, 52)
      Me.DTdate2.Name = "DTdate2"
      Me.DTdate2.Size = New System.Drawing.Size(88, 22)
      Me.DTdate2.TabIndex = 93
      Me.DTdate2.Value = New Date(2008, 3, COL_부가세, 0, 0, 0, 0)
      '
      'DTdate1
      '
      Me.DTdate1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.DTdate1.Format = System.Windows.Forms.DateTimePickerFormat.Short
      Me.DTdate1.Location = New System.Drawing.Point(41, 52)
      Me.DTdate1.Name = "DTdate1"
      Me.DTdate1.Size = New System.Drawing.Size(88, 22)
      Me.DTdate1.TabIndex = 92
      '
      'BtnCls
      '
      Me.BtnCls.BackColor = System.Drawing.Color.LightSteelBlue
      Me.BtnCls.ForeColor = System.Drawing.Color.Black
      Me.BtnCls.Location = New System.Drawing.Point(181, 272)
      Me.BtnCls.Name = "BtnCls"
      Me.BtnCls.Size = New System.Drawing.Size(54, 21)
      Me.BtnCls.TabIndex = 81
      Me.BtnCls.Text = "닫기"
      '
      'Panel63
      '
      Me.Panel63.BackColor = System.Drawing.Color.LightSeaGreen
      Me.Panel63.Controls.Add(Me.BtnChk)
      Me.Panel63.Controls.Add(Me.DGTradeSearch)
      Me.Panel63.Location = New System.Drawing.Point(4, 118)
      Me.Panel63.Name = "Panel63"
      Me.Panel63.Size = New System.Drawing.Size(232, 148)
      '
      'BtnChk
      '
      Me.BtnChk.ForeColor = System.Drawing.Color.Black
      Me.BtnChk.Location = New System.Drawing.Point(24, 3)
      Me.BtnChk.Name = "BtnChk"
      Me.BtnChk.Size = New System.Drawing.Size(COL_바코드, COL_적재위치)
      Me.BtnChk.TabIndex = 163
      Me.BtnChk.Text = "C"
      '
      'DGTradeSearch
      '
      Me.DGTradeSearch.BackgroundColor = System.Drawing.Color.White
      Me.DGTradeSearch.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.DGTradeSearch.Location = New System.Drawing.Point(2, 2)
      Me.DGTradeSearch.Name = "DGTradeSearch"
      Me.DGTradeSearch.Size = New System.Drawing.Size(228, 143)
      Me.DGTradeSearch.TabIndex = 28
      '
      'BtnTxtClear2
      '
      Me.BtnTxtClear2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
      Me.BtnTxtClear2.ForeColor = System.Drawing.Color.Red
      Me.BtnTxtClear2.Location = New System.Drawing.Point(184, 75)
      Me.BtnTxtClear2.Name = "BtnTxtClear2"
      Me.BtnTxtClear2.Size = New System.Drawing.Size(COL_사업장코드, 21)
      Me.BtnTxtClear2.TabIndex = 78
      Me.BtnTxtClear2.Text = "C"
      '
      'txtCCode
      '
      Me.txtCCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.txtCCode.Location = New System.Drawing.Point(145, 75)
      Me.txtCCode.Name = "txtCCode"
      Me.txtCCode.Size = New System.Drawing.Size(37, 21)
      Me.txtCCode.TabIndex = COL_창고코드
      Me.txtCCode.Visible = False
      '
      'btnCSearch
      '
      Me.btnCSearch.BackColor = System.Drawing.Color.SkyBlue
      Me.btnCSearch.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnCSearch.ForeColor = System.Drawing.Color.Black
      Me.btnCSearch.Location = New System.Drawing.Point(201, 75)
      Me.btnCSearch.Name = "btnCSearch"
      Me.btnCSearch.Size = New System.Drawing.Size(36, 21)
      Me.btnCSearch.TabIndex = COL_거래번호
      Me.btnCSearch.Text = "검색"
      '
      'txtCName
      '
      Me.txtCName.BackColor = System.Drawing.Color.White
      Me.txtCName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
      Me.txtCName.ForeColor = System.Drawing.Color.Black
      Me.txtCName.Location = New System.Drawing.Point(41, 75)
      Me.txtCName.Name = "txtCName"
      Me.txtCName.Size = New System.Drawing.Size(141, 21)
      Me.txtCName.TabIndex = 18
      '
      'CmbGubun
      '
      Me.CmbGubun.Location = New System.Drawing.Point(41, 29)
      Me.CmbGubun.Name = "CmbGubun"
      Me.CmbGubun.Size = New System.Drawing.Size(108, 23)
      Me.CmbGubun.TabIndex = COL_거래시간
      '
      'btnSearch
      '
      Me.btnSearch.BackColor = System.Drawing.Color.LightSteelBlue
      Me.btnSearch.ForeColor = System.Drawing.Color.Black
      Me.btnSearch.Location = New System.Drawing.Point(7, 272)
      Me.btnSearch.Name = "btnSearch"
      Me.btnSearch.Size = New System.Drawing.Size(56, 21)
      Me.btnSearch.TabIndex = 25
      Me.btnSearch.Text = "조회"
      '
      'Label86
      '
      Me.Label86.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
      Me.Label86.Location = New System.Drawing.Point(130, 53)
      Me.Label86.Name = "Label86"
      Me.Label86.Size = New System.Drawing.Size(COL_적재위치, COL_적재위치)
      Me.Label86.Text = "~"
      '
      'PnlSelect
      '
      Me.PnlSelect.BackColor = System.Drawing.Color.White
      Me.PnlSelect.Controls.Add(Me.PicSelect)
      Me.PnlSelect.Location = New System.Drawing.Point(112, 385)
      Me.PnlSelect.Name = "PnlSelect"
      Me.PnlSelect.Size = New System.Drawing.Size(150, 42)
      Me.PnlSelect.Visible = False
      '
      'PicSelect
      '
      Me.PicSelect.Image = CType(resources.GetObject("PicSelect.Image"), System.Drawing.Image)
      Me.PicSelect.Location = New System.Drawing.Point(0, 0)
      Me.PicSelect.Name = "PicSelect"
      Me.PicSelect.Size = New System.Drawing.Size(150, 42)
      Me.PicSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
      '
      'PictureBox
      '
      Me.PictureBox.Location = New System.Drawing.Point(280, 68)
      Me.PictureBox.Name = "PictureBox"
      Me.PictureBox.Size = New System.Drawing.Size(194, 200)
      '
      'chkOrderClsCode
      '
      Me.chkOrderClsCode.Location = New System.Drawing.Point(3, 97)
      Me.chkOrderClsCode.Name = "chkOrderClsCode"
      Me.chkOrderClsCode.Size = New System.Drawing.Size(146, COL_거래시간)
      Me.chkOrderClsCode.TabIndex = 117
      Me.chkOrderClsCode.Text = "상품분류별 보기"
      '
      'FrmTrade
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
      Me.BackColor = System.Drawing.Color.White
      Me.ClientSize = New System.Drawing.Size(498, 489)
      Me.Controls.Add(Me.PictureBox)
      Me.Controls.Add(Me.PnlSelect)
      Me.Controls.Add(Me.PnlMain)
      Me.MaximizeBox = False
      Me.Menu = Me.mainMenu1
      Me.MinimizeBox = False
      Me.Name = "FrmTrade"
      Me.Text = "처리내역"
      Me.PnlMain.ResumeLayout(False)
      Me.Panel12.ResumeLayout(False)
      Me.Panel13.ResumeLayout(False)
      Me.Panel10.ResumeLayout(False)
      Me.Panel11.ResumeLayout(False)
      Me.Panel8.ResumeLayout(False)
      Me.Panel9.ResumeLayout(False)
      Me.Panel63.ResumeLayout(False)
      Me.PnlSelect.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub

#End Region

End Class
