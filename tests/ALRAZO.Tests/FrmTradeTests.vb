Imports System.Reflection

''' <summary>입출내역 FrmTrade: slips on the server searched, reprinted, copied to another office and deleted.</summary>
Public Class FrmTradeTests
    ''' <summary>
    ''' Today is the yyyy-MM-dd text that the seed writes into dealdate. Being Shared ReadOnly, it
    ''' is computed once per run.
    ''' </summary>
    Private Shared ReadOnly Today As String = Format(Now, "yyyy-MM-dd")

    ''' <summary>
    ''' 가나상회 (C001) with two sales lines today (11 사과 3300, 12 배 4300), an older one (13) and one
    ''' purchase line (21); 다라상회 (C002) with one sales line. 지점상사 (C101) is this office's supplier
    ''' for office 2, where 본사 (C201) is the sales customer for office 1; line 22 is bought from it.
    ''' </summary>
    Private Shared Sub Seed()
        Behind.Login()
        ' Every table the screen reads or the tests change is emptied, options included, so the
        ' Option_Check at the end works from an empty options table.
        Behind.Clear("office", "local_user", "customer", "ocustlink", "product_m", "product_d", "sale", "buy", "receive", "payment", "invn_real", "options")
        ' One column list serves both the sale and the buy inserts. Each tuple gives code, date,
        ' time, ocode, scode, ccode, product, quantities, price, amount, VAT, discount and total,
        ' in that order.
        Const cols As String = " (code, dealdate, dealtime, ocode, scode, ccode, pcode, pname, pnorm, piceqnt, qnt, price, amount, vat, dc, total) VALUES "
        Behind.Sql("INSERT INTO office (code, compname) VALUES (1, '본사'), (2, '지점');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동');" &
                   "INSERT INTO customer (code, compname, part, ocode, charge, curn_baln_sale, curn_baln_buy) VALUES " &
                   "('C001', '가나상회', '2', 1, '01', 7600, 5000), ('C002', '다라상회', '2', 1, '01', 1000, 0)," &
                   "('C101', '지점상사', '0', 1, '01', 0, 2200), ('C201', '본사상사', '1', 2, '', 0, 0);" &
                   "INSERT INTO ocustlink VALUES (1, 'C101', 2), (2, 'C201', 1);" &
                   "INSERT INTO product_m (code, name, norm) VALUES ('P1', '사과', '1kg'), ('P2', '배', '5kg');" &
                   "INSERT INTO invn_real VALUES (1, 1, 'P1', 10), (1, 1, 'P2', 10);" &
                   "INSERT INTO sale" & cols &
                   "(11, '" & Today & "', '10:00:00', 1, 1, 'C001', 'P1', '사과', '1kg', 3, 3, 1000, 3000, 300, 0, 3300)," &
                   "(12, '" & Today & "', '10:01:00', 1, 1, 'C001', 'P2', '배', '5kg', 2, 2, 2000, 4000, 400, 100, 4300)," &
                   "(13, '" & Format(Now.AddDays(-40), "yyyy-MM-dd") & "', '10:00:00', 1, 1, 'C001', 'P1', '사과', '1kg', 9, 9, 1000, 9000, 0, 0, 9000)," &
                   "(14, '" & Today & "', '10:00:00', 1, 1, 'C002', 'P1', '사과', '1kg', 1, 1, 1000, 1000, 0, 0, 1000);" &
                   "INSERT INTO buy" & cols &
                   "(21, '" & Today & "', '09:00:00', 1, 1, 'C001', 'P1', '사과', '1kg', 5, 5, 800, 4000, 400, 0, 4400)," &
                   "(22, '" & Today & "', '09:00:00', 1, 1, 'C101', 'P2', '배', '5kg', 4, 4, 500, 2000, 200, 0, 2200)")
        ' The OPT_ globals are loaded from the emptied options, so each test sees the defaults.
        Option_Check()
    End Sub

    Private Shared Function Open() As FrmTrade
        Return Ui.Run(Function()
                          Dim f As New FrmTrade
                          f.Show()
                          Return f
                      End Function)
    End Function

    ''' <summary>Picks the customer through FrmCustFind and searches today's 매입 (0) or 매출 (1).</summary>
    Private Shared Function Search(ByVal f As FrmTrade, ByVal gubun As Integer, Optional ByVal name As String = "가나상회") As DataTable
        Return Ui.Run(Function()
                          ' The kind is set before the customer is picked, and the dates only
                          ' afterwards. The table returned is the one bound to the grid, and a
                          ' later search refills that same object.
                          f.CmbGubun.SelectedIndex = gubun
                          f.txtCName.Text = name
                          f.btnCSearch.PerformClick()
                          f.DTdate1.Value = Now.Date
                          f.DTdate2.Value = Now.Date
                          f.btnSearch.PerformClick()
                          Return CType(f.DGTradeSearch.DataSource, DataTable)
                      End Function)
    End Function

    ''' <summary>A tap on the check column of a grid row.</summary>
    Private Shared Sub Tap(ByVal f As FrmTrade, ByVal row As Integer)
        Ui.Run(Sub()
                   ' The grid's click takes its row from CurrentCell, so the cell in column 0 is
                   ' set first. OnClick is protected and is invoked through reflection on Control.
                   f.DGTradeSearch.CurrentCell = New DataGridCell(row, 0)
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DGTradeSearch, New Object() {EventArgs.Empty})
               End Sub)
    End Sub

    Private Shared Function Fields(ByVal r As DataRow, ByVal ParamArray cols() As Integer) As String
        ' Fields picks columns by index and joins them with spaces, writing DBNull as empty text,
        ' so one string comparison covers a row.
        Return String.Join(" ", cols.Select(Function(c) CStr(If(IsDBNull(r(c)), "", r(c)))))
    End Function

    <Fact>
    Public Sub SearchFindsTheLinesOfThePeriodWithTheirTotals()
        Seed()
        Dim f = Open()
        Dim dt = Search(f, 1)
        ' Column 3 holds the product name, and the third row is the 합계 row, whose name is empty.
        ' Its sums are 3 + 2 = 5 pieces, 3000 + 4000 = 7000, 300 + 400 = 700 VAT, a discount of
        ' 100, and 3300 + 4300 = 7600.
        Assert.Equal(New String() {"사과", "배", ""}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(If(IsDBNull(r(3)), "", r(3)))).ToArray())
        ' 합계 row: 박스 낱개 총수량 공급가액 부가세 할인 합계
        Assert.Equal("합계 0 5 5 7000 700 100 7600", Fields(dt.Rows(2), 1, 5, 6, 7, 9, 10, 11, 12))
        Assert.Equal("11 C001 1 1", Fields(dt.Rows(0), 17, 14, 15, 16))
        ' The search notice goes when the timer ticks.
        Assert.True(Ui.Run(Function() f.PnlSelect.Visible))
        Ui.Pump(g_nTimerTime + 300)
        ' Both the notice and its timer must be off, so the timer stops itself on its tick.
        Assert.False(Ui.Run(Function() f.PnlSelect.Visible Or f.Timer1.Enabled))
        dt = Search(f, 0)
        Assert.Equal("21 4400", Fields(dt.Rows(0), 17, 12))
        Assert.Equal(2, dt.Rows.Count)
        ' 전체내역 over 50 days: every customer's sales.
        Ui.Run(Sub()
                   f.CmbGubun.SelectedIndex = 1
                   f.ChkAll.Checked = True
                   f.DTdate1.Value = Now.Date.AddDays(-50)
                   f.btnSearch.PerformClick()
               End Sub)
        ' dt still refers to the table returned by the purchase search, so the screen has refilled
        ' that one table. Row 4 is the 합계 after four lines: 3 + 2 + 9 + 1 = 15 pieces, and 3300 +
        ' 4300 + 9000 + 1000 = 17600.
        Assert.Equal("합계 15 17600", Fields(dt.Rows(4), 1, 7, 12))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub SearchWithoutCustomerOrSlipsSaysSo()
        Seed()
        Dim f = Open()
        ' Searching before any customer is picked gives the no-customer message g_sCustNonMsg.
        Ui.Run(Sub() f.btnSearch.PerformClick())
        Assert.True(Ui.MessageShown(g_sCustNonMsg))
        ' 다라상회 has no purchases, so the table comes back with no rows, not even a 합계 row.
        Assert.Equal(0, Search(f, 0, "다라상회").Rows.Count)
        Assert.True(Ui.MessageShown("검색된 내역이 없습니다"))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub DeleteNeedsTheRightThenRemovesTheCheckedLine()
        Seed()
        ' The delete right is read from OPT_TRADEDEL at click time, so it can be switched between
        ' the two clicks without reopening.
        OPT_TRADEDEL = False
        Dim f = Open()
        Search(f, 1)
        Tap(f, 0)
        Ui.Run(Sub() f.btnDel.PerformClick())
        Assert.True(Ui.MessageShown("삭제 권한이 없습니다"))
        ' The refused delete removed nothing.
        Assert.Equal(4, Behind.Rows("SELECT code FROM sale").Length)

        OPT_TRADEDEL = True
        Ui.Run(Sub() f.btnDel.PerformClick())
        Assert.True(Ui.MessageShown("정상적으로 삭제 완료"))
        Assert.Equal(New String() {"12", "13", "14"}, Behind.Rows("SELECT code FROM sale ORDER BY code"))
        ' The line's total leaves the balance and its quantity goes back to stock; the grid is searched again.
        Assert.Equal(New String() {"4300"}, Behind.Rows("SELECT curn_baln_sale FROM customer WHERE code = 'C001'"))
        Assert.Equal(New String() {"13"}, Behind.Rows("SELECT qnt FROM invn_real WHERE pcode = 'P1'"))
        Assert.Equal(2, Ui.Run(Function() CType(f.DGTradeSearch.DataSource, DataTable).Rows.Count))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ReceiptPrintsTheCheckedLineOnEveryPrinter()
        Seed()
        Dim f = Open()
        Search(f, 1)
        Ui.Run(Sub()
                   ' The globals print and dllPrinter are set up before any print. The first click
                   ' has no checked line, so it only warns.
                   print = New PrinterDLL_Net.Printer() : print.PrnDef_OpenEx()
                   dllPrinter = New M3PosDllNet.M3PosPrinterNet : dllPrinter.Init_Printer(f.Handle, "COM2:", 9600)
                   f.BtnPrint.PerformClick()
               End Sub)
        Assert.True(Ui.MessageShown("출력할 내역을 선택"))
        Tap(f, 1)
        ' FrmOption's printer list: 0-3 Blue Bird, 4-5 AT970, 6-7 STM7100, 8-9 WooSim, 10 주문양식, 11-12 MC-8800p, 13-18 STM7700
        For p As Integer = 0 To 18
            Dim file = Behind.NewPrintFile()
            ' Each pass stores the printer kind directly and takes a new print file, so each
            ' kind's output is read on its own.
            SetOptionValue("Printer", p)
            Ui.Run(Sub() f.BtnPrint.PerformClick())
            Dim text = Behind.Printed(file)
            ' 배: 2 × 2,200 (단가 with its VAT) − 100 = 4,300, the line's 합계 on every kind.
            Assert.True(text.Contains("가나상회") AndAlso text.Contains("배") AndAlso Not text.Contains("사과") AndAlso text.Contains("4,300"), "printer " & p & ":" & vbLf & text)
        Next
        ' today's receipt of 9,000 with a 1,000 discount: on the MC-8800p one 당일입금액 line, then the discount
        Behind.Sql("INSERT INTO receive (ccode, dealdate, ocode, amount, dc) VALUES ('C001', '" & Today & "', 1, 9000, 1000)")
        Dim receipt = Behind.NewPrintFile()
        ' Printer 11 is an MC-8800p entry in the list above.
        SetOptionValue("Printer", 11)
        Ui.Run(Sub() f.BtnPrint.PerformClick())
        ' Only the 당일 lines are kept, with spaces and trailing CRs stripped, so the check does not
        ' depend on column padding or line ends.
        Dim lines = Behind.Printed(receipt).Split(ControlChars.Lf).Where(Function(l) l.StartsWith("당일")).Select(Function(l) l.Replace(" ", "").TrimEnd(ControlChars.Cr)).ToArray()
        Assert.Equal({"당일입금액:9,000", "당일할인액:1,000"}, lines)
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub OfficeShipmentCopiesCheckedPurchasesUnlessTheMonthIsClosed()
        Seed()
        ' Last month's yyyyMM in BoltUpDate marks that month as closed. OPT_bCopyData is set so
        ' the copy can run.
        Dim closed As Date = Now.Date.AddMonths(-1)
        Behind.Sql("INSERT INTO options VALUES ('BoltUpDate', '" & Format(closed, "yyyyMM") & "')")
        OPT_bCopyData = True
        Dim f = Open()
        Search(f, 0, "지점상사")
        Ui.Run(Sub() f.BtnChk.PerformClick())
        For Each day As Date In {closed, Now.Date}
            ' A copy of the loop variable is captured, so the handler sets the date of its own
            ' pass.
            Dim d As Date = day
            ' The handler answers only the date dialog, picking the pass's day and confirming with
            ' OK.
            Ui.OnModal = Function(m As Form)
                             If TypeOf m IsNot FrmCopyData_Date Then Return False
                             CType(m, FrmCopyData_Date).DateTimePicker.Value = d
                             m.DialogResult = DialogResult.OK
                             Return True
                         End Function
            Ui.Run(Sub() f.MenuItem8.PerformClick())
            ' The closed month is tried first and must be refused, with no sale written for office
            ' 2. The second pass uses today.
            If day = closed Then
                Assert.True(Ui.MessageShown("마감된 월이기 때문에"))
                Assert.Empty(Behind.Rows("SELECT code FROM sale WHERE ocode = 2"))
            End If
        Next
        Assert.True(Ui.MessageShown("1건 중 1건 이 완료"))
        ' Office 2 sells the line to its customer for office 1 on the chosen day (sent as command 501),
        ' at the grid's 단가 with its VAT.
        Assert.Equal(New String() {String.Join(vbTab, "C201", Today, "1", "P2", "배", "4", "550", "2000", "200", "0", "2200", "01", "22")},
                     Behind.Rows("SELECT ccode, dealdate, scode, pcode, pname, qnt, price, amount, vat, dc, total, charge, orgcode FROM sale WHERE ocode = 2"))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub GridSaveKeepsTheColumnWidths()
        Seed()
        ' The widths live in this file under APP_Path. It is deleted before the test and in
        ' Finally, so neither an old file nor this test's file leaves a width behind.
        Dim file As String = APP_Path & "/FrmTrade_Search.txt"
        IO.File.Delete(file)
        Try
            Dim f = Open()
            Ui.Run(Sub()
                       ' Column 3 is widened to 123, and MenuItem7 saves the widths before
                       ' closing. The new instance must then load 123.
                       f.DGTradeSearch.TableStyles(0).GridColumnStyles(3).Width = 123
                       f.MenuItem7.PerformClick()
                       f.Close()
                   End Sub)
            f = Open()
            Assert.Equal(123, Ui.Run(Function() f.DGTradeSearch.TableStyles(0).GridColumnStyles(3).Width))
            Ui.Run(Sub() f.Close())
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub KeyboardClearCloseAndTheMenusToOtherScreens()
        Seed()
        Dim f = Open()
        Search(f, 1)
        Ui.Run(Sub()
                   ' MenuItem2 flips InputPanel1, whichever state it started in.
                   Dim keyboard As Boolean = f.InputPanel1.Enabled
                   f.MenuItem2.PerformClick()
                   Assert.NotEqual(keyboard, f.InputPanel1.Enabled)
                   f.BtnTxtClear2.PerformClick()
                   ' BtnTxtClear2 empties both the customer code and the customer name.
                   Assert.Equal("", f.txtCCode.Text & f.txtCName.Text)
                   f.BtnCls.PerformClick()
                   Assert.True(f.IsDisposed)
               End Sub)
        ' 기초관리, 등록관리, 처리내역: the screen gives way to FrmInfo, FrmInput, FrmTradeInfo.
        Dim screens() As String = {"FrmInfo", "FrmInput", "FrmTradeInfo"}
        For i As Integer = 0 To 2
            Dim n As Integer = i
            f = Open()
            Ui.Run(Sub()
                       ' MenuItem4, MenuItem5 and MenuItem6 each close FrmTrade and open the named
                       ' screen. Single fails unless exactly one such form is open, and the test
                       ' then closes it.
                       Dim menu As MenuItem = New MenuItem() {f.MenuItem4, f.MenuItem5, f.MenuItem6}(n)
                       menu.PerformClick()
                       Assert.True(f.IsDisposed)
                       Application.OpenForms.Cast(Of Form)().Single(Function(x) x.GetType().Name = screens(n)).Close()
                   End Sub)
        Next
    End Sub
End Class
