Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices.Marshal


Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Doubles every backslash and then every single quote so the value can sit between single
    ''' quotes in the SQL text sent to the server; for example O'Neil\A becomes O''Neil\\A. Only
    ''' quoted string values go through it: numeric values such as the office code or g_nOcode are
    ''' concatenated without it.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Prints the current trade slip on the handheld printer. It makes three server round trips for
    ''' the office, the customer and today's payments, then prints sections turned on by the
    ''' OPT_Prt* string flags ("True" enables). The item lines come from the DGTrade grid, counted
    ''' by xDataTable rows. Every reply is checked the same way: a leading "e" aborts with a
    ''' message, otherwise the first character is dropped and the rest is split on tabs.
    ''' </summary>
    Private Sub Blue_print()

        Dim g_iSelOCode As Integer

        Dim enter_Statue As String

        '----------------------------------------------------------------------------------------
        ' 직원 및 공급자 정보 가져옴
        '----------------------------------------------------------------------------------------
        Dim UserName As String

        '----------------------------------------------------------------------------------------
        ' 거래처정보
        '----------------------------------------------------------------------------------------
        Dim CustComp As String
        Dim CustCEOName As String
        Dim CustAddr1 As String
        Dim CustAddr2 As String
        Dim CustHP As String

        '----------------------------------------------------------------------------------------
        ' 입금내역
        '----------------------------------------------------------------------------------------
        Dim MisuAmount As Double '미수금액
        Dim ToipAmount As Double '입금액
        Dim DCAmount As Double '할인액
        Dim TotAmount As Double

        '----------------------------------------------------------------------------------------
        ' Printing 관련 변수
        '----------------------------------------------------------------------------------------
        Dim sendMessage As String
        Dim otherMessage As String
        Dim strArr() As String
        Dim OwnerCompn As String
        Dim OwnerCeoname As String
        Dim OwnerAddr1 As String
        Dim OwnerAddr2 As String
        Dim OwnerHP As String
        Dim k As Integer
        Dim IsBoldTxt As Long
        Dim Jpg As Byte()

        ' The printer object is opened, written to and closed only inside this method. The Finally
        ' block waits for printing to end and closes it on every exit from the Try, including the
        ' early Exit Sub paths.
        Dim PDA_Printer As New Bluebird.BIP.Printer.Printer()

        enter_Statue = ""

        Dim CompanyNID As String = ""

        ReDim Jpg(2)
        Try

            If Not PDA_Printer.Open(0) Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If


            '================================================================================
            ' 사업장정보
            '================================================================================
            sendMessage = ""
            ' Each request is a header line (login id, user code, "002", a request number, each
            ' tab-separated, ended by vbCr) followed by the SQL text. SendDataToServer receives
            ' the whole string.
            sendMessage = sendMessage & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' An option value of 0 takes the office through the logged-in user's ocode. Any other
            ' value is used directly as the office code. Either way the reply's columns 1 to 5
            ' hold company, CEO, address 1, address 2 and phone.
            If SelectGongOfficeCode_Opt = 0 Then
                sendMessage = sendMessage & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sendMessage = sendMessage & " FROM local_user AS u "
                sendMessage = sendMessage & " LEFT JOIN office AS o ON u.ocode = o.code "
                sendMessage = sendMessage & " WHERE u.code = '" & EscapeSqlText(g_sUsercode) & "' "
            Else
                sendMessage = sendMessage & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sendMessage = sendMessage & " FROM office"
                sendMessage = sendMessage & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If


            otherMessage = SendDataToServer(sendMessage)

            If Not otherMessage.Substring(0, 1) = "e" Then
                otherMessage = otherMessage.Substring(1)
                strArr = otherMessage.Split(vbTab)

                ' The printed staff name comes from g_sUsername, not from the reply's first
                ' column, which is a literal 1 in the second query form.
                UserName = g_sUsername
                OwnerCompn = strArr(1)
                OwnerCeoname = strArr(2)
                OwnerAddr1 = strArr(3)
                OwnerAddr2 = strArr(4)
                OwnerHP = strArr(5)
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            '거래처정보 가져옴
            sendMessage = ""
            sendMessage = sendMessage & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr

            sendMessage = sendMessage & " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sendMessage = sendMessage & " , part "
            sendMessage = sendMessage & " FROM customer "
            sendMessage = sendMessage & " WHERE code= '" & EscapeSqlText(txtCcode.Text) & "'"

            otherMessage = SendDataToServer(sendMessage)

            If Not otherMessage.Substring(0, 1) = "e" Then
                otherMessage = otherMessage.Substring(1)
                strArr = otherMessage.Split(vbTab)

                CustComp = strArr(0)
                CustCEOName = strArr(1)
                CustAddr1 = strArr(2)
                CustAddr2 = strArr(3)
                CustHP = strArr(4)

                ' Column 7 is the customer's part value. Columns 5 and 6 are the buy and sale
                ' balances, used below to pick the outstanding amount.
                g_iSelOCode = CInt(strArr(7))

                ' With the offset option on and part 2, the outstanding amount is sale balance
                ' minus buy balance: 50,000 and 20,000 give 30,000. Otherwise index 1 (purchase)
                ' uses the buy balance and any other index uses the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" And g_iSelOCode = 2 Then
                    MisuAmount = Val(strArr(6)) - Val(strArr(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        MisuAmount = Val(strArr(5))
                    Else
                        MisuAmount = Val(strArr(6))
                    End If
                End If
            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            '입금정보 가져옴
            sendMessage = ""
            sendMessage = sendMessage & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Index 1 sums today's rows from the payment table and any other index sums the
            ' receive table. Both are filtered by customer, g_nOcode and today's date in
            ' yyyy-MM-dd. ifnull makes an empty day return 0 rather than NULL.
            If i_cbWhere.SelectedIndex = 1 Then
                sendMessage = sendMessage & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                sendMessage = sendMessage & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If

            sendMessage = sendMessage & " WHERE ccode = '" & EscapeSqlText(txtCcode.Text) & "'"
            sendMessage = sendMessage & " AND ocode = " & g_nOcode
            sendMessage = sendMessage & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "


            otherMessage = SendDataToServer(sendMessage)

            If Not otherMessage.Substring(0, 1) = "e" Then
                otherMessage = otherMessage.Substring(1)
                strArr = otherMessage.Split(vbTab)

                ' ToipAmount includes the discount, so the printed daily amount later subtracts
                ' DCAmount again. Amount 10,000 and dc 500 give ToipAmount 10,500, printed as
                ' 10,000 with a discount line of 500.
                ToipAmount = Val(strArr(0)) + Val(strArr(1)) '전체 금액
                DCAmount = Val(strArr(1))

            Else
                Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '문자 진하게 출력 옵션
            If OPT_PrtBold = "True" Then
                ' IsBoldTxt is passed as the attribute of most text lines. Section headings pass 8
                ' plus this flag, so bold is kept on them as well.
                IsBoldTxt = 1
            Else
                IsBoldTxt = 0
            End If


            PDA_Printer.SetDensity(4)
            PDA_Printer.SetLineSpacing(24)
            PDA_Printer.RegisterFontType(2)

            ' Order slips always use the fixed order title. Otherwise g_bListPrinting chooses the
            ' fixed list title over the configurable OPT_PrtTitle.
            If OPT_PrtTitleVeiw = "True" Then
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    PDA_Printer.PrintText("주 문 서" & vbCrLf, 58)
                Else
                    PDA_Printer.PrintText((IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbCrLf), 58)
                End If
            End If

            ' The unsent warning is printed only on non-order slips that are not list printouts,
            ' and only when m_bSendSuccess is False.
            If g_eBSG <> enmBuySellGubun.BSG_주문 And Not g_bListPrinting Then
                If Not m_bSendSuccess Then
                    PDA_Printer.PrintText("전송누락발생!!!" & vbCrLf, IsBoldTxt)
                End If
            End If

            PDA_Printer.PrintText(" " & vbCrLf, IsBoldTxt)

            If OPT_PrtDateVeiw = "True" Then
                PDA_Printer.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, IsBoldTxt)
            End If

            ' In the purchase case the labels are swapped: the own office is printed as the
            ' receiving party. The customer block below does the reverse.
            If OPT_PrtGongVeiw = "True" Then

                PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                If i_cbWhere.SelectedIndex = 1 Then
                    PDA_Printer.PrintText("   공급받는자   " & vbCrLf, 8 + IsBoldTxt)
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText("공급받는자: " & OwnerCompn & vbCrLf, IsBoldTxt)
                Else
                    PDA_Printer.PrintText("   공  급  자   " & vbCrLf, 8 + IsBoldTxt)
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText("공  급  자: " & OwnerCompn & vbCrLf, IsBoldTxt)
                End If
                PDA_Printer.PrintText("대  표  자: " & OwnerCeoname & vbCrLf, IsBoldTxt)

                PDA_Printer.PrintText("담  당  자: " & UserName & vbCrLf, IsBoldTxt)
                PDA_Printer.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, IsBoldTxt)

                PDA_Printer.PrintText("주      소: " & OwnerAddr1 & OwnerAddr2 & vbCrLf, IsBoldTxt)
                PDA_Printer.PrintText("전화  번호: " & OwnerHP & vbCrLf, IsBoldTxt)

            End If

            If OPT_PrtBatVeiw = "True" Then

                PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                If i_cbWhere.SelectedIndex = 1 Then
                    PDA_Printer.PrintText("   공  급  자   " & vbCrLf, 8 + IsBoldTxt)
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText("공  급  자: " & CustComp & vbCrLf, IsBoldTxt)
                Else
                    PDA_Printer.PrintText("   공급받는자   " & vbCrLf, 8 + IsBoldTxt)
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText("공급받는자: " & CustComp & vbCrLf, IsBoldTxt)
                End If
                PDA_Printer.PrintText("대  표  자: " & CustCEOName & vbCrLf, IsBoldTxt)

                PDA_Printer.PrintText("주      소: " & CustAddr1 & CustAddr2 & vbCrLf, IsBoldTxt)
                PDA_Printer.PrintText("전화  번호: " & CustHP & vbCrLf, IsBoldTxt)

            End If

            '상품명/규격----------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------
            PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
            ' Every separator is 32 characters wide. The item line below is built to the same
            ' width.
            If i_cbWhere.SelectedIndex = 1 Then
                PDA_Printer.PrintText("   매      입   " & vbCrLf, 8 + IsBoldTxt)
            Else
                PDA_Printer.PrintText("   판      매   " & vbCrLf, 8 + IsBoldTxt)
            End If
            PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)

            If OPT_PrtSale1 = "True" Then
                PDA_Printer.PrintText(" 상품명/규격     수량      소계 " & vbCrLf, IsBoldTxt)
            End If

            Dim old_jpPrice As Double
            PDA_Printer.PrintText("--------------------------------" & vbCrLf, IsBoldTxt)

            Dim rQty As String
            Dim rSaleName As String
            Dim rMemo As String

            '그리드 읽기    
            '----------------------------------------------------------------------------------------------
            old_jpPrice = 0
            ' Both totals start at zero for each print, so a grid with no rows prints no item
            ' lines and a total of 0.
            TotAmount = 0
            Dim total_qty As Double = 0

            ' The loop bound comes from xDataTable, but the cells are read from DGTrade, so both
            ' are expected to hold the same rows in the same order.
            For buffer_i = 0 To xDataTable.Rows.Count - 1

                '수량
                rQty = IIf(Trim(DGTrade(buffer_i, 6).ToString) = "", "1", DGTrade(buffer_i, 6).ToString)
                ' A blank quantity cell in column 6 is printed and summed as 1.
                rMemo = Trim(DGTrade(buffer_i, 7).ToString)

                '합계액
                old_jpPrice = (Val(DGTrade(buffer_i, 17).ToString))
                ' Column 17 is summed as the line amount. The total printed later therefore covers
                ' exactly the grid rows.
                TotAmount = TotAmount + old_jpPrice '부가세 제외 금액

                total_qty = total_qty + Val(rQty)

                ' The name is cut to 17 by HLeft, either alone or joined with the column 3 value
                ' by "/". With quantity padded to 4 and amount padded to 11, each line is 17 + 4 +
                ' 11 = 32 characters.
                If OPT_PrtNotNorm = "True" Then
                    rSaleName = HLeft(DGTrade(buffer_i, 2), 17, False)
                Else
                    rSaleName = HLeft(DGTrade(buffer_i, 2) & "/" & DGTrade(buffer_i, 3), 17, False)
                End If

                If OPT_PrtSale1 = "True" Then
                    PDA_Printer.PrintText(rSaleName & rQty.PadLeft(4) & Format(old_jpPrice, "#,##0.###").PadLeft(11) & vbCrLf, IsBoldTxt)
                End If

                '분리선사용--------------------------------
                If PrintDivLine_Opt = "True" Then
                    ' The optional divider follows every item, including the last, just before the
                    ' closing rule.
                    PDA_Printer.PrintText("--------------------------------" & vbCrLf, IsBoldTxt)
                End If
            Next
            PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)


            '총수량
            If OPT_PrtTotalCnt = "True" Then
                ' Quantities are summed with Val, so a non-numeric cell adds 0 while still being
                ' printed as typed.
                PDA_Printer.PrintText("총수량합계: " & Format(total_qty, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                ' The total is printed with attribute 8 regardless of the bold option.
                PDA_Printer.PrintText("합계: " & Format(TotAmount, "#,##0.###").PadLeft(10) & vbCrLf, 8) '합계는 부가세제외 뺌
                PDA_Printer.PrintText("--------------------------------" & vbCrLf, IsBoldTxt)
            End If

            ' Points, payment, balance, bottom memo and signature sections are printed only on
            ' normal slips. A list printout gets only the optional memo block in the Else branch.
            If Not g_bListPrinting Then


                '포인트 출력
                '-----------------------------------------------------------------------------------------------------
                If OPT_PrtPointVeiw = "True" Then

                    Dim vPoint As Double


                    ' The point balance is read from the server at print time, separately from the
                    ' three earlier queries.
                    vPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & EscapeSqlText(txtCcode.Text) & "'"))
                    PDA_Printer.PrintText("누적포인트: " & Format(vPoint, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)

                End If

                '금일 입금액 및 할인액
                '-----------------------------------------------------------------------------------------------------
                If OPT_PrtToipVeiw = "True" Then
                    ' The label depends on purchase or sale, but both print ToipAmount minus
                    ' DCAmount, which is the plain amount sum.
                    If i_cbWhere.SelectedIndex = 1 Then
                        PDA_Printer.PrintText("당일출금액: " & Format(ToipAmount - DCAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    Else
                        PDA_Printer.PrintText("당일입금액: " & Format(ToipAmount - DCAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    End If

                    ' The discount line is skipped when the day's discount sum is exactly 0.
                    If DCAmount <> 0 Then
                        PDA_Printer.PrintText("당일할인액: " & Format(DCAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    End If
                End If

                '전미수액
                '-----------------------------------------------------------------------------------------------------
                If OPT_PrtOldMisuVeiw = "True" And i_cbWhere.SelectedIndex <> 0 Then
                    ' The earlier balance is derived backwards from the current one: current
                    ' 30,000, slip total 12,000 and daily amount 10,500 print 30,000 − 12,000 +
                    ' 10,500 = 28,500. The section is skipped when the index is 0.
                    If i_cbWhere.SelectedIndex = 1 Then
                        PDA_Printer.PrintText("전  미불액: " & Format(MisuAmount - TotAmount + ToipAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    Else
                        PDA_Printer.PrintText("전  미수액: " & Format(MisuAmount - TotAmount + ToipAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    End If
                End If

                '현재미수액
                '-----------------------------------------------------------------------------------------------------
                If OPT_PrtNowMisuVeiw = "True" Then
                    ' The current balance is the customer balance read at print time, chosen by
                    ' the rule above.
                    If i_cbWhere.SelectedIndex = 1 Then
                        PDA_Printer.PrintText("현  미불액: " & Format(MisuAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    Else
                        PDA_Printer.PrintText("현  미수액: " & Format(MisuAmount, "#,##0.###").PadLeft(20) & vbCrLf, IsBoldTxt)
                    End If
                End If

                ' An empty bottom memo suppresses both the rule and the memo on normal slips. The
                ' list-printout memo uses its own OPT_PrintMemo flag instead.
                If OPT_PrtBottMemo <> "" Then
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText((OPT_PrtBottMemo & vbCrLf), IsBoldTxt) '하단메모
                End If

                '사인부분
                '-----------------------------------------------------------------------------------------------------
                If OPT_PrtSainVeiw = "True" Then
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText("    서    명    " & vbCrLf, 8)
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)

                    ' The signature bitmap is printed only when all four conditions hold.
                    ' Otherwise two empty lines are printed, leaving room for a signature inside
                    ' the frame.
                    If m_signNID > 0 AndAlso IO.File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign Then

                        PDA_Printer.PrintBitmap("\sign.bmp", 3)

                    Else
                        PDA_Printer.PrintText("" & vbCrLf, IsBoldTxt)
                        PDA_Printer.PrintText("" & vbCrLf, IsBoldTxt)
                    End If

                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                End If

            Else '내역서 출력시 메시지 
                ' The list printout prints the bottom memo between two rules whenever
                ' OPT_PrintMemo is "True", even if the memo text is empty.
                If OPT_PrintMemo = "True" Then
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                    PDA_Printer.PrintText((OPT_PrtBottMemo & vbCrLf), IsBoldTxt) '하단메모
                    PDA_Printer.PrintText("================================" & vbCrLf, IsBoldTxt)
                End If
            End If

            ' The loop runs from 0, so it prints one more empty line than OPT_PrtBlank: "3" gives
            ' four feed lines and an empty or non-numeric value gives one.
            For k = 0 To Val(OPT_PrtBlank)
                PDA_Printer.PrintText("" & vbCrLf, 0)
            Next

        Catch ex As Exception
            ' Any exception, including a reply with fewer fields than expected, is shown as a
            ' message, and the Finally block still closes the printer.
            Call MyMsgBox(ex.Message, "")
        Finally
            PDA_Printer.WaitUntilPrintEnd()
            PDA_Printer.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the current server time lies inside the order window of the product's
    ''' top-level class, so the caller blocks the entry. It also returns True when the time request
    ''' itself fails. The product code in the query is taken from txtPCode.Text.
    ''' </summary>
    Private Function CheckLimitTime(ByVal sPcode As String, Optional ByVal bMsg As Boolean = False) As Boolean

        Dim strMessage As String = ""
        Dim otherMessage As String
        Dim strArr() As String

        '지난주문시간 가져옴
        strMessage = strMessage & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr

        ' The query finds the top-level class (plevel 0) whose fullpath equals the first two
        ' characters of the product's class fullpath plus "000000", then joins its ordertime row.
        ' Only rows with both a start and an end time are returned.
        strMessage = strMessage & "SELECT a.code, a.name, b.ordstime, b.ordetime"
        strMessage = strMessage & " From"
        strMessage = strMessage & " (SELECT a.code, a.name FROM"
        strMessage = strMessage & " (SELECT a.code, a.name, a.fullpath"
        strMessage = strMessage & " FROM pclass AS a"
        strMessage = strMessage & " WHERE a.plevel = 0) AS a"
        strMessage = strMessage & " INNER JOIN ("

        strMessage = strMessage & " SELECT CONCAT("
        strMessage = strMessage & " LEFT(b.fullpath,2),'000000') AS fullpath"
        strMessage = strMessage & " FROM product_m AS a"
        strMessage = strMessage & " INNER JOIN pclass AS b ON a.classcode = b.code"
        strMessage = strMessage & " WHERE a.code = '" & EscapeSqlText(txtPCode.Text) & "'"

        strMessage = strMessage & " GROUP BY CONCAT("
        strMessage = strMessage & " LEFT(b.fullpath,2),'000000')) AS b ON a.fullpath = b.fullpath) AS a"

        strMessage = strMessage & " LEFT JOIN ordertime AS b ON a.code = b.clscode"
        strMessage = strMessage & " WHERE b.ordstime <> '' AND b.ordetime <> ''"
        strMessage = strMessage & " GROUP BY a.code, a.name, b.ordstime, b.ordetime"

        Dim sTime As String
        Dim eTime As String
        Dim nTime As String

        otherMessage = SendDataToServer(strMessage)

        ' If the first request fails with "e", no branch sets the result, so the function returns
        ' False and the save continues.
        If otherMessage.Substring(0, 1) <> "e" Then
            otherMessage = otherMessage.Substring(1)
            ' An empty reply means the class has no order window, so the product is never
            ' restricted.
            If otherMessage = "" Then
                CheckLimitTime = False
            Else
                strArr = otherMessage.Split(vbTab)

                ' Only the first returned row is used: fields 2 and 3 are the start and end times
                ' as HH:mm text.
                sTime = strArr(2)
                eTime = strArr(3)

                '현재시간 가져옴
                '서버시간
                strMessage = ""
                strMessage = strMessage & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr


                strMessage = strMessage & "SELECT DATE_FORMAT(NOW(),'%H:%i') AS svrtime from dual"

                otherMessage = SendDataToServer(strMessage)
                ' A failed time request returns True, so the caller refuses the save rather than
                ' risk entering an order inside the window.
                If otherMessage.Substring(0, 1) = "e" Then
                    CheckLimitTime = True
                    If bMsg Then MyMsgBox("통신 상태가 좋지 못합니다.", "")
                    Exit Function
                End If
                otherMessage = otherMessage.Substring(1)

                ' The server's clock is used instead of the device's, so a wrong handheld clock
                ' does not change the result.
                nTime = otherMessage

                '시간범위에 해당 되면
                If Val(Replace(nTime, ":", "")) >= Val(Replace(sTime, ":", "")) Then
                    ' Times are compared as numbers after removing the colon: 09:30 becomes 930
                    ' and lies inside 08:00–10:00 (800 to 1000), both ends inclusive. A window
                    ' whose end is numerically below its start never matches.
                    If Val(Replace(nTime, ":", "")) <= Val(Replace(eTime, ":", "")) Then
                        CheckLimitTime = True
                        If bMsg Then MyMsgBox("해당 상품은 수/발주 제한시간에 포함되어 등록 할 수 없습니다." & vbNewLine & vbNewLine & "제한시간 : " & sTime & " ~ " & eTime, "")
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Validates the entered customer, product, price and quantity, then normalises boxes and
    ''' pieces. It applies the negative-sale rules and adds one grid row through Resave, or one row
    ''' per component when the product is a set. Afterwards it clears the inputs, recomputes totals,
    ''' restores the grid selection and calls MesaageSave.
    ''' </summary>
    Private Sub SellBuy_Save()

        Dim DCRate, rSalesp As Double
        Dim resendCnt As Integer = 0
        Dim ovcCode, onvcName As String
        Dim temp_str As String = ""
        Dim temp_str1 As String = ""
        Dim ovcCode1 As String = ""
        Dim onvcName1 As String = ""
        Dim Norm As String = ""
        Dim ProdSetCnt As Integer
        Dim i As Integer

        Dim defaultPrice As Integer

        Dim nameid As String
        ' The login id is compared without its prefix to decide whether the order-time limit
        ' applies.
        nameid = g_sLogginID.Replace("jegocs_", "")

        ' defaultPrice is passed to Load_SetSpecialPrice for set components. It also decides
        ' whether a set may be saved as one row: it is 1 for index 2, 1 for index 0 only when
        ' cbDate is at index 0, and 0 otherwise.
        Select Case i_cbWhere.SelectedIndex
            Case 0
                If cbDate.SelectedIndex = 0 Then
                    defaultPrice = 1
                Else
                    defaultPrice = 0
                End If
            Case 1
                defaultPrice = 0
            Case 2
                defaultPrice = 1
        End Select

        ' The time limit is checked only for index 0 and the three listed logins. It runs before
        ' the input checks, so it is evaluated even when no product is selected.
        If i_cbWhere.SelectedIndex = 0 And (nameid = "salesuser01" Or nameid = "salesuser02" Or nameid = "salesuser03") Then
            If CheckLimitTime(txtPCode.Text, True) Then
                Exit Sub
            End If
        End If

        Try

            If txtCcode.Text = "" Then
                Call MyMsgBox("먼저 거래처를 검색해 주십시요", "")
                Exit Sub
            End If

            If txtPCode.Text = "" Then
                Call MyMsgBox("먼저 상품을 검색해 주십시요", "")
                Exit Sub
            End If

            If TxtPrice.Text = "" Then
                Call MyMsgBox("금액을 입력하세요.", "")
                Exit Sub
            End If


            ' The entry is rejected only when both quantities are 0. A negative quantity passes
            ' here and is handled by the return rules below.
            If (Val(txtQty.Text) = 0) And (Val(TxtBoxQnt.Text) = 0) Then
                Call MyMsgBox("수량을 정확히 입력하세요.", "")
                Exit Sub
            End If

            ' The row limit is checked before anything is added. A set expands to several rows, so
            ' it can still end above m_AddMaxCount.
            If xDataTable.Rows.Count >= m_AddMaxCount Then
                MyMsgBox("한번에 처리 할 수 있는 내역은 " & m_AddMaxCount & "건 입니다. 현재 " & m_AddMaxCount & "건을 초과 하였습니다.", "")
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            '--------------------------------------------------
            'Qty --> Box + qty
            'Sirall + Box 기능  
            '--------------------------------------------------

            Dim BoxQnt As Double
            Dim Qty As Double
            Dim dbBoxQty As Double
            Dim reCalcQty As Double

            BoxQnt = Val(TxtBoxQnt.Text) '사용자 입력


            Qty = Val(txtQty.Text) '사용자 입력

            ' With auto calculation on, boxes and pieces are merged and re-split by the pack size.
            ' Box 0 and qty 30 with a pack of 12 give 30, stored as 2 boxes and 6 pieces. A pack
            ' size of 0 or less leaves the input as typed.
            If OPT_BoxAutoCalc Then

                '박스입수량
                dbBoxQty = Val(g_Product.GetData(txtPCode.Text, enmProductFields.PackQnt))

                If dbBoxQty > 0 Then
                    reCalcQty = (BoxQnt * dbBoxQty) + Qty
                    ' CLng rounds before the integer division, so fractional quantities are
                    ' rounded to whole units for the box count, while the remainder below uses the
                    ' unrounded total.
                    BoxQnt = CLng(reCalcQty) \ CLng(dbBoxQty)  '변경된 박스수량

                    Qty = reCalcQty Mod dbBoxQty
                End If

            Else
                BoxQnt = Val(TxtBoxQnt.Text) '사용자 입력
                Qty = Val(txtQty.Text) '사용자 입력
            End If

            '--------------------------------------------------------------------------------

            temp_str = txtPCode.Text
            temp_str1 = txtPName.Text
            DCRate = Val(TxtDC.Text)
            rSalesp = Val(TxtPrice.Text)

            ovcCode = txtCcode.Text
            onvcName = txtCName.Text

            Norm = txtPNorm.Text

            '-------------------------------------------------------------
            '마이너스 수주 음수 판매 제거
            If (Me.i_cbWhere.SelectedIndex = 2 AndAlso Qty < 0) OrElse (BoxQnt < 0 AndAlso OPT_ReturnSelKind = 0) Then
                '마이너스 판매의 경우
                Dim bOldOrder As Boolean = False
                ' GetOldOrderFind is asked whether this customer was sold this product before.
                ' Only when it returns False do the return-kind rules apply: kind 1 asks, kind 2
                ' refuses, and kind 0 goes on.
                bOldOrder = GetOldOrderFind(ovcCode, temp_str)

                If Not bOldOrder Then
                    '판매된 적이 없으면 마이너스 판매 처리 방식에 따라
                    If OPT_ReturnSelKind = 1 Then
                        ' Answering No cancels the save. The cursor is reset here because the
                        ' Catch block is not reached on this path.
                        If DialogResult.No = MessageBox.Show("판매된 적이 없는 상품 입니다. 반품등록 하시겠습니까?", "비매출 반품", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    ElseIf OPT_ReturnSelKind = 2 Then
                        MessageBox.Show("판매된 적이 없는 상품 입니다. 반품제한 설정으로 등록 할 수 없습니다.")
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If


            '----------------------------------------------------------------------------------
            '세트상품 저장
            '----------------------------------------------------------------------------------

            If g_Product.GetData(temp_str, enmProductFields.bManage) = "2" Then
                ' Only products whose bManage value is "2" are checked for components, counted
                ' from the server's prodset table.
                ProdSetCnt = Val(GetSQLCountSvr("prodset", "pcode = '" & EscapeSqlText(temp_str) & "'"))
            Else
                ProdSetCnt = 0
            End If

            If ProdSetCnt > 0 Then
                ' With set type 1 and defaultPrice 1, the set is saved as a single row carrying
                ' the set type. Otherwise each component is saved as its own row.
                If OPT_PC_g_iProdSetType = 1 And defaultPrice = 1 Then
                    Resave(BoxQnt, Qty, temp_str, temp_str1, DCRate, rSalesp, ovcCode, onvcName, Norm, False, OPT_PC_g_iProdSetType)
                Else
                    Dim spCode As String = ""
                    Dim ResendSetQty As Double

                    For i = 1 To ProdSetCnt

                        Dim specialPrice As Double
                        specialPrice = 0
                        Dim strMessage As String = ""
                        Dim otherMessage As String
                        Dim strArr() As String

                        strMessage = strMessage & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr

                        strMessage = strMessage & "SELECT pscode, qnt, 1 "
                        strMessage = strMessage & " FROM prodset "
                        ' Components are fetched one at a time by seq 1 to ProdSetCnt, so the seq
                        ' values are expected to run without gaps from 1.
                        strMessage = strMessage & " WHERE pcode = '" & EscapeSqlText(temp_str) & "' " & " AND seq = " & i

                        otherMessage = SendDataToServer(strMessage)

                        If otherMessage.Substring(0, 1) <> "e" Then
                            otherMessage = otherMessage.Substring(1)
                            strArr = otherMessage.Split(vbTab)

                            spCode = strArr(0)
                            ResendSetQty = Val(strArr(1))
                        Else
                            MyMsgBox("통신 상태가 좋지 못합니다.", "")
                            ' A failed request stops the loop, but components saved in earlier
                            ' passes remain in the grid.
                            Exit For
                        End If

                        Dim tpnvcName As String
                        Dim tpSalesp As Double
                        Dim td As String

                        tpnvcName = g_Product.GetData(spCode, enmProductFields.PName)
                        tpSalesp = Val(g_Product.GetData(spCode, enmProductFields.SalePrice))

                        ' A component's price comes from the special price first, then the multi
                        ' price, and otherwise its product sale price.
                        If Load_SetSpecialPrice(defaultPrice, spCode, ovcCode, specialPrice) Then
                            tpSalesp = specialPrice
                        ElseIf Load_SetMultyPrice(spCode, ovcCode, specialPrice) Then
                            tpSalesp = specialPrice
                        End If

                        td = g_Product.GetData(spCode, enmProductFields.PNorm)
                        ' Piece quantity is multiplied by the component quantity while the box
                        ' count is passed unchanged: 3 pieces of a set holding 2 gives 6.
                        Resave(BoxQnt, Qty * ResendSetQty, spCode, tpnvcName, DCRate, tpSalesp, ovcCode, onvcName, td, True, 0)
                    Next
                End If
            Else
                ' A product that is not a set, or whose set has no components, is saved as one row
                ' with the entered price and name.
                Resave(BoxQnt, Qty, temp_str, temp_str1, DCRate, rSalesp, ovcCode, onvcName, Norm, False, 0)
            End If


            ' The inputs are cleared and totals recomputed only after every row has been added.
            cleartext(False, False)

            Call IntTotal(xDataTable.Rows.Count)

            'To Fix Invalidte selectedIndex Bug
            DGTrade.Tag = "SKIP"
            ' Tag is "SKIP" only while the row is reselected by code and is cleared straight
            ' after, so code that checks the tag can tell these changes from user selections.
            DGTrade.CurrentRowIndex = m_CurrentIndex
            DGTrade.Select(m_CurrentIndex)

            DGTrade.Tag = ""

            Cursor.Current = Cursors.Default


            ' MesaageSave runs last, after the grid and totals are updated.
            Call MesaageSave()


        Catch ex As Exception
            ' On any exception the cursor is reset and the message shown; rows already added by
            ' Resave stay in the table.
            Cursor.Current = Cursors.Default
            Call MyMsgBox(ex.Message, "")
        End Try


    End Sub

    ''' <summary>
    ''' Linear search returning the index of the first row whose product code column equals the
    ''' given value, or -1 when no row matches or the table is empty.
    ''' </summary>
    Public Function FindRow(ByVal dt As DataTable, ByVal chapterTitle As String) As Integer
        For Fi = 0 To dt.Rows.Count - 1
            If dt.Rows(Fi)(COL_E상품코드) = chapterTitle Then
                Return Fi
            End If
        Next
        Return -1
    End Function
End Class
