' Prints a trade slip for the customer code in txtCCode on a receipt printer through dllPrinter.
' It first reads three things from the server with SendDataToServer: the office details, the
' customer's name, address and balances, and today's payment or receipt sums. It then spools
' optional header blocks, the ticked grid rows, subtotals, a grand total and balance lines. Every
' printed line uses the same three calls: set justification, Save_Spool_Printer with text, size
' and bold flag, then Print_Spool_Printer(True). CmbGubun index 0 selects the purchase side and
' any other index the sales side, which changes the tables, balance columns and labels used. Each
' optional section prints only when its OPT_* string setting equals "True".
Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGrid
Imports M3PosDllNet

Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters. It reads form state (txtCCode, CmbGubun, DGTradeSearch, m_RowCount) and
    ''' global settings, and writes only to the printer spool and message boxes.
    ''' </summary>
    Private Sub Prt_MC8800p()
        ' CurMisuTotal holds the customer balance as fetched. ToipTotal holds today's summed
        ' amount plus discount, and DeposValue holds the discount sum alone. SISeAmountTotal and
        ' NotSISeAmountTotal total the sales pass and the returns pass.
        Dim CurMisuTotal, ToipTotal, SISeAmountTotal, NotSISeAmountTotal, SISeAmount, DeposValue As Double
        Dim i As Integer, reVal As String
        Dim arrData() As String
        Dim SISeAmount_Sum, NotSISeAmount_Sum As Double
        ' ETAXLine counts the rows printed in the current pass. It decides whether that pass's
        ' subtotal block appears and is reset before the second pass.
        Dim ETAXLine As Integer
        Dim ProductQty As Double
        Dim ProductSISeYul As Double
        Dim ProductDcValue As Double
        Dim Cvalue As Double
        Dim nProductPrice As Double

        Dim ccodNm As String = ""
        Dim AddrText, AddrText2, TelnoText, CeoText As String
        Dim GongUser, GongName, GongCeoname, GongAddr1, GongAddr2, GongTelno, GongCompsn As String
        Dim ProductName, ProductSize, Barcode As String

        Dim ppp As String = ""
        Dim bold As Boolean

        Dim brr() As Byte
        '================ Print =================
        ReDim brr(2)
        ' All three server queries run before anything is printed, and a failed one returns with a
        ' message. Any exception after that ends printing at the point reached, and its message is
        ' shown.
        Try
            Dim s7 As String

            '공급자 정보를 셋팅
            s7 = ""
            ' Every request starts with a tab-separated header of login ID, user code, "002" and a
            ' last field, ended by a carriage return, and the SQL text follows. The first two
            ' requests send "7" in the last field and the third sends "2".
            s7 = s7 & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' With SelectGongOfficeCode_Opt 0, the office comes from the logged-in user's row
            ' joined to office. Any other value reads the office whose code equals the option.
            ' Both SELECTs keep the same column order, so the parsing below serves either branch.
            If SelectGongOfficeCode_Opt = 0 Then
                s7 = s7 & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                s7 = s7 & " FROM local_user AS u "
                s7 = s7 & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Doubling single quotes keeps the user code inside the SQL string literal.
                s7 = s7 & " WHERE u.code = '" & g_sUsercode.Replace("'", "''") & "' "
            Else
                s7 = s7 & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                s7 = s7 & " FROM office"
                s7 = s7 & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            reVal = SendDataToServer(s7)

            ' A reply whose first character is "e" is treated as a failure and ends the method
            ' before anything is printed. Otherwise the first character is dropped and the rest is
            ' split on tabs. An empty reply makes Substring throw, and the Catch below shows that
            ' message.
            If reVal.Substring(0, 1) <> "e" Then
                reVal = reVal.Substring(1)
                ' The split fields follow the SELECT column order. Index 0 (user name or the
                ' constant 1) is not read.
                arrData = reVal.Split(vbTab)
                ' The staff name printed on the slip is g_sUsername, not the name column returned
                ' by the query.
                GongUser = g_sUsername
                GongName = arrData(1)
                GongCeoname = arrData(2)
                GongAddr1 = arrData(3)
                GongAddr2 = arrData(4)
                GongTelno = arrData(5)
                GongCompsn = arrData(6)
            Else
                '통신상태가 좋지 못합니다.
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            s7 = ""
            s7 = s7 & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            'PART 옵션을 추가함
            s7 = s7 & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            s7 = s7 & " FROM customer "
            s7 = s7 & " WHERE code= '" & txtCCode.Text().Replace("'", "''") & "'"
            ' Customers with part 9 are excluded. If none match, the reply depends on the server,
            ' and too few fields would raise an index error that the Catch reports.
            s7 = s7 & " AND part <> 9 "

            reVal = SendDataToServer(s7)

            If reVal.Substring(0, 1) <> "e" Then
                reVal = reVal.Substring(1)
                arrData = reVal.Split(vbTab)
                ccodNm = arrData(0)
                CeoText = arrData(1)
                AddrText = arrData(2)
                AddrText2 = arrData(3)
                TelnoText = arrData(4)

                ' With the offset option, the balance is the sales balance minus the purchase
                ' balance whatever CmbGubun says. For example, column 6 = 500,000 and column 5 =
                ' 200,000 gives 300,000. Without it, the purchase side uses column 5 and the sales
                ' side column 6.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    ' Val returns 0 for empty or non-numeric text, so a missing balance counts as
                    ' zero and does not throw.
                    CurMisuTotal = Val(arrData(6)) - Val(arrData(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        CurMisuTotal = Val(arrData(5)) '매입 미지급금액
                    Else
                        CurMisuTotal = Val(arrData(6)) '매출 미수금액
                    End If
                End If
            Else
                '통신상태가 좋지 못합니다.
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            s7 = ""
            ' Same header as above, except the last field is "2" instead of "7".
            s7 = s7 & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            '당일입금액 or 당일수금
            If CmbGubun.SelectedIndex = 0 Then '매입
                s7 = s7 & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else '매출
                s7 = s7 & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If

            s7 = s7 & " WHERE ccode = '" & txtCCode.Text.Replace("'", "''") & "'"
            s7 = s7 & " AND ocode = " & g_nOcode
            ' Only rows dated today by the client clock count, and the date is sent as yyyy-MM-dd
            ' text.
            s7 = s7 & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            reVal = SendDataToServer(s7)

            If reVal.Substring(0, 1) <> "e" Then
                reVal = reVal.Substring(1)
                arrData = reVal.Split(vbTab)
                '입금액= 입금액 + 할인금액
                '2005년 12월 24일 수정
                ToipTotal = Val(arrData(0)) + Val(arrData(1))
                ' ToipTotal keeps amount plus discount and DeposValue keeps the discount, so
                ' ToipTotal - DeposValue below gives back the plain amount. For example, amount
                ' 90,000 and dc 10,000 give ToipTotal 100,000 and DeposValue 10,000.
                DeposValue = Val(arrData(1))

            Else
                '통신상태가 좋지 못합니다.
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            Dim u As Integer

            ' The bold flag is fixed once here and passed to every spooled line.
            If OPT_PrtBold = "True" Then
                bold = True
            Else
                bold = False
            End If

            '========= GONG INFO PRINT ========
            If OPT_PrtTitleVeiw = "True" Then
                ' Justification 1 is used for titles and section headings and 0 for body lines.
                ' The size argument is 3 for the title, 2 for headings and the grand total, and 0
                ' elsewhere.
                dllPrinter.SetJustification_Printer(1)
                ' OPT_PrtTitle is passed as is, not as a format string, so braces in it print.
                dllPrinter.Save_Spool_Printer(OPT_PrtTitle & vbCrLf, 3, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' The format text has no placeholder, so String.Format ignores the 0 argument and only
            ' the line break is spooled. The same pattern recurs throughout.
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            If OPT_PrtDateVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' The office block labels the office as receiver on the purchase side and as supplier
            ' on the sales side. The customer block below uses the opposite labels, so the two
            ' parties always appear in opposite roles.
            If OPT_PrtGongVeiw = "True" Then

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, bold)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공급받는자: " & GongName & vbCrLf, 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, bold)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공  급  자: " & GongName & vbCrLf, 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
                dllPrinter.Save_Spool_Printer("사업자  NO: " & GongCompsn & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("대  표  자: " & GongCeoname & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("담  당  자: " & GongUser & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                ' The staff phone comes from the global g_sUserhp, not from any of the queries.
                dllPrinter.Save_Spool_Printer("담당자  HP: " & g_sUserhp & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("주      소: " & GongAddr1 & GongAddr2 & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("전화  번호: " & GongTelno & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '========= CUSTOME INFO PRINT ========
            If OPT_PrtBatVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, bold)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공  급  자: " & ccodNm & vbCrLf, 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(1)
                    dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, bold)
                    dllPrinter.Print_Spool_Printer(True)

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.Save_Spool_Printer("공급받는자: " & ccodNm & vbCrLf, 0, bold)
                    dllPrinter.Print_Spool_Printer(True)

                End If

                dllPrinter.Save_Spool_Printer("대  표  자: " & CeoText & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("주      소: " & AddrText & AddrText2 & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.Save_Spool_Printer("전화  번호: " & TelnoText & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '詳細品目出力
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("판    매" & vbCrLf, 2), 2, bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)


            ' Up to three heading lines are printed, one for each of the three per-row lines in
            ' the loops below. Each heading and its row line share the same setting, so they stay
            ' in step.
            If OPT_PrtSale1 = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("상품명                       낱개     단가" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If
            If OPT_PrtSale2 = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("규격                         박스     할인" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If
            If OPT_PrtSale3 = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("바코드                     총수량   합계액" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)


            ' All totals start at zero before the first pass. nProductPrice adds up quantities,
            ' not prices, across both passes.
            SISeAmount = 0
            Cvalue = 0
            SISeAmountTotal = 0
            NotSISeAmountTotal = 0
            ETAXLine = 0
            nProductPrice = 0
            ' The loop ends at m_RowCount - 2, so the last counted grid row is never read. With
            ' m_RowCount of 1 or less, no rows are printed.
            For i = 0 To m_RowCount - 2
                ' This first pass takes ticked rows whose column 7 quantity is zero or positive.
                ' Val turns non-numeric text into 0, so such rows also land in this pass.
                If DGTradeSearch.Item(i, 0) = "√" AndAlso Val(DGTradeSearch.Item(i, 7)) >= 0 Then

                    ' A cell that reads exactly "0" in column 7, 6 or 5 is used as "1". Any other
                    ' text is kept as is and converted to Double.
                    ProductQty = IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString)
                    SISeAmount_Sum = IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString)
                    NotSISeAmount_Sum = IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString)
                    ProductSISeYul = Trim(DGTradeSearch.Item(i, 8).ToString)
                    ' The discount is looked up by the column key from COL_할인, while the other
                    ' cells are read by fixed column positions.
                    ProductDcValue = Trim(CStr(DGTradeSearch.Item(i, COL_할인.ToString())))

                    ' Amount = quantity × unit price − discount, passed through the "#,##0.###"
                    ' format and back to Double, which rounds to three decimals. For example, 3 ×
                    ' 1,250 − 500 = 3,250.
                    SISeAmount = Format((CDbl(ProductQty) * CDbl(ProductSISeYul)) - ProductDcValue, "#,##0.###")
                    SISeAmountTotal = SISeAmountTotal + SISeAmount
                    ' Quantities of sales rows add to nProductPrice here, and returns rows add
                    ' theirs in the second pass.
                    nProductPrice = nProductPrice + Val(ProductQty)

                    ProductName = HLeft(CStr(DGTradeSearch.Item(i, 3)), 29, False)
                    ' When OPT_PrtNotNorm is True, HLeft gets an empty size text with the same
                    ' arguments instead of column 4.
                    If OPT_PrtNotNorm = "True" Then
                        ProductSize = HLeft("", 29, False)
                    Else
                        ProductSize = HLeft(CStr(DGTradeSearch.Item(i, 4)), 29, False)
                    End If

                    Barcode = HLeft(CStr(DGTradeSearch.Item(i, COL_바코드)), 29, False)

                    If OPT_PrtSale1 = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        ' The product name is passed as is, not as a format string. Layout is
                        ' name + column 6 + unit price, under the first
                        ' heading.
                        dllPrinter.Save_Spool_Printer(ProductName & Format(SISeAmount_Sum, "").PadLeft(3) & Format(ProductSISeYul, "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        ' The second row line holds size, column 5 and discount, matching the
                        ' second heading.
                        dllPrinter.Save_Spool_Printer(ProductSize & Format(NotSISeAmount_Sum, "").PadLeft(3) & Format(ProductDcValue, "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale3 = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        ' The third row line holds barcode, quantity and the computed amount,
                        ' matching the third heading.
                        dllPrinter.Save_Spool_Printer(Barcode & Format(ProductQty, "").PadLeft(3) & Format(SISeAmount, "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    ' An optional divider follows each printed row, in addition to the closing
                    ' dividers printed after the pass.
                    If PrintDivLine_Opt = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    ETAXLine += 1
                End If
            Next
            ' The subtotal block prints only if at least one row passed the filter. The count is
            ' padded to two places and the total to 27.
            If ETAXLine > 0 Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("판매합계(" & ETAXLine.ToString.PadLeft(2) & "건):" & Format(SISeAmountTotal, "#,##0.###").PadLeft(27) & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' The second pass repeats the first with the opposite filter: only ticked rows with a
            ' negative quantity. Their amounts go into NotSISeAmountTotal, which is therefore
            ' negative. For example, −2 × 1,000 − 0 = −2,000.
            ETAXLine = 0
            For i = 0 To m_RowCount - 2
                If DGTradeSearch.Item(i, 0) = "√" AndAlso Val(DGTradeSearch.Item(i, 7)) < 0 Then

                    ProductQty = IIf(Trim(DGTradeSearch.Item(i, 7).ToString) = "0", "1", DGTradeSearch.Item(i, 7).ToString)
                    SISeAmount_Sum = IIf(Trim(DGTradeSearch.Item(i, 6).ToString) = "0", "1", DGTradeSearch.Item(i, 6).ToString)
                    NotSISeAmount_Sum = IIf(Trim(DGTradeSearch.Item(i, 5).ToString) = "0", "1", DGTradeSearch.Item(i, 5).ToString)
                    ProductSISeYul = Trim(DGTradeSearch.Item(i, 8).ToString)
                    ProductDcValue = Trim(CStr(DGTradeSearch.Item(i, COL_할인.ToString())))

                    SISeAmount = Format((CDbl(ProductQty) * CDbl(ProductSISeYul)) - ProductDcValue, "#,##0.###")
                    NotSISeAmountTotal = NotSISeAmountTotal + SISeAmount
                    ' Negative quantities reduce nProductPrice, so the total quantity line nets
                    ' returns against sales. Five sold and two returned prints 3.
                    nProductPrice = nProductPrice + Val(ProductQty)

                    ProductName = HLeft(CStr(DGTradeSearch.Item(i, 3)), 29, False)
                    If OPT_PrtNotNorm = "True" Then
                        ProductSize = HLeft("", 29, False)
                    Else
                        ProductSize = HLeft(CStr(DGTradeSearch.Item(i, 4)), 29, False)
                    End If

                    Barcode = HLeft(CStr(DGTradeSearch.Item(i, COL_바코드)), 29, False)

                    If OPT_PrtSale1 = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(ProductName & Format(SISeAmount_Sum, "").PadLeft(3) & Format(ProductSISeYul, "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale2 = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(ProductSize & Format(NotSISeAmount_Sum, "").PadLeft(3) & Format(ProductDcValue, "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If

                    If OPT_PrtSale3 = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(Barcode & Format(ProductQty, "").PadLeft(3) & Format(SISeAmount, "#,##0.###").PadLeft(COL_부가세) & vbCrLf, 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    If PrintDivLine_Opt = "True" Then
                        dllPrinter.SetJustification_Printer(0)
                        dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
                        dllPrinter.Print_Spool_Printer(True)
                    End If
                    ETAXLine += 1
                End If
            Next
            If ETAXLine > 0 Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("반품합계(" & ETAXLine.ToString.PadLeft(2) & "건):" & Format(NotSISeAmountTotal, "#,##0.###").PadLeft(27) & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            '2005년 12월 29일 추가 요청

            If OPT_PrtTotalCnt = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("총수량합계: " & Format(nProductPrice, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                ' The grand total subtracts the absolute value of the returns total from the sales
                ' total. Sales 10,000 and returns −2,000 print 8,000, which is right-aligned to
                ' width COL_사업장코드.
                dllPrinter.Save_Spool_Printer(String.Format("합계: " & Format(SISeAmountTotal - System.Math.Abs(NotSISeAmountTotal), "#,##0.###").PadLeft(COL_사업장코드) & vbCrLf, 2), 2, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If
            Dim PointValue As Double
            If OPT_PrtPointVeiw = "True" Then
                ' Points are fetched at print time with a separate GetSQLScalaSvr call. Val makes
                ' a non-numeric result print as 0.
                PointValue = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & txtCCode.Text().Replace("'", "''") & "'"))
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("누적포인트: " & Format(PointValue, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            If OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    ' ToipTotal − DeposValue is the summed amount without the discount, and the
                    ' label depends on the purchase or sales side.
                    dllPrinter.Save_Spool_Printer(String.Format("당일출금액: " & Format(ToipTotal - DeposValue, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)

                Else
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("당일입금액: " & Format(ToipTotal - DeposValue, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)

                End If

                ' The discount line is skipped when the day's discount sum is zero.
                If DeposValue <> 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("당일할인액: " & Format(DeposValue, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)

                End If
            End If


            If OPT_PrtOldMisuVeiw = "True" Then

                If CmbGubun.SelectedIndex = 0 Then
                    dllPrinter.SetJustification_Printer(0)
                    ' The previous balance is rebuilt from the fetched balance: current minus
                    ' sales total minus the (negative) returns total plus today's amount with
                    ' discount. For example, 50,000 − 12,000 − (−2,000) + 5,000 = 45,000.
                    dllPrinter.Save_Spool_Printer(String.Format("전  미불액: " & Format(CurMisuTotal - SISeAmountTotal - NotSISeAmountTotal + ToipTotal, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                Else
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(CurMisuTotal - SISeAmountTotal - NotSISeAmountTotal + ToipTotal, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)
                End If
            End If

            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then

                    dllPrinter.SetJustification_Printer(0)
                    ' The current balance line prints CurMisuTotal unchanged, so with the offset
                    ' option it shows sales balance minus purchase balance on both sides.
                    dllPrinter.Save_Spool_Printer(String.Format("현  미불액: " & Format(CurMisuTotal, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)

                Else
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("현  미수액: " & Format(CurMisuTotal, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
                    dllPrinter.Print_Spool_Printer(True)

                End If


            End If



            ' The bottom memo prints whenever it is non-empty, and its text is spooled as is, not
            ' through String.Format.
            If OPT_PrtBottMemo <> "" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(OPT_PrtBottMemo & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' The signature block is a label line set between two blank lines and two rule lines.
            If OPT_PrtSainVeiw = "True" Then
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' The bounds are inclusive, so OPT_PrtBlank "3" feeds four blank lines and "0" feeds
            ' one. Text that CInt cannot convert throws here, after the whole slip has been
            ' spooled.
            For u = 0 To CInt(OPT_PrtBlank)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            Next


        Catch ex As Exception
            ' The exception message is shown, and any lines already spooled and printed stay on
            ' the paper.
            MyMsgBox(ex.Message, "")
        Finally
        End Try



    End Sub

End Class
