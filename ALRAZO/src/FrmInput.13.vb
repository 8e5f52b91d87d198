' Builds and prints a trade slip on a serial receipt printer through WoosimPrt, using data fetched
' from the server and the rows of the trade grid. Prt_WooSim_Out first asks the server for the
' issuing office and for the customer, and only then opens the printer. With the port open it asks
' for today's payment totals and spools the title, the two parties, one block per grid row, the
' totals and the balances. It then prints the spool and closes the port. bPortOpen lets the
' Finally block close a port left open by an early exit or an exception.
Imports System.Data.SqlServerCe


Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Form1_Unit 프린터 데이터 파일 세이브"


    ''' <summary>
    ''' Builds and prints one slip. It fetches the supplier, the customer and today's payments from
    ''' the server, spools every line, then prints. A failed server reply shows a message and
    ''' returns; any exception shows a failure message through the Catch below.
    ''' </summary>
    Private Sub Prt_WooSim_Out()
        Dim BaudRate As Integer
        Dim nOldmisu, intState, Total As Double
        Dim PrinterData(2) As Byte
        Dim p_pDataSpool As Integer
        Dim sDataSpool As String = ""
        Dim nCNT As Integer
        Dim nLine As Integer
        Dim sAddress2 As String
        Dim sAddress1 As String
        Dim sComName, sCeo, sTel As String
        Dim sBarCode As String
        Dim arrData() As String
        Dim nIpgum, nSurip, Suryang, nBoxCnt, nPrice, nSprice As Double
        Dim dDcAmount, dUnitPrice As Double
        Dim strPort As String = ""
        Dim bProtocol As Boolean
        Dim dTot_nSprice As Double
        Dim sSQL As String
        Dim Com_Name, Ceo_Name, t_Addr1, t_Addr2, t_Tel, t_Compsn As String
        Dim sResult As String
        Dim strVat As String, strSTDNorm As String, g_OutAmount As Double
        Dim sTimeStr As String = ""
        Dim strPersonInCharge As String
        ' Set True only after InitPrinter has been called, and back to False just before the
        ' normal ClosePrinter, so the Finally block closes the port at most once.
        Dim bPortOpen As Boolean = False

        Try
            Dim pAck As Integer
            Dim pMsg As String
            Dim pValue As Integer
            Dim p_lResult As Double


            ' Each request is the login ID, user code, "002" and a one-character code joined by
            ' tabs, then a carriage return, then the SQL text. This office query uses code 7; the
            ' customer and payment queries below use 8 and 2.
            sSQL = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' When SelectGongOfficeCode_Opt is 0, the office is found through the logged-in user's
            ' ocode. Otherwise that option value is used directly as the office code. Both selects
            ' return seven columns so that indexes 1 to 6 line up, and column 0 is not read.
            If SelectGongOfficeCode_Opt = 0 Then
                sSQL = sSQL & " SELECT u.name, o.compname, " _
                        & " o.ceoname,  o.addr1, " _
                        & " o.addr2,  o.telno1, o.compsn " _
                        & " FROM local_user AS u " _
                        & " LEFT JOIN office AS o ON u.ocode = o.code " _
                        & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                sSQL = sSQL & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn " _
                        & " FROM office" _
                        & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            sResult = SendDataToServer(sSQL)
            ' A reply starting with "e" is a failure. Otherwise its first character is a prefix
            ' and is stripped before splitting. An empty reply throws here and ends in the
            ' Catch.
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)

                arrData = sResult.Split(ControlChars.Tab)
                strPersonInCharge = g_sUsername
                Com_Name = arrData(1)
                Ceo_Name = arrData(2)
                t_Addr1 = arrData(3)
                t_Addr2 = arrData(4)
                t_Tel = arrData(5)
                t_Compsn = arrData(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            ' Customer rows whose part is 9 are excluded, so such a customer gets no matching row.
            sSQL = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "8" & vbCr
            sSQL = sSQL & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale " _
                    & " , part " _
                    & " FROM customer " _
                    & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'" _
                    & " AND part <> 9 "

            sResult = SendDataToServer(sSQL)

            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                arrData = sResult.Split(ControlChars.Tab)
                sComName = arrData(0)
                sCeo = arrData(1)
                sAddress1 = arrData(2)
                sAddress2 = arrData(3)
                sTel = arrData(4)
                ' The implicit conversion of the part column to Integer throws on non-numeric
                ' text, which ends in the Catch.
                pValue = arrData(7)

                ' The offset view applies only when OPT_PrtOffsetMisuVeiw is on and the customer's
                ' part is 2. It nets the sale balance against the buy balance: a sale balance of
                ' 100000 and a buy balance of 30000 give 70000. Otherwise selector index 1 takes
                ' the buy balance and any other index takes the sale balance.
                If OPT_PrtOffsetMisuVeiw = "True" And pValue = 2 Then
                    nOldmisu = Val(arrData(6)) - Val(arrData(5))
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        nOldmisu = Val(arrData(5))
                    Else
                        nOldmisu = Val(arrData(6))
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ' Option indexes 0 to 9 map to COM1: to COM10:, and 10 maps to BSP2:. Any other value
            ' leaves strPort empty, and an unmatched baud option leaves BaudRate at 0.
            Select Case GetOptionValue("SetPort", "1").ToString
                Case "0" : strPort = "COM1:"
                Case "1" : strPort = "COM2:"
                Case "2" : strPort = "COM3:"
                Case "3" : strPort = "COM4:"
                Case "4" : strPort = "COM5:"
                Case "5" : strPort = "COM6:"
                Case "6" : strPort = "COM7:"
                Case "7" : strPort = "COM8:"
                Case "8" : strPort = "COM9:"
                Case "9" : strPort = "COM10:"
                Case "10" : strPort = "BSP2:"
            End Select

            Select Case GetOptionValue("BaudRate", "0").ToString
                Case "0" : BaudRate = 9600
                Case "1" : BaudRate = 19200
                Case "2" : BaudRate = 38400
                Case "3" : BaudRate = 57600
                Case "4" : BaudRate = 115200
            End Select

            Select Case GetOptionValue("SetProtcol", "0").ToString
                Case "0" : bProtocol = True
                Case "1" : bProtocol = False
            End Select

            ' The return code in pAck is not checked, so the remaining steps run even if opening
            ' failed.
            pAck = WoosimPrt.InitPrinter(strPort, BaudRate, bProtocol)
            bPortOpen = True

            ' A fixed three-byte control command is sent before any text is spooled.
            PrinterData(0) = &H1B
            PrinterData(1) = &H20
            PrinterData(2) = 0
            WoosimPrt.ControlCommand(PrinterData, 3)

            sSQL = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Selector index 1 totals the payment table and any other index totals the receive
            ' table. Either way the totals cover only this customer, the current office and
            ' today's date.
            If i_cbWhere.SelectedIndex = 1 Then
                sSQL = sSQL & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment "
            Else
                sSQL = sSQL & " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            sSQL = sSQL & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'" _
                    & " AND ocode = " & g_nOcode _
                    & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            sResult = SendDataToServer(sSQL)
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                arrData = sResult.Split(ControlChars.Tab)
                ' nIpgum includes the discount, so the deposit line later prints nIpgum - nSurip,
                ' which is the plain amount. An amount of 50000 with a discount of 2000 gives
                ' nIpgum 52000, a printed deposit of 50000 and a discount line of 2000.
                nIpgum = Val(arrData(0)) + Val(arrData(1))
                nSurip = Val(arrData(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            If OPT_PrtTitleVeiw = "True" Then
                ' An order prints a fixed order title. Otherwise list printing uses a fixed list
                ' title and normal printing uses the configured OPT_PrtTitle.
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    p_pDataSpool = WoosimPrt.SaveSpool("주 문 서" & Chr(10), 3, True)
                Else
                    p_pDataSpool = WoosimPrt.SaveSpool(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + Chr(10), 3, True)
                End If
            End If

            If g_eBSG <> enmBuySellGubun.BSG_주문 Then
                ' A warning line marks a non-order slip when m_bSendSuccess is False.
                If m_bSendSuccess = False Then
                    p_pDataSpool = WoosimPrt.SaveSpool("전송누락!!!" & Chr(10), 0, False)
                End If
            End If
            p_pDataSpool = WoosimPrt.SaveSpool(Chr(10), 0, False)

            If OPT_PrtDateVeiw = "True" Then p_pDataSpool = WoosimPrt.SaveSpool("발행일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(10), 0, False)

            If OPT_PrtGongVeiw = "True" Then
                p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)

                ' Selector index 1 swaps the roles. The office block is labelled as the receiver
                ' here, and the customer block below is labelled as the supplier.
                If i_cbWhere.SelectedIndex = 1 Then
                    p_pDataSpool = WoosimPrt.SaveSpool("  공급 받는자" & Chr(10), 2, False)
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool("공급받는자: " & Com_Name & Chr(10), 0, False)
                Else
                    p_pDataSpool = WoosimPrt.SaveSpool("    공 급 자" & Chr(10), 2, False)
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool("공  급  자: " & Com_Name & Chr(10), 0, False)
                End If
                p_pDataSpool = WoosimPrt.SaveSpool("사업자  NO: " & t_Compsn & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("대  표  자: " & Ceo_Name & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("담  당  자: " & strPersonInCharge & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("담당자  HP: " & g_sUserhp & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("주      소: " & t_Addr1 & t_Addr2 & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("전화  번호: " & t_Tel & Chr(10), 0, False)
            End If

            If OPT_PrtBatVeiw = "True" Then
                p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)

                If i_cbWhere.SelectedIndex = 1 Then
                    p_pDataSpool = WoosimPrt.SaveSpool("    공 급 자" & Chr(10), 2, False)
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool("공  급  자: " & sComName & Chr(10), 0, False)
                Else
                    p_pDataSpool = WoosimPrt.SaveSpool("  공급 받는자" & Chr(10), 2, False)
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool("공급받는자: " & sComName & Chr(10), 0, False)
                End If
                p_pDataSpool = WoosimPrt.SaveSpool("대  표  자: " & sCeo & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("주      소: " & sAddress1 & sAddress2 & Chr(10), 0, False)
                p_pDataSpool = WoosimPrt.SaveSpool("전화  번호: " & sTel & Chr(10), 0, False)
            End If

            p_pDataSpool = WoosimPrt.SaveSpool(Chr(10), 0, False)
            p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
            p_pDataSpool = WoosimPrt.SaveSpool("     판 매" & Chr(10), 2, False)
            p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)

            If OPT_PrtSale1 = "True" Then p_pDataSpool = WoosimPrt.SaveSpool("상품명            낱개      단가" & Chr(10), 0, True)
            If OPT_PrtSale2 = "True" Then p_pDataSpool = WoosimPrt.SaveSpool("규격              박스      할인" & Chr(10), 0, True)
            If OPT_PrtSale3 = "True" Then p_pDataSpool = WoosimPrt.SaveSpool("바코드          총수량    합계액" & Chr(10), 0, True)
            p_pDataSpool = WoosimPrt.SaveSpool("--------------------------------" & Chr(10), 0, False)

            nSprice = 0
            g_OutAmount = 0
            intState = 0
            Total = 0
            nLine = 0
            dTot_nSprice = 0

            ' The loop counts rows of xDataTable but reads cells from DGTrade by the same index,
            ' so the two must hold the same rows in the same order. Columns 4 to 7 are boxes,
            ' pieces, total quantity and unit price.
            For nCNT = 0 To xDataTable.Rows.Count - 1
                Suryang = Val(DGTrade.Item(nCNT, 6))                                  '총수량
                nPrice = Val(DGTrade.Item(nCNT, 5))                                  '낱개
                nBoxCnt = Val(DGTrade.Item(nCNT, 4))                                  '박스
                ' The unit price and the discount are trimmed strings converted implicitly to
                ' Double. A blank or non-numeric cell throws and ends the slip in the Catch.
                dUnitPrice = Trim(DGTrade.Item(nCNT, 7).ToString)                    '단가

                dDcAmount = Trim(DGTrade.Item(nCNT, COL_E할일액_수발주구분))            '할인
                nSprice = Val(DGTrade.Item(nCNT, COL_E합계액))         '합계금

                ' Positive row totals add to intState, the normal sales, and zero or negative
                ' totals add to Total, the returns. Rows of 10000, -3000 and 5000 give intState
                ' 15000, Total -3000 and g_OutAmount 12000.
                If nSprice > 0 Then
                    intState += nSprice
                Else
                    Total += nSprice
                End If

                ' dTot_nSprice adds up the total quantity of each row, not its amount, and is
                ' printed as the quantity sum.
                dTot_nSprice += Val(Suryang)
                ' The name, spec and barcode texts are cut to a fixed width by HLeft, taken from
                ' the COL_E부가세 constant. The count is padded to 3 and the amount to COL_E거래처코드, so
                ' that each row lines up under the three header lines.
                strVat = ModString.HLeft(DGTrade.Item(nCNT, 2), COL_E부가세, False)
                If OPT_PrtNotNorm = "True" Then
                    strSTDNorm = ModString.HLeft("", COL_E부가세, False)
                Else
                    strSTDNorm = ModString.HLeft(DGTrade.Item(nCNT, 3), COL_E부가세, False)
                End If

                sBarCode = ModString.HLeft(DGTrade.Item(nCNT, COL_E바코드), COL_E부가세, False)
                If OPT_PrtSale1 = "True" Then p_pDataSpool = WoosimPrt.SaveSpool(strVat & Format(nPrice, "").PadLeft(3) & Format(dUnitPrice, "#,##0.###").PadLeft(COL_E거래처코드) & Chr(10), 0, True)
                If OPT_PrtSale2 = "True" Then p_pDataSpool = WoosimPrt.SaveSpool(strSTDNorm & Format(nBoxCnt, "").PadLeft(3) & Format(dDcAmount, "#,##0.###").PadLeft(COL_E거래처코드) & Chr(10), 0, True)
                If OPT_PrtSale3 = "True" Then p_pDataSpool = WoosimPrt.SaveSpool(sBarCode & Format(Suryang, "").PadLeft(3) & Format(nSprice, "#,##0.###").PadLeft(COL_E거래처코드) & Chr(10), 0, True)
                If PrintDivLine_Opt = "True" Then p_pDataSpool = WoosimPrt.SaveSpool("--------------------------------" & Chr(10), 0, False)
                nLine += 1
            Next nCNT

            g_OutAmount = intState + Total
            p_pDataSpool = WoosimPrt.SaveSpool("--------------------------------" & Chr(10), 0, False)

            p_pDataSpool = WoosimPrt.SaveSpool("정상매출액: " & Format(intState, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
            p_pDataSpool = WoosimPrt.SaveSpool("반품매출액: " & Format(Total, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
            If OPT_PrtTotalCnt = "True" Then p_pDataSpool = WoosimPrt.SaveSpool("총수량합계: " & Format(dTot_nSprice, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
            If OPT_PrtTotalVeiw = "True" Then
                ' intState - Math.Abs(Total) equals intState + Total because Total is never
                ' positive. With the example above this prints 12000.
                p_pDataSpool = WoosimPrt.SaveSpool("합계: " & Format(intState - Math.Abs(Total), "#,##0.###").PadLeft(COL_E거래처코드) & Chr(10), 2, True)
                p_pDataSpool = WoosimPrt.SaveSpool("--------------------------------" & Chr(10), 0, False)
            End If

            ' Points, today's deposit, balances, the memo and the signature box are printed only
            ' for a normal slip. List printing gets just the optional memo between rules.
            If g_bListPrinting = False Then
                If OPT_PrtPointVeiw = "True" Then
                    ' The points are fetched with a separate server call, made only when the
                    ' points line is enabled.
                    p_lResult = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    p_pDataSpool = WoosimPrt.SaveSpool("누적포인트: " & Format(p_lResult, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                End If

                If OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        p_pDataSpool = WoosimPrt.SaveSpool("당일출금액: " & Format(nIpgum - nSurip, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                    Else
                        p_pDataSpool = WoosimPrt.SaveSpool("당일입금액: " & Format(nIpgum - nSurip, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                    End If
                    If nSurip <> 0 Then p_pDataSpool = WoosimPrt.SaveSpool("당일할인액: " & Format(nSurip, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                End If

                ' The previous balance is printed only when the selector index is not 0. It
                ' rebuilds the balance before today by taking out today's sales and adding back
                ' today's payments. With nOldmisu 100000, g_OutAmount 12000 and nIpgum 52000 it
                ' prints 140000.
                If OPT_PrtOldMisuVeiw = "True" And (i_cbWhere.SelectedIndex = 0) = False Then

                    If i_cbWhere.SelectedIndex = 1 Then
                        p_pDataSpool = WoosimPrt.SaveSpool("전  미불액: " & Format(nOldmisu - g_OutAmount + nIpgum, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                    Else
                        p_pDataSpool = WoosimPrt.SaveSpool("전  미수액: " & Format(nOldmisu - g_OutAmount + nIpgum, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                    End If

                End If

                If OPT_PrtNowMisuVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' The current balance is the server balance as fetched, with no change for
                        ' this slip.
                        p_pDataSpool = WoosimPrt.SaveSpool("현  미불액: " & Format(nOldmisu, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                    Else
                        p_pDataSpool = WoosimPrt.SaveSpool("현  미수액: " & Format(nOldmisu, "#,##0.###").PadLeft(COL_E비고) & Chr(10), 0, False)
                    End If
                End If

                If OPT_PrtBottMemo <> "" Then
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool(OPT_PrtBottMemo & Chr(10), 0, True)
                End If

                If OPT_PrtSainVeiw = "True" Then
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool(" " & Chr(10), 0, False)
                    p_pDataSpool = WoosimPrt.SaveSpool("서명:" & Chr(10), 0, False)
                    p_pDataSpool = WoosimPrt.SaveSpool(" " & Chr(10), 0, False)
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10) & Chr(10) & Chr(10), 0, True)
                End If
            Else
                If OPT_PrintMemo = "True" Then
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool(OPT_PrtBottMemo & Chr(10), 0, True)
                    p_pDataSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
                End If
            End If

            ' nLine is reused as the counter here. An OPT_PrtBlank of zero or non-numeric text
            ' adds no blank lines.
            For nLine = 1 To Val(OPT_PrtBlank)
                p_pDataSpool = WoosimPrt.SaveSpool(Chr(10), 0, False)
            Next

            ' The count in the message is whatever the last SaveSpool call returned. On failure
            ' the early exit still closes the port in Finally, because bPortOpen is still True.
            If WoosimPrt.PrintSpool(True) > 0 Then
                MessageBox.Show("출력 데이터 전송" & p_pDataSpool.ToString & "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                Exit Sub
            End If

            pMsg = ""
            bPortOpen = False
            If WoosimPrt.ClosePrinter() Then
                pMsg = "Close success"
                Exit Sub
            Else
                pMsg = "Close failure"
                Exit Sub
            End If

        Catch ex As Exception
            ' Every exception, including a short reply array or a failed conversion, ends the slip
            ' with a failure message.
            MessageBox.Show("출력에 실패했습니다.")
            Exit Sub
        Finally
            ' This catches every exit that leaves the port open: a failed payment query, a print
            ' failure or any exception thrown after InitPrinter.
            If bPortOpen Then WoosimPrt.ClosePrinter()
        End Try


    End Sub

#End Region
End Class
