Imports System.IO

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 전표 인쇄에 쓰는 서버 정보: 공급자(사업장), 거래처와 현 미수(미불)액, 당일 입(출)금.
    ''' 다른 인쇄 루틴과 같은 세 조회로 LoadSlipPrintInfo 가 채운다.
    ''' </summary>
    Private Structure SlipPrintInfo
        Dim sUser, sOName, sOCeo, sOAddr, sOTel, sOCompsn As String
        Dim sCName, sCCeo, sCAddr, sCTel As String
        Dim dMisu As Double     '현 미수(미불)액
        Dim dToip As Double     '당일 입(출)금액 + 할인액
        Dim dDC As Double       '당일 할인액
    End Structure

    ''' <summary>
    ''' 전표 한 줄. 양식(SlipHead, SlipBig, ...)이 줄을 만들고, 프린터마다 이 줄을 찍는 방법만 다르다.
    ''' nKind: SL_TEXT 보통, SL_BOLD 굵게, SL_HEAD 가운데 큰 제목, SL_BIG 큰 글씨(합계),
    ''' SL_TITLE 전표 제목, SL_SIGN 서명란(전자서명이 있으면 서명 이미지).
    ''' </summary>
    Private Delegate Sub SlipLine(ByVal sText As String, ByVal nKind As Integer)

    Private Const SL_TEXT As Integer = 0
    Private Const SL_BOLD As Integer = 1
    Private Const SL_HEAD As Integer = 8
    Private Const SL_BIG As Integer = 9
    Private Const SL_TITLE As Integer = 58
    Private Const SL_SIGN As Integer = -1

    Private Function LoadSlipPrintInfo(ByRef info As SlipPrintInfo) As Boolean
        Dim arr() As String

        '공급자 (SelectGongOfficeCode_Opt 가 0 이면 로그인 사용자의 사업장)
        If SelectGongOfficeCode_Opt = 0 Then
            ' With the option at 0 the supplier is the office of the logged-in user; the first
            ' column is the user's name but is not used, because sUser is filled from g_sUsername
            ' below.
            arr = GetSlipPrintRow(" SELECT u.name, o.compname, o.ceoname, o.addr1, o.addr2, o.telno1, o.compsn FROM local_user AS u " & _
                                  " LEFT JOIN office AS o ON u.ocode = o.code WHERE u.code = '" & EscapeSqlText(g_sUsercode) & "' ", 7)
        Else
            arr = GetSlipPrintRow(" SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn FROM office WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' ", 7)
        End If
        ' Any failed lookup returns False, and each caller then prints nothing; GetSlipPrintRow
        ' has already shown the message.
        If arr Is Nothing Then Return False
        info.sUser = g_sUsername
        ' The two address columns are joined with no separator between them.
        info.sOName = arr(1) : info.sOCeo = arr(2) : info.sOAddr = arr(3) & arr(4) : info.sOTel = arr(5) : info.sOCompsn = arr(6)

        '거래처, 미수(미불)액: 상계옵션이고 part 2 이면 매출잔액 - 매입잔액
        arr = GetSlipPrintRow(" SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale, part FROM customer " & _
                              " WHERE code = '" & EscapeSqlText(txtCcode.Text) & "' AND part <> 9 ", 8)
        ' There is no row when the code is unknown or the customer's part is 9, so the slip is not
        ' printed.
        If arr Is Nothing Then Return False
        info.sCName = arr(0) : info.sCCeo = arr(1) : info.sCAddr = arr(2) & arr(3) : info.sCTel = arr(4)
        ' In offset mode a part-2 customer shows sale balance minus buy balance, e.g. 50,000 -
        ' 20,000 = 30,000; otherwise a purchase shows the buy balance and anything else shows the
        ' sale balance.
        If OPT_PrtOffsetMisuVeiw = "True" And Val(arr(7)) = 2 Then
            info.dMisu = Val(arr(6)) - Val(arr(5))
        ElseIf i_cbWhere.SelectedIndex = 1 Then
            info.dMisu = Val(arr(5))
        Else
            info.dMisu = Val(arr(6))
        End If

        '당일 입금(매입은 출금)
        arr = GetSlipPrintRow(" SELECT ifnull(SUM(amount),0), ifnull(SUM(dc),0) FROM " & IIf(i_cbWhere.SelectedIndex = 1, "payment", "receive") & _
                              " WHERE ccode = '" & EscapeSqlText(txtCcode.Text) & "' AND ocode = " & g_nOcode & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' ", 2)
        If arr Is Nothing Then Return False
        ' Discount is folded into the day's total, e.g. amount 100,000 and dc 5,000 give dToip
        ' 105,000; SlipFoot subtracts dDC again to print 100,000 as the cash part.
        info.dToip = Val(arr(0)) + Val(arr(1))
        info.dDC = Val(arr(1))
        Return True
    End Function

    ''' <summary>
    ''' Sends one query and returns the first reply row split on tabs, or Nothing after showing a
    ''' message; nFields is the smallest column count callers index into.
    ''' </summary>
    Private Function GetSlipPrintRow(ByVal sSQL As String, ByVal nFields As Integer) As String()
        Dim sRecv As String = SendDataToServer(g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr & sSQL)
        ' A reply of one character or less, or one starting with "e", counts as a failure.
        If sRecv.Length > 1 AndAlso Not sRecv.StartsWith("e") Then
            ' The first character of the reply is dropped, then only the text before the first
            ' carriage return is split, so extra rows are ignored.
            Dim arr() As String = sRecv.Substring(1).Split(ControlChars.Cr)(0).Split(ControlChars.Tab)
            ' This length check keeps callers' fixed indexes, such as arr(7), inside the array.
            If arr.Length >= nFields Then Return arr
        End If
        MyMsgBox("통신 상태가 좋지 못합니다.", "")
        Return Nothing
    End Function

    ''' <summary>
    ''' The slip's number format, e.g. 1234567.5 becomes "1,234,567.5", 1000 becomes "1,000" and
    ''' -3500 becomes "-3,500".
    ''' </summary>
    Private Function SlipAmt(ByVal dValue As Double) As String
        Return Format(dValue, "#,##0.###")
    End Function

    ''' <summary>
    ''' Reads one grid cell as text; the row loops below take their count from xDataTable, so the
    ''' two are expected to hold the same rows.
    ''' </summary>
    Private Function SlipCell(ByVal nRow As Integer, ByVal nCol As Integer) As String
        Return DGTrade.Item(nRow, nCol).ToString
    End Function

    ''' <summary>제목, 발행일시, 공급자, 공급받는자, 구분 제목까지. 매입(i_cbWhere 1)이면 두 쪽이 바뀐다.</summary>
    Private Sub SlipHead(ByVal info As SlipPrintInfo, ByVal sTitle As String, ByVal sSection As String, ByVal nW As Integer, ByVal prt As SlipLine)
        ' The rule width follows nW; every caller here passes 32.
        Dim sEq As New String("="c, nW)
        Dim bBuy As Boolean = (i_cbWhere.SelectedIndex = 1)

        If OPT_PrtTitleVeiw = "True" Then
            If g_eBSG = enmBuySellGubun.BSG_주문 Then
                prt("주 문 서", SL_TITLE)
            Else
                prt(IIf(g_bListPrinting, "내 역 서", sTitle), SL_TITLE)
            End If
        End If
        ' Warns on the slip itself when the last send did not succeed, except on order slips and
        ' list printing.
        If g_eBSG <> enmBuySellGubun.BSG_주문 AndAlso Not g_bListPrinting AndAlso Not m_bSendSuccess Then prt("전송누락발생!!!", SL_TEXT)
        prt(" ", SL_TEXT)
        If OPT_PrtDateVeiw = "True" Then prt("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"), SL_TEXT)

        If OPT_PrtGongVeiw = "True" Then
            Dim sRole As String = IIf(bBuy, "공급받는자", "공  급  자")
            prt(sEq, SL_TEXT) : prt(sRole, SL_HEAD) : prt(sEq, SL_TEXT)
            prt(sRole & ": " & info.sOName, SL_TEXT)
            prt("사업자  NO: " & info.sOCompsn, SL_TEXT)
            prt("대  표  자: " & info.sOCeo, SL_TEXT)
            prt("담  당  자: " & info.sUser, SL_TEXT)
            prt("담당자  HP: " & g_sUserhp, SL_TEXT)
            prt("주      소: " & info.sOAddr, SL_TEXT)
            prt("전화  번호: " & info.sOTel, SL_TEXT)
        End If
        If OPT_PrtBatVeiw = "True" Then
            Dim sRole As String = IIf(bBuy, "공  급  자", "공급받는자")
            prt(sEq, SL_TEXT) : prt(sRole, SL_HEAD) : prt(sEq, SL_TEXT)
            prt(sRole & ": " & info.sCName, SL_TEXT)
            prt("대  표  자: " & info.sCCeo, SL_TEXT)
            prt("주      소: " & info.sCAddr, SL_TEXT)
            prt("전화  번호: " & info.sCTel, SL_TEXT)
        End If
        prt(" ", SL_TEXT)
        ' The section heading closes the header; the item column titles follow it in each form.
        prt(sEq, SL_TEXT) : prt(sSection, SL_HEAD) : prt(sEq, SL_TEXT)
    End Sub

    ''' <summary>
    ''' 포인트, 당일 입금, 전/현 미수, 하단메모, 서명란. dNet 은 이 전표의 합계(반품은 음수)로,
    ''' 전 미수 = 현 미수 - 전표합계 + 당일입금. 내역서 인쇄는 메모만.
    ''' </summary>
    Private Sub SlipFoot(ByVal info As SlipPrintInfo, ByVal dNet As Double, ByVal nW As Integer, ByVal prt As SlipLine)
        Dim sEq As New String("="c, nW)
        Dim bBuy As Boolean = (i_cbWhere.SelectedIndex = 1)
        ' 12 is the label width, e.g. "누적포인트: " if each Hangul takes two columns, so with nW 32
        ' amounts are padded to 20 and end at column 32.
        Dim nPad As Integer = nW - 12

        If g_bListPrinting Then
            ' In a single-line If every colon-separated statement is conditional, so without the
            ' memo option a list print ends with nothing after the items.
            If OPT_PrintMemo = "True" Then prt(sEq, SL_TEXT) : prt(OPT_PrtBottMemo, SL_TEXT) : prt(sEq, SL_TEXT)
            Exit Sub
        End If
        If OPT_PrtPointVeiw = "True" Then
            ' The point balance is fetched separately at print time, not through
            ' LoadSlipPrintInfo.
            prt("누적포인트: " & SlipAmt(Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & EscapeSqlText(txtCcode.Text) & "'"))).PadLeft(nPad), SL_TEXT)
        End If
        If OPT_PrtToipVeiw = "True" Then
            prt(IIf(bBuy, "당일출금액: ", "당일입금액: ") & SlipAmt(info.dToip - info.dDC).PadLeft(nPad), SL_TEXT)
            If info.dDC <> 0 Then prt("당일할인액: " & SlipAmt(info.dDC).PadLeft(nPad), SL_TEXT)
        End If
        ' Back-computes the balance before this slip, e.g. current 80,000, slip 30,000, today's
        ' payment 105,000 give 155,000; the line is printed only when i_cbWhere is not at index 0.
        If OPT_PrtOldMisuVeiw = "True" And i_cbWhere.SelectedIndex <> 0 Then
            prt(IIf(bBuy, "전  미불액: ", "전  미수액: ") & SlipAmt(info.dMisu - dNet + info.dToip).PadLeft(nPad), SL_TEXT)
        End If
        If OPT_PrtNowMisuVeiw = "True" Then
            prt(IIf(bBuy, "현  미불액: ", "현  미수액: ") & SlipAmt(info.dMisu).PadLeft(nPad), SL_TEXT)
        End If
        If OPT_PrtBottMemo <> "" Then prt(sEq, SL_TEXT) : prt(OPT_PrtBottMemo, SL_TEXT)
        If OPT_PrtSainVeiw = "True" Then
            prt(sEq, SL_TEXT)
            prt("", SL_TEXT)
            ' SL_SIGN lets each printer swap this text for the signature image when SlipSigned is
            ' true.
            prt(IIf(SlipSigned(), "서명 : 전자서명함", "서명 : "), SL_SIGN)
            prt("", SL_TEXT)
            prt(sEq, SL_TEXT)
        End If
    End Sub

    ''' <summary>
    ''' Every one of these four conditions must hold before the signature image replaces the text.
    ''' </summary>
    Private Function SlipSigned() As Boolean
        Return m_signNID > 0 AndAlso File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign
    End Function

    ''' <summary>Blue_print 양식: 상품명/규격, 수량, 소계 한 줄씩.</summary>
    Private Sub SlipBasic(ByVal info As SlipPrintInfo, ByVal prt As SlipLine)
        Dim dTot, dQtyTot, dAmt As Double
        Dim sQty, sName As String

        SlipHead(info, OPT_PrtTitle, IIf(i_cbWhere.SelectedIndex = 1, "매      입", "판      매"), 32, prt)
        If OPT_PrtSale1 = "True" Then prt(" 상품명/규격     수량      소계 ", SL_TEXT)
        prt(New String("-"c, 32), SL_TEXT)
        For i As Integer = 0 To xDataTable.Rows.Count - 1
            ' An empty quantity cell is both printed and counted as 1.
            sQty = IIf(Trim(SlipCell(i, 6)) = "", "1", SlipCell(i, 6))
            dAmt = Val(SlipCell(i, COL_E합계액))
            dTot += dAmt
            dQtyTot += Val(sQty)
            sName = IIf(OPT_PrtNotNorm = "True", SlipCell(i, 2), SlipCell(i, 2) & "/" & SlipCell(i, 3))
            ' The fields are 17, 4 and 11 wide, filling the 32-column line.
            If OPT_PrtSale1 = "True" Then prt(HLeft(sName, 17, False) & sQty.PadLeft(4) & SlipAmt(dAmt).PadLeft(11), SL_TEXT)
            If PrintDivLine_Opt = "True" Then prt(New String("-"c, 32), SL_TEXT)
        Next
        prt(New String("="c, 32), SL_TEXT)
        If OPT_PrtTotalCnt = "True" Then prt("총수량합계: " & SlipAmt(dQtyTot).PadLeft(20), SL_TEXT)
        ' Both statements sit inside the single-line If, so the dash line is printed only with the
        ' total.
        If OPT_PrtTotalVeiw = "True" Then prt("합계: " & SlipAmt(dTot).PadLeft(10), SL_BIG) : prt(New String("-"c, 32), SL_TEXT)
        ' The plain total of all rows is passed as this slip's amount for the previous-balance
        ' line.
        SlipFoot(info, dTot, 32, prt)
    End Sub

    ''' <summary>
    ''' 대(Big) 양식: 품목마다 상품명/수량/단가, 바코드/할인, 규격/금액 세 줄. 판매분을 먼저, 반품분
    ''' (수량 음수)을 뒤에 따로 모아 각 합계를 찍는다. bRec 이면 매입 입고증(제목 입 고 증).
    ''' </summary>
    Private Sub SlipBig(ByVal info As SlipPrintInfo, ByVal bRec As Boolean, ByVal prt As SlipLine)
        Dim sDash As New String("-"c, 32)
        Dim dSum(1), dQtyTot, dAmt As Double
        Dim nCnt As Integer
        Dim bDesc As Boolean = (OPT_PrtDesc = "True")
        Dim nLast As Integer = xDataTable.Rows.Count - 1

        If bRec Then
            SlipHead(info, "입 고 증", "입    고", 32, prt)
        Else
            SlipHead(info, OPT_PrtTitle, IIf(i_cbWhere.SelectedIndex = 1, "매    입", "판    매"), 32, prt)
        End If
        If OPT_PrtSale1 = "True" Then prt(" 상품명            수량    단가 ", SL_TEXT)
        If OPT_PrtSale2 = "True" Then prt(" 바코드                    할인 ", SL_TEXT)
        If OPT_PrtSale3 = "True" Then prt(" 규격                      금액 ", SL_TEXT)
        prt(sDash, SL_TEXT)

        ' nPass 0 판매(수량 0 이상), 1 반품(수량 음수)
        For nPass As Integer = 0 To 1
            nCnt = 0
            For n As Integer = 0 To nLast
                ' With the descending option the index runs backward, e.g. nLast 4 and n 0 give
                ' row 4.
                Dim i As Integer = IIf(bDesc, nLast - n, n)
                If (Val(SlipCell(i, 6)) < 0) <> (nPass = 1) Then Continue For
                dAmt = Val(SlipCell(i, COL_E합계액))
                dSum(nPass) += dAmt
                dQtyTot += Val(SlipCell(i, 6))
                If OPT_PrtSale1 = "True" Then prt(HLeft(SlipCell(i, 2), 19, False) & SlipCell(i, 6).PadLeft(3) & SlipAmt(Val(SlipCell(i, 7))).PadLeft(10), SL_TEXT)
                If OPT_PrtSale2 = "True" Then prt(HLeft(SlipCell(i, COL_E바코드), 19, False) & SlipAmt(Val(SlipCell(i, COL_E할일액_수발주구분))).PadLeft(13), SL_TEXT)
                If OPT_PrtSale3 = "True" Then prt(HLeft(IIf(OPT_PrtNotNorm = "True", "", SlipCell(i, 3)), 19, False) & SlipAmt(dAmt).PadLeft(13), SL_TEXT)
                If PrintDivLine_Opt = "True" Then prt(sDash, SL_TEXT)
                nCnt += 1
            Next
            ' A pass with no rows prints no subtotal block, so a slip with no returns shows only
            ' the sale subtotal.
            If nCnt > 0 Then
                prt(sDash, SL_TEXT)
                ' The count is padded to two places, e.g. 3 prints as "( 3건)".
                prt(IIf(nPass = 1, "반품", IIf(bRec, "입고", "판매")) & "합계(" & nCnt.ToString.PadLeft(2) & "건):" & SlipAmt(dSum(nPass)).PadLeft(17), SL_BOLD)
                prt(New String("="c, 32), SL_TEXT)
            End If
        Next

        If OPT_PrtTotalCnt = "True" Then prt("총수량합계: " & SlipAmt(dQtyTot).PadLeft(20), SL_TEXT)
        ' With returns summed as negatives, e.g. 50,000 and -8,000, the total is 42,000.
        If OPT_PrtTotalVeiw = "True" Then prt("합계: " & SlipAmt(dSum(0) - Math.Abs(dSum(1))).PadLeft(10), SL_BIG) : prt(sDash, SL_TEXT)
        ' SlipFoot gets the signed sum of both passes.
        SlipFoot(info, dSum(0) + dSum(1), 32, prt)
    End Sub

    ''' <summary>
    ''' Box 양식: 모든 품목을 입력 순서로 (상품명/규격, 단가) (박스/낱개/총수량, 금액) 두 줄씩.
    ''' 소계, 정상/반품 매출액, 공급가액/부가세/합계.
    ''' </summary>
    Private Sub SlipBox(ByVal info As SlipPrintInfo, ByVal prt As SlipLine)
        Dim sDash As New String("-"c, 32)
        Dim dSale, dReturn, dSupply, dVat, dQtyTot, dAmt As Double
        Dim bDesc As Boolean = (OPT_PrtDesc = "True")
        Dim nLast As Integer = xDataTable.Rows.Count - 1

        SlipHead(info, OPT_PrtTitle, IIf(i_cbWhere.SelectedIndex = 1, "매    입", "판    매"), 32, prt)
        If OPT_PrtSale1 = "True" Then prt(" 상품명/규격               단가 ", SL_TEXT)
        If OPT_PrtSale2 = "True" Then prt(" 박스/낱개/총수량          금액 ", SL_TEXT)
        prt(sDash, SL_TEXT)
        For n As Integer = 0 To nLast
            Dim i As Integer = IIf(bDesc, nLast - n, n)
            dAmt = Val(SlipCell(i, COL_E합계액))
            ' A positive amount counts as sale and anything else as return, so zero-amount rows
            ' add nothing to either.
            If dAmt > 0 Then dSale += dAmt Else dReturn += dAmt
            dSupply += Val(SlipCell(i, COL_E공급가액))
            dVat += Val(SlipCell(i, COL_E부가세))
            dQtyTot += Val(SlipCell(i, 6))
            If OPT_PrtSale1 = "True" Then
                prt(HLeft(IIf(OPT_PrtNotNorm = "True", SlipCell(i, 2), SlipCell(i, 2) & "/" & SlipCell(i, 3)), 19, False) & SlipAmt(Val(SlipCell(i, 7))).PadLeft(13), SL_TEXT)
            End If
            If OPT_PrtSale2 = "True" Then prt(HLeft(SlipCell(i, 4) & "/" & SlipCell(i, 5) & "/" & SlipCell(i, 6), 19, False) & SlipAmt(dAmt).PadLeft(13), SL_TEXT)
        Next
        prt(sDash, SL_TEXT)
        ' The item count is every grid row, sales and returns alike.
        prt("소계(품목수량:" & (nLast + 1).ToString.PadLeft(2) & "건):" & SlipAmt(dSale + dReturn).PadLeft(12), SL_TEXT)
        prt(New String("="c, 32), SL_TEXT)
        prt("정상매출액: " & SlipAmt(dSale).PadLeft(20), SL_TEXT)
        prt("반품매출액: " & SlipAmt(dReturn).PadLeft(20), SL_TEXT)
        prt(sDash, SL_TEXT)
        If OPT_PrtTotalCnt = "True" Then prt("총수량합계: " & SlipAmt(dQtyTot).PadLeft(20), SL_TEXT)
        If OPT_PrtTotalVeiw = "True" Then
            prt("공급가액: " & SlipAmt(dSupply).PadLeft(22), SL_TEXT)
            prt("부 가 세: " & SlipAmt(dVat).PadLeft(22), SL_TEXT)
            prt("합계: " & SlipAmt(dSale + dReturn).PadLeft(10), SL_BIG)
            prt(" ", SL_TEXT)
            prt(sDash, SL_TEXT)
        End If
        SlipFoot(info, dSale + dReturn, 32, prt)
    End Sub

    ''' <summary>Blue Bird 1300 으로 양식을 찍는다 (Blue_print 와 같은 프린터 설정).</summary>
    Private Sub BluePrintSlip(ByVal oBody As Action(Of SlipLine))
        Dim bp As New Bluebird.BIP.Printer.Printer
        ' With the bold option every normal line is sent with 1 and every heading with 9 instead
        ' of 8.
        Dim nBold As Long = IIf(OPT_PrtBold = "True", 1, 0)

        Try
            If Not bp.Open(0) Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If
            bp.SetDensity(4)
            bp.SetLineSpacing(24)
            bp.RegisterFontType(2)

            ' The form only calls this routine line by line; how each kind is printed is decided
            ' here.
            oBody(Sub(sText, nKind)
                      Select Case nKind
                          Case SL_TITLE : bp.PrintText(sText & vbCrLf, 58)
                          Case SL_HEAD : bp.PrintText("   " & sText & vbCrLf, 8 + nBold)
                          Case SL_BIG : bp.PrintText(sText & vbCrLf, 8)
                          Case SL_BOLD : bp.PrintText(sText & vbCrLf, 1)
                          Case SL_SIGN
                              If SlipSigned() Then bp.PrintBitmap("\sign.bmp", 3) Else bp.PrintText(sText & vbCrLf, 8)
                          Case Else : bp.PrintText(sText & vbCrLf, nBold)
                      End Select
                  End Sub)

            ' The loop runs Val(OPT_PrtBlank)+1 times, e.g. "3" feeds 4 empty lines, and an empty
            ' or non-numeric option still feeds one.
            For k As Integer = 0 To Val(OPT_PrtBlank)
                bp.PrintText(vbCrLf, 0)
            Next
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' The Finally block runs after an error too, so the program waits for the printer to
            ' finish and the port is closed.
            bp.WaitUntilPrintEnd()
            bp.Close()
        End Try
    End Sub

    ''' <summary>양식을 미리보기 창에 보이고, 확인(OK)하면 Print_Start 로 전송과 인쇄를 한다.</summary>
    Private Sub PreviewSlip(ByVal oBody As Action(Of SlipLine))
        Try
            Dim frm As New FrmInputPreview
            frm.txtPreview.Text = ""
            ' Only the title and heading kinds differ in preview; they are indented 14 spaces, and
            ' a signature line shows as its text.
            oBody(Sub(sText, nKind) frm.AddLog(IIf(nKind = SL_TITLE OrElse nKind = SL_HEAD, Space(14) & sText, sText)))
            ' Sending and printing happen only when the preview is confirmed; a cancel just closes
            ' it.
            If frm.ShowDialog() = DialogResult.OK Then Print_Start()
            frm.Dispose()
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' The info is loaded first, so the printer is opened only after all three server queries have
    ''' succeeded.
    ''' </summary>
    Private Sub Blue_Print1300_Big()
        Dim info As SlipPrintInfo
        If LoadSlipPrintInfo(info) Then BluePrintSlip(Sub(prt) SlipBig(info, False, prt))
    End Sub

    ''' <summary>
    ''' Same form as the Big slip, with the receipt title and a 입고 subtotal label.
    ''' </summary>
    Private Sub Blue_prt1300_rec()
        Dim info As SlipPrintInfo
        If LoadSlipPrintInfo(info) Then BluePrintSlip(Sub(prt) SlipBig(info, True, prt))
    End Sub

    Private Sub Blue_Print1300_Box()
        Dim info As SlipPrintInfo
        If LoadSlipPrintInfo(info) Then BluePrintSlip(Sub(prt) SlipBox(info, prt))
    End Sub

    Private Sub Print_Preview1300()
        Dim info As SlipPrintInfo
        If LoadSlipPrintInfo(info) Then PreviewSlip(Sub(prt) SlipBasic(info, prt))
    End Sub

    Private Sub Print_Preview1300_Big()
        Dim info As SlipPrintInfo
        If LoadSlipPrintInfo(info) Then PreviewSlip(Sub(prt) SlipBig(info, False, prt))
    End Sub

End Class
