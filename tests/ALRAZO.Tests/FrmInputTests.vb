Imports System.IO

''' <summary>등록관리 FrmInput: sales and purchase slips, their sending, printing and the screens it opens.</summary>
Public Class FrmInputTests
    ''' <summary>
    ''' Expected slip number: today's yyMMdd, then 0001 and 01. Every sale and buy row in these
    ''' tests gets this one number.
    ''' </summary>
    Private Shared ReadOnly Slip As String = Format(Now, "yyMMdd") & "0001" & "01"

    ' Store 1 of office 1; customers C1 가나상회 (VAT added, taxmode 2) and C2 다라마트 (no VAT); products
    ' P1 사과 (10 a box, taxable) and P2 배 (tax free) with stock in store 1. svrOpts: server options rows.
    Private Shared Sub Seed(Optional ByVal svrOpts As String = "")
        Behind.Login()
        Behind.Clear("office", "local_user", "storehouse", "office_store", "customer", "product_m", "product_d", "invn_real",
                     "sale", "buy", "receive", "payment", "ordbook_m", "ordbook_d", "special_price", "event_price", "multy_price",
                     "pclass", "pclsdc", "ordertime", "options", "sign_img")
        ' The lose_line trigger is dropped in case a failed run of ALineTheServerLostIsSentAgain
        ' left it behind.
        Behind.Sql("DROP TRIGGER IF EXISTS lose_line;" &
                   "INSERT INTO office (code, compname, ceoname, compsn) VALUES (1, '본사상사', '김대표', '123-45-67890');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동');" &
                   "INSERT INTO storehouse (code, name) VALUES (1, '본창고');" &
                   "INSERT INTO office_store VALUES (1, 1);" &
                   "INSERT INTO customer (code, compname, ceoname, part, ocode, taxmode) VALUES ('C1', '가나상회', '이사장', '2', 1, 2), ('C2', '다라마트', '박사장', '2', 1, 0);" &
                   "INSERT INTO product_m (code, name, norm, packqnt, taxmode, bcode, classcode) VALUES ('P1', '사과', '1kg', 10, 1, '880001', 'S1'), ('P2', '배', '5kg', 0, 0, '880002', 'S1');" &
                   "INSERT INTO product_d (pcode, ocode, buyprice, saleprice) VALUES ('P1', 1, 700, 1000), ('P2', 1, 1500, 2000);" &
                   "INSERT INTO invn_real VALUES (1, 1, 'P1', 100), (1, 1, 'P2', 50)" &
                   If(svrOpts = "", "", ";INSERT INTO options VALUES " & svrOpts))
        ' Fresh product and customer holders keep one test's lookups from reaching the next.
        g_Product = New ProductData
        g_Customer = New CustomerData
        SetRegeditValue("FrmInput_cbDate", 0)
        Option_Check()
        GetSvrOptions()
        Option_Value()
        ' The unsent slip is kept in this file and reloaded on opening, so deleting it makes each
        ' test start with an empty grid.
        If File.Exists(APP_Path & "/FrmInput_Select.txt") Then File.Delete(APP_Path & "/FrmInput_Select.txt")
    End Sub

    ''' <summary>Opens 등록관리 as FrmMain does, on page (0 주문, 1 매입, 2 매출).</summary>
    Private Shared Function Open(Optional ByVal page As Integer = 2) As FrmInput
        ' The page is set through the inputopenpage option before the form is built, because the
        ' form reads it on opening.
        SetOptionValue("inputopenpage", page)
        Return Ui.Run(Function()
                          Dim x As New FrmInput
                          x.Show()
                          Return x
                      End Function)
    End Function

    ''' <summary>Picks the customer by name and adds each product (name, boxes, pieces) as a line.</summary>
    Private Shared Sub Lines(ByVal f As FrmInput, ByVal cust As String, ByVal ParamArray prods() As String)
        Ui.Run(Sub()
                   f.txtCName.Text = cust
                   f.BtnCustom.PerformClick()
                   ' Products are read in triples of name, boxes and pieces, one saved line each;
                   ' with no triples only the customer is picked.
                   For i As Integer = 0 To prods.Length - 1 Step 3
                       f.txtPName.Text = prods(i)
                       f.BtnProduct.PerformClick()
                       f.TxtBoxQnt.Text = prods(i + 1)
                       f.txtQty.Text = prods(i + 2)
                       f.BtnSave.PerformClick()
                   Next
               End Sub)
    End Sub

    Private Shared Function Grid(ByVal f As FrmInput) As DataTable
        Return CType(f.DGTrade.DataSource, DataTable)
    End Function

    ' The lines' cells in columns cs: cells joined by "/", lines by "|".
    Private Shared Function Col(ByVal f As FrmInput, ByVal ParamArray cs() As Integer) As String
        ' Runs on the UI thread because it reads the grid's bound table.
        Return Ui.Run(Function() String.Join("|", Grid(f).Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", cs.Select(Function(c) CStr(r(c)))))))
    End Function

    <Fact>
    Public Sub OpenSetsThePageAndReloadsTheUnsentSlip()
        Seed()
        Dim f = Open(1)
        Ui.Run(Sub()
                   ' On page 1 the global deal kind is purchase.
                   Assert.Equal(enmBuySellGubun.BSG_매입, g_eBSG)
                   Assert.Equal("1 본창고", CStr(f.cbStorage.SelectedItem))
                   Assert.Equal("Trader", f.DGTrade.TableStyles(0).MappingName)
                   Assert.Equal(Today, f.dtPDate.Value.Date)
               End Sub)
        ' Buy prices with 10% VAT on 사과 only: 2 x 700 + 140 = 1,540 and 3 x 1,500 = 4,500, giving
        ' the 6,040 checked after reopening.
        Lines(f, "가나", "사과", "0", "2", "배", "0", "3")
        ' BtnCls closes without sending, which leaves the slip saved as unsent.
        Ui.Run(Sub() f.BtnCls.PerformClick())

        ' opened on the 매출 page, it comes back on 매입 with the customer and both lines of the unsent slip
        f = Open(2)
        Assert.Equal("사과|배", Col(f, 2))
        Ui.Run(Sub()
                   Assert.Equal(1, f.i_cbWhere.SelectedIndex)
                   Assert.Equal("C1", f.txtCcode.Text)
                   Assert.Equal("6,040", f.TxtTotal.Text)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Rows of each FrmInputResult (전표등록확인) shown: "상품명=수량|..." and its PDA total.</summary>
    Private Shared Function History() As List(Of String)
        Dim seen As New List(Of String)
        ' The Tag mark records each result form once; the handler returns False for every modal,
        ' so each is let through after being read.
        Ui.OnModal = Function(m)
                         Dim r = TryCast(m, FrmInputResult)
                         If r IsNot Nothing AndAlso r.Tag Is Nothing Then
                             r.Tag = "seen"
                             seen.Add(String.Join("|", CType(r.DGResult.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(x) x(1) & "=" & x(2))) & " " & r.LabTotal.Text)
                         End If
                         Return False
                     End Function
        Return seen
    End Function

    <Fact>
    Public Sub SaleAndPurchaseGoToTheServerPrintAndComeBackInTheHistory()
        Seed()
        SetOptionValue("Printer", enmPrinterTYpe.PT_SIMUL_BLUE)   ' 주문개발양식01: 매출 대(Big) 양식, 매입 입고증
        Dim seen = History()
        Dim printed As New List(Of String)
        ' These direct inserts give the printouts today's 5,000 received and 3,000 paid, without
        ' touching the balances.
        Behind.Sql("INSERT INTO receive (dealdate, ocode, ccode, amount, dc) VALUES ('" & Format(Now, "yyyy-MM-dd") & "', 1, 'C1', 5000, 0);" &
                   "INSERT INTO payment (dealdate, ocode, ccode, amount, dc) VALUES ('" & Format(Now, "yyyy-MM-dd") & "', 1, 'C1', 3000, 0)")
        Dim f = Open()
        ' The sale page runs first, then purchase. Printing sends the slip, and the grid must be
        ' empty afterwards.
        For Each page As Integer In {2, 1}
            Ui.Run(Sub() f.i_cbWhere.SelectedIndex = page)
            Lines(f, "가나", "사과", "1", "2", "배", "0", "3")
            Dim pf = Behind.NewPrintFile()
            Ui.Run(Sub() f.BtnPnt.PerformClick())
            printed.Add(Behind.Printed(pf))
            Assert.Equal(0, Grid(f).Rows.Count)
        Next
        Ui.Run(Sub() f.Close())

        ' one new slip number per slip; 1 box of 10 + 2 = 12 pieces; 10% VAT on 사과 only (배 is tax free)
        Dim T As String = vbTab
        Assert.Equal({Slip & T & "P1" & T & "1" & T & "2" & T & "12" & T & "1000" & T & "12000" & T & "1200" & T & "13200",
                      Slip & T & "P2" & T & "0" & T & "3" & T & "3" & T & "2000" & T & "6000" & T & "0" & T & "6000"},
                     Behind.Rows("SELECT deallistno, pcode, boxqnt, piceqnt, qnt, price, amount, vat, total FROM sale ORDER BY code"))
        ' Purchase at 700: 12 x 700 = 8,400 plus 10% gives 9,240, and 3 x 1,500 = 4,500; the two
        ' add to 13,740.
        Assert.Equal({Slip & T & "P1" & T & "12" & T & "700" & T & "9240", Slip & T & "P2" & T & "3" & T & "1500" & T & "4500"},
                     Behind.Rows("SELECT deallistno, pcode, qnt, price, total FROM buy ORDER BY code"))
        ' Each balance equals its slip total, since the seeded receive and payment rows did not
        ' change curn_baln.
        Assert.Equal({"19200" & T & "13740"}, Behind.Rows("SELECT curn_baln_sale, curn_baln_buy FROM customer WHERE code = 'C1'"))
        ' the server's lines come back in 전표등록확인 (newest first), as many as the PDA sent
        Assert.Equal({"배=3|사과=12|=15 PDA 2건 19,200", "배=3|사과=12|=15 PDA 2건 13,740"}, seen)
        ' The printed lines are compared with their exact column spacing.
        Assert.Contains("사과                12     1,000", printed(0))
        Assert.Contains("판매합계( 2건):           19,200", printed(0))
        Assert.Contains("당일입금액:                5,000", printed(0))
        Assert.Contains("현  미수액:               19,200", printed(0))
        Assert.Contains("입 고 증", printed(1))
        Assert.Contains("당일출금액:                3,000", printed(1))
        Assert.Contains("입고합계( 2건):           13,740", printed(1))
    End Sub

    <Fact>
    Public Sub MistakesTheScreenChecksGiveTheirMessages()
        Seed()
        Dim f = Open()
        Ui.Run(Sub()
                   ' Each click makes one mistake in the order of the expected messages: save with
                   ' no customer, product with no customer, empty send, empty print, save with no
                   ' product, and a zero quantity.
                   f.BtnSave.PerformClick()
                   f.BtnProduct.PerformClick()
                   f.txtCName.Text = "가나"
                   f.BtnCustom.PerformClick()
                   f.BtnSend.PerformClick()     ' an empty slip is neither sent nor printed
                   f.BtnPnt.PerformClick()
                   f.BtnSave.PerformClick()
                   f.txtPName.Text = "사과"
                   f.BtnProduct.PerformClick()
                   f.txtQty.Text = "0"
                   f.BtnSave.PerformClick()
                   f.Close()
               End Sub)
        Assert.Equal({"먼저 거래처를 검색해 주십시요", "거래처를 먼저 선택해 주세요", "전송 데이타가 없습니다.", "출력할 데이터가 없습니다.",
                      "먼저 상품을 검색해 주십시요", "수량을 정확히 입력하세요."}, Ui.Messages)
        ' None of these mistakes writes a sale row.
        Assert.Empty(Behind.Rows("SELECT code FROM sale"))
    End Sub

    <Fact>
    Public Sub LimitsStopTheSlip()
        Seed()
        ' 한도: limit 20,000 with 5,000 owed leaves room for less than the 19,200 slip; limit 0 is no limit
        Behind.Sql("UPDATE customer SET limitbaln = 20000, curn_baln_sale = 5000, curn_baln_buy = 30000")
        Dim f = Open()
        Lines(f, "가나", "사과", "1", "2", "배", "0", "3")
        ' The limit check runs on sending, so the refusal leaves sale empty.
        Ui.Run(Sub() f.BtnSend.PerformClick())
        Assert.Equal({"가나상회의 한도(20000)가 초과되어 더 이상 자료를 입력할 수 없습니다."}, Ui.Messages)
        Assert.Empty(Behind.Rows("SELECT code FROM sale"))
        ' With the limit at 0 the same slip goes out, both lines.
        Behind.Sql("UPDATE customer SET limitbaln = 0")
        Ui.Run(Sub() f.BtnSend.PerformClick())
        Assert.Equal(2, Behind.Rows("SELECT code FROM sale").Length)

        ' 수/발주 제한시간: these users cannot order a product of a class whose order window is now
        g_sLogginID = "jegocs_salesuser01"
        ' P1 belongs to class S1, while the order window row is on T1 and spans the whole day. The
        ' expected message shows T1's window, so a product of S1 is refused at any time.
        Behind.Sql("INSERT INTO pclass VALUES ('T1', '과일', 0, '01000000'), ('S1', '국산과일', 1, '01010000');" &
                   "INSERT INTO ordertime VALUES ('T1', '00:00', '23:59')")
        Ui.Run(Sub()
                   f.i_cbWhere.SelectedIndex = 0
                   f.txtCName.Text = "가나"
                   f.BtnCustom.PerformClick()
                   f.txtPName.Text = "사과"
                   f.BtnProduct.PerformClick()
                   f.BtnSave.PerformClick()
                   ' The refused product adds no line to the grid.
                   Assert.Equal(0, Grid(f).Rows.Count)
                   f.Close()
               End Sub)
        Assert.StartsWith("해당 상품은 수/발주 제한시간에 포함되어 등록 할 수 없습니다." & vbNewLine & vbNewLine & "제한시간 : 00:00 ~ 23:59", Ui.Messages.Last)
    End Sub

    <Fact>
    Public Sub OrdersAreSentAndTurnedIntoASaleSlip()
        Seed()
        Dim due As Date = Today.AddDays(2)
        Dim seen = History()
        Dim f = Open(0)
        ' On the order page dtPDate is the delivery date, stored as deldate.
        Ui.Run(Sub() f.dtPDate.Value = due)
        ' 수량 누적: the second 사과 goes into its line, which keeps its order mark
        SetOptionValue("SelectAddQnt", True)
        Option_Check()
        Lines(f, "가나", "사과", "0", "3", "배", "0", "2", "사과", "0", "2")
        ' Two adds of 사과 merge into 5 pieces: 5 x 1,000 + 10% VAT = 5,500, and 배 is 2 x 2,000 =
        ' 4,000.
        Assert.Equal("사과/5/1/5500|배/2/1/4000", Col(f, 2, 6, 12, 17))
        Ui.Run(Sub() f.BtnSend.PerformClick())
        Dim T As String = vbTab
        Assert.Equal({"1" & T & "C1" & T & Format(Now, "yyyy-MM-dd") & T & Format(due, "yyyy-MM-dd") & T & "01"},
                     Behind.Rows("SELECT part, ccode, orddate, deldate, regucode FROM ordbook_m"))
        Assert.Equal({"P1" & T & "5" & T & "1000", "P2" & T & "2" & T & "2000"}, Behind.Rows("SELECT pcode, ordqnt, price FROM ordbook_d ORDER BY seq"))
        ' The order total, 9,000, is shown without VAT.
        Assert.Equal({"사과=5|배=2|=7 PDA 2건 9,000"}, seen)

        ' 수주 on the sale page: the order due that day, chosen in FrmPopOrder, becomes the slip's lines
        Answer(Of FrmPopOrder)(Sub(p)
                                   p.DTdate1.Value = due
                                   p.BtnSelect.PerformClick()
                                   p.DGOrderBook(0, 0) = "√"
                                   p.btnOK.PerformClick()
                               End Sub)
        Ui.Run(Sub()
                   f.i_cbWhere.SelectedIndex = 2
                   f.txtCName.Text = "가나"
                   f.BtnCustom.PerformClick()
                   f.MenuItem8.PerformClick()
               End Sub)
        Assert.Equal("사과/5|배/2", Col(f, 2, 6))
        Ui.Run(Sub()
                   ' The slip rebuilt from the order adds VAT again: 5,500 + 4,000.
                   Assert.Equal("9,500", f.TxtTotal.Text)
                   f.Close()
               End Sub)
    End Sub

    ' The button of form f (at any depth) whose text is t.
    Private Shared Function Btn(ByVal c As Control, ByVal t As String) As Button
        ' Depth-first search over child controls; it returns the first match, or Nothing.
        For Each x As Control In c.Controls
            If TypeOf x Is Button AndAlso x.Text = t Then Return CType(x, Button)
            Dim b = Btn(x, t)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ' Answers each dialog of type T once with act; any other dialog, or one act left open, is cancelled.
    Private Shared Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        ' The Tag mark makes each dialog instance answered once; any other type returns False.
        Ui.OnModal = Function(m)
                         If Not TypeOf m Is T OrElse m.Tag IsNot Nothing Then Return False
                         m.Tag = "answered"
                         act(CType(m, T))
                         Return True
                     End Function
    End Sub

    ' Raises a control's event as its input would (OnClick, OnGotFocus, OnMouseUp, ...).
    Private Shared Sub ChooseInitial(ByVal cho As String)
        ' Clicks the button of the given initial in FrmChoSung; it must be installed before the
        ' button that opens that screen.
        Answer(Of FrmChoSung)(Sub(c) Btn(c, cho).PerformClick())
    End Sub

    <Fact>
    Public Sub CustomerAndProductByInitialWithBoxesPlusMinusAndDelete()
        Seed()
        Dim f = Open()
        ' no name: every customer is listed in FrmCustFind and the tapped row is taken
        Answer(Of FrmCustFind)(Sub(c)
                                   c.DGCustomer.CurrentCell = New DataGridCell(1, 0)
                                   Dim r As Rectangle = c.DGCustomer.GetCellBounds(1, 0)
                                   Raise(c.DGCustomer, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y + 2, 0))
                               End Sub)
        Ui.Run(Sub() f.BtnCustom.PerformClick())
        Ui.Run(Sub() Assert.Equal("C2", f.txtCcode.Text))
        ' The initial ㄱ picks the customer through BtnChoSel01; ㅅ is then ready for the product
        ' pick through BtnChoSel02.
        ChooseInitial("ㄱ")
        Ui.Run(Sub() f.BtnChoSel01.PerformClick())
        ChooseInitial("ㅅ")
        Ui.Run(Sub()
                   Assert.Equal("C1", f.txtCcode.Text)
                   Assert.Equal("가나상회", f.txtCName.Text)
                   f.BtnChoSel02.PerformClick()
                   Assert.Equal("P1", f.txtPCode.Text)
                   ' The box count is set to 1 explicitly, so the plus and minus clicks only have
                   ' to run without error.
                   f.BtnPlus.PerformClick()
                   f.BtnPlus.PerformClick()
                   f.BtnMinus.PerformClick()
                   f.TxtBoxQnt.Text = "1"
                   f.BtnSave.PerformClick()
                   f.txtPName.Text = "배"
                   f.BtnProduct.PerformClick()
                   f.txtQty.Text = "3"
                   f.BtnSave.PerformClick()
                   ' 1 box of 10 and 2 pieces of 사과 (13,200 with VAT), 3 of 배
                   Assert.Equal("19,200", f.TxtTotal.Text)
                   ' 12 pieces of 사과 plus 3 of 배.
                   Assert.Equal("15", f.TxtTotQty.Text)
               End Sub)
        ' Columns 4, 5 and 6 hold boxes, pieces and total quantity.
        Assert.Equal("1/2/12|0/3/3", Col(f, 4, 5, 6))

        ' 수량 누적: 사과 again goes into its line
        SetOptionValue("SelectAddQnt", True)
        Option_Check()
        Ui.Run(Sub()
                   f.txtPName.Text = "사과"
                   f.BtnProduct.PerformClick()
                   f.TxtBoxQnt.Text = "1"
                   f.txtQty.Text = "3"
                   f.BtnSave.PerformClick()
                   ' 25 x 1,000 + 10% = 27,500, plus 6,000 for 배.
                   Assert.Equal("33,500", f.TxtTotal.Text)
               End Sub)
        Assert.Equal("2/5/25|0/3/3", Col(f, 4, 5, 6))

        ' a tap on a line brings its product back at the line's price; 저장 adds into that line
        Ui.Run(Sub()
                   ' A tap on row 1 loads that line's product at the line price.
                   Dim r As Rectangle = f.DGTrade.GetCellBounds(1, 2)
                   Raise(f.DGTrade, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y + 2, 0))
                   Assert.Equal("P2 배 5kg 2000", f.txtPCode.Text & " " & f.txtPName.Text & " " & f.txtPNorm.Text & " " & f.TxtPrice.Text)
                   f.txtQty.Text = "2"
                   f.BtnSave.PerformClick()
               End Sub)
        ' 3 + 2 = 5 pieces in the existing 배 line.
        Assert.Equal("2/5/25|0/5/5", Col(f, 4, 5, 6))

        ' 삭제: the checked line goes, the other stays and the total follows
        Ui.Run(Sub()
                   ' BtnChk checks the lines, and clearing column 0 of row 1 unchecks 배, so only
                   ' 사과 is deleted; 5 x 2,000 = 10,000 remains.
                   f.BtnChk.PerformClick()
                   f.DGTrade(1, 0) = ""
                   f.BtnDel.PerformClick()
                   Assert.True(f.PnlDel.Visible)
                   Assert.Equal("10,000", f.TxtTotal.Text)
               End Sub)
        Assert.Equal("배", Col(f, 2))
        ' half a piece goes into the line as it is
        Ui.Run(Sub()
                   f.txtPName.Text = "배"
                   f.BtnProduct.PerformClick()
                   f.txtQty.Text = "0.5"
                   f.BtnSave.PerformClick()
               End Sub)
        Assert.Equal("0/5.5/5.5", Col(f, 4, 5, 6))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub PricesAndDiscountsFollowTheCustomerAndProduct()
        Seed("('행사단가사용', '1')")
        SetOptionValue("ChkCusDC", True)
        SetOptionValue("UseMultyPrice", True)
        Option_Check()
        Dim d As String = Format(Now, "yyyy-MM-dd")
        ' C1 gets a 10% sales discount and a special price on P2. C2 gets multi-price list 1,
        ' today's event price on P1, and 5% on class S1.
        Behind.Sql("UPDATE customer SET saledc = 10 WHERE code = 'C1';" &
                   "UPDATE customer SET multypriceno = 1 WHERE code = 'C2';" &
                   "INSERT INTO special_price (pcode, ccode, part, amount) VALUES ('P2', 'C1', 1, 1800);" &
                   "INSERT INTO event_price (ocode, pcode, ccode, sdate, edate, price) VALUES (1, 'P1', 'C2', '" & d & "', '" & d & "', 800);" &
                   "INSERT INTO multy_price (pcode, ocode, part, pseq, price, pricetype) VALUES ('P2', 1, 1, 1, 90, 2);" &
                   "INSERT INTO pclsdc VALUES ('C2', 'S1', 5)")
        Dim f = Open()
        Dim shown As New List(Of String)
        For Each c In {"가나", "다라"}
            For Each p In {"사과", "배"}
                Ui.Run(Sub()
                           ' The customer is searched again only when the name changes.
                           If f.txtCName.Text <> c Then f.txtCName.Text = c : f.BtnCustom.PerformClick()
                           f.txtPName.Text = p
                           f.BtnProduct.PerformClick()
                           f.txtQty.Text = "2"
                           shown.Add(f.LabDan.Text & " " & f.TxtPrice.Text & " " & f.TxtDC.Text)
                       End Sub)
            Next
        Next
        Ui.Run(Sub()
                   ' a new price takes the customer's rate again (DCChanged): 10% of 2 x 900 + VAT
                   f.txtCName.Text = "가나"
                   f.BtnCustom.PerformClick()
                   f.txtPName.Text = "사과"
                   f.BtnProduct.PerformClick()
                   f.txtQty.Text = "2"
                   f.TxtPrice.Text = "900"
                   ' 2 x 900 = 1,800 plus 180 VAT = 1,980, and 10% of that is 198.
                   Assert.Equal("198", f.TxtDC.Text)
                   f.Close()
               End Sub)
        ' 가나상회: its 10% on 사과 (2 x 1,000 + VAT), 특별단가 on 배 with no discount;
        ' 다라마트: 행사가 on 사과, 다중단가 (90% of 2,000) on 배 with its class's 5%
        Assert.Equal({"기본 1000 220", "특별 1800 ", "행사 800 ", "다중 1800 180"}, shown)
    End Sub

    <Fact>
    Public Sub FocusOnTheQuantityAndPriceBoxesOpensTheNumberPad()
        Seed()
        Dim f = Open()
        Lines(f, "가나")
        Dim keys As String = ""
        ' keys is read when the pad opens, so it can be set right before each focus event. Each
        ' character clicks the pad button of that text, and a trailing "=" presses 저장 instead of
        ' 적용.
        Answer(Of FrmNum)(Sub(pad)
                              For Each k As Char In keys.TrimEnd("="c)
                                  Btn(pad, k).PerformClick()
                              Next
                              If keys.EndsWith("=") Then pad.BtnSave.PerformClick() Else pad.BtnApply.PerformClick()
                          End Sub)
        Ui.Run(Sub()
                   f.txtPName.Text = "사과"
                   f.BtnProduct.PerformClick()
                   keys = "1" : Raise(f.TxtBoxQnt, "OnGotFocus", EventArgs.Empty)
                   keys = "950" : Raise(f.TxtPrice, "OnGotFocus", EventArgs.Empty)
                   keys = "50" : Raise(f.TxtDC, "OnGotFocus", EventArgs.Empty)
                   keys = "3=" : Raise(f.txtQty, "OnGotFocus", EventArgs.Empty)    ' the pad's 저장 saves the line
               End Sub)
        ' 1 box and 3 pieces make 13 at 950, with a discount of 50.
        Assert.Equal("1/3/13/950/50", Col(f, 4, 5, 6, 7, 12))
        ' without the price-edit right the price box opens no pad; the total quantity box shows the total
        OPT_TRADE_PRICE_EDIT = False
        ' Finally restores the global right, so a failure here cannot leave it off for later
        ' tests.
        Try
            Dim g = Open()
            Ui.Run(Sub()
                       keys = "5"
                       Raise(g.TxtPrice, "OnGotFocus", EventArgs.Empty)
                       Assert.Equal("", g.TxtPrice.Text)
                       Raise(g.TxtTotQty, "OnGotFocus", EventArgs.Empty)
                       g.Close()
                   End Sub)
        Finally
            OPT_TRADE_PRICE_EDIT = True
        End Try
        Assert.Equal("합계수량:13", Ui.Messages.Last)   ' the unsent line came back with it
        Ui.Run(Sub() f.Close())
    End Sub

    ' The printers that FrmMain opens for the AT970 and M3 terminals.
    Private Shared Sub Printers()
        Ui.Run(Sub()
                   print = New PrinterDLL_Net.Printer()
                   dllPrinter = New M3PosDllNet.M3PosPrinterNet
               End Sub)
    End Sub

    <Fact>
    Public Sub EveryPrinterPrintsTheSlip()
        Seed()
        Behind.Sql("UPDATE office SET addr1 = '부산시 해운대구', addr2 = ' 1번지'; UPDATE customer SET addr1 = '김해시 대동면' WHERE code = 'C1'")
        Printers()
        Dim f = Open()
        ' Each printer kind sends a two-line slip; the 2 * 19 row count below ties the test to the
        ' number of kinds.
        For Each kind As enmPrinterTYpe In [Enum].GetValues(GetType(enmPrinterTYpe))
            SetOptionValue("Printer", kind)
            Lines(f, "가나", "사과", "1", "2", "배", "0", "3")
            Dim pf = Behind.NewPrintFile()
            Ui.Run(Sub() f.BtnPnt.PerformClick())
            Dim t = Behind.Printed(pf)
            Assert.True(t.Contains("영 수 증") AndAlso t.Contains("사과") AndAlso t.Contains("배") AndAlso t.Contains("19,200"), kind.ToString & vbLf & t)
            If kind = enmPrinterTYpe.PT_EXCELL Then Assert.True(t.Contains("주      소: 부산시 해운대구 1번지") AndAlso t.Contains("주      소: 김해시 대동면"), t)   ' AT970: each party's own address
        Next
        Ui.Run(Sub() f.Close())
        Assert.Equal(2 * 19, Behind.Rows("SELECT code FROM sale").Length)
        Assert.All(Ui.Messages, Sub(m) Assert.StartsWith("출력 데이터 전송", m))   ' the WooSim routines tell the bytes sent
    End Sub

    <Fact>
    Public Sub StatementPreviewAndSignature()
        Seed("('PDA전자서명', '1')")
        Dim f = Open()
        Lines(f, "가나", "사과", "1", "2", "배", "0", "3")

        ' 내역서: the lines as they stand, not sent
        Dim pf = Behind.NewPrintFile()
        ' The statement prints the lines as they stand, without sending them.
        Ui.Run(Sub() f.BtnPnt2List.PerformClick())
        Assert.Contains("내 역 서", Behind.Printed(pf))
        Assert.Contains("배/5kg              3      6,000", Behind.Printed(pf))
        Assert.Empty(Behind.Rows("SELECT code FROM sale"))

        ' 미리보기 for each Blue Bird form: 인쇄 in the preview sends and prints the slip
        SetOptionValue("PrintPreviewUse", True)
        Option_Check()
        Dim previews As New List(Of String)
        Answer(Of FrmInputPreview)(Sub(p)
                                       previews.Add(p.txtPreview.Text)
                                       p.btnPrints.PerformClick()
                                   End Sub)
        ' The first kind reuses the lines still in the grid; every later kind adds them again. The
        ' four kinds give four previews and 4 x 2 sale rows.
        For kind As Integer = enmPrinterTYpe.PT_BLUEPINT To enmPrinterTYpe.PT_BLUEPINT1300_2LINE
            SetOptionValue("Printer", kind)
            If kind > 0 Then Lines(f, "가나", "사과", "1", "2", "배", "0", "3")
            pf = Behind.NewPrintFile()
            Ui.Run(Sub() f.BtnPnt.PerformClick())
            Assert.Contains("19,200", previews.Last)
            Assert.Contains("사과", Behind.Printed(pf))
        Next
        Assert.Equal(4, previews.Count)
        Assert.Equal(8, Behind.Rows("SELECT code FROM sale").Length)

        ' 전자서명: signed on FrmSignPad, uploaded, sent with the lines and printed
        SetOptionValue("PrintPreviewUse", False)
        SetOptionValue("PrintPDASign", True)
        SetOptionValue("Printer", enmPrinterTYpe.PT_BLUEPINT)
        Option_Check()
        Answer(Of FrmSignPad)(Sub(pad)
                                  ' A tap on the signature control, then 확인, uploads the sign;
                                  ' both lines sent afterwards carry its nid.
                                  Raise(pad.Controls.Find("signature1", True)(0), "OnClick", EventArgs.Empty)   ' a tap on the pad
                                  Btn(pad, "확인").PerformClick()
                              End Sub)
        Lines(f, "가나", "사과", "1", "2", "배", "0", "3")
        pf = Behind.NewPrintFile()
        Ui.Run(Sub()
                   f.BtnPnt.PerformClick()
                   f.Close()
               End Sub)
        Dim nid As String = Behind.Rows("SELECT MAX(nid) FROM sign_img WHERE ccode = 'C1'")(0)
        Assert.Equal({nid, nid}, Behind.Rows("SELECT sign_nid FROM sale ORDER BY code DESC LIMIT 2"))
        Assert.Contains("[BITMAP sign.bmp]", Behind.Printed(pf))
    End Sub

    <Fact>
    Public Sub SlipAmountsFollowVatBoxesAndDiscountKinds()
        Seed()
        ' With this option, 25 pieces of a 10-piece box go in as 2 boxes and 5 pieces.
        SetOptionValue("SelectBoxAutoCalc", True)
        Behind.Sql("INSERT INTO customer (code, compname, part, ocode, taxmode) VALUES ('C3', '마바상회', '2', 1, 1)")
        Dim f = Open()
        ' C3's prices hold the VAT (taxmode 1). DCKind/DCGubun: 0/0 TxtDC is the amount, 1/0 an amount
        ' a piece, 0/1 a rate. 25 pieces of 사과 (10 a box) go in as 2 boxes and 5 pieces.
        For Each line In {"0,0,사과,25,500", "1,0,배,4,100", "0,1,사과,10,10"}
            Dim v = line.Split(","c)
            SetOptionValue("DCKind", v(0))
            SetOptionValue("DCGubun", v(1))
            Option_Check()
            Ui.Run(Sub()
                       If f.txtCcode.Text = "" Then f.txtCName.Text = "마바" : f.BtnCustom.PerformClick()
                       f.txtPName.Text = v(2)
                       f.BtnProduct.PerformClick()
                       f.txtQty.Text = v(3)
                       f.TxtDC.Text = v(4)
                       f.BtnSave.PerformClick()
                   End Sub)
        Next
        ' boxes/pieces/quantity/discount/supply/VAT/total
        Assert.Equal("2/5/25/500/22727/2273/24500|0/4/4/400/8000/0/7600|1/0/10/1000/9091/909/9000", Col(f, 4, 5, 6, 12, 18, 19, 17))
        Ui.Run(Sub()
                   Assert.Equal("41,100", f.TxtTotal.Text)
                   f.BtnSend.PerformClick()
                   f.Close()
               End Sub)
        Dim T As String = vbTab
        Assert.Equal({"22727" & T & "2273" & T & "500" & T & "24500", "8000" & T & "0" & T & "400" & T & "7600", "9091" & T & "909" & T & "1000" & T & "9000"},
                     Behind.Rows("SELECT amount, vat, dc, total FROM sale ORDER BY code"))
    End Sub

    <Fact>
    Public Sub ALineTheServerLostIsSentAgain()
        Seed()
        ' the server files the first 배 line it gets under another customer, so the slip comes back short
        Behind.Sql("CREATE TRIGGER lose_line BEFORE INSERT ON sale FOR EACH ROW SET NEW.ccode = " &
                   "IF(NEW.pcode = 'P2' AND NOT EXISTS (SELECT 1 FROM sale WHERE ccode = 'LOST'), 'LOST', NEW.ccode)")
        Dim seen = History()
        Dim f = Open()
        Lines(f, "가나", "사과", "1", "2", "배", "0", "3")
        Ui.Run(Sub() f.BtnSend.PerformClick())    ' 재전송? Yes
        Behind.Sql("DROP TRIGGER lose_line")
        Assert.Equal("서버와 PDA상의 건수가 다릅니다." & vbNewLine & vbNewLine & "서버건수:1" & vbNewLine & "PDA건수:2", Ui.Messages(0))
        Assert.StartsWith("전송 데이터에 누락분이 발생 하였습니다.", Ui.Messages(1))
        Assert.Equal(2, Ui.Messages.Count)
        ' The first result holds only 사과; after the resend, the second holds only 배.
        Assert.Equal({"사과=12|=12 PDA 2건 19,200", "배=3|=3 PDA 1건 6,000"}, seen)
        ' Both lines end up under C1 with the same slip number.
        Assert.Equal({Slip & vbTab & "P1", Slip & vbTab & "P2"}, Behind.Rows("SELECT deallistno, pcode FROM sale WHERE ccode = 'C1' ORDER BY code"))
        Assert.Equal(0, Grid(f).Rows.Count)
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub MenusOpenTheirScreens()
        ' The 위탁관리 option is seeded so the menus opening FrmConsign, FrmConSilsa and FrmConTrade
        ' are active.
        Seed("('위탁관리', '1384')")
        Dim f = Open()
        Dim opened As New List(Of String)
        Ui.OnModal = Function(m)
                         opened.Add(m.GetType.Name)
                         Return False
                     End Function
        Ui.Run(Sub()
                   ' 그리드저장: the widths come back on the next opening
                   f.DGTrade.TableStyles(0).GridColumnStyles(2).Width = 90
                   ' MenuItem7 stores the column widths checked on the next openings.
                   f.MenuItem7.PerformClick()
                   ' MenuItem4 toggles the input panel on and then off.
                   f.MenuItem4.PerformClick()
                   Assert.True(f.InputPanel1.Enabled)
                   f.MenuItem4.PerformClick()
                   Assert.False(f.InputPanel1.Enabled)
                   g_bInternet = False
                   f.MenuItem6.PerformClick()
                   Assert.True(g_bInternet)
                   ' These three menus open the modal screens recorded in opened; MenuItem5 then
                   ' closes the form.
                   f.MenuItem9.PerformClick()
                   f.MenuItem10.PerformClick()
                   f.MenuItem11.PerformClick()
                   f.MenuItem5.PerformClick()
                   Assert.True(f.IsDisposed)
               End Sub)
        Assert.Equal({"FrmConsign", "FrmConSilsa", "FrmConTrade"}, opened)
        ' 기초관리 and 처리내역 take this screen's place
        For Each menu In {"FrmInfo", "FrmTradeInfo"}
            f = Open()
            Ui.Run(Sub()
                       Assert.Equal(90, f.DGTrade.TableStyles(0).GridColumnStyles(2).Width)
                       If menu = "FrmInfo" Then f.MenuItem2.PerformClick() Else f.MenuItem3.PerformClick()
                       Assert.True(f.IsDisposed)
                       ' Single requires exactly one open form of that name; it is closed so the
                       ' next pass starts clean.
                       Application.OpenForms.Cast(Of Form).Single(Function(x) x.Name = menu).Close()
                   End Sub)
        Next
    End Sub
End Class
