Imports System.Reflection

''' <summary>
''' Orders, deposits, balances and the scanner: FrmOrder 주문내역, FrmOrderManage 자동주문 (command 030),
''' FrmRecDetail 입금출금, FrmMisu 미수현황 and FrmBcode 스캐너 (the barcode relay).
''' </summary>
Public Class OrderTests
    Private Shared ReadOnly Today As String = Format(Now, "yyyy-MM-dd")

    ' Offices 1 and 2, store 1; customers C1 (sales) and S1 (supplier); P1 and P2.
    ' Customer orders (part 1) of C1: no 1 today (P1 5 open, P2 2 delivered), no 2 today (P1 3 kept),
    ' no 3 a year ago; C2's order no 4 today (P2 4 cancelled); supplier order no 5 (part 0) today.
    Private Shared Sub Seed()
        Behind.Login()
        ' Every table the tests read is emptied first, so each test sees only the rows seeded
        ' here, whatever earlier tests saved.
        Behind.Clear("office", "local_user", "storehouse", "customer", "product_m", "product_d", "ordbook_m", "ordbook_d", "sale", "buy", "invn_real")
        ' Order 3 is dated a year back so it stays out of the default search period. It shows only
        ' once DTdate1 is moved back a year, as OrderFiltersByStateCustomerPeriodAndKind does.
        Dim old As String = Format(Now.AddYears(-1), "yyyy-MM-dd")
        ' The deltype values 0, 1, 3 and 2 seeded for the open, delivered, kept and cancelled
        ' lines come out in FrmOrder as 주문, 완납, 보관(n) and 취소(n), n being the line's quantity. S1,
        ' with part 0, gives the only supplier order.
        Behind.Sql("INSERT INTO office (code, compname) VALUES (1, '본사'), (2, '지점');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동');" &
                   "INSERT INTO storehouse (code, name) VALUES (1, '본창고');" &
                   "INSERT INTO customer (code, compname, compalias, part, ocode) VALUES ('C1', '가나상회', '가나', '1', 1), ('C2', '다라상회', '다라', '1', 1), ('S1', '마바상사', '마바', '0', 1);" &
                   "INSERT INTO product_m (code, name, norm, unit) VALUES ('P1', '사과', '1kg', '개'), ('P2', '배', '5kg', '상자');" &
                   "INSERT INTO product_d (pcode, ocode, buyprice, saleprice) VALUES ('P1', 1, 800, 1000), ('P2', 1, 1500, 3000);" &
                   "INSERT INTO ordbook_m (ordno, ocode, part, ccode, orddate, deldate, bigo) VALUES " &
                   "(1, 1, 1, 'C1', '" & Today & "', '" & Today & "', '오전배송'), (2, 1, 1, 'C1', '" & Today & "', '" & Today & "', ''), " &
                   "(3, 1, 1, 'C1', '" & old & "', '" & old & "', ''), (4, 1, 1, 'C2', '" & Today & "', '" & Today & "', ''), (5, 1, 0, 'S1', '" & Today & "', '" & Today & "', '');" &
                   "INSERT INTO ordbook_d (ordno, seq, pcode, pname, pnorm, ordqnt, price, deltype, delqnt, dealdate) VALUES " &
                   "(1, 1, 'P1', '사과', '1kg', 5, 1000, 0, 0, ''), (1, 2, 'P2', '배', '5kg', 2, 3000, 1, 2, '" & Today & "'), " &
                   "(2, 1, 'P1', '사과', '1kg', 3, 1000, 3, 0, ''), (3, 1, 'P1', '사과', '1kg', 9, 1000, 0, 0, ''), " &
                   "(4, 1, 'P2', '배', '5kg', 4, 3000, 2, 0, ''), (5, 1, 'P1', '사과', '1kg', 7, 800, 0, 0, '')")
        SetRegeditValue("FrmInput_CmbCusSel", 0)
        Option_Check()
        ' RecDetailListsDepositsOfThePeriodAndCustomer turns this on for one search, so every seed
        ' sets it back to show amounts.
        OPT_BUYPRICEHIDE = False
    End Sub

    ''' <summary>
    ''' The New constraint lets the helper build any form type, and the Form constraint lets it call
    ''' Show. The shown form is handed back as the lambda's result.
    ''' </summary>
    Private Shared Function Open(Of T As {Form, New})() As T
        Dim f As T = Ui.Run(Function()
                                Dim x As New T
                                x.Show()
                                Return x
                            End Function)
        Ui.Pump(100)
        Return f
    End Function

    ''' <summary>The grid's rows, the given columns of each joined by "|".</summary>
    Private Shared Function GridRows(ByVal dg As DataGrid, ParamArray cols() As Integer) As String()
        ' The numbers in cols are column ordinals of the bound DataTable, not positions of visible
        ' grid columns. For example, a row with "1" and "사과" in columns 1 and 2, read with cols 1,
        ' 2, gives "1|사과".
        Return CType(dg.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", cols.Select(Function(c) CStr(r(c))))).ToArray()
    End Function

    ''' <summary>Answers the number pad: types the digits, then [적용].</summary>
    Private Shared Function Pad(ByVal digits As String) As Func(Of Form, Boolean)
        Return Function(m As Form)
                   Dim n As FrmNum = TryCast(m, FrmNum)
                   ' Any other modal form is left unanswered by returning False.
                   If n Is Nothing Then Return False
                   For Each c As Char In digits
                       ' Each character picks the button of that name, so "5" clicks Btn5. A
                       ' character with no such button makes Find return an empty array, and the
                       ' index then throws.
                       CType(n.Controls.Find("Btn" & c, True)(0), Button).PerformClick()
                   Next
                   ' [적용] is clicked last, after all the digits are in.
                   n.BtnApply.PerformClick()
                   Return True
               End Function
    End Function

    ' FrmOrderManage with customer C1's orders due today searched.
    Private Shared Function OpenManage() As FrmOrderManage
        Dim f = Open(Of FrmOrderManage)()
        Ui.Run(Sub()
                   ' "가나" matches only C1's alias and name among the seeded customers, so the
                   ' customer search settles on C1 before BtnSelect searches its orders.
                   f.TxtCustom.Text = "가나"
                   f.BtnCusSelect.PerformClick()
                   f.BtnSelect.PerformClick()
               End Sub)
        Return f
    End Function

    <Fact>
    Public Sub OrderManageShipsTheOrderAndOrderListsItDelivered()
        Seed()
        Dim f = OpenManage()
        ' The number pad opened for TxtQnt is answered with 5, the whole open quantity of order
        ' 1's P1 line.
        Ui.OnModal = Pad("5")
        Ui.Run(Sub()
                   Assert.Equal("C1", f.TxtCusCode.Text)
                   ' Only order 1's P1 line lists: its P2 line is delivered, order 2's line is
                   ' kept, order 4 is C2's and order 3 is not due today. The blank fifth value
                   ' means nothing is shipped yet, and the sixth holds the 5 still open.
                   Assert.Equal({"1|사과|5||5|P1"}, GridRows(f.DGMain, 1, 2, 4, 5, 6, 7))
                   f.TxtProduct.Text = "사과"
                   f.BtnProSelect.PerformClick()
                   Assert.Equal("P1", f.TxtProCode.Text)
                   Raise(f.TxtQnt, "OnGotFocus", EventArgs.Empty)
                   Assert.Equal("5", f.TxtQnt.Text)
                   f.BtnInt.PerformClick()
                   ' BtnInt moves the entered 5 into the ship column, leaving 5 − 5 = 0 open.
                   Assert.Equal({"1|사과|5|5|0|P1"}, GridRows(f.DGMain, 1, 2, 4, 5, 6, 7))
                   f.BtnSend.PerformClick()
                   ' A send before BtnChk has chosen the line is refused with a message and writes
                   ' nothing.
                   Assert.True(Ui.MessageShown("전송 할 내역을 선택 하세요."))
                   f.BtnChk.PerformClick()
                   f.BtnSend.PerformClick()
                   Assert.True(Ui.MessageShown("전송 완료하였습니다."))
                   f.Close()
               End Sub)
        ' The send writes one sale row carrying today's date, the customer, the product, the
        ' shipped quantity, the order's price of 1000 and its order number.
        Assert.Equal({Today & vbTab & "C1" & vbTab & "P1" & vbTab & "5" & vbTab & "1000" & vbTab & "1"}, Behind.Rows("SELECT dealdate, ccode, pcode, qnt, price, ordno FROM sale"))
        Dim o = Open(Of FrmOrder)()
        Ui.Run(Sub()
                   ' With these four states off, the list holds only 완납 lines, so both lines of
                   ' order 1 now show as delivered today.
                   For Each c In {o.ChkMi, o.ChkChu, o.ChkBo, o.ChkYhun}
                       c.Checked = False
                   Next
                   o.BtnSelect.PerformClick()
                   Assert.Equal({"1|사과|5|완납|" & Today, "1|배|2|완납|" & Today}, GridRows(o.DGMain, 1, 5, 7, 9, 12))
                   o.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OrderListsTheOrdersWithStatesAndAmounts()
        Seed()
        Dim f = Open(Of FrmOrder)()
        Ui.Run(Sub()
                   Assert.Equal({"1 본사", "2 지점"}, f.CmbOffice.Items.Cast(Of String)())
                   f.BtnSelect.PerformClick()
                   ' Amounts are quantity times price; for example, 4 × 3,000 = 12,000 for the
                   ' cancelled line. The last column keeps 5 only for the open line, and the
                   ' year-old order 3 and supplier order 5 stay out of the default list.
                   Assert.Equal({Today & "|1|가나|오전배송|사과|5|주문|1,000|5,000|5", Today & "|1|가나|오전배송|배|2|완납|3,000|6,000|0",
                                 Today & "|2|가나||사과|3|보관(3)|1,000|3,000|0", Today & "|4|다라||배|4|취소(4)|3,000|12,000|0"},
                                GridRows(f.DGMain, 0, 1, 3, 4, 5, 7, 9, 10, 11, 13))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OrderFiltersByStateCustomerPeriodAndKind()
        Seed()
        Dim f = Open(Of FrmOrder)()
        Ui.Run(Sub()
                   ' 미납 and 보관 of customer C1, then the period back a year
                   For Each c In {f.ChkHwan, f.ChkChu, f.ChkYhun}
                       ' Leaving 미납 and 보관 checked drops order 1's delivered P2 line and C2's
                       ' cancelled order.
                       c.Checked = False
                   Next
                   f.TxtCustom.Text = "가나"
                   f.BtnCusSelect.PerformClick()
                   Assert.Equal("C1", f.TxtCusCode.Text)
                   f.BtnSelect.PerformClick()
                   Assert.Equal({"1|사과|주문", "2|사과|보관(3)"}, GridRows(f.DGMain, 1, 5, 9))
                   f.DTdate1.Value = Now.AddYears(-1)
                   f.BtnSelect.PerformClick()
                   ' The year-old order 3 comes first in the widened list.
                   Assert.Equal({"3|사과|주문", "1|사과|주문", "2|사과|보관(3)"}, GridRows(f.DGMain, 1, 5, 9))
                   ' 발주내역 drops the customer and lists the supplier orders
                   f.CmbGubun.SelectedIndex = 1
                   ' Switching to 발주내역 clears the chosen customer, so the supplier search is not
                   ' held to C1.
                   Assert.Equal("", f.TxtCusCode.Text)
                   f.BtnSelect.PerformClick()
                   ' The supplier line is priced at its order price of 800, giving 7 × 800 =
                   ' 5,600.
                   Assert.Equal({"5|마바|사과|7|5,600"}, GridRows(f.DGMain, 1, 3, 5, 7, 11))
                   ' no order of office 2
                   f.CmbOffice.SelectedIndex = 1
                   f.BtnSelect.PerformClick()
                   ' Every seeded order belongs to office 1, so office 2 lists nothing.
                   Assert.Empty(GridRows(f.DGMain, 1))
                   ' BtnBig enlarges the list and back
                   Dim h As Integer = f.DGMain.Height
                   f.BtnBig.PerformClick()
                   Assert.True(f.DGMain.Height > h)
                   Assert.Equal("S", f.BtnBig.Text)
                   f.BtnBig.PerformClick()
                   ' A second click restores the exact height the grid had before enlarging.
                   Assert.Equal(h, f.DGMain.Height)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OrderManageQuantitiesStayWithinTheOrder()
        Seed()
        Dim f = OpenManage()
        Ui.Run(Sub()
                   ' 자동등록: a found product is registered with the quantity at once
                   f.ChkAutoSave.Checked = True
                   f.TxtProduct.Text = "사과"
                   Raise(f.TxtProduct, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   ' The found product is registered straight away with 1 to ship, leaving 5 − 1 =
                   ' 4 open.
                   Assert.Equal({"1|4"}, GridRows(f.DGMain, 5, 6))
                   f.TxtQnt.Text = "9"
                   f.TxtProduct.Text = "사과"
                   f.BtnProSelect.PerformClick()
                   Assert.True(Ui.MessageShown("출고 수량이 주문수량보다 많습니다."))
                   ' Asking for 9 more while only 4 are open is refused with a message. The line
                   ' ends at its ordered 5 shipped, with 0 open.
                   Assert.Equal({"5|0"}, GridRows(f.DGMain, 5, 6))
                   f.TxtProduct.Text = "배"
                   f.BtnProSelect.PerformClick()
                   ' Order 1's P2 line is already delivered, so 배 is not among the listed lines.
                   Assert.True(Ui.MessageShown("해당 상품은 주문내역에 없습니다."))
                   f.TxtQnt.Text = "0"
                   f.TxtProduct.Text = "사과"
                   f.BtnProSelect.PerformClick()
                   ' A quantity of 0 is refused with a message.
                   Assert.True(Ui.MessageShown("납품 할 수량을 입력하세요."))
               End Sub)
        ' the 출고 cell takes the number pad; a short delivery asks before it is sent
        Ui.OnModal = Pad("3")
        Ui.Run(Sub()
                   ' Row 0, column 5 is the ship cell, and clicking it opens the number pad. The
                   ' pad is answered with 3, so 3 ship and 5 − 3 = 2 stay open.
                   f.DGMain.CurrentCell = New DataGridCell(0, 5)
                   Raise(f.DGMain, "OnClick", EventArgs.Empty)
                   Assert.Equal({"3|2"}, GridRows(f.DGMain, 5, 6))
                   f.DGMain.CurrentCell = New DataGridCell(0, 0)
                   ' Clicking the line's first column chooses it for sending, in place of the
                   ' BtnChk click used in the other tests; the confirmed send below then goes
                   ' through.
                   Raise(f.DGMain, "OnClick", EventArgs.Empty)
                   ' A "No" answer to the question about the short delivery cancels the send.
                   Ui.YesNoAnswer = DialogResult.No
                   f.BtnSend.PerformClick()
               End Sub)
        Assert.Empty(Behind.Rows("SELECT qnt FROM sale"))
        Ui.Run(Sub()
                   Ui.YesNoAnswer = DialogResult.Yes
                   f.BtnSend.PerformClick()
                   f.Close()
               End Sub)
        ' The confirmed send of 3 against 5 ordered is still reported as not matching the order.
        Assert.True(Ui.MessageShown("주문된 내역과 일치하지 않습니다"))
        Assert.Equal({"3"}, Behind.Rows("SELECT qnt FROM sale"))
        ' A partial delivery records the 3 shipped and keeps the line open with deltype 0.
        Assert.Equal({"3" & vbTab & "0"}, Behind.Rows("SELECT delqnt, deltype FROM ordbook_d WHERE ordno = 1 AND seq = 1"))
    End Sub

    <Fact>
    Public Sub OrderManageTakesAnOrderFromTheOrderList()
        Seed()
        Dim f = Open(Of FrmOrderManage)()
        Ui.Run(Sub()
                   f.BtnSend.PerformClick()
                   ' With no customer or order loaded there is nothing to send.
                   Assert.True(Ui.MessageShown("전송 할 내역이 없습니다."))
                   f.MenuItem4.PerformClick()
                   Assert.True(f.pnlOrdList.Visible)
                   f.btnQuery.PerformClick()
                   ' The order list shows only order 1's open P1 line, with its number, date,
                   ' customer alias, product, quantity and customer code.
                   Assert.Equal({"1|" & Today & "|가나|사과|5|C1"}, GridRows(f.DGOrdList, 0, 1, 3, 5, 7, 10))
                   f.btnOrdListSelect.PerformClick()
                   ' Taking the order hides the list panel and loads its customer and open lines,
                   ' as OpenManage's search does.
                   Assert.False(f.pnlOrdList.Visible)
                   Assert.Equal("C1", f.TxtCusCode.Text)
                   Assert.Equal({"1|사과|5||5|P1"}, GridRows(f.DGMain, 1, 2, 4, 5, 6, 7))
                   f.TxtQnt.Text = "5"
                   f.TxtProduct.Text = "사과"
                   f.BtnProSelect.PerformClick()
                   f.BtnInt.PerformClick()
                   f.BtnChk.PerformClick()
                   f.BtnSend.PerformClick()
                   ' On failure, the assert shows every message displayed, joined by ";".
                   Assert.True(Ui.MessageShown("전송 완료하였습니다."), String.Join(";", Ui.Messages))
                   f.Close()
               End Sub)
        ' Shipping the whole 5 ordered marks the line delivered with deltype 1, unlike the partial
        ' delivery in OrderManageQuantitiesStayWithinTheOrder.
        Assert.Equal({"5" & vbTab & "1"}, Behind.Rows("SELECT delqnt, deltype FROM ordbook_d WHERE ordno = 1 AND seq = 1"))
    End Sub

    <Fact>
    Public Sub RecDetailListsDepositsOfThePeriodAndCustomer()
        Seed()
        Behind.Clear("receive", "payment")
        ' The 2001 deposit lies outside the default period and C2's deposit belongs to another
        ' customer, so neither lists for C1. The 5000 deposit was registered by user 02, not the
        ' logged-in 01.
        Behind.Sql("INSERT INTO receive (dealdate, ccode, amount, dc, type, submemo, regucode) VALUES " &
                   "('" & Today & "', 'C1', 10000, 0, 1, '현금입금', '01'), ('" & Today & "', 'C1', 5000, 100, 5, '', '02'), " &
                   "('2001-01-01', 'C1', 900, 0, 1, '', '01'), ('" & Today & "', 'C2', 800, 0, 6, '', '01');" &
                   "INSERT INTO payment (dealdate, ccode, amount, dc, type, regucode) VALUES ('" & Today & "', 'S1', 7000, 0, 6, '01')")
        Dim f = Open(Of FrmRecDetail)()
        Ui.Run(Sub()
                   f.btnSearch.PerformClick()
                   ' A search before a customer is chosen is refused.
                   Assert.True(Ui.MessageShown("거래처를 먼저 검색하세요."))
                   f.txtCName.Text = "가나"
                   f.btnCSearch.PerformClick()
                   Assert.Equal("C1", f.txtCCode.Text)
                   ' the user's own deposits, then 전체내역 with the other employee's
                   f.btnSearch.PerformClick()
                   ' Without 전체내역 only the logged-in user's deposit lists. Type 1 shows as 현금, and
                   ' the last row sums the amounts.
                   Assert.Equal({Today & "|가나상회|10000|0|현금|현금입금", "합계||10,000.00|0||"}, GridRows(f.DGTradeSearch, 0, 1, 2, 3, 4, 5))
                   f.ChkAll.Checked = True
                   f.btnSearch.PerformClick()
                   ' User 02's deposit of type 5 shows as 카드, and the sum becomes 10,000 + 5,000 =
                   ' 15,000.00.
                   Assert.Equal({"10000|현금", "5000|카드", "15,000.00|"}, GridRows(f.DGTradeSearch, 2, 4))
                   ' payments to a supplier, their amounts hidden by the option
                   f.CmbGubun.SelectedIndex = 1
                   f.txtCName.Text = "마바"
                   f.btnCSearch.PerformClick()
                   f.btnSearch.PerformClick()
                   ' The supplier's payment of type 6 shows as 통장.
                   Assert.Equal({"마바상사|7000|통장", "|7,000.00|"}, GridRows(f.DGTradeSearch, 1, 2, 4))
                   OPT_BUYPRICEHIDE = True
                   f.btnSearch.PerformClick()
                   ' The option is switched off before the assert, so a failing assert cannot
                   ' leave the shared option on.
                   OPT_BUYPRICEHIDE = False
                   ' The hidden mark replaces both the line's amount and the sum.
                   Assert.Equal({"****", "****"}, GridRows(f.DGTradeSearch, 2))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MisuListsTheCustomersBalances()
        Seed()
        Behind.Sql("UPDATE customer SET curn_baln_sale = 50000 WHERE code = 'C1';" &
                   "INSERT INTO customer (code, compname, part, ocode, custshare, curn_baln_sale) VALUES " &
                   "('C3', '사아상회', '1', 2, 0, 7000), ('C4', '가자상회', '1', 2, 1, -3000)")
        Dim f = Open(Of FrmMisu)()
        Ui.Run(Sub()
                   ' C3 (office 2, custshare 0) stays out, while C4 (office 2, custshare 1) lists
                   ' even with a balance below zero.
                   Assert.Equal({"C1|가나상회|50,000", "C4|가자상회|-3,000"}, GridRows(f.DGMisu, 0, 1, 2))
                   f.TxtName.Text = "나상"
                   ' Char 13 is Enter, which runs the name search.
                   Raise(f.TxtName, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                   ' "나상" matches inside 가나상회, not only at its start, and does not occur in 가자상회.
                   Assert.Equal({"C1|가나상회|50,000"}, GridRows(f.DGMisu, 0, 1, 2))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ScannerSendsEachCodeToTheRelay()
        Behind.Login()
        Behind.Clear("stub_barcode")
        ' The helper polls the table up to 50 times, 100 ms apart, until it holds at least n
        ' codes. It then returns the codes last read, which may be fewer than n if they never
        ' arrived.
        Dim codes = Function(n As Integer)
                        Dim r As String() = {}
                        For i As Integer = 1 To 50
                            r = Behind.Rows("SELECT barcode FROM stub_barcode ORDER BY code")
                            If r.Length >= n Then Exit For
                            Threading.Thread.Sleep(100)
                        Next
                        Ui.Pump(300)
                        Return r
                    End Function
        Dim f = Open(Of FrmBcode)()
        ' Enter sends the scanned code; 전송 sends a typed one; a blank code sends nothing
        Ui.Run(Sub()
                   f.TxtBcode.Text = "8801234567890"
                   Raise(f.TxtBcode, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                   ' Enter sends the code and empties the box for the next scan.
                   Assert.Equal("", f.TxtBcode.Text)
               End Sub)
        Assert.Equal({"8801234567890"}, codes(1))
        Ui.Run(Sub()
                   f.TxtBcode.Text = "   "
                   f.BtnSend.PerformClick()
                   f.TxtBcode.Text = "가나-01"
                   f.BtnSend.PerformClick()
               End Sub)
        ' The code of blank spaces added no row, so only the typed code follows the scanned one.
        Assert.Equal({"8801234567890", "가나-01"}, codes(2))
        ' a code sent before the last one's reply has come back: the relay replies to A1 some 200 ms
        ' after it, while it still reads A2 on the second connection
        Ui.Run(Sub()
                   f.TxtBcode.Text = "A1"
                   f.BtnSend.PerformClick()
               End Sub)
        ' The 100 ms wait sends A2 while A1's reply is still due.
        Threading.Thread.Sleep(100)
        Ui.Run(Sub()
                   f.TxtBcode.Text = "A2"
                   f.BtnSend.PerformClick()
               End Sub)
        ' The two codes may be stored in either order, so they are sorted after skipping the first
        ' two.
        Assert.Equal({"A1", "A2"}, codes(4).Skip(2).OrderBy(Function(c) c))
        ' The form stays open after the overlapping sends.
        Assert.True(f.Visible)
        Ui.Run(Sub() f.Close())
    End Sub
End Class
