Imports System.Reflection

''' <summary>Consignment slips: FrmConsign 위탁입고/위탁출고 (consignment_m/consignment_d over command 502).</summary>
Public Class ConsignTests
    ''' <summary>
    ''' Compared with the dealdate that the program writes on sent slips.
    ''' </summary>
    Private Shared ReadOnly Today As String = Format(Now, "yyyy-MM-dd")

    ' Office 1 with stores 1 and 2; consignment customer C1 owns store 3, C2 is no consignment customer;
    ' P1 사과 at 1000 and P2 배 (10 a box) at 3000, in stock in both stores.
    Private Shared Sub Seed()
        Behind.Login()
        ' options is cleared too, so a kind or store kept by an earlier test does not reach the
        ' screen that opens next.
        Behind.Clear("office", "local_user", "storehouse", "office_store", "customer", "product_m", "product_d", "invn_real", "consignment_m", "consignment_d", "options")
        Behind.Sql("INSERT INTO office (code, compname, ceoname, addr1, addr2, telno1, compsn) VALUES (1, '본사상사', '김대표', '서울시 중구', ' 1번지', '02-123-4567', '123-45-67890');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동');" &
                   "INSERT INTO storehouse (code, name, ccode) VALUES (1, '본창고', ''), (2, '이층창고', ''), (3, '가나위탁', 'C1');" &
                   "INSERT INTO office_store VALUES (1, 1), (1, 2);" &
                   "INSERT INTO customer (code, compname, ceoname, part, ocode, con_sale) VALUES ('C1', '가나상회', '박사장', '1', 1, 1), ('C2', '다라상회', '', '1', 1, 0);" &
                   "INSERT INTO product_m (code, name, norm, packqnt) VALUES ('P1', '사과', '1kg', 0), ('P2', '배', '5kg', 10);" &
                   "INSERT INTO product_d (pcode, ocode, buyprice, saleprice) VALUES ('P1', 1, 800, 1000), ('P2', 1, 2000, 3000);" &
                   "INSERT INTO invn_real VALUES (1, 1, 'P1', 30), (1, 1, 'P2', 40), (1, 3, 'P1', 7), (1, 3, 'P2', 5)")
        SetRegeditValue("FrmInput_CmbCusSel", 0)
        SetRegeditValue("FrmInput_CmbProdSel", 0)
        ' Option_Check reloads the option globals after the seeded rows and the selector values
        ' are in place. g_Product is replaced after the product rows are rewritten, and Results is
        ' reset so a test only sees the list from its own send.
        Option_Check()
        g_Product = New ProductData
        Results = Nothing
    End Sub

    Private Shared Function OpenConsign() As FrmConsign
        Return Ui.Open(Of FrmConsign)()
    End Function

    ' Picks the kind (0 입고, 1 출고) and customer C1 by name.
    Private Shared Sub Customer(ByVal f As FrmConsign, ByVal kind As Integer)
        ' Changing the kind also changes the caption. "가나" matches only C1, because C2 is 다라상회.
        f.i_cbWhere.SelectedIndex = kind
        f.txtCName.Text = "가나"
        f.BtnCustom.PerformClick()
    End Sub

    ' Searches a product by name and saves the line with its boxes, pieces, fee and memo.
    Private Shared Sub Line(ByVal f As FrmConsign, ByVal product As String, ByVal boxes As String, ByVal pieces As String, Optional ByVal fee As String = "", Optional ByVal memo As String = "")
        f.txtPName.Text = product
        ' The product search fills the price from product_d (1000 for 사과, 3000 for 배) before the
        ' quantities are typed; an empty box count is allowed.
        f.BtnProduct.PerformClick()
        f.TxtBoxQnt.Text = boxes
        f.txtQty.Text = pieces
        f.TxtFee.Text = fee
        f.TxtBigo.Text = memo
        f.BtnSave.PerformClick()
    End Sub

    Private Shared Function GridRows(ByVal dg As DataGrid, ParamArray cols() As Integer) As String()
        ' Unlike Rows in the screen tests, this does not switch threads, so it is only called
        ' inside Ui.Run or a modal hook.
        Return CType(dg.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", cols.Select(Function(c) CStr(r(c))))).ToArray()
    End Function

    ' Answers the number pad (digits, then [적용]), the initial-consonant picker (its button of that
    ' consonant) and keeps the rows of the result list FrmInputResult before closing it.
    Private Shared Results As String()
    ''' <summary>
    ''' For a pad, each digit clicks the button named Btn plus that digit, so "2500" clicks Btn2,
    ''' Btn5, Btn0 and Btn0 and then 적용; an empty string just applies. First throws if no consonant
    ''' button carries that text. The result list is read and then gets False, like every other
    ''' form.
    ''' </summary>
    Private Shared Function Answer(ByVal digits As String, Optional ByVal consonant As String = "") As Func(Of Form, Boolean)
        Return Function(m As Form)
                   If TypeOf m Is FrmNum Then
                       For Each c As Char In digits
                           CType(m.Controls.Find("Btn" & c, True)(0), Button).PerformClick()
                       Next
                       CType(m, FrmNum).BtnApply.PerformClick()
                       Return True
                   ElseIf TypeOf m Is FrmChoSung Then
                       m.Controls.Find("BtnCho01", True)(0).Parent.Controls.OfType(Of Button)().First(Function(b) b.Text = consonant).PerformClick()
                       Return True
                   ElseIf TypeOf m Is FrmInputResult Then
                       Results = GridRows(CType(m, FrmInputResult).DGResult, 1, 2, 3, 4)
                   End If
                   Return False
               End Function
    End Function

    <Fact>
    Public Sub ConsignOpensOnTheKeptKindAndReloadsTheUnsentSlip()
        Seed()
        Dim f = OpenConsign()
        Ui.Run(Sub()
                   ' With fresh options the screen opens on 출고 and on store 1.
                   Assert.Equal("위탁출고등록", f.Text)
                   Assert.Equal("1 본창고", f.cbStorage.SelectedItem)
                   Customer(f, 0)
                   Assert.Equal("위탁입고등록", f.Text)
                   ' The line is saved but not sent, and it is this unsent slip that the next
                   ' opening loads again.
                   Line(f, "사과", "", "3")
                   f.Close()
               End Sub)
        ' the kind is kept, and the unsent slip comes back with its customer; the user's store and
        ' the price lock are taken from the options
        Assert.Equal("0", GetOptionValue("Consignopenpage", ""))
        SetOptionValue("MyStore", 2)
        Option_Check()
        ' The flag is only False while the screen loads, which shows the lock is read at load and
        ' left in the read-only price box.
        OPT_TRADE_PRICE_EDIT = False
        f = OpenConsign()
        OPT_TRADE_PRICE_EDIT = True
        Ui.Run(Sub()
                   Assert.Equal("위탁입고등록", f.Text)
                   Assert.Equal("2 이층창고", f.cbStorage.SelectedItem)
                   Assert.True(f.TxtPrice.ReadOnly)
                   Assert.Equal("C1", f.txtCcode.Text)
                   ' Columns 0, 1, 5, 6 and 15 hold customer, product, quantity, price and amount:
                   ' 3 × 1000 = 3000.
                   Assert.Equal({"가나상회|사과|3|1000|3000"}, GridRows(f.DGConsign, 0, 1, 5, 6, 15))
                   f.Close()
               End Sub)
        ' a kept store beyond the list picks none, and the rest of the screen still loads
        SetOptionValue("MyStore", 9)
        Option_Check()
        OPT_TRADE_PRICE_EDIT = False
        f = OpenConsign()
        OPT_TRADE_PRICE_EDIT = True
        Ui.Run(Sub()
                   Assert.True(f.TxtPrice.ReadOnly)
                   Assert.Equal({"가나상회|사과|3|1000|3000"}, GridRows(f.DGConsign, 0, 1, 5, 6, 15))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsignSendsAnInAndAnOutSlipAndListsThem()
        Seed()
        Dim f = OpenConsign()
        Ui.OnModal = Answer("")
        Ui.Run(Sub()
                   ' Sending an empty slip only shows the message; no rows are written.
                   f.BtnSend.PerformClick()
                   Assert.True(Ui.MessageShown("전송 데이타가 없습니다."))
                   Customer(f, 0)
                   Line(f, "사과", "", "3", "5", "첫줄")
                   ' 배 packs 10 a box, so 1 box and 2 pieces make 12, and 12 × 3000 = 36000.
                   Line(f, "배", "1", "2")
                   f.BtnSend.PerformClick()
               End Sub)
        ' The list's last row is the total: 15 pieces, 3000 + 36000 = 39,000.
        Assert.Equal({"사과|3|1000|3000", "배|12|3000|36000", "|15||39,000"}, Results)
        Ui.Run(Sub()
                   ' A sent slip leaves the grid empty, ready for the next one.
                   Assert.Empty(GridRows(f.DGConsign, 1))
                   Customer(f, 1)
                   Line(f, "사과", "", "2")
                   Line(f, "배", "", "4")
                   f.BtnSend.PerformClick()
                   f.Close()
               End Sub)
        Assert.Equal({"사과|2|1000|2000", "배|4|3000|12000", "|6||14,000"}, Results)
        ' The in slip has type 0 and the out slip type 1, each with its total and the sending user
        ' 01.
        Assert.Equal({"1	C1	" & Today & "	0	39000	01", "1	C1	" & Today & "	1	14000	01"},
                     Behind.Rows("SELECT ocode, ccode, dealdate, type, amount, regucode FROM consignment_m ORDER BY code"))
        ' the out slip's 사과 takes its fee (5) from the customer's last slip
        Assert.Equal({"P1	0	3	3	1000	5	3000	1	1	1	3	첫줄", "P2	1	2	12	3000	0	36000	1	1	1	3	",
                      "P1	0	2	2	1000	5	2000	1	3	1	1	", "P2	0	4	4	3000	0	12000	1	3	1	1	"},
                     Behind.Rows("SELECT pcode, boxqnt, piceqnt, qnt, price, fee, amount, ocode_o, scode_o, ocode_i, scode_i, bigo FROM consignment_d ORDER BY code"))
        ' Store 1: P1 30 − 3 + 2 = 29 and P2 40 − 12 + 4 = 32. Store 3: P1 7 + 3 − 2 = 8 and P2 5
        ' + 12 − 4 = 13.
        Assert.Equal({"1	1	P1	29", "1	1	P2	32", "1	3	P1	8", "1	3	P2	13"},
                     Behind.Rows("SELECT ocode, scode, pcode, qnt FROM invn_real ORDER BY scode, pcode"))
    End Sub

    <Fact>
    Public Sub ConsignTakesCustomerAndLinesByPadAndInitials()
        Seed()
        Dim f = OpenConsign()
        Ui.Run(Sub()
                   f.i_cbWhere.SelectedIndex = 0
                   ' Both the product search and the save refuse to run before a customer is
                   ' chosen. A customer without con_sale is refused and the code stays empty.
                   f.BtnProduct.PerformClick()
                   Assert.True(Ui.MessageShown("거래처를 먼저 선택해 주세요"))
                   f.BtnSave.PerformClick()
                   Assert.True(Ui.MessageShown("먼저 거래처를 검색해 주십시요"))
                   f.txtCName.Text = "다라"
                   f.BtnCustom.PerformClick()
                   Assert.True(Ui.MessageShown("위탁계약처가 아닙니다."))
                   Assert.Equal("", f.txtCcode.Text)
               End Sub)
        ' The picker is modal, so its answer is set before the click. ㄱ finds 가나상회, C1; the ㅂ
        ' answer is set next for the product picker, which then finds 배 at 3000.
        Ui.OnModal = Answer("", "ㄱ")
        Ui.Run(Sub() f.BtnChoSel01.PerformClick())
        Ui.OnModal = Answer("", "ㅂ")
        Ui.Run(Sub()
                   Assert.Equal("C1", f.txtCcode.Text)
                   f.BtnChoSel02.PerformClick()
                   Assert.Equal("배|3000", f.txtPName.Text & "|" & f.TxtPrice.Text)
               End Sub)
        ' pieces 4 on the pad, +1, -1 twice; 2 boxes, fee 7 and price 2500 on the pad; Enter saves
        For Each t In {New With {.Box = f.txtQty, .Pad = "4"}, New With {.Box = f.TxtBoxQnt, .Pad = "2"}, New With {.Box = f.TxtFee, .Pad = "7"}, New With {.Box = f.TxtPrice, .Pad = "2500"}}
            Ui.OnModal = Answer(t.Pad)
            ' The pad opens when a box gets focus; its answer fills that box only.
            Ui.Run(Sub() Raise(t.Box, "OnGotFocus", EventArgs.Empty))
        Next
        Ui.Run(Sub()
                   ' Pieces go 4 + 1 − 1 − 1 = 3. With 2 boxes the quantity is 2 × 10 + 3 = 23,
                   ' and 23 × 2500 = 57500.
                   f.BtnPlus.PerformClick()
                   f.BtnMinus.PerformClick()
                   f.BtnMinus.PerformClick()
                   f.TxtBigo.Text = "비고1"
                   ' Enter in the piece box saves the line, and Enter in the name box searches the
                   ' product.
                   Raise(f.txtQty, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   f.txtPName.Text = "사과"
                   Raise(f.txtPName, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   f.txtQty.Text = "1"
                   f.BtnSave.PerformClick()
                   Assert.Equal({"배|5kg|2|3|23|2500|7|1|1|1|3|C1|P2|57500|비고1|0", "사과|1kg|0|1|1|1000|0|1|1|1|3|C1|P1|1000||0"},
                                GridRows(f.DGConsign, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 15, 16, 17))
                   ' a line removed
                   f.DGConsign.CurrentCell = New DataGridCell(0, 1)
                   f.BtnDel.PerformClick()
                   Assert.Equal({"사과"}, GridRows(f.DGConsign, 1))
                   f.BtnKeyPad.PerformClick()
                   Assert.True(f.InputPanel1.Enabled)
                   ' Only the remaining line is sent, which is why consignment_d holds P1 with 1.
                   f.BtnSend.PerformClick()
                   f.Close()
               End Sub)
        Assert.Equal({"P1	1"}, Behind.Rows("SELECT pcode, qnt FROM consignment_d"))
    End Sub

    <Fact>
    Public Sub ConsignFeeAndAmountRules()
        Seed()
        ' Office 1's newest slip is code 2, an in slip, with fee 9 for P1 and fee 6 for P2. The
        ' expected 9 shows the slip's type does not matter and office 2's 11 is not used, and 배's
        ' typed 3 wins over 6.
        Behind.Sql("INSERT INTO consignment_m (code, ocode, ccode, type) VALUES (1, 1, 'C1', 1), (2, 1, 'C1', 0), (3, 2, 'C1', 0);" &
                   "INSERT INTO consignment_d (mcode, pcode, fee) VALUES (1, 'P1', 4), (2, 'P1', 9), (3, 'P1', 11), (2, 'P2', 6)")
        Dim f = OpenConsign()
        Ui.Run(Sub()
                   ' 출고 without a fee takes it from the customer's newest slip of the office; a typed fee stays
                   Customer(f, 1)
                   Line(f, "사과", "", "2")
                   Line(f, "배", "", "1", "3")
                   Assert.Equal({"사과|9", "배|3"}, GridRows(f.DGConsign, 1, 7))
                   ' 입고 keeps a missing fee at 0; the amount is (boxes * pack + pieces) * price
                   Customer(f, 0)
                   ' 2 boxes and −3 pieces make 2 × 10 − 3 = 17, and 17 × 3000 = 51000, with the
                   ' fee kept at 0.
                   Line(f, "배", "2", "-3")
                   Assert.Equal({"배|0|17|51000"}, GridRows(f.DGConsign, 1, 7, 5, 15))
                   f.txtPName.Text = "사과"
                   f.BtnProduct.PerformClick()
                   ' An emptied price and a zero quantity are each refused with their own message,
                   ' and no line is added.
                   f.TxtPrice.Text = ""
                   f.BtnSave.PerformClick()
                   Assert.True(Ui.MessageShown("금액을 입력하세요."))
                   Line(f, "사과", "0", "0")
                   Assert.True(Ui.MessageShown("수량을 정확히 입력하세요."))
                   ' with 수량 누적 the same product adds to its line
                   OPT_Accumulation = "True"
                   Line(f, "배", "1", "1")
                   OPT_Accumulation = "False"
                   Assert.Equal({"배|3|-2|28|84000"}, GridRows(f.DGConsign, 1, 3, 4, 5, 15))
                   ' and half a piece as it is
                   OPT_Accumulation = "True"
                   ' Half a piece goes on unrounded: pieces −1.5, quantity 28.5, amount 85500.
                   Line(f, "배", "0", "0.5")
                   OPT_Accumulation = "False"
                   Assert.Equal({"배|3|-1.5|28.5|85500"}, GridRows(f.DGConsign, 1, 3, 4, 5, 15))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsignPrintsTheListAndTheSlipOnEachPrinter()
        Seed()
        Dim f = OpenConsign()
        Dim preview As String = ""
        Ui.Run(Sub()
                   Customer(f, 0)
                   Line(f, "사과", "", "3")
                   Line(f, "배", "1", "2")
               End Sub)
        ' 내역서 on the PM-50II, PM-1300 long, box and two-line layouts: printed, not sent
        Dim layouts() As String = {" 상품명/규격     수량      소계 ", "입고합계( 2건):           39,000", "소계(품목수량: 2건):      39,000", "입고합계( 2건):           39,000"}
        For kind As Integer = 0 To 3
            SetOptionValue("Printer", kind)
            Dim file = Behind.NewPrintFile()
            Ui.Run(Sub() f.BtnPnt2List.PerformClick())
            Dim text = Behind.Printed(file)
            Assert.Contains("내 역 서", text)
            Assert.Contains(layouts(kind), text)
            Assert.Contains("사과", text)
            Assert.Contains("담  당  자: 홍길동" & vbLf, text)
            Assert.DoesNotContain("서명", text)
        Next
        ' 위탁관리 금액숨김 leaves the amounts off
        SetOptionValue("ChkConPriceView", "True")
        Option_Check()
        Dim hidden = Behind.NewPrintFile()
        Ui.Run(Sub() f.BtnPnt2List.PerformClick())
        Assert.Contains("입고합계( 2건):" & vbLf, Behind.Printed(hidden))
        Assert.DoesNotContain("39,000", Behind.Printed(hidden))
        SetOptionValue("ChkConPriceView", "False")
        ' No slip row exists, so printing the list never sent anything.
        Assert.Empty(Behind.Rows("SELECT code FROM consignment_m"))
        ' 영수증 of an out slip with the preview: sent, then printed, and the slip cleared
        SetOptionValue("PrintPreviewUse", "True")
        Option_Check()
        Ui.Run(Sub()
                   Customer(f, 1)
                   Line(f, "사과", "", "3")
                   Line(f, "배", "1", "2")
               End Sub)
        Dim slip = Behind.NewPrintFile()
        ' The preview's text is kept for the checks below, and its print button is clicked.
        Ui.OnModal = Function(m As Form)
                         If TypeOf m IsNot FrmInputPreview Then Return False
                         preview = CType(m, FrmInputPreview).txtPreview.Text
                         CType(m, FrmInputPreview).btnPrints.PerformClick()
                         Return True
                     End Function
        Ui.Run(Sub()
                   ' On an out slip, 영수증 prints the preview, sends the slip and clears it. The
                   ' second press finds nothing to print, so consignment_m keeps its single row
                   ' with type 1 and 39000.
                   f.BtnPnt.PerformClick()
                   Assert.Empty(GridRows(f.DGConsign, 1))
                   f.BtnPnt.PerformClick()     ' the empty slip is not sent
                   f.Close()
               End Sub)
        Assert.Contains("공급받는자: 가나상회", preview)
        Assert.Contains("판      매", preview)
        Assert.Equal({"1	39000"}, Behind.Rows("SELECT type, amount FROM consignment_m"))
        Assert.True(Ui.MessageShown("출력할 데이터가 없습니다."))
        Dim printed = Behind.Printed(slip)
        Assert.Contains("영 수 증", printed)
        Assert.Contains("판매합계( 2건):           39,000", printed)
        Assert.Contains("공급받는자: 가나상회", printed)
        Assert.DoesNotContain("전송누락발생", printed)
    End Sub
End Class
