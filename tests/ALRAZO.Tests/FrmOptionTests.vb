Imports System.Runtime.InteropServices

''' <summary>
''' 환경설정 (FrmOption): each page shows the saved options, saves them under the keys that
''' Option_Check and the screens read, and the printer test, terminal certification and CDMA settings.
''' </summary>
Public Class FrmOptionTests
    ''' <summary>
    ''' StubSetVanApproval switches whether certification through this library is approved. At 0 the
    ''' terminal test's first click is refused, and 1 is set only around its second click.
    ''' </summary>
    <DllImport("EVC_SIGN_ADSL.dll")>
    Private Shared Sub StubSetVanApproval(ByVal approve As Integer)
    End Sub

    ''' <summary>
    ''' f is the screen under test and every helper shares it. Open replaces it, so after Reopen the
    ''' assertions read values that the save wrote into new controls, not the ones just typed.
    ''' </summary>
    Private f As FrmOption

    ''' <summary>Opens the screen as FrmMain's menu does and shows one page.</summary>
    Private Sub Open(ByVal page As Func(Of FrmOption, Button))
        ' The form is built and shown through Ui.Run, then the page button is clicked. Each test
        ' works on the one page whose panel that button brings up.
        f = Ui.Run(Function()
                       Dim x As New FrmOption
                       x.Show()
                       Return x
                   End Function)
        Click(page(f))
    End Sub

    Private Sub Reopen(ByVal page As Func(Of FrmOption, Button))
        ' The old instance is closed before f is replaced, so only one FrmOption is open at a
        ' time.
        Ui.Run(Sub() f.Close())
        Open(page)
    End Sub

    ''' <summary>A control by its name (the Private ones included).</summary>
    Private Function C(ByVal name As String) As Object
        ' Controls.Find with True also searches nested panels, and index 0 throws if no control
        ' has the name. The result is returned as Object, so callers' .Text, .Checked and
        ' .SelectedIndex are bound late.
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Sub Click(ByVal b As Button)
        ' PerformClick runs the button's Click handler as a user's click would, including the page
        ' switches and the saves.
        Ui.Run(Sub() b.PerformClick())
    End Sub

    ''' <summary>A tap on a check box (its Click handler runs, as on the terminal).</summary>
    Private Sub Tap(ByVal box As CheckBox)
        ' OnClick is protected, hence reflection. Unlike setting Checked, it both flips the state
        ' and raises Click, so the handlers that warn, ask or enable other boxes run.
        Ui.Run(Sub() GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty}))
    End Sub

    Private Sub Offices()
        ' Only these two offices exist, so the office list is its fixed 0 entry plus 1 본사 and 2
        ' 지점. Office 1 carries the only registration number, which the card page shows.
        Behind.Clear("office")
        Behind.Sql("INSERT INTO office (code, compname, compsn) VALUES (1, '본사', '123-45-67890'), (2, '지점', '')")
    End Sub

    <Fact>
    Public Sub OpensWithItsListsAndClosesFromTheMenu()
        Behind.Login()
        Offices()
        Open(Function(x) x.btnPritenOpt)
        Assert.True(f.pnlPrint.Visible)
        ' List contents are checked by position because the saved options keep positions, as the
        ' indices read back after a save show.
        Assert.Equal("M3 MC-8800p", f.CmbPda.Items(3))
        Assert.Equal("WooSim(반품별도)", f.m_cboCtrlSetPrinter.Items(8))
        ' The office list starts with its 0 entry, then one entry per office row, written as code
        ' and name.
        Assert.Equal({"0 소속사업장", "1 본사", "2 지점"}, CType(C("CmbOffice"), ComboBox).Items.Cast(Of String)())
        Click(f.BtnOptCard)
        Assert.Equal({"선택안함", "VAN", "PG"}, f.CmbCardKind.Items.Cast(Of String)())
        Assert.Equal("123-45-67890", C("TxtOfficeCompNo").Text)
        ' MenuItem2 leaves InputPanel1 enabled here, and MenuItem3 closes and disposes the form.
        Ui.Run(Sub() f.MenuItem2.PerformClick())
        Assert.True(f.InputPanel1.Enabled)
        Ui.Run(Sub() f.MenuItem3.PerformClick())
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub PrintPageIsSavedUnderTheKeysItReads()
        Behind.Login()
        Offices()
        Open(Function(x) x.btnPritenOpt)
        Ui.Run(Sub()
                   ' CmbOffice index 2 is office 2 (지점), which is why SelectGongOfficeCode_Opt
                   ' reads 2 after the save.
                   f.CmbPda.SelectedIndex = 2
                   f.m_cboCtrlSetPrinter.SelectedIndex = 8
                   f.m_cboCtrlSetPort.SelectedIndex = 3
                   f.m_cboCtrlBaud.SelectedIndex = 4
                   f.txtPrintTitle.Text = "거래명세표"
                   f.CmbPrintBlank.SelectedIndex = 3
                   f.ChkPrtSainVeiw.Checked = False
                   C("CmbOffice").SelectedIndex = 2
               End Sub)
        Click(f.BtnOptSave_Print)
        ' Each global is turned to text so that values of mixed types compare in one array.
        ' OPT_iPDAKind keeps the PDA list index, and SelectGongOfficeCode_Opt keeps the office
        ' code.
        Assert.Equal({"2", "거래명세표", "3", "False", "2"}, {OPT_iPDAKind, OPT_PrtTitle, OPT_PrtBlank, OPT_PrtSainVeiw, SelectGongOfficeCode_Opt}.Select(Function(o) CStr(o)))
        Assert.True(f.PnlSave.Visible)
        ' PnlSave is the save notice and is hidden on the timer's tick after g_nTimerTime. The
        ' extra 300 gives the tick room to run before the check.
        Ui.Pump(g_nTimerTime + 300)
        Assert.False(f.PnlSave.Visible)
        Reopen(Function(x) x.btnPritenOpt)
        Assert.Equal({2, 8, 3, 4, 3, 2}, Ui.Run(Function() {f.CmbPda, f.m_cboCtrlSetPrinter, f.m_cboCtrlSetPort, f.m_cboCtrlBaud, f.CmbPrintBlank, C("CmbOffice")}.Select(Function(b) b.SelectedIndex).ToArray()))
        Assert.Equal("거래명세표", f.txtPrintTitle.Text)
        Assert.False(f.ChkPrtSainVeiw.Checked)
        Ui.Run(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub BuySellPageIsSavedUnderTheKeysItReads()
        Behind.Login()
        ' Stores 1 and 5 are both linked to office 1 and make up the store list. The gap between
        ' the codes shows the option keeps the code apart from the position.
        Behind.Clear("storehouse", "office_store")
        Behind.Sql("INSERT INTO storehouse (code, name) VALUES (1, '본창고'), (5, '차량'); INSERT INTO office_store VALUES (1, 1), (1, 5)")
        Open(Function(x) x.btnBuySellOpt)
        Ui.Run(Sub()
                   f.CmbDCKind.SelectedIndex = 1
                   ' Index 2 is store 5 here. OPT_MyStore keeps the index (2), while MyStoreCode
                   ' keeps the code (5).
                   f.CmbStore.SelectedIndex = 2
                   f.cmbBasicNum.SelectedIndex = 11
               End Sub)
        ' Box use is tapped on before auto-calculation. Later, with box use off, auto-calculation
        ' is saved off.
        Tap(f.ChkBoxUse)
        Tap(C("ChkBoxAutoCalc"))
        Click(f.BtnOptSave_Buy)
        Assert.Equal({"1", "True", "True", "2", "5"}, {OPT_DCKind, OPT_BoxUse, OPT_BoxAutoCalc, OPT_MyStore, GetOptionValue("MyStoreCode", "")}.Select(Function(o) CStr(o)))
        Reopen(Function(x) x.btnBuySellOpt)
        Assert.Equal({1, 2, 11}, Ui.Run(Function() {f.CmbDCKind, f.CmbStore, f.cmbBasicNum}.Select(Function(b) b.SelectedIndex).ToArray()))
        Assert.True(C("ChkBoxAutoCalc").Checked)
        ' Without box use there is no box auto-calculation.
        Tap(f.ChkBoxUse)
        Click(f.BtnOptSave_Buy)
        ' OPT_BoxUse is text and OPT_BoxAutoCalc is a Boolean, so the first is compared with
        ' "False" and the second is checked directly.
        Assert.Equal("False", OPT_BoxUse)
        Assert.False(OPT_BoxAutoCalc)
        Ui.Run(Sub() f.Close())
        ' FreshDb then Option_Check return the database and the OPT_ globals to their defaults, so
        ' the next test is not affected by this save.
        LocalDbTests.FreshDb()
        Option_Check()
    End Sub

    <Fact>
    Public Sub EtcPageKeepsKeyboardAndCdmaSettings()
        Behind.Login()
        Open(Function(x) x.btnEtcOpt)
        ' Turning the CDMA connection on shows the charge warning from the box's Click handler.
        Tap(f.chkCDMACnn)
        Assert.True(Ui.MessageShown("휴대폰 요금이 과금될 수 있습니다."))
        ' Interval index 0 is read back as 30000.
        Ui.Run(Sub() C("cmbInterval1").SelectedIndex = 0)
        Tap(f.ChkKeyBoard)
        Click(f.BtnOptSave_Etc)
        Assert.Equal({"True", "True", "30000"}, {OPT_KeyBoardView, OPT_chkCDMACnn, OPT_CDMACnn_Interval}.Select(Function(o) CStr(o)))
        Reopen(Function(x) x.btnEtcOpt)
        Assert.True(f.chkCDMACnn.Checked)
        Assert.Equal(0, C("cmbInterval1").SelectedIndex)
        ' Omnia only after a Yes: it connects at once and turns the other connection off; a No
        ' turns the other connection back on.
        Tap(f.chkCDMACnn)
        ' The Yes/No answer is set before the tap, because the question is asked inside the click.
        Ui.YesNoAnswer = DialogResult.No
        Tap(f.chkCDMACnnOmnia)
        Assert.Equal("False True True", f.chkCDMACnnOmnia.Checked & " " & f.chkCDMACnn.Checked & " " & f.chkCDMACnn.Enabled)
        Ui.YesNoAnswer = DialogResult.Yes
        Tap(f.chkCDMACnnOmnia)
        Assert.Equal("True False False", f.chkCDMACnnOmnia.Checked & " " & f.chkCDMACnn.Checked & " " & f.chkCDMACnn.Enabled)
        Ui.Run(Sub() f.Close())
        ' A saved interval past the list is held to its last entry.
        SetOptionValue("CDMACnn_Interval", 9)
        Option_Check()
        Assert.Equal(60000, OPT_CDMACnn_Interval)
        LocalDbTests.FreshDb()
        Option_Check()
    End Sub

    <Fact>
    Public Sub NumberPadOptionsTakeEffect()
        Behind.Login()
        Open(Function(x) x.btnEtcOpt)
        Assert.True(C("ChkKeyNum").Checked)     ' on until saved off: the pad opens as before
        ' Enter-to-save is switched on and saved before any pad opens, so GotNumberTextBox runs
        ' with it in effect.
        Tap(C("ChkEnterSave"))
        Click(f.BtnOptSave_Etc)
        Dim pads As Integer = 0
        ' OnModal is handed each modal form as it opens. The count also lets the later check prove
        ' that no pad opened.
        Ui.OnModal = Function(m)
                         pads += 1
                         If pads > 1 Then Return False   ' a pad still open after Enter is cancelled
                         ' ProcessDialogKey is protected, so it is reached by reflection on the
                         ' pad instance.
                         GetType(FrmNum).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, {Keys.Enter})   ' the terminal's Enter key
                         Return True
                     End Function
        ' Enter in a quantity pad is its 저장
        Assert.Equal(FrmNum.ResultActions.ActionSave, Ui.Run(Function() GotNumberTextBox("수량", False, New TextBox, enmNumPadType.INPUT_TYPE_QTY)))
        ' 숫자판 사용 off: a focused number box opens no pad
        Reopen(Function(x) x.btnEtcOpt)
        Tap(C("ChkKeyNum"))
        Click(f.BtnOptSave_Etc)
        Ui.Run(Sub() f.Close())
        pads = 0 : g_iNumPadInFocus = 0     ' as GotNumberTextBox's callers do
        Dim p = Ui.Open(Of FrmPoint)()
        Ui.Run(Sub() p.TxtUsePnt.Focus())
        ' The pump gives any focus handler time to open a pad before pads is checked.
        Ui.Pump(300)
        Assert.Equal(0, pads)
        Ui.Run(Sub() p.Close())
        ' The defaults are restored so later tests see the number pad on and Enter-to-save off
        ' again.
        LocalDbTests.FreshDb()
        Option_Check()
    End Sub

    <Fact>
    Public Sub CardPageKeepsTheKindTheReaderAndThePgIds()
        Behind.Login()
        Open(Function(x) x.BtnOptCard)
        Ui.Run(Sub()
                   ' CmbCardKind index 2 is PG in the list checked by the first test. That is why
                   ' OPT_VanKind reads 2 and the PG panel shows after reopening.
                   f.CmbCardKind.SelectedIndex = 2
                   C("txtStoreName").Text = "store01"
                   C("txtEmployeeName").Text = "emp01"
                   f.CmbPrtKind.SelectedIndex = 4
                   f.CmbPrtNO_Customer.SelectedIndex = 2
                   f.TxtCardMemo.Text = "감사합니다"
               End Sub)
        Click(f.BtnOptSave)
        ' OPT_EquitMent and OPT_CardPrtPice_Customer keep the list indices set above, 4 and 2.
        Assert.Equal({"2", "4", "2", "감사합니다"}, {OPT_VanKind, OPT_EquitMent, OPT_CardPrtPice_Customer, OPT_CardPrtMemo}.Select(Function(o) CStr(o)))
        Reopen(Function(x) x.BtnOptCard)
        Assert.Equal({2, 4, 2}, Ui.Run(Function() {f.CmbCardKind, f.CmbPrtKind, f.CmbPrtNO_Customer}.Select(Function(b) b.SelectedIndex).ToArray()))
        Assert.True(C("pnlPGMain").Visible)
        Assert.Equal("store01 emp01", C("txtStoreName").Text & " " & C("txtEmployeeName").Text)
        Ui.Run(Sub() f.Close())
        LocalDbTests.FreshDb()
        Option_Check()
    End Sub

    <Fact>
    Public Sub TerminalIsKeptOnlyWhenTheVanCertifiesIt()
        Behind.Login()
        Open(Function(x) x.BtnOptCard)
        Ui.Run(Sub()
                   ' Kind 1 is VAN. The certification's results show it reads TxtDanNO and
                   ' TxtOfficeCompNo.
                   f.CmbCardKind.SelectedIndex = 1
                   C("TxtDanNO").Text = "DPT0A12345"
                   C("TxtOfficeCompNo").Text = "123-45-67890"
               End Sub)
        Click(C("btnCert"))
        Assert.True(Ui.MessageShown("인증실패 : 인증거절"))
        ' A refused certification keeps nothing, so DanNO stays unset and GetOptionValue returns
        ' its default.
        Assert.Equal("", GetOptionValue("DanNO", ""))
        StubSetVanApproval(1)
        ' Try/Finally puts the approval back to 0 even if the click throws, so later
        ' certifications start refused again.
        Try
            Click(C("btnCert"))
        Finally
            StubSetVanApproval(0)
        End Try
        Assert.True(Ui.MessageShown("정상 인증된 단말기입니다."))
        ' The approved terminal number is kept as typed, and the registration number is kept
        ' without its hyphens: 123-45-67890 becomes 1234567890.
        Assert.Equal("DPT0A12345 1234567890", GetOptionValue("DanNO", "") & " " & GetOptionValue("OfficeCompNo", ""))
        ' After approval the button is disabled, and the save then carries DanNO into OPT_DanNum.
        Assert.False(C("btnCert").Enabled)
        Click(f.BtnOptSave)
        Assert.Equal("DPT0A12345", OPT_DanNum)
        Ui.Run(Sub() f.Close())
        LocalDbTests.FreshDb()
        Option_Check()
    End Sub

    <Fact>
    Public Sub PrinterTestPrintsThroughTheChosenPort()
        Behind.Login()
        Open(Function(x) x.btnPritenOpt)
        Ui.Run(Sub() f.m_cboCtrlSetPort.SelectedIndex = 3)
        ' The print file is taken before the click and read after it, so only this test print is
        ' checked.
        Dim file As String = Behind.NewPrintFile()
        Click(f.BtnPortiTest)
        Assert.True(Ui.MessageShown("Send"))
        ' The sample is matched as one block with LF line ends, so its four lines must be printed
        ' in this order.
        Assert.Contains("샘플상사" & vbLf & "Tel 000-0000-0000" & vbLf & "SP-PDA" & vbLf & "출력상태 양호", Behind.Printed(file))
        Ui.Run(Sub() f.Close())
    End Sub
End Class
