Option Strict Off
Option Explicit On

Imports System
Imports System.Data.OleDb

Partial Public Class FrmTrade

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds and prints a trade statement for the customer in txtCCode on the line printer driven
    ''' through PrinterControl. It runs three server queries first (issuing office, customer,
    ''' today's payments) and stops with a message if any reply begins with "e". Only after all
    ''' three succeed is the printer opened, so a failed query never leaves the port open. Checked
    ''' grid rows are printed in two passes, sales and then returns, followed by whichever total and
    ''' balance lines the options enable.
    ''' </summary>
    Private Sub Prt_STM7100()
        '    || 소속시점: 영업의 거래내역
        '    || 기  능: 8라인 프린터 출력
        Dim nDraft As Double
        Dim nGamt As Double
        ' nDamt accumulates sale line amounts and nCamt return line amounts; both feed the grand
        ' total and the previous-balance calculation near the end.
        Dim nDamt As Double
        Dim nCamt As Double
        Dim nMisuPrice As Double

        ' lFont is added to the code passed to PrinterSetBold, so OPT_PrtBold of "True" shifts
        ' every bold setting by 2 and any other value leaves it at the base code.
        Dim lFont As Long

        ' rc holds the PrinterWaitComplete result, and together with bPrtOpen it decides in the
        ' Finally block whether the port still needs closing.
        Dim rc As Integer
        Dim bPrtOpen As Boolean = False
        Dim RetBuff() As Byte

        Dim msg2 As String = ""
        Dim i As Integer
        Dim ReadBuff() As String

        Dim sBusiness2 As String
        Dim sBusiness3 As String
        Dim sBusinessCo1 As String
        Dim sBusinessCo2 As String
        Dim sBusinessCo3 As String
        Dim sBusinessCo4 As String
        Dim sBusinessCo5 As String
        Dim sBusinessCo6 As String
        Dim sName3 As String
        Dim sAddr13 As String
        Dim sAddr23 As String
        Dim sTel3 As String
        Dim sProduct As String
        Dim sGTin As String
        Dim nQty As Double
        Dim nSumQty As Double
        Dim nCnt As Integer
        Dim nSaveQty As Double
        Dim dTmisu As Double
        Dim dCurPoint As Double
        Dim sData As String
        Dim sq As String = ""
        Dim nBatVAT As Double
        Dim nBat As Double
        Dim stempDcRate As Double
        Dim sProduct2 As String
        Dim ReturnData As String

        ReDim RetBuff(2)

        Try
            Dim nVal As Double

            sData = ""
            ' Each request is one string: login ID, user code, "002" and a mode field separated by
            ' tabs, then a carriage return and the SQL text. The reply's first character is a
            ' status flag, "e" meaning failure, and the rest is tab-separated columns.
            sData &= g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "7" & Chr(13)


            ' When SelectGongOfficeCode_Opt is 0 the issuing office is the logged-in user's
            ' office; otherwise the option value itself is the office code. The second form
            ' selects a constant first column so that both forms return the office fields at
            ' positions 1 to 6.
            If SelectGongOfficeCode_Opt = 0 Then
                sData = sData & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sData = sData & " FROM local_user AS u "
                sData = sData & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Doubling single quotes keeps a quote inside the user code from ending the SQL
                ' literal.
                sData = sData & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                sData = sData & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sData = sData & " FROM office"
                sData = sData & " WHERE code = '" & CStr(SelectGongOfficeCode_Opt) & "' "
            End If

            ReturnData = SendDataToServer(sData)
            ' An empty reply makes Substring throw, which lands in the Catch and shows the
            ' exception text instead of the communication warning.
            If ReturnData.Substring(0, 1) <> "e" Then
                ReturnData = ReturnData.Substring(1)
                ReadBuff = ReturnData.Split(Chr(9))

                ' Position 0 of the reply is not used; the contact name printed later comes from
                ' g_sUsername.
                sBusiness2 = g_sUsername
                sBusinessCo1 = ReadBuff(1)
                sBusinessCo2 = ReadBuff(2)
                sBusinessCo3 = ReadBuff(3)
                sBusinessCo4 = ReadBuff(4)
                sBusinessCo5 = ReadBuff(5)
                sBusinessCo6 = ReadBuff(6)
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            sData = ""
            sData &= g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "7" & Chr(13)
            '거래처
            sData = sData & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sData = sData & " FROM customer "
            sData = sData & " WHERE code= '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            ' Customer rows with part 9 are excluded from the lookup.
            sData = sData & " AND part <> 9 "

            ReturnData = SendDataToServer(sData)
            If ReturnData.Substring(0, 1) <> "e" Then
                ReturnData = ReturnData.Substring(1)
                ReadBuff = ReturnData.Split(Chr(9))

                sName3 = ReadBuff(0)
                sBusiness3 = ReadBuff(1)
                sAddr13 = ReadBuff(2)
                sAddr23 = ReadBuff(3)
                sTel3 = ReadBuff(4)

                ' nMisuPrice is the current balance printed at the end. With the offset option it
                ' is the sale balance minus the buy balance, so buy 300,000 and sale 500,000 give
                ' 200,000. Otherwise CmbGubun index 0 takes the buy balance alone and any other
                ' index takes the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    nMisuPrice = Val(ReadBuff(6)) - Val(ReadBuff(5))
                Else
                    If Me.CmbGubun.SelectedIndex = 0 Then
                        nMisuPrice = Val(ReadBuff(5))
                    Else
                        nMisuPrice = Val(ReadBuff(6))
                    End If
                End If
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            sData = ""
            sData &= g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "2" & Chr(13)
            '당일출금액, 할인액
            If Me.CmbGubun.SelectedIndex = 0 Then
                sData = sData & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                sData = sData & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            sData = sData & " WHERE ccode = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            sData = sData & " AND ocode = " & CStr(g_nOcode)
            ' The date is formatted on the client from Now, so the sums cover the client's
            ' calendar day.
            sData = sData & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            ReturnData = SendDataToServer(sData)
            If ReturnData.Substring(0, 1) <> "e" Then
                ReturnData = ReturnData.Substring(1)
                ReadBuff = ReturnData.Split(Chr(9))

                ' dTmisu is amount plus discount and dCurPoint is the discount alone; the "today"
                ' line later prints their difference. Amount 50,000 with discount 2,000 gives
                ' dTmisu 52,000, a printed 50,000 and a separate discount line of 2,000. Val turns
                ' an empty SUM into 0.
                dTmisu = Val(ReadBuff(0)) + Val(ReadBuff(1))
                dCurPoint = Val(ReadBuff(1))
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            If OPT_PrtBold = "True" Then
                lFont = 2
            Else
                lFont = 0
            End If

            '장비와 통신 포트 연결
            PrinterControl.PrinterOpen()
            ' The flag is set right after opening so the Finally block knows a close is owed; the
            ' three early exits above return before this point and never touch the printer.
            bPrtOpen = True

            PrinterControl.PrinterSetBarCodeHeight(50)

            PrinterControl.PrinterSetBarCodeWidth(&H8A3)
            PrinterControl.PrinterSetBarcodeText(&H8AE)
            PrinterControl.PrinterSetFontLang(&H7DC)

            ' Each styled block sets size and alignment, prints, and then restores them, because
            ' these settings persist into the lines printed afterwards.
            If OPT_PrtTitleVeiw = "True" Then
                '폰트 설정
                '글씨체    폰트확대    폰트진하게  폰트기울임  밑줄
                PrinterControl.PrinterSetFont(&H7D1, &H7D0, &H7D0, &H7D0, &H7D0)
                '가로, 세로 2배 확대
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D5)
                '제목 정렬
                PrinterControl.PrinterSetAlign(&H835)
                '제목 출력
                PrinterControl.PrinterPrint(OPT_PrtTitle & vbCrLf)
                '폰트 원래대로
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                '정렬 원래대로
                PrinterControl.PrinterSetAlign(&H834)
            End If

            PrinterControl.PrinterLineFeed(1)

            ' The issue time printed is the moment of printing, not the date of the trades.
            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterSetBold(&H7D0 + lFont)
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            ' The office block's heading depends on CmbGubun: index 0 labels the own office as the
            ' receiving party and any other index as the supplier. The customer block below uses
            ' the opposite label, so the two blocks always name opposite roles.
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterSetBold(&H7D0 + lFont)
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)

                '가로, 세로 2배 확대
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                '제목 정렬
                PrinterControl.PrinterSetAlign(&H835)
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sBusinessCo1 & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sBusinessCo1 & vbCrLf)
                End If

                PrinterControl.PrinterPrint("사업자  NO: " & sBusinessCo6 & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & sBusinessCo2 & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & sBusiness2 & vbCrLf)

                ' The contact phone comes from g_sUserhp, independent of the office query.
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)

                PrinterControl.PrinterPrint("주      소: " & sBusinessCo3 & sBusinessCo4 & vbCrLf)

                PrinterControl.PrinterPrint("전화  번호: " & sBusinessCo5 & vbCrLf)
            End If

            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterSetAlign(&H834)
                PrinterControl.PrinterSetBold(&H7D0 + lFont)
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)

                '가로, 세로 2배 확대
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                '제목 정렬
                PrinterControl.PrinterSetAlign(&H835)
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sName3 & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                    PrinterControl.PrinterSetAlign(&H834)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sName3 & vbCrLf)
                End If

                PrinterControl.PrinterPrint("대  표  자: " & sBusiness3 & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & sAddr13 & sAddr23 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & sTel3 & vbCrLf)
            End If

            ' The section heading prints unconditionally, but each of the three column header
            ' lines is tied to the same option that enables the matching detail line per row, so
            ' headers and detail lines stay paired.
            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
            PrinterControl.PrinterSetAlign(&H834)
            PrinterControl.PrinterSetBold(&H7D0 + lFont)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
            PrinterControl.PrinterSetAlign(&H835)
            PrinterControl.PrinterPrint("판     매" & vbCrLf)
            PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
            PrinterControl.PrinterSetAlign(&H834)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명                     낱개       단가" & vbCrLf)
            End If


            If OPT_PrtSale2 = "True" Then
                PrinterControl.PrinterPrint("규격                       박스       할인" & vbCrLf)
            End If


            If OPT_PrtSale3 = "True" Then
                PrinterControl.PrinterPrint("바코드                   총수량     합계액" & vbCrLf)
            End If

            PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)

            ' nSumQty is shared by both passes, so the total quantity line nets returned
            ' quantities against sold ones.
            nGamt = 0 : nDraft = 0 : nDamt = 0 : nCamt = 0

            nCnt = 0 : nSumQty = 0

            ' The loop stops at m_RowCount - 2, so the last row counted by m_RowCount is never
            ' read. Only rows whose column 0 holds the check mark count, and this pass takes those
            ' with a non-negative quantity in column 7.
            For i = 0 To Me.m_RowCount - 2
                If Me.DGTradeSearch.Item(i, 0) = "√" Then
                    If Val(DGTradeSearch.Item(i, 7)) >= 0 Then
                        ' A cell whose trimmed text is exactly "0" is replaced by 1, so a zero
                        ' quantity prints and totals as one unit; text such as "0.0" does not
                        ' match and stays zero. Columns 6 and 5 get the same substitution.
                        nQty = CDbl(IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString))
                        nSaveQty = CDbl(IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString))
                        nBat = CDbl(IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString))
                        nBatVAT = Trim(DGTradeSearch.Item(i, 8).ToString)
                        stempDcRate = Trim(CStr(DGTradeSearch.Item(i, COL_할인.ToString)))

                        ' The line amount is quantity times the column 8 price minus the discount
                        ' column, round-tripped through "#,##0.###" so it keeps at most three
                        ' decimals. Quantity 3, price 1,200 and discount 100 give 3,500, which is
                        ' added to nDamt.
                        nGamt = CDbl(Format(CDbl(nQty) * CDbl(nBatVAT) - CDbl(stempDcRate), "#,##0.###"))
                        nDamt = nDamt + nGamt
                        nSumQty = nSumQty + Val(nQty)

                        ' Product name, spec and barcode are each passed through HLeft with a
                        ' limit of 25 before being joined to the padded numeric fields.
                        sProduct = HLeft(DGTradeSearch.Item(i, 3), 25, False)
                        If OPT_PrtNotNorm = "True" Then
                            ' With OPT_PrtNotNorm set, the spec field is an empty string still
                            ' passed through HLeft, so the count and discount keep their place on
                            ' the line.
                            sProduct2 = HLeft("", 25, False)
                        Else
                            sProduct2 = HLeft(DGTradeSearch.Item(i, 4), 25, False)
                        End If
                        sGTin = HLeft(DGTradeSearch.Item(i, COL_바코드), 25, False)

                        If OPT_PrtSale1 = "True" Then
                            ' Each detail line is the HLeft field, a count padded to 6 characters,
                            ' and an amount padded to a width equal to the value of COL_할인; all
                            ' three detail lines share this layout.
                            PrinterControl.PrinterPrint(sProduct & Format(nSaveQty, "").PadLeft(6) & Format(CDbl(nBatVAT), "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                        End If


                        If OPT_PrtSale2 = "True" Then
                            PrinterControl.PrinterPrint(sProduct2 & Format(nBat, "").PadLeft(6) & Format(CDbl(stempDcRate), "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                        End If


                        If OPT_PrtSale3 = "True" Then
                            PrinterControl.PrinterPrint(sGTin & Format(nQty, "").PadLeft(6) & Format(CDbl(nGamt), "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                        End If

                        nCnt = nCnt + 1
                    End If
                End If
            Next i

            ' The sales subtotal and its separators print only when at least one sale row was
            ' found.
            If nCnt > 0 Then
                PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
                PrinterControl.PrinterPrint("판매합계(" & nCnt.ToString.PadLeft(2) & "건):" & Format(nDamt, "#,##0.###").PadLeft(27) & vbCrLf)
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            End If

            ' Only nCnt is reset, so the returns pass counts its own rows while nDamt, nCamt and
            ' nSumQty carry forward.
            nCnt = 0

            For i = 0 To Me.m_RowCount - 2
                If Me.DGTradeSearch.Item(i, 0) = "√" Then
                    ' This pass takes checked rows with a negative quantity and applies the same
                    ' arithmetic, so nGamt and nCamt come out negative: quantity -2, price 1,500
                    ' and discount 0 give -3,000.
                    If Val(DGTradeSearch.Item(i, 7)) < 0 Then
                        nQty = CDbl(IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString))
                        nSaveQty = CDbl(IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString))
                        nBat = CDbl(IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString))
                        nBatVAT = Trim(DGTradeSearch.Item(i, 8).ToString)
                        stempDcRate = Trim(CStr(DGTradeSearch.Item(i, COL_할인.ToString)))

                        nGamt = CDbl(Format(CDbl(nQty) * CDbl(nBatVAT) - CDbl(stempDcRate), "#,##0.###"))
                        nCamt = nCamt + nGamt
                        nSumQty = nSumQty + Val(nQty)

                        sProduct = HLeft(DGTradeSearch.Item(i, 3), 25, False)
                        If OPT_PrtNotNorm = "True" Then
                            sProduct2 = HLeft("", 25, False)
                        Else
                            sProduct2 = HLeft(DGTradeSearch.Item(i, 4), 25, False)
                        End If

                        sGTin = HLeft(DGTradeSearch.Item(i, COL_바코드), 25, False)

                        If OPT_PrtSale1 = "True" Then
                            PrinterControl.PrinterPrint(sProduct & Format(nSaveQty, "").PadLeft(6) & Format(CDbl(nBatVAT), "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                        End If


                        If OPT_PrtSale2 = "True" Then
                            PrinterControl.PrinterPrint(sProduct2 & Format(nBat, "").PadLeft(6) & Format(CDbl(stempDcRate), "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                        End If


                        If OPT_PrtSale3 = "True" Then
                            PrinterControl.PrinterPrint(sGTin & Format(nQty, "").PadLeft(6) & Format(CDbl(nGamt), "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                        End If

                        nCnt = nCnt + 1
                    End If
                End If
            Next i

            If nCnt > 0 Then
                PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
                ' The returns subtotal prints the negative nCamt as it is, only when at least one
                ' return row was found.
                PrinterControl.PrinterPrint("반품합계(" & nCnt.ToString.PadLeft(2) & "건):" & Format(nCamt, "#,##0.###").PadLeft(27) & vbCrLf)
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            End If

            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterPrint("총수량합계: " & Format(nSumQty, "#,##0.###").PadLeft(30) & vbCrLf)
            End If


            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                ' The grand total subtracts the absolute returns total from sales, so sales 10,000
                ' and returns -3,000 print 7,000; the pad width is the value of COL_사업장코드.
                PrinterControl.PrinterPrint("합계: " & Format(nDamt - Math.Abs(CDbl(nCamt)), "#,##0.###").PadLeft(COL_사업장코드) & vbCrLf)
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)
            End If


            If OPT_PrtPointVeiw = "True" Then
                ' Points come from a separate scalar query on the customer row, and Val turns an
                ' empty result into 0.
                nVal = Val(ModDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"))
                PrinterControl.PrinterPrint("누적포인트: " & Format(nVal, "#,##0.###").PadLeft(30) & vbCrLf)
            End If


            If OPT_PrtToipVeiw = "True" Then
                ' The label reads as paid out for CmbGubun index 0 and received otherwise,
                ' matching the payment or receive table summed earlier.
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("당일출금액: " & Format(CDbl(dTmisu - dCurPoint), "#,##0.###").PadLeft(30) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("당일입금액: " & Format(CDbl(dTmisu - dCurPoint), "#,##0.###").PadLeft(30) & vbCrLf)
                End If
                If dCurPoint <> 0 Then
                    PrinterControl.PrinterPrint("당일할인액: " & Format(CDbl(dCurPoint), "#,##0.###").PadLeft(30) & vbCrLf)
                End If
            End If


            ' The previous balance is worked back from the current one: nMisuPrice minus sales,
            ' minus the negative returns, plus today's amount and discount. A current 200,000,
            ' sales 10,000, returns -3,000 and dTmisu 52,000 print 245,000.
            If OPT_PrtOldMisuVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("전  미불액: " & Format(CDbl(nMisuPrice - nDamt - nCamt + dTmisu), "#,##0.###").PadLeft(30) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("전  미수액: " & Format(CDbl(nMisuPrice - nDamt - nCamt + dTmisu), "#,##0.###").PadLeft(30) & vbCrLf)
                End If
            End If


            ' The current balance is nMisuPrice exactly as read from the customer query, with no
            ' adjustment for the rows printed.
            If OPT_PrtNowMisuVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("현  미불액: " & Format(CDbl(nMisuPrice), "#,##0.###").PadLeft(30) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("현  미수액: " & Format(CDbl(nMisuPrice), "#,##0.###").PadLeft(30) & vbCrLf)
                End If
            End If

            ' An empty memo option prints nothing, not even the separator line.
            If OPT_PrtBottMemo <> "" Then
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)
            End If


            ' The signature block leaves blank lines around an enlarged label so there is room to
            ' sign on paper.
            If OPT_PrtSainVeiw = "True" Then
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                PrinterControl.PrinterPrint(vbCrLf)

                '가로, 세로 2배 확대
                PrinterControl.PrinterSetFontSize(&H7D4, &H7D0)
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)
                PrinterControl.PrinterSetFontSize(&H7D0, &H7D0)
                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            End If

            'STM7100 프린터 라인피드
            PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank)))

            '프린터 완료 시점까지 대기
            rc = PrinterControl.PrinterWaitComplete()
            ' PrinterWaitComplete blocks until output finishes. Results 999, 1017 and 1018 close
            ' the port in these branches, and the last two also show their own error message and
            ' return.
            If (rc = 999) Then
                PrinterControl.PrinterClose()

            ElseIf (rc = 1017) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            ElseIf (rc = 1018) Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                Exit Sub
            End If

        Catch ex As Exception
            ' Exceptions from the queries, value conversions or printer calls all end here, and
            ' the Finally block still runs afterwards.
            Call MyMsgBox(ex.Message, "")
            Exit Sub
        Finally
            ' The port is closed here only if it was opened and no rc branch above already closed
            ' it. If an exception occurs after opening but before the wait, rc is still 0, so this
            ' is where the close happens.
            If bPrtOpen AndAlso rc <> 999 AndAlso rc <> 1017 AndAlso rc <> 1018 Then
                PrinterControl.PrinterClose()
            End If

        End Try
    End Sub

End Class
