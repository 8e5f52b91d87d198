' Prints a trade statement for the customer in txtCCode on the STM7700 receipt printer, using the
' checked rows of DGTradeSearch. It first makes three server requests in a fixed order: the
' supplier office details, then the customer details with its buy and sale balances, then today's
' payment or receipt totals. If any reply starts with "e", it shows a message and stops. It then
' opens the printer, prints the header blocks chosen by the OPT_ settings, and prints sale rows
' and return rows in two separate passes while adding up totals, ending with the balance, memo and
' signature sections. CmbGubun index 0 selects the payment side and its labels, and any other
' index selects the receive side; the printer port is closed either by the result-code branch or
' by Finally, never both.
Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

#Region " STM7700 Printer "

    Private Sub Prt_STM7700_2Line()
        ' Misu1 is the customer balance read from the server, picked by the offset option or by
        ' CmbGubun; it is printed as the current balance and used to work back to the previous
        ' balance.
        Dim Misu1 As Double     '전미수액
        Dim sProd As Double
        Dim sNoneS As Double     '당일 할인액
        Dim sTSiGum As Double    '당일 입금액(할인 포함)
        Dim sProdLaw As Double
        Dim sSaleTotal As Double    '판매 합계
        Dim sFreeReturn As Double   '반품 면세 공급가액
        Dim sFreeSale As Double     '판매 면세 공급가액
        Dim sjepumCode As Double
        Dim sCancel As Double       '반품 합계
        Dim sTaxReturn As Double    '반품 과세 공급가액
        Dim sTaxSale As Double      '판매 과세 공급가액
        Dim sSale As Double         '행 금액
        Dim sSung As Double         '총 수량
        Dim sCartprice As Double
        Dim sTaxTotal As Double     '부가세 합계

        Dim iSaleCnt As Integer
        Dim iReturnCnt As Integer

        Dim vTemp() As Byte

        Dim iPrtFont As Long

        Dim resultcode As Integer
        Dim bPrtOpen As Boolean = False
        Dim i As Integer

        Dim sGAddr1 As String
        Dim sGAddr2 As String
        Dim sGCeoname As String
        Dim sGCompname As String
        Dim sGCtelno As String
        Dim sTemp As String

        Dim vGong() As String
        Dim sDiscount As Double

        Dim sAddr1 As String
        Dim sAddr2 As String
        Dim sCompname As String
        Dim sCeoname As String
        Dim sComsn As String
        Dim sCtelno As String
        Dim sChaju As String
        Dim sDispPanmae As String
        Dim sStandard As String

        Dim sProd_Unit_Price As Double
        Dim sprod_qty As Double

        Dim Resu As String
        Dim tempstr As String = ""

        Dim sYunchatax As Double
        Dim sRYunchatax As Double
        Dim vPoint As Double

        ReDim vTemp(2)

        Try

            '헤드 출력
            tempstr = ""
            ' Each request begins with a tab-separated header of login ID, user code and two fixed
            ' fields, ended by a carriage return; the SQL text follows in the same string, and the
            ' whole string goes through SendDataToServer.
            tempstr &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' With SelectGongOfficeCode_Opt at 0 the supplier is the office joined to the
            ' logged-in user; any other value reads that office code directly. Both SELECTs return
            ' seven columns in the same order, so one parsing step below serves either branch.
            If SelectGongOfficeCode_Opt = 0 Then
                tempstr = tempstr & _
                          " SELECT u.name, o.compname, " & _
                          " o.ceoname, " & _
                          " o.addr1, " & _
                          " o.addr2, " & _
                          " o.telno1, o.compsn "

                tempstr = tempstr & " FROM local_user AS u "
                tempstr = tempstr & " LEFT JOIN office AS o ON u.ocode = o.code "

                ' Single quotes in the user code are doubled so the value stays inside the SQL
                ' string literal.
                tempstr = tempstr & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "

            Else
                tempstr = tempstr & _
                          " SELECT 1, compname, " & _
                          "ceoname, " & _
                          "addr1, " & _
                          "addr2, " & _
                          "telno1, compsn "

                tempstr = tempstr & _
                          " FROM office"
                tempstr = tempstr & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            Resu = SendDataToServer(tempstr)

            ' A reply starting with "e" counts as a failure; otherwise the first character is
            ' dropped and the rest is split on tabs. A failure exits before the printer is opened,
            ' so nothing prints and Finally does not touch the port.
            If Resu.Substring(0, 1) <> "e" Then
                Resu = Resu.Substring(1)
                vGong = Resu.Split(Chr(9))

                sChaju = g_sUsername
                ' Field 0 (the user name or the constant 1) is not used. Field 1, the company
                ' name, goes to sCeoname, and field 2, the CEO name, goes to sCompname; the print
                ' block below labels them to match, so swapping these lines would swap the printed
                ' labels.
                sCeoname = vGong(1)
                sCompname = vGong(2)
                sAddr1 = vGong(3)
                sAddr2 = vGong(4)
                sCtelno = vGong(5)
                sComsn = vGong(6)

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '***** 거래처
            tempstr = ""
            tempstr &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' Column 5 is curn_baln_buy and column 6 is curn_baln_sale; only these two balance
            ' fields feed Misu1. Customers with part 9 are excluded.
            tempstr = tempstr & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "

            tempstr = tempstr & " FROM customer "
            tempstr = tempstr & " WHERE code= '" & Replace(Me.txtCCode.Text, "'", "''") & "'"

            tempstr = tempstr & " AND part <> 9 "

            Resu = SendDataToServer(tempstr)

            '수신된 데이터 분리

            If Resu.Substring(0, 1) <> "e" Then
                Resu = Resu.Substring(1)
                vGong = Resu.Split(Chr(9))

                sGCompname = vGong(0)
                sGCeoname = vGong(1)
                sGAddr1 = vGong(2)
                sGAddr2 = vGong(3)
                sGCtelno = vGong(4)


                ' With the offset option on, the balance is sale minus buy, e.g. a sale balance of
                ' 300,000 and a buy balance of 120,000 give 180,000. Otherwise CmbGubun index 0
                ' takes the buy balance and any other index the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    Misu1 = Val(vGong(6)) - Val(vGong(5))
                Else
                    If Me.CmbGubun.SelectedIndex = 0 Then
                        Misu1 = Val(vGong(5))
                    Else
                        Misu1 = Val(vGong(6))
                    End If
                End If

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")

                Exit Sub
            End If


            'end of 거래처

            tempstr = ""
            tempstr &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Index 0 totals today's rows from payment and any other index from receive, limited
            ' to this customer and the current g_nOcode; dealdate is compared with today's date in
            ' yyyy-MM-dd form.
            If Me.CmbGubun.SelectedIndex = 0 Then
                tempstr = tempstr & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                tempstr = tempstr & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If

            tempstr = tempstr & " WHERE ccode = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            tempstr = tempstr & " AND ocode = " & CStr(g_nOcode)    '2010.06.15
            tempstr = tempstr & " AND dealdate = '" & Format(Now(), "yyyy-MM-dd") & "' "

            Resu = SendDataToServer(tempstr)

            If Resu.Substring(0, 1) <> "e" Then
                Resu = Resu.Substring(1)
                vGong = Resu.Split(Chr(9))

                ' sTSiGum is the amount plus the discount, and sNoneS is the discount alone, so
                ' the daily amount printed later is sTSiGum - sNoneS. Example: amount 50,000 and
                ' dc 2,000 give sTSiGum 52,000, a printed amount of 50,000 and a discount line of
                ' 2,000.
                sTSiGum = Val(vGong(0)) + Val(vGong(1))     '입금액
                sNoneS = Val(vGong(1))

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '출력 시작
            If OPT_PrtBold = "True" Then
                ' The bold option adds 2 to every PrinterSetBold value below, turning 2000 into
                ' 2002.
                iPrtFont = 2
            Else
                iPrtFont = 0
            End If

            PrinterControl.PrinterOpen()
            ' This flag is set only after PrinterOpen returns, so an exception from the open
            ' itself or from the earlier server steps leaves the port untouched in Finally.
            bPrtOpen = True
            ' These setup calls configure the barcode, font language and line spacing once before
            ' any text is printed; the font language set here is changed again after printing
            ' completes.
            PrinterControl.PrinterSetBarCodeHeight(50)     ' 기본 50
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetSpacingLine(50)     '기본 50

            '[타이틀 인쇄]
            If OPT_PrtTitleVeiw = "True" Then
                ' The title uses its own font, size and alignment, which are restored right after
                ' so that later blocks start from the same settings.
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
                PrinterControl.PrinterSetFontSize(2004, 2005)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint(OPT_PrtTitle & vbCrLf)

                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000) '볼드끄기
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterLineFeed(1)
            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + iPrtFont)
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbCrLf)
            End If
            '공급사 및 거래처 인쇄
            '***************************************************************
            '[공급사 인쇄]
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + iPrtFont)

                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                ' The labels depend on CmbGubun: at index 0 the own office is printed as the
                ' receiving party, otherwise as the supplier. The customer block below uses the
                ' opposite label, so the two blocks never share a label.
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sCeoname & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sCeoname & vbCrLf)
                End If
                PrinterControl.PrinterPrint("사업자  NO: " & sComsn & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & sCompname & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & sChaju & vbCrLf)
                ' g_sUserhp comes straight from a global value, not from the server reply.
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)

                ' The two address fields are joined with no separator.
                PrinterControl.PrinterPrint("주      소: " & sAddr1 & sAddr2 & vbCrLf)

                PrinterControl.PrinterPrint("전화  번호: " & sCtelno & vbCrLf)
            End If

            '[대리점 인쇄]
            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + iPrtFont)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sGCompname & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sGCompname & vbCrLf)
                End If
                PrinterControl.PrinterPrint("대  표  자: " & sGCeoname & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & sGAddr1 & sGAddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & sGCtelno & vbCrLf)

            End If

            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + iPrtFont)

            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("판     매" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' The header lines depend on OPT_PrtSale1 and OPT_PrtSale2, the same options that
            ' decide which of the two lines each row prints, so headers and rows stay matched.
            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명           수량       단가" & vbCrLf)
            End If
            If OPT_PrtSale2 = "True" Then
                PrinterControl.PrinterPrint("바코드                      금액" & vbCrLf)
            End If
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            '행 출력
            sSale = 0
            sProdLaw = 0
            sSaleTotal = 0
            sCancel = 0
            iSaleCnt = 0
            iReturnCnt = 0
            sCartprice = 0
            sTaxTotal = 0
            sSung = 0
            sTaxSale = 0
            sFreeSale = 0
            sTaxReturn = 0
            sFreeReturn = 0

            '----------------------------
            '판매출력
            For i = 0 To m_RowCount - 2
                If DGTradeSearch.Item(i, 0) = "√" Then
                    If Val(DGTradeSearch.Item(i, 7)) >= 0 Then

                        ' A quantity of exactly "0" is replaced by "1", so a checked zero-quantity
                        ' row is priced as one unit and adds 1 to the total quantity.
                        sprod_qty = IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString)
                        sjepumCode = IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString)
                        sProd = IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString)
                        sProd_Unit_Price = Trim(DGTradeSearch.Item(i, 8).ToString)                                'prod_unit_price
                        sDiscount = Trim(DGTradeSearch.Item(i, COL_할인.ToString))

                        ' The line amount is quantity times unit price (column 8) less the row
                        ' discount, e.g. 3 × 1,500 − 500 = 4,000.
                        sSale = Format(CDbl(sprod_qty) * CDbl(sProd_Unit_Price) - CDbl(sDiscount), "#,##0.###")       'salemoney

                        sYunchatax = Val(DGTradeSearch.Item(i, COL_부가세))
                        ' VAT comes from the COL_부가세 column of each row and is added up in both
                        ' passes.
                        sTaxTotal += Val(DGTradeSearch.Item(i, COL_부가세))

                        sCartprice += Val(DGTradeSearch.Item(i, 9))
                        sSaleTotal += sSale
                        sSung += Val(sprod_qty)

                        ' The COL_ constants serve as print widths for HLeft and PadLeft here, so
                        ' changing them changes the receipt layout.
                        sDispPanmae = HLeft(DGTradeSearch.Item(i, 3), COL_창고코드, False)
                        If OPT_PrtNotNorm = "True" Then
                            sStandard = HLeft("", COL_창고코드, False)
                        Else
                            sStandard = HLeft(DGTradeSearch.Item(i, 4), COL_창고코드, False)
                        End If

                        sTemp = HLeft(DGTradeSearch.Item(i, COL_바코드), COL_적재위치, False)

                        ' Column 9 goes to the tax-free or taxed supply total whether or not the
                        ' product lines are printed.
                        If sYunchatax <= 0 Then sFreeSale += Val(DGTradeSearch.Item(i, 9)) Else sTaxSale += Val(DGTradeSearch.Item(i, 9))
                        If OPT_PrtSale1 = "True" Then
                            ' A row with VAT of zero or less counts as tax-free and is marked with
                            ' "*". Its name is cut to the narrower COL_사업장코드 width to leave room
                            ' for the mark.
                            If sYunchatax <= 0 Then
                                PrinterControl.PrinterPrint("*" & HLeft(sDispPanmae, COL_사업장코드, False) & Format(sprod_qty, "").PadLeft(5) & Format(sProd_Unit_Price, "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                            Else
                                PrinterControl.PrinterPrint(sDispPanmae & Format(sprod_qty, "").PadLeft(5) & Format(sProd_Unit_Price, "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                            End If
                        End If

                        If OPT_PrtSale2 = "True" Then
                            PrinterControl.PrinterPrint(sTemp & Format(sSale, "#,##0.###").PadLeft(COL_바코드) & vbCrLf)

                        End If

                        ' The optional divider is printed only between sale rows; the return pass
                        ' has none.
                        If PrintDivLine_Opt = "True" Then
                            PrinterControl.PrinterSetFontSize(2000, 2000)
                            PrinterControl.PrinterSetAlign(2100)
                            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                        End If
                        iSaleCnt = iSaleCnt + 1
                    End If
                End If


            Next

            If iSaleCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2002, 2000, 2000, 2000)
                ' The count is padded to two characters and the total is right-aligned to width
                ' COL_거래번호; the font is switched for this line and switched back right after.
                PrinterControl.PrinterPrint("판매합계(" & iSaleCnt.ToString.PadLeft(2) & "건):" & Format(sSaleTotal, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf)     '총계출력
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000) '볼드끄기
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If


            '반품출력
            For i = 0 To m_RowCount - 2
                If DGTradeSearch.Item(i, 0) = "√" Then
                    ' Returns carry negative quantities, so sSale and sCancel come out negative,
                    ' e.g. −2 × 1,000 − 0 = −2,000.
                    If Val(DGTradeSearch.Item(i, 7)) < 0 Then
                        '출력용 판매 금액 계산
                        sprod_qty = IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString)
                        sjepumCode = IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString)
                        sProd = IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString)
                        sProd_Unit_Price = Trim(DGTradeSearch.Item(i, 8).ToString)                                'prod_unit_price
                        sDiscount = Trim(DGTradeSearch.Item(i, COL_할인.ToString))

                        sSale = Format(CDbl(sprod_qty) * CDbl(sProd_Unit_Price) - CDbl(sDiscount), "#,##0.###")       'salemoney

                        sCancel += sSale
                        sSung += Val(sprod_qty)

                        sRYunchatax = Val(DGTradeSearch.Item(i, COL_부가세))
                        sTaxTotal += Val(DGTradeSearch.Item(i, COL_부가세))

                        sCartprice += Val(DGTradeSearch.Item(i, 9))

                        sDispPanmae = HLeft(DGTradeSearch.Item(i, 3), COL_창고코드, False)
                        If OPT_PrtNotNorm = "True" Then
                            sStandard = HLeft("", COL_창고코드, False)
                        Else
                            sStandard = HLeft(DGTradeSearch.Item(i, 4), COL_창고코드, False)
                        End If

                        sTemp = HLeft(DGTradeSearch.Item(i, COL_바코드), COL_적재위치, False)

                        ' Same tax-free rule as for sales; returns feed sFreeReturn and
                        ' sTaxReturn.
                        If sRYunchatax <= 0 Then sFreeReturn += Val(DGTradeSearch.Item(i, 9)) Else sTaxReturn += Val(DGTradeSearch.Item(i, 9))
                        If OPT_PrtSale1 = "True" Then
                            If sRYunchatax <= 0 Then

                                PrinterControl.PrinterPrint("*" & HLeft(sDispPanmae, COL_사업장코드, False) & Format(sprod_qty, "").PadLeft(5) & Format(sProd_Unit_Price, "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                            Else
                                PrinterControl.PrinterPrint(sDispPanmae & Format(sprod_qty, "").PadLeft(5) & Format(sProd_Unit_Price, "#,##0.###").PadLeft(COL_할인) & vbCrLf)
                            End If
                        End If

                        If OPT_PrtSale2 = "True" Then
                            PrinterControl.PrinterPrint(sTemp & Format(sSale, "#,##0.###").PadLeft(COL_바코드) & vbCrLf)
                        End If
                        iReturnCnt = iReturnCnt + 1
                    End If
                End If
            Next

            ' This block prints only when at least one return row was checked.
            If iReturnCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2002, 2000, 2000, 2000)
                PrinterControl.PrinterPrint("반품합계(" & iReturnCnt.ToString.PadLeft(2) & "건):" & Format(sCancel, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf)     '총계출력
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000) '볼드끄기
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If


            If OPT_PrtTotalCnt = "True" Then 'SSung 총수량
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' sSung adds sale quantities and negative return quantities, so returns lower the
                ' printed total.
                PrinterControl.PrinterPrint("총수량합계: " & Format(sSung, "#,##0.###").PadLeft(COL_적재위치) & vbCrLf)
            End If

            ' The tax summary appears when any row was printed. Its supply values come from column
            ' 9, not from the computed line amounts.
            If iSaleCnt + iReturnCnt > 0 Then
                PrinterControl.PrinterPrint("과세  공급가액: " & Format(sTaxSale + sTaxReturn, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                PrinterControl.PrinterPrint("부    가    세: " & Format(sTaxTotal, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                PrinterControl.PrinterPrint("면세  공급가액: " & Format(sFreeSale + sFreeReturn, "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2004, 2000)

                ' Math.Abs makes the net total independent of the sign stored for returns: sales
                ' of 10,000 and returns of −2,000 print 8,000.
                PrinterControl.PrinterPrint("합계: " & Format(sSaleTotal - Math.Abs(sCancel), "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterPrint(vbCrLf)   '한줄
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            If OPT_PrtPointVeiw = "True" Then

                ' Points are read with a separate scalar query on the customer's curnpoint at
                ' print time.
                vPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"))

                PrinterControl.PrinterPrint("누적포인트: " & Format(vPoint, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)


            End If
            If OPT_PrtToipVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' Index 0 labels the amount as paid out and other indexes as received; both
                    ' print the amount without the discount.
                    PrinterControl.PrinterPrint("당일출금액: " & Format(sTSiGum - sNoneS, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("당일입금액: " & Format(sTSiGum - sNoneS, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If

                If sNoneS <> 0 Then
                    PrinterControl.PrinterPrint("당일할인액: " & Format(sNoneS, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If

            If OPT_PrtOldMisuVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance works today's activity back out of the current balance.
                    ' Example: Misu1 50,000, sales 10,000, returns −2,000 and payments 3,000 give
                    ' 50,000 − 10,000 + 2,000 + 3,000 = 45,000.
                    PrinterControl.PrinterPrint("전  미불액: " & Format(Misu1 - sSaleTotal - sCancel + sTSiGum, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("전  미수액: " & Format(Misu1 - sSaleTotal - sCancel + sTSiGum, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If


            If OPT_PrtNowMisuVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is Misu1 as read from the customer row, with no
                    ' adjustment for the rows printed here.
                    PrinterControl.PrinterPrint("현  미불액: " & Format(Misu1, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("현  미수액: " & Format(Misu1, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If

            End If

            '하단메모
            If OPT_PrtBottMemo <> "" Then

                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)

            End If


            '*******************************
            '서명란 출력 2020-08-28
            If OPT_PrtSainVeiw = "True" Then
                ' The signature block surrounds a larger "서명 :" label with blank lines to leave
                ' room for a handwritten signature.
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("서명 : " & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' The printer feeds the number of blank lines set in OPT_PrtBlank before the code
            ' waits for completion.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))
            ' The result is read only after the printer has finished all queued output. Codes
            ' 999, 1017 and 1018 close the port here; Finally closes it for any other code.
            resultcode = PrinterControl.PrinterWaitComplete()
            ' The font language is set back only on this normal path; an earlier exception skips
            ' this step.
            PrinterControl.PrinterSetFontLang(2012)


            ' Codes 1017 and 1018 show a message box after closing the port, while 999 closes it
            ' without a message.
            If resultcode = 999 Then
                PrinterControl.PrinterClose()

            ElseIf resultcode = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")

            ElseIf resultcode = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

            ' Exit Sub still runs Finally, which closes the port for any result code not handled
            ' above.
            Exit Sub

        Catch ex As Exception
            ' Any exception, whether from indexing a short server reply or from the printer calls,
            ' is shown as a message; by then the receipt may be partly printed.
            MyMsgBox(ex.Message, "")
        Finally
            ' resultcode stays 0 if the wait was never reached, so an exception after the printer
            ' was opened still closes the port here.
            If bPrtOpen AndAlso resultcode <> 999 AndAlso resultcode <> 1017 AndAlso resultcode <> 1018 Then
                PrinterControl.PrinterClose()
            End If

        End Try

    End Sub
#End Region

End Class
