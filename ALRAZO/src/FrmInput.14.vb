' Builds and prints a trade slip for the customer in txtCcode on a Woosim serial printer, inside
' the FrmInput form. It runs three server queries in order: the issuing office, the customer and
' its balances, and today's payments or receipts. Any error reply shows a message and leaves
' before the printer is opened. It then opens the port chosen by the saved options and spools
' header blocks, a sales pass and a returns pass over the DGTrade rows, and totals and balance
' lines, each gated by an OPT_ flag. Finally it prints the spool and closes the port. The Finally
' block closes the port on any exit taken while bPrinterOpen is still set.
Option Explicit On

Imports ALRAZO.ModDBFuncSVR
Imports ALRAZO.ModMain
Imports ALRAZO.ModString
Imports ALRAZO.ModTransServer

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

#Region "Global module level Variables"

  ' If the Grid Control Col Width Type is Changed , You Must be Modify Following Col Width Size Constants

    Private Sub Prt_WooSim()

        ' Starts at 0 and is set only when the BaudRate option is "0" to "4"; any other value
        ' reaches InitPrinter as 0.
        Dim nBaudRate As Integer
        Dim bParity As Boolean
        Dim szDeviceName As String = ""
        Dim nByteWritten As Integer
        ' Holds one three-byte control sequence, sent once right after the port is opened.
        Dim bpCommandByte(2) As Byte
        Dim nSpoolDataSize As Integer
        Dim strTempPrtMsg As String = ""


        Dim nRepeat As Integer
        ' szPrt_DateView is reused below for each row's barcode text, not for a date.
        Dim szPrt_DateView As String, szPrt_Manager As String, szPrt_CustHP As String
        Dim szDataBuffer() As String
        ' nTotSaleSum holds the customer's current balance; nToIpSum holds today's payment amount
        ' plus discount; nToDaySum holds today's net trade from the grid. The balance lines at the
        ' end combine these three.
        Dim nTotSaleSum As Double, nToDaySum As Double, nToIpSum As Double, nToDaypoint As Double, nToDayDCSUM As Double
        Dim nToDaySale_Sum As Double, nToDayBan_Sum As Double
        Dim nSaleTotal As Double
        Dim nPrintRes As Integer
        Dim nPrintGoods As Integer
        Dim strCust_Curnbaln As String, strTempOffset_Save As String = ""

        Dim szPrt_GongGupBack_Name As String
        Dim szPrt_GongGupBack_Ceoname As String
        Dim szPrt_GongGupBack_Addr1 As String
        Dim szPrt_GongGupBack_Addr2 As String
        Dim szPrt_GongGupBack_Telno As String
        Dim szPrt_GongGupBack_SaUp_No As String

        Dim szPrt_GongGup_Name As String
        Dim szPrt_GongGup_Ceoname As String
        Dim szPrt_GongGup_Addr1 As String
        Dim szPrt_GongGup_Addr2 As String
        Dim szPrt_GongGup_Telno As String
        Dim szPrt_GongGup_SaUp_No As String

        Dim szCust_Part As Integer  '2004.10.13 월 추가  - 반대로 출력 되는거 체크

        Dim nGoodqty As Double
        Dim nGoodqtybox As Double
        Dim nGoodqtyea As Double
        ' szCust_Name and szCust_Ceoname are Doubles that hold a row's unit price and discount,
        ' which is why the loops below fill them with CDbl.
        Dim szCust_Name As Double
        Dim szCust_Ceoname As Double
        Dim szCust_Addr2 As String
        Dim szCust_Telno As String
        Dim m_CurnPoint As Double
        Dim szTempCust1_Data As String, strCustControlGbn As String
        Dim strTempPrtMsg1 As String = ""

        ' Receives InitPrinter's return value, which is not checked; bPrinterOpen is what controls
        ' closing.
        Dim nInitPrinter As Integer
        Dim bPrinterOpen As Boolean = False


        ' An Exit Sub or exception in any of the three queries happens before bPrinterOpen is set,
        ' so Finally then does nothing. An empty server reply makes Substring(0, 1) throw, which
        ' lands in the Catch below.
        Try
            '활동자 조회
            '************************************************************** 
            szTempCust1_Data = ""
            ' Every request is a tab-separated header line (login id, user code, "002" and a query
            ' digit) ended by vbCr, followed by the SQL text.
            szTempCust1_Data = szTempCust1_Data & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' With no fixed office code the issuer comes from the current user's office through
            ' local_user. Otherwise the office row is read directly, and the constant 1 fills
            ' column 0 so the office fields stay at indexes 1 to 6 either way.
            If SelectGongOfficeCode_Opt = 0 Then
                szTempCust1_Data = szTempCust1_Data & _
                                    " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                szTempCust1_Data = szTempCust1_Data & " FROM local_user AS u "
                szTempCust1_Data = szTempCust1_Data & " LEFT JOIN office AS o ON u.ocode = o.code "
                szTempCust1_Data = szTempCust1_Data & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                szTempCust1_Data = szTempCust1_Data & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                szTempCust1_Data = szTempCust1_Data & " FROM office"
                szTempCust1_Data = szTempCust1_Data & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If


            '데이타 조회
            strTempPrtMsg = SendDataToServer(szTempCust1_Data)
            ' A reply starting with "e" is an error. Otherwise its first character is dropped and
            ' the rest is split on tabs into fields read by index.
            If strTempPrtMsg.Substring(0, 1) <> "e" Then
                strTempPrtMsg = strTempPrtMsg.Substring(1)
                szDataBuffer = strTempPrtMsg.Split(vbTab)
                ' The manager name comes from the logged-in user, not from field 0 of the reply,
                ' which is left unused.
                szPrt_Manager = g_sUsername
                szPrt_GongGupBack_Name = szDataBuffer(1)
                szPrt_GongGupBack_Ceoname = szDataBuffer(2)
                szPrt_GongGupBack_Addr1 = szDataBuffer(3)
                szPrt_GongGupBack_Addr2 = szDataBuffer(4)
                szPrt_GongGupBack_Telno = szDataBuffer(5)
                szPrt_GongGupBack_SaUp_No = szDataBuffer(6)
            Else '에러
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '회사조회
            '************************************************************** 
            szTempCust1_Data = ""
            ' Customer query: fields 0 to 4 are the customer's name, CEO, addresses and phone, 5
            ' and 6 the buy and sale balances, and 7 the part code. Customers with part 9 are
            ' excluded, so such a code returns no usable row.
            szTempCust1_Data = szTempCust1_Data & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            szTempCust1_Data = szTempCust1_Data & _
                                " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            szTempCust1_Data = szTempCust1_Data & " , part "
            szTempCust1_Data = szTempCust1_Data & " FROM customer "
            szTempCust1_Data = szTempCust1_Data & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            '7월회의사항 변경
            szTempCust1_Data = szTempCust1_Data & " AND part <> 9 "

            '데이타 조회
            strTempPrtMsg = SendDataToServer(szTempCust1_Data)
            ' Unlike the issuer block, this one reads the customer fields from index 0, because
            ' the SELECT has no placeholder column.
            If strTempPrtMsg.Substring(0, 1) <> "e" Then
                strTempPrtMsg = strTempPrtMsg.Substring(1)
                szDataBuffer = strTempPrtMsg.Split(vbTab)
                szPrt_GongGup_Name = szDataBuffer(0)
                szPrt_GongGup_Ceoname = szDataBuffer(1)
                szPrt_GongGup_Addr1 = szDataBuffer(2)
                szPrt_GongGup_Addr2 = szDataBuffer(3)
                szPrt_GongGup_Telno = szDataBuffer(4)
                ' CInt throws on a non-numeric part value, which sends control to the Catch.
                szCust_Part = CInt(szDataBuffer(7))

                ' For a part-2 customer with offset display on, the balance is nets the sale
                ' balance against the buy balance. Example: sale 50,000 and buy 20,000 give
                ' 30,000. Otherwise i_cbWhere index 1 picks the buy balance and any other index
                ' the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" And szCust_Part = 2 Then
                    nTotSaleSum = Val(szDataBuffer(6)) - Val(szDataBuffer(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        nTotSaleSum = Val(szDataBuffer(5))
                    Else
                        nTotSaleSum = Val(szDataBuffer(6))
                    End If
                End If

            Else '에러
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            '금일요약
            '************************************************************** 
            szTempCust1_Data = ""
            ' Today's summary: sums amount and dc for this customer, office and today's date.
            ' IFNULL keeps both at 0 when there are no rows.
            szTempCust1_Data = szTempCust1_Data & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            ' i_cbWhere index 1 reads the payment table; every other index reads receive. The same
            ' index drives the paid-out or received-in labels further down.
            If i_cbWhere.SelectedIndex = 1 Then
                szTempCust1_Data = szTempCust1_Data & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                szTempCust1_Data = szTempCust1_Data & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If

            szTempCust1_Data = szTempCust1_Data & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            szTempCust1_Data = szTempCust1_Data & " AND ocode = " & g_nOcode
            szTempCust1_Data = szTempCust1_Data & " AND dealdate = '" & Format(Now(), "yyyy-MM-dd") & "' "

            '데이타 조회
            strTempPrtMsg = SendDataToServer(szTempCust1_Data)
            ' Example: amount 100,000 and dc 5,000 give nToIpSum 105,000 and nToDayDCSUM 5,000.
            ' The payment line later prints 100,000 and the discount line prints 5,000.
            If strTempPrtMsg.Substring(0, 1) <> "e" Then
                strTempPrtMsg = strTempPrtMsg.Substring(1)
                szDataBuffer = strTempPrtMsg.Split(vbTab)
                nToIpSum = Val(szDataBuffer(0)) + Val(szDataBuffer(1))
                nToDayDCSUM = Val(szDataBuffer(1))  '금일할인총계
            Else '에러
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If






            '***************************** 여기 까지 ***********************


            '선택프린터가 우심 이면
            Dim strPrintPort As String = GetOptionValue("SetPort", "1").ToString

            ' Option codes "0" to "9" map to COM1: to COM10: and "10" maps to BSP2:. Any other
            ' value leaves szDeviceName empty when it reaches InitPrinter.
            If strPrintPort = "0" Then
                szDeviceName = "COM1:"
            ElseIf strPrintPort = "1" Then
                szDeviceName = "COM2:"
            ElseIf strPrintPort = "2" Then
                szDeviceName = "COM3:"
            ElseIf strPrintPort = "3" Then
                szDeviceName = "COM4:"
            ElseIf strPrintPort = "4" Then
                szDeviceName = "COM5:"
            ElseIf strPrintPort = "5" Then
                szDeviceName = "COM6:"
            ElseIf strPrintPort = "6" Then
                szDeviceName = "COM7:"
            ElseIf strPrintPort = "7" Then
                szDeviceName = "COM8:"
            ElseIf strPrintPort = "8" Then
                szDeviceName = "COM9:"
            ElseIf strPrintPort = "9" Then
                szDeviceName = "COM10:"
            ElseIf strPrintPort = "10" Then
                szDeviceName = "BSP2:"
            End If

            Dim strPrintBaud_rate As String = GetOptionValue("BaudRate", "0").ToString
            ' Codes "0" to "4" choose 9600, 19200, 38400, 57600 or 115200 baud.
            If strPrintBaud_rate = "0" Then
                nBaudRate = 9600
            ElseIf strPrintBaud_rate = "1" Then
                nBaudRate = 19200
            ElseIf strPrintBaud_rate = "2" Then
                nBaudRate = 38400
            ElseIf strPrintBaud_rate = "3" Then
                nBaudRate = 57600
            ElseIf strPrintBaud_rate = "4" Then
                nBaudRate = 115200
            End If

            Dim strPrintProcol As String = GetOptionValue("SetProtcol", "0").ToString
            ' Protocol code "0" passes True as the parity flag and "1" passes False; any other
            ' code leaves it False.
            If strPrintProcol = "0" Then
                bParity = True
            ElseIf strPrintProcol = "1" Then
                bParity = False
            End If

            '  포트 초기화
            '  기본 통신속도는 부팅시 설정하며 BSP2: 로 사용시 이후 변경한 통신속도로 변경할 수 있습니다.
            '  z4M, RD3, RD5, m-Tablet의 경우 RS232 기본 보드레이트가 9600이며 BSP2:는 38400 입니다.
            nInitPrinter = ModWoosim.WoosimPrt.InitPrinter(szDeviceName, nBaudRate, bParity)
            ' Set without checking nInitPrinter, so Finally will try to close the port on any
            ' later failure.
            bPrinterOpen = True

            ' The three bytes ESC, 0x20 and 0 go out as a direct control command, before any text
            ' is spooled.
            bpCommandByte(0) = &H1B ' Escape
            bpCommandByte(1) = &H20
            bpCommandByte(2) = &H0
            ModWoosim.WoosimPrt.ControlCommand(bpCommandByte, 3)

            ' Order mode always uses the fixed order title. Otherwise list printing uses the list
            ' title and a normal slip uses the configured OPT_PrtTitle.
            If OPT_PrtTitleVeiw = "True" Then
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("주 문 서" & vbLf, 3, True)
                Else
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(CStr(IIf(g_bListPrinting = True, "내 역 서", OPT_PrtTitle) + ControlChars.Lf), 3, True)
                End If
            End If

            ' The warning line appears only outside order mode and only when m_bSendSuccess is
            ' False.
            If g_eBSG <> enmBuySellGubun.BSG_주문 Then
                If m_bSendSuccess = False Then
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("전송누락!!!" & vbLf, 0, False)
                End If
            End If

            ' Output is only gathered in the spool from here on; nothing is printed until
            ' PrintSpool at the end.
            nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(vbLf, 0, False)

            '**[ 발행일시 ] ****************************************
            If OPT_PrtDateVeiw = "True" Then
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("발행일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbLf, 0, False)
            End If

            '**[ 공급자 ] ****************************************
            If OPT_PrtGongVeiw = "True" Then


                ' The issuing office block. Its label follows i_cbWhere: with index 1 the office
                ' is labelled as the receiving party, otherwise as the supplier.
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)

                ' The customer block below uses the opposite label under the same test, so the two
                ' parties always carry different labels.
                If i_cbWhere.SelectedIndex = 1 Then
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("공급받는자: " & szPrt_GongGupBack_Name & vbLf, 0, False)
                Else
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("공  급  자: " & szPrt_GongGupBack_Name & vbLf, 0, False)
                End If


                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("사업자  NO: " & szPrt_GongGupBack_SaUp_No & vbLf, 0, False)

                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("대  표  자: " & szPrt_GongGupBack_Ceoname & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("담  당  자: " & szPrt_Manager & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("담당자  HP: " & g_sUserhp & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("주      소: " & szPrt_GongGupBack_Addr1 & szPrt_GongGupBack_Addr2 & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("전화  번호: " & szPrt_GongGupBack_Telno & vbLf, 0, False)

            End If

            '**[ 거래처 ] ****************************************
            If OPT_PrtBatVeiw = "True" Then

                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                ' Mirror of the issuer block: with index 1 the customer is labelled supplier,
                ' otherwise receiving party. It prints no business number, manager or manager
                ' phone.
                If i_cbWhere.SelectedIndex = 1 Then
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("공  급  자: " & szPrt_GongGup_Name & vbLf, 0, False)
                Else
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("공급받는자: " & szPrt_GongGup_Name & vbLf, 0, False)
                End If


                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("대  표  자: " & szPrt_GongGup_Ceoname & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("주      소: " & szPrt_GongGup_Addr1 & szPrt_GongGup_Addr2 & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("전화  번호: " & szPrt_GongGup_Telno & vbLf, 0, False)

            End If

            ' The three OPT_PrtSale flags pick which of the three column header rows print; each
            ' row pass below prints the matching lines.
            nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(vbLf, 0, False)
            nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("     판 매" & vbLf, 2, False)
            nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)

            If OPT_PrtSale1 = "True" Then
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("상품명            낱개      단가" & vbLf, 0, True)
            End If

            If OPT_PrtSale2 = "True" Then
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("규격              박스      할인" & vbLf, 0, True)
            End If

            If OPT_PrtSale3 = "True" Then
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("바코드          총수량    합계액" & vbLf, 0, True)
            End If

            nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)


            ' These totals are reset before the sales pass. nToDaypoint carries on through the
            ' returns pass, so returned quantities reduce it.
            nToDayBan_Sum = 0   '금일 반품총계
            nToDaySale_Sum = 0
            nSaleTotal = 0   '금일 판매총계
            nToDaySum = 0
            nToDaypoint = 0
            '------------------------------------------------------------------------
            nPrintGoods = 0
            ' Sales pass: only grid rows whose total quantity (column 6) is zero or more. The loop
            ' bound comes from xDataTable's row count, not from the grid.
            For nRepeat = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade(nRepeat, 6)) >= 0 Then

                    nGoodqty = Val(DGTrade(nRepeat, 6))   '총수량
                    nGoodqtyea = Val(DGTrade(nRepeat, 5))   '낱개수량
                    nGoodqtybox = Val(DGTrade(nRepeat, 4))   '박스수량
                    ' CDbl, unlike Val, throws on text that is blank or non-numeric. An empty
                    ' price or discount cell therefore ends the print through the Catch.
                    szCust_Name = CDbl(Trim(DGTrade(nRepeat, 7).ToString))  '낱개단가
                    ' The discount column index is stored in a constant that is turned into an
                    ' Integer through its string form before indexing the grid.
                    szCust_Ceoname = CDbl(Trim(CStr(DGTrade(nRepeat, CInt(COL_E할일액_수발주구분.ToString)))))
                    nToDaySale_Sum = Val(DGTrade(nRepeat, CInt(COL_E합계액.ToString)))
                    nSaleTotal = nSaleTotal + nToDaySale_Sum
                    ' Example: sale rows of 5 and 3 and one return of -2 leave nToDaypoint at 6
                    ' after both passes.
                    nToDaypoint = nToDaypoint + Val(nGoodqty)

                    ' Name, spec and barcode are each cut by HLeft to COL_E부가세. That constant and
                    ' COL_E거래처코드, COL_E합계액 and COL_E비고 serve here as character widths for the
                    ' slip's columns. When OPT_PrtNotNorm is set, the spec is replaced by a blank
                    ' of the same width.
                    szCust_Addr2 = HLeft(DGTrade(nRepeat, 2), COL_E부가세, False)
                    If OPT_PrtNotNorm = "True" Then
                        szCust_Telno = HLeft("", COL_E부가세, False)
                    Else
                        szCust_Telno = HLeft(DGTrade(nRepeat, 3), COL_E부가세, False)
                    End If
                    szPrt_DateView = HLeft(DGTrade(nRepeat, COL_E바코드), COL_E부가세, False)


                    If OPT_PrtSale1 = "True" Then
                        ' Each enabled line has a text column, a quantity right-padded to 3
                        ' characters and an amount padded to COL_E거래처코드, matching the header rows
                        ' above.
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(szCust_Addr2 & _
                                                                        Format(nGoodqtyea, "").PadLeft(3) & _
                                                                        Format(szCust_Name, "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 0, True)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(szCust_Telno & _
                                                                       Format(nGoodqtybox, "").PadLeft(3) & _
                                                                       Format(szCust_Ceoname, "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 0, True)
                    End If
                    If OPT_PrtSale3 = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(szPrt_DateView & _
                                                                       Format(nGoodqty, "").PadLeft(3) & _
                                                                       Format(nToDaySale_Sum, "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 0, True)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                    End If

                    nPrintGoods = nPrintGoods + 1
                End If

            Next

            ' The sales subtotal block prints only when at least one row passed the filter, so a
            ' slip with no sales shows no sales total.
            If nPrintGoods > 0 Then
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("판매합계" & "(" & nPrintGoods.ToString.PadLeft(2) & "건):" & CStr(Format(nSaleTotal, "#,##0.###").PadLeft(COL_E합계액)) & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If

            '--------------------------------------------------------------------------
            nPrintGoods = 0
            ' Returns pass: the same layout for rows whose total quantity is negative. nPrintGoods
            ' is reset first so the returns count stands on its own.
            For nRepeat = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade(nRepeat, 6)) < 0 Then

                    nGoodqty = Val(DGTrade(nRepeat, 6))   '총수량
                    nGoodqtyea = Val(DGTrade(nRepeat, 5))   '낱개수량
                    nGoodqtybox = Val(DGTrade(nRepeat, 4))   '박스수량
                    szCust_Name = CDbl(Trim(DGTrade(nRepeat, 7).ToString))  '낱개단가
                    szCust_Ceoname = CDbl(Trim(CStr(DGTrade(nRepeat, CInt(COL_E할일액_수발주구분.ToString)))))
                    nToDaySale_Sum = Val(DGTrade(nRepeat, CInt(COL_E합계액.ToString)))
                    ' Return amounts are summed as stored. The totals below rely on their sign:
                    ' nToDaySum adds them, while the printed total subtracts their absolute value.
                    nToDayBan_Sum = nToDayBan_Sum + nToDaySale_Sum
                    nToDaypoint = nToDaypoint + Val(nGoodqty)

                    szCust_Addr2 = HLeft(DGTrade(nRepeat, 2), COL_E부가세, False)
                    If OPT_PrtNotNorm = "True" Then
                        szCust_Telno = HLeft("", COL_E부가세, False)
                    Else
                        szCust_Telno = HLeft(DGTrade(nRepeat, 3), COL_E부가세, False)
                    End If
                    szPrt_DateView = HLeft(DGTrade(nRepeat, COL_E바코드), COL_E부가세, False)


                    If OPT_PrtSale1 = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(szCust_Addr2 & _
                                                                        Format(nGoodqtyea, "").PadLeft(3) & _
                                                                        Format(szCust_Name, "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 0, True)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(szCust_Telno & _
                                                                       Format(nGoodqtybox, "").PadLeft(3) & _
                                                                       Format(szCust_Ceoname, "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 0, True)
                    End If
                    If OPT_PrtSale3 = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(szPrt_DateView & _
                                                                       Format(nGoodqty, "").PadLeft(3) & _
                                                                       Format(nToDaySale_Sum, "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 0, True)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                    End If

                    nPrintGoods = nPrintGoods + 1
                End If

            Next


            ' Example: sales 30,000 and returns summed as -5,000 give nToDaySum 25,000. The
            ' printed total, 30,000 - Abs(-5,000), is also 25,000.
            nToDaySum = nSaleTotal + nToDayBan_Sum
            If nPrintGoods > 0 Then

                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("반품합계" & "(" & nPrintGoods.ToString.PadLeft(2) & "건):" & CStr(Format(nToDayBan_Sum, "#,##0.###").PadLeft(COL_E합계액)) & vbLf, 0, False)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If

            If OPT_PrtTotalCnt = "True" Then
                ' Net quantity across both passes, returns included.
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("총수량합계: " & CStr(Format(nToDaypoint, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
            End If

            If OPT_PrtTotalVeiw = "True" Then
                ' Math.Abs makes the return sum reduce the total whether the grid stores return
                ' amounts as positive or negative.
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("합계: " & Format(nSaleTotal - Math.Abs(nToDayBan_Sum), "#,##0.###").PadLeft(COL_E거래처코드) & vbLf, 2, True)
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
            End If

            ' A normal slip adds points, today's payment and balance lines, the bottom memo and a
            ' signature area. List printing adds only an optional memo.
            If g_bListPrinting = False Then

                If OPT_PrtPointVeiw = "True" Then
                    ' Current points come from a separate scalar query on the customer row, run
                    ' only when this line is enabled.
                    m_CurnPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("누적포인트: " & CStr(Format(m_CurnPoint, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                End If

                If OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' Prints nToIpSum minus the discount, which is the plain amount sum from
                        ' the summary query. The label depends only on i_cbWhere.
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("당일출금액: " & CStr(Format(nToIpSum - nToDayDCSUM, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                    Else
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("당일입금액: " & CStr(Format(nToIpSum - nToDayDCSUM, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                    End If

                    ' The discount line is left out when today's discount sum is exactly 0.
                    If nToDayDCSUM <> 0 Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("당일할인액: " & CStr(Format(nToDayDCSUM, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                    End If
                End If

                ' The previous balance is skipped when i_cbWhere index is 0. Index 1 gets the
                ' unpaid label and any other nonzero index the receivable label.
                If OPT_PrtOldMisuVeiw = "True" And Not i_cbWhere.SelectedIndex = 0 Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' Previous balance = current balance - today's net trade + today's
                        ' payments with discount. Example: 80,000 - 25,000 + 105,000 = 160,000.
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("전  미불액: " & CStr(Format(nTotSaleSum - nToDaySum + nToIpSum, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                    Else
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("전  미수액: " & CStr(Format(nTotSaleSum - nToDaySum + nToIpSum, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)

                    End If
                End If


                ' The current balance is nTotSaleSum as chosen after the customer query, including
                ' the part-2 netting case.
                If OPT_PrtNowMisuVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("현  미불액: " & CStr(Format(nTotSaleSum, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                    Else
                        nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("현  미수액: " & CStr(Format(nTotSaleSum, "#,##0.###").PadLeft(COL_E비고)) & vbLf, 0, False)
                    End If
                End If

                ''********************************** 여기 아래 쪽이 아래쪽 메모내용입니다. ********************************************
                If OPT_PrtBottMemo <> "" Then
                    ' Printed whenever the memo text is not empty, with no flag needed.
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(OPT_PrtBottMemo & vbLf, 0, True)
                End If

                ' Blank lines around the signature label leave room to sign, and the closing rule
                ' line ends with two extra line feeds.
                If OPT_PrtSainVeiw = "True" Then
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("서명:" & vbLf, 0, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf & vbLf & vbLf, 0, True)
                End If
            Else
                ' In list printing this flag, not the memo's content, decides whether
                ' OPT_PrtBottMemo prints between two rule lines.
                If OPT_PrintMemo = "True" Then
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(OPT_PrtBottMemo & vbLf, 0, True)
                    nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
                End If
            End If

            ' nPrintGoods is reused here as a plain counter. OPT_PrtBlank gives the number of
            ' trailing line feeds, and zero, negative or non-numeric text adds none.
            For nPrintGoods = 1 To CInt(Val(OPT_PrtBlank))
                nSpoolDataSize = ModWoosim.WoosimPrt.SaveSpool(vbLf, 0, False)
            Next

            ' The success message shows the value returned by the last SaveSpool call. On failure
            ' Return skips the explicit close, but bPrinterOpen is still True, so Finally closes
            ' the port.
            If ModWoosim.WoosimPrt.PrintSpool(True) > 0 Then
                MessageBox.Show("출력 데이터 전송" + nSpoolDataSize.ToString + "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                Return
            End If

            ' Holds the close result, which nothing in this routine displays.
            Dim strCloseResult As String = ""
            ' Cleared before the explicit close so Finally does not close the port a second time.
            bPrinterOpen = False
            If ModWoosim.WoosimPrt.ClosePrinter() Then
                strCloseResult = "Close success"

            Else
                strCloseResult = "Close failure"
            End If

        Catch ex As Exception
            ' Every exception in the queries, parsing, CDbl or CInt conversions or printer calls
            ' ends here as a message box, with nothing rethrown.
            MsgBox((ex.Message))
        Finally
            ' Runs on every exit, including Exit Sub and Return, and closes the port only if it
            ' was opened and not yet closed above.
            If bPrinterOpen Then
                ModWoosim.WoosimPrt.ClosePrinter()
            End If
        End Try

    End Sub 'Prt_WooSim//우심 바로출력 루틴

#End Region

End Class
