' Prints a trade receipt or list for the customer in txtCcode to a Bluebird receipt printer, using
' sales or purchase wording chosen by i_cbWhere. Blue_Print1300_2Line first makes three server
' requests in a fixed order: the issuing office, then the customer with its balances and part,
' then today's payment or receive totals. If any reply starts with "e", it shows a message and
' leaves. Only after all three succeed does it open the printer port and print, in order, the
' header blocks, the item rows read from DGTrade in two passes, the tax and total lines, balances,
' points and footer. Many OPT_ string settings, compared with "True", switch each block on or off.
Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

#Region " Windows Print "
    Private Sub Blue_Print1300_2Line()

        ' The printer object is created before the Try so the Finally block can reach it on every
        ' exit path.
        Dim bp As New Bluebird.BIP.Printer.Printer
        Dim pNum As Integer
        ' Attribute value added to ordinary PrintText calls: 1 when OPT_PrtBold is "True",
        ' otherwise 0. Some heading lines add it to 8, and a few lines pass fixed values instead.
        Dim bDivLine As Long

        Dim [cdate], home, recv, trade As String
        Dim pman, hp, ceo, ctel, name, zipc As String
        Dim addr() As String
        Dim man, addr1, addr2, addr3, gong As String
        Dim shop, adrs, tel As String
        Dim sms As String = ""

        Dim bntf(2) As Byte

        '영수증 출력 파라메타
        Dim amount, sold, curammount, lastmember, jorup, vsum, dc As Double
        Dim [rem] As String
        Dim cnt1, cnt2 As Integer
        Dim remprice As Double
        Dim price1, price2, price3, price_sum1, price_sum2, price_sum3, price_sum4 As Double
        Dim total_sum1, total_sum2, total_sum3 As Double
        Dim total_sumVT1, total_sumVT2, total_sumVT3 As Double
        Dim buy_sale, rasdate, misujjim As Double
        Dim Buy_Item, Buy_Purch As Double
        Dim jumsam As Double
        Dim amtx1, amtx2, noVat, bname As String
        Dim AmtA, ShopCode As Integer
        Dim blnNoVat As Boolean = False             '부가세 없을때 별표 출력
        Dim buy_sale1, buy_sale2 As Double
        '-----------------------------------------

        Try
            '******************************************************************************************
            '근무사업장 단말기 사용할때 적용
            home = ""
            ' Each request sent through SendDataToServer starts with a header of login ID, user
            ' code and two fixed codes, separated by Chr(9) and ended by Chr(13), followed by the
            ' SQL text. A reply whose first character is "e" is treated as failure; otherwise that
            ' character is dropped and the rest is split on tabs.
            home = home & modTransServer.g_sLogginID & Chr(9) & modTransServer.g_sUsercode & Chr(9) & "002" & Chr(9) & "7" & Chr(13)
            ' With no office code option set, the office is reached through the logged-in user's
            ' ocode. Otherwise it is read directly by that code, and a constant 1 fills the first
            ' column so both queries return seven columns in the same order.
            If SelectGongOfficeCode_Opt = 0 Then
                home &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                home &= " FROM local_user AS u "
                home &= " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Quotes in the user code are doubled so the value stays inside its SQL string
                ' literal.
                home &= " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "
            Else
                home &= " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                home &= " FROM office"
                home &= " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If
            '--------------------------------------------------------------

            recv = SendDataToServer(home)
            If recv.Substring(0, 1) <> "e" Then
                recv = recv.Substring(1)
                addr = recv.Split(Chr(9))
                ' Column 0 is not used; the printed staff name comes from g_sUsername. ceo holds
                ' compname, gong holds ceoname and shop holds compsn, matching the labels they are
                ' printed under below.
                man = g_sUsername
                ceo = addr(1)
                gong = addr(2)
                addr1 = addr(3)
                addr2 = addr(4)
                ctel = addr(5)
                shop = addr(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            home = ""
            home = home & modTransServer.g_sLogginID & Chr(9) & modTransServer.g_sUsercode & Chr(9) & "002" & Chr(9) & "8" & Chr(13)
            ' Eight columns come back. zipc receives ceoname and is printed as the representative,
            ' columns 5 and 6 are the buy and sale balances, and column 7 is the part used to pick
            ' the balance.
            home &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            home &= " , part "
            home &= " FROM customer "
            home &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            home &= " AND part <> 9 "
            recv = SendDataToServer(home)
            If recv.Substring(0, 1) <> "e" Then

                recv = recv.Substring(1)
                addr = recv.Split(Chr(9))
                name = addr(0)
                zipc = addr(1)
                adrs = addr(2)
                addr3 = addr(3)
                tel = addr(4)
                '----------------------------
                Dim Part As Integer = addr(7)


                ' With OPT_PrtOffsetMisuVeiw "True" and part 2, the buy balance is offset against
                ' the sale balance (sale 100,000 and buy 30,000 give 70,000). Otherwise purchase
                ' mode takes the buy balance and every other mode the sale balance. The result,
                ' jumsam, feeds both balance lines near the end.
                If OPT_PrtOffsetMisuVeiw = "True" And Part = 2 Then
                    jumsam = Val(addr(6)) - Val(addr(5))    '미수합    멀티매장 영업소에서 본사로 일괄 전송시 업체의 미수금은 본사에서 가져온 미수금이므로 
                ElseIf i_cbWhere.SelectedIndex = 1 Then
                    jumsam = Val(addr(5))   '미수이월금

                Else
                    jumsam = Val(addr(6))    '미수합
                End If
                '-----------------------------------------
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            home = ""
            home = home & modTransServer.g_sLogginID & Chr(9) & modTransServer.g_sUsercode & Chr(9) & "002" & Chr(9) & "2" & Chr(13)
            ' Purchase mode sums today's rows in payment and any other mode sums receive, limited
            ' to this customer, the logged-in office and today's date. ifnull makes a day with no
            ' rows return 0 rather than null.
            If i_cbWhere.SelectedIndex = 1 Then
                home &= " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                home &= " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            home &= " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            home &= " AND ocode = " & modTransServer.g_nOcode
            home &= " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            recv = SendDataToServer(home)
            If recv.Substring(0, 1) <> "e" Then
                recv = recv.Substring(1)

                addr = recv.Split(Chr(9))
                ' curammount includes the discount so later lines can print curammount - dc as the
                ' paid amount: amount 50,000 with dc 2,000 gives curammount 52,000, printed as
                ' 50,000 paid and 2,000 discount.
                curammount = Val(addr(0)) + Val(addr(1))    '금일매상금액
                dc = Val(addr(1))

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            If OPT_PrtBold = "True" Then
                bDivLine = 1
            Else
                bDivLine = 0
            End If

            '******************************************************************************************

            'open port
            If Not bp.Open(0) Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If

            'set command
            bp.SetDensity(4)
            ' These settings are sent only after Open succeeds and before any text is printed.
            bp.SetLineSpacing(24)

            bp.RegisterFontType(2)

            '타이틀
            If OPT_PrtTitleVeiw = "True" Then
                ' Order mode prints its fixed title; other modes print the list title when
                ' g_bListPrinting is set, otherwise the configured OPT_PrtTitle.
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    bp.PrintText("주 문 서" & Chr(13) & Chr(10), 58)
                Else
                    bp.PrintText(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbCrLf, 58)
                End If
            End If

            '전송누락발생 (거래내역발행때만)
            If Not g_eBSG = enmBuySellGubun.BSG_주문 And Not g_bListPrinting Then
                ' The warning appears only on trade receipts, not on orders or lists, and only
                ' when m_bSendSuccess is False.
                If Not m_bSendSuccess Then
                    bp.PrintText("전송누락발생!!!" & Chr(13) & Chr(10), bDivLine)
                End If
            End If

            bp.PrintText(" " & Chr(13) & Chr(10), bDivLine)

            '발행일시
            If OPT_PrtDateVeiw = "True" Then
                bp.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10), bDivLine)
            End If
            '공급자
            If OPT_PrtGongVeiw = "True" Then
                bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
                ' In purchase mode the issuing office is labelled as the receiving party and, in
                ' the next block, the customer as supplier; other modes use the opposite labels.
                If i_cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("   공급받는자   " & Chr(13) & Chr(10), 8 + bDivLine)
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                    bp.PrintText("공급받는자: " & ceo & Chr(13) & Chr(10), bDivLine)

                Else
                    bp.PrintText("   공  급  자   " & Chr(13) & Chr(10), 8 + bDivLine)
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                    bp.PrintText("공  급  자: " & ceo & Chr(13) & Chr(10), bDivLine)

                End If

                bp.PrintText("사업자  NO: " & shop & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("대  표  자: " & gong & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("담  당  자: " & man & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("담당자  HP: " & modTransServer.g_sUserhp & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("주      소: " & addr1 & addr2 & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("전화  번호: " & ctel & Chr(13) & Chr(10), bDivLine)
            End If
            '업태
            If OPT_PrtBatVeiw = "True" Then
                bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                If i_cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("   공  급  자   " & Chr(13) & Chr(10), 8 + bDivLine)
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                    bp.PrintText("공  급  자: " & name & Chr(13) & Chr(10), bDivLine)
                Else
                    bp.PrintText("   공급받는자   " & Chr(13) & Chr(10), 8 + bDivLine)
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                    bp.PrintText("공급받는자: " & name & Chr(13) & Chr(10), bDivLine)
                End If

                bp.PrintText("대  표  자: " & zipc & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("주      소: " & adrs & addr3 & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("전화  번호: " & tel & Chr(13) & Chr(10), bDivLine)
            End If

            bp.PrintText(" " & Chr(13) & Chr(10), bDivLine)

            '거래내역
            bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
            If i_cbWhere.SelectedIndex = 1 Then '매입   
                bp.PrintText("    매    입    " & Chr(13) & Chr(10), 8 + bDivLine)
            Else
                bp.PrintText("    판    매    " & Chr(13) & Chr(10), 8 + bDivLine)
            End If

            bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
            ' The two optional header rows match the two optional lines printed per item below:
            ' name, quantity and unit price, then barcode and amount.
            If OPT_PrtSale1 = "True" Then
                bp.PrintText(" 상품명          수량      단가 " & Chr(13) & Chr(10), bDivLine)
            End If
            If OPT_PrtSale2 = "True" Then
                bp.PrintText(" 바코드                    금액 " & Chr(13) & Chr(10), bDivLine)
            End If
            bp.PrintText("--------------------------------" & Chr(13) & Chr(10), bDivLine)


            '-------------------------------------------------------

            amount = 0
            total_sum1 = 0
            total_sum3 = 0
            total_sum2 = 0
            cnt1 = 0
            total_sumVT3 = 0
            price_sum1 = 0
            price_sum3 = 0
            total_sumVT1 = 0
            price_sum2 = 0
            price_sum4 = 0
            total_sumVT2 = 0

            ' The first pass prints rows whose quantity (grid column 6) is zero or above as sales,
            ' and the second pass prints negative-quantity rows as returns, so each row falls into
            ' exactly one block. The loop bound comes from xDataTable while the cells come from
            ' DGTrade, so both must have the same row count.
            For i1 As Integer = 0 To xDataTable.Rows.Count - 1

                If Val(DGTrade.Item(i1, 6)) >= 0 Then

                    Buy_Item = Val(DGTrade(i1, 6))

                    Buy_Purch = Val(DGTrade(i1, 7))

                    buy_sale = Val(DGTrade(i1, COL_E할일액_수발주구분))
                    amount = Val(DGTrade(i1, COL_E합계액))
                    total_sum3 = total_sum3 + amount
                    total_sumVT1 = total_sumVT1 + Val(DGTrade(i1, COL_E부가세))
                    ' total_sumVT3 collects quantities from both passes, so negative return
                    ' quantities reduce the total quantity line.
                    total_sumVT3 = total_sumVT3 + Val(Buy_Item)

                    ' A row whose VAT cell is 0 counts as tax-free: its supply value goes to
                    ' price_sum3 instead of price_sum1, its name gets a "*" prefix, and blnNoVat
                    ' turns on the footnote after the item blocks.
                    If Val(DGTrade(i1, COL_E부가세)) = 0 Then
                        price_sum3 = price_sum3 + Val(DGTrade(i1, COL_E공급가액))
                        noVat = "*"
                        blnNoVat = True
                    Else
                        price_sum1 = price_sum1 + Val(DGTrade(i1, COL_E공급가액))
                        noVat = ""
                    End If

                    amtx2 = ModString.HLeft(noVat & DGTrade(i1, 2), 17, False)

                    '--------------- 20130924 이면세표시
                    If modMain.OPT_PrtNotNorm = "True" Then
                        amtx1 = ModString.HLeft("", 19, False)
                    Else
                        amtx1 = ModString.HLeft(DGTrade(i1, 3), 19, False)
                    End If
                    bname = ModString.HLeft(DGTrade(i1, COL_E바코드), 19, False)
                    If OPT_PrtSale1 = "True" Then
                        ' The PadLeft widths are the integer values of the COL_E column constants,
                        ' so changing one of those constants also shifts the receipt's column
                        ' alignment.
                        bp.PrintText(amtx2 & Format(Buy_Item, "").PadLeft(4) & Format(Buy_Purch, "#,##0.###").PadLeft(COL_E상품코드) & Chr(13) & Chr(10), bDivLine)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        bp.PrintText(bname & Format(amount, "#,##0.###").PadLeft(COL_E바코드) & Chr(13) & Chr(10), bDivLine)
                    End If

                    If modMain.PrintDivLine_Opt = "True" Then
                        bp.PrintText("--------------------------------" & Chr(13) & Chr(10), bDivLine)
                    End If
                    cnt1 = cnt1 + 1
                End If
            Next
            ' The subtotal block prints only when at least one row qualified, and its total line
            ' uses a fixed attribute of 1 instead of bDivLine.
            If cnt1 > 0 Then
                bp.PrintText("--------------------------------" & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("판매합계(" & cnt1.ToString.PadLeft(2) & "건):" & Format(total_sum3, "#,##0.###").PadLeft(COL_E합계액) & Chr(13) & Chr(10), 1)
                bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
            End If
            '-------------------------------------------------------
            cnt1 = 0
            ' cnt1 is reset so the returns block counts only its own rows.
            For i1 As Integer = 0 To xDataTable.Rows.Count - 1

                If Val(DGTrade.Item(i1, 6)) < 0 Then

                    Buy_Item = Val(DGTrade(i1, 6))

                    Buy_Purch = Val(DGTrade(i1, 7))

                    buy_sale = Val(DGTrade(i1, COL_E할일액_수발주구분))
                    amount = Val(DGTrade(i1, COL_E합계액))
                    total_sum2 = total_sum2 + amount
                    total_sumVT2 = total_sumVT2 + Val(DGTrade(i1, COL_E부가세))
                    total_sumVT3 = total_sumVT3 + Val(Buy_Item)

                    ' Return rows split the same way, into price_sum4 for tax-free and price_sum2
                    ' for taxed supply values.
                    If Val(DGTrade(i1, COL_E부가세)) = 0 Then
                        price_sum4 = price_sum4 + Val(DGTrade(i1, COL_E공급가액))
                        noVat = "*"
                        blnNoVat = True
                    Else
                        price_sum2 = price_sum2 + Val(DGTrade(i1, COL_E공급가액))
                        noVat = ""
                    End If

                    amtx2 = ModString.HLeft(noVat & DGTrade(i1, 2), 17, False)

                    '--------------- 20130924 이면세표시
                    If modMain.OPT_PrtNotNorm = "True" Then
                        amtx1 = ModString.HLeft("", 19, False)
                    Else
                        amtx1 = ModString.HLeft(DGTrade(i1, 3), 19, False)
                    End If
                    bname = ModString.HLeft(DGTrade(i1, COL_E바코드), 19, False)
                    If OPT_PrtSale1 = "True" Then
                        bp.PrintText(amtx2 & Format(Buy_Item, "").PadLeft(4) & Format(Buy_Purch, "#,##0.###").PadLeft(COL_E상품코드) & Chr(13) & Chr(10), bDivLine)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        bp.PrintText(bname & Format(amount, "#,##0.###").PadLeft(COL_E바코드) & Chr(13) & Chr(10), bDivLine)
                    End If
                    If modMain.PrintDivLine_Opt = "True" Then
                        bp.PrintText("--------------------------------" & Chr(13) & Chr(10), bDivLine)
                    End If

                    cnt1 = cnt1 + 1
                End If
            Next
            ' total_sum1 is the net of sales and return amounts and is used only in the balance
            ' lines.
            total_sum1 = total_sum3 + total_sum2


            If cnt1 > 0 Then
                bp.PrintText("--------------------------------" & Chr(13) & Chr(10), bDivLine)
                bp.PrintText("반품합계(" & cnt1.ToString.PadLeft(2) & "건):" & Format(total_sum2, "#,##0.###").PadLeft(COL_E합계액) & Chr(13) & Chr(10), 1)
                bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
            End If

            '****면세물품 별표시 부분
            If blnNoVat Then
                bp.PrintText("별(*)표시 품목은 면세품목입니다." & Chr(13) & Chr(10), bDivLine)
            End If

            If OPT_PrtTotalCnt = "True" Then
                bp.PrintText("총수량합계: " & Format(total_sumVT3, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
            End If

            ' Taxed supply value, VAT and tax-free supply value are printed as plain sums of the
            ' sales and return accumulators, so returns reduce them only when their grid values
            ' are negative.
            bp.PrintText("과세  공급가액: " & Format(price_sum1 + price_sum2, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & Chr(13) & Chr(10), bDivLine)
            bp.PrintText("부    가    세: " & Format(total_sumVT1 + total_sumVT2, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & Chr(13) & Chr(10), bDivLine)
            bp.PrintText("면세  공급가액: " & Format(price_sum3 + price_sum4, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & Chr(13) & Chr(10), bDivLine)

            If OPT_PrtTotalVeiw = "True" Then
                ' Math.Abs makes returns reduce the total whatever their stored sign: sales of
                ' 120,000 with returns of either -20,000 or 20,000 both print 100,000.
                bp.PrintText("합계: " & Format(Val(total_sum3 - Math.Abs(total_sum2)), "#,##0.###").PadLeft(COL_E거래처코드) & Chr(13) & Chr(10), 8)
                bp.PrintText("--------------------------------" & Chr(13) & Chr(10), bDivLine)
            End If

            ' The points are looked up by txtCcode.Text, as in the later point line.
            If modMain.OPT_PrtPointVeiw = "True" And g_bListPrinting Then
                Dim totalPoint As Double
                totalPoint = Val(ModDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                bp.PrintText("누적포인트: " & Format(totalPoint, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
            End If

            '**********************************************************
            If OPT_PrtToipVeiw = "True" And g_bListPrinting Then
                ' In list printing, the paid and discount lines come here, before the balances.
                ' Purchase mode labels the amount as outgoing and mode 2 as incoming. Other modes
                ' print no paid line, though the discount still prints when non-zero.
                If i_cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("당일출금액: " & Format(curammount - dc, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                ElseIf i_cbWhere.SelectedIndex = 2 Then
                    bp.PrintText("당일입금액: " & Format(curammount - dc, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                End If

                If dc <> 0 Then
                    bp.PrintText("당일할인액: " & Format(dc, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                End If
            End If

            ' The previous balance prints only outside mode 0. For a receipt it takes jumsam,
            ' removes this trade and adds back today's payments: jumsam 500,000, net trade 100,000
            ' and curammount 52,000 give 452,000. A list printout shows jumsam itself as the
            ' previous balance.
            If OPT_PrtOldMisuVeiw = "True" And i_cbWhere.SelectedIndex <> 0 Then
                If i_cbWhere.SelectedIndex = 1 Then
                    If Not g_bListPrinting Then
                        bp.PrintText("전  미불액: " & Format(jumsam - total_sum1 + curammount, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    Else
                        bp.PrintText("전  미불액: " & Format(jumsam, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    End If
                Else
                    If Not g_bListPrinting Then
                        bp.PrintText("전  미수액: " & Format(jumsam - total_sum1 + curammount, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    Else
                        bp.PrintText("전  미수액: " & Format(jumsam, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    End If
                End If
            End If

            ' The current balance prints in every mode, with mode 0 using the receivable label. A
            ' receipt shows jumsam as it stands, while a list printout adds the net trade: 500,000
            ' plus 100,000 prints 600,000.
            If OPT_PrtNowMisuVeiw = "True" Then
                If i_cbWhere.SelectedIndex = 1 Then
                    If Not g_bListPrinting Then
                        bp.PrintText("현  미불액: " & Format(jumsam, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    Else
                        bp.PrintText("현  미불액: " & Format(jumsam + total_sum1, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    End If
                Else
                    If Not g_bListPrinting Then
                        bp.PrintText("현  미수액: " & Format(jumsam, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    Else
                        bp.PrintText("현  미수액: " & Format(jumsam + total_sum1, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    End If
                End If
            End If

            ' Receipts print points and paid amounts after the balances, the reverse of list
            ' printing. Here any mode other than purchase uses the incoming-payment label.
            If g_bListPrinting = False Then

                If OPT_PrtPointVeiw = "True" Then
                    Dim totalPoint As Double
                    totalPoint = Val(ModDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    bp.PrintText("누적포인트: " & Format(totalPoint, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                End If
                If OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        bp.PrintText("당일출금액: " & Format(curammount - dc, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    Else
                        bp.PrintText("당일입금액: " & Format(curammount - dc, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    End If

                    If dc <> 0 Then
                        bp.PrintText("당일할인액: " & Format(dc, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10), bDivLine)
                    End If
                End If
                '********************************************************
                If Not OPT_PrtBottMemo = "" Then
                    ' On receipts the bottom memo prints whenever it is non-empty; list printing
                    ' instead gates it on OPT_PrintMemo.
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                    bp.PrintText(OPT_PrtBottMemo & Chr(13) & Chr(10), bDivLine)
                End If
                If OPT_PrtSainVeiw = "True" Then
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
                    bp.PrintText("    서    명    " & Chr(13) & Chr(10), 8)
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)

                    ' The signature bitmap prints only when a signature id is set, the file exists
                    ' at the root path and both signature options are on. Otherwise two empty
                    ' lines leave room for a handwritten signature.
                    If m_signNID > 0 AndAlso System.IO.File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign Then
                        bp.PrintBitmap("\sign.bmp", 3)
                    Else
                        bp.PrintText(Chr(13) & Chr(10), bDivLine)
                        bp.PrintText(Chr(13) & Chr(10), bDivLine)
                    End If
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
                End If
            Else
                bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
                If OPT_PrintMemo = "True" Then
                    bp.PrintText(OPT_PrtBottMemo & Chr(13) & Chr(10), bDivLine)
                    bp.PrintText("================================" & Chr(13) & Chr(10), bDivLine)
                End If
            End If

            ' The loop bound is inclusive, so OPT_PrtBlank "3" feeds four empty lines, and a
            ' non-numeric value, which Val reads as 0, still feeds one.
            For pNum = 0 To Val(OPT_PrtBlank)

                bp.PrintText(Chr(13) & Chr(10), 0)

            Next

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' This runs on every exit, including the Exit Sub calls before the port was opened and
            ' after any exception, which the Catch reports with a message.
            bp.WaitUntilPrintEnd()
            bp.Close()
        End Try


    End Sub
#End Region

End Class
