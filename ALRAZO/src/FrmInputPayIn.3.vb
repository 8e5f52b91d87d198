' Prints a payment-receipt slip for the current customer on a Woosim serial printer. Woosim_Rec
' first sends two tab-delimited remote SQL requests through SendDataToServer, one for the
' supplying office and one for the customer's details and balances. It then opens the printer with
' port, baud and parity settings read through GetOptionValue. It spools the header blocks, one
' line per row of the DGReceive grid with running totals, and, unless g_bListPrinting is set, the
' balance, memo and signature sections. PrintSpool then sends the spooled text and ClosePrinter
' releases the port, and bPrinterOpen lets the exception handler close the printer only after
' InitPrinter has been reached.
Partial Public Class FrmInputPayIn
    Inherits System.Windows.Forms.Form

#Region " Windows Form 디자이너에서 생성된 코드 "

#End Region


#Region "WooSiM III"

    ''' <summary>
    ''' Each SaveSpool call only queues text, and nothing reaches the printer until PrintSpool runs
    ''' near the end, so the line order below is the printed order.
    ''' </summary>
    Private Sub Woosim_Rec()

        Dim i As Integer    '카운터

        Dim baudRate As Integer

        Dim isParity As Boolean

        Dim Bpos() As Byte
        Bpos = New Byte(2) {}

        Dim Printer_Port As String = ""

        Dim SUCCCESS As Boolean

        Dim Data As String = ""

        Dim Prt_name As String = ""

        Dim Imoney As Double = 0
        Dim ISalePrice As Double = 0
        Dim Isumpay As Double = 0
        Dim Isumdc As Double = 0

        Dim pdat, pjuso1, pjuso2, pchoj As String
        Dim ptel, puptae As String
        Dim ceo2 As String

        Dim arrP() As String    '사장 정보
        Dim arrC() As String    '거래처 정보

        Dim CusToMname As String
        Dim PrintJuso1 As String
        Dim PrintJuso2 As String
        Dim PrintTel As String
        Dim PrintCeoname As String

        Dim PrevMisu As Double
        Dim DiffMisu As Double

        Dim sSQL As String

        Dim ret As Integer

        Dim irowcount As Integer
        Dim sReceiptDate As String
        ' Stays False until InitPrinter has been called, so a failed server query or option lookup
        ' that throws does not lead the Catch block to close a printer that was never opened.
        Dim bPrinterOpen As Boolean = False

        Try
            Dim scurnpoint As Double

            sSQL = ""
            ' The request header is login ID, user code, "002" and "7", separated by tabs and
            ' ended by vbCr, with the SQL text following it in the same string.
            sSQL += modTransServer.g_sLogginID + vbTab + modTransServer.g_sUsercode + vbTab + "002" + vbTab
            sSQL += "7" + vbCr

            ' With no office option set, the supplier comes from the office joined to the
            ' logged-in user. Otherwise that office is read directly, and the constant 1 keeps
            ' compname at index 1 so the same arrP indexes work for both queries.
            If SelectGongOfficeCode_Opt = 0 Then
                sSQL = sSQL & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sSQL = sSQL & " FROM local_user AS u "
                sSQL = sSQL & " LEFT JOIN office AS o ON u.ocode = o.code "
                sSQL = sSQL & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                sSQL = sSQL & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sSQL = sSQL & " FROM office"
                sSQL = sSQL & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' A reply beginning with "e" is treated as a failure. An empty reply makes Substring
            ' throw, which lands in the Catch block.
            Dim sd As String = SendDataToServer(sSQL)     '//* 서버에 DTP데이터를 보낸다
            '원격SQL실행--------------------------------------

            If sd.Substring(0, 1) <> "e" Then
                sd = sd.Substring(1)                            '맨 처음 구분자를 제거하고
                arrP = sd.Split(vbTab)                          '.....를 구분하여 배열에 집어넣는다.
                ceo2 = g_sUsername
                ' The variable names do not match the columns: pchoj holds compname, pjuso1
                ' ceoname, pjuso2 and ptel addr1 and addr2, pdat telno1 and puptae compsn. The
                ' print lines below use them in that sense, and arrP(0) is not used.
                pchoj = arrP(1)
                pjuso1 = arrP(2)
                pjuso2 = arrP(3)
                ptel = arrP(4)
                pdat = arrP(5)
                puptae = arrP(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")          '"통신 상태가 좋지 못합니다."
                Exit Sub
            End If

            sSQL = ""
            sSQL += g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab
            sSQL += "7" + vbCr

            sSQL = sSQL & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sSQL = sSQL & " FROM customer "
            sSQL = sSQL & " WHERE code= '" & Replace(g_sCusTomCode, "'", "''") & "'"

            sd = SendDataToServer(sSQL)     '//* 서버에 DTP데이터를 보낸다

            '원격SQL실행--------------------------------------

            If sd.Substring(0, 1) <> "e" Then
                sd = sd.Substring(1)                            '맨 처음 구분자를 제거하고
                arrC = sd.Split(vbTab)                          '.....를 구분하여 배열에 집어넣는다.
                CusToMname = arrC(0)
                PrintCeoname = arrC(1)
                PrintJuso1 = arrC(2)
                PrintJuso2 = arrC(3)
                PrintTel = arrC(4)

                ' With the offset option, the balance is curn_baln_sale minus curn_baln_buy, so a
                ' sale balance of 100,000 and a buy balance of 30,000 give 70,000. Otherwise it is
                ' curn_baln_sale alone.
                If (OPT_PrtOffsetMisuVeiw = "True") Then
                    PrevMisu = Val(arrC(6)) - Val(arrC(5))      '전 Balance = 총미수 - 일별미수 : 2009.12.09
                Else
                    PrevMisu = Val(arrC(6))
                End If

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")          '"통신 상태가 좋지 못합니다."
                Exit Sub
            End If


            Dim sComDLL As String
            ' Option values "0" to "9" select COM1: to COM10: and "10" selects BSP2:. Any other
            ' value leaves Printer_Port empty.
            sComDLL = GetOptionValue("SetPort", "1").ToString()

            Select Case sComDLL
                Case "0"
                    Printer_Port = "COM1:"
                Case "1"
                    Printer_Port = "COM2:"
                Case "2"
                    Printer_Port = "COM3:"
                Case "3"
                    Printer_Port = "COM4:"
                Case "4"
                    Printer_Port = "COM5:"
                Case "5"
                    Printer_Port = "COM6:"
                Case "6"
                    Printer_Port = "COM7:"
                Case "7"
                    Printer_Port = "COM8:"
                Case "8"
                    Printer_Port = "COM9:"
                Case "9"
                    Printer_Port = "COM10:"
                Case "10"
                    Printer_Port = "BSP2:"
            End Select

            Dim sBaud As String
            ' Values "0" to "4" map to 9600 to 115200 baud. Anything else leaves baudRate at 0.
            sBaud = GetOptionValue("BaudRate", "0").ToString()

            Select Case sBaud
                Case "0"
                    baudRate = 9600
                Case "1"
                    baudRate = 19200
                Case "2"
                    baudRate = 38400
                Case "3"
                    baudRate = 57600
                Case "4"
                    baudRate = 115200
            End Select
            Dim sProtocol As String
            ' "0" turns parity on and "1" turns it off. Any other value keeps the Boolean default
            ' of False.
            sProtocol = GetOptionValue("SetProtcol", "0").ToString()

            Select Case sProtocol
                Case "0"
                    isParity = True
                Case "1"
                    isParity = False
            End Select


            Dim initResult As Integer
            initResult = ModWoosim.WoosimPrt.InitPrinter(Printer_Port, baudRate, isParity)
            ' Set right after InitPrinter returns, whatever initResult holds.
            bPrinterOpen = True

            ' This three-byte control sequence goes to the printer before any text is spooled.
            Bpos(0) = &H1B
            Bpos(1) = &H20
            Bpos(2) = &H0
            ModWoosim.WoosimPrt.ControlCommand(Bpos, 3)

            '제목
            ret = ModWoosim.WoosimPrt.SaveSpool(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbLf, 3, True)
            ret = ModWoosim.WoosimPrt.SaveSpool(vbLf, 0, False)

            ret = ModWoosim.WoosimPrt.SaveSpool("발행일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbLf, 0, False)

            ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)

            ret = ModWoosim.WoosimPrt.SaveSpool("    공 급 자" & vbLf, 2, False)

            ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            ' Each detail line is a label padded to ten characters plus ": ", followed by the
            ' value, with the 32-character rules as separators.
            ret = ModWoosim.WoosimPrt.SaveSpool("공  급  자: " & pchoj & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("사업자  NO: " & puptae & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("대  표  자: " & pjuso1 & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("담  당  자: " & ceo2 & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("담당자  HP: " & g_sUserhp & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("주      소: " & pjuso2 & ptel & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("전화  번호: " & pdat & vbLf, 0, False)


            ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)    '구분선

            ret = ModWoosim.WoosimPrt.SaveSpool("  공급 받는자" & vbLf, 2, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            ret = ModWoosim.WoosimPrt.SaveSpool("공급받는자: " & CusToMname & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("대  표  자: " & PrintCeoname & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("주      소: " & PrintJuso1 & PrintJuso2 & vbLf, 0, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("전화  번호: " & PrintTel & vbLf, 0, False)

            ret = ModWoosim.WoosimPrt.SaveSpool(vbLf, 0, False)

            ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)    '구분선
            ret = ModWoosim.WoosimPrt.SaveSpool("   입 금 내 역" & vbLf, 2, False)
            ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)

            ret = ModWoosim.WoosimPrt.SaveSpool("입금일자   입금액   할인액  방법" & vbLf, 0, True)

            ret = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)

            Dim smathodname As String


            For irowcount = 0 To m_RowCount - 1

                ' Only the last 8 characters of the trimmed date cell are printed. A row is then 8
                ' + 9 + 9 + 4 = 30 characters, lined up under the column heading.
                sReceiptDate = Microsoft.VisualBasic.Right(Trim(DGReceive.Item(irowcount, 0).ToString), 8)
                Imoney = Val(ModString.CurrenceNum(Trim(DGReceive.Item(irowcount, 2).ToString)))
                ISalePrice = Val(ModString.CurrenceNum(Trim(DGReceive.Item(irowcount, 3).ToString)))
                smathodname = Trim(DGReceive.Item(irowcount, 4).ToString)

                ' Isumpay adds amount plus discount and Isumdc adds discount alone. For rows of
                ' 10,000/500 and 5,000/0 this gives Isumpay 15,500 and Isumdc 500.
                Isumdc += ISalePrice
                Isumpay += Imoney + ISalePrice

                ret = ModWoosim.WoosimPrt.SaveSpool(sReceiptDate & Format(Imoney, "#,##0.###").PadLeft(9) & _
                                                    Format(ISalePrice, "#,##0.###").PadLeft(9) & _
                                                    smathodname.PadLeft(4) & vbLf, 0, False)


            Next

            ret = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)
            ' The total is Isumpay minus Isumdc, the sum of the amount column alone: 15,000 in the
            ' example above.
            ret = ModWoosim.WoosimPrt.SaveSpool("합계: " & Format(Isumpay - Isumdc, "#,##0.###").PadLeft(10) & vbLf, 2, True)
            ret = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & vbLf, 0, False)

            ' The balance, memo and signature sections are left off when printing a list.
            If Not g_bListPrinting Then

                If OPT_PrtPointVeiw = "True" Then
                    ' The point total comes from its own server lookup on the customer code, with
                    ' quotes doubled as in the queries above.
                    scurnpoint = Val(ModDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'"))  '누적포인트

                    ret = ModWoosim.WoosimPrt.SaveSpool("누적포인트: " & Format(scurnpoint, "#,##0.###").PadLeft(20) & vbLf, 0, False)
                End If

                If OPT_PrtOldMisuVeiw = "True" Then
                    ' The server balance is shown as the current one and the previous balance adds
                    ' the payments back. For a balance of 70,000 and Isumpay of 15,500, this line
                    ' prints 85,500 and the next prints 70,000.
                    ret = ModWoosim.WoosimPrt.SaveSpool("전  미수액: " & Format(PrevMisu + Isumpay, "#,##0.###").PadLeft(20) & vbLf, 0, False)
                End If
                DiffMisu = PrevMisu - Isumpay      '금일미수
                If OPT_PrtNowMisuVeiw = "True" Then
                    ret = ModWoosim.WoosimPrt.SaveSpool("현  미수액: " & Format(PrevMisu, "#,##0.###").PadLeft(20) & vbLf, 0, False)
                End If


                '메세지 
                If OPT_PrtBottMemo <> "" Then
                    ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)    '구분선
                    ret = ModWoosim.WoosimPrt.SaveSpool(OPT_PrtBottMemo & vbLf, 0, True)
                End If

                '서명
                ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)    '구분선
                ret = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                ret = ModWoosim.WoosimPrt.SaveSpool("서명:" & vbLf, 0, False)
                ret = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, False)
                ret = ModWoosim.WoosimPrt.SaveSpool("================================" & vbLf, 0, True)
            End If


            '용지 공백
            For i = 1 To CInt(Val(OPT_PrtBlank))

                ' Trailing blank lines come from the OPT_PrtBlank count. A value that Val reads as
                ' 0 adds none.
                ret = ModWoosim.WoosimPrt.SaveSpool(vbLf, 0, False)
            Next

            ' A result above zero counts as success. On failure the printer is closed here and the
            ' method returns, so the close below is not reached.
            If ModWoosim.WoosimPrt.PrintSpool(True) > 0 Then
                MessageBox.Show("출력 데이터 전송" + ret.ToString + "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                ModWoosim.WoosimPrt.ClosePrinter()
                Exit Sub
            End If

            Dim sResult As String
            sResult = ""
            SUCCCESS = ModWoosim.WoosimPrt.ClosePrinter()
            If SUCCCESS = True Then
                sResult = "Close success"
            Else
                sResult = "Close failure"
                Exit Sub
            End If

        Catch ex As Exception
            ' The exception message is appended so the cause shows in the failure dialog.
            If bPrinterOpen Then
                ModWoosim.WoosimPrt.ClosePrinter()
            End If
            MessageBox.Show("출력에 실패했습니다." & vbCrLf & ex.Message)
        End Try

    End Sub

#End Region

End Class
