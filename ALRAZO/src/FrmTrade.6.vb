' Prints a sales receipt for the customer in txtCCode on a serial receipt printer driven through
' WoosimPrt. Prt_Woosim_Out reads its header data from three server queries. Each query is sent
' through SendDataToServer as a tab-separated header followed by SQL. It then opens the port with
' settings read by GetOptionValue and spools the header blocks, one block per checked grid row,
' and the totals. It finishes with PrintSpool. When CmbGubun is at index 0 the code uses the
' payment table and 미불 wording; any other index uses receive and 미수 wording. Option Strict Off
' lets grid text be assigned directly to Double variables.
Option Strict Off
Option Explicit On

Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form


#Region " 출력정의(FrmTrade8) "

    ''' <summary>
    ''' Builds and prints one receipt. It runs three server queries in a fixed order: the office,
    ''' then the customer, then today's payments. If any reply starts with "e", it shows a message
    ''' and returns before the printer port is opened, so nothing is printed. Any exception
    ''' shows a failure message, and an opened printer port is closed in Finally.
    ''' </summary>
    Private Sub Prt_Woosim_Out()
        Dim baudrate As Integer
        Dim Parity As Boolean

        Dim SendLine1 As String
        Dim SendLine2 As String
        Dim SendLine3 As String
        Dim SendLine4 As String
        Dim SendLine5 As String
        Dim SendLine6 As String
        Dim Add1 As String
        Dim Add2 As String

        Dim PrevMisu As Double
        Dim TotalSum As Double
        Dim TotalNamt As Double
        Dim TotalRamt As Double
        Dim TotalDamt As Double
        Dim DB_SaleAmt As Double

        Dim iRow As Integer
        Dim Index As Integer
        Dim TempStr As String = ""
        Dim Ret As Integer
        Dim RetS As String
        Dim pPort As String
        Dim PortOpened As Boolean = False
        Dim LSplit() As String

        Dim SendBuff() As Byte
        Dim TotalAmt As Double
        Dim NowMisu As Double
        Dim SaleAmt As Double
        Dim SaleCnt As Double
        Dim SaleQty As Double
        Dim SaleAdd As Double
        Dim SaleDan As Double
        Dim str7 As String
        Dim str1 As String
        Dim Je As String
        Dim str3 As String
        Dim str2 As String
        Dim str4 As String
        Dim str5 As String
        Dim str6 As String
        ' SendBuff holds exactly three bytes, matching the length passed to ControlCommand further
        ' down.
        ReDim SendBuff(3 - 1)
        Dim pMisu As String = ""
        pPort = ""

        Try


            SendLine1 = ""
            ' Every request starts with the login ID, the user code, "002" and a type field,
            ' separated by tabs and ending with a carriage return, before the SQL. The type field
            ' is "7" for the office and customer queries and "2" for the payment query.
            SendLine1 = SendLine1 & g_sLogginID & vbTab
            SendLine1 = SendLine1 & g_sUsercode & vbTab
            SendLine1 = SendLine1 & "002" & vbTab
            SendLine1 = SendLine1 & "7" & Chr(13)
            ' When the option is 0, the office is found through the logged-in user's own office
            ' code. Otherwise the option value itself is the office code. The first column differs
            ' (u.name or the constant 1), but both forms return seven columns, so the LSplit
            ' indexes below read the same fields either way.
            If SelectGongOfficeCode_Opt = 0 Then
                SendLine1 = SendLine1 & " SELECT u.name, o.compname, " & _
                    " o.ceoname, " & _
                    " o.addr1, " & _
                    " o.addr2, " & _
                    " o.telno1, o.compsn "
                SendLine1 = SendLine1 & " FROM local_user AS u "
                SendLine1 = SendLine1 & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so that a quote inside the user code cannot end the
                ' SQL string literal.
                SendLine1 = SendLine1 & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                SendLine1 = SendLine1 & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                SendLine1 = SendLine1 & " FROM office"
                SendLine1 = SendLine1 & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If
            RetS = SendDataToServer(SendLine1)
            ' A reply's first character is a status flag. "e" means failure; anything else is
            ' dropped and the rest is split on tabs. An empty reply makes Substring throw, which
            ' ends the sub with a failure message.
            If RetS.Substring(0, 1) <> "e" Then
                RetS = RetS.Substring(1)
                LSplit = RetS.Split(vbTab)
                ' Column 0 of the reply is not used; the staff name comes from g_sUsername
                ' instead. A reply with fewer than seven fields makes LSplit(6) throw, and the
                ' Catch block reports the failure.
                SendLine5 = g_sUsername
                SendLine2 = LSplit(1)
                SendLine3 = LSplit(2)
                Add1 = LSplit(3)
                Add2 = LSplit(4)
                SendLine6 = LSplit(5)
                SendLine4 = LSplit(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            ' SendLine2:사업장명, SendLine3:대표이사명, Add1:사업장주소, Add2:사업장주소
            ' SendLine6:전화번호, SendLine4:사업자NO

            ' 2014.01.09(거래처정보)
            SendLine1 = ""
            SendLine1 = SendLine1 & g_sLogginID & vbTab
            SendLine1 = SendLine1 & g_sUsercode & vbTab
            SendLine1 = SendLine1 & "002" & vbTab
            SendLine1 = SendLine1 & "7" & Chr(13)
            SendLine1 = SendLine1 & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            SendLine1 = SendLine1 & " FROM customer "
            ' The customer code is quoted the same way. Rows with part equal to 9 are excluded.
            SendLine1 = SendLine1 & " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            SendLine1 = SendLine1 & " AND part <> 9 "
            RetS = SendDataToServer(SendLine1)
            If RetS.Substring(0, 1) <> "e" Then
                RetS = RetS.Substring(1)

                LSplit = RetS.Split(vbTab)

                str2 = LSplit(0)
                str3 = LSplit(1)
                str4 = LSplit(2)
                str5 = LSplit(3)
                str6 = LSplit(4)
                ' With the offset option on, the balance is the sale balance minus the buy
                ' balance: buy 30,000 and sale 50,000 give 20,000. Otherwise index 0 takes the buy
                ' balance and any other index takes the sale balance. Val turns empty or
                ' non-numeric text into 0.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    PrevMisu = Val(LSplit(6)) - Val(LSplit(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        PrevMisu = Val(LSplit(5))
                    Else
                        PrevMisu = Val(LSplit(6))
                    End If

                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            SendLine1 = ""
            SendLine1 = SendLine1 & g_sLogginID & vbTab
            SendLine1 = SendLine1 & g_sUsercode & vbTab
            SendLine1 = SendLine1 & "002" & vbTab
            SendLine1 = SendLine1 & "2" & Chr(13)
            ' Sums only today's rows, by the local clock, for this customer and the office in
            ' g_nOcode.
            If CmbGubun.SelectedIndex = 0 Then
                SendLine1 = SendLine1 & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                SendLine1 = SendLine1 & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            SendLine1 = SendLine1 & " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            SendLine1 = SendLine1 & " AND ocode = " & g_nOcode
            SendLine1 = SendLine1 & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            RetS = SendDataToServer(SendLine1)
            If RetS.Substring(0, 1) <> "e" Then
                RetS = RetS.Substring(1)
                LSplit = RetS.Split(vbTab)
                ' TotalAmt includes the discount, and NowMisu keeps the discount alone. For
                ' example, amount 100,000 and dc 5,000 give TotalAmt 105,000 and NowMisu 5,000, so
                ' the daily payment line later prints 100,000.
                TotalAmt = Val(LSplit(0)) + Val(LSplit(1))
                NowMisu = Val(LSplit(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            ' Values "0" to "9" map to COM1 to COM10 and "10" maps to BSP2:. With the default "1"
            ' the port is COM2. Any other value leaves pPort empty, and it is passed to
            ' InitPrinter as is.
            Select Case GetOptionValue("SetPort", "1").ToString
                Case "0" : pPort = "COM1:"
                Case "1" : pPort = "COM2:"
                Case "2" : pPort = "COM3:"
                Case "3" : pPort = "COM4:"
                Case "4" : pPort = "COM5:"
                Case "5" : pPort = "COM6:"
                Case "6" : pPort = "COM7:"
                Case "7" : pPort = "COM8:"
                Case "8" : pPort = "COM9:"
                Case "9" : pPort = "COM10:"
                Case "10" : pPort = "BSP2:"
            End Select

            ' The default "0" gives 9600. An unlisted value leaves baudrate at 0.
            Select Case GetOptionValue("BaudRate", "0").ToString
                Case "0" : baudrate = 9600
                Case "1" : baudrate = 19200
                Case "2" : baudrate = 38400
                Case "3" : baudrate = 57600
                Case "4" : baudrate = 115200
            End Select

            ' An unlisted value leaves Parity at False.
            Select Case GetOptionValue("SetProtcol", "0").ToString
                Case "0" : Parity = True
                Case "1" : Parity = False
            End Select

            ' PortOpened is set whatever InitPrinter returns, so Finally calls ClosePrinter on any
            ' later exit.
            Ret = WoosimPrt.InitPrinter(pPort, baudrate, Parity)
            PortOpened = True

            ' 폰트 설정
            SendBuff(0) = &H1B
            SendBuff(1) = &H20
            SendBuff(2) = &H0
            WoosimPrt.ControlCommand(SendBuff, 3)

            ' SaveSpool receives the text, a number and a flag. The title uses 3, section headings
            ' use 2, and ordinary lines use 0.
            If OPT_PrtTitleVeiw = "True" Then
                Ret = WoosimPrt.SaveSpool(OPT_PrtTitle & vbLf, 3, True)
            End If

            Ret = WoosimPrt.SaveSpool(vbLf, 0, False)

            If OPT_PrtDateVeiw = "True" Then
                Ret = WoosimPrt.SaveSpool("발행일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbLf, 0, False)
            End If

            ' This block prints the office from the first query. The block guarded by
            ' OPT_PrtBatVeiw prints the customer with the opposite labels, so the office and the
            ' customer always appear in opposite supplier and receiver roles.
            If OPT_PrtGongVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("공급받는자: " & SendLine2 & vbLf, 0, False)
                Else
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("공  급  자: " & SendLine2 & vbLf, 0, False)
                End If

                Ret = WoosimPrt.SaveSpool("사업자  NO: " & SendLine4 & vbLf, 0, False)

                Ret = WoosimPrt.SaveSpool("대  표  자: " & SendLine3 & vbLf, 0, False)
                Ret = WoosimPrt.SaveSpool("담  당  자: " & SendLine5 & vbLf, 0, False)
                Ret = WoosimPrt.SaveSpool("담당자  HP: " & g_sUserhp & vbLf, 0, False)

                ' The two address parts are joined with no separator.
                Ret = WoosimPrt.SaveSpool("주      소: " & Add1 & Add2 & vbLf, 0, False)

                Ret = WoosimPrt.SaveSpool("전화  번호: " & SendLine6 & vbLf, 0, False)
            End If

            If OPT_PrtBatVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("공  급  자: " & str2 & vbLf, 0, False)
                Else
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
                    Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    Ret = WoosimPrt.SaveSpool("공급받는자: " & str2 & vbLf, 0, False)
                End If


                Ret = WoosimPrt.SaveSpool("대  표  자: " & str3 & vbLf, 0, False)

                Ret = WoosimPrt.SaveSpool("주      소: " & str4 & str5 & vbLf, 0, False)

                Ret = WoosimPrt.SaveSpool("전화  번호: " & str6 & vbLf, 0, False)
            End If
            Ret = WoosimPrt.SaveSpool(vbLf, 0, False)

            Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            Ret = WoosimPrt.SaveSpool("     판 매" & vbLf, 2, False)
            Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)


            If OPT_PrtSale1 = "True" Then
                Ret = WoosimPrt.SaveSpool("상품명            낱개      단가" & vbLf, 0, True)
            End If
            If OPT_PrtSale2 = "True" Then
                Ret = WoosimPrt.SaveSpool("규격              박스      할인" & vbLf, 0, True)
            End If
            If OPT_PrtSale3 = "True" Then
                Ret = WoosimPrt.SaveSpool("바코드          총수량    합계액" & vbLf, 0, True)
            End If
            Ret = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)

            ' All totals start at zero for each print.
            DB_SaleAmt = 0
            TotalRamt = 0
            TotalNamt = 0
            TotalDamt = 0
            Index = 0
            TotalSum = 0

            ' Rows run from 0 to m_RowCount - 2, and only rows whose column 0 holds the check mark
            ' are printed. If m_RowCount is 1 or less, the loop does not run and every total
            ' prints as zero.
            For iRow = 0 To m_RowCount - 2

                If DGTradeSearch.Item(iRow, 0) = "√" Then   '//2014.07.24 테스트... 무라인 경우

                    ' A cell reading exactly "0" is replaced by "1", so such a row counts as one
                    ' unit in the line amount and in TotalSum. Text that cannot convert to Double
                    ' throws, and the Catch block reports the failure.
                    SaleQty = IIf(Trim(DGTradeSearch.Item(iRow, 7).ToString) = "0", "1", DGTradeSearch.Item(iRow, 7).ToString)
                    SaleAdd = IIf(Trim(DGTradeSearch.Item(iRow, 6).ToString) = "0", "1", DGTradeSearch.Item(iRow, 6).ToString)
                    SaleCnt = IIf(Trim(DGTradeSearch.Item(iRow, 5).ToString) = "0", "1", DGTradeSearch.Item(iRow, 5).ToString)
                    SaleDan = Trim(DGTradeSearch.Item(iRow, 8).ToString)
                    SaleAmt = Trim(DGTradeSearch.Item(iRow, COL_할인.ToString()))
                    ' The line amount is quantity times unit price minus discount, rounded through
                    ' Format to at most three decimals and parsed back by CDbl. For example, 3 ×
                    ' 1,200 − 100 gives "3,500", which becomes 3500. Positive amounts add to the
                    ' normal total; zero or negative amounts add to the returns total.
                    DB_SaleAmt = CDbl(Format(SaleQty * SaleDan - SaleAmt, "#,##0.###"))
                    If DB_SaleAmt > 0 Then
                        TotalNamt = TotalNamt + DB_SaleAmt
                    Else
                        TotalDamt = TotalDamt + DB_SaleAmt
                    End If
                    ' The quantity is counted after the 0-to-1 substitution.
                    TotalSum = TotalSum + Val(SaleQty)
                    ' The name, spec and barcode texts all go through the same HLeft call with
                    ' COL_적재위치. Each item line is then the text, a count right-aligned in three
                    ' characters, and an amount padded to COL_부가세.
                    str1 = HLeft(DGTradeSearch.Item(iRow, 3), COL_적재위치, False)
                    ' With OPT_PrtNotNorm on, the spec text is replaced by HLeft of an empty
                    ' string.
                    If OPT_PrtNotNorm = "True" Then
                        Je = HLeft("", COL_적재위치, False)
                    Else
                        Je = HLeft(DGTradeSearch.Item(iRow, 4), COL_적재위치, False)
                    End If
                    str7 = HLeft(DGTradeSearch.Item(iRow, COL_바코드), COL_적재위치, False)
                    If OPT_PrtSale1 = "True" Then
                        ' Format with an empty pattern gives the number's default text. PadLeft(3)
                        ' only pads and never cuts, so counts of four or more digits push the
                        ' amount to the right.
                        Ret = WoosimPrt.SaveSpool( _
                            str1 & _
                            Format(SaleAdd, "").PadLeft(3) & _
                            Format(SaleDan, "#,##0.###").PadLeft(COL_부가세) & vbLf, _
                            0, False)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        Ret = WoosimPrt.SaveSpool( _
                            Je & _
                            Format(SaleCnt, "").PadLeft(3) & _
                            Format(SaleAmt, "#,##0.###").PadLeft(COL_부가세) & vbLf, _
                            0, False)

                    End If
                    If OPT_PrtSale3 = "True" Then
                        Ret = WoosimPrt.SaveSpool( _
                            str7 & _
                            Format(SaleQty, "").PadLeft(3) & _
                            Format(DB_SaleAmt, "#,##0.###").PadLeft(COL_부가세) & vbLf, _
                            0, False)
                    End If
                    Index = Index + 1
                    ' An optional divider is printed after each item.
                    If PrintDivLine_Opt = "True" Then
                        Ret = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                    End If
                End If
            Next iRow
            TotalRamt = TotalNamt + TotalDamt
            Ret = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
            ' The returns total is zero or negative, so it prints with its minus sign.
            Ret = WoosimPrt.SaveSpool("정상매출액: " & Format(TotalNamt, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
            Ret = WoosimPrt.SaveSpool("반품매출액: " & Format(TotalDamt, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)


            If OPT_PrtTotalCnt = "True" Then
                Ret = WoosimPrt.SaveSpool("총수량합계: " & Format(TotalSum, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
            End If
            If OPT_PrtTotalVeiw = "True" Then
                ' Because TotalDamt is never positive, this equals TotalNamt + TotalDamt. For
                ' example, 50,000 in sales and −8,000 in returns print 42,000.
                Ret = WoosimPrt.SaveSpool("합계: " & Format(TotalNamt - System.Math.Abs(TotalDamt), "#,##0.###").PadLeft(COL_부가세) & vbLf, 2, True)
                Ret = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
            End If

            If OPT_PrtPointVeiw = "True" Then
                Dim icps As Double
                ' The point balance comes from a separate server query at print time. A
                ' non-numeric result prints as 0.
                icps = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCCode.Text, "'", "''") & "'"))
                Ret = WoosimPrt.SaveSpool("누적포인트: " & Format(icps, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
            End If
            If OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    Ret = WoosimPrt.SaveSpool("당일출금액: " & Format(TotalAmt - NowMisu, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                Else
                    Ret = WoosimPrt.SaveSpool("당일입금액: " & Format(TotalAmt - NowMisu, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If
                ' The discount line appears only when today's discount sum is not zero.
                If NowMisu <> 0 Then
                    Ret = WoosimPrt.SaveSpool("당일할인액: " & Format(NowMisu, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If
            End If
            If OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance is worked back from the stored balance: stored balance
                    ' minus today's net sales plus today's payments including discount. For
                    ' example, 120,000 − 50,000 + 8,000 + 105,000 gives 183,000.
                    Ret = WoosimPrt.SaveSpool("전  미불액: " & Format(PrevMisu - TotalNamt - TotalDamt + TotalAmt, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                Else
                    Ret = WoosimPrt.SaveSpool("전  미수액: " & Format(PrevMisu - TotalNamt - TotalDamt + TotalAmt, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If

            End If
            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance prints the customer balance exactly as it was read from
                    ' the second query.
                    Ret = WoosimPrt.SaveSpool("현  미불액: " & Format(PrevMisu, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                Else
                    Ret = WoosimPrt.SaveSpool("현  미수액: " & Format(PrevMisu, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If

            End If

            ' The memo and its divider are printed only when the memo text is not empty.
            If OPT_PrtBottMemo <> "" Then
                Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                Ret = WoosimPrt.SaveSpool(OPT_PrtBottMemo & vbLf, 0, True)
            End If

            If OPT_PrtSainVeiw = "True" Then
                Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                Ret = WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                Ret = WoosimPrt.SaveSpool("서명:" & vbLf, 0, False)
                Ret = WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                Ret = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If

            ' Val(OPT_PrtBlank) sets the number of trailing line feeds. Zero, empty or non-numeric
            ' text adds none.
            For Index = 1 To Val(OPT_PrtBlank)
                Ret = WoosimPrt.SaveSpool(vbLf, 0, False)
            Next
            ' If PrintSpool returns zero or less, the sub returns here and Finally closes the port.
            Ret = WoosimPrt.PrintSpool(True)
            If Ret > 0 Then

                MessageBox.Show("출력 데이터 전송" & Ret.ToString & "Byte")

            Else
                MessageBox.Show("출력에 실패했습니다.")
                Exit Sub
            End If


            ' PortOpened is cleared before ClosePrinter, so Finally does not close the port a
            ' second time after this normal path.
            TempStr = ""
            PortOpened = False
            If WoosimPrt.ClosePrinter() Then
                TempStr = "Close success"
            Else
                TempStr = "Close failure"
            End If

        Catch ex As Exception
            ' Empty or short replies, bad grid numbers and printer exceptions all end here with
            ' the exception text. Finally still closes an opened port.
            MessageBox.Show("출력에 실패했습니다." & vbCrLf & ex.Message)
        Finally
            If PortOpened Then
                WoosimPrt.ClosePrinter()
            End If
        End Try
    End Sub


#End Region


End Class
