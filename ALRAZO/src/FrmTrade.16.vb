Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a trade slip for the customer in txtCCode and prints it on a Bluebird printer. It
    ''' runs three server queries (own company, customer, today's payments), then prints the header
    ''' blocks and every checked grid row, then the totals and balances. Any failed query or a
    ''' failed printer open shows a message and returns early. Any exception is shown by message,
    ''' and the Finally block waits for printing to end and closes the printer on every path.
    ''' </summary>
    Private Sub Blue_Print1300_Box()
        Dim nMisuPrice As Double
        Dim spustPrice As Double
        Dim sSalePrice As Double
        Dim sMisuSum_Buy As Double
        Dim sMisuSum_Sale As Double
        Dim sBuyPrice As Double
        Dim sSalePrice_Gong As Double
        Dim sDisCountPrice As Double
        Dim spVatPrice As Double
        Dim i As Integer
        Dim j As Integer
        Dim item_count As Integer
        Dim sData As String
        Dim GArray() As String
        Dim Total_CntSum As Double
        Dim sCustcode As String, sCustname As String, sCustceo As String, sCustadd1 As String, sCustadd2 As String, sCustTel As String
        Dim sOCompNo As String, sOCompName As String, sOCustceo As String, sOCustAdd1 As String, sOCustAdd2 As String
        Dim sOCustTel As String, sOtragname As String
        Dim nTotal As Double

        Dim txtData As String = ""

        Dim aa As Byte()
        ReDim aa(2)

        Dim myPrinter As New Bluebird.BIP.Printer.Printer
        Dim FontSize As String = ""
        Dim bold As Long

        Dim sTradeDate As Double
        Dim sAnothorPrice As Double
        Dim sIngredient As String

        Dim bIng As Boolean

        Try
            '        //마스터정보 (대표자, 공급자, 전화, 도로명주소)
            txtData = ""
            ' The request is one header line of tab-separated fields (login ID, user code and two
            ' fixed fields) ended by vbCr, followed by the SQL text; the same pattern is reused
            ' for each query below.
            txtData = txtData & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' With option 0 the company comes from the office joined to the logged-in user;
            ' otherwise the office row with that option's code is read directly. Both SELECTs
            ' return seven columns, so GArray(1) to GArray(6) map the same way.
            If modMain.SelectGongOfficeCode_Opt = 0 Then
                txtData = txtData & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                txtData = txtData & " FROM local_user AS u "
                txtData = txtData & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code stays inside the SQL string literal.
                txtData = txtData & " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "
            Else
                txtData = txtData & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                txtData = txtData & " FROM office"
                txtData = txtData & " WHERE code = '" & modMain.SelectGongOfficeCode_Opt.ToString & "' "
            End If
            sData = SendDataToServer(txtData)
            ' The reply's first character is a status marker: "e" means failure, and anything else
            ' is stripped before the rest is split on tabs. An empty reply makes Substring throw,
            ' which lands in the Catch.
            If sData.Substring(0, 1) <> "e" Then
                sData = sData.Substring(1)
                GArray = sData.Split(vbTab)
                ' The staff name comes from the logged-in user, not from the query's first column.
                sOtragname = modTransServer.g_sUsername
                sOCompName = GArray(1)
                sOCustceo = GArray(2)
                sOCustAdd1 = GArray(3)
                sOCustAdd2 = GArray(4)
                sOCustTel = GArray(5)
                sOCompNo = GArray(6)
            Else
                modMain.MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '        //거래처정보 (거래처명, 대표자, 주소, 전화, 미수합계, 미불합계)
            txtData = ""
            txtData = txtData & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            txtData = txtData & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            txtData = txtData & " FROM customer "
            txtData = txtData & " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            sData = SendDataToServer(txtData)
            If sData.Substring(0, 1) <> "e" Then
                sData = sData.Substring(1)
                GArray = sData.Split(vbTab)
                sCustname = GArray(0)
                sCustceo = GArray(1)
                sCustadd1 = GArray(2)
                sCustadd2 = GArray(3)
                sCustTel = GArray(4)
                ' With the offset option the balance is sale minus buy. For example, curn_baln_buy
                ' 300,000 and curn_baln_sale 1,000,000 give 700,000. Otherwise CmbGubun picks one
                ' side: index 0 uses the buy balance and any other index uses the sale balance.
                If modMain.OPT_PrtOffsetMisuVeiw = "True" Then
                    nMisuPrice = Val(GArray(6)) - Val(GArray(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        nMisuPrice = Val(GArray(5))
                    Else
                        nMisuPrice = Val(GArray(6))
                    End If
                End If
            Else
                modMain.MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '        //거래처정보 (입금액, 할인)
            txtData = ""
            txtData = txtData & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            ' Index 0 reads today's totals from payment; otherwise they come from receive. Both
            ' are filtered by customer, office and today's date.
            If CmbGubun.SelectedIndex = 0 Then
                txtData = txtData & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                txtData = txtData & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            txtData = txtData & " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            txtData = txtData & " AND ocode = " & modTransServer.g_nOcode
            txtData = txtData & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            sData = SendDataToServer(txtData)
            If sData.Substring(0, 1) <> "e" Then
                sData = sData.Substring(1)
                GArray = sData.Split(vbTab)
                ' sSalePrice holds amount plus discount, so the printed daily amount later
                ' subtracts the discount back out. For example, amount 45,000 and dc 5,000 give
                ' sSalePrice 50,000, which prints as 45,000. Val turns an empty SUM result into 0.
                sSalePrice = Val(GArray(0)) + Val(GArray(1))
                sDisCountPrice = Val(GArray(1))
            Else
                modMain.MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            ' bold (1 or 0) is passed as the style argument of body lines and is added to 8 for
            ' section headings.
            If (modMain.OPT_PrtBold = "True") Then bold = 1 Else bold = 0


            ' If Open fails the method returns here, but the Finally block still runs
            ' WaitUntilPrintEnd and Close.
            If myPrinter.Open(0) = False Then
                modMain.MyMsgBox("Open Error", "")
                Exit Sub
            End If

            myPrinter.SetDensity(4)

            myPrinter.SetLineSpacing(24)
            myPrinter.RegisterFontType(2)

            If (modMain.OPT_PrtTitleVeiw = "True") Then myPrinter.PrintText(modMain.OPT_PrtTitle & vbNewLine, 58)

            myPrinter.PrintText(" " & vbNewLine, bold)

            If (modMain.OPT_PrtDateVeiw = "True") Then myPrinter.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbNewLine, bold)

            Dim dateStr As String = "" : Dim isSameDate As Boolean = True

            ' The check compares only the part of column 1 before the first space among checked
            ' rows. The first checked row's full column-1 text is kept and printed. One differing
            ' row clears isSameDate and stops the scan.
            For i = 0 To m_RowCount - 2
                If DGTradeSearch.Item(i, 0) = "√" Then
                    If dateStr <> "" And Split(dateStr, " ")(0) <> Split(DGTradeSearch.Item(i, 1), " ")(0) Then
                        isSameDate = False
                        Exit For
                    End If

                    If dateStr = "" Then dateStr = DGTradeSearch.Item(i, 1)
                End If
            Next

            ' The trade date line is printed only when every checked row shares the same date, and
            ' never for the demo login.
            If isSameDate And modTransServer.g_sLogginID <> "demo_login" Then myPrinter.PrintText("거래  일자: " & dateStr & vbNewLine, bold)

            If (modMain.OPT_PrtGongVeiw = "True") Then
                ' The labels swap with CmbGubun. At index 0 the own company is printed as the
                ' recipient (공급받는자) and the customer block below as the supplier (공급자). At other
                ' indexes the roles are reversed.
                If CmbGubun.SelectedIndex = 0 Then
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("   공급받는자   " & vbNewLine, 8 + bold)
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("공급받는자: " & sOCompName & vbNewLine, bold)
                Else
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("   공  급  자   " & vbNewLine, 8 + bold)
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("공  급  자: " & sOCompName & vbNewLine, bold)
                End If
                myPrinter.PrintText("사업자  NO: " & sOCompNo & vbNewLine, bold)
                myPrinter.PrintText("대  표  자: " & sOCustceo & vbNewLine, bold)
                myPrinter.PrintText("담  당  자: " & sOtragname & vbNewLine, bold)
                myPrinter.PrintText("담당자  HP: " & modTransServer.g_sUserhp & vbNewLine, bold)
                myPrinter.PrintText("주      소: " & sOCustAdd1 & sOCustAdd2 & vbNewLine, bold)
                myPrinter.PrintText("전화  번호: " & sOCustTel & vbNewLine, bold)
            End If

            If (modMain.OPT_PrtBatVeiw = "True") Then
                If CmbGubun.SelectedIndex = 0 Then
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("   공  급  자   " & vbNewLine, 8 + bold)
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("공  급  자: " & sCustname & vbNewLine, bold)
                Else
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("   공급받는자   " & vbNewLine, 8 + bold)
                    myPrinter.PrintText("================================" & vbNewLine, bold)
                    myPrinter.PrintText("공급받는자: " & sCustname & vbNewLine, bold)
                End If
                myPrinter.PrintText("대  표  자: " & sCustceo & vbNewLine, bold)
                myPrinter.PrintText("주      소: " & sCustadd1 & sCustadd2 & vbNewLine, bold)
                myPrinter.PrintText("전화  번호: " & sCustTel & vbNewLine, bold)
            End If

            myPrinter.PrintText(" " & vbNewLine, bold)
            myPrinter.PrintText("================================" & vbNewLine, bold)
            myPrinter.PrintText("    판    매    " & vbNewLine, 8 + bold)
            myPrinter.PrintText("================================" & vbNewLine, bold)

            If (modMain.OPT_PrtSale1 = "True") Then
                myPrinter.PrintText(" 상품명/규격               단가 " & vbNewLine, bold)
            End If

            If (modMain.OPT_PrtSale2 = "True") Then
                myPrinter.PrintText(" 박스/낱개/총수량          금액 " & vbNewLine, bold)
            End If

            myPrinter.PrintText("--------------------------------" & vbNewLine, bold)

            ' All accumulators are reset before the row loop, so the sums reflect only the rows
            ' checked in this pass.
            nTotal = 0
            spustPrice = 0
            sMisuSum_Buy = 0
            sMisuSum_Sale = 0
            item_count = 0
            sBuyPrice = 0
            spVatPrice = 0
            Total_CntSum = 0

            If modMain.OPT_PrtDesc = "True" Then bIng = True

            Dim nIdx As Integer = If(bIng, COL_부가세, COL_거래시간)
            ' The OPT_PrtDesc option reverses the print order. With m_RowCount 5, rows run 3 down
            ' to 0 instead of 0 up to 3; both loops stop at index m_RowCount - 2, as the date
            ' check above does.
            Dim nStart As Integer = If(bIng, m_RowCount - 2, 0)
            Dim nTo As Integer = If(bIng, 0, m_RowCount - 2)
            Dim nStep As Integer = If(bIng, -1, 1)

            For i = nStart To nTo Step nStep
                If DGTradeSearch.Item(i, 0) = "√" Then
                    ' Column 7 is the total quantity shown in the "박스/낱개/총수량" line. A trimmed "0"
                    ' is replaced by "1" before Val adds it to Total_CntSum, so a checked row
                    ' always adds at least 1 to the quantity total.
                    sAnothorPrice = IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString)
                    ' Despite its name, sTradeDate holds column 8 converted to Double. It is
                    ' printed as the right-hand figure under the "단가" header.
                    sTradeDate = Trim(DGTradeSearch.Item(i, 8).ToString)
                    sSalePrice_Gong = Trim(DGTradeSearch.Item(i, COL_할인.ToString))
                    nTotal = DGTradeSearch.Item(i, COL_합계)

                    ' Positive row totals go to normal sales; zero and negative totals go to
                    ' returns. sMisuSum_Sale therefore stays zero or negative. Both are also added
                    ' into spustPrice, the signed grand total.
                    If nTotal > 0 Then
                        sMisuSum_Buy = sMisuSum_Buy + nTotal
                    Else
                        sMisuSum_Sale = sMisuSum_Sale + nTotal
                    End If

                    spustPrice = spustPrice + nTotal
                    ' The column just before COL_부가세 is summed as the supply amount, and COL_부가세
                    ' itself as the VAT. Val turns blank cells into 0.
                    sBuyPrice = sBuyPrice + Val(DGTradeSearch.Item(i, COL_부가세 - 1))
                    spVatPrice = spVatPrice + Val(DGTradeSearch.Item(i, COL_부가세))
                    Total_CntSum = Total_CntSum + Val(sAnothorPrice)

                    If (modMain.OPT_PrtNotNorm = "True") Then
                        ' With OPT_PrtNotNorm only column 3 is printed; otherwise column 3 and
                        ' column 4 are joined with "/". Either way the text goes through
                        ' ModString.HLeft with COL_적재위치 as its width argument before the figure,
                        ' padded left to COL_바코드, is appended.
                        sIngredient = ModString.HLeft(DGTradeSearch.Item(i, 3), COL_적재위치, False)
                    Else
                        sIngredient = ModString.HLeft(DGTradeSearch.Item(i, 3) & "/" & DGTradeSearch.Item(i, 4), COL_적재위치, False)
                    End If

                    ' The box/unit/total quantities from columns 5–7 are joined with "/" for the
                    ' second line of each row. That line ends with the row total.
                    sCustcode = ModString.HLeft(DGTradeSearch.Item(i, 5) & "/" & DGTradeSearch.Item(i, 6) & "/" & DGTradeSearch.Item(i, 7), COL_적재위치, False)
                    If (modMain.OPT_PrtSale1 = "True") Then
                        myPrinter.PrintText(sIngredient & Format(sTradeDate, "#,##0.###").PadLeft(COL_바코드) & vbNewLine, bold)
                    End If

                    If (modMain.OPT_PrtSale2 = "True") Then
                        myPrinter.PrintText(sCustcode & Format(nTotal, "#,##0.###").PadLeft(COL_바코드) & vbNewLine, bold)
                    End If

                    item_count = item_count + 1
                End If
            Next

            myPrinter.PrintText("--------------------------------" & vbNewLine, bold)

            ' The item count is padded to two characters and counts only the checked rows printed
            ' above.
            myPrinter.PrintText("소계(품목수량:" & item_count.ToString.PadLeft(2) & "건):" & _
                                Format(spustPrice, "#,##0.###").PadLeft(COL_합계) & vbNewLine, bold)
            myPrinter.PrintText("================================" & vbNewLine, bold)
            myPrinter.PrintText("정상매출액: " & Format(sMisuSum_Buy, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
            myPrinter.PrintText("반품매출액: " & Format(sMisuSum_Sale, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)

            myPrinter.PrintText("--------------------------------" & vbNewLine, bold)

            If (modMain.OPT_PrtTotalCnt = "True") Then
                myPrinter.PrintText("총수량합계: " & Format(Total_CntSum, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
            End If

            If (modMain.OPT_PrtTotalVeiw = "True") Then
                myPrinter.PrintText("공급가액: " & Format(sBuyPrice, "#,##0.###").PadLeft(22) & vbNewLine, bold)
                myPrinter.PrintText("부 가 세: " & Format(spVatPrice, "#,##0.###").PadLeft(22) & vbNewLine, bold)
                ' The grand total uses style 8 without the bold flag added.
                myPrinter.PrintText("합계: " & Format(spustPrice, "#,##0.###").PadLeft(COL_부가세) & vbNewLine, 8)
                myPrinter.PrintText(" " & vbNewLine, bold)
                myPrinter.PrintText("--------------------------------" & vbNewLine, bold)
            End If

            If (modMain.OPT_PrtToipVeiw = "True") Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The printed daily payment is sSalePrice minus sDisCountPrice, which is the
                    ' amount sum alone. The discount gets its own line only when it is non-zero.
                    myPrinter.PrintText("당일출금액: " & Format(sSalePrice - sDisCountPrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                Else
                    myPrinter.PrintText("당일입금액: " & Format(sSalePrice - sDisCountPrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                End If

                If sDisCountPrice <> 0 Then
                    myPrinter.PrintText("당일할인액: " & Format(sDisCountPrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                End If
            End If

            '당일할인에서는 기존 미수금에서 제외하고 빠져서 미수금 하여야 한
            If (modMain.OPT_PrtOldMisuVeiw = "True") Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance is rebuilt from the current one by removing today's
                    ' checked rows and adding back today's payments with their discounts.
                    ' sMisuSum_Sale is negative, so subtracting it adds returns back. For example,
                    ' a balance of 500,000, sales of 200,000, returns of −30,000 and sSalePrice
                    ' 50,000 give 500,000 − 200,000 + 30,000 + 50,000 = 380,000.
                    myPrinter.PrintText("전  미불액: " & Format(nMisuPrice - sMisuSum_Buy - sMisuSum_Sale + sSalePrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                Else
                    myPrinter.PrintText("전  미수액: " & Format(nMisuPrice - sMisuSum_Buy - sMisuSum_Sale + sSalePrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                End If
            End If

            If (modMain.OPT_PrtNowMisuVeiw = "True") Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is printed exactly as computed from the customer query,
                    ' with no adjustment for the printed rows.
                    myPrinter.PrintText("현  미불액: " & Format(nMisuPrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                Else
                    myPrinter.PrintText("현  미수액: " & Format(nMisuPrice, "#,##0.###").PadLeft(COL_거래시간) & vbNewLine, bold)
                End If
            End If

            If modMain.OPT_PrtBottMemo <> "" Then
                myPrinter.PrintText("================================" & vbNewLine, bold)
                myPrinter.PrintText(modMain.OPT_PrtBottMemo & vbNewLine, bold)
            End If

            If (modMain.OPT_PrtSainVeiw = "True") Then
                myPrinter.PrintText("================================" & vbNewLine, bold)
                myPrinter.PrintText(vbNewLine, bold)
                myPrinter.PrintText("서명 : " & vbNewLine, 8)
                myPrinter.PrintText(vbNewLine, bold)
                myPrinter.PrintText("================================" & vbNewLine, bold)
            End If

            ' The loop runs from 0, so it feeds one more blank line than the option's number. "3"
            ' gives four lines, and a non-numeric value gives Val 0, which still gives one line.
            For j = 0 To Val(modMain.OPT_PrtBlank)
                myPrinter.PrintText(vbNewLine, 0)
            Next

        Catch ex As Exception
            ' Exceptions, including a malformed server reply or a short GArray, end the print with
            ' a message instead of propagating to the caller.
            modMain.MyMsgBox(ex.Message, "")
        Finally
            '//인쇄 대기
            myPrinter.WaitUntilPrintEnd()
            myPrinter.Close()
        End Try
    End Sub
End Class
