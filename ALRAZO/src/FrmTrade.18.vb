' Prints a trade slip for the selected customer on a Bluebird mobile printer, and handles customer
' lookup and single-row deletion for the trade grid on FrmTrade. Printing first sends three
' tab-separated requests through SendDataToServer: our company details, the customer's details and
' balances, and today's payment or receipt sum. Only after all three succeed does it open the
' printer and write the slip line by line. The checked rows of DGTradeSearch ("√" in column 0)
' drive all three features, and CmbGubun index 0 versus 1 switches the buy or sell wording, tables
' and balances throughout.
Imports Bluebird.BIP
Imports Bluebird.BIP.Printer

Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Field separator for requests sent through SendDataToServer and for splitting their replies.
    ''' </summary>
    Private Const TAB As String = vbTab
    ''' <summary>
    ''' Ends the request header line; Shadows is needed because VB names are case-insensitive and
    ''' the inherited Control.Enter event would otherwise clash with this name.
    ''' </summary>
    Private Shadows Const ENTER As String = vbCr

    ''' <summary>
    ''' Builds and prints the whole slip in one pass; every early Exit Sub inside the Try still runs
    ''' the Finally block, so WaitUntilPrintEnd and Close are called on every exit path.
    ''' </summary>
    Private Sub Blue_Print1300_Big()

        Dim asprice As Double

        Dim ndcPrice As Double
        Dim nItemDcPrice As Double
        Dim nDanPrice As Double
        Dim nSaleTot As Double
        Dim nBanTot As Double
        Dim ncnt As Integer
        Dim i As Integer
        Dim byt(2 - 0) As Byte

        ' 프린터 객체를 선언
        Dim myPrinter As New Bluebird.BIP.Printer.Printer

        ' Despite its name, this holds the outgoing request text: a header line of login, user
        ' code and two fixed fields, then the SQL.
        Dim nFontType As String = ""
        Dim FontType As Long

        Dim aData() As String
        Dim Dan As Double
        Dim strCName As String
        Dim strCeoName As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strPhone As String
        Dim nOldSiuPrice As Double
        Dim norderPrice As Double
        Dim sFromName As String
        Dim sFromCname As String
        Dim strJumju As String
        Dim sFromAddr1 As String
        Dim sFromAddr2 As String
        Dim strTel As String
        Dim sCompsn As String

        Dim norder As Double
        Dim nqty As Double
        Dim sDescValue As String
        Dim sGoodCode As String
        Dim sGoodName As String
        Dim str As String
        Dim MisuStr As String = ""
        Dim bDesc As Boolean = False

        Try
            nFontType = ""
            nFontType += g_sLogginID & TAB & g_sUsercode & TAB & "002" & TAB & "7" & ENTER
            ' When SelectGongOfficeCode_Opt is 0 the office is reached through the logged-in user;
            ' otherwise that office code is queried directly. The literal 1 keeps the columns in
            ' the same positions, so aData(1) to aData(6) line up in both branches.
            If SelectGongOfficeCode_Opt = 0 Then
                nFontType += " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                nFontType += " FROM local_user AS u "
                nFontType += " LEFT JOIN office AS o ON u.ocode = o.code "
                nFontType += " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                nFontType += " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                nFontType += " FROM office"
                nFontType += " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            str = SendDataToServer(nFontType)
            ' A reply starting with "e" means failure, and the first character is a status mark
            ' that is stripped before splitting on TAB. An empty reply makes Substring throw,
            ' which ends in the Catch.
            If str.Substring(0, 1) <> "e" Then
                str = str.Substring(1)
                aData = str.Split(TAB)
                ' The contact name comes from g_sUsername, not from the reply, so aData(0) is
                ' never read.
                sFromName = g_sUsername
                sFromCname = aData(1)
                strJumju = aData(2)
                sFromAddr1 = aData(3)
                sFromAddr2 = aData(4)
                strTel = aData(5)
                sCompsn = aData(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '여기서 부터 미수/ 미불 금액
            nFontType = ""
            nFontType += g_sLogginID & TAB & g_sUsercode & TAB & "002" & TAB & "7" & ENTER
            nFontType += " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            nFontType += " FROM customer "
            ' Quotes in the customer code are doubled so the code stays inside the SQL string
            ' literal; rows with part 9 are excluded.
            nFontType += " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            nFontType += " AND part <> 9 "
            str = SendDataToServer(nFontType)

            If str.Substring(0, 1) <> "e" Then
                str = str.Substring(1)
                aData = str.Split(TAB)
                strCName = aData(0)
                strCeoName = aData(1)
                strAddr1 = aData(2)
                strAddr2 = aData(3)
                strPhone = aData(4)
                ' In offset mode the balance is sale minus buy, e.g. curn_baln_sale 50000 and
                ' curn_baln_buy 20000 give 30000; otherwise index 0 takes the buy balance and any
                ' other index takes the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" Then

                    nOldSiuPrice = Val(aData(6)) - Val(aData(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        nOldSiuPrice = Val(aData(5))
                    Else
                        nOldSiuPrice = Val(aData(6))
                    End If

                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '에기가 결제한 부분 합치기     
            nFontType = ""
            nFontType += g_sLogginID & TAB & g_sUsercode & TAB & "002" & TAB & "2" & ENTER
            ' Index 0 sums the payment table and other indices sum the receive table, limited to
            ' this customer, office g_nOcode and today's date.
            If CmbGubun.SelectedIndex = 0 Then
                nFontType += " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                nFontType += " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            nFontType += " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            nFontType += " AND ocode = " & g_nOcode
            nFontType += " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            str = SendDataToServer(nFontType)
            If str.Substring(0, 1) <> "e" Then
                str = str.Substring(1)
                aData = str.Split(TAB)
                ' asprice includes the discount, e.g. amount 10000 and dc 500 give asprice 10500
                ' and ndcPrice 500; the slip later subtracts ndcPrice again to show 10000.
                asprice = Val(aData(0)) + Val(aData(1)) '금액 + dc금액
                ndcPrice = Val(aData(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '판매목록 보는부분 여기서 부터 판매 목록 출력
            If OPT_PrtBold = "True" Then
                ' Base print type for ordinary lines; section headings add 8 to it.
                FontType = 1
            Else
                FontType = 0
            End If

            ' The printer is opened only after all three server replies have been parsed, so a
            ' communication failure never starts a partial slip.
            If myPrinter.Open(0) = False Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If
            myPrinter.SetDensity(4)
            myPrinter.SetLineSpacing(24)
            myPrinter.RegisterFontType(2)

            If OPT_PrtTitleVeiw = "True" Then
                myPrinter.PrintText(OPT_PrtTitle & ChrW(13) & ChrW(10), &H3A)
            End If
            myPrinter.PrintText(" " & ChrW(13) & ChrW(10), FontType)

            If OPT_PrtDateVeiw = "True" Then
                myPrinter.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & ChrW(13) & ChrW(10), FontType)
            End If

            ' The trade date is printed only when every checked row has the same date part (the
            ' text before the first space of column 1). One differing row clears dBool and
            ' suppresses the line.
            Dim tempDate As String = ""
            Dim dBool As Boolean = True

            ' Like every grid scan here, this stops at m_RowCount - 2, so the last grid row is
            ' never read.
            For ncnt = 0 To m_RowCount - 2
                If DGTradeSearch(ncnt, 0) = "√" Then
                    If tempDate <> "" And Split(tempDate, " ")(0) <> Split(DGTradeSearch(ncnt, 1), " ")(0) Then
                        dBool = False
                        Exit For
                    Else
                        If tempDate = "" Then
                            tempDate = DGTradeSearch(ncnt, 1)
                        End If

                    End If
                End If
            Next ncnt
            ' If no row is checked, tempDate stays blank but dBool stays True, so the label still
            ' prints, with nothing after it.
            If dBool = True And g_sLogginID <> "demo_login01" Then
                myPrinter.PrintText("거래  일자: " & tempDate & ChrW(13) & ChrW(10), FontType)
            End If


            ' Our company is printed as the receiving party for index 0 and as the supplier
            ' otherwise; the customer block below uses the opposite labels.
            If OPT_PrtGongVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then

                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("   공급받는자   " & ChrW(13) & ChrW(10), FontType + 8)
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)

                    myPrinter.PrintText("공급받는자: " & sFromCname & ChrW(13) & ChrW(10), FontType)

                Else
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("   공  급  자   " & ChrW(13) & ChrW(10), FontType + 8)
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("공  급  자: " & sFromCname & ChrW(13) & ChrW(10), FontType)
                End If
                myPrinter.PrintText("사업자  NO: " & sCompsn & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("대  표  자: " & strJumju & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("담  당  자: " & sFromName & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("담당자  HP: " & g_sUserhp & ChrW(13) & ChrW(10), FontType)

                myPrinter.PrintText("주      소: " & sFromAddr1 & sFromAddr2 & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("전화  번호: " & strTel & ChrW(13) & ChrW(10), FontType)
            End If


            If OPT_PrtBatVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("   공  급  자   " & ChrW(13) & ChrW(10), FontType + 8)
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("공  급  자: " & strCName & ChrW(13) & ChrW(10), FontType)
                Else
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("   공급받는자   " & ChrW(13) & ChrW(10), FontType + 8)
                    myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                    myPrinter.PrintText("공급받는자: " & strCName & ChrW(13) & ChrW(10), FontType)
                End If
                myPrinter.PrintText("대  표  자: " & strCeoName & ChrW(13) & ChrW(10), FontType)

                myPrinter.PrintText("주      소: " & strAddr1 & strAddr2 & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("전화  번호: " & strPhone & ChrW(13) & ChrW(10), FontType)
            End If

            myPrinter.PrintText(" " & ChrW(13) & ChrW(10), FontType)

            myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
            myPrinter.PrintText("    판    매    " & ChrW(13) & ChrW(10), FontType + 8)
            myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)

            If OPT_PrtSale1 = "True" Then
                myPrinter.PrintText(" 상품명            수량    단가 " & ChrW(13) & ChrW(10), FontType)
            End If

            If OPT_PrtSale2 = "True" Then
                myPrinter.PrintText(" 바코드                    할인 " & ChrW(13) & ChrW(10), FontType)
            End If

            If OPT_PrtSale3 = "True" Then
                myPrinter.PrintText(" 규격                      금액 " & ChrW(13) & ChrW(10), FontType)
            End If

            myPrinter.PrintText("--------------------------------" & ChrW(13) & ChrW(10), FontType)

            nSaleTot = 0       '건별 합계금액 기억 변수
            nDanPrice = 0    '단가 기억 변수
            norderPrice = 0  '판매 총액 기억변수
            nBanTot = 0      '반품 총액 기억 변수
            ncnt = 0        '건수 카운트 변수
            norder = 0      '수량 기억 변수

            Dim iStart As Integer
            Dim iEnd As Integer
            Dim iTo As Integer
            Dim iStep As Integer
            ' With OPT_PrtDesc set, both item loops walk the grid from the last scanned row back
            ' to row 0; otherwise they go forward.
            If OPT_PrtDesc = "True" Then
                bDesc = True
            End If

            iStart = If(bDesc, COL_부가세, COL_거래시간)
            ' iEnd is the loop start and iTo the loop end, so for 10 grid rows the descending
            ' order runs i = 8 down to 0 and the ascending order runs 0 up to 8.
            iEnd = If(bDesc, m_RowCount - 2, 0)
            iTo = If(bDesc, 0, m_RowCount - 2)
            iStep = If(bDesc, -1, 1)

            '판매
            For i = iEnd To iTo Step iStep
                ' Sale rows are checked rows whose quantity in column 7 is zero or positive;
                ' negative quantities are left for the return loop.
                If DGTradeSearch(i, 0) = "√" AndAlso Val(DGTradeSearch(i, 7)) >= 0 Then
                    nqty = DGTradeSearch(i, 7).ToString()
                    Dan = Trim(DGTradeSearch(i, 8).ToString())
                    nItemDcPrice = Trim(DGTradeSearch(i, CInt(COL_할인.ToString)))
                    ' The line amount is read from the COL_합계 column rather than computed, and it
                    ' feeds the sales total while the quantity feeds the overall quantity total.
                    nDanPrice = Val(DGTradeSearch(i, COL_합계))
                    norderPrice = norderPrice + nDanPrice
                    norder += Val(nqty)

                    ' HLeft cuts each text to the width given by COL_적재위치; in these print lines
                    ' the COL_ constants also serve as pad widths, so changing a column index also
                    ' changes the slip layout.
                    sGoodName = ModString.HLeft(DGTradeSearch(i, 3), COL_적재위치, False)
                    If OPT_PrtNotNorm = "True" Then
                        sDescValue = ModString.HLeft("", COL_적재위치, False)
                    Else
                        sDescValue = ModString.HLeft(DGTradeSearch(i, 4), COL_적재위치, False)
                    End If
                    sGoodCode = ModString.HLeft(DGTradeSearch(i, COL_바코드), COL_적재위치, False)

                    ' Each item prints up to three lines, matching the three optional header rows:
                    ' name, quantity and unit price; barcode and discount; spec and amount.
                    If OPT_PrtSale1 = "True" Then
                        myPrinter.PrintText(sGoodName & Format(nqty, "").PadLeft(3) & Format(Dan, "#,##0.###").PadLeft(COL_부가세) & ChrW(13) & ChrW(10), FontType)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        myPrinter.PrintText(sGoodCode & Format(nItemDcPrice, "#,##0.###").PadLeft(COL_바코드) & ChrW(13) & ChrW(10), FontType)
                    End If
                    If OPT_PrtSale3 = "True" Then
                        myPrinter.PrintText(sDescValue & Format(nDanPrice, "#,##0.###").PadLeft(COL_바코드) & ChrW(13) & ChrW(10), FontType)
                    End If
                    If PrintDivLine_Opt = "True" Then
                        myPrinter.PrintText("--------------------------------" & ChrW(13) & ChrW(10), FontType)
                    End If
                    ncnt += 1
                End If
            Next i

            If ncnt > 0 Then
                myPrinter.PrintText("--------------------------------" & ChrW(13) & ChrW(10), FontType)

                ' The section total is always printed with type 1, whatever the bold option says.
                myPrinter.PrintText("판매합계(" & ncnt.ToString.PadLeft(2) & "건):" & Format(norderPrice, "#,##0.###").PadLeft(COL_거래번호) & ChrW(13) & ChrW(10), 1)
                myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
            End If
            ' The counter is reset so the return section counts its own rows.
            ncnt = 0

            '반품
            For i = iEnd To iTo Step iStep
                ' Return rows are checked rows with a negative quantity and are walked in the same
                ' order as the sales.
                If DGTradeSearch(i, 0) = "√" AndAlso Val(DGTradeSearch(i, 7)) < 0 Then
                    nqty = IIf(Trim(DGTradeSearch(i, 7).ToString) = "0", "1", DGTradeSearch(i, 7).ToString)
                    Dan = Trim(DGTradeSearch(i, 8).ToString())
                    nItemDcPrice = Trim(DGTradeSearch(i, CInt(COL_할인.ToString)))
                    ' Unlike sales, the return amount is computed as quantity times unit price
                    ' minus discount, e.g. -2 × 1500 − 0 = -3000, so nBanTot builds up as a
                    ' negative sum.
                    nDanPrice = Format((nqty * Dan - nItemDcPrice), "#,##0.###")
                    nBanTot = nBanTot + nDanPrice
                    ' Negative return quantities are added into the same counter, so the printed
                    ' total quantity is net, e.g. 5 sold and -2 returned print 3.
                    norder += Val(nqty)

                    sGoodName = ModString.HLeft(DGTradeSearch(i, 3), COL_적재위치, False)
                    If OPT_PrtNotNorm = "True" Then
                        sDescValue = ModString.HLeft("", COL_적재위치, False)
                    Else
                        sDescValue = ModString.HLeft(DGTradeSearch(i, 4), COL_적재위치, False)
                    End If

                    sGoodCode = ModString.HLeft(DGTradeSearch(i, COL_바코드), COL_적재위치, False)

                    If OPT_PrtSale1 = "True" Then
                        myPrinter.PrintText(sGoodName & Format(nqty, "").PadLeft(3) & Format(Dan, "#,##0.###").PadLeft(COL_부가세) & ChrW(13) & ChrW(10), FontType)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        myPrinter.PrintText(sGoodCode & Format(nItemDcPrice, "#,##0.###").PadLeft(COL_바코드) & ChrW(13) & ChrW(10), FontType)
                    End If
                    If OPT_PrtSale3 = "True" Then
                        myPrinter.PrintText(sDescValue & Format(nDanPrice, "#,##0.###").PadLeft(COL_바코드) & ChrW(13) & ChrW(10), FontType)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        myPrinter.PrintText("--------------------------------" & ChrW(13) & ChrW(10), FontType)
                    End If
                    ncnt += 1
                End If
            Next i
            If ncnt > 0 Then
                myPrinter.PrintText("--------------------------------" & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("반품합계(" & ncnt.ToString.PadLeft(2) & "건):" & Format(nBanTot, "#,##0.###").PadLeft(COL_거래번호) & ChrW(13) & ChrW(10), 1)
                myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
            End If

            If OPT_PrtTotalCnt = "True" Then
                myPrinter.PrintText("총수량합계: " & Format(norder, "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
            End If
            If OPT_PrtTotalVeiw = "True" Then
                ' Abs keeps the result right whatever the sign of the return total, e.g. 20000
                ' sales and -3000 returns print 17000.
                myPrinter.PrintText("합계: " & Format(norderPrice - Math.Abs(nBanTot), "#,##0.###").PadLeft(COL_부가세) & ChrW(13) & ChrW(10), 8)
                myPrinter.PrintText("--------------------------------" & ChrW(13) & ChrW(10), FontType)
            End If

            If OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' asprice minus ndcPrice is the plain amount paid or received today, without
                    ' the discount.
                    myPrinter.PrintText("당일출금액: " & Format((asprice - ndcPrice), "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                Else
                    myPrinter.PrintText("당일입금액: " & Format((asprice - ndcPrice), "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                End If
                If ndcPrice <> 0 Then
                    myPrinter.PrintText("당일할인액: " & Format(ndcPrice, "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                End If
            End If

            If OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance is worked back from the current one, e.g. 50000 − 20000
                    ' sales − (−3000) returns + 10500 paid gives 43500.
                    myPrinter.PrintText("전  미불액: " & Format((nOldSiuPrice - norderPrice - nBanTot + asprice), "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                Else
                    myPrinter.PrintText("전  미수액: " & Format((nOldSiuPrice - norderPrice - nBanTot + asprice), "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                End If


            End If
            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is the server value as it stands, with nothing from this
                    ' slip added.
                    myPrinter.PrintText("현  미불액: " & Format(nOldSiuPrice, "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                Else
                    myPrinter.PrintText("현  미수액: " & Format(nOldSiuPrice, "#,##0.###").PadLeft(COL_거래시간) & ChrW(13) & ChrW(10), FontType)
                End If


            End If
            If OPT_PrtBottMemo <> "" Then
                myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText(OPT_PrtBottMemo & ChrW(13) & ChrW(10), FontType)
            End If

            If OPT_PrtSainVeiw = "True" Then
                myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("" & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("서명 : " & ChrW(13) & ChrW(10), 8)
                myPrinter.PrintText("" & ChrW(13) & ChrW(10), FontType)
                myPrinter.PrintText("================================" & ChrW(13) & ChrW(10), FontType)
            End If

            ' The loop includes both ends, so it feeds one more blank line than the option value,
            ' e.g. "3" gives four feeds.
            For i = 0 To Val(OPT_PrtBlank)
                myPrinter.PrintText(ChrW(13) & ChrW(10), 0)
            Next i
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' Waiting before Close lets buffered text finish printing, and this also runs after a
            ' caught exception.
            myPrinter.WaitUntilPrintEnd()
            myPrinter.Close()
        End Try
    End Sub

    '== 거래처 찾기 공통 모듈 ==================================================
    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)
        Dim dlg As New FrmCustFind
        Dim buysellgubun As modMain.enmBuySellGubun2

        ' Only indices 0 and 1 set a mode; any other index leaves the enum at its default value.
        If CmbGubun.SelectedIndex = 0 Then
            buysellgubun = modMain.enmBuySellGubun2.BSG2_매입
        ElseIf CmbGubun.SelectedIndex = 1 Then
            buysellgubun = modMain.enmBuySellGubun2.BSG2_매출

        End If

        ' The dialog is shown only when FindData returns more than 1; in every case the form's
        ' DialogResult then decides whether the fields are filled or cleared.
        If dlg.FindData(sFindText, buysellgubun, sChoSung) > 1 Then dlg.ShowDialog()

        ' Any result other than OK clears both fields and returns focus to the name box so a new
        ' search can be typed.
        If dlg.DialogResult <> Windows.Forms.DialogResult.OK Then
            txtCCode.Text = ""
            txtCName.Text = ""
            txtCName.Focus()
        Else
            txtCCode.Text = dlg.SelData.CustCode
            txtCName.Text = dlg.SelData.CustName
        End If
        ' The dialog is disposed here because it is created new on every search.
        dlg.Dispose()
    End Sub

    Private Sub btnCSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSearch.Click
        ' Searches with whatever text is currently in the name box.
        FindCustomer(txtCName.Text, "")
    End Sub

    ''' <summary>
    ''' Deletes a single trade row after checking permission, the selection and the user's
    ''' confirmation, then refreshes the grid.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click

        Dim j As Integer = 0
        Dim nCount As Integer = 0
        Dim nPos As Integer = 0
        Dim Ds As New DataSet
        Try
            If OPT_TRADEDEL = False Then
                MyMsgBox("매입/매출 삭제 권한이 없습니다.", "")
                Exit Sub
            End If
            For j = 0 To m_RowCount - 2
                If DGTradeSearch(j, 0) = "√" Then
                    nCount += 1
                End If
            Next
            If nCount = 0 Then
                MyMsgBox("삭제 할 내역을 선택 하세요.", "")
                Exit Sub
            End If

            ' Selecting more than one row only shows a notice and does not stop; the loop below
            ' deletes just the first checked row.
            If nCount > 1 Then
                MyMsgBox("최대 하나의 자료씩 삭제 가능합니다.", "")
            End If

            For j = 0 To m_RowCount - 2
                If DGTradeSearch(j, 0) = "√" Then
                    nPos = j
                    Exit For
                End If
            Next
            ' A checked row with an empty COL_거래번호 is treated as having nothing selected.
            If DGTradeSearch(nPos, COL_거래번호) = "" Then
                MyMsgBox("삭제 할 내역을 선택 하세요.", "")
                Exit Sub
            End If

            If MyYesNoMsgBox("[" & DGTradeSearch(nPos, 3) & "] 을 삭제 하시겠습니까?", "내역삭제") = True Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' On success the search handler runs again so the grid and m_RowCount reflect the
                ' deletion.
                If DeleteList(nPos) Then
                    MyMsgBox("정상적으로 삭제 완료 되었습니다.", "")
                    btnSearch_Click(sender, e)
                Else
                    MyMsgBox("삭제도중 문제가 발생하였습니다.!!!", "")
                End If
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
            Exit Sub
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
            ' The wait cursor is reset here too, so an exception from DeleteList or the refresh
            ' does not leave it showing.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

End Class
