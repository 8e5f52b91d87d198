' Builds a trade slip for the customer in txtCCode and prints it on a serial receipt printer
' through WoosimPrt. Prt_Woosim first runs three SendDataToServer queries in order: the supplier
' company, the customer's details and balances, and today's payment or receipt totals. If any
' reply starts with "e", it stops with a message. It then reads the port, baud and protocol
' options and opens the printer. It spools header blocks, a pass over checked grid rows for sales
' and a second pass for returns, then totals and balances, each block switched on by an OPT_
' string equal to "True". CmbGubun index 0 selects the payment table and buy balance and swaps
' which party is printed as supplier, and ClosePrinter runs on every path once PortOpened is set.
Partial Public Class FrmTrade
	Inherits System.Windows.Forms.Form

    Private Sub Prt_Woosim()

        Dim RetStr As String = ""
        Dim Baud As Integer
        Dim Priter As Boolean
        Dim PName As String
        Dim pszEscape() As Byte
        Dim MyRes As Integer
        ' Set once InitPrinter has returned and cleared just before the normal close, so the
        ' Finally block closes the port only when the normal close has not already run.
        Dim PortOpened As Boolean = False
        pszEscape = New Byte(2) {}
        PName = ""
        Dim SQL As String
        Dim TokendData() As String
        Dim Ret As String = ""

        Dim acc_amount As Double
        Dim acc_amount2 As Double
        Dim Dis As Double

        Dim nSum As Double

        Dim Ncnt As Integer
        Dim nCurn_baln As Double

        Dim PsToal As Double
        Dim PsToal2 As Double

        Dim Get_Addr1 As String
        Dim Get_Addr2 As String


        Dim Get_Gong_Comname As String
        Dim Get_Gong_Compsn As String
        Dim Get_Gong_Ceoname As String
        Dim Get_Gong_Addr1 As String
        Dim Get_Gong_Addr2 As String
        Dim Get_Gong_Telno1 As String
        Dim Get_Gong_Name As String


        Dim Comname As String
        Dim Name As String
        Dim Addr1 As String
        Dim Addr2 As String
        Dim Telno1 As String

        Dim sToipName As String = ""


        Dim BaroCode As String


        Dim PsPrice As Double
        Dim PsPrice2 As Double
        Dim PDANumeric As Double
        Dim Sum As Double
        Dim i As Integer

        Dim DecimalIn As Double
        Dim Vat As Double

        Dim CurnBaln_Buy As Double

        ' Any exception, such as an empty server reply or a grid cell CDbl cannot parse, is caught
        ' and reported below, so the user knows the slip was not printed.
        Try
            Ret = ""
            ' Each request starts with a tab-separated header of login ID, user code and two fixed
            ' codes, ended by vbCr, and is followed by the SQL text; the same header is rebuilt
            ' before every query below.
            Ret = Ret & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            '공급자 하나일때.
            If SelectGongOfficeCode_Opt = 0 Then
                ' With option 0 the supplier is the office joined to the logged-in user; single
                ' quotes in the user code are doubled so they stay inside the SQL literal.
                Ret = Ret & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                Ret = Ret & " FROM local_user AS u "
                Ret = Ret & " LEFT JOIN office AS o ON u.ocode = o.code "
                Ret = Ret & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                ' The constant 1 in the first column keeps the same column positions as the join
                ' query, so TokendData(1) to TokendData(6) map the same way in both branches.
                Ret = Ret & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                Ret = Ret & " FROM office"
                Ret = Ret & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            SQL = Ret
            Ret = SendDataToServer(SQL)
            ' A reply whose first character is "e" counts as a failure; otherwise that first
            ' character is dropped and the rest is split on tabs.
            If Ret.Substring(0, 1) <> "e" Then
                Ret = Ret.Substring(1)
                TokendData = Ret.Split(vbTab)
                ' The contact name comes from g_sUsername, not from the u.name column in the
                ' reply.
                Get_Gong_Name = g_sUsername
                Get_Gong_Comname = TokendData(1)
                Get_Gong_Ceoname = TokendData(2)
                Get_Gong_Addr1 = TokendData(3)
                Get_Gong_Addr2 = TokendData(4)
                Get_Gong_Telno1 = TokendData(5)
                Get_Gong_Compsn = TokendData(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            Ret = ""
            Ret = Ret & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            Ret = Ret & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            '금액 계산을 customer에서 함..
            Ret = Ret & " FROM customer "
            Ret = Ret & " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            ' Rows with part 9 are left out of the customer lookup.
            Ret = Ret & " AND part <> 9 "
            SQL = Ret

            Ret = SendDataToServer(SQL)


            If Ret.Substring(0, 1) <> "e" Then
                Ret = Ret.Substring(1)
                TokendData = Ret.Split(vbTab)
                Comname = TokendData(0)
                Name = TokendData(1)
                Addr1 = TokendData(2)
                Addr2 = TokendData(3)
                Telno1 = TokendData(4)

                '미수 미불액.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    ' Offset mode prints sale balance minus buy balance, e.g. curn_baln_sale
                    ' 50,000 and curn_baln_buy 20,000 give 30,000; otherwise CmbGubun index 0
                    ' takes the buy balance and any other index the sale balance.
                    nCurn_baln = Val(TokendData(6)) - Val(TokendData(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        nCurn_baln = Val(TokendData(5))
                    Else
                        nCurn_baln = Val(TokendData(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            Ret = ""
            Ret = Ret & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Index 0 sums today's payment rows and any other index today's receive rows, limited
            ' to this customer, g_nOcode and today's date as yyyy-MM-dd.
            If CmbGubun.SelectedIndex = 0 Then
                Ret = Ret & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                Ret = Ret & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If


            Ret = Ret & " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            Ret = Ret & " AND ocode = " & g_nOcode
            Ret = Ret & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "


            SQL = Ret
            Ret = SendDataToServer(SQL)

            If Ret.Substring(0, 1) <> "e" Then
                Ret = Ret.Substring(1)
                TokendData = Ret.Split(vbTab)
                '입금액
                acc_amount = Val(TokendData(0)) + Val(TokendData(1))
                Dis = Val(TokendData(1))

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '프린터 포트.
            Select Case GetOptionValue("SetPort", "1").ToString
                ' Option values 0 to 9 map to COM1: to COM10: and 10 maps to BSP2:; any other
                ' value leaves PName empty, and it is passed to InitPrinter that way.
                Case "0"
                    PName = "COM1:"
                Case "1"
                    PName = "COM2:"
                Case "2"
                    PName = "COM3:"
                Case "3"
                    PName = "COM4:"
                Case "4"
                    PName = "COM5:"
                Case "5"
                    PName = "COM6:"
                Case "6"
                    PName = "COM7:"
                Case "7"
                    PName = "COM8:"
                Case "8"
                    PName = "COM9:"
                Case "9"
                    PName = "COM10:"
                Case "10"
                    PName = "BSP2:"
            End Select

            '프린터 프로토콜 변수.
            Select Case GetOptionValue("BaudRate", "0").ToString
                ' An unlisted value leaves Baud at 0.
                Case "0"
                    Baud = 9600
                Case "1"
                    Baud = 19200
                Case "2"
                    Baud = 38400
                Case "3"
                    Baud = 57600
                Case "4"
                    Baud = 115200
            End Select

            '프린터 프로토콜 설정.
            Select Case GetOptionValue("SetProtcol", "0").ToString
                ' Only "0" sets Priter to True; any other value leaves it False.
                Case "0"
                    Priter = True
                Case "1"
                    Priter = False
            End Select


            ' PortOpened is raised right after this call so that every later exit, including an
            ' exception, reaches ClosePrinter.
            MyRes = WoosimPrt.InitPrinter(PName, Baud, Priter)
            PortOpened = True

            pszEscape(0) = &H1B
            pszEscape(1) = &H20
            pszEscape(2) = &H0


            ' The three-byte command is sent through ControlCommand with its length before any
            ' text is spooled.
            WoosimPrt.ControlCommand(pszEscape, 3)

            If OPT_PrtTitleVeiw = "True" Then
                ' Lines accumulate through SaveSpool and are sent together by PrintSpool near the
                ' end, whose return value is reported as bytes sent.
                MyRes = WoosimPrt.SaveSpool(OPT_PrtTitle & vbLf, 3, True)
            End If

            MyRes = WoosimPrt.SaveSpool(vbLf, 0, False)

            If OPT_PrtDateVeiw = "True" Then
                MyRes = WoosimPrt.SaveSpool("발행일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbLf, 0, False)
            End If

            If OPT_PrtGongVeiw = "True" Then
                '공급자사 출력.
                If Me.CmbGubun.SelectedIndex = 0 Then
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("공급받는자: " & Get_Gong_Comname & vbLf, 0, False)
                Else
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("공  급  자: " & Get_Gong_Comname & vbLf, 0, False)
                End If
                MyRes = WoosimPrt.SaveSpool("사업자  NO: " & Get_Gong_Compsn & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("대  표  자: " & Get_Gong_Ceoname & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("담  당  자: " & Get_Gong_Name & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("담당자  HP: " & g_sUserhp & vbLf, 0, False)
                ' The two address parts are joined with no separator between them.
                MyRes = WoosimPrt.SaveSpool("주      소: " & Get_Gong_Addr1 & Get_Gong_Addr2 & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("전화  번호: " & Get_Gong_Telno1 & vbLf, 0, False)
            End If

            If OPT_PrtBatVeiw = "True" Then
                '거래처사 출력.
                If Me.CmbGubun.SelectedIndex = 0 Then
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("공  급  자: " & Comname & vbLf, 0, False)
                Else
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
                    MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    MyRes = WoosimPrt.SaveSpool("공급받는자: " & Comname & vbLf, 0, False)
                End If
                MyRes = WoosimPrt.SaveSpool("대  표  자: " & Name & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("주      소: " & Addr1 & Addr2 & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("전화  번호: " & Telno1 & vbLf, 0, False)
            End If
            MyRes = WoosimPrt.SaveSpool(vbLf, 0, False)

            MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            MyRes = WoosimPrt.SaveSpool("     판 매" & vbLf, 2, False)
            MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            If OPT_PrtSale1 = "True" Then
                MyRes = WoosimPrt.SaveSpool("상품명            낱개      단가" & vbLf, 0, True)
            End If

            If OPT_PrtSale2 = "True" Then
                MyRes = WoosimPrt.SaveSpool("규격              박스      할인" & vbLf, 0, True)
            End If
            If OPT_PrtSale3 = "True" Then
                MyRes = WoosimPrt.SaveSpool("바코드          총수량    합계액" & vbLf, 0, True)
            End If
            MyRes = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)

            ' Running totals are reset here: PsToal for sales, PsToal2 for returns, PsPrice2 for
            ' total quantity across both passes, and Ncnt for rows printed in the current pass.
            Sum = 0
            acc_amount2 = 0
            PsToal = 0
            PsToal2 = 0
            Ncnt = 0
            PsPrice2 = 0

            ' The loop stops at m_RowCount - 2, so the row at index m_RowCount - 1 is never
            ' printed. A row counts as a sale only if column 0 holds the check mark and column 7
            ' is zero or more.
            For i = 0 To m_RowCount - 2
                '판매.
                If DGTradeSearch.Item(i, 0) = "√" Then
                    If Val(DGTradeSearch.Item(i, 7)) >= 0 Then
                        ' A cell that trims to "0" is read as 1 for columns 7, 6 and 5, so a
                        ' zero-quantity checked row prints as quantity 1. Column 8 and the
                        ' discount column are parsed as is, and a non-numeric cell throws into the
                        ' Catch.
                        CurnBaln_Buy = CDbl(IIf(Trim(DGTradeSearch.Item(i, 7).ToString()) = "0", "1", DGTradeSearch.Item(i, 7).ToString()))
                        PsPrice = CDbl(IIf(Trim(DGTradeSearch.Item(i, 6).ToString()) = "0", "1", DGTradeSearch.Item(i, 6).ToString()))
                        PDANumeric = CDbl(IIf(Trim(DGTradeSearch.Item(i, 5).ToString()) = "0", "1", DGTradeSearch.Item(i, 5).ToString()))
                        Vat = CDbl(Trim(DGTradeSearch.Item(i, 8).ToString()))
                        DecimalIn = CDbl(Trim(DGTradeSearch.Item(i, COL_할인.ToString())))

                        ' The line amount is quantity times the column 8 price minus the discount,
                        ' rounded to at most three decimals by the format round trip: 3 × 1,200 −
                        ' 100 gives 3,500.
                        Sum = CDbl(Format((CurnBaln_Buy * Vat) - DecimalIn, "#,##0.###"))
                        PsToal += Sum
                        ' PsPrice2 adds the quantity after the zero-to-one substitution.
                        PsPrice2 += Val(CurnBaln_Buy)
                        Get_Addr2 = HLeft(DGTradeSearch.Item(i, 3), COL_적재위치, False)
                        ' With OPT_PrtNotNorm set, the second text column prints blank instead of
                        ' column 4.
                        If OPT_PrtNotNorm = "True" Then
                            '규격.
                            Get_Addr1 = HLeft("", COL_적재위치, False)
                        Else
                            '위치.
                            Get_Addr1 = HLeft(DGTradeSearch.Item(i, 4), COL_적재위치, False)
                        End If
                        '바코드.
                        BaroCode = HLeft(DGTradeSearch.Item(i, COL_바코드), COL_적재위치, False)

                        If OPT_PrtSale1 = "True" Then
                            ' Each optional line is a text field from HLeft, then a count padded
                            ' to 3 and an amount padded to COL_부가세, matching the header lines
                            ' chosen above.
                            MyRes = WoosimPrt.SaveSpool(Get_Addr2 & Format(PsPrice, "").PadLeft(3) & Format(Vat, "#,##0.###").PadLeft(COL_부가세) & vbLf, 0, False)
                        End If
                        If OPT_PrtSale2 = "True" Then
                            MyRes = WoosimPrt.SaveSpool(Get_Addr1 & Format(PDANumeric, "").PadLeft(3) & Format(DecimalIn, "#,##0.###").PadLeft(COL_부가세) & vbLf, 0, False)
                        End If
                        If OPT_PrtSale3 = "True" Then
                            MyRes = WoosimPrt.SaveSpool(BaroCode & Format(CurnBaln_Buy, "").PadLeft(3) & Format(Sum, "#,##0.###").PadLeft(COL_부가세) & vbLf, 0, False)
                        End If

                        If PrintDivLine_Opt = "True" Then
                            '판매.
                            MyRes = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                        End If

                        Ncnt += 1
                    End If
                End If
            Next

            If Ncnt > 0 Then
                MyRes = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                ' The row count is padded to two characters and the sales total to COL_거래번호.
                MyRes = WoosimPrt.SaveSpool("판매합계(" & Ncnt.ToString.PadLeft(2) & "건):" & Format(PsToal, "#,##0.###").PadLeft(COL_거래번호) & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If

            Ncnt = 0

            ' This second pass over the same rows takes checked rows with negative column 7, so
            ' each checked row falls into exactly one pass. A quantity of -2 at 1,000 gives
            ' -2,000, which keeps PsToal2 negative.
            For i = 0 To m_RowCount - 2
                '반품.
                If DGTradeSearch.Item(i, 0) = "√" Then
                    If Val(DGTradeSearch.Item(i, 7)) < 0 Then

                        CurnBaln_Buy = CDbl(IIf(Trim(DGTradeSearch.Item(i, 7).ToString()) = "0", "1", DGTradeSearch.Item(i, 7).ToString()))
                        PsPrice = CDbl(IIf(Trim(DGTradeSearch.Item(i, 6).ToString()) = "0", "1", DGTradeSearch.Item(i, 6).ToString()))
                        PDANumeric = CDbl(IIf(Trim(DGTradeSearch.Item(i, 5).ToString()) = "0", "1", DGTradeSearch.Item(i, 5).ToString()))
                        Vat = CDbl(Trim(DGTradeSearch.Item(i, 8).ToString()))
                        DecimalIn = CDbl(Trim(DGTradeSearch.Item(i, COL_할인.ToString())))

                        Sum = CDbl(Format((CurnBaln_Buy * Vat) - DecimalIn, "#,##0.###"))
                        PsToal2 += Sum
                        PsPrice2 += Val(CurnBaln_Buy)
                        Get_Addr2 = HLeft(DGTradeSearch.Item(i, 3), COL_적재위치, False)
                        If OPT_PrtNotNorm = "True" Then
                            '규격.
                            Get_Addr1 = HLeft("", COL_적재위치, False)
                        Else
                            '위치.
                            Get_Addr1 = HLeft(DGTradeSearch.Item(i, 4), COL_적재위치, False)
                        End If
                        '바코드.
                        BaroCode = HLeft(DGTradeSearch.Item(i, COL_바코드), COL_적재위치, False)

                        If OPT_PrtSale1 = "True" Then
                            MyRes = WoosimPrt.SaveSpool(Get_Addr2 & Format(PsPrice, "").PadLeft(3) & Format(Vat, "#,##0.###").PadLeft(COL_부가세) & vbLf, 0, False)
                        End If
                        If OPT_PrtSale2 = "True" Then
                            MyRes = WoosimPrt.SaveSpool(Get_Addr1 & Format(PDANumeric, "").PadLeft(3) & Format(DecimalIn, "#,##0.###").PadLeft(COL_부가세) & vbLf, 0, False)
                        End If
                        If OPT_PrtSale3 = "True" Then
                            MyRes = WoosimPrt.SaveSpool(BaroCode & Format(CurnBaln_Buy, "").PadLeft(3) & Format(Sum, "#,##0.###").PadLeft(COL_부가세) & vbLf, 0, False)
                        End If

                        If PrintDivLine_Opt = "True" Then
                            MyRes = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                        End If

                        Ncnt += 1
                    End If
                End If
            Next

            If Ncnt > 0 Then
                MyRes = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("반품합계(" & Ncnt.ToString.PadLeft(2) & "건):" & Format(PsToal2, "#,##0.###").PadLeft(COL_거래번호) & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If

            '총수량합계.
            If OPT_PrtTotalCnt = "True" Then
                ' PsPrice2 nets returns against sales, e.g. 10 sold and 2 returned print as 8.
                MyRes = WoosimPrt.SaveSpool("총수량합계: " & Format(PsPrice2, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
            End If
            If OPT_PrtTotalVeiw = "True" Then
                ' The net total subtracts the size of the returns: sales 35,000 and returns -5,000
                ' give 30,000.
                MyRes = WoosimPrt.SaveSpool("합계: " & Format(PsToal - Math.Abs(PsToal2), "#,##0.###").PadLeft(COL_부가세) & vbLf, 2, True)
                MyRes = WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
            End If

            '포인트.
            If OPT_PrtPointVeiw = "True" Then
                ' The point balance is a separate server lookup on customer.curnpoint, made only
                ' when this option is on.
                nSum = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCCode.Text, "'", "''") & "'"))
                MyRes = WoosimPrt.SaveSpool("누적포인트: " & Format(nSum, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
            End If

            '입금액. 
            If OPT_PrtToipVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' Index 0 labels the amount as today's payment out and other indexes as
                    ' today's money in. The printed amount excludes discount, which gets its own
                    ' line only when it is non-zero.
                    MyRes = WoosimPrt.SaveSpool("당일출금액: " & Format(acc_amount - Dis, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                Else
                    MyRes = WoosimPrt.SaveSpool("당일입금액: " & Format(acc_amount - Dis, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If
                If Dis <> 0 Then
                    MyRes = WoosimPrt.SaveSpool("당일할인액: " & Format(Dis, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If
            End If

            '전미불액.
            If OPT_PrtOldMisuVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance removes today's net sales from the stored balance and
                    ' adds back today's amount plus discount: 100,000 − 35,000 − (−5,000) + 10,500
                    ' = 80,500.
                    MyRes = WoosimPrt.SaveSpool("전  미불액: " & Format(nCurn_baln - PsToal - PsToal2 + acc_amount, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                Else
                    MyRes = WoosimPrt.SaveSpool("전  미수액: " & Format(nCurn_baln - PsToal - PsToal2 + acc_amount, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If
            End If
            '현미불액.
            If OPT_PrtNowMisuVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is nCurn_baln exactly as read from the customer row.
                    MyRes = WoosimPrt.SaveSpool("현  미불액: " & Format(nCurn_baln, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                Else
                    MyRes = WoosimPrt.SaveSpool("현  미수액: " & Format(nCurn_baln, "#,##0.###").PadLeft(COL_거래시간) & vbLf, 0, False)
                End If
            End If

            ' The bottom memo and its divider are printed only when the memo text is non-empty.
            If OPT_PrtBottMemo <> "" Then
                MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                MyRes = WoosimPrt.SaveSpool(OPT_PrtBottMemo & vbLf, 0, True)
            End If

            If OPT_PrtSainVeiw = "True" Then
                MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                MyRes = WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("서명:" & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                MyRes = WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If


            ' Ncnt is reused as the counter for blank feed lines; a value of 0 or less, or
            ' non-numeric text, adds none.
            For Ncnt = 1 To Val(OPT_PrtBlank)
                MyRes = WoosimPrt.SaveSpool(vbLf, 0, False)
            Next

            ' A result above 0 is shown as the number of bytes sent. On 0 or less the method
            ' exits, and the Finally block still closes the port because PortOpened is still set.
            MyRes = WoosimPrt.PrintSpool(True)
            If MyRes > 0 Then
                MessageBox.Show("출력 데이터 전송" & MyRes.ToString & "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                Exit Sub
            End If

            RetStr = ""
            ' PortOpened is cleared before the normal close so the Finally block does not close
            ' the port a second time.
            PortOpened = False
            If WoosimPrt.ClosePrinter() Then
                RetStr = "Close success"
            Else
                RetStr = "Close failure"
            End If

        Catch ex As Exception
            ' The exception message is shown, and the Finally block then closes the port if
            ' PortOpened is still set.
            MessageBox.Show("출력에 실패했습니다." & vbCrLf & ex.Message)
        Finally
            If PortOpened Then
                WoosimPrt.ClosePrinter()
            End If
        End Try


    End Sub

End Class
