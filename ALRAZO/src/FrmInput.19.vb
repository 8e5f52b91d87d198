' Prints a trade slip for the customer in txtCcode on the PDA printer from the rows of the DGTrade
' grid. Three server queries run first: one for the issuing office, one for the customer's balance
' and one for today's payment or receive totals. Any reply starting with "e" shows a message and
' returns before the printer is opened. After that it prints option-controlled header blocks, then
' one pass for rows with quantity zero or above and a second pass for negative-quantity rows, each
' with its own subtotal. Grand totals, balances, a memo and a signature area follow, and then it
' waits for the job and closes the printer. Font language 2013 is set for the job, and the Finally
' block always sets it back to 2012.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System
Imports System.Data.SqlTypes
Imports System.Data.SqlServerCe
Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing
Imports MttCommon
Imports PDAAPICOM

Partial Public Class FrmInput
	    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Needs txtCcode to hold the customer code and i_cbWhere to pick the side: index 1 uses the
	''' payment table and the 매입/미불 labels, and any other index uses receive and 판매/미수. Rows are
	''' counted from xDataTable but read from DGTrade, so both must have the same row count. The
	''' OPT_ settings are strings and a block prints only when its setting equals "True".
	''' </summary>
	Private Sub Prt_STM_Series_2Line()
        Dim PrintBatSale As Double
        Dim PrintBeforeValue As Double
        ' Despite its name, this adds up the quantity column over both passes and is printed as
        ' the total quantity.
        Dim PrintBeforeMisulValuesum As Double
        '출력물
        Dim PrintCode, PrintDate, PrintBuySale As Double
        Dim PrintQty As Double
        Dim PrintSalesum As Double
        ' Holds the net amount of the slip, the sale subtotal plus the return subtotal. It is
        ' later used to work back from the current balance to the earlier one.
        Dim PrintTotalQty As Double
        Dim PrintSalesum2 As Double
        Dim DT_GridTmp2(2) As Byte
        Dim nResult As Integer
        Dim PrintIdx As Integer
        Dim PrintCnt As Integer
        Dim PrintName As String
        Dim PrintBarcode As String
        Dim PrintBarValue As String = ""
        Dim nBoldType As Long
        Dim Print_sqlResult As String
        Dim TmpString_sql As String
        Dim PrtCustName As String
        Dim PrtCustCeo As String
        Dim PrtCustAddr1 As String
        Dim PrtCustAddr2 As String
        Dim PrtCustOfficetel As String
        Dim PrtCompName As String
        Dim PrtCeoname As String
        Dim PrtAddr1 As String
        Dim PrtAddr2 As String
        Dim PrtCompsn As String
        Dim PrtMobile As String
        Dim PrtUserName As String
        ' Today's amount plus discount from the payment or receive table, so the discount is
        ' counted in it once.
        Dim PrtToipAmount As Double
        Dim PrtToipDc As Double
        ' The customer's balance as stored on the server now, so it already includes this slip and
        ' today's payments.
        Dim PrtNowMisul As Double
        Dim PrtOldMisul As Double
        Dim PrtPoint As Double
        Dim ReturnVal() As String
        Dim OLD_SealType As Integer
        ' Is True only between PrinterOpen and the final PrinterClose, so the Catch closes the
        ' printer just when a job is still open.
        Dim bPrinterOpen As Boolean = False
        Try

            ' Set before the queries, and the Finally block sets 2012 again, so every exit leaves
            ' the language at 2012, including the early Returns.
            PrinterControl.PrinterSetFontLang(2013)

            TmpString_sql = ""
            ' Each request starts with a header line of login ID, user code, "002" and a request
            ' number, separated by tabs and ended by vbCr. The SQL follows.
            TmpString_sql = TmpString_sql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' With no office code chosen, the office comes through the logged-in user's ocode.
            ' Otherwise the chosen office row is read directly, and the first column becomes the
            ' constant 1.
            If SelectGongOfficeCode_Opt = 0 Then
                TmpString_sql = TmpString_sql & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                TmpString_sql = TmpString_sql & " FROM local_user AS u "
                TmpString_sql = TmpString_sql & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so a quote in the user code can't end the SQL string
                ' literal.
                TmpString_sql = TmpString_sql & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                TmpString_sql = TmpString_sql & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                TmpString_sql = TmpString_sql & " FROM office"
                TmpString_sql = TmpString_sql & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If
            ' A reply whose first character is "e" counts as failure. Any other reply has that
            ' first character dropped and the rest split on tabs into one value per selected
            ' column.
            Print_sqlResult = SendDataToServer(TmpString_sql)
            If Print_sqlResult.Substring(0, 1) <> "e" Then
                Print_sqlResult = Print_sqlResult.Substring(1)
                ReturnVal = Print_sqlResult.Split(ControlChars.Tab)
                ' ReturnVal(0) is skipped. The staff name comes from g_sUsername, and fields 1 to
                ' 6 map in select order.
                PrtUserName = g_sUsername             ' 1:담당자
                PrtCompName = ReturnVal(1)    ' 업체명
                PrtCeoname = ReturnVal(2)    ' 대표자
                PrtAddr1 = ReturnVal(3)    ' 주소1
                PrtAddr2 = ReturnVal(4)    ' 주소2
                PrtMobile = ReturnVal(5)    ' 운영자 핸드폰
                PrtCompsn = ReturnVal(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            TmpString_sql = ""
            TmpString_sql = TmpString_sql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            TmpString_sql = TmpString_sql & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            TmpString_sql = TmpString_sql & " , part "
            TmpString_sql = TmpString_sql & " FROM customer "
            TmpString_sql = TmpString_sql & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            ' Customer rows with part 9 are excluded, and part comes back as field 7.
            TmpString_sql = TmpString_sql & " AND part <> 9 "
            Print_sqlResult = SendDataToServer(TmpString_sql)
            If Print_sqlResult.Substring(0, 1) <> "e" Then
                Print_sqlResult = Print_sqlResult.Substring(1)
                ReturnVal = Print_sqlResult.Split(ControlChars.Tab)

                PrtCustName = ReturnVal(0)
                PrtCustCeo = ReturnVal(1)
                PrtCustAddr1 = ReturnVal(2)
                PrtCustAddr2 = ReturnVal(3)
                PrtCustOfficetel = ReturnVal(4)
                ' CInt throws if the part field is not numeric, and the Catch then shows the
                ' message. No printer is open yet at this point.
                OLD_SealType = CInt(ReturnVal(7))

                ' With the offset option on and part 2, the balance is the sale balance minus the
                ' buy balance. For example, 50,000 minus 20,000 gives 30,000. Otherwise only one
                ' side's balance is used, chosen by i_cbWhere.
                If OPT_PrtOffsetMisuVeiw = "True" And OLD_SealType = 2 Then
                    PrtNowMisul = Val(ReturnVal(6)) - Val(ReturnVal(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        PrtNowMisul = Val(ReturnVal(5))
                    Else
                        PrtNowMisul = Val(ReturnVal(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            TmpString_sql = ""
            ' Today's totals come from payment on the index 1 side and from receive otherwise. The
            ' filter is this customer, office g_nOcode and today's date.
            TmpString_sql = TmpString_sql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            If i_cbWhere.SelectedIndex = 1 Then
                ' ifnull turns the SUM of no rows into 0, so both fields are always numeric.
                TmpString_sql = TmpString_sql & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                TmpString_sql = TmpString_sql & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            TmpString_sql = TmpString_sql & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            TmpString_sql = TmpString_sql & " AND ocode = " & g_nOcode
            ' The match works only when dealdate is stored as text in the same yyyy-MM-dd form.
            TmpString_sql = TmpString_sql & " AND dealdate = '" & VB.Format(VB.Now, "yyyy-MM-dd") & "' "

            Print_sqlResult = SendDataToServer(TmpString_sql)
            If Print_sqlResult.Substring(0, 1) <> "e" Then
                Print_sqlResult = Print_sqlResult.Substring(1)
                ReturnVal = Print_sqlResult.Split(ControlChars.Tab)

                ' The amount includes the discount. For example, a receipt of 10,000 with a 500
                ' discount gives 10,500 here, and the deposit line later prints 10,500 minus 500,
                ' which is 10,000.
                PrtToipAmount = Val(ReturnVal(0)) + Val(ReturnVal(1))   '입금액
                PrtToipDc = Val(ReturnVal(1))     '할인액
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If
            ' Added to 2000 in PrinterSetBold, so the bold option sends 2002 and no bold sends
            ' 2000.
            If OPT_PrtBold = "True" Then nBoldType = 2 Else nBoldType = 0

            ' Every PrinterPrint call below needs this open job. The flag is set right after
            ' opening so any later exception still closes the printer.
            PrinterControl.PrinterOpen()
            bPrinterOpen = True

            PrinterControl.PrinterSetBarCodeHeight(50)      'BarCode Height
            PrinterControl.PrinterSetBarCodeWidth(2211)     'BarCode Width
            PrinterControl.PrinterSetBarcodeText(2222)      'BarCode Font
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetSpacingLine(50)

            ' An order always gets the fixed 주 문 서 title. Otherwise list printing uses 내 역 서, and
            ' any other slip uses the configured OPT_PrtTitle.
            If OPT_PrtTitleVeiw = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003) '3키 조정(한글)
                PrinterControl.PrinterSetFontSize(2004, 2005)
                PrinterControl.PrinterSetAlign(2101)

                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    PrinterControl.PrinterPrint("주 문 서" & vbCrLf)
                Else
                    PrinterControl.PrinterPrint(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & vbCrLf)
                End If
            End If

            ' The warning banner prints only on a slip that is not an order and not list printing,
            ' and only when m_bSendSuccess is False.
            If g_eBSG <> enmBuySellGubun.BSG_주문 And g_bListPrinting = False AndAlso m_bSendSuccess = False Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000) '3키 조정(한글)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint("전송누락발생!!!" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterLineFeed(1)
            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000) '3키 조정(한글)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterLineFeed(1)
                PrinterControl.PrinterPrint("발행  일시: " & VB.Format(VB.Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            ' Prints the issuing office. On the index 1 side it is labelled as the receiver, and
            ' otherwise as the supplier. The customer block below always takes the opposite role.
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                If i_cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & PrtCompName & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & PrtCompName & vbCrLf)
                End If

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & PrtCeoname & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & PrtUserName & vbCrLf)
                PrinterControl.PrinterPrint("담당자  hp: " & PrtMobile & vbCrLf)
                ' The two address fields are joined with no separator between them.
                PrinterControl.PrinterPrint("주      소: " & PrtAddr1 & PrtAddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & PrtMobile & vbCrLf)
            End If

            ' Prints the customer from the second query. This block also sets the bold level,
            ' which stays in effect for the rest of the slip.
            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + nBoldType)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)


                If i_cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & PrtCustName & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & PrtCustName & vbCrLf)
                End If

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & PrtCustCeo & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & PrtCustAddr1 & PrtCustAddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & PrtCustOfficetel & vbCrLf)
            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000) '2004
            PrinterControl.PrinterSetAlign(2101)
            ' The section heading follows the same index 1 rule as the table used for today's
            ' totals.
            If i_cbWhere.SelectedIndex = 1 Then
                PrinterControl.PrinterPrint("매      입" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("판      매" & vbCrLf)
            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' These headers match the first and second item lines printed for each row, so each
            ' one appears only when its line option is on.
            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명           수량       단가" & vbCrLf)
            End If

            If OPT_PrtSale2 = "True" Then
                PrinterControl.PrinterPrint("바코드                      금액" & vbCrLf)
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            Dim PrintSupportValue As Double
            Dim PrintTotalSaleValue As Double

            ' The totals restart on every call, and the two passes below add to them in turn.
            PrintSupportValue = 0
            PrintTotalQty = 0
            PrintSalesum = 0
            PrintSalesum2 = 0
            PrintCnt = 0
            PrintBeforeMisulValuesum = 0      '총수량
            PrintBeforeValue = 0              '공급가액
            PrtOldMisul = 0                   '부가세

            '판매부문 합계 및 프린트
            For PrintIdx = 0 To xDataTable.Rows.Count - 1
                ' First pass: rows whose quantity column (column 6) is zero or more. Val reads
                ' non-numeric text as 0, so such a row lands here. The second pass takes only
                ' negative quantities, so each row prints once.
                If Val(DGTrade.Item(PrintIdx, 6)) >= 0 Then
                    PrintQty = Val(DGTrade.Item(PrintIdx, 6)) 'Qty
                    PrintBatSale = Val(DGTrade.Item(PrintIdx, 5)) '단가
                    PrintCode = Val(DGTrade.Item(PrintIdx, 4)) '코드
                    ' Column 7 goes through CDbl, not Val, so an empty or non-numeric cell throws.
                    ' The Catch then closes the open printer.
                    PrintBuySale = CDbl(Trim(DGTrade.Item(PrintIdx, 7).ToString()))
                    PrintDate = Val(DGTrade.Item(PrintIdx, CInt(COL_E할일액_수발주구분.ToString())))

                    ' The line amount, VAT and supply value are read from the COL_E column
                    ' indexes. VAT and supply value add up across both passes.
                    PrintSupportValue = Val(DGTrade.Item(PrintIdx, CInt(COL_E합계액.ToString())))
                    PrintTotalSaleValue = Val(DGTrade.Item(PrintIdx, COL_E부가세))
                    PrtOldMisul = PrtOldMisul + Val(DGTrade.Item(PrintIdx, COL_E부가세))
                    PrintBeforeValue = PrintBeforeValue + Val(DGTrade.Item(PrintIdx, COL_E공급가액))

                    PrintSalesum = PrintSalesum + PrintSupportValue
                    PrintBeforeMisulValuesum = PrintBeforeMisulValuesum + Val(PrintQty)

                    ' The COL_E constants also serve here as character widths for HLeft and
                    ' PadLeft, so changing a column index also changes the print layout.
                    PrintName = HLeft(CStr(DGTrade.Item(PrintIdx, 2)), COL_E셋트상품셋트명처리, False)
                    If OPT_PrtNotNorm = "True" Then
                        PrintBarValue = HLeft("", COL_E셋트상품셋트명처리, False)
                    Else
                        PrintBarValue = HLeft(CStr(DGTrade.Item(PrintIdx, 3)), COL_E셋트상품셋트명처리, False)
                    End If
                    PrintBarcode = HLeft(CStr(DGTrade.Item(PrintIdx, COL_E바코드)), COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        ' A row whose VAT column is zero or less gets a "*" prefix. Its name is
                        ' then cut to a different width so the line keeps its length. The footer
                        ' note explains the star.
                        If PrintTotalSaleValue <= 0 Then
                            PrinterControl.PrinterPrint("*" & HLeft(PrintName, COL_E특별단가비고, False) & Format(PrintBatSale, "").PadLeft(5) & Format(PrintBuySale, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf)
                        Else
                            PrinterControl.PrinterPrint(PrintName & Format(PrintBatSale, "").PadLeft(5) & Format(PrintBuySale, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf)
                        End If
                    End If

                    If OPT_PrtSale2 = "True" Then
                        ' This is the second line of the item: the barcode followed by the line
                        ' amount, right-aligned.
                        PrinterControl.PrinterPrint(PrintBarcode & Format(PrintSupportValue, "#,##0.###").PadLeft(COL_E바코드) & vbCrLf)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000, 2000)
                        PrinterControl.PrinterSetAlign(2100)
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If

                    PrintCnt = PrintCnt + 1
                End If
            Next
            ' The subtotal prints only when at least one sale row printed, so a slip with only
            ' returns skips this block.
            If PrintCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterSetFont(2000, 2002, 2000, 2000, 2000) '3키 조정(한글)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("판매합계(" & PrintCnt.ToString.PadLeft(2) & "건):" & Format(PrintSalesum, "#,##0.###").PadLeft(COL_E합계액) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000) '3키 조정(한글)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            '반품부문 합계 및 프린트
            PrintCnt = 0
            ' Second pass: only rows with negative quantity. Its amounts go into PrintSalesum2,
            ' and PrintCnt starts again from zero.
            For PrintIdx = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade.Item(PrintIdx, 6)) < 0 Then
                    PrintQty = Val(DGTrade.Item(PrintIdx, 6)) 'Qty
                    PrintBatSale = Val(DGTrade.Item(PrintIdx, 5)) '단가
                    PrintCode = Val(DGTrade.Item(PrintIdx, 4)) '코드
                    PrintBuySale = CDbl(Trim(DGTrade.Item(PrintIdx, 7).ToString()))
                    PrintDate = Val(DGTrade.Item(PrintIdx, CInt(COL_E할일액_수발주구분.ToString())))

                    PrintSupportValue = Val(DGTrade.Item(PrintIdx, CInt(COL_E합계액.ToString())))
                    PrintTotalSaleValue = Val(DGTrade.Item(PrintIdx, COL_E부가세))
                    PrtOldMisul = PrtOldMisul + Val(DGTrade.Item(PrintIdx, COL_E부가세))
                    PrintBeforeValue = PrintBeforeValue + Val(DGTrade.Item(PrintIdx, COL_E공급가액))
                    PrintSalesum2 = PrintSalesum2 + PrintSupportValue
                    PrintBeforeMisulValuesum = PrintBeforeMisulValuesum + Val(PrintQty)

                    PrintName = HLeft(CStr(DGTrade.Item(PrintIdx, 2)), COL_E셋트상품셋트명처리, False)
                    If OPT_PrtNotNorm = "True" Then
                        PrintBarValue = HLeft("", COL_E셋트상품셋트명처리, False)
                    Else
                        PrintBarValue = HLeft(CStr(DGTrade.Item(PrintIdx, 3)), COL_E셋트상품셋트명처리, False)
                    End If
                    PrintBarcode = HLeft(CStr(DGTrade.Item(PrintIdx, COL_E바코드)), COL_E부가세, False)

                    If OPT_PrtSale1 = "True" Then
                        If PrintTotalSaleValue <= 0 Then
                            PrinterControl.PrinterPrint("*" & HLeft(PrintName, COL_E특별단가비고, False) & Format(PrintBatSale, "").PadLeft(5) & Format(PrintBuySale, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf)
                        Else
                            PrinterControl.PrinterPrint(PrintName & Format(PrintBatSale, "").PadLeft(5) & Format(PrintBuySale, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf)
                        End If
                    End If

                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(PrintBarcode & Format(PrintSupportValue, "#,##0.###").PadLeft(COL_E바코드) & vbCrLf)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000, 2000)
                        PrinterControl.PrinterSetAlign(2100)
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If

                    PrintCnt = PrintCnt + 1
                End If
            Next


            ' For example, sales of 30,000 and returns of -5,000 give 25,000.
            PrintTotalQty = PrintSalesum + PrintSalesum2

            If PrintCnt > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                PrinterControl.PrinterSetFont(2000, 2002, 2000, 2000, 2000) '3키 조정(한글)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("반품합계(" & PrintCnt.ToString.PadLeft(2) & "건):" & Format(PrintSalesum2, "#,##0.###").PadLeft(COL_E합계액) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000) '3키 조정(한글)

            ' Negative return quantities lower this total. For example, 10 sold and 2 returned
            ' prints 8.
            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("총수량합계: " & Format(PrintBeforeMisulValuesum, "#,##0.###").PadLeft(COL_E부가세) & vbCrLf)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("별(*)표시 품목은 면세품목입니다." & vbCrLf)
                PrinterControl.PrinterPrint("공급가액: " & Format(PrintBeforeValue, "#,##0.###").PadLeft(22) & vbCrLf)
                PrinterControl.PrinterPrint("부 가 세: " & Format(PrtOldMisul, "#,##0.###").PadLeft(22) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                ' Math.Abs makes returns subtract whatever sign the grid stores. For example,
                ' 30,000 and -5,000 print as 25,000.
                PrinterControl.PrinterPrint("합계: " & Format(PrintSalesum - Math.Abs(PrintSalesum2), "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf)

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            End If

            ' List printing leaves out the point, deposit, balance, memo and signature blocks, and
            ' prints the memo only when OPT_PrintMemo is on.
            If g_bListPrinting = False Then
                If OPT_PrtPointVeiw = "True" Then '누적포인트
                    ' A separate server call reads the point balance at print time. Val turns an
                    ' empty reply into 0.
                    PrtPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(Me.txtCcode.Text, "'", "''") & "'"))
                    PrinterControl.PrinterPrint("누적포인트: " & Format(PrtPoint, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                End If

                If OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' This prints the cash part only. For example, 10,500 minus 500 gives
                        ' 10,000.
                        PrinterControl.PrinterPrint("당일출금액: " & Format(PrtToipAmount - PrtToipDc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(PrtToipAmount - PrtToipDc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                    If PrtToipDc <> 0 Then
                        PrinterControl.PrinterPrint("당일할인액: " & Format(PrtToipDc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                End If

                ' Works back from the stored balance to the one before this slip and today's
                ' payment. For example, 80,000 minus 25,000 plus 10,500 gives 65,500. It is
                ' skipped when index 0 is selected.
                If OPT_PrtOldMisuVeiw = "True" And i_cbWhere.SelectedIndex <> 0 Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        PrinterControl.PrinterPrint("전  미불액: " & Format(PrtNowMisul - PrintTotalQty + PrtToipAmount, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("전  미수액: " & Format(PrtNowMisul - PrintTotalQty + PrtToipAmount, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                End If

                ' Prints the stored balance as is, with the label chosen by the same index 1 rule.
                If OPT_PrtNowMisuVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        PrinterControl.PrinterPrint("현  미불액: " & Format(PrtNowMisul, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("현  미수액: " & Format(PrtNowMisul, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                End If

                ' Any non-empty memo prints here, with no option flag needed.
                If OPT_PrtBottMemo <> "" Then
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)
                End If

                If OPT_PrtSainVeiw = "True" Then
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("서     명" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)

                    Dim bSignImg As Boolean = False

                    '서명 출력
                    If m_signNID > 0 AndAlso System.IO.File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign Then
                        ' A load result of 999 is treated as success. Any other result falls back
                        ' to the same three blank lines.
                        If PrinterControl.PrinterLoadImageFile("\Sign.bmp") = 999 Then
                            PrinterControl.PrinterSetAlign(2101)
                            PrinterControl.PrinterImage(2300)
                            bSignImg = True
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

            ' Val turns a non-numeric blank-line setting into 0, so no extra feed is added.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Waits for the job to finish. 999 is success and 1017 is reported as out of paper.
            ' Any other code closes the printer and shows the code.
            nResult = PrinterControl.PrinterWaitComplete

            ' The language goes back to 2012 before any close here. The Finally block repeats this
            ' for the error path.
            PrinterControl.PrinterSetFontLang(2012)
            If nResult = 999 Then
                PrinterControl.PrinterClose()
            ElseIf nResult = 1017 Then
                PrinterControl.PrinterClose()
                System.Windows.Forms.MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf nResult = 1018 Then
                PrinterControl.PrinterClose()
                System.Windows.Forms.MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
                System.Windows.Forms.MessageBox.Show("!!ERROR!! " & nResult.ToString())
            End If
            ' Cleared after the close so the Catch does not close the printer a second time.
            bPrinterOpen = False
        Catch ex As Exception
            ' Any exception, including a failed CDbl or CInt or a short reply array, closes an
            ' open job and then shows the exception text.
            If bPrinterOpen Then PrinterControl.PrinterClose()
            MsgBox(ex.Message)
        Finally
            ' This runs on every exit, including the early Returns after a failed query.
            PrinterControl.PrinterSetFontLang(2012)
        End Try
    End Sub

End Class
