' Prints a trade slip for the customer in txtCCode from the ticked rows of DGTradeSearch on a
' receipt printer driven through the Bluebird printer object. The single method first sends three
' requests through SendDataToServer: one for the issuing office's details, one for the customer's
' details and balances, and one for today's payment or receipt totals. It stops with a message if
' any reply begins with "e". It then opens the printer and writes header blocks chosen by the
' modMain.OPT_ flags. Next it walks the grid twice, non-negative quantities as sales and negative
' ones as returns, accumulating taxable, VAT and tax-free sums for the totals and balance lines.
' CmbGubun index 0 versus any other index switches the queried tables and the party labels
' throughout.
Option Strict Off
Option Explicit On

Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    'Constants for columns

    'Variable declarations

#Region " [ Function Printing ] "

    Private Sub Blue_Print1300_Box_2Line()

        ' Created before the Try so the Finally block can wait on and close it on every path,
        ' including each early Exit Sub.
        Dim objPrinter As New Bluebird.BIP.Printer.Printer() '// Printer 객체 생성
        Dim sTemp As String = ""

        ' Counts printed rows per section; reset to 0 between the sales and returns loops so each
        ' summary shows its own count.
        Dim nCount As Integer
        Dim sResult As String
        Dim sItems() As String

        Dim sCCompany As String
        Dim sCName As String
        Dim sCAddr1 As String
        Dim sCAddr2 As String
        Dim sCHP As String

        Dim sNCompany As String
        Dim sNName As String
        Dim sNAddr1 As String
        Dim sNAddr2 As String
        Dim sNHP As String
        Dim snSaup As String
        Dim snohp As String

        Dim sResultTemp As String

        Dim dInToipM As Double
        Dim dNowMisuM As Double

        Dim lFont As Long

        Dim dTotalOutCnt As Double

        Dim dDCRate As Double
        Dim dOutCnt As Double
        Dim dOutTotalCnt As Double
        Dim dInHapM As Double
        Dim dvat As Double

        Dim dinbunM As Double
        Dim dOutbunM As Double
        Dim dOutHapbunM As Double
        Dim dDCM As Double
        Dim dInHapbunM As Double
        Dim suntemp As String
        Dim dRtnHapM As Double
        Dim dRInCntM As Double
        Dim dRbunM As Double
        Dim dRvatM As Double
        Dim tongso As String
        Dim sCode As String

        Dim sSendMsg As String = ""
        Dim bByteCommand() As Byte
        ReDim bByteCommand(2)

        ' Becomes True once any printed row, sale or return, has a zero VAT value; it enables the
        ' footnote about starred items.
        Dim ZeroOneFlag As Boolean = False
        ' Stays False unless OPT_PrtDesc is "True", which reverses the grid walk order below.
        Dim bDescGubun As Boolean

        Try
            sResultTemp = ""
            ' Each request is a tab-separated header (login ID, user code and two fixed codes)
            ' ended by vbCr, followed by the SQL text; SendDataToServer returns one status
            ' character followed by tab-separated fields.
            sResultTemp = sResultTemp + modTransServer.g_sLogginID + vbTab + modTransServer.g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr
            ' Option 0 takes the office linked to the logged-in user; any other value is used
            ' directly as an office code.
            If modMain.SelectGongOfficeCode_Opt = 0 Then
                sResultTemp += " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sResultTemp += " FROM local_user AS u "
                sResultTemp += " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code stays inside the SQL string literal.
                sResultTemp += " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "
            Else
                sResultTemp += " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sResultTemp += " FROM office"
                sResultTemp += " WHERE code = '" & modMain.SelectGongOfficeCode_Opt.ToString & "' "
            End If

            sResult = SendDataToServer(sResultTemp)

            ' The first reply character is a status flag; it is stripped before splitting, so
            ' sItems(0) is the first selected column.
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)

                sItems = sResult.Split(vbTab)

                ' The contact name comes from g_sUsername rather than the reply, so sItems(0) is
                ' ignored. By column order, sNHP holds ceoname, snohp holds telno1 and snSaup
                ' holds compsn.
                sNName = modTransServer.g_sUsername
                sNCompany = sItems(1)
                sNHP = sItems(2)
                sNAddr1 = sItems(3)
                sNAddr2 = sItems(4)
                snohp = sItems(5)
                snSaup = sItems(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            sResultTemp = ""
            sResultTemp = sResultTemp + modTransServer.g_sLogginID + vbTab + modTransServer.g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr
            sResultTemp += " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sResultTemp += " FROM customer "
            sResultTemp += " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            sResult = SendDataToServer(sResultTemp)

            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)

                sItems = sResult.Split(vbTab)

                sCCompany = sItems(0)
                sCName = sItems(1)
                sCAddr1 = sItems(2)
                sCAddr2 = sItems(3)
                sCHP = sItems(4)

                ' With the offset option the balance is sale balance minus buy balance, e.g.
                ' 100000 - 30000 = 70000. Otherwise index 0 uses the buy balance and any other
                ' index uses the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    dNowMisuM = Val(sItems(6)) - Val(sItems(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        dNowMisuM = Val(sItems(5))
                    Else
                        dNowMisuM = Val(sItems(6))
                    End If
                End If

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            sResultTemp = ""
            sResultTemp = sResultTemp + modTransServer.g_sLogginID + vbTab + modTransServer.g_sUsercode + vbTab + "002" + vbTab + "2" + vbCr
            ' Index 0 sums the payment table and any other index sums receive, matching the
            ' outflow and inflow labels printed later.
            If CmbGubun.SelectedIndex = 0 Then
                sResultTemp += " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                sResultTemp += " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If

            sResultTemp += " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            sResultTemp += " AND ocode = " & modTransServer.g_nOcode
            ' Only rows for this customer and office dated today are summed.
            sResultTemp += " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            sResult = SendDataToServer(sResultTemp)

            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)

                sItems = sResult.Split(vbTab)

                ' dInToipM includes the discount, e.g. amount 50000 and dc 2000 give 52000. The
                ' later lines print 52000 - 2000 = 50000 as the day's amount and 2000 as the
                ' discount.
                dInToipM = (Val(sItems(0)) + Val(sItems(1)))
                '할인값
                dDCM = Val(sItems(1))

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '블루버드 폰트 효과설정
            If modMain.OPT_PrtBold = "True" Then
                lFont = 1 ' bold 연출
            Else
                lFont = 0
            End If

            ' If the port cannot be opened nothing is printed, but the Finally block still calls
            ' WaitUntilPrintEnd and Close.
            If objPrinter.Open(0) = False Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If

            objPrinter.SetDensity(4) '인쇄 농도 0~5
            objPrinter.SetLineSpacing(24)
            objPrinter.RegisterFontType(2)

            If modMain.OPT_PrtTitleVeiw = "True" Then
                objPrinter.PrintText(OPT_PrtTitle + vbCrLf, 58)
            End If
            objPrinter.PrintText(" " + vbCrLf, lFont)

            If modMain.OPT_PrtDateVeiw = "True" Then
                objPrinter.PrintText("발행  일시: " + Format(Now, "yyyy-MM-dd HH:mm") + vbCrLf, lFont)
            End If

            Dim strDate As String = ""
            Dim trBreak As Boolean = True

            ' The trade date is printed only when every ticked row has the same date part, the text
            ' before the first space, in column 1 as the first ticked row. If
            ' no row is ticked, strDate stays empty and the date line, when printed, has no value.
            For x As Integer = 0 To m_RowCount - 2
                If DGTradeSearch.Item(x, 0) = "√" Then
                    If strDate <> "" And Split(strDate, " ")(0) <> Split(DGTradeSearch.Item(x, 1), " ")(0) Then
                        trBreak = False
                        Exit For
                    Else
                        If strDate = "" Then
                            strDate = DGTradeSearch.Item(x, 1)
                        End If
                    End If
                End If
            Next x

            ' The date line is skipped when ticked rows span several dates or when the login ID
            ' equals the fixed value shown.
            If trBreak = True And g_sLogginID <> "sample_account" Then
                objPrinter.PrintText("거래  일자: " + strDate + vbCrLf, lFont)
            End If

            ' Issuing office block: its label is the receiving party for index 0 and the supplying
            ' party otherwise, the reverse of the customer block below.
            If modMain.OPT_PrtGongVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("   공급받는자   " + vbCrLf, 8 + lFont)
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("공급받는자: " + sNCompany + vbCrLf, lFont)
                Else
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("   공  급  자   " + vbCrLf, 8 + lFont)
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("공  급  자: " + sNCompany + vbCrLf, lFont)
                End If

                objPrinter.PrintText("사업자  NO: " + snSaup + vbCrLf, lFont)
                objPrinter.PrintText("대  표  자: " + sNHP + vbCrLf, lFont)
                objPrinter.PrintText("담  당  자: " + sNName + vbCrLf, lFont)
                objPrinter.PrintText("담당자  HP: " + g_sUserhp + vbCrLf, lFont)
                objPrinter.PrintText("주      소: " + sNAddr1 + sNAddr2 + vbCrLf, lFont)
                objPrinter.PrintText("전화  번호: " + snohp + vbCrLf, lFont)
            End If

            ' Customer block, using the fields from the customer query.
            If modMain.OPT_PrtBatVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("   공  급  자   " + vbCrLf, 8 + lFont)
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("공  급  자: " + sCCompany + vbCrLf, lFont)
                Else
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("   공급받는자   " + vbCrLf, 8 + lFont)
                    objPrinter.PrintText("================================" + vbCrLf, lFont)
                    objPrinter.PrintText("공급받는자: " + sCCompany + vbCrLf, lFont)
                End If
                objPrinter.PrintText("대  표  자: " + sCName + vbCrLf, lFont)
                objPrinter.PrintText("주      소: " + sCAddr1 + sCAddr2 + vbCrLf, lFont)
                objPrinter.PrintText("전화  번호: " + sCHP + vbCrLf, lFont)
            End If
            objPrinter.PrintText(" " + vbCrLf, lFont)

            objPrinter.PrintText("================================" + vbCrLf, lFont)
            objPrinter.PrintText("    판    매    " + vbCrLf, 8 + lFont)
            objPrinter.PrintText("================================" + vbCrLf, lFont)
            ' The two column-heading lines match the two lines printed for each item and share the
            ' same OPT_PrtSale1 flag.
            If modMain.OPT_PrtSale1 = "True" Then
                objPrinter.PrintText(" 상품명            수량    단가 " + vbCrLf, lFont)
            End If
            If modMain.OPT_PrtSale1 = "True" Then
                objPrinter.PrintText(" 바코드                    금액 " + vbCrLf, lFont)
            End If
            objPrinter.PrintText("--------------------------------" + vbCrLf, lFont)

            dInHapM = 0
            dRtnHapM = 0
            dinbunM = 0
            dRInCntM = 0
            nCount = 0
            dTotalOutCnt = 0
            dOutbunM = 0
            dInHapbunM = 0
            dvat = 0
            dRbunM = 0
            dOutHapbunM = 0
            dRvatM = 0

            Dim dlen As Integer
            Dim dstart As Integer
            Dim dend As Integer
            Dim dstep As Integer

            If modMain.OPT_PrtDesc = "True" Then
                bDescGubun = True
            End If

            ' With descending order the loop runs from m_RowCount - 2 down to 0 (m_RowCount 5
            ' gives rows 3, 2, 1, 0); otherwise it runs from 0 up to m_RowCount - 2. dstart and
            ' dend are used as the loop's end and start respectively.
            dlen = If(bDescGubun, COL_부가세, COL_거래시간)
            dend = If(bDescGubun, m_RowCount - 2, 0)
            dstart = If(bDescGubun, 0, m_RowCount - 2)
            dstep = If(bDescGubun, -1, 1)

            For row As Integer = dend To dstart Step dstep
                ' Column 7 is the quantity; zero or positive counts as a sale, and only rows
                ' ticked with "√" in column 0 are printed.
                If Val(DGTradeSearch.Item(row, 7)) >= 0 Then
                    If DGTradeSearch.Item(row, 0) = "√" Then
                        dOutCnt = Val(DGTradeSearch.Item(row, 7))
                        dOutTotalCnt = Val(DGTradeSearch.Item(row, 8))
                        dDCRate = Val(DGTradeSearch.Item(row, COL_할인))
                        dInHapM = Val(DGTradeSearch.Item(row, COL_합계))

                        dinbunM = dinbunM + dInHapM
                        '부가세
                        dvat = dvat + Val(DGTradeSearch.Item(row, COL_부가세))
                        '	출고물품수량
                        dTotalOutCnt = dTotalOutCnt + Val(dOutCnt)
                        ' Column 9 goes to the tax-free sum when the row's VAT is 0 and to the
                        ' taxable sum otherwise; tax-free rows get a "*" before the name in column
                        ' 3.
                        If Val(DGTradeSearch.Item(row, COL_부가세)) = 0 Then
                            dInHapbunM = dInHapbunM + Val(DGTradeSearch.Item(row, 9))
                            sCode = "*"
                            ZeroOneFlag = True
                        Else
                            dOutbunM = dOutbunM + Val(DGTradeSearch.Item(row, 9))
                            sCode = ""
                        End If
                        suntemp = ModString.HLeft(sCode & DGTradeSearch.Item(row, 3), COL_적재위치, False)
                        ' ModString.HLeft is given COL_적재위치 as its width for both the name and the
                        ' barcode; the COL_ constants also serve as padding widths in the Format
                        ' calls.
                        tongso = ModString.HLeft(DGTradeSearch.Item(row, COL_바코드), COL_적재위치, False)

                        If modMain.OPT_PrtSale1 = "True" Then
                            ' First item line: name, quantity padded to 3, then the column 8 value
                            ' padded to COL_부가세 width. The second line is the barcode followed by
                            ' the COL_합계 total.
                            objPrinter.PrintText(suntemp & Format(dOutCnt, "").PadLeft(3) & Format(dOutTotalCnt, "#,##0.###").PadLeft(COL_부가세) + vbCrLf, lFont)
                        End If
                        If modMain.OPT_PrtSale1 = "True" Then
                            objPrinter.PrintText(tongso & Format(dInHapM, "#,##0.###").PadLeft(COL_바코드) + vbCrLf, lFont)
                        End If
                        nCount = nCount + 1

                    End If
                End If
            Next

            If nCount > 0 Then
                objPrinter.PrintText("--------------------------------" + vbCrLf, lFont)
                ' The summary line always passes font value 1, whatever the bold option says.
                objPrinter.PrintText("판매합계(" & nCount.ToString.PadLeft(2) & "건):" & Format(dinbunM, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf, 1)
                objPrinter.PrintText("================================" + vbCrLf, lFont)
            End If

            nCount = 0
            For row As Integer = dend To dstart Step dstep
                ' The returns pass mirrors the sales pass but adds to separate return sums.
                ' dTotalOutCnt is shared, so negative return quantities reduce it (3 sold and -1
                ' returned give 2).
                If Val(DGTradeSearch.Item(row, 7)) < 0 Then
                    If DGTradeSearch.Item(row, 0) = "√" Then
                        dOutCnt = Val(DGTradeSearch.Item(row, 7))
                        dOutTotalCnt = Val(DGTradeSearch.Item(row, 8))
                        dDCRate = Val(DGTradeSearch.Item(row, COL_할인))
                        dInHapM = Val(DGTradeSearch.Item(row, COL_합계))

                        dRInCntM = dRInCntM + dInHapM
                        '부가세
                        dRvatM = dRvatM + Val(DGTradeSearch.Item(row, COL_부가세))
                        '	출고물품수량
                        dTotalOutCnt = dTotalOutCnt + Val(dOutCnt)
                        If Val(DGTradeSearch.Item(row, COL_부가세)) = 0 Then
                            dOutHapbunM = dOutHapbunM + Val(DGTradeSearch.Item(row, 9))
                            sCode = "*"
                            ZeroOneFlag = True
                        Else
                            dRbunM = dRbunM + Val(DGTradeSearch.Item(row, 9))
                            sCode = ""
                        End If
                        suntemp = ModString.HLeft(sCode & DGTradeSearch.Item(row, 3), COL_적재위치, False)
                        tongso = ModString.HLeft(DGTradeSearch.Item(row, COL_바코드), COL_적재위치, False)

                        If modMain.OPT_PrtSale1 = "True" Then
                            objPrinter.PrintText(suntemp & Format(dOutCnt, "").PadLeft(3) & Format(dOutTotalCnt, "#,##0.###").PadLeft(COL_부가세) + vbCrLf, lFont)
                        End If
                        If modMain.OPT_PrtSale1 = "True" Then
                            objPrinter.PrintText(tongso & Format(dInHapM, "#,##0.###").PadLeft(COL_바코드) + vbCrLf, lFont)
                        End If
                        nCount = nCount + 1

                    End If
                End If
            Next

            '합계
            dRtnHapM = dinbunM + dRInCntM

            If nCount > 0 Then
                objPrinter.PrintText("--------------------------------" + vbCrLf, lFont)
                objPrinter.PrintText("반품합계(" & nCount.ToString.PadLeft(2) & "건):" & Format(dRInCntM, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf, 1)
                objPrinter.PrintText("================================" + vbCrLf, lFont)
            End If

            ' The footnote explains the "*" prefix and appears only if a tax-free row was printed
            ' in either section.
            If ZeroOneFlag Then
                objPrinter.PrintText("별(*)표시 품목은 면세품목입니다." + vbCrLf, lFont)
            End If

            If modMain.OPT_PrtTotalCnt = "True" Then
                objPrinter.PrintText("총수량합계: " + Format(dTotalOutCnt, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
            End If
            ' Each tax line adds the sales and returns sums for that category.
            objPrinter.PrintText("과세  공급가액: " + Format(dOutbunM + dRbunM, "#,##0.###").PadLeft(COL_창고코드) + vbCrLf, lFont)
            objPrinter.PrintText("부    가    세: " + Format(dvat + dRvatM, "#,##0.###").PadLeft(COL_창고코드) + vbCrLf, lFont)
            objPrinter.PrintText("면세  공급가액: " + Format(dInHapbunM + dOutHapbunM, "#,##0.###").PadLeft(COL_창고코드) + vbCrLf, lFont)

            If modMain.OPT_PrtTotalVeiw = "True" Then
                ' Returns are subtracted by absolute value whatever their sign, e.g. sales 40000
                ' and returns -5000 print 35000.
                objPrinter.PrintText("합계: " & Format(Val(dinbunM - Math.Abs(dRInCntM)), "#,##0.###").PadLeft(COL_부가세) + vbCrLf, 8)
                objPrinter.PrintText("--------------------------------" + vbCrLf, lFont)
            End If

            If modMain.OPT_PrtPointVeiw = "True" Then

                Dim dPoint As Double
                ' The point balance is read by g_sCusTomCode, not by txtCCode as the other
                ' customer queries are.
                dPoint = Val(ModDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" + Replace(g_sCusTomCode, "'", "''") + "'"))
                objPrinter.PrintText("누적포인트: " + Format(dPoint, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)

            End If

            If modMain.OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' Prints the day's amount without the discount (amount column only); the
                    ' discount line follows only when it is nonzero.
                    objPrinter.PrintText("당일출금액: " + Format(dInToipM - dDCM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                Else
                    objPrinter.PrintText("당일입금액: " + Format(dInToipM - dDCM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                End If
                If dDCM <> 0 Then
                    objPrinter.PrintText("당일할인액: " + Format(dDCM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                End If
            End If

            If modMain.OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' Rebuilds the balance before today, e.g. current 100000, sales 40000, returns
                    ' -5000, today's amount plus discount 20000: 100000 - 40000 + 5000 + 20000 =
                    ' 85000.
                    objPrinter.PrintText("전  미불액: " + Format(dNowMisuM - dinbunM - dRInCntM + dInToipM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                Else
                    objPrinter.PrintText("전  미수액: " + Format(dNowMisuM - dinbunM - dRInCntM + dInToipM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                End If

            End If

            If modMain.OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    objPrinter.PrintText("현  미불액: " + Format(dNowMisuM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                Else
                    objPrinter.PrintText("현  미수액: " + Format(dNowMisuM, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf, lFont)
                End If
            End If

            ' The memo is printed unchanged below a separator whenever the option holds any text.
            If modMain.OPT_PrtBottMemo <> "" Then
                objPrinter.PrintText("================================" + vbCrLf, lFont)
                objPrinter.PrintText(modMain.OPT_PrtBottMemo + vbCrLf, lFont)
            End If

            If modMain.OPT_PrtSainVeiw = "True" Then
                objPrinter.PrintText("================================" + vbCrLf, lFont)
                objPrinter.PrintText(vbCrLf, lFont)
                objPrinter.PrintText("서명 : " + vbCrLf, 8)
                objPrinter.PrintText(vbCrLf, lFont)
                objPrinter.PrintText("================================" + vbCrLf, lFont)
            End If

            ' The loop runs Val(OPT_PrtBlank) + 1 times, so a setting of "2" feeds three blank
            ' lines before the printer is closed.
            For n As Integer = 0 To Val(modMain.OPT_PrtBlank)
                objPrinter.PrintText(vbCrLf, 0)
            Next

        Catch ex As Exception
            ' Any exception, including an index error from a short server reply, is only shown to
            ' the user; lines already sent stay printed.
            MyMsgBox(ex.Message, "")
        Finally
            ' Waiting before Close lets the queued text finish printing before the port is
            ' released.
            objPrinter.WaitUntilPrintEnd()
            objPrinter.Close()

        End Try

    End Sub
#End Region
End Class
