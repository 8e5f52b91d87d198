' Prints a sales or purchase slip for one customer on a receipt printer driven through
' PrinterControl. It first makes three server requests through SendDataToServer: the issuing
' office's details, the customer's details and balances, and today's payment or receipt totals for
' that customer. Any failed request aborts before the printer is opened. After that it prints
' optional title, party, item, total, balance, memo and signature sections, each switched by an
' OPT_ string flag compared with "True". The grid rows in DGTrade are printed in two passes,
' non-negative quantities first and then negative ones, while running totals are built up. The
' printer is closed and the font language reset on every exit path.
Imports System.IO

Partial Public Class FrmInput
    Inherits Form

    ''' <summary>
    ''' Reads txtCcode for the customer, i_cbWhere for the trade direction (index 1 is treated as
    ''' purchase, other indexes as sale), and the DGTrade grid with xDataTable for the item rows.
    ''' All three server reads finish before PrinterOpen, so a failed read never leaves a
    ''' half-printed slip.
    ''' </summary>
    Private Sub Prt_STM_Series_Box()
        Dim Gaesu, Gong, ToDalPan As Double
        Dim iRow, iCol As Integer
        Dim PrtResult As Long 'Return Value
        Dim sTmp As String
        Dim lngBatch As Long  '일괄출력옵션에서 진하게 출력할 것을 위해서..
        Dim X, i, nCol As Integer
        Dim sCName, sCBosh, sCUpttae, sCuptjong, sCuseH, sCTEL, sCFAX As String
        Dim sSAupIlja, BDanWi, BPanMaeAmt, BBar, BBarNo, BBarNo2 As String
        Dim BPanMae, BakPanMae, dVAT_1_total, GongTotal As Double
        Dim SOcode As String
        Dim LastDate, LastTime As String
        Dim lCYear, lCMonth, lCDay, lCHour, lCMinute As Long
        Dim lSYear, lSMonth, lSDay, lSHour, lSMinute As Long
        Dim Data() As Byte

        Dim sCLastDate As String
        '&& Mise & Balance
        Dim dToip_Amt, dTot_Toip_Amt, dMisu_Amt, dTot_Misu_Amt As Double
        Dim sSQL, sRet As String
        Dim sCCode, sCName2, sCCeo, sCEmail, sCpart As String
        Dim dCur_Baln_Buy, dCur_Baln_Sale, dBalance As Double

        Dim iPrintCnt, iPrintSubCnt As Integer

        Dim sTTTT As String
        Dim sGong() As String
        Dim dGongPanMaenac, gonggaesu, dblPrintdc As Double
        Dim udanwi, usaupname, ubokchung As String
        Dim unocode, uname, uceoname, uaddr1, uaddr2, uaddr3, upan, utel1 As String
        Dim utel2, ucompsn, uname2, utel As String

        Dim sBarcode, sBarcode2 As String
        Dim nReturn As Integer
        ' Set only once PrinterOpen has been called, and cleared again when a completion code
        ' branch closes the printer itself. The Finally block uses it so the printer is closed
        ' exactly once on every path.
        Dim bPrinterOpen As Boolean = False
        Dim dblCreditLine As Double    '여신한도 대체

        Dim Batch_Toi_Amt, Batch_Toi_Fax As String
        Dim BIT_Amt, BIT_Fax, Total_Toi_Fax As Double

        Dim MisuSale, NowMisuSale As Double

        Dim QrCode_Opt As String, Sign_Opt As String
        Dim nPos As Integer

        lngBatch = 0
        nReturn = 0
        Data = New Byte(2) {}
        Try
            ' The language code set here is switched back to 2012 both after printing completes
            ' and in Finally, so other printing code never inherits this setting.
            PrinterControl.PrinterSetFontLang(2013)

            '회사정보
            sTmp = ""
            ' Each request is a tab-separated header (login id, user code, "002" and a request
            ' number) followed by a carriage return and the SQL text. Quotes inside the user code
            ' are doubled so the literal cannot break out of the string.
            sTmp = sTmp + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" & vbCr
            ' With the option at 0 the office is found through the logged-in user's ocode. Any
            ' other value is used directly as the office code.
            If (SelectGongOfficeCode_Opt = 0) Then
                sTmp = sTmp + " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sTmp = sTmp + " FROM local_user AS u "
                sTmp = sTmp + " LEFT JOIN office AS o ON u.ocode = o.code "
                sTmp = sTmp + " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                ' The constant 1 takes the place of u.name so both queries return seven columns in
                ' the same positions, and the index reads below work for either branch.
                sTmp = sTmp + " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sTmp = sTmp + " FROM office"
                sTmp = sTmp + " WHERE code = '" & (SelectGongOfficeCode_Opt).ToString() & "' "
            End If
            sRet = SendDataToServer(sTmp)

            ' The server reply marks failure with a leading "e". On success the first character is
            ' dropped and the rest is split on tabs, so fields are read purely by position and
            ' must match the SELECT column order.
            If sRet.Substring(0, 1) <> "e" Then
                sRet = sRet.Substring(1)
                sGong = sRet.Split(vbTab)
                ' The staff name comes from the logged-in session rather than from column 0, which
                ' the office-code branch fills with a constant anyway.
                uname = g_sUsername

                ' Index 1 is the compname column and index 2 is ceoname. They are printed below on
                ' the party line and the representative line respectively.
                uceoname = sGong(1)
                usaupname = sGong(2)

                uaddr1 = sGong(3)
                uaddr2 = sGong(4)

                utel = sGong(5)
                ucompsn = sGong(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            '거래처 정보
            sTmp = ""
            sTmp = sTmp + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "8" & vbCr
            ' Split indexes follow this column list: 0 name, 1 ceo, 2 and 3 address, 4 phone, 5
            ' buy balance, 6 sale balance, 7 part.
            sTmp = sTmp + " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sTmp = sTmp + " , part "
            sTmp = sTmp + " FROM customer "
            sTmp = sTmp + " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            ' Customers with part 9 are left out, so such a code gets no row from this query.
            sTmp = sTmp + " AND part <> 9 "

            sRet = SendDataToServer(sTmp)
            If sRet.Substring(0, 1) <> "e" Then
                sRet = sRet.Substring(1)
                sGong = sRet.Split(vbTab)
                sCName = sGong(0)
                sCBosh = sGong(1)
                sCUpttae = sGong(2)
                sCuptjong = sGong(3)
                sCTEL = sGong(4)
                ' Assigning the text field to an Integer converts it implicitly. Text that is not
                ' a number throws, and the Catch block then reports the error.
                nCol = sGong(7)
                ' With the offset option on and part 2, the balance is netted. For example, a sale
                ' balance of 500,000 and a buy balance of 200,000 give 300,000. Otherwise a
                ' purchase shows the buy balance and a sale shows the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" And nCol = 2 Then
                    dBalance = Val(sGong(6)) - Val(sGong(5))
                Else
                    '수정시에 회사와 거래처가 반대이었음....
                    If i_cbWhere.SelectedIndex = 1 Then
                        dBalance = Val(sGong(5))
                    Else
                        dBalance = Val(sGong(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            '입금액
            sTmp = ""
            ' Sums today's money movements for this customer and office. ifnull makes both sums 0
            ' when no rows match, so the later arithmetic always has numbers.
            sTmp = sTmp + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "2" & vbCr
            If (i_cbWhere.SelectedIndex = 1) Then
                ' A purchase slip sums the payment table and a sale slip sums the receive table,
                ' keeping money flow in line with trade direction.
                sTmp = sTmp + " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                sTmp = sTmp + " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            sTmp = sTmp + " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            sTmp = sTmp + " AND ocode = " & g_nOcode
            ' "Today" comes from the local clock on this device, not from the server.
            sTmp = sTmp + " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            sRet = SendDataToServer(sTmp)

            If sRet.Substring(0, 1) <> "e" Then
                sRet = sRet.Substring(1)
                sGong = sRet.Split(vbTab)
                ' The deposit total includes the discount so the prior-balance formula can add
                ' back everything settled today. For example, an amount of 100,000 and a dc of
                ' 5,000 give dToip_Amt = 105,000 and dblPrintdc = 5,000.
                dToip_Amt = Val(sGong(0)) + Val(sGong(1))
                dblPrintdc = Val(sGong(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            '--------------------------------------------------------------------------------------------------------------
            If OPT_PrtBold = "True" Then
                ' Added to 2000 in PrinterSetBold, this gives code 2002 with the bold option and
                ' 2000 without it. It is applied only from the customer block onward.
                lngBatch = 2
            Else
                lngBatch = 0
            End If

            ' Opened only after every server read has succeeded. The flag is set right away so an
            ' exception in any print call still closes the printer in Finally.
            Call PrinterControl.PrinterOpen()    'Open the Printer
            bPrinterOpen = True

            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            PrinterControl.PrinterSetFontLang(2013)

            PrinterControl.PrinterSetSpacingLine(50)
            If OPT_PrtTitleVeiw = "True" Then
                '제목영역
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003)
                PrinterControl.PrinterSetFontSize(2004, 2005)
                PrinterControl.PrinterSetAlign(2101)
                If g_eBSG = enmBuySellGubun.BSG_주문 Then '주문장
                    PrinterControl.PrinterPrint("주 문 서" & vbCrLf)
                Else      '주문장이 아닐 경우
                    ' Order slips always get their fixed heading. Otherwise list printing uses a
                    ' fixed heading and normal printing uses the configured OPT_PrtTitle text.
                    PrinterControl.PrinterPrint(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & vbCrLf)
                End If
            End If
            ' The warning line is printed only for a non-order slip outside list printing when
            ' m_bSendSuccess is False. This makes an unsent slip visible on paper.
            If Not g_eBSG = enmBuySellGubun.BSG_주문 And Not g_bListPrinting AndAlso Not m_bSendSuccess Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint("전송누락발생!!!" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterLineFeed(1)   '한줄 띄워주기

            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterLineFeed(1)   '한줄 띄워주기
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            '본사
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                ' The party roles swap with trade direction. On a purchase the own office is
                ' printed as the receiving party, and on a sale it is printed as the supplier.
                If (i_cbWhere.SelectedIndex = 1) Then
                    '거래처정보
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & uceoname & vbCrLf)
                Else
                    '자사정보
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & uceoname & vbCrLf)
                End If

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' usaupname holds the ceoname column, so this line shows the office's
                ' representative.
                PrinterControl.PrinterPrint("대  표  자: " & usaupname & vbCrLf)    '대표자
                PrinterControl.PrinterPrint("담  당  자: " & uname & vbCrLf)    '회사담당자
                ' The staff phone line and the phone number line both print utel, which is the
                ' office telno1 column.
                PrinterControl.PrinterPrint("담당자  hp: " & utel & vbCrLf)    '회사담당자
                PrinterControl.PrinterPrint("주      소: " & uaddr1 & uaddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & utel & vbCrLf)    '전화번호

            End If

            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' Bold state set here stays in effect for all later lines, because nothing in this
                ' method resets it.
                PrinterControl.PrinterSetBold(2000 + lngBatch)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                '거래처
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                ' The customer always takes the role opposite to the own office in the block
                ' above: supplier on a purchase, receiving party on a sale.
                If (i_cbWhere.SelectedIndex = 1) Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sCName & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sCName & vbCrLf)
                End If
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & sCBosh & vbCrLf)
                ' sCUpttae and sCuptjong hold the addr1 and addr2 columns, which are joined here
                ' into one address line.
                PrinterControl.PrinterPrint("주      소: " & sCUpttae & sCuptjong & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & sCTEL & vbCrLf)

            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            ' The section heading follows the same i_cbWhere rule as the balances and payment
            ' table: index 1 means purchase, any other index means sale.
            If (i_cbWhere.SelectedIndex = 1) Then
                PrinterControl.PrinterPrint("매      입" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("판      매" & vbCrLf)
            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' These header lines are governed by the same two flags as the per-row lines in both
            ' loops, so headers and body always match.
            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명/규격                 단가" & vbCrLf)
            End If
            If OPT_PrtSale2 = "True" Then
                PrinterControl.PrinterPrint("박스/낱개/총수량            금액" & vbCrLf)
            End If


            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            '-- 바코드 1 -----------------------------------------------------------------------------------------------------------------------------



            Dim itmCount As Integer
            Dim dblSubTotal, SaleGongDblTotal_pm, SaleGongDblTotal_mp As Double
            Dim strGong As String, strToch As String, ToJeongYong As String
            Dim nToch, nGong, DongJang As Integer

            dblSubTotal = 0
            GongTotal = 0
            SaleGongDblTotal_pm = 0
            SaleGongDblTotal_mp = 0
            itmCount = 0
            DongJang = 0

            dVAT_1_total = 0

            BPanMae = 0
            BakPanMae = 0

            Dim BDan, BQty, BAmt, dAssort, dVAT_1 As Double
            Dim BCode, sBarcode1, BName, BBarNo1 As String

            Dim SaleMonth, SaleYear As Integer
            Dim TotSMaemul, TotSPanMaeamt, TotMaemul, TotpanMaeamt As Double

            '매출출력시작 20070627
            For X = 0 To xDataTable.Rows.Count - 1
                ' The loop runs over xDataTable's row count but reads cells from DGTrade, so the
                ' grid must have a matching row for each table row. This first pass takes zero and
                ' positive quantities from column 6. Negative ones are left for the return pass
                ' below.
                If Val(DGTrade.Item(X, 6)) >= 0 Then
                    ' Column 6 is the total quantity, column 5 the piece count, column 4 the box
                    ' count and column 7 the unit price. The amount, VAT and supply value come
                    ' from the named column constants.
                    Gaesu = Val(DGTrade.Item(X, 6))
                    Gong = Val(DGTrade.Item(X, 5))
                    ToDalPan = Val(DGTrade.Item(X, 4))
                    BDan = Trim(DGTrade.Item(X, 7).ToString())
                    dAssort = Trim(DGTrade.Item(X, COL_E할일액_수발주구분.ToString))
                    BPanMae = Val(DGTrade.Item(X, COL_E합계액.ToString))
                    dVAT_1 = Val(DGTrade.Item(X, COL_E부가세))

                    ' VAT and supply value are added up in both passes, so their totals cover
                    ' normal and return rows alike.
                    dVAT_1_total = dVAT_1_total + Val(DGTrade.Item(X, COL_E부가세))
                    GongTotal = GongTotal + Val(DGTrade.Item(X, COL_E공급가액))

                    ' Only non-negative-quantity rows add here. Return amounts are kept apart in
                    ' SaleGongDblTotal_mp so they can be shown separately.
                    SaleGongDblTotal_pm = SaleGongDblTotal_pm + BPanMae

                    ' The quantity total is net across both passes. For example, rows of 10 and 5
                    ' plus a return of -2 give 13.
                    BakPanMae = BakPanMae + Val(Gaesu)

                    '''''''-- 바코드2 --------------------------------------------------------------------------------------------------
                    BPanMaeAmt = ModString.HLeft(DGTrade.Item(X, 2), COL_E거래처코드, False)
                    ' With this option on, the spec part is left blank and only the name is
                    ' printed before the slash.
                    If OPT_PrtNotNorm = "True" Then
                        BBarNo2 = ModString.HLeft("", 9, False)
                    Else
                        BBarNo2 = ModString.HLeft(DGTrade.Item(X, 3), 9, False)
                    End If

                    '''''''-- 바코드 2-------------------------------------------

                    BBar = ModString.HLeft(DGTrade.Item(X, COL_E바코드), COL_E셋트상품셋트명처리, False)

                    ' Line one is "name/spec" fitted to a field whose width is the COL_E비고
                    ' constant. The unit price is then right-aligned with PadLeft to the width of
                    ' another column constant.
                    sTmp = ModString.HLeft(DGTrade.Item(X, 2) & "/" & BBarNo2, COL_E비고, False)
                    ' Line two is "box/piece/total" built from columns 4, 5 and 6, followed by the
                    ' right-aligned line amount. It matches the second header line.
                    sCLastDate = ModString.HLeft(Val(DGTrade.Item(X, 4)).ToString & "/" & Val(DGTrade.Item(X, 5)).ToString & "/" & Val(DGTrade.Item(X, 6)).ToString, COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        PrinterControl.PrinterPrint(sTmp & Format(BDan, "#,##0.###").PadLeft(COL_E할일액_수발주구분) & vbCrLf)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(sCLastDate & Format(BPanMae, "#,##0.###").PadLeft(COL_E바코드) & vbCrLf)
                    End If

                    ' An optional rule after each item gives separate rows on the slip.
                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000, 2000)
                        PrinterControl.PrinterSetAlign(2100)
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If
                    '매출출력끝 20070627
                    itmCount += 1
                End If

            Next


            '마이너스 제품
            For X = 0 To xDataTable.Rows.Count - 1
                ' The return pass uses the same layout as the first loop, so returns always print
                ' after every normal item, whatever their grid order.
                If Val(DGTrade.Item(X, 6)) < 0 Then

                    Gaesu = Val(DGTrade.Item(X, 6))
                    Gong = Val(DGTrade.Item(X, 5))
                    ToDalPan = Val(DGTrade.Item(X, 4))
                    BDan = Trim(DGTrade.Item(X, 7).ToString())
                    dAssort = Trim(DGTrade.Item(X, COL_E할일액_수발주구분.ToString))
                    BPanMae = Val(DGTrade.Item(X, COL_E합계액.ToString))
                    dVAT_1 = Val(DGTrade.Item(X, COL_E부가세))

                    dVAT_1_total = dVAT_1_total + Val(DGTrade.Item(X, COL_E부가세))
                    GongTotal = GongTotal + Val(DGTrade.Item(X, COL_E공급가액))


                    ' Amounts of negative-quantity rows collect here. They are later combined with
                    ' the normal total either by adding them or by subtracting their absolute
                    ' value.
                    SaleGongDblTotal_mp = SaleGongDblTotal_mp + BPanMae

                    BakPanMae = BakPanMae + Val(Gaesu)

                    '''''''-- 바코드2 --------------------------------------------------------------------------------------------------
                    BPanMaeAmt = ModString.HLeft(DGTrade.Item(X, 2), COL_E거래처코드, False)
                    If OPT_PrtNotNorm = "True" Then
                        BBarNo2 = ModString.HLeft("", 9, False)
                    Else
                        BBarNo2 = ModString.HLeft(DGTrade.Item(X, 3), 9, False)
                    End If

                    '''''''-- 바코드 2-------------------------------------------

                    BBar = ModString.HLeft(DGTrade.Item(X, COL_E바코드), COL_E셋트상품셋트명처리, False)

                    sTmp = ModString.HLeft(DGTrade.Item(X, 2) & "/" & BBarNo2, COL_E비고, False)
                    sCLastDate = ModString.HLeft(Val(DGTrade.Item(X, 4)).ToString & "/" & Val(DGTrade.Item(X, 5)).ToString & "/" & Val(DGTrade.Item(X, 6)).ToString, COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        PrinterControl.PrinterPrint(sTmp & Format(BDan, "#,##0.###").PadLeft(COL_E할일액_수발주구분) & vbCrLf)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(sCLastDate & Format(BPanMae, "#,##0.###").PadLeft(COL_E바코드) & vbCrLf)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000, 2000)
                        PrinterControl.PrinterSetAlign(2100)
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If
                    '매출출력끝 20070627
                    DongJang += 1
                End If
            Next

            ' This plain sum feeds the prior-balance formula. For example, 120,000 + (-20,000) =
            ' 100,000.
            dblSubTotal = SaleGongDblTotal_pm + SaleGongDblTotal_mp

            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' Prints the net quantity total, so returns reduce it.
                PrinterControl.PrinterPrint("총수량합계: " & Format(BakPanMae, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ' Math.Abs makes the returns subtract whatever sign the return amounts carry. For
                ' example, 120,000 normal and -20,000 returns print 100,000, and so would +20,000
                ' returns. The item count adds both passes.
                PrinterControl.PrinterPrint("소계(품목수량" & (itmCount + DongJang).ToString.PadLeft(2) & "건):" & Format((SaleGongDblTotal_pm - Math.Abs(SaleGongDblTotal_mp)), "#,##0.###").PadLeft(COL_E바코드) & vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint("정상매출액: " & Format(SaleGongDblTotal_pm, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                PrinterControl.PrinterPrint("반품매출액: " & Format(SaleGongDblTotal_mp, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ' Supply value and VAT are the column sums from both passes. They are printed as
                ' stored, not recomputed from the total.
                PrinterControl.PrinterPrint("공급가액: " & Format(GongTotal, "#,##0.###").PadLeft(22) & vbCrLf)    '공급가액
                PrinterControl.PrinterPrint("부 가 세: " & Format(dVAT_1_total, "#,##0.###").PadLeft(22) & vbCrLf)    '부가세

                PrinterControl.PrinterSetFontSize(2004, 2000)
                ' The grand total uses the same formula as the subtotal and is printed in the
                ' larger font size.
                PrinterControl.PrinterPrint("합계: " & Format((SaleGongDblTotal_pm - Math.Abs(SaleGongDblTotal_mp)), "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf)    '   합계금액
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            End If

            '--------------------------------------------------------------------------------------------
            If g_bListPrinting = False Then
                ' The customer's point balance is read with a separate server query. It is stored
                ' in dCur_Baln_Buy only for printing.
                If OPT_PrtPointVeiw = "True" Then         ' 포인트적립금
                    dCur_Baln_Buy = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    PrinterControl.PrinterPrint("누적포인트: " & Format(dCur_Baln_Buy, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                End If

                If OPT_PrtToipVeiw = "True" Then

                    If i_cbWhere.SelectedIndex = 1 Then
                        ' dToip_Amt includes the discount, so taking dblPrintdc off prints just
                        ' the amount moved. For example, 105,000 - 5,000 = 100,000.
                        PrinterControl.PrinterPrint("당일출금액: " & Format(dToip_Amt - dblPrintdc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)    '출금액
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(dToip_Amt - dblPrintdc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)    '입금액
                    End If

                    ' The discount line appears only when today's discount is non-zero.
                    If dblPrintdc <> 0 Then
                        PrinterControl.PrinterPrint("당일할인액: " & Format(dblPrintdc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)    '할인액
                    End If
                End If

                ' The prior balance is rebuilt from the current one by taking off this slip's
                ' total and adding back today's settlements. For example, a balance of 300,000
                ' with a slip of 100,000 and 50,000 paid gives 300,000 - 100,000 + 50,000 =
                ' 250,000. It is printed only when i_cbWhere is not at index 0.
                If OPT_PrtOldMisuVeiw = "True" And Not i_cbWhere.SelectedIndex = 0 Then   '전미수액
                    If (i_cbWhere.SelectedIndex = 1) Then
                        PrinterControl.PrinterPrint("전  미불액: " & Format(dBalance - dblSubTotal + dToip_Amt, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("전  미수액: " & Format(dBalance - dblSubTotal + dToip_Amt, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If

                End If
                If OPT_PrtNowMisuVeiw = "True" Then
                    If (i_cbWhere.SelectedIndex = 1) Then
                        ' The current balance is the figure chosen from the customer query,
                        ' already netted when the offset option applied.
                        PrinterControl.PrinterPrint("현  미불액: " & Format(dBalance, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)    '현미수액
                    Else
                        PrinterControl.PrinterPrint("현  미수액: " & Format(dBalance, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)    '현미수액
                    End If
                End If

                'MEMO
                If OPT_PrtBottMemo = "" Then
                Else
                    ' An empty bottom memo option prints nothing. Any other text is printed below
                    ' a rule.
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)
                End If

                '서명
                If OPT_PrtSainVeiw = "True" Then
                    '서명
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("서     명" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)

                    Dim sCH_img As Boolean
                    sCH_img = False

                    ' The stored signature image is printed only when every condition holds: a
                    ' positive m_signNID, the bitmap file exists, both image options are on, and
                    ' the load call returns 999.
                    If m_signNID > 0 Then
                        If File.Exists("\Sign.bmp") Then
                            If OPT_bSIGN_IMG = True Then
                                If OPT_PrtPDASign Then
                                    If PrinterControl.PrinterLoadImageFile("\Sign.bmp") = 999 Then
                                        PrinterControl.PrinterSetAlign(2101)
                                        PrinterControl.PrinterImage(2300)
                                        sCH_img = True
                                    Else
                                        ' In every case where the image is not printed, three
                                        ' blank lines are left as space for a handwritten
                                        ' signature.
                                        PrinterControl.PrinterPrint(vbCrLf)
                                        PrinterControl.PrinterPrint(vbCrLf)
                                        PrinterControl.PrinterPrint(vbCrLf)
                                    End If
                                Else
                                    PrinterControl.PrinterPrint(vbCrLf)
                                    PrinterControl.PrinterPrint(vbCrLf)
                                    PrinterControl.PrinterPrint(vbCrLf)
                                End If
                            Else
                                PrinterControl.PrinterPrint(vbCrLf)
                                PrinterControl.PrinterPrint(vbCrLf)
                                PrinterControl.PrinterPrint(vbCrLf)
                            End If
                        Else
                            PrinterControl.PrinterPrint(vbCrLf)
                            PrinterControl.PrinterPrint(vbCrLf)
                            PrinterControl.PrinterPrint(vbCrLf)
                        End If
                    Else
                        PrinterControl.PrinterPrint(vbCrLf)
                        PrinterControl.PrinterPrint(vbCrLf)
                        PrinterControl.PrinterPrint(vbCrLf)
                    End If
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                End If
            ElseIf OPT_PrintMemo = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' Feeds the configured number of blank lines before the cut. Val turns non-numeric
            ' option text into 0, so nothing is fed in that case.
            PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank)))
            ' Blocks until the printer reports completion. The returned code decides below whether
            ' the printer is closed here or in Finally.
            nReturn = PrinterControl.PrinterWaitComplete()
            ' For codes 999, 1017 and 1018 the branches below close the printer themselves, so the
            ' flag is cleared to stop Finally closing it a second time. Any other code leaves the
            ' flag set and Finally does the closing.
            bPrinterOpen = Not (nReturn = 999 Or nReturn = 1017 Or nReturn = 1018)
            PrinterControl.PrinterSetFontLang(2012)
            If nReturn = 999 Then
                PrinterControl.PrinterClose()
                Return
            End If
            If nReturn = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Return
            End If
            ' After this close control falls through to the end of the Try block, which has the
            ' same effect as the Return in the branches above.
            If nReturn = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch ex As Exception
            ' Any exception, including a failed numeric conversion of server or grid text, is
            ' shown to the user instead of being raised further.
            MsgBox(ex.Message)
        Finally
            ' Runs after the early Returns as well. The font language is reset even when the
            ' printer was never opened.
            If bPrinterOpen Then PrinterControl.PrinterClose()
            PrinterControl.PrinterSetFontLang(2012)
        End Try
    End Sub

End Class
