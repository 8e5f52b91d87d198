' Prints a sales or purchase slip for the current customer on the ModSTM7100Prt printer. It first
' makes three server queries (office details, customer details with balances, and today's payments
' and discounts), each sent through modTransServer.SendDataToServer as a header line followed by
' SQL. It then opens the printer and prints a header, the supplier and customer blocks, and the
' sale rows and return rows as two separate sections with subtotals. After that it prints totals,
' balances, a memo and an optional signature, then waits for the job to finish. A Finally block
' resets the font language and closes the printer if it is still marked open, so an exception at
' any stage leaves the printer closed.
Imports System.Data.SqlServerCe
Imports System.IO

Imports System.Drawing.Image
Imports System.Drawing.Imaging
#If Not WindowsCE Then
#End If


Imports System.Data.Odbc


Imports System.Net.Sockets
Imports System.Threading.Thread

Imports System.Runtime.Serialization.Formatters.Binary

Imports bbpdaapi

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form


    Private Sub Prt_STM_Series_Big()
        ' The balances and totals start at zero; dTotalQty, dSaleSum and dReturnSum are built up
        ' across both row loops and used only in the summary that follows them.
        Dim dNowMisu, dBoxQty, dTodayDc, dTodayPay, dTotal, dSaleSum, dQty, dReturnSum, dAmount, dTotalQty As Double
        Dim nCount As Integer
        Dim bytBuf() As Byte
        Dim sTemp As String = ""
        Dim lBold As Long
        Dim nResult, nRow As Integer
        Dim sCustAddr1, sCustAddr2, sCustCeo, sCustName, sCustTel, sBarcode As String
        Dim sFields() As String
        Dim dDc As Double
        Dim sOffAddr1, sOffAddr2, sOffCeo, sOffName, sOffSn, sOffTel, sUserName, sItemName, sSpec As String
        Dim dPrice, dLineQty As Double
        Dim sResult, sSql As String
        Dim sMsg As String = ""
        ' Stays False until PrinterOpen succeeds, so the Finally block never closes a printer that
        ' was never opened.
        Dim bPrinterOpen As Boolean = False

        bytBuf = New Byte(2) {}
        Try
            Dim nPart As Integer
            Dim dPoint As Double
            Dim bSignPrinted As Boolean

            sSql = ""
            ' Each request starts with a header line: login ID, user code and two fixed codes,
            ' separated by tabs and ended by vbCr. The SQL text follows it in the same string.
            sSql = sSql & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' When the option is 0, the office is found through the logged-in user's row.
            ' Otherwise the option value is used directly as the office code. The second query
            ' selects a constant 1 as its first column so that fields 1 to 6 sit at the same
            ' positions in both cases.
            If modMain.SelectGongOfficeCode_Opt = 0 Then
                sSql &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sSql &= " FROM local_user AS u "
                sSql &= " LEFT JOIN office AS o ON u.ocode = o.code "
                sSql = sSql & " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "
            Else
                sSql &= " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sSql &= " FROM office"
                sSql = sSql & " WHERE code = '" & modMain.SelectGongOfficeCode_Opt.ToString() & "' "
            End If
            sResult = modTransServer.SendDataToServer(sSql)
            ' A reply whose first character is "e" is treated as a failure. Any other reply has
            ' its first character stripped and the rest is split on tabs. An empty reply makes
            ' Substring throw, which goes to the Catch block.
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                sFields = sResult.Split(New Char() {vbTab})
                ' The user name comes from the login session, not from the query, so field 0 of
                ' the reply is never read.
                sUserName = modTransServer.g_sUsername
                sOffName = sFields(1)
                sOffCeo = sFields(2)
                sOffAddr1 = sFields(3)
                sOffAddr2 = sFields(4)
                sOffTel = sFields(5)
                sOffSn = sFields(6)
            Else
                modMain.MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            sSql = ""
            sSql = sSql & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            sSql &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sSql &= " , part "
            sSql &= " FROM customer "
            sSql = sSql & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            ' Customers with part 9 are excluded, so such a code returns no usable row.
            sSql &= " AND part <> 9 "
            sResult = modTransServer.SendDataToServer(sSql)
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                sFields = sResult.Split(New Char() {vbTab})
                sCustName = sFields(0)
                sCustCeo = sFields(1)
                sCustAddr1 = sFields(2)
                sCustAddr2 = sFields(3)
                sCustTel = sFields(4)
                ' CInt throws if the part field is empty or not numeric. In that case the Catch
                ' block shows the message and nothing is printed.
                nPart = CInt(sFields(7))
                ' The outstanding balance is chosen in this order. First, when the offset option
                ' is on and part is 2, it is the sale balance minus the buy balance, for example
                ' 50,000 - 20,000 = 30,000. Second, on the purchase side (index 1), it is the buy
                ' balance. Otherwise it is the sale balance.
                If modMain.OPT_PrtOffsetMisuVeiw = "True" And nPart = 2 Then
                    dNowMisu = Val(sFields(6)) - Val(sFields(5))
                ElseIf i_cbWhere.SelectedIndex = 1 Then
                    dNowMisu = Val(sFields(5))
                Else
                    dNowMisu = Val(sFields(6))
                End If
            Else
                modMain.MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            sSql = ""
            sSql = sSql & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            ' Index 1 reads from the payment table and any other index reads from the receive
            ' table. Both are limited to this customer, this office and the device's current date.
            If i_cbWhere.SelectedIndex = 1 Then
                sSql &= " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                sSql &= " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            sSql = sSql & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            sSql = sSql & " AND ocode = " & CStr(modTransServer.g_nOcode)
            sSql = sSql & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            sResult = modTransServer.SendDataToServer(sSql)
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                sFields = sResult.Split(New Char() {vbTab})
                ' dTodayPay holds amount plus discount and dTodayDc holds the discount alone.
                ' Later lines subtract dTodayDc to print the plain amount, for example (30,000 +
                ' 2,000) - 2,000 = 30,000.
                dTodayPay = Val(sFields(0)) + Val(sFields(1))
                dTodayDc = Val(sFields(1))
            Else
                modMain.MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ' This offset is added to the base code passed to PrinterSetBold when the supplier
            ' block is printed.
            If modMain.OPT_PrtBold = "True" Then
                lBold = 2
            Else
                lBold = 0
            End If

            ' The flag is set right after opening, so any exception from here on still reaches
            ' PrinterClose in the Finally block.
            ModSTM7100Prt.PrinterControl.PrinterOpen()
            bPrinterOpen = True
            ModSTM7100Prt.PrinterControl.PrinterSetBarCodeHeight(50)
            ModSTM7100Prt.PrinterControl.PrinterSetBarCodeWidth(2211)
            ModSTM7100Prt.PrinterControl.PrinterSetBarcodeText(2222)
            ModSTM7100Prt.PrinterControl.PrinterSetFontLang(2013)
            ModSTM7100Prt.PrinterControl.PrinterSetSpacingLine(50)

            If modMain.OPT_PrtTitleVeiw = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2005)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                If modMain.g_eBSG = modMain.enmBuySellGubun.BSG_주문 Then
                    ModSTM7100Prt.PrinterControl.PrinterPrint("주 문 서" & vbCrLf)
                Else
                    ' A list print always uses its fixed title. Otherwise the configured title
                    ' text is printed.
                    ModSTM7100Prt.PrinterControl.PrinterPrint(IIf(modTransServer.g_bListPrinting, "내 역 서", modMain.OPT_PrtTitle) & vbCrLf)
                End If
            End If

            ' The warning line is printed only for a non-order, non-list slip whose m_bSendSuccess
            ' flag is False.
            If Not (modMain.g_eBSG = modMain.enmBuySellGubun.BSG_주문) And Not modTransServer.g_bListPrinting AndAlso Not m_bSendSuccess Then
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                ModSTM7100Prt.PrinterControl.PrinterPrint("전송누락발생!!!" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
            End If

            ModSTM7100Prt.PrinterControl.PrinterLineFeed(1)

            If modMain.OPT_PrtDateVeiw = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterLineFeed(1)
                ModSTM7100Prt.PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            ' In this block the office is labelled as the receiving party for purchases (index 1)
            ' and as the supplying party otherwise. The customer block below uses the opposite
            ' labels, so both parties are always printed with matching roles.
            If modMain.OPT_PrtGongVeiw = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                If i_cbWhere.SelectedIndex = 1 Then
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공급받는자: " & sOffName & vbCrLf)
                Else
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공  급  자: " & sOffName & vbCrLf)
                End If
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("대  표  자: " & sOffCeo & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("담  당  자: " & sUserName & vbCrLf)
                ' The office telephone field appears on both this line and the phone line below.
                ModSTM7100Prt.PrinterControl.PrinterPrint("담당자  hp: " & sOffTel & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("주      소: " & sOffAddr1 & sOffAddr2 & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("전화  번호: " & sOffTel & vbCrLf)
            End If

            If modMain.OPT_PrtBatVeiw = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterSetBold(CInt(2000 + lBold))
                ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                If i_cbWhere.SelectedIndex = 1 Then
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공  급  자: " & sCustName & vbCrLf)
                Else
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("공급받는자: " & sCustName & vbCrLf)
                End If
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("대  표  자: " & sCustCeo & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("주      소: " & sCustAddr1 & sCustAddr2 & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("전화  번호: " & sCustTel & vbCrLf)
            End If

            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
            ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
            ' The section title follows the same index rule: index 1 is printed as a purchase and
            ' any other index as a sale.
            If i_cbWhere.SelectedIndex = 1 Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("매      입" & vbCrLf)
            Else
                ModSTM7100Prt.PrinterControl.PrinterPrint("판      매" & vbCrLf)
            End If
            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
            ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' Each of the three sale options controls both a heading line here and the matching
            ' detail line for every row, so the headings and the rows stay in step.
            If modMain.OPT_PrtSale1 = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("상품명           수량       단가" & vbCrLf)
            End If
            If modMain.OPT_PrtSale2 = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("바코드                      할인" & vbCrLf)
            End If
            If modMain.OPT_PrtSale3 = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("규격                        금액" & vbCrLf)
            End If
            ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
            ModSTM7100Prt.PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' The running totals are reset before the two passes over the grid. Both passes cover
            ' every row of xDataTable, and DGTrade is read by row and column.
            dAmount = 0
            dTotal = 0
            dSaleSum = 0
            dReturnSum = 0
            nCount = 0
            dTotalQty = 0

            For nRow = 0 To xDataTable.Rows.Count - 1
                ' A row belongs to the sales section when column 6 is zero or positive; the second
                ' loop takes the negative rows. A row with quantity 0 is therefore listed as a
                ' sale.
                If Val(DGTrade(nRow, 6)) >= 0 Then
                    dLineQty = Val(DGTrade(nRow, 6))
                    dQty = Val(DGTrade(nRow, 5))
                    dBoxQty = Val(DGTrade(nRow, 4))
                    ' CDbl on the trimmed cell text throws if the price or discount cell is empty
                    ' or not numeric, which ends the print through the Catch block. The Val calls
                    ' instead return 0 for such text.
                    dPrice = CDbl(Trim(DGTrade(nRow, 7).ToString()))
                    ' The column index is found by converting the constant to text and back to an
                    ' integer.
                    dDc = CDbl(Trim(CStr(DGTrade(nRow, CInt(COL_E할일액_수발주구분.ToString())))))
                    dAmount = Val(DGTrade(nRow, CInt(COL_E합계액.ToString())))
                    dSaleSum += dAmount
                    dTotalQty += Val(dLineQty)
                    ' The same width constant is passed to HLeft here and used as the PadLeft
                    ' width of the discount and amount figures on the lines below.
                    sItemName = ModString.HLeft(CStr(DGTrade(nRow, 2)), COL_E셋트상품셋트명처리, False)
                    ' When this option is on, the spec text is replaced with an empty string cut
                    ' to the same width, so that line keeps its layout but shows no spec.
                    If modMain.OPT_PrtNotNorm = "True" Then
                        sSpec = ModString.HLeft("", COL_E셋트상품셋트명처리, False)
                    Else
                        sSpec = ModString.HLeft(CStr(DGTrade(nRow, 3)), COL_E셋트상품셋트명처리, False)
                    End If
                    sBarcode = ModString.HLeft(CStr(DGTrade(nRow, COL_E바코드)), COL_E셋트상품셋트명처리, False)
                    If modMain.OPT_PrtSale1 = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint(sItemName & Format(dQty, "").PadLeft(5) & Format(dPrice, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf)
                    End If
                    If modMain.OPT_PrtSale2 = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint(sBarcode & Format(dDc, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & vbCrLf)
                    End If
                    If modMain.OPT_PrtSale3 = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint(sSpec & Format(dAmount, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & vbCrLf)
                    End If
                    If modMain.PrintDivLine_Opt = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                        ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                        ModSTM7100Prt.PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If
                    nCount = nCount + 1
                End If
            Next

            ' The sales subtotal and its separators are printed only if at least one sale row was
            ' printed.
            If nCount > 0 Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2002, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ' The row count is padded to two characters.
                ModSTM7100Prt.PrinterControl.PrinterPrint("판매합계(" & nCount.ToString().PadLeft(2) & "건):" & Format(dSaleSum, "#,##0.###").PadLeft(COL_E합계액) & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' The count is reset so that the returns subtotal counts only negative rows. dTotalQty
            ' is not reset, so returned quantities lower the overall quantity, for example 10 +
            ' (-2) = 8.
            nCount = 0
            For nRow = 0 To xDataTable.Rows.Count - 1
                ' This pass mirrors the sales loop line for line, but adds the amounts to
                ' dReturnSum.
                If Val(DGTrade(nRow, 6)) < 0 Then
                    dLineQty = Val(DGTrade(nRow, 6))
                    dQty = Val(DGTrade(nRow, 5))
                    dBoxQty = Val(DGTrade(nRow, 4))
                    dPrice = CDbl(Trim(DGTrade(nRow, 7).ToString()))
                    dDc = CDbl(Trim(CStr(DGTrade(nRow, CInt(COL_E할일액_수발주구분.ToString())))))
                    dAmount = Val(DGTrade(nRow, CInt(COL_E합계액.ToString())))
                    dReturnSum += dAmount
                    dTotalQty += Val(dLineQty)
                    sItemName = ModString.HLeft(CStr(DGTrade(nRow, 2)), COL_E셋트상품셋트명처리, False)
                    If modMain.OPT_PrtNotNorm = "True" Then
                        sSpec = ModString.HLeft("", COL_E셋트상품셋트명처리, False)
                    Else
                        sSpec = ModString.HLeft(CStr(DGTrade(nRow, 3)), COL_E셋트상품셋트명처리, False)
                    End If
                    sBarcode = ModString.HLeft(CStr(DGTrade(nRow, COL_E바코드)), COL_E셋트상품셋트명처리, False)
                    If modMain.OPT_PrtSale1 = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint(sItemName & Format(dQty, "").PadLeft(5) & Format(dPrice, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf)
                    End If
                    If modMain.OPT_PrtSale2 = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint(sBarcode & Format(dDc, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & vbCrLf)
                    End If
                    If modMain.OPT_PrtSale3 = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint(sSpec & Format(dAmount, "#,##0.###").PadLeft(COL_E셋트상품셋트명처리) & vbCrLf)
                    End If
                    If modMain.PrintDivLine_Opt = "True" Then
                        ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                        ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                        ModSTM7100Prt.PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If
                    nCount = nCount + 1
                End If
            Next

            ' dTotal adds the return sum with its own sign. For example, sales of 100,000 and
            ' returns of -15,000 give 85,000. This value feeds the previous-balance figure further
            ' down.
            dTotal = dSaleSum + dReturnSum

            If nCount > 0 Then
                ModSTM7100Prt.PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2002, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("반품합계(" & nCount.ToString().PadLeft(2) & "건):" & Format(dReturnSum, "#,##0.###").PadLeft(COL_E합계액) & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            If modMain.OPT_PrtTotalCnt = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("총수량합계: " & Format(dTotalQty, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
            End If

            If modMain.OPT_PrtTotalVeiw = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                ' Math.Abs makes returns lower the total whichever sign their amounts carry. With
                ' sales of 100,000 and returns of -15,000 or +15,000, the total printed is 85,000
                ' either way.
                ModSTM7100Prt.PrinterControl.PrinterPrint("합계: " & Format(dSaleSum - Math.Abs(dReturnSum), "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            End If

            ' A list print skips points, payments, balances and the signature. It prints only the
            ' bottom memo, and only when OPT_PrintMemo is on.
            If Not modTransServer.g_bListPrinting Then
                If modMain.OPT_PrtPointVeiw = "True" Then
                    ' Points are read through a separate scalar query on the customer code. Val
                    ' turns a missing or non-numeric result into 0.
                    dPoint = Val(ModDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    ModSTM7100Prt.PrinterControl.PrinterPrint("누적포인트: " & Format(dPoint, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                End If

                If modMain.OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint("당일출금액: " & Format(dTodayPay - dTodayDc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        ModSTM7100Prt.PrinterControl.PrinterPrint("당일입금액: " & Format(dTodayPay - dTodayDc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                    ' The discount line appears only when today's discount is nonzero.
                    If dTodayDc <> 0 Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint("당일할인액: " & Format(dTodayDc, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                End If

                ' The previous balance is worked back from the current one: balance now, minus
                ' today's slip total, plus today's payments. For example, 200,000 - 85,000 +
                ' 30,000 = 145,000. Index 0 is excluded by the outer condition, so the 미수 wording
                ' is printed only for indexes other than 0 and 1.
                If modMain.OPT_PrtOldMisuVeiw = "True" And Not (i_cbWhere.SelectedIndex = 0) Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint("전  미불액: " & Format(dNowMisu - dTotal + dTodayPay, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        ModSTM7100Prt.PrinterControl.PrinterPrint("전  미수액: " & Format(dNowMisu - dTotal + dTodayPay, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                End If

                If modMain.OPT_PrtNowMisuVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ModSTM7100Prt.PrinterControl.PrinterPrint("현  미불액: " & Format(dNowMisu, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    Else
                        ModSTM7100Prt.PrinterControl.PrinterPrint("현  미수액: " & Format(dNowMisu, "#,##0.###").PadLeft(COL_E비고) & vbCrLf)
                    End If
                End If

                ' The bottom memo is printed whenever the option text is set.
                If modMain.OPT_PrtBottMemo <> "" Then
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterPrint(modMain.OPT_PrtBottMemo & vbCrLf)
                End If

                If modMain.OPT_PrtSainVeiw = "True" Then
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2004, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("서     명" & vbCrLf)
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                    bSignPrinted = False
                    ' The signature image is attempted only if all of these hold: m_signNID is
                    ' positive, the bitmap exists at the root path, and both signature options are
                    ' on. In every other case, three blank lines leave room for a handwritten
                    ' signature.
                    If m_signNID > 0 AndAlso File.Exists("\Sign.bmp") AndAlso modMain.OPT_bSIGN_IMG AndAlso modMain.OPT_PrtPDASign Then
                        ' A return value of 999 from loading the image is treated as success, and
                        ' only then is the image printed.
                        If ModSTM7100Prt.PrinterControl.PrinterLoadImageFile("\Sign.bmp") = 999 Then
                            ModSTM7100Prt.PrinterControl.PrinterSetAlign(2101)
                            ModSTM7100Prt.PrinterControl.PrinterImage(2300)
                            bSignPrinted = True
                        Else
                            ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                            ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                            ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                        End If
                    Else
                        ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                        ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                        ModSTM7100Prt.PrinterControl.PrinterPrint(vbCrLf)
                    End If
                    ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                    ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                    ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                End If
            ElseIf modMain.OPT_PrintMemo = "True" Then
                ModSTM7100Prt.PrinterControl.PrinterSetFontSize(2000, 2000)
                ModSTM7100Prt.PrinterControl.PrinterSetAlign(2100)
                ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint(modMain.OPT_PrtBottMemo & vbCrLf)
                ModSTM7100Prt.PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' Val turns a non-numeric blank-line setting into 0 feeds.
            ModSTM7100Prt.PrinterControl.PrinterLineFeed(CInt(Val(modMain.OPT_PrtBlank)))
            ' The job is waited on before the result is checked. The font language is then
            ' switched back to the code that the Finally block also sets.
            nResult = ModSTM7100Prt.PrinterControl.PrinterWaitComplete()
            ModSTM7100Prt.PrinterControl.PrinterSetFontLang(2012)

            ' Results 999, 1017 and 1018 close the printer in their own branches below. The flag
            ' is cleared for those results so that the Finally block does not close the printer a
            ' second time. For any other result, the flag stays True and the Finally block closes
            ' it.
            bPrinterOpen = Not (nResult = 999 OrElse nResult = 1017 OrElse nResult = 1018)
            ' 999 closes the printer quietly. 1017 and 1018 close it and show an error message
            ' box.
            If nResult = 999 Then
                ModSTM7100Prt.PrinterControl.PrinterClose()
                Exit Sub
            End If
            If nResult = 1017 Then
                ModSTM7100Prt.PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            End If
            If nResult = 1018 Then
                ModSTM7100Prt.PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If
        Catch ex As Exception
            ' The exception message is shown, and the Finally block still resets the font language
            ' and closes an open printer.
            MsgBox(ex.Message)
        Finally
            ' This runs on every exit path, including the early Exit Sub returns inside the Try
            ' block. The printer is closed only while bPrinterOpen is still True.
            ModSTM7100Prt.PrinterControl.PrinterSetFontLang(2012)
            If bPrinterOpen Then
                ModSTM7100Prt.PrinterControl.PrinterClose()
            End If
        End Try
    End Sub


End Class
