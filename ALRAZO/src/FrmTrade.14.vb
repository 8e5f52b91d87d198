' Prints a trade slip for the customer in txtCCode on a receipt printer. It first makes three
' server queries, each checked for an error reply: the supplier's company details, the customer's
' details and balances, and today's summed payments or receipts. It then builds text packets
' through the shared print object, in order: title, date, the two party blocks, the sale header,
' the checked grid rows as a sale section and then a return section, totals, points, today's
' money, balances, memo, signature and blank feed lines. The packets are sent at the end of the
' header, in batches inside both row loops, and once at the end. CmbGubun index 0 or not decides
' which party is labelled supplier, which table and balance are read, and several labels.
Option Strict Off
Option Explicit On 
Partial Public Class FrmTrade
	Inherits System.Windows.Forms.Form

	
	''' <summary>
	''' Runs top to bottom with no return value. A failed query ends it before anything is printed,
	''' while a printer error only shows a message and printing goes on.
	''' </summary>
	Private Sub Prt_AT970()
		
		
		Dim lRet As Double
		Dim lErr As Double
		
		Dim rBuf() As Byte
		Dim nErr As Integer
		' Customer balance chosen from the customer row; the closing balance lines use it as the
		' current balance.
		Dim lMisu As Double
		Dim lToday As Double
		Dim lTodaySum As Double
		Dim lTodayDCSum As Double
		Dim i As Integer
		
		Dim rData() As String
		Dim y As Double
		Dim iSale As Double
		Dim dBox As Double
		Dim dPrice As Double
		Dim dDC As Double
		Dim sWon, sJuso1, sJuso2, sCpno, sSaup1, sSaup2, sSaup3 As String
		Dim sCustCeo, sCustJuso1, sCustJuso2, sCustTel As String
		Dim tmp_data As String
		Dim tmp_ver As String
		Dim sName As String
		Dim substr1 As String
		Dim substr2 As String
		Dim substr3 As String
		
		' Today's summed amount plus discount from payment or receive; the deposit line prints it
		' with the discount taken back out.
		Dim lToipM As Double
		Dim lPnt As Double
		Dim dGabx As Double
		Dim nItemCount As Integer
		
        tmp_ver = ""
        rBuf = New Byte(2) {}

        ' Any exception, including a reply with fewer fields than read below, ends printing
        ' and shows its message. Lines already sent to the printer stay printed.
        Try

            Dim to_paint1 As PrinterDLL_Net.Printer.TextOptions
            Dim to_paint11 As PrinterDLL_Net.Printer.TextOptions
            Dim to_paint12 As PrinterDLL_Net.Printer.TextOptions

            tmp_data = ""
            ' Each request is a tab-separated header of login ID, user code and two fixed fields,
            ' ended by vbCr, followed by the SQL text.
            tmp_data = tmp_data & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' At 0, the supplier details come from the office joined to the logged-in user.
            ' Otherwise they come from the office row with that code. Both selects return seven
            ' columns, so indices 1 to 6 below read the same fields in either branch. Column 0 is
            ' not used.
            If SelectGongOfficeCode_Opt = 0 Then
                tmp_data = tmp_data & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                tmp_data = tmp_data & " FROM local_user AS u "
                tmp_data = tmp_data & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Doubling single quotes keeps a quote inside the user code from closing the SQL
                ' string literal. The same is done for txtCCode.Text below.
                tmp_data = tmp_data & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                tmp_data = tmp_data & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                tmp_data = tmp_data & " FROM office"
                tmp_data = tmp_data & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If
            Dim tmp_data1 As String
            '-----------------------------------------------------------
            ' PDA - SVR간 Data 송수신
            '-----------------------------------------------------------
            tmp_data1 = SendDataToServer(tmp_data)

            ' The first character of a reply is a status flag: "e" means failure, anything else is
            ' stripped before the rest is split on tabs. An empty reply makes Substring throw, and
            ' the Catch below shows that message instead.
            If tmp_data1.Substring(0, 1) <> "e" Then
                tmp_data1 = tmp_data1.Substring(1)
                rData = tmp_data1.Split(vbTab)
                ' The printed staff name is the logged-in user's name, not column 0 of the reply.
                sName = g_sUsername
                sSaup1 = rData(1)
                sSaup2 = rData(2)
                sJuso1 = rData(3)
                sJuso2 = rData(4)
                sCpno = rData(5)
                sSaup3 = rData(6)
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            tmp_data = ""
            '-----------------------------------------------------------
            ' 거래처 정보 수신
            '-----------------------------------------------------------
            tmp_data = tmp_data & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr


            ' Rows whose part is 9 are excluded. Columns 5 and 6 are the buy and sale balances
            ' used for lMisu.
            tmp_data = tmp_data & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            tmp_data = tmp_data & " FROM customer "
            tmp_data = tmp_data & " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            tmp_data = tmp_data & " AND part <> 9 "

            tmp_data1 = SendDataToServer(tmp_data)

            If tmp_data1.Substring(0, 1) <> "e" Then
                tmp_data1 = tmp_data1.Substring(1)
                rData = tmp_data1.Split(vbTab)
                sWon = rData(0)
                sCustCeo = rData(1)
                sCustJuso1 = rData(2)
                sCustJuso2 = rData(3)
                sCustTel = rData(4)
                ' With the offset option on, the balance is sale minus buy. For example, buy
                ' 30,000 and sale 100,000 give 70,000. Otherwise index 0 uses the buy balance and
                ' any other index uses the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    lMisu = Val(rData(6)) - Val(rData(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        lMisu = Val(rData(5))
                    Else
                        lMisu = Val(rData(6))
                    End If
                End If
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            tmp_data = ""
            tmp_data = tmp_data & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Index 0 sums the payment table and any other index sums receive, both limited to
            ' this customer, the user's office and today's date.
            If CmbGubun.SelectedIndex = 0 Then
                tmp_data = tmp_data & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                tmp_data = tmp_data & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            tmp_data = tmp_data & " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            tmp_data = tmp_data & " AND ocode = " & modTransServer.g_nOcode & ""
            tmp_data = tmp_data & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            tmp_data1 = SendDataToServer(tmp_data)

            If tmp_data1.Substring(0, 1) <> "e" Then
                tmp_data1 = tmp_data1.Substring(1)
                rData = tmp_data1.Split(vbTab)
                ' Val turns an empty or non-numeric field into 0. For example, amount 50,000 and
                ' dc 2,000 give lToipM 52,000 and lTodayDCSum 2,000.
                lToipM = Val(rData(0)) + Val(rData(1))
                lTodayDCSum = Val(rData(1))
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ' Sets up three styles: to_paint1 is plain, to_paint11 is double height and width for
            ' the title, and to_paint12 is emphasized double width for headings. Every heading
            ' sets its style, prints, then switches back to to_paint1 so the following lines print
            ' plain.
            to_paint1 = New PrinterDLL_Net.Printer.TextOptions
            to_paint1.bFont_A_B = 0
            to_paint1.bEmphasized = 0
            to_paint1.bDouble_Height = 0
            to_paint1.bDouble_Width = 0
            to_paint1.bUnderline = 0
            to_paint1.nJustification = 0
            to_paint1.nLineFeed_mm = 0

            to_paint11 = New PrinterDLL_Net.Printer.TextOptions
            to_paint11.bFont_A_B = 0
            to_paint11.bEmphasized = 0
            to_paint11.bDouble_Height = 1
            to_paint11.bDouble_Width = 1
            to_paint11.bUnderline = 0
            to_paint11.nJustification = 0
            to_paint11.nLineFeed_mm = 0

            to_paint12 = New PrinterDLL_Net.Printer.TextOptions
            to_paint12.bFont_A_B = 0
            to_paint12.bEmphasized = 1
            to_paint12.bDouble_Height = 0
            to_paint12.bDouble_Width = 1
            to_paint12.bUnderline = 0
            to_paint12.nJustification = 0
            to_paint12.nLineFeed_mm = 0


            ' Printer settings are applied from the speed and strobe globals before any text is
            ' queued.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            '-------------
            '트랜드 메세지 출력
            '-------------
            If OPT_PrtTitleVeiw = "True" Then
                ' The title is printed in the large style.
                print.PrnDef_TextPacketSetOptions(to_paint11)
                print.PrnDef_TextPacketAddString(OPT_PrtTitle & vbCrLf)
                print.PrnDef_TextPacketSetOptions(to_paint1)
            End If

            '-------------
            '빈줄 출력
            '-------------
            print.PrnDef_TextPacketAddString(" " & vbNewLine)

            '----------------------------------
            ' 출력 날자
            '-----------------------------------
            If OPT_PrtDateVeiw = "True" Then
                ' Prints the time of printing, not the time of the trade.
                print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            '----------------------------------
            '공급자 출력
            '-----------------------------------
            If OPT_PrtGongVeiw = "True" Then

                ' This block prints the company's own details. Index 0 labels it the receiving
                ' party, and any other index labels it the supplier. The customer block below uses
                ' the opposite labels, so the two blocks always show opposite roles.
                If CmbGubun.SelectedIndex = 0 Then

                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint12)
                    print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint1)
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)

                    print.PrnDef_TextPacketAddString("공급받는자: " & sSaup1 & vbCrLf)
                Else
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint12)
                    print.PrnDef_TextPacketAddString("    공 급 자" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint1)
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)

                    print.PrnDef_TextPacketAddString("공  급  자: " & sSaup1 & vbCrLf)
                End If

                ' sSaup3 is compsn, sSaup2 is ceoname and sCpno is telno1 from the first query.
                ' The two address parts are joined without a separator.
                print.PrnDef_TextPacketAddString("사업자  NO: " & sSaup3 & vbCrLf)
                print.PrnDef_TextPacketAddString("대  표  자: " & sSaup2 & vbCrLf)
                print.PrnDef_TextPacketAddString("담  당  자: " & sName & vbCrLf)
                print.PrnDef_TextPacketAddString("담당자  HP: " & g_sUserhp & vbCrLf)
                print.PrnDef_TextPacketAddString("주      소: " & sJuso1 & sJuso2 & vbCrLf)
                print.PrnDef_TextPacketAddString("전화  번호: " & sCpno & vbCrLf)

            End If
            '----------------------------------
            '공급받는자 출력
            '-----------------------------------
            If OPT_PrtBatVeiw = "True" Then

                ' The customer's company name, sWon, is labelled supplier for index 0 and
                ' receiving party otherwise.
                If CmbGubun.SelectedIndex = 0 Then
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint12)
                    print.PrnDef_TextPacketAddString("    공 급 자" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint1)
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)

                    print.PrnDef_TextPacketAddString("공  급  자: " & sWon & vbCrLf)
                Else
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint12)
                    print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbCrLf)
                    print.PrnDef_TextPacketSetOptions(to_paint1)
                    print.PrnDef_TextPacketAddString("================================" & vbCrLf)

                    print.PrnDef_TextPacketAddString("공급받는자: " & sWon & vbCrLf)
                End If

                print.PrnDef_TextPacketAddString("대  표  자: " & sCustCeo & vbCrLf)
                print.PrnDef_TextPacketAddString("주      소: " & sCustJuso1 & sCustJuso2 & vbCrLf)
                print.PrnDef_TextPacketAddString("전화  번호: " & sCustTel & vbCrLf)

            End If

            '-------------
            '빈줄 출력
            '-------------
            print.PrnDef_TextPacketAddString(" " & vbNewLine)
            ' Each OPT_PrtSale flag turns on one header row here and the matching row for each
            ' item below. That keeps the columns of the header and the items lined up.
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(to_paint12)
            print.PrnDef_TextPacketAddString("    판   매" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(to_paint1)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            '----------------
            ' 타이틀 출력
            '----------------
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
            ' The header is sent and awaited before the rows. Codes 1, 2 and 3 show a message, any
            ' other code shows nothing, and printing continues in every case.
            print.PrnDef_TextPacketSend()

            nErr = print.PrnDef_PrintAndWaitComplete(50)

            If 1 = nErr Then
                Call MyMsgBox("No Paper", "")
            ElseIf 2 = nErr Then
                Call MyMsgBox("Ack Timerout", "")
            ElseIf 3 = nErr Then
                Call MyMsgBox("Response TimeOut", "")
            End If

            ' lTodaySum collects the sale section and lToday the return section. dGabx counts
            ' quantity across both sections. nItemCount is counted again for each section.
            lRet = 0
            lTodaySum = 0
            lToday = 0

            lErr = 0
            dGabx = 0
            nItemCount = 0

            '-------------------------------------------------------------
            ' EI_SALE 출력
            '-------------------------------------------------------------
            For i = 0 To m_RowCount - 2

                ' The loop stops at m_RowCount - 2, so the last grid row is never read; with
                ' m_RowCount 5, rows 0 to 3 are read. Only rows marked "√" in column 0 are used. A
                ' quantity of 0 or more goes to sales, and a negative quantity waits for the
                ' return pass.
                If DGTradeSearch.Item(i, 0) = "√" Then
                    If Val(DGTradeSearch.Item(i, 7)) >= 0 Then

                        ' A "0" in columns 7, 6 or 5 becomes 1 before conversion, so a zero
                        ' quantity is priced and counted as 1. For example, quantity "0", price
                        ' 1,500 and discount 0 give a line total of 1,500.
                        iSale = CDbl(IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString))
                        y = CDbl(IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString))

                        dBox = CDbl(IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString))

                        dPrice = CDbl(Trim(DGTradeSearch.Item(i, 8).ToString))

                        dDC = CDbl(Trim(CStr(DGTradeSearch.Item(i, COL_할인.ToString))))

                        ' The line total is formatted to at most three decimals and converted
                        ' back, which rounds it. For example, 3 × 1,250.5 − 100 gives "3,651.5"
                        ' and then 3651.5. This depends on CDbl accepting the current culture's
                        ' group separator.
                        lRet = CDbl(Format(iSale * dPrice - dDC, "#,##0.###"))
                        lTodaySum += lRet
                        dGabx = dGabx + Val(iSale)

                        ' Name (column 3), spec (column 4, or blank when OPT_PrtNotNorm is on) and
                        ' barcode are each passed through HLeft with width COL_적재위치 before the
                        ' numbers are appended.
                        substr1 = HLeft(CStr(DGTradeSearch.Item(i, 3)), COL_적재위치, False)

                        If OPT_PrtNotNorm = "True" Then
                            substr2 = HLeft("", COL_적재위치, False)
                        Else
                            substr2 = HLeft(CStr(DGTradeSearch.Item(i, 4)), COL_적재위치, False)
                        End If
                        substr3 = HLeft(CStr(DGTradeSearch.Item(i, COL_바코드)), COL_적재위치, False)

                        If OPT_PrtSale1 = "True" Then
                            ' Row 1 holds the unit count and price, row 2 the box count and
                            ' discount, and row 3 the quantity and line total. Each count is
                            ' right-aligned in 3 characters and each amount in COL_부가세 characters.
                            print.PrnDef_TextPacketAddString(substr1 & Format(y, "").PadLeft(3) & Format(dPrice, "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                        End If
                        If OPT_PrtSale2 = "True" Then
                            print.PrnDef_TextPacketAddString(substr2 & Format(dBox, "").PadLeft(3) & Format(dDC, "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                        End If
                        If OPT_PrtSale3 = "True" Then
                            print.PrnDef_TextPacketAddString(substr3 & Format(iSale, "").PadLeft(3) & Format(lRet, "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                        End If

                        nItemCount = nItemCount + 1

                    End If
                End If

                ' A batch is sent whenever the row index is a multiple of COL_부가세, including row
                ' 0. This depends only on the index, not on whether the row was printed.
                If i Mod COL_부가세 = 0 Then
                    print.PrnDef_TextPacketSend()
                    nErr = print.PrnDef_PrintAndWaitComplete(50)

                    If 1 = nErr Then
                        Call MyMsgBox("No Paper", "")
                    ElseIf 2 = nErr Then
                        Call MyMsgBox("Ack Timerout", "")
                    ElseIf 3 = nErr Then
                        Call MyMsgBox("Response TimeOut", "")
                    End If
                End If

            Next

            If nItemCount > 0 Then


                print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
                ' The summary appears only when the section has at least one item. The count is
                ' padded to 2 characters and the total to COL_거래번호 characters.
                print.PrnDef_TextPacketAddString("판매합계(" & nItemCount.ToString.PadLeft(2) & "건):" & Format(lTodaySum, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf)
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            End If

            '-------------------------------------------------------------
            ' 반품출력
            '-------------------------------------------------------------
            nItemCount = 0

            ' A second pass over the same rows picks checked rows with negative quantities, using
            ' the same formulas. Their totals come out negative; for example, quantity −2, price
            ' 1,000 and discount 0 give −2,000, added to lToday.
            For i = 0 To m_RowCount - 2

                If DGTradeSearch.Item(i, 0) = "√" Then
                    If Val(DGTradeSearch.Item(i, 7)) < 0 Then
                        iSale = CDbl(IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString))
                        y = CDbl(IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString))

                        dBox = CDbl(IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString))

                        dPrice = CDbl(Trim(DGTradeSearch.Item(i, 8).ToString))

                        dDC = CDbl(Trim(CStr(DGTradeSearch.Item(i, COL_할인.ToString))))

                        lRet = CDbl(Format(iSale * dPrice - dDC, "#,##0.###"))
                        lToday += lRet
                        dGabx = dGabx + Val(iSale)


                        substr1 = HLeft(CStr(DGTradeSearch.Item(i, 3)), COL_적재위치, False)

                        If OPT_PrtNotNorm = "True" Then
                            substr2 = HLeft("", COL_적재위치, False)
                        Else
                            substr2 = HLeft(CStr(DGTradeSearch.Item(i, 4)), COL_적재위치, False)
                        End If
                        substr3 = HLeft(CStr(DGTradeSearch.Item(i, COL_바코드)), COL_적재위치, False)

                        If OPT_PrtSale1 = "True" Then
                            print.PrnDef_TextPacketAddString(substr1 & Format(y, "").PadLeft(3) & Format(dPrice, "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                        End If
                        If OPT_PrtSale2 = "True" Then
                            print.PrnDef_TextPacketAddString(substr2 & Format(dBox, "").PadLeft(3) & Format(dDC, "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                        End If
                        If OPT_PrtSale3 = "True" Then
                            print.PrnDef_TextPacketAddString(substr3 & Format(iSale, "").PadLeft(3) & Format(lRet, "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                        End If

                        nItemCount = nItemCount + 1

                    End If

                End If

                ' Batches are sent at the same row indices as in the sale pass.
                If i Mod COL_부가세 = 0 Then
                    print.PrnDef_TextPacketSend()
                    nErr = print.PrnDef_PrintAndWaitComplete(50)

                    If 1 = nErr Then
                        Call MyMsgBox("No Paper", "")
                    ElseIf 2 = nErr Then
                        Call MyMsgBox("Ack Timerout", "")
                    ElseIf 3 = nErr Then
                        Call MyMsgBox("Response TimeOut", "")
                    End If

                End If

            Next

            If nItemCount > 0 Then
                print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)
                ' lToday is printed as summed, so a return total usually shows as a negative
                ' figure.
                print.PrnDef_TextPacketAddString("반품합계(" & nItemCount.ToString.PadLeft(2) & "건):" & Format(lToday, "#,##0.###").PadLeft(COL_거래번호) & vbCrLf)
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            End If

            ' dGabx adds quantities from both passes, so returns reduce it. For example, sales of
            ' 5 and 3 and a return of −2 give 6.
            If OPT_PrtTotalCnt = "True" Then print.PrnDef_TextPacketAddString("총수량합계: " & Format(dGabx, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)

            If OPT_PrtTotalVeiw = "True" Then
                print.PrnDef_TextPacketSetOptions(to_paint12)
                ' Net total is sales minus the size of the return total. For example, sales 10,000
                ' and returns −2,000 give 8,000.
                print.PrnDef_TextPacketAddString("합계: " & Format(lTodaySum - Math.Abs(lToday), "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                print.PrnDef_TextPacketSetOptions(to_paint1)
                print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)

            End If
            If OPT_PrtPointVeiw = "True" Then
                ' Makes a separate server lookup for the customer's current points. Val yields 0
                ' if the reply is not numeric.
                lPnt = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCCode.Text, "'", "''") & "'"))
                print.PrnDef_TextPacketAddString("누적포인트: " & Format(lPnt, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
            End If

            If OPT_PrtToipVeiw = "True" Then
                ' The label says withdrawal for index 0 and deposit otherwise. In both cases the
                ' value is today's summed amount without the discount.
                If CmbGubun.SelectedIndex = 0 Then
                    print.PrnDef_TextPacketAddString("당일출금액: " & Format(lToipM - lTodayDCSum, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    print.PrnDef_TextPacketAddString("당일입금액: " & Format(lToipM - lTodayDCSum, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If

                ' The discount line is skipped when today's discount total is 0.
                If Not (lTodayDCSum = 0) Then
                    print.PrnDef_TextPacketAddString("당일할인액: " & Format(lTodayDCSum, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If

            If OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' Takes today's sales, returns and payments back out of lMisu to give the
                    ' earlier balance. For example, lMisu 100,000, sales 30,000, returns −5,000
                    ' and lToipM 20,000 give 100,000 − 30,000 + 5,000 + 20,000 = 95,000.
                    print.PrnDef_TextPacketAddString("전  미불액: " & Format(lMisu - lTodaySum - lToday + lToipM, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    print.PrnDef_TextPacketAddString("전  미수액: " & Format(lMisu - lTodaySum - lToday + lToipM, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If
            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is lMisu as read from the customer row, with no
                    ' adjustment.
                    print.PrnDef_TextPacketAddString("현  미불액: " & Format(lMisu, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    print.PrnDef_TextPacketAddString("현  미수액: " & Format(lMisu, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If

            ' The bottom memo block is printed only when the memo text is not empty.
            If Not (OPT_PrtBottMemo = "") Then
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                print.PrnDef_TextPacketAddString(OPT_PrtBottMemo & vbCrLf)
            End If

            ' Prints a ruled box with a heading and empty lines for a handwritten signature.
            If OPT_PrtSainVeiw = "True" Then
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                print.PrnDef_TextPacketAddString(vbCrLf)
                print.PrnDef_TextPacketSetOptions(to_paint12)
                print.PrnDef_TextPacketAddString("서명" & vbCrLf)
                print.PrnDef_TextPacketSetOptions(to_paint1)
                print.PrnDef_TextPacketAddString(vbCrLf)
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            End If

            ' Feeds Val(OPT_PrtBlank) + 1 blank lines. For example, "3" gives 4 lines, and an
            ' empty or non-numeric value gives 1.
            For i = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString(vbCrLf)
            Next

            '-----------------------------------------------------------------

            print.PrnDef_TextPacketSend()
            ' The final send flushes everything queued since the last batch, and its result is
            ' handled like the earlier sends.
            nErr = print.PrnDef_PrintAndWaitComplete(50)
            If 1 = nErr Then
                Call MyMsgBox("No Paper", "")
            ElseIf 2 = nErr Then
                Call MyMsgBox("Ack Timerout", "")
            ElseIf 3 = nErr Then
                Call MyMsgBox("Response TimeOut", "")
            End If

        Catch ex As Exception
            ' Shows the exception text only. There is no retry, and the Finally block does
            ' nothing.
            Call MyMsgBox(ex.Message, "")
        Finally

        End Try


    End Sub
End Class
