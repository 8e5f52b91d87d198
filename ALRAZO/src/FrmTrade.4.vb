' Prints a customer trade slip on a spool printer, using three server queries and the checked rows
' of DGTradeSearch. The queries run first and in a fixed order: own company details, then the
' customer's stored balances, then the sums of today's payments or receipts. Printing starts only
' after all three succeed. Each printed line is spooled and then printed at once through
' dllPrinter. Option strings compared with "True" turn each section on or off, and CmbGubun index
' 0 versus any other index selects buy-side or sale-side tables, balances and labels.
Option Explicit On

Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Prints the trade slip for the customer in txtCCode. Three server reads come first (own
    ''' company, customer balance, today's payments). A reply starting with "e" shows a message and
    ''' ends the method before anything is printed. Any exception stops printing at the current line
    ''' and shows the exception message.
    ''' </summary>
    Private Sub Prt_MC8800p_Out()

        ' Opening balance for the slip. It comes from the customer row's buy balance, its sale
        ' balance or their difference, depending on the options and CmbGubun.
        Dim m_PreBalance As Double

        ' Sum of today's amount plus today's discount from payment or receive. The printed paid
        ' amount subtracts m_TodayDC back out of it.
        Dim m_TodayInput As Double
        Dim m_TodayDC As Double

        ' Line totals of the checked rows. m_SumInput collects positive amounts, m_SumDiscount
        ' collects zero or negative amounts (returns), and m_SumDiscount2 holds the summed
        ' quantity rather than a discount.
        Dim m_SumSupplyAmt As Double
        Dim m_SumDiscount As Double
        Dim m_SumDiscount2 As Double
        Dim m_SumInput As Double
        Dim m_SumMiscAmt As Double

        ' Values read from the grid for one checked row; m_SumMiscAmt carries the unit price from
        ' column 8.
        Dim m_SProduct As String
        Dim m_SSpec As String
        Dim m_SBarCode As String
        Dim m_Quantity As Double
        Dim m_Quantity2 As Double
        Dim m_BoxQuantity As Double
        Dim m_Amount As Double
        Dim m_Discount As Double

        ' Own-company fields from the first query, printed in the first party block.
        Dim m_Name As String
        Dim m_Company As String
        Dim m_CEO As String
        Dim m_Addr1 As String
        Dim m_Addr2 As String
        Dim m_TelNo As String

        Dim m_WorkerNo As String

        Dim m_Counter As Integer

        Dim m_bProto As Boolean

        Dim ii As Integer
        Dim m_Cnt As Integer
        Dim m_Str As String
        Dim m_ReadBuffer() As Byte
        Dim m_ReadDatas() As String

        ' Customer fields from the second query, printed in the second party block.
        Dim m_sSangho As String
        Dim m_sCeoname As String
        Dim m_sAddr1 As String
        Dim m_sAddr2 As String
        Dim m_sTel As String

        Dim m_nCredit As Double

        Dim m_StrSQL As String

        m_ReadBuffer = New Byte(2) {}

        Try

            ' 증빙 출력 : 파워빌 에서만 가져온다.
            m_StrSQL = ""
            ' Every server request begins with a header line of login ID, user code and two fixed
            ' codes, separated by tabs and ended by vbCr, and the SQL text follows. The third
            ' query sends "2" where the first two send "7".
            m_StrSQL = m_StrSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' Option value 0 takes the office linked to the logged-in user; any other value is
            ' used as the office code itself. Both branches return seven columns in the same
            ' order, so the index reads below work for either branch.
            If (SelectGongOfficeCode_Opt = 0) Then '기본 : 공급받는자, 로컬디비에 있는 넘 가져온다.
                m_StrSQL = m_StrSQL & " SELECT u.name, o.compname, " & _
                                      " o.ceoname, " & _
                                      " o.addr1, " & _
                                      " o.addr2, " & _
                                      " o.telno1, o.compsn "
                m_StrSQL = m_StrSQL & " FROM local_user AS u "
                m_StrSQL = m_StrSQL & " LEFT JOIN office AS o ON u.ocode = o.code "
                m_StrSQL = m_StrSQL & " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "
            Else '코드가 틀리다면..
                m_StrSQL = m_StrSQL & " SELECT 1, compname, " & _
                                      "ceoname, " & _
                                      "addr1, " & _
                                      "addr2, " & _
                                      "telno1, compsn "
                m_StrSQL = m_StrSQL & " FROM office"
                ' The numeric option is written into the query as a quoted string.
                m_StrSQL = m_StrSQL & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            m_Str = SendDataToServer(m_StrSQL)
            ' The first reply character is a status flag. The rest is split on tabs in SELECT
            ' column order. An empty reply makes Substring throw, which ends the method with a message.
            If m_Str.Substring(0, 1) <> "e" Then          '/* No data error. */
                ' Dropping the status character leaves the first field at index 0.
                m_Str = m_Str.Substring(1)
                m_ReadDatas = CType(m_Str.Split(Chr(9)), String())
                ' Column 0 (the user name or the constant 1) is ignored, and the printed staff
                ' name comes from g_sUsername instead. Column 6, compsn, becomes m_WorkerNo.
                m_Name = g_sUsername
                m_Company = m_ReadDatas(1)
                m_CEO = m_ReadDatas(2)
                m_Addr1 = m_ReadDatas(3)
                m_Addr2 = m_ReadDatas(4)
                m_TelNo = m_ReadDatas(5)
                m_WorkerNo = m_ReadDatas(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '- 거래처 정보 잔액 가져오기
            m_StrSQL = ""
            m_StrSQL = m_StrSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' Columns 5 and 6 are curn_baln_buy and curn_baln_sale, and the balance logic below
            ' reads them by those positions.
            m_StrSQL = m_StrSQL & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            m_StrSQL = m_StrSQL & " FROM customer "
            m_StrSQL = m_StrSQL & " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            ' Customer rows whose part is 9 are not matched.
            m_StrSQL = m_StrSQL & " AND part <> 9 "

            m_Str = SendDataToServer(m_StrSQL)
            If m_Str.Substring(0, 1) <> "e" Then          '/* No data error. */
                m_Str = m_Str.Substring(1)
                m_ReadDatas = CType(m_Str.Split(Chr(9)), String())
                m_sSangho = m_ReadDatas(0)
                m_sCeoname = m_ReadDatas(1)
                m_sAddr1 = m_ReadDatas(2)
                m_sAddr2 = m_ReadDatas(3)
                m_sTel = m_ReadDatas(4)
                ' With offset viewing on, the balance is sale minus buy, so sale 100,000 and buy
                ' 30,000 give 70,000. Otherwise CmbGubun index 0 uses the buy balance and any
                ' other index uses the sale balance. Val gives 0 for an empty or non-numeric
                ' field.
                If (OPT_PrtOffsetMisuVeiw = "True") Then '상계후 미수금 출력이여부.20070225
                    m_PreBalance = Val(m_ReadDatas(6)) - Val(m_ReadDatas(5))
                Else
                    If (CmbGubun.SelectedIndex = 0) Then
                        m_PreBalance = Val(m_ReadDatas(5))      '사입일때
                    Else
                        m_PreBalance = Val(m_ReadDatas(6))      '판매일때
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ''''''''''''''''''오늘 결제금액 가져오자''''''''''''''''''''''''''''''''''''
            m_StrSQL = ""
            m_StrSQL = m_StrSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            'payment 사입관련 소스
            'receive 판매관련 소스

            If CmbGubun.SelectedIndex = 0 Then
                ' CmbGubun index 0 sums the payment table and any other index sums the receive
                ' table, the same buy/sale split used for the balance.
                m_StrSQL = m_StrSQL & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment " '사입
            Else
                m_StrSQL = m_StrSQL & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive " '판매
            End If

            m_StrSQL = m_StrSQL & " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            ' g_nOcode is appended without quotes, as a number.
            m_StrSQL = m_StrSQL & " AND ocode = " & g_nOcode '사업장'
            ' Only rows dated today by the local clock are counted, compared as a yyyy-MM-dd
            ' string.
            m_StrSQL = m_StrSQL & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            m_Str = SendDataToServer(m_StrSQL)

            If m_Str.Substring(0, 1) <> "e" Then          '/* No data error. */

                m_Str = m_Str.Substring(1)

                m_ReadDatas = CType(m_Str.Split(Chr(9)), String())

                ' m_TodayInput includes the discount. For amount 50,000 and dc 2,000 it is 52,000;
                ' the paid line later prints 52,000 − 2,000 = 50,000 and a separate discount line
                ' prints 2,000. Val turns empty sums into 0.
                m_TodayInput = Val(m_ReadDatas(0)) + Val(m_ReadDatas(1))
                m_TodayDC = Val(m_ReadDatas(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            '-------------------------------------------------
            If OPT_PrtBold = "True" Then
                ' The same m_bProto flag is passed as the third argument to every spool call
                ' below.
                m_bProto = True
            Else
                m_bProto = False
            End If

            '- 타이틀.
            If (OPT_PrtTitleVeiw = "True") Then

                ' Every printed line follows the same three steps: set justification, spool the
                ' text with a size argument, then print the spool. Lines therefore reach the
                ' printer one at a time as they are built.
                dllPrinter.SetJustification_Printer(1)
                ' Text from settings, the server or the grid is passed as is, not as a format
                ' string. The size argument that
                ' counts is the second one passed to Save_Spool_Printer.
                dllPrinter.Save_Spool_Printer(OPT_PrtTitle + vbCrLf, 3,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' vbCrLf has no placeholder, so String.Format ignores the 0 argument and returns a
            ' bare line break, which prints a blank line.
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            '- PDA/날짜 출력.
            If (OPT_PrtDateVeiw = "True") Then

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '- 공급자.
            If (OPT_PrtGongVeiw = "True") Then

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                ' The heading labels depend on CmbGubun. With index 0 the own company is labelled
                ' as the receiving party and the customer block below as the supplier; with any
                ' other index the roles swap.
                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.Save_Spool_Printer("공급받는자: " & m_Company & vbCrLf, 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.Save_Spool_Printer("공  급  자: " & m_Company & vbCrLf, 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                End If
                dllPrinter.Save_Spool_Printer("사업자  NO: " & m_WorkerNo & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.Save_Spool_Printer("대  표  자: " & m_CEO & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.Save_Spool_Printer("담  당  자: " & m_Name & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
                '담당자 핸드폰 번호'
                dllPrinter.Save_Spool_Printer("담당자  HP: " & g_sUserhp & vbCrLf, 0,
                                                    m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.Save_Spool_Printer("주      소: " & m_Addr1 & m_Addr2 & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.Save_Spool_Printer("전화  번호: " & m_TelNo & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '- 거래처 받는분
            If (OPT_PrtBatVeiw = "True") Then

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                ' These labels are the opposite of those in the own-company block above, so the
                ' two blocks always show one supplier and one receiver.
                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공  급  자: " & m_sSangho & vbCrLf, 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공급받는자: " & m_sSangho & vbCrLf, 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                End If
                dllPrinter.Save_Spool_Printer("대  표  자: " & m_sCeoname & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.Save_Spool_Printer("주      소: " & m_sAddr1 & m_sAddr2 & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.Save_Spool_Printer("전화  번호: " & m_sTel & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            ' This section heading prints the same way for both CmbGubun choices.
            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("판    매" & vbCrLf, 2), 2,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)
            ' The three optional header lines pair with the three optional row lines in the loop.
            ' The same OPT_PrtSale1..3 flags gate both, so a header appears only when its row line
            ' does.
            If (OPT_PrtSale1 = "True") Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("상품명                       낱개     단가" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            If (OPT_PrtSale2 = "True") Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("규격                         박스     할인" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            If (OPT_PrtSale3 = "True") Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("바코드                     총수량   합계액" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            m_Amount = 0
            m_SumSupplyAmt = 0
            m_SumInput = 0
            m_SumDiscount = 0
            m_Cnt = 0
            m_SumDiscount2 = 0
            ' Scans rows 0 through m_RowCount − 2, so the last of m_RowCount rows is never read,
            ' and with m_RowCount of 1 or less no row prints. Only rows whose column 0 holds "√"
            ' are used.
            For m_Counter = 0 To m_RowCount - 2
                If (DGTradeSearch.Item(m_Counter, 0) = "√") Then

                    ' Columns 7, 6 and 5 give the total quantity, piece quantity and box quantity.
                    ' A cell reading "0" becomes 1, so a zero quantity is still priced as one
                    ' unit. IIf evaluates both branches, and a blank cell stays a blank string
                    ' that cannot convert to Double, which ends the method in the Catch.
                    m_Quantity = IIf(Trim(DGTradeSearch.Item(m_Counter, 7).ToString) = "0", "1", DGTradeSearch.Item(m_Counter, 7).ToString)
                    m_Quantity2 = IIf(Trim(DGTradeSearch.Item(m_Counter, 6).ToString) = "0", "1", DGTradeSearch.Item(m_Counter, 6).ToString)
                    m_BoxQuantity = IIf(Trim(DGTradeSearch.Item(m_Counter, 5).ToString) = "0", "1", DGTradeSearch.Item(m_Counter, 5).ToString)
                    m_SumMiscAmt = Trim(DGTradeSearch.Item(m_Counter, 8).ToString)
                    ' The discount comes from the column named by COL_할인.
                    m_Discount = Trim(CStr(DGTradeSearch.Item(m_Counter, COL_할인.ToString)))

                    ' The amount is total quantity times unit price minus discount, passed through
                    ' a "#,##0.###" string, which rounds it to at most three decimals. For
                    ' example, 3 × 4,000 − 500 gives 11,500.
                    m_Amount = Format(CDbl(m_Quantity) * CDbl(m_SumMiscAmt) - CDbl(m_Discount), "#,##0.###")

                    ' Positive amounts add to normal sales. Zero and negative amounts, such as a
                    ' return row of −2 × 1,500 = −3,000, add to m_SumDiscount, so that total never
                    ' rises above 0.
                    If (m_Amount > 0) Then
                        m_SumInput = m_SumInput + CDbl(m_Amount)            'if(정상)
                    Else
                        m_SumDiscount = m_SumDiscount + CDbl(m_Amount)      'if(반품) 
                    End If

                    ' Total quantity sums m_Quantity after the 0-to-1 substitution, so a row with
                    ' quantity "0" adds 1.
                    m_SumDiscount2 = m_SumDiscount2 + Val(m_Quantity)
                    ' Product, spec and barcode text all go through HLeft with the same 29
                    ' argument, so the three row lines share one layout.
                    m_SProduct = ModString.HLeft(DGTradeSearch.Item(m_Counter, 3), 29, False)
                    ' With OPT_PrtNotNorm on, the spec text is replaced by HLeft of an empty
                    ' string, which keeps the row line but hides the spec.
                    If OPT_PrtNotNorm = "True" Then
                        m_SSpec = ModString.HLeft("", 29, False)
                    Else
                        m_SSpec = ModString.HLeft(DGTradeSearch.Item(m_Counter, 4), 29, False)
                    End If

                    m_SBarCode = ModString.HLeft(DGTradeSearch.Item(m_Counter, COL_바코드), 29, False)

                    If (OPT_PrtSale1 = "True") Then
                        dllPrinter.SetJustification_Printer(0)
                        ' PadLeft widens but never cuts, so a count over three digits or a price
                        ' wider than COL_부가세 pushes the line past the header columns. The three
                        ' row lines follow the header order: product/piece/price,
                        ' spec/box/discount, barcode/total quantity/amount.
                        dllPrinter.Save_Spool_Printer(m_SProduct & Format(CDbl(m_Quantity2), "").PadLeft(3) & Format(CDbl(m_SumMiscAmt), "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0,
                                                             m_bProto)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If (OPT_PrtSale2 = "True") Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(m_SSpec & Format(CDbl(m_BoxQuantity), "").PadLeft(3) & Format(CDbl(m_Discount), "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0,
                                                             m_bProto)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If (OPT_PrtSale3 = "True") Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(m_SBarCode & Format(CDbl(m_Quantity), "").PadLeft(3) & Format(CDbl(m_Amount), "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0,
                                                             m_bProto)
                        dllPrinter.Print_Spool_Printer(True)

                    End If
                    m_Cnt = m_Cnt + 1

                End If
            Next m_Counter

            m_SumSupplyAmt = m_SumInput + m_SumDiscount

            dllPrinter.SetJustification_Printer(0)
            ' The returns total that follows prints as zero or a negative number.
            dllPrinter.Save_Spool_Printer(String.Format("정상매출액: " & Format(CDbl(m_SumInput), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("반품매출액: " & Format(CDbl(m_SumDiscount), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                 m_bProto)
            dllPrinter.Print_Spool_Printer(True)

            If (OPT_PrtTotalCnt = "True") Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("총수량합계: " & Format(CDbl(m_SumDiscount2), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            End If

            If (OPT_PrtTotalVeiw = "True") Then

                dllPrinter.SetJustification_Printer(0)
                ' Because m_SumDiscount is never positive, subtracting its absolute value is the
                ' same as adding it: 20,000 normal and −3,000 returns give a total of 17,000. The
                ' width comes from COL_사업장코드 and the line uses size 2.
                dllPrinter.Save_Spool_Printer(String.Format("합계: " & Format(CDbl(m_SumInput - Math.Abs(m_SumDiscount)), "#,##0.###").PadLeft(COL_사업장코드) & vbCrLf, 2), 2,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

            End If

            If (OPT_PrtPointVeiw = "True") Then  ''포인트 적립'''''''''''''''''''''''''
                ' Points come from a separate scalar query on the customer's curnpoint. It runs
                ' here, after printing has started, and Val makes a missing or non-numeric value
                ' print as 0.
                m_nCredit = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCCode.Text, "'", "''") & "'"))

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("누적포인트: " & Format(CDbl(m_nCredit), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

            End If


            If (OPT_PrtToipVeiw = "True") Then  ''당일결재/입금'''''''''''''''''''''''''

                ' Only the label changes with CmbGubun; both branches print today's amount without
                ' the discount.
                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("당일출금액: " & Format(CDbl(m_TodayInput - m_TodayDC), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)


                Else
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("당일입금액: " & Format(CDbl(m_TodayInput - m_TodayDC), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                End If

                ' The discount line is skipped when today's discount sum is 0.
                If m_TodayDC <> 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("당일할인액: " & Format(CDbl(m_TodayDC), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)

                End If

            End If


            If (OPT_PrtOldMisuVeiw = "True") Then ''전미수''''''''''''''''''''''''''''''''

                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    ' Prior balance minus normal sales minus returns plus today's amount with
                    ' discount. For example, balance 100,000, sales 20,000, returns −3,000 and
                    ' today 52,000 give 100,000 − 20,000 + 3,000 + 52,000 = 135,000.
                    dllPrinter.Save_Spool_Printer(String.Format("전  미불액: " & Format(CDbl(m_PreBalance - m_SumInput - m_SumDiscount + m_TodayInput), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(CDbl(m_PreBalance - m_SumInput - m_SumDiscount + m_TodayInput), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                End If

            End If

            If (OPT_PrtNowMisuVeiw = "True") Then '현미수''''''''''''''''''''''''''''''''

                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    ' The current balance prints the stored value exactly as read, with no
                    ' adjustment for this slip.
                    dllPrinter.Save_Spool_Printer(String.Format("현  미불액: " & Format(CDbl(m_PreBalance), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("현  미수액: " & Format(CDbl(m_PreBalance), "#,##0.###").PadLeft(30) & vbCrLf, 0), 0,
                                                         m_bProto)
                    dllPrinter.Print_Spool_Printer(True)
                End If

            End If

            ' Any non-empty memo prints after a separator line.
            If (OPT_PrtBottMemo <> "") Then '하단메모'''''''''''''''''''''''''''''''''''''
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(OPT_PrtBottMemo & vbCrLf, 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

            End If

            If (OPT_PrtSainVeiw = "True") Then '서명.
                ' The signature block prints a separator, a blank line, a size-2 signature label,
                ' another blank line and a closing separator.
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)


                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0,
                                                     m_bProto)
                dllPrinter.Print_Spool_Printer(True)

            End If
            '하단 빈라인수.
            For ii = 0 To CInt(OPT_PrtBlank)
                ' The loop runs CInt(OPT_PrtBlank) + 1 times: "3" feeds four blank lines, "0"
                ' feeds one, and a negative value feeds none. A non-numeric value makes CInt throw
                ' into the Catch.
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0,
                                                    m_bProto)
                dllPrinter.Print_Spool_Printer(True)
            Next

        Catch ex As Exception
            ' Replies with too few fields for the fixed indexes, such as a first reply with fewer
            ' than seven fields, also end here as an index exception. Any lines already sent to
            ' the printer stay printed.
            MyMsgBox(ex.Message, "")

        Finally

        End Try
    End Sub
End Class
