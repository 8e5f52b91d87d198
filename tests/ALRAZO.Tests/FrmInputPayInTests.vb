Imports System.Reflection

''' <summary>입금/출금 (FrmInputPayIn), 어음 등록 (FrmInputBillInfo), 포인트 (FrmPoint).</summary>
Public Class FrmInputPayInTests
    ''' <summary>
    ''' Computed once when the class is first used and shared by every test; it is in the yyyy-MM-dd
    ''' form that the seeded dealdate values and the bill dates are compared with.
    ''' </summary>
    Private Shared ReadOnly Today As String = Format(Now, "yyyy-MM-dd")

    ''' <summary>거래처 C1 (매출 미수 50,000, 오늘 매출 30,000, 오늘 입금 5,000), 카드사 둘, 통장 하나.</summary>
    Private Shared Sub Seed()
        ' Logs in before clearing, and clears the options table too, so each test sees only the
        ' rows inserted below plus any options it sets itself.
        Behind.Login()
        Behind.Clear("receive", "payment", "customer", "crcard", "bankbook", "billnote", "sale", "options")
        ' C1 starts owing 50,000 on sales and 7,000 on purchases, with 1,000 points and the memo
        ' "카드/단골". Today's 30,000 sale and 5,000 receipt feed the today boxes, and Receive()
        ' leaves that 5,000 row out.
        Behind.Sql("INSERT INTO customer (code, compname, ocode, curn_baln_sale, curn_baln_buy, curnpoint, bigo) VALUES ('C1', '가나상회', 1, 50000, 7000, 1000, '카드/단골');" &
                   "INSERT INTO sale (ccode, dealdate, ocode, total) VALUES ('C1', '" & Today & "', 1, 30000);" &
                   "INSERT INTO receive (ccode, dealdate, ocode, amount, type) VALUES ('C1', '" & Today & "', 1, 5000, 1);" &
                   "INSERT INTO crcard (code, name) VALUES (1, 'BC카드'), (2, '국민카드');" &
                   "INSERT INTO bankbook (code, ocode, bkname, name, number) VALUES (3, 1, '국민은행', '홍길동', '123-45')")
        ' Server options are reloaded and applied after the options table was emptied, so
        ' option-driven controls start from defaults; g_iNumPadInFocus is reset so a value left by
        ' an earlier test does not carry over.
        GetSvrOptions()
        Option_Value()
        g_iNumPadInFocus = 0
    End Sub

    ''' <summary>
    ''' Builds and shows the form on the UI thread with customer C1 in bizMode: 1 opens the
    ''' sales-receipt side, and 2 opens the purchase side, which saves into payment and uses
    ''' curn_baln_buy.
    ''' </summary>
    Private Shared Function Open(Optional ByVal bizMode As Integer = 1) As FrmInputPayIn
        Return Ui.Run(Function()
                          Dim f As New FrmInputPayIn
                          f.DataLoad("C1", "가나상회", "", bizMode)
                          f.Show()
                          Return f
                      End Function)
    End Function

    ''' <summary>Answers a number pad (FrmNum) titled title with value and [적용]; True when f was that pad.</summary>
    Friend Shared Function NumPad(ByVal f As Form, ByVal title As String, ByVal value As String) As Boolean
        ' Returns False for any other form so callers can chain several pads with OrElse; Find
        ' with True searches nested containers, and (0) expects the control to exist.
        If f.Name <> "FrmNum" OrElse f.Controls.Find("LblTitle", True)(0).Text <> title Then Return False
        f.Controls.Find("TxtNum", True)(0).Text = value
        CType(f.Controls.Find("BtnApply", True)(0), Button).PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Lists C1's receipt rows in insert order as tab-joined columns, dropping any row of 5,000.
    ''' This leaves out the seeded receipt, so only rows saved by the test remain.
    ''' </summary>
    Private Shared Function Receive() As String()
        Return Behind.Rows("SELECT amount, dc, type, subcode, TRIM(subname), submemo, savepoint, usepoint FROM receive WHERE ccode = 'C1' AND amount <> 5000 ORDER BY code")
    End Function

    <Fact>
    Public Sub OpensWithBalancesKindsAndLastKind()
        Seed()
        ' Both options are written before Open, so the form restores the bank kind and selects
        ' that account in CmbBank.
        SetOptionValue("LastPayMain", "통장")
        SetOptionValue("LastPaySub", "3 국민은행 홍길동 123-45")
        Dim f = Open()
        Ui.Run(Sub()
                   Assert.Equal("가나상회", f.TxtCusName.Text)
                   Assert.Equal("30,000", f.txtTodayM.Text)
                   Assert.Equal("5,000", f.txtTotalm.Text)
                   ' 전미수 = 미수 50,000 + 당일입금 5,000 - 당일매출 30,000
                   Assert.Equal("25,000", f.TxtMisu.Text)
                   ' The amount box starts with the whole current sales balance, unformatted,
                   ' ready for a full payment.
                   Assert.Equal("50000", f.txtInPrice.Text)
                   Assert.Equal(New String() {"1 BC카드", "2 국민카드"}, f.CmbCard2.Items.Cast(Of String).ToArray())
                   ' Index 2 is the bank kind, the same index that later saves type 6 and writes
                   ' LastPayMain as 통장.
                   Assert.Equal(2, f.CmbCashType2.SelectedIndex)
                   Assert.Equal("3 국민은행 홍길동 123-45", f.CmbBank.Text)
                   Assert.True(f.CmbBank.Visible)
                   f.Close()
               End Sub)
        ' 어음 kept by a login that has it: this login has no 어음, so the first kind is taken
        SetOptionValue("LastPayMain", "어음")
        ' Reopened with the bill kind stored, the kind list has no entry to match, so the
        ' selection falls back to index 0.
        f = Open()
        Ui.Run(Sub()
                   Assert.Equal(0, f.CmbCashType2.SelectedIndex)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AmountFromNumberPadAndDiscountRate()
        Seed()
        Dim f = Open()
        ' The handler is installed before the focus event, because the pad opens modally from
        ' inside OnGotFocus.
        Ui.OnModal = Function(d) NumPad(d, "입금액 입력", "20000")
        Ui.Run(Sub() Raise(f.txtInPrice, "OnGotFocus"))
        Ui.Run(Sub()
                   Assert.Equal("20000", f.txtInPrice.Text)
                   ' 할인율 5% of 20,000 = 1,000
                   f.TxtIpDCP.Text = "5"
                   ' The discount is the rate applied to amount plus current discount, and the
                   ' amount box becomes that base minus the new discount.
                   f.BtnIpDCP.PerformClick()
                   Assert.Equal("1000", f.TxtIpDC.Text)
                   Assert.Equal("19000", f.txtInPrice.Text)
                   ' 다시 적용해도 원래 금액 (19,000 + 1,000) 에서 다시 계산한다: 10% = 2,000
                   f.TxtIpDCP.Text = "10"
                   f.BtnIpDCP.PerformClick()
                   Assert.Equal("2000", f.TxtIpDC.Text)
                   Assert.Equal("18000", f.txtInPrice.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ZeroAmountIsRefused()
        Seed()
        Dim f = Open()
        Ui.Run(Sub()
                   ' An empty amount with a zero discount must be refused before anything is
                   ' written.
                   f.txtInPrice.Text = ""
                   f.TxtIpDC.Text = "0"
                   f.BtnipSave.PerformClick()
               End Sub)
        Ui.Pump(100)
        Assert.True(Ui.MessageShown("입금액을 정확히 입력하세요."))
        ' The refusal leaves the receive table without any new row.
        Assert.Empty(Receive())
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub TwoPaymentsOfDifferentKindsMoveTheBalance()
        Seed()
        Dim f = Open()
        Ui.Run(Sub()
                   ' First payment: kind 0, saved as type 1, for 10,000 plus a 500 discount with a
                   ' memo.
                   f.CmbCashType2.SelectedIndex = 0
                   f.txtInPrice.Text = "10000"
                   f.TxtIpDC.Text = "500"
                   f.TxtIpMemo.Text = "첫 입금"
                   f.BtnipSave.PerformClick()
                   ' 새 미수 50,000 - 10,500 이 다음 입금액으로 나온다
                   Assert.Equal("39500", f.txtInPrice.Text)
                   ' Today's total takes the 5,000 seeded receipt plus 10,000 and the 500
                   ' discount: 15,500.
                   Assert.Equal("15,500", f.txtTotalm.Text)
                   ' Second payment by bank (type 6, account code 3) for 20,000: 39,500 - 20,000
                   ' leaves 19,500.
                   f.CmbCashType2.SelectedIndex = 2
                   f.txtInPrice.Text = "20000"
                   f.BtnipSave.PerformClick()
                   Assert.Equal("19500", f.txtInPrice.Text)
                   ' The grid lists the seeded receipt and the two new ones.
                   Assert.Equal(3, CType(f.DGReceive.DataSource, DataTable).Rows.Count)
                   f.Close()
               End Sub)
        ' Columns are amount, dc, type, subcode, subname, memo, savepoint and usepoint. A cash row
        ' has empty account fields, and a bank row stores the account code and text.
        Assert.Equal(New String() {"10000" & vbTab & "500" & vbTab & "1" & vbTab & vbTab & vbTab & "첫 입금" & vbTab & "0" & vbTab & "0",
                                   "20000" & vbTab & "0" & vbTab & "6" & vbTab & "3" & vbTab & "국민은행 홍길동 123-45" & vbTab & vbTab & "0" & vbTab & "0"}, Receive())
        ' 50,000 - (10,000 + 500) - 20,000 = 19,500 is written back to the customer.
        Assert.Equal("19500", Behind.Rows("SELECT curn_baln_sale FROM customer WHERE code = 'C1'")(0))
        Assert.Equal("통장", GetOptionValue("LastPayMain", ""))
    End Sub

    <Fact>
    Public Sub PaymentOfAPurchaseGoesToPayment()
        Seed()
        Dim f = Open(2)
        Ui.Run(Sub()
                   ' On the purchase side the amount starts from curn_baln_buy, 7,000.
                   Assert.Equal("7000", f.txtInPrice.Text)
                   f.txtInPrice.Text = "3000"
                   f.BtnipSave.PerformClick()
                   f.Close()
               End Sub)
        Assert.Equal(New String() {"3000" & vbTab & "1"}, Behind.Rows("SELECT amount, type FROM payment WHERE ccode = 'C1'"))
        ' 7,000 - 3,000 leaves 4,000 owed on purchases.
        Assert.Equal("4000", Behind.Rows("SELECT curn_baln_buy FROM customer WHERE code = 'C1'")(0))
    End Sub
    <Fact>
    Public Sub SaveOfTheseLoginsPutsTheKindBeforeTheMemo()
        Seed()
        ' Under this login ID, saving rewrites the customer memo so the saved kind stands before
        ' the slash.
        g_sLogginID = "demo_user01"
        Dim f = Open()
        Ui.Run(Sub()
                   f.txtInPrice.Text = "1000"
                   f.BtnipSave.PerformClick()
                   f.Close()
               End Sub)
        ' "카드/단골" becomes "현금/단골" through 502
        Assert.Equal("현금/단골", Behind.Rows("SELECT bigo FROM customer WHERE code = 'C1'")(0))
    End Sub

    <Fact>
    Public Sub BillIsRegisteredThenPaid()
        Seed()
        ' Under this login ID the kind list has a fourth entry, 어음, which opens bill registration.
        g_sLogginID = "demo_user_one"
        Dim f = Open()
        ' acted limits the handler to the first FrmInputBillInfo; every later dialog, including
        ' message boxes, is simply let through.
        Dim acted As Boolean = False
        Ui.OnModal = Function(d As Form)
                         If d.Name <> "FrmInputBillInfo" OrElse acted Then Return True
                         acted = True
                         Dim b = CType(d, FrmInputBillInfo)
                         ' The clicks are queued with BeginInvoke so they run inside the dialog's
                         ' own modal loop. The first save, with no bill number, must raise the
                         ' required-number message; the second save runs with all fields filled.
                         b.BeginInvoke(New MethodInvoker(Sub()
                                                             b.BtnSave.PerformClick()
                                                             b.txtBillno.Text = "B001"
                                                             b.txtAmount.Text = "15000"
                                                             b.txtBankName.Text = "우리은행"
                                                             b.txtPublisher.Text = "가나상회"
                                                             b.txtBackSign.Text = "홍길동"
                                                             b.cmbPublish_type.SelectedIndex = 1
                                                             b.BtnSave.PerformClick()
                                                         End Sub))
                         Return True
                     End Function
        Ui.Run(Sub()
                   Assert.Equal("어음", f.CmbCashType2.Items(3))
                   f.CmbCashType2.SelectedIndex = 3
                   f.btnBill.PerformClick()
                   ' After registration the bill button shows the registered bill number, which
                   ' the save then uses.
                   Assert.Equal("B001", f.btnBill.Text)
                   f.txtInPrice.Text = "15000"
                   f.BtnipSave.PerformClick()
                   f.Close()
               End Sub)
        Assert.True(Ui.MessageShown("어음 번호는 필수입력 사항입니다."))
        ' Issue and expiry dates were left untouched, so both are stored as today; index 1 of the
        ' publish type is stored as 1.
        Assert.Equal(New String() {"B001" & vbTab & "1" & vbTab & "우리은행" & vbTab & "15000" & vbTab & "가나상회" & vbTab & "C1" & vbTab & "홍길동" & vbTab & "1" & vbTab & Today & vbTab & Today},
                     Behind.Rows("SELECT code, ocode, bkname, amount, publisher, ccode, backsign, publish_type, issuedate, expiredate FROM billnote"))
        ' A bill payment is saved as type 2, with the bill number as both subcode and subname.
        Assert.Equal(New String() {"15000" & vbTab & "0" & vbTab & "2" & vbTab & "B001" & vbTab & "B001" & vbTab & vbTab & "0" & vbTab & "0"}, Receive())
    End Sub

    <Fact>
    Public Sub PointsEarnedUsedAndSaved()
        Seed()
        ' Turns points on with a 5% earning rate; the options are reloaded so BtnPoint shows on
        ' the next Open.
        Behind.Sql("INSERT INTO options (optname, optvalue) VALUES ('포인트사용', '1'), ('포인트적립율', '5')")
        GetSvrOptions()
        Option_Value()
        Dim f = Open()
        Dim shown As String = "", total As String = ""
        Ui.OnModal = Function(d As Form)
                         ' The two number pads are answered by title; for any other form the
                         ' handler returns False only when it is a number pad it did not answer.
                         If NumPad(d, "입금액 입력", "12345") OrElse NumPad(d, "사용포인트 입력", "300") Then Return True
                         If d.Name <> "FrmPoint" OrElse shown <> "" Then Return d.Name <> "FrmNum"
                         Dim p = CType(d, FrmPoint)
                         ' Snapshot of the point screen as it opens: old points, rate, points
                         ' earned on the amount, and the resulting total.
                         shown = p.TxtOldPnt.Text & "/" & p.TxtPointPecent.Text & "/" & p.TxtSavePnt.Text & "/" & p.TxtTotalPnt.Text
                         p.BeginInvoke(New MethodInvoker(Sub()
                                                             ' Focus on the use box opens the 300-point pad
                                                             ' inside this queued call, so the total read next
                                                             ' already includes the use.
                                                             Raise(p.TxtUsePnt, "OnGotFocus")
                                                             total = p.TxtTotalPnt.Text
                                                             p.BtnSave.PerformClick()
                                                         End Sub))
                         Return True
                     End Function
        Ui.Run(Sub() Raise(f.txtInPrice, "OnGotFocus"))
        Ui.Run(Sub()
                   Assert.True(f.BtnPoint.Visible)
                   f.BtnPoint.PerformClick()
                   f.BtnipSave.PerformClick()
                   f.Close()
               End Sub)
        ' 5% of 12,345 = 617 (rounded); remaining 1,000 + 617 - 300
        Assert.Equal("1000/5/617/1617", shown)
        ' 1,617 - 300 = 1,317 after the use is applied.
        Assert.Equal("1317", total)
        ' The receipt records 617 earned and 300 used, and the customer keeps 1,317.
        Assert.Equal(New String() {"12345" & vbTab & "0" & vbTab & "1" & vbTab & vbTab & vbTab & vbTab & "617" & vbTab & "300"}, Receive())
        Assert.Equal("1317", Behind.Rows("SELECT curnpoint FROM customer WHERE code = 'C1'")(0))
    End Sub

    <Fact>
    Public Sub ReceiptPrintsOnEachPrinter()
        Seed()
        ' The office and user rows give the receipt header its office name.
        Behind.Sql("DELETE FROM office; DELETE FROM local_user;" &
                   "INSERT INTO office (code, compname, ceoname) VALUES (1, '본사상사', '김대표');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동')")
        ' The printer objects are created on the UI thread before the form prints through them.
        Ui.Run(Sub()
                   print = New PrinterDLL_Net.Printer()
                   print.PrnDef_OpenEx()
                   dllPrinter = New M3PosDllNet.M3PosPrinterNet
               End Sub)
        Dim f = Open()
        ' Each of these printer option values must print a receipt holding the office name, the
        ' customer name and today's 5,000 receipt; a fresh print file is taken each time.
        For Each printer As Integer In New Integer() {4, 6, 8, 11, 15}
            SetOptionValue("Printer", printer)
            Dim file = Behind.NewPrintFile()
            Ui.Run(Sub() f.BtnReceipt.PerformClick())
            Dim text = Behind.Printed(file)
            Assert.True(text.Contains("본사상사") AndAlso text.Contains("가나상회") AndAlso text.Contains("5,000"), printer & ": " & text)
        Next
        Ui.Run(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub CardKindIsApprovedInFrmCardThenSaved()
        Seed()
        FrmCardTests.CardOptions(1, 4, False)
        ' Card entry through FrmCard is switched on, and Option_Check applies the options before
        ' Open.
        SetOptionValue("ChkInputCard", "True")
        SetOptionValue("CardPrtPice_Customer", 0)
        Option_Check()
        Dim f = Open()
        Dim card As String = "", ticks As Integer = 0
        ' The handler waits until the card screen has a card number, giving up after 50 calls. It
        ' then keeps the amount shown and sends the data once, because card is then no longer
        ' empty.
        Ui.OnModal = Function(d As Form)
                         Dim fc = TryCast(d, FrmCard)
                         If fc Is Nothing OrElse card <> "" Then Return True
                         ticks += 1
                         If fc.g_sCardNum = "" AndAlso ticks < 50 Then Return True   ' the swipe comes after the screen opens
                         card = fc.TxtMoney.Text
                         fc.BeginInvoke(New MethodInvoker(Sub()
                                                              fc.BtnSendData.PerformClick()
                                                              fc.Close()
                                                          End Sub))
                         Return True
                     End Function
        FrmCardTests.VanApproving(Sub()
                                      f.CmbCashType2.SelectedIndex = 1
                                      f.CmbCard2.SelectedIndex = 1
                                      f.txtInPrice.Text = "11000"
                                      f.BtnipSave.PerformClick()
                                      f.Close()
                                  End Sub)
        ' FrmCard received the full amount entered on the payment screen.
        Assert.Equal("11000", card)
        ' A card payment is saved as type 5, with the chosen card's code 2 and name.
        Assert.Equal(New String() {"11000" & vbTab & "0" & vbTab & "5" & vbTab & "2" & vbTab & "국민카드" & vbTab & vbTab & "0" & vbTab & "0"}, Receive())
    End Sub
End Class
