' Prints a trade receipt on the Bluebird printer for the grid rows ticked in DGTradeSearch. It
' opens the printer first. It then makes three SendDataToServer round trips: the issuing office,
' the customer's balances, and today's payment or receive totals for that customer. Each request
' is a tab-separated header line ended by vbCr with the SQL text after it, and each reply is
' parsed the same way. A failed reply leaves through Exit Try before anything is printed. The
' receipt sections follow the OPT_Prt* settings, with CmbGubun index 0 choosing the purchase side
' (payment table, 미불 labels) and any other index the sales side (receive table, 미수 labels).
Imports System.Data.SqlServerCe
Imports M3PosDllNet.PosDll
Imports M3PosDllNet.PosDll.M3PosIF
Imports Bluebird.BIP.Printer.Printer
Imports Bluebird.BIP.Printer.Printer.Printing
Partial Public Class FrmTrade
      Inherits System.Windows.Forms.Form

      ''' <summary>
      ''' Uses only form state and globals, with no parameters. Finally always waits for the print
      ''' to end and closes the printer, whichever way the Try block is left.
      ''' </summary>
      Private Sub Blue_print()

        Dim Mn1 As String
        Dim mitemunit As String       '단위
        Dim mitemqty As String        '수량
        Dim cjangs As String            '상호
        Dim cname As String       '대표자
        Dim caddr As String       '주소1
        Dim caddr2 As String      '주소2
        Dim cuptae As String             '전화번호
        Dim janiaemmi As Double            '잔액

        Dim Printer As New Bluebird.BIP.Printer.Printer

        Dim i As Integer
        Dim l As Integer
        ' Holds 0 or 1 and is added to the style argument of most PrintText calls, so one option
        ' switches the whole body between the two styles.
        Dim Prt_Bold As Long

        Dim checkem As Boolean

        Dim mLogginID As String
        Dim teimet() As String
        Dim teimet2 As String
        Dim SqlstrQuery As String

        Dim cjangsa As String
        Dim cname3 As String
        Dim compaddr As String
        Dim compaddr2 As String
        Dim compsn As String
        Dim Nowdc As Double
        Dim TotnowPayment As Double
        ' Stays False unless OPT_PrtDesc is "True", in which case the item loop runs from the last
        ' printable row back to row 0.
        Dim For_Value As Boolean

        Try

            ' On failure the method returns before any query is sent.
            If Printer.Open(0) = False Then
                MyMsgBox("Open Error", "")
                Return
            End If

            SqlstrQuery = ""
            ' The header carries login ID, user code and two fixed fields; the third request uses
            ' "2" instead of "7" in the last field.
            SqlstrQuery = SqlstrQuery & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' Both branches select seven columns in the same order, so teimet(1) to teimet(5) line
            ' up either way; column 0 (user name or the constant 1) is not used.
            If SelectGongOfficeCode_Opt = 0 Then
                SqlstrQuery = SqlstrQuery & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                SqlstrQuery = SqlstrQuery & " FROM local_user AS u "
                SqlstrQuery = SqlstrQuery & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code stays inside its SQL string literal.
                SqlstrQuery = SqlstrQuery & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "

            Else
                SqlstrQuery = SqlstrQuery & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                SqlstrQuery = SqlstrQuery & " FROM office"
                SqlstrQuery = SqlstrQuery & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "

            End If

            teimet2 = SendDataToServer(SqlstrQuery)
            ' A reply starting with "e" is a failure. Otherwise the first character is dropped and
            ' the rest is split on tabs. An empty reply throws here and ends in the Catch.
            If teimet2.Substring(0, 1) <> "e" Then
                teimet2 = teimet2.Substring(1)
                teimet = teimet2.Split(vbTab)
                ' The staff name printed later comes from g_sUsername, not from the name column of
                ' the reply.
                mLogginID = g_sUsername
                cjangsa = teimet(1)
                cname3 = teimet(2)
                compaddr = teimet(3)
                compaddr2 = teimet(4)
                ' Index 5 is telno1, so compsn holds the office phone number printed under 전화 번호.
                compsn = teimet(5)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Try

            End If

            SqlstrQuery = ""
            SqlstrQuery = SqlstrQuery & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' In the reply, index 5 is curn_baln_buy and index 6 is curn_baln_sale.
            SqlstrQuery = SqlstrQuery & " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale FROM customer "
            SqlstrQuery = SqlstrQuery & " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"

            teimet2 = SendDataToServer(SqlstrQuery)
            If teimet2.Substring(0, 1) <> "e" Then
                teimet2 = teimet2.Substring(1)
                teimet = teimet2.Split(vbTab)
                cjangs = teimet(0)
                cname = teimet(1)
                caddr = teimet(2)
                caddr2 = teimet(3)
                cuptae = teimet(4)
                ' With offsetting on, the balance is sale minus buy, for example 100000 - 30000 =
                ' 70000. Otherwise only the side chosen by CmbGubun is used. Val turns non-numeric
                ' text into 0.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    janiaemmi = CDbl(Val(teimet(6)) - Val(teimet(5)))
                Else
                    If CmbGubun.SelectedIndex = 0 Then '매입처일경우
                        janiaemmi = CDbl(Val(teimet(5)))
                    Else
                        janiaemmi = CDbl(Val(teimet(6)))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Try
            End If

            SqlstrQuery = ""
            SqlstrQuery = SqlstrQuery & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            If CmbGubun.SelectedIndex = 0 Then
                SqlstrQuery = SqlstrQuery & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                SqlstrQuery = SqlstrQuery & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            SqlstrQuery = SqlstrQuery & " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            SqlstrQuery = SqlstrQuery & " AND ocode = " & g_nOcode
            ' Only rows whose dealdate equals the device's current date are summed.
            SqlstrQuery = SqlstrQuery & " AND dealdate = '" & Format(Now(), "yyyy-MM-dd") & "' "

            teimet2 = SendDataToServer(SqlstrQuery)
            If teimet2.Substring(0, 1) <> "e" Then
                teimet2 = teimet2.Substring(1)
                teimet = teimet2.Split(vbTab)
                ' TotnowPayment includes the discount, and Nowdc is the discount alone. For
                ' example, amount 50000 and dc 2000 give 52000 and 2000, so the paid line later
                ' prints 52000 - 2000 = 50000.
                TotnowPayment = CDbl(Val(teimet(0)) + Val(teimet(1)))
                Nowdc = CDbl(Val(teimet(1)))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Try
            End If

            If OPT_PrtBold = "True" Then Prt_Bold = 1 Else Prt_Bold = 0


            ' Density, spacing and font are set before the first PrintText so they apply to the
            ' whole receipt.
            Printer.SetDensity(4)
            Printer.SetLineSpacing(24)
            Printer.RegisterFontType(2)

            '타이틀
            If OPT_PrtTitleVeiw = "True" Then
                ' The title uses its own fixed style and ignores Prt_Bold.
                Printer.PrintText(OPT_PrtTitle & vbNewLine, 58)
            End If

            Printer.PrintText(" " & vbNewLine, Prt_Bold)

            '발행일자
            If OPT_PrtDateVeiw = "True" Then
                Printer.PrintText("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbNewLine, Prt_Bold)
            End If

            Dim checkZz As String
            checkZz = ""
            checkem = True
            ' The last grid row is excluded here and in the sale loop. The trade date prints only
            ' when every checked row has the same date part (text before the first space) in
            ' column 1 as the first checked row.
            For i = 0 To m_RowCount - 2
                If DGTradeSearch.Item(i, 0) = "√" Then
                    If checkZz <> "" And Split(checkZz, " ")(0) <> Split(DGTradeSearch.Item(i, 1), " ")(0) Then
                        checkem = False
                        Exit For
                    End If
                    ' The full text of the first checked row's column 1 is kept and printed, not
                    ' only its date part. With no checked rows, checkZz stays empty and checkem
                    ' stays True, so an empty date line is printed.
                    If checkZz = "" Then checkZz = DGTradeSearch.Item(i, 1)
                End If
            Next

            '거래일자
            If checkem = True And g_sLogginID <> "demo_login01" Then

                Printer.PrintText("거래  일자: " & checkZz & vbNewLine, Prt_Bold)

            End If
            '공급자
            If OPT_PrtGongVeiw = "True" Then
                ' The headings swap with CmbGubun. At index 0 the own office is labelled the
                ' receiver and the customer the supplier; at other indexes it is the reverse.
                If CmbGubun.SelectedIndex = 0 Then
                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("   공급받는자   " & vbNewLine, 8 + Prt_Bold)
                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("공급받는자: " & cjangsa & vbNewLine, Prt_Bold)
                Else
                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("   공  급  자   " & vbNewLine, 8 + Prt_Bold)
                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("공  급  자: " & cjangsa & vbNewLine, Prt_Bold)
                End If
                Printer.PrintText("대  표  자: " & cname3 & vbNewLine, Prt_Bold)
                Printer.PrintText("담  당  자: " & mLogginID & vbNewLine, Prt_Bold)
                Printer.PrintText("담당자  HP: " & g_sUserhp & vbNewLine, Prt_Bold)
                Printer.PrintText("주      소: " & compaddr & compaddr2 & vbNewLine, Prt_Bold)
                Printer.PrintText("전화  번호: " & compsn & vbNewLine, Prt_Bold)

            End If
            '거래처
            If OPT_PrtBatVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then

                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("   공  급  자   " & vbNewLine, 8 + Prt_Bold)
                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("공  급  자: " & cjangs & vbNewLine, Prt_Bold)
                Else

                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("   공급받는자   " & vbNewLine, 8 + Prt_Bold)
                    Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                    Printer.PrintText("공급받는자: " & cjangs & vbNewLine, Prt_Bold)
                End If

                Printer.PrintText("대  표  자: " & cname & vbNewLine, Prt_Bold)
                Printer.PrintText("주      소: " & caddr & caddr2 & vbNewLine, Prt_Bold)
                Printer.PrintText("전화  번호: " & cuptae & vbNewLine, Prt_Bold)

            End If

            Printer.PrintText("================================" & vbNewLine, Prt_Bold)
            Printer.PrintText("   판      매   " & vbNewLine, 8 + Prt_Bold)
            Printer.PrintText("================================" & vbNewLine, Prt_Bold)

            If OPT_PrtSale1 = "True" Then
                Printer.PrintText(" 상품명/규격       수량    소계 " & vbNewLine, Prt_Bold)
            End If

            Printer.PrintText("--------------------------------" & vbNewLine, Prt_Bold)
            Dim mdan As Double = 0
            Dim totalMdan As Double = 0
            Dim totalqty As Double = 0

            If OPT_PrtDesc = "True" Then
                For_Value = True
            End If

            ' Example with m_RowCount = 5: forward runs i = 0 to 3, and descending runs i = 3 down
            ' to 0. Either way the last row is skipped, as in the date check.
            For i = If(For_Value, m_RowCount - 2, 0) To If(For_Value, 0, m_RowCount - 2) Step If(For_Value, -1, 1)

                If DGTradeSearch.Item(i, 0) = "√" Then

                    ' A blank quantity cell is printed and counted as 1.
                    mitemqty = IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "", "1", DGTradeSearch.Item(i, 7).ToString)

                    mitemunit = Trim(DGTradeSearch.Item(i, 8).ToString)

                    ' The line amount is read from the COL_합계 column, not computed from quantity
                    ' and price.
                    mdan = Val(DGTradeSearch.Item(i, COL_합계).ToString)

                    totalMdan += mdan
                    ' Totals add up for every checked row even when OPT_PrtSale1 hides the item
                    ' lines.
                    totalqty += Val(mitemqty)

                    ' HLeft's 19 plus the 3-wide quantity and the 10-wide amount make 32, the
                    ' width of the rule lines. PadLeft does not cut longer values, so those lines
                    ' overflow.
                    Mn1 = HLeft(DGTradeSearch.Item(i, 3) & "/" & DGTradeSearch.Item(i, 4), 19, False)

                    If OPT_PrtSale1 = "True" Then
                        Printer.PrintText(Mn1 & mitemqty.PadLeft(3) & (Format(mdan, "#,##0.###").PadLeft(10)) & vbNewLine, Prt_Bold)
                    End If
                End If
            Next

            '묶음 개수 합 
            If OPT_PrtTotalCnt = "True" Then
                Printer.PrintText("총수량합계: " & Format(totalqty, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                Printer.PrintText("================================" & vbNewLine, Prt_Bold)

                ' The grand total uses style 8 without Prt_Bold.
                Printer.PrintText("합계: " & Format(totalMdan, "#,##0.###").PadLeft(10) & vbNewLine, 8)
            End If

            Printer.PrintText("--------------------------------" & vbNewLine, Prt_Bold)
            If OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    Printer.PrintText("당일출금액: " & Format(TotnowPayment - Nowdc, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                Else
                    Printer.PrintText("당일입금액: " & Format(TotnowPayment - Nowdc, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                End If
                If Nowdc <> 0 Then
                    Printer.PrintText("당일할인액: " & Format(Nowdc, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                End If
            End If
            If OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance is rebuilt by undoing today's activity: current balance
                    ' minus today's checked sales plus today's payment including discount.
                    ' Example: 120000 - 40000 + 52000 = 132000.
                    Printer.PrintText("전  미불액: " & Format(janiaemmi - totalMdan + TotnowPayment, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                Else
                    Printer.PrintText("전  미수액: " & Format(janiaemmi - totalMdan + TotnowPayment, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                End If
            End If
            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is the server value as chosen above, with no adjustment
                    ' for the printed rows.
                    Printer.PrintText("현  미불액: " & Format(janiaemmi, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                Else
                    Printer.PrintText("현  미수액: " & Format(janiaemmi, "#,##0.###").PadLeft(20) & vbNewLine, Prt_Bold)
                End If
            End If

            If OPT_PrtBottMemo <> "" Then
                Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                Printer.PrintText(OPT_PrtBottMemo & vbNewLine, Prt_Bold)
            End If

            If OPT_PrtSainVeiw = "True" Then
                Printer.PrintText("================================" & vbNewLine, Prt_Bold)
                Printer.PrintText(vbNewLine, Prt_Bold)
                Printer.PrintText("서명 : " & vbNewLine, 8)
                Printer.PrintText(vbNewLine, Prt_Bold)
                Printer.PrintText("================================" & vbNewLine, Prt_Bold)
            End If
            ' The loop runs from 0 to Val(OPT_PrtBlank) inclusive, so "3" feeds 4 blank lines and
            ' an empty or non-numeric setting still feeds 1.
            For l = 0 To Val(OPT_PrtBlank)
                Printer.PrintText(vbNewLine, 0)
            Next


        Catch ex As Exception
            ' Any exception ends the print and shows its message. The printer is still closed in
            ' Finally.
            MyMsgBox(ex.Message, "")
            Exit Sub

        Finally
            ' Reached after normal completion, Exit Try, Return and Exit Sub alike, so the printer
            ' is closed on every path.
            Printer.WaitUntilPrintEnd()
            Printer.Close()

        End Try
    End Sub

End Class
