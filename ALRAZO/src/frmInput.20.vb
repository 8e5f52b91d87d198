' Prints a trade slip for the customer in txtCcode by pulling supplier, customer and same-day
' payment figures from the server, then streaming the lines of the item grid to a receipt printer
' object. Each server request is built as a tab-separated header line followed by SQL, and every
' reply is checked for a leading "e" before its tab-separated fields are used. Printer output is
' queued with PrnDef_TextPacketAddString, sent with PrnDef_TextPacketSend and confirmed with
' PrnDef_PrintAndWaitComplete, in that order, several times per slip. Two button handlers reset
' the customer and product entry fields.
Imports ALRAZO.modMain
Imports ALRAZO.modString
Imports ALRAZO.ModDBFuncSVR

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three server lookups in a fixed order and aborts on the first failed one, so nothing is
    ''' printed unless all three succeed; only then does it configure the printer and print the
    ''' header, sales lines, return lines, totals and footer. The i_cbWhere index drives several
    ''' choices: index 1 uses the payable side (buy balance, payment table, office printed as
    ''' recipient), and any other index uses the receivable side.
    ''' </summary>
    Private Sub Prt_AT970()
        Dim dblTotBaln As Double
        Dim dblSBaln_ingo As Double
        Dim dblAmount2 As Double
        Dim dblAmount As Double
        Dim dblDC As Double
        Dim dblPrice As Double
        Dim dblQty As Double
        Dim dblTotPrice1 As Double, dblTotPrice2 As Double, dblTotPrice3 As Double, dblVat As Double
        Dim i As Integer, j As Integer
        Dim bBuffer(2) As Byte
        Dim ss As String = ""
        Dim nReturn As Integer
        Dim strMyname As String
        Dim strArr() As String
        Dim strTemp As String, strName As String
        Dim strTemp1 As String, strTemp2 As String, strTemp3 As String
        Dim strUsername As String, strOffceCompanyName As String, strX As String, _
        strY As String, strOfficetelno As String, strOfficeComSn As String, strOfficeAddr2 As String
        Dim dblAmountTOT As Double, dblOldBaln As Double, dblCurnPoint As Double
        Dim strField As String = ""
        Dim strResult As String
        Dim strSQL As String = ""    '공급자정보
        Try
            '공급자정보================================
            strSQL = ""
            ' Every request starts with login ID, user code and two fixed codes separated by tabs,
            ' ended by a carriage return; the SQL text follows on the same string.
            strSQL = strSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            '상호            office compname
            '대표자          office ceoname
            '사무실주소1     office addr1
            '사무실주소2     office addr2
            '사무실전화1     office telno1
            '사업자등록번호  office compsn

            If SelectGongOfficeCode_Opt = 0 Then
                ' Default path: the office is found through the logged-in user's ocode, so the
                ' slip shows whatever office that user belongs to.
                strSQL = strSQL & " SELECT u.name, o.compname, " & _
                " o.ceoname, " & _
                " o.addr1, " & _
                " o.addr2, " & _
                " o.telno1, o.compsn "

                strSQL = strSQL & " FROM local_user AS u "

                strSQL = strSQL & " LEFT JOIN office AS o ON u.ocode = o.code "


                strSQL = strSQL & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                ' The constant 1 in the first column keeps compname at index 1 through compsn at
                ' index 6, matching the other branch so the same strArr indexes below work for
                ' both queries.
                strSQL = strSQL & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "

                strSQL = strSQL & " FROM office"

                strSQL = strSQL & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If


            strResult = SendDataToServer(strSQL)
            ' A reply whose first character is "e" is treated as a failure; otherwise that first
            ' character is dropped and the rest is split on tabs. An empty reply would make
            ' Substring throw and end the method in the Catch.
            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                strArr = strResult.Split(CChar(Chr(9)))

                ' The person in charge comes from the global g_sUsername, not from column 0 of the
                ' reply, so column 0 is never read.
                strUsername = g_sUsername ' 담당자
                strOffceCompanyName = strArr(1) '공급자상호
                strMyname = strArr(2) 'ceo
                strTemp1 = strArr(3) '주소1
                strOfficeAddr2 = strArr(4) '주소2
                strOfficetelno = strArr(5) '전화번호
                strOfficeComSn = strArr(6) '사업자등록번호
            Else
                MyMsgBox("통신 상태가 좋지 못합니다." & "", "")
                Exit Sub
            End If

            '거래처정보================================
            strSQL = ""
            strSQL = strSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            ' Columns come back as 0 compname through 4 telno1, 5 curn_baln_buy, 6 curn_baln_sale,
            ' and part at index 7, which the balance choice below relies on. Customers with part 9
            ' are excluded, so such a code yields no row.
            strSQL = strSQL & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            strSQL = strSQL & " , part "
            strSQL = strSQL & " FROM customer "
            strSQL = strSQL & " WHERE code= '" & Replace(Me.txtCcode.Text, "'", "''") & "'"
            strSQL = strSQL & " AND part <> 9 "
            strResult = SendDataToServer(strSQL)
            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                strArr = strResult.Split(CChar(Chr(9)))

                strX = strArr(0)    '거래처상호
                strTemp = strArr(1) '거래처 ceo(사무실은 주민번호)"
                strTemp2 = strArr(2) 'gae_addr(주소)
                strTemp3 = strArr(3)
                strY = strArr(4) 'gae_telno(전화번호)
                ' With the offset option on and part 2, the balance is sale minus buy, e.g. sale
                ' 50,000 and buy 20,000 give 30,000; otherwise index 1 takes the buy balance and
                ' all other indexes the sale balance. CInt on an empty part field throws into the
                ' Catch.
                If OPT_PrtOffsetMisuVeiw = "True" And CInt(strArr(7)) = 2 Then
                    dblOldBaln = Val(strArr(6)) - Val(strArr(5))
                ElseIf Me.i_cbWhere.SelectedIndex = 1 Then
                    dblOldBaln = Val(strArr(5)) '미불액
                Else
                    dblOldBaln = Val(strArr(6)) '미수액
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다." & "", "")
                Exit Sub
            End If


            '당일입금액 및 할인액================================
            strSQL = ""
            strSQL = strSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            ' Payable mode sums the payment table and receivable mode sums the receive table;
            ' ifnull makes both sums 0 when there are no rows, so the reply always has two
            ' numbers.
            If Me.i_cbWhere.SelectedIndex = 1 Then
                strSQL = strSQL & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                strSQL = strSQL & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            strSQL = strSQL & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            strSQL = strSQL & " AND ocode = " & g_nOcode
            ' Only records dated today by the local clock count, so a slip reprinted on a later
            ' day shows that day's payments.
            strSQL = strSQL & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            strResult = SendDataToServer(strSQL)
            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                strArr = strResult.Split(CChar(Chr(9)))

                ' dblSBaln_ingo holds amount plus discount, e.g. 10,000 paid with 500 discount
                ' gives 10,500 and dblDC 500; the footer subtracts dblDC again to print the plain
                ' 10,000.
                dblSBaln_ingo = Val(strArr(0)) + Val(strArr(1))
                dblDC = Val(strArr(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다." & "", "")
                Exit Sub
            End If


            ' Three styles are used: menu_text for normal lines, menu_text2 with double height and
            ' width for the title, and menu_text3 emphasized and double width for section
            ' headings. Each switch to a larger style is followed by a switch back to menu_text so
            ' later lines print normally.
            Dim menu_text, menu_text2, menu_text3 As PrinterDLL_Net.Printer.TextOptions

            menu_text = Nothing
            menu_text.bFont_A_B = PrinterDLL_Net.Printer.PRNT_FONT.A_SPACE_13x24
            menu_text.bEmphasized = 0
            menu_text.bDouble_Height = 0
            menu_text.bDouble_Width = 0
            menu_text.bUnderline = 0
            menu_text.nJustification = PrinterDLL_Net.Printer.PRNT_JUSTIFICATION.LEFT
            menu_text.nLineFeed_mm = PrinterDLL_Net.Printer.PRNT_LINE_FEED.NO_MORE

            menu_text2 = Nothing
            menu_text2.bFont_A_B = PrinterDLL_Net.Printer.PRNT_FONT.A_SPACE_13x24
            menu_text2.bEmphasized = 0
            menu_text2.bDouble_Height = PrinterDLL_Net.Printer.PRNT_DOUBLE_HEIGHT.DOUBLE_HEIGHT_ON
            menu_text2.bDouble_Width = PrinterDLL_Net.Printer.PRNT_DOUBLE_WIDTH.DOUBLE_WIDTH_ON
            menu_text2.bUnderline = 0
            menu_text2.nJustification = PrinterDLL_Net.Printer.PRNT_JUSTIFICATION.LEFT
            menu_text2.nLineFeed_mm = PrinterDLL_Net.Printer.PRNT_LINE_FEED.NO_MORE


            menu_text3 = Nothing
            menu_text3.bFont_A_B = PrinterDLL_Net.Printer.PRNT_FONT.A_SPACE_13x24
            menu_text3.bEmphasized = PrinterDLL_Net.Printer.PRNT_EMPHASIZE.EMPHASIZE_ON
            menu_text3.bDouble_Height = PrinterDLL_Net.Printer.PRNT_DOUBLE_HEIGHT.DOUBLE_HEIGHT_OFF
            menu_text3.bDouble_Width = PrinterDLL_Net.Printer.PRNT_DOUBLE_WIDTH.DOUBLE_WIDTH_ON
            menu_text3.bUnderline = 0
            menu_text3.nJustification = PrinterDLL_Net.Printer.PRNT_JUSTIFICATION.LEFT
            menu_text3.nLineFeed_mm = PrinterDLL_Net.Printer.PRNT_LINE_FEED.NO_MORE


            ' The printer is set up with the global speed and strobe values before any text is
            ' queued.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            If OPT_PrtTitleVeiw = "True" Then
                print.PrnDef_TextPacketSetOptions(menu_text2)

                ' Order mode always prints the fixed order-sheet title; otherwise list printing
                ' uses its own fixed title and normal printing uses the configurable OPT_PrtTitle.
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    print.PrnDef_TextPacketAddString("   주 문 서" & vbNewLine)
                Else
                    print.PrnDef_TextPacketAddString(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & vbNewLine) ' 인쇄 제목
                End If

                print.PrnDef_TextPacketSetOptions(menu_text)
            End If
            ' The send-failure warning appears only on normal sales slips, not on orders or list
            ' printouts, and only when m_bSendSuccess is False.
            If (g_eBSG <> enmBuySellGubun.BSG_주문) And g_bListPrinting = False Then
                If m_bSendSuccess = False Then
                    print.PrnDef_TextPacketSetOptions(menu_text3)
                    print.PrnDef_TextPacketAddString("전송누락발생!!!" & vbNewLine)
                    print.PrnDef_TextPacketSetOptions(menu_text)
                End If
            End If
            print.PrnDef_TextPacketAddString(" " & vbNewLine)
            If OPT_PrtDateVeiw = "True" Then
                print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbNewLine) ' 인쇄 날자
            End If
            If OPT_PrtGongVeiw = "True" Then
                print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                ' The office's role flips with i_cbWhere: in payable mode (index 1) the office is
                ' printed as the receiving party, otherwise as the supplier; the customer block
                ' below takes the opposite role.
                If Me.i_cbWhere.SelectedIndex = 1 Then '●공급받는자구분 ● 1:미불액
                    print.PrnDef_TextPacketSetOptions(menu_text3)
                    print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbNewLine)
                    print.PrnDef_TextPacketSetOptions(menu_text)
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString("공급받는자: " & strOffceCompanyName & vbNewLine)
                Else '●공급받는자구분 ● 1:미수액
                    print.PrnDef_TextPacketSetOptions(menu_text3)
                    print.PrnDef_TextPacketAddString("    공 급 자" & vbNewLine)
                    print.PrnDef_TextPacketSetOptions(menu_text)
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString("공  급  자: " & strOffceCompanyName & vbNewLine)
                End If
                print.PrnDef_TextPacketAddString("사업자  NO: " & strOfficeComSn & vbNewLine)
                print.PrnDef_TextPacketAddString("대  표  자: " & strMyname & vbNewLine)
                print.PrnDef_TextPacketAddString("담  당  자: " & strUsername & vbNewLine)
                print.PrnDef_TextPacketAddString("담당자  HP: " & g_sUserhp & vbNewLine)
                print.PrnDef_TextPacketAddString("주      소: " & strTemp1 & strOfficeAddr2 & vbNewLine)
                print.PrnDef_TextPacketAddString("전화  번호: " & strOfficetelno & vbNewLine)
            End If
            '● 인쇄거래처 정보 옵션
            If OPT_PrtBatVeiw = "True" Then
                print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                ' Mirror of the office block: in payable mode the customer is labelled as
                ' supplier, otherwise as recipient, so the two blocks never carry the same label.
                If Me.i_cbWhere.SelectedIndex = 1 Then '●공급받는자구분 ● 1:미불액
                    print.PrnDef_TextPacketSetOptions(menu_text3)
                    print.PrnDef_TextPacketAddString("    공 급 자" & vbNewLine)
                    print.PrnDef_TextPacketSetOptions(menu_text)
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString("공  급  자: " & strX & vbNewLine)
                Else '●공급받는자구분 ● 1:미수액
                    print.PrnDef_TextPacketSetOptions(menu_text3)
                    print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbNewLine)
                    print.PrnDef_TextPacketSetOptions(menu_text)
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString("공급받는자: " & strX & vbNewLine)
                End If
                print.PrnDef_TextPacketAddString("대  표  자: " & strTemp & vbNewLine)
                print.PrnDef_TextPacketAddString("주      소: " & strTemp2 & strTemp3 & vbNewLine)
                print.PrnDef_TextPacketAddString("전화  번호: " & strY & vbNewLine)
            End If

            '●인쇄제목상단===================================
            print.PrnDef_TextPacketAddString(" " & vbNewLine)
            print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            print.PrnDef_TextPacketSetOptions(menu_text3)
            print.PrnDef_TextPacketAddString("    판   매" & vbNewLine)
            print.PrnDef_TextPacketSetOptions(menu_text)
            print.PrnDef_TextPacketAddString("================================" & vbNewLine)

            ' Up to three column-header lines, each switched by its own option; every item below
            ' prints the matching lines under the same options, so the headers and item lines stay
            ' aligned.
            If OPT_PrtSale1 = "True" Then
                print.PrnDef_TextPacketAddString("상품명             낱개     단가" & vbNewLine)
            End If

            If OPT_PrtSale2 = "True" Then
                print.PrnDef_TextPacketAddString("규격               박스     할인" & vbNewLine)
            End If

            If OPT_PrtSale3 = "True" Then
                print.PrnDef_TextPacketAddString("바코드           총수량   합계액" & vbNewLine)
            End If

            print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)

            ' The header is flushed to the printer before the item loops start; the return code
            ' only shows a message and printing continues.
            print.PrnDef_TextPacketSend()

            nReturn = print.PrnDef_PrintAndWaitComplete(50)
            If nReturn = 1 Then
                MyMsgBox("No Paper", "")
            ElseIf nReturn = 2 Then
                MyMsgBox("Ack Timerout", "")
            ElseIf nReturn = 3 Then
                MyMsgBox("Response TimeOut", "")
            End If

            dblAmount2 = 0
            dblTotBaln = 0
            dblTotPrice1 = 0
            dblTotPrice2 = 0
            j = 0
            dblTotPrice3 = 0


            ' First pass prints sale rows only, those whose quantity in grid column 6 is zero or
            ' more. The loop bound comes from xDataTable while the values are read from DGTrade,
            ' so both must hold the same rows.
            For I = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade.Item(I, 6)) >= 0 Then
                    dblQty = CDbl(Val(DGTrade.Item(I, 6)))      '수량
                    dblPrice = CDbl(Val(DGTrade.Item(I, 5)))    '가격
                    dblAmount = CDbl(Val(DGTrade.Item(I, 4)))
                    ' dblVat and dblAmountTOT take the trimmed cell text through implicit
                    ' conversion, so a non-numeric cell raises an exception that ends the printout
                    ' in the Catch.
                    dblVat = Trim(DGTrade.Item(I, 7).ToString)
                    dblAmountTOT = Trim(DGTrade.Item(I, COL_E할일액_수발주구분.ToString))
                    dblAmount2 = CDbl(Val(DGTrade.Item(I, COL_E합계액.ToString)))
                    dblTotPrice1 = dblTotPrice1 + dblAmount2
                    ' Total quantity accumulates signed quantities across both passes, so returned
                    ' items lower the printed total quantity.
                    dblTotPrice3 = dblTotPrice3 + CDbl(Val(dblQty))
                    strTemp1 = HLeft(DGTrade.Item(I, 2), COL_E부가세, False)  '규격
                    ' With OPT_PrtNotNorm on, the unit text is replaced by HLeft of an empty
                    ' string, keeping the second item line's layout but hiding the unit.
                    If OPT_PrtNotNorm = "True" Then
                        strTemp2 = HLeft("", COL_E부가세, False)
                    Else
                        strTemp2 = HLeft(DGTrade.Item(I, 3), COL_E부가세, False)  '단위
                    End If
                    strName = HLeft(DGTrade.Item(I, COL_E바코드), COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        ' Each item line is a text part followed by a number padded to at least 3
                        ' characters and an amount formatted with thousands separators, padded to
                        ' 10.
                        print.PrnDef_TextPacketAddString(strTemp1 & Format(dblPrice, "").PadLeft(3) & Format(dblVat, "#,##0.###").PadLeft(10) & vbNewLine)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        print.PrnDef_TextPacketAddString(strTemp2 & Format(dblAmount, "").PadLeft(3) & Format(dblAmountTOT, "#,##0.###").PadLeft(10) & vbNewLine)
                    End If

                    If OPT_PrtSale3 = "True" Then
                        print.PrnDef_TextPacketAddString(strName & Format(dblQty, "").PadLeft(3) & Format(dblAmount2, "#,##0.###").PadLeft(10) & vbNewLine)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
                    End If

                    j = j + 1
                End If
                ' A flush happens whenever the row index is a multiple of 10 (rows 0, 10, 20,
                ' ...), whether or not that row was printed in this pass, so the queued text never
                ' holds more than about ten rows.
                If (I Mod 10) = 0 Then

                    print.PrnDef_TextPacketSend()

                    nReturn = print.PrnDef_PrintAndWaitComplete(50)
                    If nReturn = 1 Then
                        MyMsgBox("No Paper", "")
                    ElseIf nReturn = 2 Then
                        MyMsgBox("Ack Timerout", "")
                    ElseIf nReturn = 3 Then
                        MyMsgBox("Response TimeOut", "")
                    End If
                End If
            Next
            ' The sales subtotal block appears only when at least one sale row was printed; j is
            ' the count of those rows.
            If j > 0 Then
                print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
                print.PrnDef_TextPacketAddString("판매합계(" & j.ToString.PadLeft(2) & "건):" & Format(dblTotPrice1, "#,##0.###").PadLeft(17) & vbNewLine)
                print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            End If


            j = 0
            ' Second pass over the same rows prints only returns, those with negative quantity,
            ' with the same line layout and the same flush every tenth row.
            For I = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade.Item(I, 6)) < 0 Then
                    dblQty = CDbl(Val(DGTrade.Item(I, 6)))      '수량
                    dblPrice = CDbl(Val(DGTrade.Item(I, 5)))    '가격
                    dblAmount = CDbl(Val(DGTrade.Item(I, 4)))
                    dblVat = Trim(DGTrade.Item(I, 7).ToString)
                    dblAmountTOT = Trim(DGTrade.Item(I, COL_E할일액_수발주구분.ToString))
                    dblAmount2 = CDbl(Val(DGTrade.Item(I, COL_E합계액.ToString)))
                    dblTotPrice2 = dblTotPrice2 + dblAmount2
                    dblTotPrice3 = dblTotPrice3 + CDbl(Val(dblQty))
                    strTemp1 = HLeft(DGTrade.Item(I, 2), COL_E부가세, False)  '규격
                    If OPT_PrtNotNorm = "True" Then
                        strTemp2 = HLeft("", COL_E부가세, False)
                    Else
                        strTemp2 = HLeft(DGTrade.Item(I, 3), COL_E부가세, False)  '단위
                    End If
                    strName = HLeft(DGTrade.Item(I, COL_E바코드), COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        print.PrnDef_TextPacketAddString(strTemp1 & Format(dblPrice, "").PadLeft(3) & Format(dblVat, "#,##0.###").PadLeft(10) & vbNewLine)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        print.PrnDef_TextPacketAddString(strTemp2 & Format(dblAmount, "").PadLeft(3) & Format(dblAmountTOT, "#,##0.###").PadLeft(10) & vbNewLine)
                    End If

                    If OPT_PrtSale3 = "True" Then
                        print.PrnDef_TextPacketAddString(strName & Format(dblQty, "").PadLeft(3) & Format(dblAmount2, "#,##0.###").PadLeft(10) & vbNewLine)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
                    End If

                    j = j + 1
                End If
                If (I Mod 10) = 0 Then

                    print.PrnDef_TextPacketSend()

                    nReturn = print.PrnDef_PrintAndWaitComplete(50)
                    If nReturn = 1 Then
                        MyMsgBox("No Paper", "")
                    ElseIf nReturn = 2 Then
                        MyMsgBox("Ack Timerout", "")
                    ElseIf nReturn = 3 Then
                        MyMsgBox("Response TimeOut", "")
                    End If
                End If
            Next
            ' dblTotBaln is the net of sales and returns; with return amounts stored as negatives,
            ' e.g. 50,000 plus -8,000, it is 42,000. The prior-balance figure below depends on it.
            dblTotBaln = dblTotPrice1 + dblTotPrice2

            If j > 0 Then
                print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
                print.PrnDef_TextPacketAddString("반품합계(" & j.ToString.PadLeft(2) & "건):" & Format(dblTotPrice2, "#,##0.###").PadLeft(17) & vbNewLine)
                print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            End If

            If OPT_PrtTotalCnt = "True" Then
                print.PrnDef_TextPacketAddString("총수량합계: " & Format(dblTotPrice3, "#,##0.###").PadLeft(20) & vbNewLine)
            End If


            If OPT_PrtTotalVeiw = "True" Then
                print.PrnDef_TextPacketSetOptions(menu_text3)
                ' Math.Abs makes the grand total subtract returns whatever their sign, e.g. 50,000
                ' and -8,000 print 42,000.
                print.PrnDef_TextPacketAddString("합계: " & Format(dblTotPrice1 - Math.Abs(dblTotPrice2), "#,##0.###").PadLeft(10) & vbNewLine)
                print.PrnDef_TextPacketSetOptions(menu_text)
                print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
            End If

            ' The point, payment, balance, memo and signature footer is printed only for normal
            ' slips; list printouts get at most the memo block in the Else branch.
            If Not g_bListPrinting Then
                If OPT_PrtPointVeiw = "True" Then
                    ' Points are fetched with a separate scalar query at print time, so they
                    ' reflect the customer record as it stands on the server now.
                    dblCurnPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    print.PrnDef_TextPacketAddString("누적포인트: " & Format(dblCurnPoint, "#,##0.###").PadLeft(20) & vbNewLine)
                End If
                If OPT_PrtToipVeiw = "True" Then
                    If Me.i_cbWhere.SelectedIndex = 1 Then
                        ' Prints the paid amount without discount, dblSBaln_ingo minus dblDC; the
                        ' discount line follows only when it is non-zero.
                        print.PrnDef_TextPacketAddString("당일출금액: " & Format(dblSBaln_ingo - dblDC, "#,##0.###").PadLeft(20) & vbNewLine)
                    Else
                        print.PrnDef_TextPacketAddString("당일입금액: " & Format(dblSBaln_ingo - dblDC, "#,##0.###").PadLeft(20) & vbNewLine)
                    End If

                    If dblDC <> 0 Then
                        print.PrnDef_TextPacketAddString("당일할인액: " & Format(dblDC, "#,##0.###").PadLeft(20) & vbNewLine)
                    End If
                End If
                If OPT_PrtOldMisuVeiw = "True" Then
                    ' The prior-balance line is skipped for index 0; index 1 uses the payable
                    ' label and every other index the receivable label.
                    If Me.i_cbWhere.SelectedIndex <> 0 Then
                        If Me.i_cbWhere.SelectedIndex = 1 Then
                            ' The stored balance is taken as already including this slip, so it
                            ' backs out the net total and adds back today's payment plus discount,
                            ' e.g. 100,000 - 42,000 + 10,500 = 68,500.
                            print.PrnDef_TextPacketAddString("전  미불액: " & Format(dblOldBaln - dblTotBaln + dblSBaln_ingo, "#,##0.###").PadLeft(20) & vbNewLine)
                        Else
                            print.PrnDef_TextPacketAddString("전  미수액: " & Format(dblOldBaln - dblTotBaln + dblSBaln_ingo, "#,##0.###").PadLeft(20) & vbNewLine)
                        End If
                    End If
                End If

                If OPT_PrtNowMisuVeiw = "True" Then
                    If Me.i_cbWhere.SelectedIndex = 1 Then
                        ' The current balance is printed as fetched, with no adjustment.
                        print.PrnDef_TextPacketAddString("현  미불액: " & Format(dblOldBaln, "#,##0.###").PadLeft(20) & vbNewLine)
                    Else
                        print.PrnDef_TextPacketAddString("현  미수액: " & Format(dblOldBaln, "#,##0.###").PadLeft(20) & vbNewLine)
                    End If
                End If
                ' An empty OPT_PrtBottMemo suppresses the memo block entirely.
                If OPT_PrtBottMemo <> "" Then
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString(OPT_PrtBottMemo & vbNewLine)
                End If
                If OPT_PrtSainVeiw = "True" Then
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString(vbNewLine)

                    print.PrnDef_TextPacketSetOptions(menu_text3)
                    print.PrnDef_TextPacketAddString("서명" & vbNewLine)

                    print.PrnDef_TextPacketSetOptions(menu_text)
                    print.PrnDef_TextPacketAddString(vbNewLine)
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                End If
            Else
                ' In list mode the memo is printed whenever OPT_PrintMemo is on, even if the memo
                ' text is empty.
                If OPT_PrintMemo = "True" Then
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                    print.PrnDef_TextPacketAddString(OPT_PrtBottMemo & vbNewLine)
                    print.PrnDef_TextPacketAddString("================================" & vbNewLine)
                End If
            End If
            ' The loop runs from 0 to Val(OPT_PrtBlank) inclusive, so "3" feeds 4 blank lines and
            ' non-numeric text, read as 0, still feeds one.
            For j = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString(vbNewLine)
            Next

            print.PrnDef_TextPacketSend()

            ' Final flush: codes 1 and 2 show a message and leave the method, code 3 shows a
            ' message and falls through, and any other value ends silently.
            nReturn = print.PrnDef_PrintAndWaitComplete(50)
            If nReturn = 1 Then
                MyMsgBox("No Paper", "")
                Exit Sub
            ElseIf nReturn = 2 Then
                MyMsgBox("Ack Timerout", "")
                Exit Sub
            ElseIf nReturn = 3 Then
                MyMsgBox("Response TimeOut", "")
            End If
        Catch ex As System.Exception
            ' Any exception, including bad conversions and missing reply fields, stops printing
            ' and shows only its message; text already sent to the printer stays printed.
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selected customer together with all entered rows, since rows belong to that
    ''' customer.
    ''' </summary>
    Private Sub BtnTxtClear4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear4.Click
        ' Confirmation is asked only when rows exist; a No answer leaves everything unchanged.
        If xDataTable.Rows.Count > 0 Then
            If Not MyYesNoMsgBox(("거래처 변경시 입력된 내역이 모두 사라집니다." & vbNewLine & vbNewLine & "정말, 변경하시겠습니까?"), "주의") Then
                Exit Sub
            End If

        End If
        ' Clearing the table also empties the item loops of Prt_AT970, and focus returns to the
        ' customer name for a new search.
        xDataTable.Clear()
        TxtTotal.Text = ""
        TxtTotQty.Text = ""
        txtCName.Text = ""
        txtCcode.Text = ""
        txtCName.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the product search fields and refocuses the name box; entered rows and the
    ''' customer stay as they are.
    ''' </summary>
    Private Sub BtnTxtClear5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear5.Click
        txtPName.Text = ""
        txtPCode.Text = ""
        txtPName.Focus()
    End Sub

End Class
