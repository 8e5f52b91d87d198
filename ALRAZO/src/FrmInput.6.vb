' Builds a text preview of a sale or purchase slip for one customer and, if the user confirms it,
' passes control to Print_Start. Three tab-separated requests to the server fetch the issuing
' office, the customer's record and balances, and today's payments or receipts. Each reply starts
' with a status character, where "e" means failure. The rows of DGTrade are then walked twice:
' first rows with zero or positive quantity as sales, then negative ones as returns, adding up
' totals and a taxable and tax-free split. i_cbWhere index 1 selects purchase wording and sources,
' g_bListPrinting switches between two balance formulas and footers, and each string option turns
' its block on only when it equals "True".
Partial Public Class FrmInput
	Inherits System.Windows.Forms.Form

#Region " Windows 폼 디자이너에서 생성한 코드 "
#End Region

	''' <summary>
	''' Besides naming grid columns, these constants set pad widths in the preview: COL_E상품코드 pads
	''' the unit price, and COL_E바코드 both indexes the barcode column and pads the line amount.
	''' </summary>
	Private Const COL_E상품코드 As Integer = 11
	Private Const COL_E바코드 As Integer = 13

	''' <summary>
	''' Used here only as the pad width for the three tax summary lines.
	''' </summary>
	Private Const COL_E셋트상품셋트명처리 As Integer = 16
	''' <summary>
	''' Text is appended to pFrmiPrev with AddLog in print order, so moving a block changes where it
	''' appears on the slip.
	''' </summary>
	Private Sub Print_Preview1300_DoubleLine()

        Dim pPrinter4 As Bluebird.BIP.Printer.Printer = New Bluebird.BIP.Printer.Printer
        Dim tmp As String = ""
		Dim nTitle As Long
		Dim i As Integer

		Dim sName As String
		Dim sCeoname As String
		Dim sAddr1 As String
		Dim sAddr2 As String
		Dim sTelno1 As String
		Dim sCompsn As String
		Dim sCname As String
		Dim sBName As String
		Dim sBCeoname As String
		Dim sBAddr1 As String
		Dim sBAddr2 As String
		Dim sBTelno1 As String
		Dim sBarCode As String
		Dim sSvcC As String
		Dim R_Str_Tab1 As String
		Dim strSql As String
        Dim arrData As String()
        Dim msg As String = ""

		Dim sMisu As Double
		Dim sRD3Sum As Double
		Dim sElceed As Double
		Dim sDCAmt As Double
		Dim sToipAmt As Double
		Dim sMSum As Double
		Dim sSumAmt As Double
		Dim sNTax_n As Double
		Dim sTax_n As Double
		Dim sPrice As Double
		Dim sQty As Double
		Dim sSumReAmt As Double
		Dim sA3Sum As Double
		Dim sNTax_y As Double
		Dim sTax_y As Double
		Dim sTSum As Double
		Dim sT_Qty As Double
		Dim r_cnt As Integer

		Dim abc(2) As Byte

		Dim R_Str_PrtMsg As String
		' Set when any listed row has zero VAT, so the tax-free footnote is printed once at the
		' end.
		Dim b_line As Boolean = False
		Dim pFrmiPrev As New FrmInputPreview
		pFrmiPrev.txtPreview.Text = ""
        ' Any exception ends the method with a message and no preview.
        Try
            strSql = ""
            ' Request header: login ID, user code, "002" and a request number, tab-separated, then
            ' vbCr before the SQL text. This method sends requests 7, 8 and 2.
            strSql = strSql & g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "7" & vbCr

            ' With the office option at 0, the issuing office is the one linked to the logged-in
            ' user. Otherwise it is the office whose code equals the option. Both queries put the
            ' company name at index 1, so the parsing below serves either.
            If SelectGongOfficeCode_Opt = 0 Then
                strSql = strSql & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                strSql = strSql & " FROM local_user AS u "
                strSql = strSql & " LEFT JOIN office AS o ON u.ocode = o.code "
                strSql = strSql & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                strSql = strSql & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                strSql = strSql & " FROM office"
                strSql = strSql & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            msg = SendDataToServer(strSql)

            ' A reply beginning with "e" is a failure. Otherwise the first character is dropped
            ' and the rest is split on tabs. An empty reply makes Substring throw, and the Catch
            ' reports it.
            If (msg.Substring(0, 1) <> "e") Then
                msg = msg.Substring(1)
                arrData = msg.Split(Chr(9))

                ' The person in charge is the logged-in user's name, not a queried field.
                sCname = g_sUsername
                sName = arrData(1)
                sCeoname = arrData(2)
                sAddr1 = arrData(3)
                sAddr2 = arrData(4)
                sTelno1 = arrData(5)
                sCompsn = arrData(6)

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            strSql = ""
            strSql = strSql & g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "8" & vbCr

            strSql = strSql & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            strSql = strSql & " , part "
            strSql = strSql & " FROM customer "
            strSql = strSql & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            ' Customers with part 9 are excluded from the lookup.
            strSql = strSql & " AND part <> 9 "

            msg = SendDataToServer(strSql)
            Dim nPart As Integer

            If (msg.Substring(0, 1) <> "e") Then
                msg = msg.Substring(1)
                arrData = msg.Split(Chr(9))
                sBName = arrData(0)
                sBCeoname = arrData(1)
                sBAddr1 = arrData(2)
                sBAddr2 = arrData(3)
                sBTelno1 = arrData(4)
                ' The text field is converted to Integer implicitly, so a non-numeric value throws
                ' into the Catch.
                nPart = arrData(7)
                ' Offset customers (part 2) show the sale balance minus the buy balance in either
                ' mode, e.g. 500,000 sale and 200,000 buy give 300,000. Other customers show the
                ' buy balance for purchases and the sale balance otherwise.
                If OPT_PrtOffsetMisuVeiw = "True" And nPart = 2 Then
                    '공급/공급받는자 어느쪽에서든 미수금 조회시 공급대상은 매입액을 표시
                    'Offset(상계)옵션을 사용하는 대상자도 판입/판매액을 표시
                    sMisu = Val(arrData(6)) - Val(arrData(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        sMisu = Val(arrData(5))
                    Else
                        sMisu = Val(arrData(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            strSql = ""
            strSql = strSql & g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "2" & vbCr
            ' Purchases read today's payments and other modes read today's receipts, limited to
            ' this customer, the session office g_nOcode and today's date.
            If i_cbWhere.SelectedIndex = 1 Then
                strSql = strSql & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                strSql = strSql & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            strSql = strSql & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            strSql = strSql & " AND ocode = " & g_nOcode
            strSql = strSql & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            msg = SendDataToServer(strSql)

            If (msg.Substring(0, 1) <> "e") Then
                msg = msg.Substring(1)
                arrData = msg.Split(Chr(9))

                ' sToipAmt includes the discount, so sToipAmt - sDCAmt printed later is the bare
                ' amount: 90,000 paid with a 10,000 discount gives 100,000 here and 90,000
                ' printed.
                sToipAmt = Val(arrData(0)) + Val(arrData(1))
                sDCAmt = Val(arrData(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            If OPT_PrtBold = "True" Then
                nTitle = 1
            Else
                nTitle = 0
            End If

            pPrinter4.SetDensity(4)
            pPrinter4.SetLineSpacing(24)
            pPrinter4.RegisterFontType(2)
            '--------------------------
            If OPT_PrtTitleVeiw = "True" Then
                ' Only order slips get a blank line after the title. List printing replaces the
                ' configured title with a fixed one.
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    pFrmiPrev.AddLog("              " + IIf(g_bListPrinting, "주 문 서", OPT_PrtTitle))
                    pFrmiPrev.AddLog(" ")
                Else
                    pFrmiPrev.AddLog("              " + IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle))

                End If
            End If
            If OPT_PrtDateVeiw = "True" Then
                pFrmiPrev.AddLog("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm"))
            End If


            ' In purchase mode the roles swap: the own office is labelled as receiver here, and
            ' the customer as supplier in the next block.
            If OPT_PrtGongVeiw = "True" Then '공급자
                pFrmiPrev.AddLog("=======================")
                If i_cbWhere.SelectedIndex = 1 Then
                    pFrmiPrev.AddLog("   공급받는자   " & vbNewLine)
                    pFrmiPrev.AddLog("=======================")
                    pFrmiPrev.AddLog("공급받는자: " & sName)
                Else
                    pFrmiPrev.AddLog("   공  급  자   ")
                    pFrmiPrev.AddLog("=======================")
                    pFrmiPrev.AddLog("공  급  자: " & sName)
                End If
                pFrmiPrev.AddLog("사업자  NO: " & sCompsn)
                pFrmiPrev.AddLog("대  표  자: " & sCeoname)
                pFrmiPrev.AddLog("담  당  자: " & sCname)
                pFrmiPrev.AddLog("담당자  HP: " & g_sUserhp)
                pFrmiPrev.AddLog("주      소: " & sAddr1)
                pFrmiPrev.AddLog("전화  번호: " & sTelno1)
            End If
            ' The customer block shows only name, CEO, first address line and phone.
            If OPT_PrtBatVeiw = "True" Then '공급받는자
                pFrmiPrev.AddLog("=======================")
                If i_cbWhere.SelectedIndex = 1 Then
                    pFrmiPrev.AddLog("   공  급  자   ")
                    pFrmiPrev.AddLog("=======================")
                    pFrmiPrev.AddLog("공  급  자: " & sBName)
                Else
                    pFrmiPrev.AddLog("   공급받는자   ")
                    pFrmiPrev.AddLog("=======================")
                    pFrmiPrev.AddLog("공급받는자: " & sBName)
                End If
                pFrmiPrev.AddLog("대  표  자: " & sBCeoname)
                pFrmiPrev.AddLog("주      소: " & sBAddr1)
                pFrmiPrev.AddLog("전화  번호: " & sBTelno1)

            End If

            pFrmiPrev.AddLog(" ")
            '=========================================================================
            pFrmiPrev.AddLog("=======================")
            If i_cbWhere.SelectedIndex = 1 Then
                pFrmiPrev.AddLog("    매    입    ")
            Else
                pFrmiPrev.AddLog("    판    매    ")
            End If
            pFrmiPrev.AddLog("=======================")

            ' The two header lines match the two optional lines printed for each row.
            If OPT_PrtSale1 = "True" Then
                pFrmiPrev.AddLog(" 상품명          수량             단가 ")
            End If
            If OPT_PrtSale2 = "True" Then
                pFrmiPrev.AddLog(" 바코드                            금액 ")
            End If

            pFrmiPrev.AddLog("-----------------------------------------")

            ' Every accumulator starts at zero. The return totals are only added to in the second
            ' loop.
            sTSum = 0
            sMSum = 0
            sSumAmt = 0
            sSumReAmt = 0

            r_cnt = 0
            sT_Qty = 0
            sTax_y = 0
            sTax_n = 0
            sA3Sum = 0
            sNTax_y = 0
            sNTax_n = 0
            sRD3Sum = 0
            ' First pass: rows with quantity zero or above count as sales. The bound comes from
            ' xDataTable while the values come from DGTrade, so each index i must address the same
            ' row in both.
            For i = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade.Item(i, 6)) >= 0 Then
                    sQty = Val(DGTrade.Item(i, 6))
                    sPrice = Val(DGTrade.Item(i, 7))
                    sElceed = Val(DGTrade.Item(i, COL_E할일액_수발주구분))
                    sTSum = Val(DGTrade.Item(i, COL_E합계액))
                    sSumAmt += sTSum
                    sA3Sum += Val(DGTrade.Item(i, COL_E부가세))
                    sT_Qty += Val(sQty)
                    ' A row with zero VAT counts as tax-free: its supply value goes to the
                    ' tax-free total and its name gets a "*" prefix.
                    If Val(DGTrade.Item(i, COL_E부가세)) = 0 Then
                        sTax_n += Val(DGTrade.Item(i, COL_E공급가액))
                        sSvcC = "*"
                        b_line = True
                    Else
                        sTax_y += Val(DGTrade.Item(i, COL_E공급가액))
                        sSvcC = ""
                    End If
                    ' HLeft with the COL_E합계액 width fits the name into a fixed field, so quantity
                    ' and price line up after it.
                    R_Str_PrtMsg = HLeft(sSvcC & DGTrade.Item(i, 2), COL_E합계액, False)

                    If OPT_PrtNotNorm = "True" Then
                        R_Str_Tab1 = HLeft("", COL_E부가세, False)
                    Else
                        R_Str_Tab1 = HLeft(DGTrade.Item(i, 3), COL_E부가세, False)
                    End If
                    sBarCode = HLeft(DGTrade.Item(i, COL_E바코드), COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        ' Quantity is padded to 4 characters and price to COL_E상품코드 characters,
                        ' and the format keeps up to three decimals.
                        pFrmiPrev.AddLog(R_Str_PrtMsg & Format(sQty, "").PadLeft(4) & Format(sPrice, "#,##0.###").PadLeft(COL_E상품코드))
                    End If

                    If OPT_PrtSale2 = "True" Then
                        pFrmiPrev.AddLog(sBarCode & Format(sTSum, "#,##0.###").PadLeft(COL_E바코드))
                    End If
                    If PrintDivLine_Opt = "True" Then pFrmiPrev.AddLog("-----------------------------------------")
                    r_cnt = r_cnt + 1
                End If
            Next i
            ' The subtotal block is printed only when at least one sale row was listed.
            If r_cnt > 0 Then
                pFrmiPrev.AddLog("-----------------------------------------")
                pFrmiPrev.AddLog("판매합계(" & r_cnt.ToString.PadLeft(2) & "건):" & Format(sSumAmt, "#,##0.###").PadLeft(COL_E합계액))
                pFrmiPrev.AddLog("=======================")
            End If
            ' r_cnt is reset so the return subtotal counts only returns. The money totals carry
            ' on.
            r_cnt = 0
            For i = 0 To xDataTable.Rows.Count - 1
                ' Second pass: rows with negative quantity are returns. They are formatted the
                ' same way but summed into the return accumulators.
                If Val(DGTrade.Item(i, 6)) < 0 Then
                    sQty = Val(DGTrade.Item(i, 6))
                    sPrice = Val(DGTrade.Item(i, 7))
                    sElceed = Val(DGTrade.Item(i, COL_E할일액_수발주구분))
                    sTSum = Val(DGTrade.Item(i, COL_E합계액))
                    sSumReAmt += sTSum
                    sRD3Sum += Val(DGTrade.Item(i, COL_E부가세))
                    ' Return quantities are negative, so the total quantity is net: 5 sold and 2
                    ' returned give 3.
                    sT_Qty += Val(sQty)

                    If Val(DGTrade.Item(i, COL_E부가세)) = 0 Then
                        sNTax_n += Val(DGTrade.Item(i, COL_E공급가액))
                        sSvcC = "*"
                        b_line = True
                    Else
                        sNTax_y += Val(DGTrade.Item(i, COL_E공급가액))
                        sSvcC = ""
                    End If
                    R_Str_PrtMsg = HLeft(sSvcC & DGTrade.Item(i, 2), COL_E합계액, False)

                    If OPT_PrtNotNorm = "True" Then
                        R_Str_Tab1 = HLeft("", COL_E부가세, False)
                    Else
                        R_Str_Tab1 = HLeft(DGTrade.Item(i, 3), COL_E부가세, False)
                    End If
                    sBarCode = HLeft(DGTrade.Item(i, COL_E바코드), COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        pFrmiPrev.AddLog(R_Str_PrtMsg & Format(sQty, "").PadLeft(4) & Format(sPrice, "#,##0.###").PadLeft(COL_E상품코드))
                    End If
                    If OPT_PrtSale2 = "True" Then
                        pFrmiPrev.AddLog(sBarCode & Format(sTSum, "#,##0.###").PadLeft(COL_E바코드))
                    End If
                    If PrintDivLine_Opt = "True" Then pFrmiPrev.AddLog("-----------------------------------------")
                    r_cnt = r_cnt + 1
                End If
            Next i

            ' sMSum adds return totals as stored, so it nets them out only when those totals are
            ' negative. It drives the balance lines below.
            sMSum = sSumAmt + sSumReAmt

            If r_cnt > 0 Then
                pFrmiPrev.AddLog("-----------------------------------------")
                pFrmiPrev.AddLog("반품합계(" & r_cnt.ToString.PadLeft(2) & "건):" & Format(sSumReAmt, "#,##0.###").PadLeft(COL_E합계액))
                pFrmiPrev.AddLog("=======================")
            End If


            If b_line Then
                pFrmiPrev.AddLog("별(*)표시 품목은 면세품목입니다.")
            End If

            If OPT_PrtTotalCnt = "True" Then
                pFrmiPrev.AddLog("총수량합계: " & Format(sT_Qty, "#,##0.###").PadLeft(COL_E비고))
            End If


            ' The tax summary adds sales and returns together: 50,000 taxable sold and -10,000
            ' returned print 40,000.
            pFrmiPrev.AddLog("과세  공급가액: " & Format(sTax_y + sNTax_y, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리))

            pFrmiPrev.AddLog("부    가    세: " & Format(sA3Sum + sRD3Sum, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리))
            pFrmiPrev.AddLog("면세  공급가액: " & Format(sTax_n + sNTax_n, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리))

            If OPT_PrtTotalVeiw = "True" Then '합계
                ' Subtracts the size of the returns whatever their sign: 100,000 sales with
                ' returns of -20,000 or 20,000 both print 80,000.
                pFrmiPrev.AddLog("합계: " & Format(Val(sSumAmt - Math.Abs(sSumReAmt)), "#,##0.###").PadLeft(COL_E거래처코드))
                pFrmiPrev.AddLog("-----------------------------------------")
            End If
            ' In list printing, points and today's payment come before the balances. The non-list
            ' branch prints them after.
            If g_bListPrinting AndAlso OPT_PrtPointVeiw = "True" Then '누적포인트
                Dim sPoint As Double = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                pFrmiPrev.AddLog("누적포인트: " & Format(sPoint, "#,##0.###").PadLeft(COL_E비고))
            End If
            If g_bListPrinting AndAlso OPT_PrtToipVeiw = "True" Then
                ' Index 0 gets no payment line in this branch, though a discount line can still
                ' appear.
                If i_cbWhere.SelectedIndex = 1 Then
                    pFrmiPrev.AddLog("당일출금액: " & Format(sToipAmt - sDCAmt, "#,##0.###").PadLeft(COL_E비고))
                ElseIf i_cbWhere.SelectedIndex = 2 Then
                    pFrmiPrev.AddLog("당일입금액: " & Format(sToipAmt - sDCAmt, "#,##0.###").PadLeft(COL_E비고))
                End If
                If sDCAmt <> 0 Then
                    pFrmiPrev.AddLog("당일할인액: " & Format(sDCAmt, "#,##0.###").PadLeft(COL_E비고))
                End If
            End If

            ' The previous balance is hidden for index 0. Outside list printing, sMisu already
            ' includes this slip and today's payment, so they are backed out: a 300,000 balance,
            ' an 80,000 slip and 100,000 paid give 320,000. In list printing, sMisu is taken as
            ' the previous balance itself.
            If OPT_PrtOldMisuVeiw = "True" And (i_cbWhere.SelectedIndex <> 0) Then
                If i_cbWhere.SelectedIndex = 1 Then
                    If g_bListPrinting = False Then
                        pFrmiPrev.AddLog("전  미불액: " & Format(sMisu - sMSum + sToipAmt, "#,##0.###").PadLeft(COL_E비고))
                    Else
                        pFrmiPrev.AddLog("전  미불액: " & Format(sMisu, "#,##0.###").PadLeft(COL_E비고))
                    End If

                Else
                    If g_bListPrinting = False Then
                        pFrmiPrev.AddLog("전  미수액: " & Format(sMisu - sMSum + sToipAmt, "#,##0.###").PadLeft(COL_E비고))
                    Else
                        pFrmiPrev.AddLog("전  미수액: " & Format(sMisu, "#,##0.###").PadLeft(COL_E비고))
                    End If

                End If
            End If

            ' The current balance follows the same rule: sMisu as is outside list printing, and
            ' sMisu plus the slip total in list printing. Index 0 also shows it, labelled as
            ' receivable.
            If OPT_PrtNowMisuVeiw = "True" Then
                If i_cbWhere.SelectedIndex = 1 Then
                    If g_bListPrinting = False Then
                        pFrmiPrev.AddLog("현  미불액: " & Format(sMisu, "#,##0.###").PadLeft(COL_E비고))
                    Else
                        pFrmiPrev.AddLog("현  미불액: " & Format(sMisu + sMSum, "#,##0.###").PadLeft(COL_E비고))
                    End If

                Else
                    If g_bListPrinting = False Then
                        pFrmiPrev.AddLog("현  미수액: " & Format(sMisu, "#,##0.###").PadLeft(COL_E비고))
                    Else
                        pFrmiPrev.AddLog("현  미수액: " & Format(sMisu + sMSum, "#,##0.###").PadLeft(COL_E비고))
                    End If


                End If
            End If


            ' Footer outside list printing: points, payment, bottom memo and signature box, in
            ' that order.
            If g_bListPrinting = False Then
                If OPT_PrtPointVeiw = "True" Then '누적포인트
                    Dim sPoint As Double = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    pFrmiPrev.AddLog("누적포인트: " & Format(sPoint, "#,##0.###").PadLeft(COL_E비고))
                End If
                If OPT_PrtToipVeiw = "True" Then
                    ' Any mode other than purchase is labelled as a deposit here.
                    If i_cbWhere.SelectedIndex = 1 Then
                        pFrmiPrev.AddLog("당일출금액: " & Format(sToipAmt - sDCAmt, "#,##0.###").PadLeft(COL_E비고))
                    Else
                        pFrmiPrev.AddLog("당일입금액: " & Format(sToipAmt - sDCAmt, "#,##0.###").PadLeft(COL_E비고))
                    End If
                    If sDCAmt <> 0 Then
                        pFrmiPrev.AddLog("당일할인액: " & Format(sDCAmt, "#,##0.###").PadLeft(COL_E비고))
                    End If
                End If
                ' The memo and its separator are printed only when the memo text is not empty.
                If OPT_PrtBottMemo <> "" Then
                    pFrmiPrev.AddLog("=======================")
                    pFrmiPrev.AddLog(OPT_PrtBottMemo)
                End If
                If OPT_PrtSainVeiw = "True" Then '서명
                    pFrmiPrev.AddLog("=======================")
                    pFrmiPrev.AddLog("    서    명    ")
                    pFrmiPrev.AddLog("=======================")
                    ' The signature is not put into the preview text. It needs a positive
                    ' m_signNID, the bitmap file and both signature options.
                    ' Otherwise two blank lines are left for a handwritten signature.
                    If m_signNID > 0 AndAlso System.IO.File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign Then
                        ' Print_Start prints it with the slip, after this preview.
                    Else
                        pFrmiPrev.AddLog("")
                        pFrmiPrev.AddLog("")
                    End If
                    pFrmiPrev.AddLog("=======================")
                End If
            Else
                pFrmiPrev.AddLog("=======================")
                ' In list printing the memo depends on OPT_PrintMemo, not on whether the memo text
                ' is empty.
                If OPT_PrintMemo = "True" Then
                    pFrmiPrev.AddLog(OPT_PrtBottMemo)
                    pFrmiPrev.AddLog("=======================")
                End If
            End If

            '====================================================================
            If pFrmiPrev.ShowDialog() = DialogResult.OK Then
                ' Printing happens only after the user confirms the preview with OK. Any other
                ' result leaves nothing printed.
                Print_Start()
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' Runs on every exit, including the early Exit Sub after a failed reply, so the
            ' preview form is always disposed.
            pFrmiPrev.Dispose()
        End Try


	End Sub
End Class
