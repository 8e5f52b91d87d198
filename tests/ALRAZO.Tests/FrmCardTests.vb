Imports System.Runtime.InteropServices

''' <summary>카드 결제 (FrmCard): KSNET VAN 과 PayAt, 카드 리더기, 영수증. 카드 모듈 정품인증은 통과한 것으로 시작한다.</summary>
Public Class FrmCardTests
    ''' <summary>
    ''' Track 2 as a reader delivers it. The card screen takes the 16 digits before '=' as
    ''' g_sCardNum and the seven digits after it as g_sTermAll, "2512101", of which the first four,
    ''' "2512", become g_sTerm.
    ''' </summary>
    Private Const Track2 As String = ";1234567812345678=2512101?"

    ''' <summary>
    ''' Exported by the native library the card screen calls. An argument of 1 makes later VAN
    ''' requests approve, and 0 makes them decline.
    ''' </summary>
    <DllImport("EVC_SIGN_ADSL.dll")>
    Private Shared Sub StubSetVanApproval(ByVal approve As Integer)
    End Sub

    ''' <summary>Runs action on the UI thread with the KSNET VAN stand-in approving (the test's own call).</summary>
    Friend Shared Sub VanApproving(ByVal action As Action)
        ' Approval is switched on only while the action runs on the UI thread. The Finally block
        ' switches it back off even if an assertion inside throws, so a later test never starts
        ' with approvals left on.
        StubSetVanApproval(1)
        Try
            Ui.Run(action)
        Finally
            StubSetVanApproval(0)
        End Try
    End Sub

    ''' <summary>VAN(1) 또는 PG(2), 장치 (1 BlueBird, 3 M3, 4 STM), 전자서명 사용 여부.</summary>
    Private Shared Sub Setup(Optional ByVal vanKind As Integer = 1, Optional ByVal equipment As Integer = 4, Optional ByVal sign As Boolean = False)
        ' Each card test starts from a logged-in session with the VAN in and out tables emptied.
        ' VanRows can then count only the rows that this test wrote.
        Behind.Login()
        Behind.Clear("vanindata", "vanoutdata")
        CardOptions(vanKind, equipment, sign)
    End Sub

    ''' <summary>
    ''' Shared with other test classes. It closes any leftover card screen, writes every option the
    ''' screen reads, and primes the global flags, so whichever screen opens next sees this exact
    ''' configuration.
    ''' </summary>
    Friend Shared Sub CardOptions(ByVal vanKind As Integer, ByVal equipment As Integer, ByVal sign As Boolean)
        ' a screen a failed test left open would keep its reader
        Ui.Run(Sub() Application.OpenForms.OfType(Of FrmCard)().ToList().ForEach(Sub(c) c.Close()))
        ' The column is added here because FrmCard is opened without FrmMain, and pdacard would
        ' lack cardPayType otherwise.
        AddColumn("pdacard", "cardPayType", "INT DEFAULT 1 NOT NULL")   ' as FrmMain_Load does
        SetOptionValue("CardKind", vanKind)
        SetOptionValue("EquitMent", equipment)
        SetOptionValue("DanNO", "DPT0000001")
        SetOptionValue("PGstoreName", "store01")
        SetOptionValue("PGemployeeName", "emp01")
        ' Stored as "True" or "False".
        SetOptionValue("CARD전자서명사용", CStr(sign))
        SetOptionValue("CardPrtPice_Store", 0)
        ' Called after the option writes, as the device loop in
        ' ReceiptReprintsThroughEachDevicesRoutine also does, before any screen opens.
        Option_Check()
        ' Screens start past the licence check. LicenceCheckStaysInForce clears this flag to
        ' exercise the check.
        g_bCardLicensed = True
        g_iCardPrtTime = 0
        g_iNumPadInFocus = 0
        ' Declining is the default, so only VanApproving gets approvals.
        StubSetVanApproval(0)
        ' The reader feeds this value as the swipe each time a screen opens it.
        ' VanRecordsMaskTheNumberAndSplitTheVat swaps it for a 15-digit card and then restores it.
        Environment.SetEnvironmentVariable("STUB_MSR_TRACK2", Track2)
        ' Device 3 reads through the global dllMsr, which FrmMain_Load would create. Without this
        ' line that object would be missing when the screen opens.
        If equipment = 3 Then Ui.Run(Sub() dllMsr = New M3PosDllNet.M3PosMsrNet)   ' FrmMain_Load, PDA kind 3
    End Sub

    ''' <summary>Opens FrmCard as FrmMain does; before runs ahead of the reader's swipe.</summary>
    Private Shared Function Open(Optional ByVal before As Action(Of FrmCard) = Nothing) As FrmCard
        Dim f = Ui.Run(Function()
                           Dim c As New FrmCard
                           c.Show()
                           If before IsNot Nothing Then before(c)
                           Return c
                       End Function)
        ' Pumps the UI thread for 300 ms after Show, so the swipe the opened reader delivers is
        ' handled before the test inspects the screen.
        Ui.Pump(300)
        Return f
    End Function

    ''' <summary>
    ''' Returns pdacard in code order, one tab-joined string per row with the seven selected
    ''' columns. For an approval that is, for example, "0, appno, 11000, 03, full card number, 2512,
    ''' 1". The expiry lands in affno.
    ''' </summary>
    Private Shared Function Pdacard() As String()
        Dim rows As New List(Of String)
        Dim cn As System.Data.SqlServerCe.SqlCeConnection = Nothing
        Dim dr As System.Data.SqlServerCe.SqlCeDataReader = Nothing
        ' The connection and reader are filled in by the call and closed below after reading.
        GetSQLReaderLocal(cn, "SELECT gubun, appno, appprice, install, cardno, affno, cardPayType FROM pdacard ORDER BY code", dr)
        While dr.Read()
            rows.Add(String.Join(vbTab, Enumerable.Range(0, dr.FieldCount).Select(Function(i) dr(i).ToString)))
        End While
        dr.Close()
        cn.Close()
        Return rows.ToArray()
    End Function

    <Fact>
    Public Sub OpensWithOptionsAndTodaysRecords()
        Setup()
        Dim now As String = Format(Date.Now, "yyyy-MM-dd HH:mm")
        ' Four rows are seeded, but only this one is expected in the grid. The second is dated in
        ' the past, the third has cardPayType 2, and the fourth has gubun 2.
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, cardPayType) VALUES (0, '" & now & "', '11112222', 11000, '03', '1234567812345678', 1)"))
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, cardPayType) VALUES (0, '2020-01-02 10:00', '33334444', 5000, '00', '1234567812345678', 1)"))
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, cardPayType) VALUES (0, '" & now & "', '55556666', 7000, '00', '1234567812345678', 2)"))
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, cardPayType) VALUES (2, '" & now & "', '77778888', 9000, '00', '01012345678', 1)"))
        Dim f = Open()
        Ui.Run(Sub()
                   Assert.Equal("DPT0000001", f.TxtUnitNO.Text)
                   Assert.Equal(1, f.cmbTaxType.SelectedIndex)
                   Assert.Equal(2, f.CmbGubun.Items.Count)
                   Dim t = CType(f.DGCreditCard.DataSource, DataTable)
                   Assert.Equal(1, t.Rows.Count)
                   ' Gubun 0 shows as 카드승인, and the number is masked as the first eight and last
                   ' four digits.
                   Assert.Equal("카드승인|" & now & "|11112222|11000|03|1234-5678-****-5678|****", String.Join("|", t.Rows(0).ItemArray.Take(7)))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SwipeIsReadThroughEachReader()
        For Each device As Integer In New Integer() {1, 3, 4}
            Setup(equipment:=device)
            Dim f = Open()
            Ui.Run(Sub()
                       ' Assert.True with a message names the device whose reader failed, which
                       ' Assert.Equal inside the loop would not.
                       Assert.True("1234-5678-****-5678" = f.TxtCardNO.Text, "device " & device & ": " & f.TxtCardNO.Text)
                       Assert.Equal("1234567812345678", f.g_sCardNum)
                       Assert.Equal("2512101", f.g_sTermAll)
                       Assert.Equal("2512", f.g_sTerm)
                       f.Close()
                   End Sub)
        Next
    End Sub
    <Fact>
    Public Sub AT970SwipeReachesTheCardScreenOpenedFromTheMenu()
        Behind.Login()
        FrmMainTests.UseAT970()
        Dim m As FrmMain = FrmMainTests.OpenMain()
        FrmMainTests.Click(m.MenuItem14)
        Dim f As FrmCard = FrmMainTests.Opened(Of FrmCard)().Single()
        ' A different number checks the masking. 1234567890123456 keeps 1234-5678 and 3456.
        FrmMainTests.Swipe(";1234567890123456=2512101?")
        Ui.Run(Sub()
                   Assert.Equal("1234-5678-****-3456", f.TxtCardNO.Text)
                   Assert.Equal("1234567890123456", f.g_sCardNum)
                   Assert.Equal("2512101", f.g_sTermAll)
                   Assert.Equal("2512", f.g_sTerm)
               End Sub)
        FrmMainTests.CloseMain(m)
    End Sub
    <Fact>
    Public Sub SwipedAndTypedCardsAreDeclined()
        Setup()
        Dim f = Open()
        ' Focusing the amount box opens the numeric pad, and this handler enters 11000 into it.
        Ui.OnModal = Function(d) FrmInputPayInTests.NumPad(d, "금액 입력", "11000")
        Ui.Run(Sub() Raise(f.TxtMoney, "OnGotFocus"))
        Ui.Run(Sub()
                   Assert.Equal("11000", f.TxtMoney.Text)
                   ' The swiped card is sent while approval is off, so the VAN declines it.
                   f.BtnSendData.PerformClick()
                   ' 현금영수증: 사용자번호 typed
                   f.CmbGubun.SelectedIndex = 1
                   ' Typed numbers go through the same declined path as swipes.
                   f.TxtCardNO.Text = "01012345678"
                   f.TxtMoney.Text = "5000"
                   f.BtnSendData.PerformClick()
                   f.BtnMainPrt.PerformClick()     ' nothing to reprint
                   f.Close()
               End Sub)
        ' Exactly two decline messages are expected, one per send, and no rows are stored.
        Assert.Equal(2, Ui.Messages.Where(Function(m) m.StartsWith("'승인거절' 로 인하여 정상적으로 처리 되지 않았습니다.")).Count())
        Assert.Empty(Pdacard())
        Assert.True(Ui.MessageShown("출력 할 내역이 없습니다."))
    End Sub

    ''' <summary>
    ''' Answers only the signature dialog and returns False for any other. It draws a stroke from
    ''' (10,10) to (100,40) and saves, so an approval with signing enabled gets a bitmap to print.
    ''' </summary>
    Private Shared Function SignPad(ByVal d As Form) As Boolean
        If d.Name <> "FrmSignPad" Then Return False
        Dim pad = CType(d, FrmSignPad)
        Dim sig As Control = pad.Controls.Find("signature1", True)(0)
        Dim down = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim move = GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        down.Invoke(sig, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
        move.Invoke(sig, New Object() {New MouseEventArgs(MouseButtons.Left, 0, 100, 40, 0)})
        Raise(sig, "OnClick")
        pad.BtnSave.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub ApprovalWithSignatureIsStoredAndPrintedThenCancelled()
        Setup(sign:=True)
        Dim file = Behind.NewPrintFile()
        Ui.OnModal = AddressOf SignPad
        Dim f = Open()
        VanApproving(Sub()
                         f.TxtMoney.Text = "11000"
                         ' Installment index 2 is stored as install "03".
                         f.CmbInstallment.SelectedIndex = 2
                         f.BtnSendData.PerformClick()
                         f.Close()
                     End Sub)
        Dim rows = Pdacard()
        Assert.Single(rows)
        Dim appno As String = rows(0).Split(vbTab)(1)
        Assert.Matches("^[0-9]{8}$", appno)
        Assert.Equal("0|" & appno & "|11000|03|1234567812345678|2512|1", rows(0).Replace(vbTab, "|"))
        ' CardSign.ini gains a line made of the approval number followed by gubun 0.
        Assert.True(GetSignHistoryOf(appno & "0"))
        Dim text = Behind.Printed(file)
        Assert.Contains("결제승인", text)
        Assert.Contains("카드번호: 1234-5678-****-5678", text)
        Assert.Contains("승인번호: " & appno, text)
        Assert.Contains("[BITMAP Sign.bmp]", text)

        ' 취소: pick the approval in the list, swipe the card again
        file = Behind.NewPrintFile()
        ' Cancel mode is chosen before the reader's swipe is handled, so the swipe arrives as a
        ' cancellation.
        f = Open(Sub(c) c.RdoCancle.PerformClick())
        VanApproving(Sub()
                         ' Clicking the grid loads the listed approval's number and amount into
                         ' the form.
                         Raise(f.DGCreditCard, "OnClick")
                         Assert.Equal(appno, f.TxtAppNO.Text)
                         Assert.Equal("11000", f.TxtMoney.Text)
                         f.BtnSendData.PerformClick()
                         f.Close()
                     End Sub)
        rows = Pdacard()
        Assert.Equal(2, rows.Length)
        ' The cancellation is a second row with gubun 1 and the same amount, installment, card and
        ' expiry as the approval.
        Assert.StartsWith("1|", rows(1).Replace(vbTab, "|"))
        Assert.EndsWith("|11000|03|1234567812345678|2512|1", rows(1).Replace(vbTab, "|"))
        Assert.Contains("취소승인", Behind.Printed(file))
    End Sub

    Private Shared Function GetSignHistoryOf(ByVal key As String) As Boolean
        ' Contains on the line array matches a whole line, not a substring.
        Return IO.File.ReadAllLines(APP_Path & "/CardSign.ini").Contains(key)
    End Function
    ''' <summary>The test's own call that makes the PayAt stand-in approve its next request.</summary>
    Private Shared Sub PayAtApproves()
        Using w As New Net.WebClient()
            ' Without a proxy the request goes straight to the test host.
            w.Proxy = Nothing
            Assert.Equal("ok", w.DownloadString("http://" & Behind.Host & ":8080/stub/payat-approve"))
        End Using
    End Sub

    Private Shared Function VanRows() As String()
        ' The inner join keeps only approvals with both an in row and an out row, matched on code
        ' and agreeno.
        Return Behind.Rows("SELECT i.cashcard, i.cardno, i.cardno2, i.cardgu, i.yearmon, i.price, i.allot, i.vat, i.agreedate, o.outcom, o.memcom " &
                           "FROM vanindata i JOIN vanoutdata o ON o.code = i.code AND o.agreeno = i.agreeno ORDER BY i.code")
    End Function

    <Fact>
    Public Sub PayAtDeclinesThenApprovesAndCancels()
        Setup(vanKind:=2, equipment:=1)
        Dim file = Behind.NewPrintFile()
        Dim f = Open()
        Ui.Run(Sub()
                   f.TxtMoney.Text = "11000"
                   ' No approval is armed yet, so this first request is declined.
                   f.BtnSendData.PerformClick()
               End Sub)
        Assert.True(Ui.MessageShown("'DECLINED' 로 인하여 정상적으로 처리 되지 않았습니다."))
        Assert.Empty(Pdacard())
        PayAtApproves()
        Ui.Run(Sub()
                   ' The second send reuses the card already read, with the gateway now set to
                   ' approve.
                   f.BtnSendData.PerformClick()
                   f.Close()
               End Sub)
        Dim rows = Pdacard()
        Assert.Single(rows)
        Dim appno As String = rows(0).Split(vbTab)(1)
        ' An approval with no installment chosen stores "00", and cardPayType 2 marks the gateway
        ' path.
        Assert.Equal("0|" & appno & "|11000|00|1234567812345678|2512|2", rows(0).Replace(vbTab, "|"))
        ' 과세 11,000: VAT 1,000; the card number masked; the expiry YYMM
        Assert.Equal(New String() {Join(New String() {"0", "1234-5678-****-5678", "1234-5678-****-5678", "", "2512", "11000", "00", "1000", Format(Now, "yyyy-MM-dd"), "STUBCARD", "STUBCARD"}, vbTab)}, VanRows())
        Dim text = Behind.Printed(file)
        Assert.Contains("승인번호: " & appno, text)
        ' 11,000 taxed prints as 10,000 supply plus 1,000 VAT.
        Assert.Contains("할부개월: 일시불", text)
        Assert.Contains("공급가액:                 10,000", text)
        Assert.Contains("부 가 세:                  1,000", text)

        f = Open(Sub(c) c.RdoCancle.PerformClick())
        PayAtApproves()
        Ui.Run(Sub()
                   Raise(f.DGCreditCard, "OnClick")
                   Assert.Equal(appno, f.TxtAppNO.Text)
                   f.BtnSendData.PerformClick()
                   f.Close()
               End Sub)
        rows = Pdacard()
        Assert.Equal(2, rows.Length)
        Assert.StartsWith("1|", rows(1).Replace(vbTab, "|"))
        Assert.Equal(2, VanRows().Length)
        ' The cancellation's in row has cashcard 1 and cardgu "A", where the approval had 0 and an
        ' empty cardgu.
        Assert.StartsWith("1" & vbTab & "1234-5678-****-5678" & vbTab & "1234-5678-****-5678" & vbTab & "A" & vbTab, VanRows()(1))
    End Sub
    Private Shared Sub SeedRow(ByVal gubun As Integer, ByVal cardno As String, ByVal affno As String)
        ' Every seeded row is approval number 12345678 for 11,000, paid at once. Affno carries the
        ' expiry for a card and "0" for a cash receipt.
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username, cardPayType) VALUES (" &
                                   gubun & ", '" & Format(Date.Now, "yyyy-MM-dd HH:mm") & "', '12345678', 11000, '00', '" & cardno & "', '" & affno & "', 'BC', 'BC카드', 'DPT0000001', '홍길동', 1)"))
    End Sub

    <Fact>
    Public Sub ReceiptReprintsThroughEachDevicesRoutine()
        Setup()
        SeedRow(0, "1234567812345678", "2512")
        SeedRow(2, "01012345678", "0")
        Ui.Run(Sub()
                   ' This printer object is opened once for the whole loop, ahead of device 2's
                   ' reprint.
                   print = New PrinterDLL_Net.Printer()
                   print.PrnDef_OpenEx()
               End Sub)
        For Each device As Integer In New Integer() {1, 2, 4}
            SetOptionValue("EquitMent", device)
            Option_Check()
            ' A fresh print file per device keeps each device's receipt separate.
            Dim card = Behind.NewPrintFile()
            Dim f = Open()
            Ui.Run(Sub() f.BtnMainPrt.PerformClick())
            ' Opened after the card reprint, so only the cash receipt lands in this file.
            Dim cash = Behind.NewPrintFile()
            Ui.Run(Sub()
                       ' 현금영수증 (on one device: each copy waits on the printer)
                       If device = 2 Then f.CmbGubun.SelectedIndex = 1 : f.BtnMainPrt.PerformClick()
                       f.Close()
                   End Sub)
            Dim text = Behind.Printed(card)
            ' the customer copy masks the card number; 11,000 taxed is 10,000 + 1,000
            Assert.True(text.Contains("1234-5678-****-5678") AndAlso text.Contains("12345678") AndAlso text.Contains("10,000") AndAlso text.Contains("1,000") AndAlso
                        text.Contains("일시불") AndAlso text.Contains("본사상사"), device & ": " & text)
            If device = 2 Then
                text = Behind.Printed(cash)
                ' Spaces are removed before the search, so the spacing of the printed label does
                ' not matter.
                Assert.True(text.Contains("01012345678") AndAlso text.Replace(" ", "").Contains("소득공제") AndAlso text.Contains("12345678"), "cash: " & text)
            End If
        Next
    End Sub

    <Fact>
    Public Sub SupplierFieldsAreSavedAndPrinted()
        Setup()
        SeedRow(0, "1234567812345678", "2512")
        Dim file = Behind.NewPrintFile()
        Dim f = Open()
        Ui.Run(Sub()
                   ' Clicking the option picture shows the supplier panel.
                   Raise(f.PicOpt, "OnClick")
                   Assert.True(f.PnlOffice.Visible)
                   f.TxtNum01.Text = "다라상사"
                   f.TxtNum02.Text = "999-88-77777"
                   f.ChkOfficeUse.Checked = True
                   ' Saving hides the panel and stores the supplier under
                   ' FrmCreditCard_Office_공급자. The reprint that follows already prints the new
                   ' supplier.
                   f.BtnSave2.PerformClick()
                   Assert.False(f.PnlOffice.Visible)
                   f.BtnMainPrt.PerformClick()
                   f.Close()
               End Sub)
        Assert.True(Ui.MessageShown("저장되었습니다."))
        Assert.Equal("다라상사", GetOptionValue("FrmCreditCard_Office_공급자", ""))
        Dim text = Behind.Printed(file)
        Assert.Contains("공 급 자: 다라상사", text)
        Assert.Contains("사업자NO: 999-88-77777", text)
    End Sub

    <Fact>
    Public Sub ClosingReleasesTheReader()
        Setup()
        Dim f = Open()
        Ui.Run(Sub()
                   ' The reader is opened a second time before closing, yet the next screen still
                   ' reads the swipe.
                   f.BtnIntConn.PerformClick()
                   f.BtnMainClose.PerformClick()
                   Assert.True(f.IsDisposed)
               End Sub)
        ' the reader was closed, so the next screen opens it again and gets the next swipe
        f = Open()
        Ui.Run(Sub()
                   Assert.Equal("1234567812345678", f.g_sCardNum)
                   ' The menu item closes the screen just as the close button does.
                   f.MenuItem3.PerformClick()
                   Assert.True(f.IsDisposed)
               End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub LicenceCheckStaysInForce()
        Setup()
        ' Clearing the flag makes the screen's activation run the licence check.
        g_bCardLicensed = False
        Dim f = Open()
        ' the screen's first activation asks vendor.example (the stand-in refuses)
        Ui.Run(Sub() Raise(f, "OnActivated"))
        Ui.Run(Sub()
                   Assert.False(f.BtnSendData.Enabled)
                   f.Close()
               End Sub)
        Assert.True(Ui.MessageShown("정품인증후 [신용카드 결제]기능을 사용하실 수 있습니다."))
        Assert.False(g_bCardLicensed)
    End Sub
    <Fact>
    Public Sub VanRecordsMaskTheNumberAndSplitTheVat()
        Setup(vanKind:=2, equipment:=3)
        ' A 15-digit card is masked without dashes as 12345678****567, its first eight and last
        ' three digits.
        Environment.SetEnvironmentVariable("STUB_MSR_TRACK2", ";123456781234567=2601101?")
        Dim f = Open()
        ' Each call arms one approval and then sends the given amount on the open screen.
        Dim approve = Sub(money As String)
                          PayAtApproves()
                          Ui.Run(Sub()
                                     f.TxtMoney.Text = money
                                     f.BtnSendData.PerformClick()
                                 End Sub)
                      End Sub
        Ui.Run(Sub()
                   f.cmbTaxType.SelectedIndex = 0
                   ' Installment index 1 is stored as allot "02".
                   f.CmbInstallment.SelectedIndex = 1
               End Sub)
        ' Tax type 0 stores VAT 0 for 10,000. Tax type 1 on the next screen gives 909.
        approve("10000")
        Ui.Run(Sub()
                   ' 과세 10,000 = 9,091 + 909 (next screen, installment back to 00)
                   f.cmbTaxType.SelectedIndex = 1
                   f.Close()
               End Sub)
        Environment.SetEnvironmentVariable("STUB_MSR_TRACK2", Track2)
        f = Open()
        approve("10000")
        ' Phone numbers of 11 and 10 digits keep their first three and last four digits, as
        ' 010****5678 and 011****4567.
        For Each user As String In New String() {"01012345678", "0111234567"}
            Ui.Run(Sub()
                       f.CmbGubun.SelectedIndex = 1
                       f.TxtCardNO.Text = user
                   End Sub)
            approve("5000")
        Next
        Ui.Run(Sub()
                   ' today's cash receipts are listed (the gateway's approval_time is the date they are kept under)
                   Assert.Equal(2, CType(f.DGCreditCard.DataSource, DataTable).Rows.Count)
                   f.Close()
               End Sub)
        ' Only the first eight columns are compared (cashcard through vat), because the date and
        ' company names vary. Cash rows have an empty expiry and allot and a VAT of 0.
        Dim rows = VanRows().Select(Function(r) String.Join("|", r.Split(vbTab).Take(8))).ToArray()
        Assert.Equal(New String() {"0|12345678****567|12345678****567||2601|10000|02|0",
                                   "0|1234-5678-****-5678|1234-5678-****-5678||2512|10000|00|909",
                                   "2|010****5678|010****5678|||5000||0",
                                   "2|011****4567|011****4567|||5000||0"}, rows)
    End Sub
End Class
