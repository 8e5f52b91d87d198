' Prints a customer trade slip on a spooled printer by looking up office, customer and today's
' payment data, then writing header, item and balance lines. Each server request is a
' tab-separated prefix plus SQL text, and every reply starts with a status character, where "e"
' aborts the print. Item rows come from xDataTable and DGTrade and are split into a sales pass
' (quantity zero or above) and a returns pass (negative quantity). Balance figures are printed
' only when not printing a list. Every printed line is saved with Save_Spool_Printer and then
' flushed with Print_Spool_Printer(True).
Option Strict Off
Option Explicit On

Imports bbpdaapi
Imports System.Data.SqlServerCe

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three server lookups in a fixed order, since the balance lines need the customer
    ''' balance and today's payment sums before printing starts. The item loops then build the sale
    ''' and return totals that the summary lines use. A failed lookup shows a message and exits
    ''' before anything is spooled. A later exception can stop the print partway through, leaving
    ''' only the lines already flushed.
    ''' </summary>
    Private Sub Prt_MC8800p()

        ' Signed sum of the sale and return subtotals; used only to work backwards to the previous
        ' balance.
        Dim lastCurnBuy As Double    '누적금액
        Dim salesumtoday As Double   '판매합계
        Dim returnsumtoday As Double '반품합계
        Dim currnsumtoday As Double
        Dim totalqty As Double
        Dim iRowNum As Integer

        Dim w_name As String, wceo As String
        Dim WAddr1 As String, WAddr2 As String, Wtel As String
        Dim wGngName As String
        Dim wGngCeo As String
        Dim wGngAddr1 As String, wGngAddr2 As String, wGngJnum As String

        Dim sTemp As String = ""
        Dim sArrTemp() As String

        Dim wlastCurnpoint As Double
        Dim dRcvPayAmount As Double
        Dim dRcvPayDCamount As Double
        Dim sResult As String = ""

        ' Stored customer balance, taken from either the buy or the sale column depending on
        ' options and i_cbWhere; printed as is for the current balance.
        Dim prevMisu As Double  '기존미수금

        Dim bPrint_bold As Boolean

        Dim nGongPart As Integer

        Dim wUnitPrice As Double
        Dim wQty_own As Double
        Dim nDCRate As Double
        Dim dPrice As Double
        Dim dDCAmount As Double
        Dim sHLeft As String
        Dim sHRight As String
        Dim sHBarCode As String

        Dim buff(2) As Byte                         '출력로고

        Dim ssql As String
        Dim sSubCode As String
        Dim sTel1 As String
        Dim strLogoMsg As String

        Try

            ssql = ""
            ' Each request starts with login ID, user code, "002" and a request number ("7" here),
            ' separated by tabs, then vbCr, then the SQL text.
            ssql = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' With option 0 the office is found through the logged-in user's ocode, and the first
            ' column is the user name. Otherwise the configured office code is read directly and
            ' the first column is the literal 1; column 0 is never read in either case.
            If SelectGongOfficeCode_Opt = 0 Then
                ssql += " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                ssql += " FROM local_user AS u "
                ssql += " LEFT JOIN office AS o ON u.ocode = o.code "
                ssql += " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                ssql += " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                ssql += " FROM office"
                ssql += " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' Substring(0, 1) on an empty reply throws, which lands in the Catch below rather than
            ' the "e" branch.
            strLogoMsg = SendDataToServer(ssql)
            If strLogoMsg.Substring(0, 1) <> "e" Then
                ' Drops the status character so tab-split index 0 is the first selected column.
                strLogoMsg = strLogoMsg.Substring(1)
                sArrTemp = strLogoMsg.Split(CType(vbTab, Char))
                ' The staff line uses the global user name, not a value from this reply.
                sSubCode = g_sUsername
                wGngName = sArrTemp(1)
                wGngCeo = sArrTemp(2)
                wGngAddr1 = sArrTemp(3)
                wGngAddr2 = sArrTemp(4)
                sTel1 = sArrTemp(5)
                wGngJnum = sArrTemp(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            ssql = ""
            ssql = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            ssql += " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            ssql += " , part "
            ssql += " FROM customer "
            ' Single quotes in the typed customer code are doubled, so the code stays inside its
            ' SQL literal.
            ssql += " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            ' Rows with part 9 are excluded from this lookup.
            ssql += " AND part <> 9 " '소모품거래 구분
            strLogoMsg = SendDataToServer(ssql)
            If strLogoMsg.Substring(0, 1) <> "e" Then
                strLogoMsg = strLogoMsg.Substring(1)
                sArrTemp = strLogoMsg.Split(CType(vbTab, Char))
                w_name = sArrTemp(0)
                wceo = sArrTemp(1)
                WAddr1 = sArrTemp(2)
                WAddr2 = sArrTemp(3)
                Wtel = sArrTemp(4)
                ' CInt throws if the part column is empty or non-numeric, which ends the print in
                ' the Catch.
                nGongPart = CInt(sArrTemp(7))
                '전월이월
                If OPT_PrtOffsetMisuVeiw = "True" And nGongPart = 2 Then '유통이면 외상매출
                    prevMisu = Val(sArrTemp(6)) - Val(sArrTemp(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        prevMisu = Val(sArrTemp(5))
                    Else
                        prevMisu = Val(sArrTemp(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '금일수금/입금액 가져온다(계산서에서 입력)
            ssql = ""
            ' Request "2" sums today's payments (index 1) or receipts (other indexes) for this
            ' customer and the logged-in office.
            ssql = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            If i_cbWhere.SelectedIndex = 1 Then
                ' ifnull turns the NULL sum from no matching rows into 0, so Val reads 0 rather
                ' than an empty field.
                ssql += " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                ssql += " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            ssql += " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            ssql += " AND ocode = " & g_nOcode
            ' Only rows dated with the device's current date count as today's.
            ssql += " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            strLogoMsg = SendDataToServer(ssql)
            If strLogoMsg.Substring(0, 1) <> "e" Then
                strLogoMsg = strLogoMsg.Substring(1)
                sArrTemp = strLogoMsg.Split(CType(vbTab, Char))
                ' dRcvPayAmount holds amount plus discount. Example: amount 50,000 and dc 1,000
                ' give 51,000 here and 1,000 in dRcvPayDCamount.
                dRcvPayAmount = Val(sArrTemp(0)) + Val(sArrTemp(1))
                dRcvPayDCamount = Val(sArrTemp(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '주문 출력은 굵게 출력 한다.
            If OPT_PrtBold = "True" Then
                bPrint_bold = True
            Else
                bPrint_bold = False
            End If

            '타이틀 출력
            If OPT_PrtTitleVeiw = "True" Then
                ' An order always prints the fixed order title. Other slips print the list title
                ' when g_bListPrinting is set, or else the configured OPT_PrtTitle.
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    dllPrinter.SetJustification_Printer(1)
                    ' String.Format gets text with no placeholders, so the trailing argument is
                    ' ignored. Text from settings, the server or the grid is passed as is, so a
                    ' brace in a title, name or memo cannot stop the print.
                    dllPrinter.Save_Spool_Printer(String.Format("주 문 서" & vbCrLf, 3), 3, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(IIf(g_bListPrinting = True, "내 역 서", OPT_PrtTitle) & vbCr & vbLf, 3, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' VB evaluates the comparisons left to right, so this reads (g_eBSG = BSG_주문) = False.
            ' The missed-send warning is therefore printed only for non-order, non-list slips when
            ' m_bSendSuccess is False.
            If g_eBSG = enmBuySellGubun.BSG_주문 = False And g_bListPrinting = False Then
                If m_bSendSuccess = False Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("전송누락발생!!!" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
            End If
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrint_bold)
            dllPrinter.Print_Spool_Printer(True)

            '일시 출력
            If OPT_PrtDateVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '공급자/공급받는자 출력
            If OPT_PrtGongVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(1)
                If i_cbWhere.SelectedIndex = 1 Then
                    ' 매입일 경우
                    dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공급받는자: " & wGngName & vbCrLf, 0, bPrint_bold)
                Else
                    dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공  급  자: " & wGngName & vbCrLf, 0, bPrint_bold)
                End If
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("사업자  NO: " & wGngJnum & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("대  표  자: " & wGngCeo & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                ' Staff name and handset number come from globals, not from the office row.
                dllPrinter.Save_Spool_Printer("담  당  자: " & sSubCode & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("담당자  HP: " & g_sUserhp & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                ' Both address parts are joined with no separator.
                dllPrinter.Save_Spool_Printer("주      소: " & wGngAddr1 & wGngAddr2 & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("전화  번호: " & sTel1 & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '거래처
            If OPT_PrtBatVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(1)
                If i_cbWhere.SelectedIndex = 1 Then
                    '매입일 경우
                    dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공  급  자: " & w_name & vbCrLf, 0, bPrint_bold)
                Else
                    dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공급받는자: " & w_name & vbCrLf, 0, bPrint_bold)
                End If
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("대  표  자: " & wceo & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("주      소: " & WAddr1 & WAddr2 & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("전화  번호: " & Wtel & vbCrLf, 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrint_bold)
            dllPrinter.Print_Spool_Printer(True)

            ' Justification 1 is used for section titles and 0 for body lines; each title is
            ' framed by ruled lines.
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("판    매" & vbCrLf, 2), 2, bPrint_bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
            dllPrinter.Print_Spool_Printer(True)
            ' Each enabled heading row matches one of the three per-item line formats printed in
            ' the loops below, in the same order.
            If OPT_PrtSale1 = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("상품명                       낱개     단가" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If
            If OPT_PrtSale2 = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("규격                         박스     할인" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If
            If OPT_PrtSale3 = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("바코드                     총수량   합계액" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrint_bold)
            dllPrinter.Print_Spool_Printer(True)
            ' Totals are reset before the sales pass; totalqty and the return subtotal then carry
            ' across both passes.
            currnsumtoday = 0
            lastCurnBuy = 0
            salesumtoday = 0
            returnsumtoday = 0
            iRowNum = 0        '총건수
            totalqty = 0

            ' Loops over the row count of xDataTable but reads the cells through DGTrade, so both
            ' must hold the same rows. Column 6 is the quantity, and zero or positive quantities
            ' count as sales.
            For i As Integer = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade(i, 6)) >= 0 Then
                    wQty_own = Val(DGTrade(i, 6))
                    wUnitPrice = Val(DGTrade(i, 5))
                    nDCRate = Val(DGTrade(i, 4))
                    ' CDbl on the trimmed cell throws for blank or non-numeric text, unlike Val,
                    ' which would return 0.
                    dPrice = CDbl(Trim(DGTrade(i, 7).ToString()))
                    dDCAmount = CDbl(Trim(DGTrade(i, CInt(COL_E할일액_수발주구분.ToString))))
                    ' The row total is taken from its own column, not computed from price and
                    ' quantity.
                    currnsumtoday = Val(DGTrade(i, CInt(COL_E합계액.ToString)))
                    salesumtoday = salesumtoday + currnsumtoday
                    totalqty = totalqty + Val(wQty_own)
                    ' Text columns pass width 29 to ModString.HLeft, and the figures appended
                    ' after them depend on that fixed width to line up under the headings.
                    sHLeft = ModString.HLeft(CStr(DGTrade(i, 2)), 29, False)
                    ' With OPT_PrtNotNorm on, the spec column prints as blank padding, so the
                    ' discount figures keep their position.
                    If OPT_PrtNotNorm = "True" Then
                        sHRight = ModString.HLeft("", 29, False)
                    Else
                        sHRight = ModString.HLeft(CStr(DGTrade(i, 3)), 29, False)
                    End If
                    sHBarCode = ModString.HLeft(CStr(DGTrade(i, COL_E바코드)), 29, False)
                    If OPT_PrtSale1 = "True" Then '일반형(상품명, 낱개, 단가)
                        dllPrinter.SetJustification_Printer(0)
                        ' Each line is the name text, then the unit price padded to 3, then the
                        ' price formatted with up to three decimals and padded to the value of
                        ' COL_E거래처코드.
                        dllPrinter.Save_Spool_Printer(sHLeft & Format(wUnitPrice, "").PadLeft(3) & Format(dPrice, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale2 = "True" Then '상세형1(규격, 박스, 할인)
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(sHRight & Format(nDCRate, "").PadLeft(3) & Format(dDCAmount, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale3 = "True" Then '상세형2(바코드, 총수량, 합계액)
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(sHBarCode & Format(wQty_own, "").PadLeft(3) & Format(currnsumtoday, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    ' Counts only rows printed in this pass; it feeds the row count in the
                    ' subtotal line.
                    iRowNum = iRowNum + 1
                End If
            Next i

            ' The subtotal block is skipped when no sale rows exist, so a returns-only slip shows
            ' no zero sales line.
            If iRowNum > 0 Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                ' Example: 3 rows totalling 12,500 print "판매합계( 3건):" followed by 12,500
                ' right-aligned in 27 characters.
                dllPrinter.Save_Spool_Printer(String.Format("판매합계(" & iRowNum.ToString.PadLeft(2) & "건):" & Format(salesumtoday, "#,##0.###").PadLeft(27) & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '품목 출력 반품** (품목2)
            iRowNum = 0
            For i As Integer = 0 To xDataTable.Rows.Count - 1
                ' Strictly negative quantities only; zero-quantity rows were already printed as
                ' sales.
                If Val(DGTrade(i, 6)) < 0 Then
                    wQty_own = Val(DGTrade(i, 6))
                    wUnitPrice = Val(DGTrade(i, 5))
                    nDCRate = Val(DGTrade(i, 4))
                    dPrice = CDbl(Trim(DGTrade(i, 7).ToString()))
                    dDCAmount = CDbl(Trim(DGTrade(i, CInt(COL_E할일액_수발주구분.ToString))))
                    currnsumtoday = Val(DGTrade(i, CInt(COL_E합계액.ToString)))
                    returnsumtoday = returnsumtoday + currnsumtoday
                    totalqty = totalqty + Val(wQty_own)

                    sHLeft = ModString.HLeft(CStr(DGTrade(i, 2)), 29, False)
                    If OPT_PrtNotNorm = "True" Then
                        sHRight = ModString.HLeft("", 29, False)
                    Else
                        sHRight = ModString.HLeft(CStr(DGTrade(i, 3)), 29, False)
                    End If
                    sHBarCode = ModString.HLeft(CStr(DGTrade(i, COL_E바코드)), 29, False)

                    If OPT_PrtSale1 = "True" Then '일반형(상품명, 낱개, 단가)
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(sHLeft & Format(wUnitPrice, "").PadLeft(3) & Format(dPrice, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale2 = "True" Then '상세형1(규격, 박스, 할인)
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(sHRight & Format(nDCRate, "").PadLeft(3) & Format(dDCAmount, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale3 = "True" Then '상세형2(바코드, 총수량, 합계액)
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(sHBarCode & Format(wQty_own, "").PadLeft(3) & Format(currnsumtoday, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    iRowNum = iRowNum + 1
                End If
            Next i

            ' Adds the two subtotals with their signs as read from the grid; the printed total
            ' below uses the magnitude of returns instead.
            lastCurnBuy = salesumtoday + returnsumtoday
            If iRowNum > 0 Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("반품합계(" & iRowNum.ToString.PadLeft(2) & "건):" & Format(returnsumtoday, "#,##0.###").PadLeft(27) & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '합계 출력
            If OPT_PrtTotalCnt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                ' Example: sales quantities 10 and 5 with a return of -3 give a total quantity of
                ' 12.
                dllPrinter.Save_Spool_Printer(String.Format("총수량합계: " + Format(totalqty, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If
            If OPT_PrtTotalVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                ' Abs makes returns reduce the total whatever their sign. Example: sales 10,000
                ' with returns of either -2,000 or 2,000 prints 8,000. The pad width is the value
                ' of COL_E특별단가비고.
                dllPrinter.Save_Spool_Printer(String.Format("합계: " + Format(salesumtoday - Math.Abs(returnsumtoday), "#,##0.###").PadLeft(COL_E특별단가비고) & vbCrLf, 2), 2, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' List printing skips points, payments, balances, memo and signature, and prints only
            ' the optional memo.
            If g_bListPrinting = False Then
                '누적 포인트 출력
                If OPT_PrtPointVeiw = "True" Then
                    ' Points come from a separate scalar lookup on customer.curnpoint for the
                    ' typed code, and Val turns an empty result into 0.
                    wlastCurnpoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("누적포인트: " + Format(wlastCurnpoint, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If

                '입금 출력(입력-할인)
                If OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("당일출금액: " + Format(dRcvPayAmount - dRcvPayDCamount, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    Else
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("당일입금액: " + Format(dRcvPayAmount - dRcvPayDCamount, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    ' The discount line appears only when today's discount is non-zero.
                    If dRcvPayDCamount <> 0 Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("당일할인액: " + Format(dRcvPayDCamount, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                End If

                '전미수액 출력
                If OPT_PrtOldMisuVeiw = "True" And Not i_cbWhere.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    If i_cbWhere.SelectedIndex = 1 Then
                        dllPrinter.Save_Spool_Printer(String.Format("전  미불액: " + Format(prevMisu - lastCurnBuy + dRcvPayAmount, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                    Else
                        dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " + Format(prevMisu - lastCurnBuy + dRcvPayAmount, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                    End If
                    dllPrinter.Print_Spool_Printer(True)
                End If

                '현재금액 출력
                If OPT_PrtNowMisuVeiw = "True" Then
                    dllPrinter.SetJustification_Printer(0)
                    If i_cbWhere.SelectedIndex = 1 Then
                        dllPrinter.Save_Spool_Printer(String.Format("현  미불액: " + Format(prevMisu, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                    Else
                        dllPrinter.Save_Spool_Printer(String.Format("현  미수액: " + Format(prevMisu, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrint_bold)
                    End If
                    dllPrinter.Print_Spool_Printer(True)
                End If

                '비고(계산서에서 입력)
                If OPT_PrtBottMemo <> "" Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(OPT_PrtBottMemo & vbCrLf, 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If

                '서명 출력
                If OPT_PrtSainVeiw = "True" Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
            Else
                '내역 출력
                If OPT_PrintMemo = "True" Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(OPT_PrtBottMemo & vbCrLf, 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrint_bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
            End If

            '임의 출력 Blank
            For i As Integer = 0 To CInt(OPT_PrtBlank)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrint_bold)
                dllPrinter.Print_Spool_Printer(True)
            Next i

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub
End Class
