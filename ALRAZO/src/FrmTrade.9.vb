Imports System.Net.Sockets
Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds and prints a large-type trade slip for the customer in txtCCode. It first makes three
    ''' server round trips: our office details, the customer's details and stored balance, and
    ''' today's payment or receive totals. Any reply starting with "e" shows a message box and stops
    ''' before the printer is opened. It then opens PrinterControl and prints the sections chosen by
    ''' the OPT_ flags. It walks the grid twice, once for sales and once for returns. Finally it
    ''' waits for the job and closes the printer.
    ''' </summary>
    Private Sub Prt_STM7700_Big()

        ' ret is 2 when OPT_PrtBold is "True", otherwise 0. Every PrinterSetBold call passes 2000
        ' + ret, so that one option switches all bold sections together.
        Dim Str_Title As String = "", ret As Long, Strstr As String
        Dim nPrtRet As Integer
        Dim bPrtOpened As Boolean = False

        Dim count As Integer
        Dim j As Integer

        Dim ccodeNm As String, Ctelno1 As String, CceoNm As String, Caddr1 As String, Caddr2 As String
        Dim OurCompnm As String, Ourceonm As String, Ourceono As String, Ouraddr1 As String, Ouraddr2 As String
        Dim Ourtelno1 As String, OurbizNo As String, sWorkNm As String
        ' OldTotalMisuAmt holds the customer's stored balance. CurnBaln is reused below as the
        ' running total of return rows, which are negative, and is not a balance.
        Dim OldTotalMisuAmt As Double, CurnBaln As Double, CurnBaln1 As Double, CurnPoint As Double

        ' CurnVal is today's amount plus discount from payment or receive, and CurnVal1 is the
        ' discount alone. TotAmt sums sale rows and nTotAmt holds one row's amount.
        Dim DivLineCnt As Integer, CurnVal As Double, CurnVal1 As Double, nTotAmt As Double, TotCnt As Integer, TotAmt As Double
        Dim Price As Double, Qty As Double, Dry As Double, nDamoantCnt As Double, FSaleAmt As Double
        Dim s_Szl As Double, s_PrdNam As String, s_SzlNam As String, s_BcdNo As String

        Dim strNumber As String = "", strData As String = ""
        Dim ArraySend() As Byte = New Byte(2) {}

        Try

            ' Every request has the same layout: login id, a tab, user code, a tab, "002", a tab,
            ' a one-character code, a carriage return, and then the SQL text. The office and
            ' customer queries use "7" and the sum query uses "2".
            strNumber = ""
            Dim sendParam As String = ""
            sendParam = strNumber
            sendParam &= g_sLogginID & vbTab
            sendParam = sendParam & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' When SelectGongOfficeCode_Opt is 0, the office comes from the logged-in user's ocode
            ' through the join. Otherwise the option value itself is used as the office code. Both
            ' forms return seven columns, so arrData(1) to arrData(6) mean the same fields either
            ' way.
            If SelectGongOfficeCode_Opt = 0 Then
                sendParam &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sendParam &= " FROM local_user AS u "
                sendParam &= " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes in the user code are doubled so the value stays inside the quoted
                ' SQL literal.
                sendParam &= " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                sendParam &= " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sendParam &= " FROM office"
                sendParam &= " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' A reply whose first character is "e" is treated as a failure. Any other reply has
            ' its first character dropped and is split on tabs into columns.
            strData = SendDataToServer(sendParam)

            Dim arrData() As String
            If strData.Substring(0, 1) <> "e" Then
                strData = strData.Substring(1)
                arrData = strData.Split(vbTab)
                ' The handler name always comes from g_sUsername. Column 0, the user name or the
                ' literal 1, is never read.
                sWorkNm = g_sUsername               '담당자
                OurCompnm = arrData(1)              '회사명
                Ourceonm = arrData(2)               '대표자
                Ouraddr1 = arrData(3)               '주소1
                Ouraddr2 = arrData(4)               '주소2
                Ourtelno1 = arrData(5)              '전화번호
                OurbizNo = arrData(6)               '사업자번호
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            strNumber = ""
            sendParam = ""
            sendParam = strNumber
            sendParam &= g_sLogginID & vbTab
            sendParam = sendParam & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' Rows with part = 9 are excluded, so such customers get the error branch and no slip.
            ' Column 5 is curn_baln_buy and column 6 is curn_baln_sale.
            sendParam &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sendParam &= " FROM customer "
            sendParam &= " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            sendParam &= " AND part <> 9 "

            strData = SendDataToServer(sendParam)

            If strData.Substring(0, 1) <> "e" Then
                strData = strData.Substring(1)
                arrData = strData.Split(vbTab)
                ccodeNm = arrData(0)                                '공급자
                CceoNm = arrData(1)
                Caddr1 = arrData(2)
                Caddr2 = arrData(3)
                Ctelno1 = arrData(4)

                ' With the offset option the balance is sale minus buy. For example,
                ' curn_baln_sale 500,000 and curn_baln_buy 200,000 give OldTotalMisuAmt = 300,000.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    OldTotalMisuAmt = Val(arrData(6)) - Val(arrData(5))
                Else
                    ' Without the offset option, CmbGubun index 0 takes the buy balance and any
                    ' other index takes the sale balance. This is the same index that picks the
                    ' payment or receive table and the supplier or receiver labels below.
                    If CmbGubun.SelectedIndex = 0 Then
                        OldTotalMisuAmt = Val(arrData(5))
                    Else
                        OldTotalMisuAmt = Val(arrData(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            strNumber = ""
            sendParam = ""
            sendParam = strNumber
            sendParam &= g_sLogginID & vbTab
            sendParam = sendParam & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            ' Index 0 sums the payment table and any other index sums the receive table. Both
            ' return the total amount and the total discount.
            If CmbGubun.SelectedIndex = 0 Then
                sendParam &= " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                sendParam &= " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If

            sendParam &= " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            sendParam &= " AND ocode = " & g_nOcode
            ' Only today's rows for this customer and g_nOcode are summed, using the machine's
            ' current date in yyyy-MM-dd form.
            sendParam &= " AND dealdate = '" & Format(Now(), "yyyy-MM-dd") & "' "

            strData = SendDataToServer(sendParam)

            If strData.Substring(0, 1) <> "e" Then
                strData = strData.Substring(1)
                arrData = strData.Split(vbTab)
                ' For example, amount 90,000 and dc 10,000 give CurnVal = 100,000 and CurnVal1 =
                ' 10,000. The slip later prints 90,000 as today's cash and 10,000 as today's
                ' discount.
                CurnVal = Val(arrData(0)) + Val(arrData(1))
                CurnVal1 = Val(arrData(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            If OPT_PrtBold = "True" Then
                ret = 2
            Else
                ret = 0
            End If

            ' The flag is set right after opening, so the Catch block closes the printer only if
            ' the failure happens after this point.
            PrinterControl.PrinterOpen()
            bPrtOpened = True

            '바코드 설정
            PrinterControl.PrinterSetBarCodeHeight(50)      '높이
            PrinterControl.PrinterSetBarCodeWidth(2211)     '바코드가로
            PrinterControl.PrinterSetBarcodeText(2222)      '바코드 숫자

            ' The language code set here is switched back to 2012 after the job completes and
            ' before the printer is closed.
            PrinterControl.PrinterSetFontLang(2013)         '언어설정
            PrinterControl.PrinterSetSpacingLine(50)        '줄간격
            ' After the title, font and size are set back to the base values, so later sections
            ' start from the same state whether or not the title was printed.
            If OPT_PrtTitleVeiw = "True" Then
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)     '폰트
                PrinterControl.PrinterSetFontSize(2004, 2005)                       '높이,폭
                PrinterControl.PrinterSetAlign(2101)                            '정렬
                PrinterControl.PrinterPrint(OPT_PrtTitle & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)     '폰트
                PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
                PrinterControl.PrinterSetAlign(2100)                            '정렬
            End If

            PrinterControl.PrinterLineFeed(1)

            '발행일시
            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)               '높이,폭
                PrinterControl.PrinterSetAlign(2100)                        '정렬
                PrinterControl.PrinterSetBold(2000 + ret)
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbCrLf)
            End If
            '공급자정보*****************************************************************************************
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                PrinterControl.PrinterSetAlign(2100)                                    '정렬
                PrinterControl.PrinterSetBold(2000 + ret)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)                           '높이,폭
                PrinterControl.PrinterSetAlign(2101)                                    '정렬

                ' Index 0 labels our office as the receiving party and the customer as the
                ' supplier. Other indexes label our office as the supplier and the customer as the
                ' receiver. Each block prints a big-size heading, then returns to base size for
                ' the detail lines.
                If CmbGubun.SelectedIndex = 0 Then                                        '공급받는자
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                    PrinterControl.PrinterSetAlign(2100)                                    '정렬
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & OurCompnm & vbCrLf)
                Else                                                                        '공급자
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                    PrinterControl.PrinterSetAlign(2100)                                    '정렬
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & OurCompnm & vbCrLf)
                End If

                PrinterControl.PrinterPrint("사업자  NO: " & OurbizNo & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & Ourceonm & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & sWorkNm & vbCrLf)
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & Ouraddr1 & Ouraddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & Ourtelno1 & vbCrLf)
            End If

            '받는자공급자**************************************************************************************
            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                PrinterControl.PrinterSetAlign(2100)                                    '정렬
                PrinterControl.PrinterSetBold(2000 + ret)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                ' 큰글씨 2000번대
                PrinterControl.PrinterSetFontSize(2004, 2000)                           '높이,폭
                PrinterControl.PrinterSetAlign(2101)                                    '정렬

                ' This block uses the opposite label from the office block above, so both parties
                ' always carry different roles on one slip.
                If CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                    PrinterControl.PrinterSetAlign(2100)                                    '정렬
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & ccodeNm & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                    PrinterControl.PrinterSetAlign(2100)                                    '정렬
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & ccodeNm & vbCrLf)
                End If

                PrinterControl.PrinterPrint("대  표  자: " & CceoNm & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & Caddr1 & Caddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & Ctelno1 & vbCrLf)
            End If

            PrinterControl.PrinterLineFeed(1)

            '판매구분
            PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
            PrinterControl.PrinterSetAlign(2100)                            '정렬
            PrinterControl.PrinterSetBold(2000 + ret)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)                   '높이,폭
            PrinterControl.PrinterSetAlign(2101)                            '정렬
            PrinterControl.PrinterPrint("판     매" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
            PrinterControl.PrinterSetAlign(2100)                            '정렬
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' The three header lines match the three optional lines printed per item, so
            ' OPT_PrtSale1, OPT_PrtSale2 and OPT_PrtSale3 each control a header line and its item
            ' line together.
            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명           수량       단가" & vbCrLf)
            End If
            If OPT_PrtSale2 = "True" Then
                PrinterControl.PrinterPrint("바코드                      할인" & vbCrLf)
            End If
            If OPT_PrtSale3 = "True" Then
                PrinterControl.PrinterPrint("규격                        금액" & vbCrLf)
            End If
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            ' The totals are cleared before the first grid pass. nDamoantCnt is not cleared
            ' between passes, so it ends as the net quantity of sales and returns.
            nTotAmt = 0
            CurnBaln1 = 0
            TotAmt = 0
            CurnBaln = 0
            DivLineCnt = 0
            nDamoantCnt = 0

            ' Rows 0 to m_RowCount - 2 are visited, so row index m_RowCount - 1 is never printed.
            For count = 0 To m_RowCount - 2
                ' Only checked rows (column 0 is "√") are used. This pass takes quantities of zero
                ' or more, and the second pass takes negative quantities, so each checked row is
                ' printed exactly once.
                If DGTradeSearch.Item(count, 0) = "√" AndAlso Val(DGTradeSearch.Item(count, 7)) >= 0 Then
                    ' A quantity, column 6 value or price of "0" is replaced by "1". A checked
                    ' zero-quantity row therefore prints and totals as quantity 1.
                    Qty = IIf(Trim(DGTradeSearch.Item(count, 7).ToString) = "0", "1", DGTradeSearch.Item(count, 7).ToString)      'Qty
                    Dry = IIf(Trim(DGTradeSearch.Item(count, 6).ToString) = "0", "1", DGTradeSearch.Item(count, 6).ToString)
                    Price = IIf(Trim(DGTradeSearch.Item(count, 5).ToString) = "0", "1", DGTradeSearch.Item(count, 5).ToString)  '단가
                    s_Szl = Trim(DGTradeSearch.Item(count, 8).ToString)
                    FSaleAmt = Trim(DGTradeSearch.Item(count, COL_할인.ToString))

                    ' The row amount is quantity times s_Szl minus the discount. For example, 3 ×
                    ' 1,500 − 500 = 4,000. The result is formatted to at most three decimals and
                    ' then converted back into the Double.
                    nTotAmt = Format((Qty * s_Szl) - FSaleAmt, "#,##0.###")
                    TotAmt = TotAmt + nTotAmt
                    nDamoantCnt += Val(Qty)

                    s_PrdNam = ModString.HLeft(DGTradeSearch.Item(count, 3), COL_창고코드, False)
                    ' With OPT_PrtNotNorm set, the spec column is printed blank but still passes
                    ' through HLeft with the same COL_창고코드 argument as the name and barcode.
                    If OPT_PrtNotNorm = "True" Then
                        s_SzlNam = ModString.HLeft("", COL_창고코드, False)
                    Else
                        s_SzlNam = ModString.HLeft(DGTradeSearch.Item(count, 4), COL_창고코드, False)
                    End If
                    s_BcdNo = ModString.HLeft(DGTradeSearch.Item(count, COL_바코드), COL_창고코드, False)

                    If OPT_PrtSale1 = "True" Then
                        ' The first item line holds the name, the quantity padded to five
                        ' characters, and s_Szl as the unit price, padded to the value of COL_할인.
                        PrinterControl.PrinterPrint(s_PrdNam & Format(Qty, "").PadLeft(5) & Format(s_Szl, "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(s_BcdNo & Format(FSaleAmt, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                    End If

                    If OPT_PrtSale3 = "True" Then
                        PrinterControl.PrinterPrint(s_SzlNam & Format(nTotAmt, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
                        PrinterControl.PrinterSetAlign(2100)                            '정렬
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If
                    ' DivLineCnt counts the printed sale rows for the summary line and is reset
                    ' before the return pass.
                    DivLineCnt = DivLineCnt + 1
                End If
            Next

            ' The sales summary prints only when at least one sale row was printed, for example
            ' "판매합계( 3건):" followed by TotAmt.
            If DivLineCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2002, 2000, 2000, 2000)                     '폰트
                PrinterControl.PrinterPrint("판매합계(" & DivLineCnt.ToString.PadLeft(2) & "건):" & Format(TotAmt, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)                     '폰트
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If
            DivLineCnt = 0

            For count = 0 To m_RowCount - 2
                ' The second pass takes only checked rows with a negative quantity.
                If DGTradeSearch.Item(count, 0) = "√" AndAlso Val(DGTradeSearch.Item(count, 7)) < 0 Then
                    Qty = IIf(Trim(DGTradeSearch.Item(count, 7).ToString) = "0", "1", DGTradeSearch.Item(count, 7).ToString)      'Qty
                    Dry = IIf(Trim(DGTradeSearch.Item(count, 6).ToString) = "0", "1", DGTradeSearch.Item(count, 6).ToString)
                    Price = IIf(Trim(DGTradeSearch.Item(count, 5).ToString) = "0", "1", DGTradeSearch.Item(count, 5).ToString)  '단가
                    s_Szl = Trim(DGTradeSearch.Item(count, 8).ToString)
                    FSaleAmt = Trim(DGTradeSearch.Item(count, COL_할인.ToString))

                    ' Return quantities are negative, so the amount is negative. For example, −2 ×
                    ' 1,000 − 0 = −2,000, and CurnBaln accumulates these values.
                    nTotAmt = Format((Qty * s_Szl) - FSaleAmt, "#,##0.###")
                    CurnBaln = CurnBaln + nTotAmt
                    nDamoantCnt += Val(Qty)

                    s_PrdNam = ModString.HLeft(DGTradeSearch.Item(count, 3), COL_창고코드, False)
                    If OPT_PrtNotNorm = "True" Then
                        s_SzlNam = ModString.HLeft("", COL_창고코드, False)
                    Else
                        s_SzlNam = ModString.HLeft(DGTradeSearch.Item(count, 4), COL_창고코드, False)
                    End If
                    s_BcdNo = ModString.HLeft(DGTradeSearch.Item(count, COL_바코드), COL_창고코드, False)

                    If OPT_PrtSale1 = "True" Then
                        PrinterControl.PrinterPrint(s_PrdNam & Format(Qty, "").PadLeft(5) & Format(s_Szl, "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(s_BcdNo & Format(FSaleAmt, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                    End If

                    If OPT_PrtSale3 = "True" Then
                        PrinterControl.PrinterPrint(s_SzlNam & Format(nTotAmt, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
                        PrinterControl.PrinterSetAlign(2100)                            '정렬
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If
                    DivLineCnt = DivLineCnt + 1
                End If
            Next

            If DivLineCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2002, 2000, 2000, 2000)                     '폰트
                ' The returns summary shows CurnBaln as a negative total, for example −2,000.
                PrinterControl.PrinterPrint("반품합계(" & DivLineCnt.ToString.PadLeft(2) & "건):" & Format(CurnBaln, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)                     '폰트
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' The total quantity combines both passes. For example, 5 sold and 2 returned print as
            ' 3.
            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
                PrinterControl.PrinterSetAlign(2100)                            '정렬
                PrinterControl.PrinterPrint("총수량합계: " & Format(nDamoantCnt, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
            End If
            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
                PrinterControl.PrinterSetAlign(2100)                            '정렬
                PrinterControl.PrinterSetFontSize(2004, 2000)                   '높이,폭
                ' The grand total subtracts the absolute return total from sales. For example,
                ' TotAmt 120,000 and CurnBaln −20,000 give 100,000.
                PrinterControl.PrinterPrint("합계: " & Format(TotAmt - Math.Abs(CurnBaln), "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)                   '높이,폭
                PrinterControl.PrinterSetAlign(2100)                            '정렬
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            End If

            If OPT_PrtPointVeiw = "True" Then
                ' Points are read with a separate scalar query, and Val turns an empty or
                ' non-numeric reply into 0.
                CurnPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCCode.Text, "'", "''") & "'"))
                PrinterControl.PrinterPrint("누적포인트: " & Format(CurnPoint, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
            End If

            If OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' Today's cash figure excludes the discount. With the earlier example, 100,000
                    ' − 10,000 = 90,000.
                    PrinterControl.PrinterPrint("당일출금액: " & Format(CurnVal - CurnVal1, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("당일입금액: " & Format(CurnVal - CurnVal1, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
                ' The discount line is skipped when today's discount is zero.
                If CurnVal1 <> 0 Then
                    PrinterControl.PrinterPrint("당일할인액: " & Format(CurnVal1, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If
            If OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance is worked back from the stored balance. For example,
                    ' 300,000 − 120,000 − (−20,000) + 100,000 = 300,000.
                    PrinterControl.PrinterPrint("전  미불액: " & Format(OldTotalMisuAmt - TotAmt - CurnBaln + CurnVal, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("전  미수액: " & Format(OldTotalMisuAmt - TotAmt - CurnBaln + CurnVal, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If
            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance prints the stored customer balance unchanged, without
                    ' adding this slip's rows.
                    PrinterControl.PrinterPrint("현  미불액: " & Format(OldTotalMisuAmt, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("현  미수액: " & Format(OldTotalMisuAmt, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If


            ' The bottom memo prints whenever it is not empty and needs no separate flag.
            If OPT_PrtBottMemo <> "" Then
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)
            End If

            ' The signature block prints a big-size label between blank lines, then returns to
            ' base size.
            If OPT_PrtSainVeiw = "True" Then
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)                           '높이,폭
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)                           '높이,폭
                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

            End If
            ' Val turns a non-numeric OPT_PrtBlank into 0, so no extra feed is added in that case.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))
            '----------------------------------------
            nPrtRet = PrinterControl.PrinterWaitComplete
            ' The language is restored only after PrinterWaitComplete has returned, so the printed
            ' job keeps the language set at the start.
            PrinterControl.PrinterSetFontLang(2012)
            ' Every branch closes the printer. Codes 1017 and 1018 also show a message box, and
            ' 999 and all other codes close without a message.
            If nPrtRet = 999 Then
                PrinterControl.PrinterClose()
                Exit Sub
            ElseIf nPrtRet = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            ElseIf nPrtRet = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
            ' Clearing the flag marks the printer as closed on this path.
            bPrtOpened = False

        Catch ex As Exception
            ' Failures during the server queries happen before the printer is opened, so Close is
            ' called only when the flag shows the printer is still open.
            If bPrtOpened Then
                PrinterControl.PrinterClose()
            End If
            ' The exception text is shown and the method returns normally, so callers see no
            ' exception.
            MessageBox.Show(ex.Message)
        Finally
        End Try

    End Sub


End Class
