' Prints a trade slip for the customer in txtCcode on a receipt printer driven through PrinterDLL,
' as part of the FrmInput form. Prt_STM7100 first sends three tab-headed SQL requests through
' SendDataToServer to fetch the issuing office, the customer's details and balances, and today's
' payment or receipt totals; a reply starting with "e" aborts before the printer is opened. It
' then opens the printer, prints the sections enabled by the OPT_ settings, and walks the DGTrade
' grid twice: once for rows with non-negative total quantity and once for negative ones. When
' i_cbWhere.SelectedIndex is 1 the slip switches to the buy side, using the payment table, the buy
' balance and swapped party headings. Every printed line is also written to Debug.Print.
Imports System.IO
Imports System.Data.SqlServerCe

Imports ModDefine
Imports ModTransServer
Imports ModMain
Imports ModFunction
Imports ModDBFunc
Imports ModTrade
Imports ModDBFuncSVR
Imports ModTrans
Imports ModSVRcbj
Imports PrinterDLL
Imports ModTANSAM

Partial Public Class FrmInput
	Inherits System.Windows.Forms.Form	

    '거래처와 연결되는 gsd 테이블의 컬럼 위치

    Private Sub Prt_STM7100()
        ' Builds and prints one slip from the rows currently in DGTrade, with xDataTable's row
        ' count as the loop bound, so the grid and the table must hold the same rows when this is
        ' called. dHapAmt_S and dHapAmt_B collect the sale and return totals, lHapAmt_S the net
        ' quantity, lJihoiAmt today's paid amount plus discount, and lCurrentMisuAmt the balance
        ' read from the customer row.
        Dim lCurrentMisuAmt As Double, dRowAmt As Double, lJihoiAmt As Double, nToipAmt As Double, nDCAmt As Double, lHapAmt_S As Double, lHapAmt_B As Double, dHapAmt As Double, dHapAmt_S As Double, dHapAmt_B As Double
        Dim intHapPumCnt As Integer
        Dim dTotQty As Double, dPiece As Double, dBox As Double, dDanga As Double, dDCRow As Double
        Dim sPumName As String, sSpec As String, sBarcode As String
        Dim bCnt As Integer, sSendData As String, i As Integer, sSendGt As String, nCurnPoint As Double
        Dim arrData() As String, tmpVal As Integer, sMemo As String = ""
        Dim strSend As String
        Dim bPrtFontBold As Long
        Dim nTmp1 As Integer, nTmp As Integer, nRslt_printing As Integer
        Dim sName As String, sCeoName As String, sAddr1 As String, sAddr2 As String, sTelno As String, sCompsn As String, sSS As String
        Dim sName_Cus As String, sCeoName_Cus As String, sAddr1_Cus As String, sAddr2_Cus As String, sTelno_Cus As String
        Dim xMJPrint(2) As Byte
        ' Set only after PrinterOpen returns, so the Catch block closes the printer only if it was
        ' opened; failures during the three server queries exit before that point.
        Dim bPrtOpened As Boolean = False
        Dim bPrtGong As Boolean

        ' Any exception ends in the Catch block, which shows the message. This includes Substring
        ' on an empty server reply and a grid cell that will not convert.
        Try
            strSend = ""
            '------------------ 공급자 정보 구하기 ------------------
            strSend = g_sLogginID & "" & vbTab & "" & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' The request header carries the login ID, the user code and two fixed fields, and the
            ' SQL follows after vbCr. With option 0 the office is the logged-in user's own office,
            ' reached through local_user; otherwise the office whose code equals the option value
            ' is read directly. Both queries return seven columns, so arrData(1) to (6) map to the
            ' same fields either way.
            If SelectGongOfficeCode_Opt = 0 Then
                strSend &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                strSend &= " FROM local_user AS u "
                strSend &= " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code stays inside the SQL string literal;
                ' txtCcode is escaped the same way in the later queries.
                strSend &= " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                strSend &= " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                strSend &= " FROM office"
                strSend &= " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            sSendGt = SendDataToServer(strSend)

            ' A reply whose first character is "e" marks a failed call. Otherwise that first
            ' character is stripped, and the rest is one tab-separated row.
            If sSendGt.Substring(0, 1) <> "e" Then
                sSendGt = sSendGt.Substring(1)

                arrData = sSendGt.Split(vbTab)
                ' The staff name printed later comes from the session value g_sUsername, not from
                ' the queried name column.
                sSS = g_sUsername
                sName = arrData(1)
                sCeoName = arrData(2)
                sAddr1 = arrData(3)
                sAddr2 = arrData(4)
                sTelno = arrData(5)
                sCompsn = arrData(6)
            Else
                ' Leaving here needs no printer cleanup because the printer has not been opened
                ' yet.
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '------------------ 이전미수금 구하기 ------------------
            strSend = g_sLogginID & "" & vbTab & "" & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            ' Customers with part 9 are excluded by the WHERE clause. Column 5 is the buy balance,
            ' column 6 the sale balance and column 7 the part code used to choose between them.
            strSend &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            strSend &= " , part "
            strSend &= " FROM customer "
            strSend &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            strSend &= " AND part <> 9 "

            sSendGt = SendDataToServer(strSend)

            If sSendGt.Substring(0, 1) <> "e" Then
                sSendGt = sSendGt.Substring(1)
                arrData = sSendGt.Split(vbTab)
                sName_Cus = arrData(0)
                sCeoName_Cus = arrData(1)
                sAddr1_Cus = arrData(2)
                sAddr2_Cus = arrData(3)
                sTelno_Cus = arrData(4)

                ' CType to Integer throws if the part column is not numeric, and the Catch block
                ' reports it.
                nTmp = CType(arrData(7), Integer)
                ' Balance choice: with the offset option on and part 2, the slip shows sale
                ' balance minus buy balance (for example 300,000 − 120,000 = 180,000). Otherwise
                ' index 1 takes the buy balance and any other index takes the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" And nTmp = 2 Then
                    lCurrentMisuAmt = Val(arrData(6)) - Val(arrData(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then '전미불금
                        lCurrentMisuAmt = Val(arrData(5))
                    Else
                        lCurrentMisuAmt = Val(arrData(6))
                    End If
                End If
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '------------------ 지    회 ------------------
            strSend = g_sLogginID & "" & vbTab & "" & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Index 1 sums the payment table and other indexes sum the receive table. The sums are
            ' limited to this customer, office g_nOcode and today's date formatted yyyy-MM-dd.
            ' ifnull turns an empty match into 0 instead of null, so Val reads both sums as
            ' numbers.
            If i_cbWhere.SelectedIndex = 1 Then
                strSend &= " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                'receive select
                strSend &= " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            strSend &= " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            strSend &= " AND ocode = " & g_nOcode
            strSend &= " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            sSendGt = SendDataToServer(strSend)

            If sSendGt.Substring(0, 1) <> "e" Then
                sSendGt = sSendGt.Substring(1)
                arrData = sSendGt.Split(vbTab)
                ' lJihoiAmt holds amount plus discount because the previous-balance formula must
                ' add back both. The deposit line later prints lJihoiAmt − nDCAmt, which returns
                ' the plain amount. For example, amount 50,000 and dc 2,000 give lJihoiAmt 52,000,
                ' a printed deposit of 50,000 and a discount line of 2,000.
                lJihoiAmt = Val(arrData(0)) + Val(arrData(1))
                nDCAmt = Val(arrData(1))
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ' PrinterSetBold is always called with 2000 plus this offset, so it receives 2002 when
            ' OPT_PrtBold is "True" and 2000 otherwise.
            If OPT_PrtBold = "True" Then
                bPrtFontBold = 2
            Else
                bPrtFontBold = 0
            End If

            ' PrinterOpen is called on the class, then a new PrinterControl instance issues the
            ' print calls. Every exit path inside the With block calls PrinterClose.
            PrinterControl.PrinterOpen()
            bPrtOpened = True
            With New PrinterControl
                .PrinterSetBarCodeHeight(50)
                .PrinterSetBarCodeWidth(2211)
                .PrinterSetBarcodeText(2222)
                .PrinterSetFontLang(2012)
                ' Title choice: the order-document title when g_eBSG is BSG_주문, else a fixed list
                ' title during list printing, else the configured OPT_PrtTitle.
                If OPT_PrtTitleVeiw = "True" Then
                    .PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                    .PrinterSetFontSize(2004, 2005)
                    .PrinterSetAlign(2101)
                    If g_eBSG = enmBuySellGubun.BSG_주문 Then
                        .PrinterPrint("주 문 서" + vbCrLf)
                        Debug.Print("주 문 서" + vbCrLf)
                    Else
                        .PrinterPrint(IIf(g_bListPrinting = True, "내 역 서", OPT_PrtTitle) & vbCrLf)
                        Debug.Print(IIf(g_bListPrinting = True, "내 역 서", OPT_PrtTitle) & vbCrLf)
                    End If
                    .PrinterLineFeed(1)
                End If

                ' For a slip that is neither an order nor list printing, m_bSendSuccess being
                ' False adds a centred warning line near the top. Size and alignment are restored
                ' right after it.
                If g_eBSG <> enmBuySellGubun.BSG_주문 And g_bListPrinting = False Then
                    If m_bSendSuccess = False Then
                        .PrinterSetFontSize(2004, 2000)
                        .PrinterSetAlign(2101)
                        .PrinterPrint("전송누락발생!!!" + vbCrLf)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                    End If
                End If
                .PrinterLineFeed(1)


                If OPT_PrtDateVeiw = "True" Then
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                    .PrinterSetBold(2000 + bPrtFontBold)
                    .PrinterPrint("발행  일시: " + Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
                End If
                '------------------ 공급자 ------------------
                If OPT_PrtGongVeiw = "True" Then
                    ' Supplier block. On the buy side (index 1) the office is printed under the
                    ' receiving-party heading, and the customer block below gets the supplier
                    ' heading, so the two headings swap with the direction of the trade.
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                    .PrinterSetBold(2000 + bPrtFontBold)
                    .PrinterPrint("==========================================" + vbCrLf)
                    ' 공급자 출력
                    .PrinterSetFontSize(2004, 2000)
                    .PrinterSetAlign(2101)
                    If i_cbWhere.SelectedIndex = 1 Then '전미불금
                        .PrinterPrint("공급받는자" + vbCrLf)
                        Debug.Print("공급받는자" + vbCrLf)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint("공급받는자: " & sName & vbCrLf)
                        Debug.Print("공급받는자: " & sName & vbCrLf)
                    Else
                        .PrinterPrint("공  급  자" + vbCrLf)
                        Debug.Print("공  급  자" + vbCrLf)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint("공  급  자: " & sName & vbCrLf)
                        Debug.Print("공  급  자: " & sName & vbCrLf)
                    End If

                    ' These lines are the same under either heading. The staff phone comes from
                    ' g_sUserhp, and the two address parts are joined with no separator.
                    .PrinterPrint("사업자  NO: " & sCompsn & vbCrLf)
                    Debug.Print("사업자  NO: " & sCompsn & vbCrLf)
                    .PrinterPrint("대  표  자: " & sCeoName & vbCrLf)
                    Debug.Print("대  표  자: " & sCeoName & vbCrLf)
                    .PrinterPrint("담  당  자: " & sSS & vbCrLf)
                    Debug.Print("담  당  자: " & sSS & vbCrLf)
                    .PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                    Debug.Print("담당자  HP: " & g_sUserhp & vbCrLf)
                    .PrinterPrint("주      소: " & sAddr1 & sAddr2 & vbCrLf)
                    Debug.Print("주      소: " & sAddr1 & sAddr2 & vbCrLf)
                    .PrinterPrint("전화  번호: " & sTelno & vbCrLf)
                    Debug.Print("전화  번호: " & sTelno & vbCrLf)

                End If
                '------------------ 거래처 ------------------
                If OPT_PrtBatVeiw = "True" Then
                    ' The customer block has only name, representative, address and phone from the
                    ' second query; there are no business-number or staff lines.
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                    .PrinterSetBold(2000 + bPrtFontBold)
                    .PrinterPrint("==========================================" + vbCrLf)
                    ' 거래처 출력
                    .PrinterSetFontSize(2004, 2000)
                    .PrinterSetAlign(2101)
                    If i_cbWhere.SelectedIndex = 1 Then '전미불금
                        .PrinterPrint("공  급  자" + vbCrLf)
                        Debug.Print("공  급  자" + vbCrLf)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint("공  급  자: " & sName_Cus & vbCrLf)
                        Debug.Print("공  급  자: " & sName_Cus & vbCrLf)
                    Else
                        .PrinterPrint("공급받는자" + vbCrLf)
                        Debug.Print("공급받는자" + vbCrLf)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint("공급받는자: " & sName_Cus & vbCrLf)
                        Debug.Print("공급받는자: " & sName_Cus & vbCrLf)
                    End If
                    .PrinterPrint("대  표  자: " & sCeoName_Cus & vbCrLf)
                    Debug.Print("대  표  자: " & sCeoName_Cus & vbCrLf)
                    .PrinterPrint("주      소: " & sAddr1_Cus & sAddr2_Cus & vbCrLf)
                    Debug.Print("주      소: " & sAddr1_Cus & sAddr2_Cus & vbCrLf)
                    .PrinterPrint("전화  번호: " & sTelno_Cus & vbCrLf)
                    Debug.Print("전화  번호: " & sTelno_Cus & vbCrLf)

                End If
                .PrinterLineFeed(1)
                '------------------ 판매출력 ------------------
                .PrinterSetFontSize(2000, 2000)
                ' Header lines appear only for the enabled OPT_PrtSale1 to 3 options, and each
                ' item prints the same subset, so item lines follow the header layout.
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + bPrtFontBold)
                .PrinterPrint("==========================================" + vbCrLf)
                Debug.Print("==========================================" + vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("판     매" + vbCrLf)
                Debug.Print("판     매" + vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" + vbCrLf)
                Debug.Print("==========================================" + vbCrLf)
                If OPT_PrtSale1 = "True" Then
                    .PrinterPrint("상품명                     낱개       단가" + vbCrLf)
                    Debug.Print("상품명                     낱개       단가" + vbCrLf)
                End If
                If OPT_PrtSale2 = "True" Then
                    .PrinterPrint("규격                       박스       할인" + vbCrLf)
                    Debug.Print("규격                       박스       할인" + vbCrLf)
                End If
                If OPT_PrtSale3 = "True" Then
                    .PrinterPrint("바코드                   총수량     합계액" + vbCrLf)
                    Debug.Print("바코드                   총수량     합계액" + vbCrLf)
                End If
                .PrinterPrint("------------------------------------------" + vbCrLf)
                Debug.Print("------------------------------------------" + vbCrLf)

                'dgtrade 순찰하기   '순찰시 판매분 다 잡아주기.
                dRowAmt = 0
                ' Totals are reset here. lHapAmt_S keeps accumulating through both loops, so it
                ' ends as net quantity: 10 sold and −3 returned give 7.
                dHapAmt = 0  '총계
                dHapAmt_S = 0  '판매분
                dHapAmt_B = 0  '반품분
                intHapPumCnt = 0 '총품수
                lHapAmt_S = 0  '총수량
                ' First pass: rows whose total quantity (column 6) is zero or more are printed as
                ' sales. Their row totals are summed into dHapAmt_S.
                For nTmp1 = 0 To xDataTable.Rows.Count - 1
                    If Val(DGTrade.Item(nTmp1, 6)) >= 0 Then
                        dTotQty = Val(DGTrade.Item(nTmp1, 6))  '총수량
                        dPiece = Val(DGTrade.Item(nTmp1, 5)) '낱개
                        dBox = Val(DGTrade.Item(nTmp1, 4)) '박스
                        ' Unit price and discount are converted from trimmed text to Double. Text
                        ' that is not numeric raises an exception, which the Catch block reports.
                        dDanga = Trim((DGTrade.Item(nTmp1, 7)).ToString) '단가
                        dDCRow = Trim(CStr(DGTrade.Item(nTmp1, COL_E할일액_수발주구분))) '할인금액
                        dRowAmt = Val(DGTrade.Item(nTmp1, COL_E합계액)) '합계액
                        dHapAmt_S = dHapAmt_S + dRowAmt
                        lHapAmt_S = lHapAmt_S + Val(dTotQty)  '총수량
                        ' Text fields go through HLeft with width 25, the quantity is left-padded
                        ' to 6 and the amount to 11. This gives fixed columns under the headers.
                        ' PadLeft never truncates, so longer numbers widen the line.
                        sPumName = HLeft((DGTrade.Item(nTmp1, 2)), 25, False)  '상품명
                        ' With OPT_PrtNotNorm on, the spec column is printed blank instead of the
                        ' grid's spec.
                        If OPT_PrtNotNorm = "True" Then
                            sSpec = HLeft("", 25, False)
                        Else
                            sSpec = HLeft((DGTrade.Item(nTmp1, 3)), 25, False)  '규격
                        End If
                        sBarcode = HLeft((DGTrade.Item(nTmp1, COL_E바코드)), 25, False)
                        If OPT_PrtSale1 = "True" Then .PrinterPrint(sPumName & Format(dPiece, "").PadLeft(6) & Format(dDanga, "#,##0.###").PadLeft(11) + vbCrLf) : Debug.Print(sPumName & Format(dPiece, "").PadLeft(6) & Format(dDanga, "#,##0.###").PadLeft(11) + vbCrLf)
                        If OPT_PrtSale2 = "True" Then .PrinterPrint(sSpec & Format(dBox, "").PadLeft(6) & Format(dDCRow, "#,##0.###").PadLeft(11) + vbCrLf) : Debug.Print(sSpec & Format(dBox, "").PadLeft(6) & Format(dDCRow, "#,##0.###").PadLeft(11) + vbCrLf)
                        If OPT_PrtSale3 = "True" Then .PrinterPrint(sBarcode & Format(dTotQty, "").PadLeft(6) & Format(dRowAmt, "#,##0.###").PadLeft(11) + vbCrLf) : Debug.Print(sBarcode & Format(dTotQty, "").PadLeft(6) & Format(dRowAmt, "#,##0.###").PadLeft(11) + vbCrLf)

                        ' An optional dashed line separates items when PrintDivLine_Opt is "True".
                        If PrintDivLine_Opt = "True" Then
                            .PrinterPrint("------------------------------------------" & vbCrLf)
                            Debug.Print("------------------------------------------" & vbCrLf)
                        End If
                        ' Counts printed sale rows, so the sale subtotal appears only when at
                        ' least one exists.
                        intHapPumCnt = intHapPumCnt + 1
                    End If
                Next
                If intHapPumCnt > 0 Then
                    .PrinterPrint("------------------------------------------" + vbCrLf)
                    Debug.Print("------------------------------------------" + vbCrLf)
                    .PrinterPrint("판매합계(" & intHapPumCnt.ToString.PadLeft(2) & "건):" & Format(dHapAmt_S, "#,##0.###").PadLeft(27) & vbCrLf)
                    Debug.Print("판매합계(" & intHapPumCnt.ToString.PadLeft(2) & "건):" & Format(dHapAmt_S, "#,##0.###").PadLeft(27) & vbCrLf)
                    .PrinterPrint("==========================================" + vbCrLf)
                    Debug.Print("==========================================" + vbCrLf)
                End If

                '반품분
                intHapPumCnt = 0
                ' Second pass: rows with negative total quantity are printed as returns, using the
                ' same three-line layout. Their row amounts are summed into dHapAmt_B as stored,
                ' without a sign check.
                For nTmp1 = 0 To xDataTable.Rows.Count - 1
                    If Val(DGTrade.Item(nTmp1, 6)) < 0 Then
                        dTotQty = Val(DGTrade.Item(nTmp1, 6))  '총수량
                        dPiece = Val(DGTrade.Item(nTmp1, 5)) '낱개
                        dBox = Val(DGTrade.Item(nTmp1, 4)) '박스
                        dDanga = Trim((DGTrade.Item(nTmp1, 7)).ToString) '단가
                        dDCRow = Trim(CStr(DGTrade.Item(nTmp1, COL_E할일액_수발주구분))) '할인금액
                        dRowAmt = Val(DGTrade.Item(nTmp1, COL_E합계액)) '합계액
                        dHapAmt_B = dHapAmt_B + dRowAmt
                        lHapAmt_S = lHapAmt_S + Val(dTotQty)  '총수량
                        sPumName = HLeft((DGTrade.Item(nTmp1, 2)), 25, False)  '상품명
                        If OPT_PrtNotNorm = "True" Then
                            sSpec = HLeft("", 25, False)
                        Else
                            sSpec = HLeft((DGTrade.Item(nTmp1, 3)), 25, False)  '규격
                        End If
                        sBarcode = HLeft((DGTrade.Item(nTmp1, COL_E바코드)), 25, False)
                        If OPT_PrtSale1 = "True" Then .PrinterPrint(sPumName & Format(dPiece, "").PadLeft(6) & Format(dDanga, "#,##0.###").PadLeft(11) + vbCrLf) : Debug.Print(sPumName & Format(dPiece, "").PadLeft(6) & Format(dDanga, "#,##0.###").PadLeft(11) + vbCrLf)
                        If OPT_PrtSale2 = "True" Then .PrinterPrint(sSpec & Format(dBox, "").PadLeft(6) & Format(dDCRow, "#,##0.###").PadLeft(11) + vbCrLf) : Debug.Print(sSpec & Format(dBox, "").PadLeft(6) & Format(dDCRow, "#,##0.###").PadLeft(11) + vbCrLf)
                        If OPT_PrtSale3 = "True" Then .PrinterPrint(sBarcode & Format(dTotQty, "").PadLeft(6) & Format(dRowAmt, "#,##0.###").PadLeft(11) + vbCrLf) : Debug.Print(sBarcode & Format(dTotQty, "").PadLeft(6) & Format(dRowAmt, "#,##0.###").PadLeft(11) + vbCrLf)

                        If PrintDivLine_Opt = "True" Then
                            .PrinterPrint("------------------------------------------" & vbCrLf)
                            Debug.Print("------------------------------------------" & vbCrLf)
                        End If
                        intHapPumCnt = intHapPumCnt + 1
                    End If
                Next
                ' dHapAmt is the slip's net as stored in the grid, and it feeds the
                ' previous-balance formula below.
                dHapAmt = dHapAmt_S + dHapAmt_B

                ' The return subtotal and its count print only when at least one return row was
                ' found.
                If intHapPumCnt > 0 Then
                    .PrinterPrint("------------------------------------------" + vbCrLf)
                    Debug.Print("------------------------------------------" + vbCrLf)
                    .PrinterPrint("반품합계(" & intHapPumCnt.ToString.PadLeft(2) & "건):" & Format(dHapAmt_B, "#,##0.###").PadLeft(27) & vbCrLf)
                    Debug.Print("반품합계(" & intHapPumCnt.ToString.PadLeft(2) & "건):" & Format(dHapAmt_B, "#,##0.###").PadLeft(27) & vbCrLf)
                    .PrinterPrint("==========================================" + vbCrLf)
                    Debug.Print("==========================================" + vbCrLf)
                End If

                If OPT_PrtTotalCnt = "True" Then
                    .PrinterPrint("총수량합계: " + Format(lHapAmt_S, "#,##0.###").PadLeft(30) & vbCrLf)
                    Debug.Print("총수량합계: " + Format(lHapAmt_S, "#,##0.###").PadLeft(30) & vbCrLf)
                End If

                ' The grand total subtracts Math.Abs of the return sum, so returns reduce it
                ' whether their amounts are stored negative or positive: sales 100,000 with
                ' returns of −20,000 or 20,000 both give 80,000. The previous-balance line instead
                ' uses dHapAmt, which adds the return sum with its own sign.
                If OPT_PrtTotalVeiw = "True" Then
                    .PrinterSetFontSize(2004, 2000)
                    .PrinterPrint("합계: " + Format(dHapAmt_S - Math.Abs(dHapAmt_B), "#,##0.###").PadLeft(15) & vbCrLf)
                    Debug.Print("합계: " + Format(dHapAmt_S - Math.Abs(dHapAmt_B), "#,##0.###").PadLeft(15) & vbCrLf)
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterPrint("------------------------------------------" + vbCrLf)
                    Debug.Print("------------------------------------------" + vbCrLf)
                End If
                ' Points, payments, balances, memo and signature print only for a normal slip.
                ' List printing takes the Else branch, which has just the optional memo.
                If g_bListPrinting = False Then
                    If OPT_PrtPointVeiw = "True" Then
                        ' Points come from a separate server query at print time; Val reads a
                        ' non-numeric reply as 0.
                        nCurnPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                        .PrinterPrint("누적포인트: " + Format(nCurnPoint, "#,##0.###").PadLeft(30) & vbCrLf)
                        Debug.Print("누적포인트: " + Format(nCurnPoint, "#,##0.###").PadLeft(30) & vbCrLf)
                    End If
                    ' The label switches to the buy-side wording for index 1. The discount line is
                    ' added only when today's dc sum is non-zero.
                    If OPT_PrtToipVeiw = "True" Then
                        If i_cbWhere.SelectedIndex = 1 Then '전미불금
                            .PrinterPrint("당일출금액: " + Format(lJihoiAmt - nDCAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("당일출금액: " + Format(lJihoiAmt - nDCAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        Else
                            .PrinterPrint("당일입금액: " + Format(lJihoiAmt - nDCAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("당일입금액: " + Format(lJihoiAmt - nDCAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        End If
                        If nDCAmt <> 0 Then
                            .PrinterPrint("당일할인액: " + Format(nDCAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("당일할인액: " + Format(nDCAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        End If
                    End If

                    ' The previous balance is rebuilt from the current one: current balance minus
                    ' this slip's net plus today's payments and discounts. For example, current
                    ' 150,000, slip net 80,000 and lJihoiAmt 52,000 give 122,000. It is never
                    ' printed when index is 0.
                    If OPT_PrtOldMisuVeiw = "True" And i_cbWhere.SelectedIndex <> 0 Then
                        If i_cbWhere.SelectedIndex = 1 Then '전미불금
                            .PrinterPrint("전  미불액: " + Format(lCurrentMisuAmt - dHapAmt + lJihoiAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("전  미불액: " + Format(lCurrentMisuAmt - dHapAmt + lJihoiAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        Else
                            .PrinterPrint("전  미수액: " + Format(lCurrentMisuAmt - dHapAmt + lJihoiAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("전  미수액: " + Format(lCurrentMisuAmt - dHapAmt + lJihoiAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        End If
                    End If

                    ' The current balance is printed exactly as chosen from the customer row, with
                    ' no adjustment for this slip.
                    If OPT_PrtNowMisuVeiw = "True" Then
                        If i_cbWhere.SelectedIndex = 1 Then '전미불금
                            .PrinterPrint("현  미불액: " + Format(lCurrentMisuAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("현  미불액: " + Format(lCurrentMisuAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        Else
                            .PrinterPrint("현  미수액: " + Format(lCurrentMisuAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                            Debug.Print("현  미수액: " + Format(lCurrentMisuAmt, "#,##0.###").PadLeft(30) & vbCrLf)
                        End If
                    End If
                    ' A non-empty bottom memo is printed below a separator.
                    If OPT_PrtBottMemo <> "" Then
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint(OPT_PrtBottMemo & vbCrLf)
                        Debug.Print(OPT_PrtBottMemo & vbCrLf)
                    End If

                    ' When all four signature conditions hold (m_signNID > 0, the file \Sign.bmp
                    ' exists, and both signature options are on), only a text note of an
                    ' electronic signature is printed. Otherwise a blank signature line is left.
                    ' No image is sent to the printer here.
                    If OPT_PrtSainVeiw = "True" Then
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint(vbCrLf)
                        Debug.Print(vbCrLf)
                        .PrinterSetFontSize(2004, 2000)
                        '사인인쇄
                        If m_signNID > 0 AndAlso System.IO.File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign Then
                            .PrinterPrint("서명 : " & "전자서명함" + vbCrLf)
                            Debug.Print("서명 : " & "전자서명함" + vbCrLf)
                        Else
                            .PrinterPrint("서명 : " + vbCrLf)
                            Debug.Print("서명 : " + vbCrLf)
                        End If
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterPrint(vbCrLf)
                        Debug.Print(vbCrLf)
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                    End If
                Else
                    ' In list printing the memo is gated by OPT_PrintMemo rather than by the memo
                    ' text, and it is framed by separators on both sides.
                    If OPT_PrintMemo = "True" Then
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                        .PrinterPrint(OPT_PrtBottMemo & vbCrLf)
                        Debug.Print(OPT_PrtBottMemo & vbCrLf)
                        .PrinterPrint("==========================================" + vbCrLf)
                        Debug.Print("==========================================" + vbCrLf)
                    End If
                End If

                ' Feeds OPT_PrtBlank blank lines, then waits for the job. Result 999 closes the
                ' printer silently, 1017 and 1018 each close it and show their own message, and
                ' any other result falls through to the normal close.
                .PrinterLineFeed(Val(OPT_PrtBlank))
                nRslt_printing = .PrinterWaitComplete()
                If nRslt_printing = 999 Then
                    .PrinterClose()
                    Exit Sub
                ElseIf nRslt_printing = 1017 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                    Exit Sub
                ElseIf nRslt_printing = 1018 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                    Exit Sub
                End If
                .PrinterClose()
            End With

            Exit Sub
        Catch ex As Exception
            ' bPrtOpened guards the close, so an exception raised before PrinterOpen only shows
            ' the message.
            If bPrtOpened Then PrinterControl.PrinterClose()
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub


End Class
