' Prints a pay-in receipt for the current customer on one of two receipt printers: AT970_Rec
' builds text packets through the PrinterDLL_Net API, and STM7100_Rec drives PrinterControl one
' line at a time. Both methods follow the same path. They query the server for the supplier's
' details and the customer's balances, then print the supplier and customer blocks. Next they list
' the first m_RowCount rows of DGReceive with their pay and discount amounts and print the total.
' Unless g_bListPrinting is set, they add the point, balance, memo and signature lines. Both read
' m_RowCount, the grid contents, global options and session values such as g_sUsercode and
' g_sCusTomCode, so these must be set before either method runs.
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlServerCe

Partial Public Class FrmInputPayIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of DGReceive rows both print methods list. Rows at or past this index are not
    ''' printed, and zero prints the headers with a total of 0.
    ''' </summary>
    Private m_RowCount As Integer
    ''' <summary>
    ''' Only its sign is read here: STM7100_Rec tries the signature image only when this is greater
    ''' than zero.
    ''' </summary>
    Private m_signNID As Integer

    ''' <summary>
    ''' Queues text with PrnDef_TextPacketAddString under one of three TextOptions sets. Each
    ''' PrnDef_TextPacketSend is followed by PrnDef_PrintAndWaitComplete(50). The header goes out
    ''' before any grid row is read, rows go out in chunks, and the footer rides with the last
    ''' chunk.
    ''' </summary>
    Private Sub AT970_Rec()
        Dim nBill, nCoin As Double
        Dim cNumber As String = ""
        Dim iStx As Integer

        Dim sPacket As String
        Dim firstchar As String

        Dim i As Integer

        Dim sBooking_code As String
        Dim sBooking_jumcode As String
        Dim sBooking_empcode As String
        Dim sBooking_memo As String

        Dim sBooking_empname As String

        Dim sCtFlag1 As String = ""
        Dim btRawData(2) As Byte
        Dim nChar As Integer

        Dim iTmp As Integer

        Dim strMyDBName As String
        Dim strSQL As String
        Dim straCoInfo() As String
        Dim myDTSet As DataTable
        Dim dr1 As DataRow

        Dim myCompName As String
        Dim myCeoName As String
        Dim myAddr1 As String
        Dim myAddr2 As String
        Dim myTelno1 As String
        Dim myProductCompnumber As String

        Dim strCompName As String
        Dim strCeoName As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strTelno1 As String

        '실제 결과값
        Dim sCoStsName As String

        Dim OldMisuRest As Double
        Dim REmonAmount As Double
        Dim CurrentMisuRest As Double

        ' Sum of pay plus discount over all rows. TotalDayHinPan sums the discounts alone, so
        ' their difference is the pay total printed as 합계.
        Dim TotalSumMoney As Double = 0
        Dim dPayMoney As Double = 0
        Dim dDcMoney As Double = 0
        Dim TotalDayHinPan As Double = 0

        ' Status from PrnDef_PrintAndWaitComplete. Values 1, 2 and 3 each show a message; any
        ' other value passes silently.
        Dim isNotConnect As Integer

        ' Any exception ends the method with a message, including an empty server reply or a
        ' reply with too few fields. Whatever was already sent stays printed.
        Try

            '===========================================================================
            ' 프린터 관련 주석시작
            '===========================================================================
            Dim strResult As String

            strSQL = ""
            ' Request header for SendDataToServer: login ID, user code, 002 and 7 separated by
            ' tabs and ended by a carriage return. The SQL text is appended to the same string.
            strSQL = strSQL + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr

            ' With the option at 0, the supplier is the office joined to the logged-in user.
            ' Otherwise the option value itself is the office code. Both selects return seven
            ' columns in the same order, with a constant 1 in first place so the indexes below
            ' line up.
            If SelectGongOfficeCode_Opt = 0 Then
                strSQL += " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                strSQL += " FROM local_user AS u "
                strSQL += " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code stays inside the SQL string literal.
                strSQL += " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                strSQL += " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                strSQL += " FROM office"
                strSQL += " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            strResult = SendDataToServer(strSQL)

            ' A reply starting with "e" is a failure. Otherwise the first character is dropped
            ' before splitting on tabs. An empty reply makes Substring throw, which the Catch
            ' reports.
            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                straCoInfo = strResult.Split(vbTab)
                ' Field 0, the user name or the constant, is never used, so the 담당자 line always
                ' shows the session's g_sUsername. Fields 1 to 6 are read, so the reply must have
                ' at least seven tab-separated fields.
                sCoStsName = g_sUsername
                strCompName = straCoInfo(1)
                strCeoName = straCoInfo(2)
                strAddr1 = straCoInfo(3)
                strAddr2 = straCoInfo(4)
                strTelno1 = straCoInfo(5)
                myProductCompnumber = straCoInfo(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            strSQL = ""
            strSQL = strSQL + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr

            ' Customer lookup by g_sCusTomCode. Columns 5 and 6 are the buy and sale balances that
            ' give OldMisuRest.
            strSQL += " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            strSQL += " FROM customer "
            strSQL += " WHERE code= '" & Replace(g_sCusTomCode, "'", "''") & "'"
            strResult = SendDataToServer(strSQL)

            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                straCoInfo = strResult.Split(vbTab)
                myCompName = straCoInfo(0)
                myCeoName = straCoInfo(1)
                myAddr1 = straCoInfo(2)
                myAddr2 = straCoInfo(3)
                myTelno1 = straCoInfo(4)
                ' With the offset option, the buy balance is subtracted from the sale balance:
                ' sale 100000 and buy 30000 give 70000. Without the option the result is 100000.
                ' Val turns an empty or non-numeric field into 0.
                If modMain.OPT_PrtOffsetMisuVeiw = "True" Then
                    OldMisuRest = Val(straCoInfo(6)) - Val(straCoInfo(5))
                Else
                    OldMisuRest = Val(straCoInfo(6))
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            '=========================================================
            '프린트 시작
            '=========================================================

            Dim Font_Opt As New PrinterDLL_Net.Printer.TextOptions With {.bFont_A_B = 0, _
                                                                            .bEmphasized = 0, _
                                                                            .bDouble_Height = 0, _
                                                                            .bDouble_Width = 0, _
                                                                            .bUnderline = 0, _
                                                                            .nJustification = 0, _
                                                                            .nLineFeed_mm = 0}

            ' Double height and double width, used only for the title line.
            Dim Font_size1 As New PrinterDLL_Net.Printer.TextOptions With {.bFont_A_B = 0, _
                                                                            .bEmphasized = 0, _
                                                                            .bDouble_Height = 1, _
                                                                            .bDouble_Width = 1, _
                                                                            .bUnderline = 0, _
                                                                            .nJustification = 0, _
                                                                            .nLineFeed_mm = 0}

            ' Emphasized and double width, used for the section headings, the total and 서명.
            Dim TitleSign As New PrinterDLL_Net.Printer.TextOptions With {.bFont_A_B = 0, _
                                                                            .bEmphasized = 1, _
                                                                            .bDouble_Height = 0, _
                                                                            .bDouble_Width = 1, _
                                                                            .bUnderline = 0, _
                                                                            .nJustification = 0, _
                                                                            .nLineFeed_mm = 0}

            '프린터 설정과 타이틀 출력
            print.PrnDef_CurrentMax421(modMain.g_iAT970Speed, modMain.g_iAT970Strobe1, modMain.g_iAT970Strobe2)

            print.PrnDef_TextPacketSetOptions(Font_size1)
            ' In list-printing mode the title is fixed to 내 역 서; otherwise OPT_PrtTitle is
            ' printed.
            print.PrnDef_TextPacketAddString(CStr(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & vbCrLf))

            print.PrnDef_TextPacketSetOptions(Font_Opt)
            print.PrnDef_TextPacketAddString(" " & vbCr & vbLf)

            print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCr & vbLf)
            ' Separator lines are 32 characters wide. A row built below is at least 8 + 10 + 8 + 4
            ' = 30 characters, so it fits unless an amount outgrows its padding.
            print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)

            print.PrnDef_TextPacketSetOptions(TitleSign)
            print.PrnDef_TextPacketAddString("    공 급 자" & vbCr & vbLf)

            print.PrnDef_TextPacketSetOptions(Font_Opt)
            print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)

            print.PrnDef_TextPacketAddString("공  급  자: " & strCompName & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("사업자  NO: " & myProductCompnumber & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("대  표  자: " & strCeoName & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("담  당  자: " & sCoStsName & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("담당자  HP: " & g_sUserhp & vbCr & vbLf)
            ' The two address parts are joined with no space between them.
            print.PrnDef_TextPacketAddString("주      소: " & strAddr1 & strAddr2 & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("전화  번호: " & strTelno1 & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)


            print.PrnDef_TextPacketSetOptions(TitleSign)
            print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbCr & vbLf)

            print.PrnDef_TextPacketSetOptions(Font_Opt)
            print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)

            print.PrnDef_TextPacketAddString("공급받는자: " & myCompName & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("대  표  자: " & myCeoName & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("주      소: " & myAddr1 & myAddr2 & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("전화  번호: " & myTelno1 & vbCr & vbLf)
            print.PrnDef_TextPacketAddString(" " & vbCr & vbLf)

            print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)

            print.PrnDef_TextPacketSetOptions(TitleSign)
            print.PrnDef_TextPacketAddString("  입 금 내 역" & vbCr & vbLf)

            print.PrnDef_TextPacketSetOptions(Font_Opt)
            print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)

            print.PrnDef_TextPacketAddString("입금일자   입금액   할인액  방법" & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCr & vbLf)

            '프린터 출력 동작
            print.PrnDef_TextPacketSend()
            ' The header chunk is printed and waited on before any grid row is read. Here a bad
            ' status only shows a message, and printing carries on.
            isNotConnect = print.PrnDef_PrintAndWaitComplete(50)

            If 1 = isNotConnect Then
                MyMsgBox("No Paper", "")
            ElseIf 2 = isNotConnect Then
                MyMsgBox("Ack Timerout", "")
            ElseIf 3 = isNotConnect Then
                MyMsgBox("Response TimeOut", "")
            End If
            '===========================================================================
            ' 출력항목 구하기
            '===========================================================================
            For i = 0 To m_RowCount - 1 Step 1
                ' Keeps the last eight characters of column 0, and shorter values are kept whole.
                ' Column 1 is never read.
                sBooking_code = Strings.Right(Trim(Me.DGReceive.Item(i, 0).ToString), 8)
                ' Amount cells go through CurrenceNum and then Val. Text that Val cannot read as a
                ' number gives 0, which adds nothing to the totals.
                dPayMoney = Val(CurrenceNum(Trim(Me.DGReceive.Item(i, 2).ToString)))
                dDcMoney = Val(CurrenceNum(Trim(Me.DGReceive.Item(i, 3).ToString)))
                sBooking_empname = Trim(Me.DGReceive.Item(i, 4).ToString)

                TotalDayHinPan += dDcMoney
                ' Example: rows of pay 10000 with discount 500 and pay 20000 with discount 0 leave
                ' TotalSumMoney at 30500 and TotalDayHinPan at 500.
                TotalSumMoney = TotalSumMoney + dPayMoney + dDcMoney

                '=========================================================
                '프린트 시작
                '=========================================================


                print.PrnDef_TextPacketAddString(sBooking_code & _
                                                Format(dPayMoney, "#,##0.###").PadLeft(10) & _
                                                Format(dDcMoney, "#,##0.###").PadLeft(8) & _
                                                sBooking_empname.PadLeft(4) & vbCr & vbLf)

                ' Sends after rows 0, 10, 20 and so on. The first chunk therefore holds only row
                ' 0, later chunks hold ten rows each, and rows after the last multiple of ten go
                ' out with the footer.
                If i Mod 10 = 0 Then
                    '프린터 출력 동작
                    print.PrnDef_TextPacketSend()
                    ' A bad status here shows its message but does not stop the loop, so later
                    ' chunks are still sent.
                    isNotConnect = print.PrnDef_PrintAndWaitComplete(50)

                    If 1 = isNotConnect Then
                        MyMsgBox("No Paper", "")
                    ElseIf 2 = isNotConnect Then
                        MyMsgBox("Ack Timerout", "")
                    ElseIf 3 = isNotConnect Then
                        MyMsgBox("Response TimeOut", "")
                    End If
                End If
            Next i

            '=========================================================
            '프린트 시작

            '=========================================================
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCr & vbLf)
            print.PrnDef_TextPacketSetOptions(TitleSign)
            ' The total is TotalSumMoney minus TotalDayHinPan, i.e. the pay amounts alone: 30500 -
            ' 500 prints 30,000. #,##0.### adds thousands separators and up to three decimals.
            ' PadLeft only pads, so 1234567 becomes "1,234,567" padded to 10, while a longer
            ' string pushes the line past its width.
            print.PrnDef_TextPacketAddString("합계: " & Format(((TotalSumMoney) - (TotalDayHinPan)), "#,##0.###").PadLeft(10) & vbCr & vbLf)
            print.PrnDef_TextPacketSetOptions(Font_Opt)
            print.PrnDef_TextPacketAddString(" " & vbCr & vbLf)
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCr & vbLf)

            ' List printing stops after the total. Points, balances, memo and the signature block
            ' are skipped, and only the blank feed lines follow.
            If g_bListPrinting = False Then
                If modMain.OPT_PrtPointVeiw = "True" Then
                    Dim iMemberPoint As Double
                    ' The point balance comes from a separate server query made at print time,
                    ' with quotes in the customer code doubled. Val gives 0 when the result is not
                    ' numeric.
                    iMemberPoint = Val(modDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'"))

                    print.PrnDef_TextPacketAddString("누적포인트: " & Format(iMemberPoint, "#,##0.###").PadLeft(20) & vbCr & vbLf)
                End If


                If modMain.OPT_PrtOldMisuVeiw = "True" Then
                    ' The earlier balance is printed as OldMisuRest plus pay plus discount, so the
                    ' fetched balance is taken as already reduced by these rows: 70000 + 30500
                    ' prints 100,500.
                    print.PrnDef_TextPacketAddString("전  미수액: " & Format((OldMisuRest + TotalSumMoney), "#,##0.###").PadLeft(20) & vbCr & vbLf)
                End If

                REmonAmount = OldMisuRest - TotalSumMoney

                If modMain.OPT_PrtNowMisuVeiw = "True" Then
                    ' The current balance is the fetched OldMisuRest itself, 70,000 in the example
                    ' above.
                    print.PrnDef_TextPacketAddString("현  미수액: " & Format(OldMisuRest, "#,##0.###").PadLeft(20) & vbCr & vbLf)
                End If

                ' An empty memo option prints nothing, not even the separator above it.
                If modMain.OPT_PrtBottMemo <> "" Then
                    print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)
                    print.PrnDef_TextPacketAddString(modMain.OPT_PrtBottMemo & vbCr & vbLf)
                End If

                print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)
                print.PrnDef_TextPacketAddString(vbCr & vbLf)

                ' This method prints the 서명 block whenever list printing is off. No option
                ' controls it, and no image is printed.
                print.PrnDef_TextPacketSetOptions(TitleSign)
                print.PrnDef_TextPacketAddString("서명" & vbCr & vbLf)

                print.PrnDef_TextPacketSetOptions(Font_Opt)
                print.PrnDef_TextPacketAddString(vbCr & vbLf)
                print.PrnDef_TextPacketAddString("================================" & vbCr & vbLf)

            End If
            ' The loop runs from 0 to the option value inclusive, so it feeds one more line than
            ' the number set. A value of 3 gives four lines, and an empty or non-numeric option
            ' gives one.
            For iTmp = 0 To CInt(Val(modMain.OPT_PrtBlank))
                print.PrnDef_TextPacketAddString(vbCr & vbLf)
            Next

            '프린터 출력 동작
            print.PrnDef_TextPacketSend()
            ' The final send carries the remaining rows and the footer. Status 1 or 2 shows its
            ' message and ends the method; 3 shows its message and falls through to the end.
            isNotConnect = print.PrnDef_PrintAndWaitComplete(50)

            If 1 = isNotConnect Then
                MyMsgBox("No Paper", "")
                Exit Sub
            ElseIf 2 = isNotConnect Then
                MyMsgBox("Ack Timerout", "")
                Exit Sub
            ElseIf 3 = isNotConnect Then
                MyMsgBox("Response TimeOut", "")
            End If

            '===========================================================================
            ' 프린터 관련 주석종료
            '===========================================================================
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Prints the same receipt through PrinterControl. The printer is opened once, each line is
    ''' printed as soon as it is built, and the printer is closed after a single
    ''' PrinterWaitComplete. The signature block here depends on OPT_PrtSainVeiw and can carry a
    ''' stored image.
    ''' </summary>
    Private Sub STM7100_Rec()
        Dim nBill, nCoin As Double
        Dim cNumber As String = ""
        Dim iStx As Integer

        Dim sPacket As String
        Dim firstchar As String

        Dim i As Integer

        Dim sBooking_code As String
        Dim sBooking_jumcode As String
        Dim sBooking_empcode As String
        Dim sBooking_memo As String

        Dim sBooking_empname As String

        Dim sCtFlag1 As String = ""
        Dim btRawData(2) As Byte
        Dim nChar As Integer

        Dim strMyDBName As String
        Dim strSQL As String
        Dim straCoInfo() As String
        Dim myDTSet As DataTable
        Dim dr1 As DataRow

        Dim myCompName As String
        Dim myCeoName As String
        Dim myAddr1 As String
        Dim myAddr2 As String
        Dim myTelno1 As String
        Dim myProductCompnumber As String

        Dim strCompName As String
        Dim strCeoName As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strTelno1 As String

        '실제 결과값
        Dim sCoStsName As String

        Dim OldMisuRest As Double
        Dim REmonAmount As Double
        Dim CurrentMisuRest As Double

        Dim TotalSumMoney As Double = 0
        Dim dPayMoney As Double = 0
        Dim dDcMoney As Double = 0
        Dim TotalDayHinPan As Double = 0

        ' Added to 2000 in every PrinterSetBold call. The bold option only moves that argument
        ' from 2000 to 2002.
        Dim BoldNum As Long

        Dim iPrint As Integer
        ' Starts False, so an exception during the server queries never reaches PrinterClose.
        Dim bPrinterOpen As Boolean = False

        ' An exception after PrinterOpen closes the printer in the Catch and shows a message.
        Try

            '===========================================================================
            ' 프린터 관련 주석시작
            '===========================================================================
            Dim strResult As String

            strSQL = ""
            strSQL = strSQL + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr

            ' Same supplier query and reply handling as in AT970_Rec: field 0 is never used, and
            ' fields 1 to 6 must be present.
            If SelectGongOfficeCode_Opt = 0 Then
                strSQL += " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                strSQL += " FROM local_user AS u "
                strSQL += " LEFT JOIN office AS o ON u.ocode = o.code "
                strSQL += " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                strSQL += " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                strSQL += " FROM office"
                strSQL += " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            strResult = SendDataToServer(strSQL)

            ' A reply starting with e ends the method before PrinterOpen is called, so there is no
            ' printer to close.
            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                straCoInfo = strResult.Split(vbTab)
                sCoStsName = g_sUsername
                strCompName = straCoInfo(1)
                strCeoName = straCoInfo(2)
                strAddr1 = straCoInfo(3)
                strAddr2 = straCoInfo(4)
                strTelno1 = straCoInfo(5)
                myProductCompnumber = straCoInfo(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            strSQL = ""
            strSQL = strSQL + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr

            strSQL += " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            strSQL += " FROM customer "
            strSQL += " WHERE code= '" & Replace(g_sCusTomCode, "'", "''") & "'"
            strResult = SendDataToServer(strSQL)

            If strResult.Substring(0, 1) <> "e" Then
                strResult = strResult.Substring(1)
                straCoInfo = strResult.Split(vbTab)
                myCompName = straCoInfo(0)
                myCeoName = straCoInfo(1)
                myAddr1 = straCoInfo(2)
                myAddr2 = straCoInfo(3)
                myTelno1 = straCoInfo(4)
                ' Same balance rule as in AT970_Rec: with the offset option, the buy balance is
                ' subtracted from the sale balance.
                If modMain.OPT_PrtOffsetMisuVeiw = "True" Then
                    OldMisuRest = Val(straCoInfo(6)) - Val(straCoInfo(5))
                Else
                    OldMisuRest = Val(straCoInfo(6))
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ' Option strings are compared with the exact text True, so any other value leaves the
            ' feature off. The same holds for every OPT_ string test in both methods.
            If modMain.OPT_PrtBold = "True" Then
                BoldNum = 2
            Else
                BoldNum = 0
            End If

            '=========================================================
            '프린트 시작
            '=========================================================
            PrinterControl.PrinterOpen()
            ' Set only after PrinterOpen returns. If PrinterOpen itself throws, the flag is still
            ' False and the Catch does not call PrinterClose.
            bPrinterOpen = True

            ' Barcode, font and alignment values are applied once here. Later blocks re-send their
            ' font size and alignment each time: the title uses 2004, 2005 and 2101, headings use
            ' 2004, 2000 and 2101, and body text returns to 2000, 2000 and 2100.
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)

            PrinterControl.PrinterPrint(CStr(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & vbCrLf))

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            ' One line feed gives the blank line after the title.
            PrinterControl.PrinterLineFeed(1)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            ' Every PrinterSetBold call in this method passes the same 2000 + BoldNum value.
            PrinterControl.PrinterSetBold(2000 + BoldNum)
            PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCr & vbLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + BoldNum)
            ' Separators are 42 characters wide. A row below is at least 1 + 8 + 13 + 13 + 4 = 39
            ' characters.
            PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("공  급  자" & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)

            PrinterControl.PrinterPrint("공  급  자: " & strCompName & vbCr & vbLf)
            PrinterControl.PrinterPrint("사업자  NO: " & myProductCompnumber & vbCr & vbLf)
            PrinterControl.PrinterPrint("대  표  자: " & strCeoName & vbCr & vbLf)
            PrinterControl.PrinterPrint("담  당  자: " & sCoStsName & vbCr & vbLf)
            PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCr & vbLf)
            PrinterControl.PrinterPrint("주      소: " & strAddr1 & strAddr2 & vbCr & vbLf)
            PrinterControl.PrinterPrint("전화  번호: " & strTelno1 & vbCr & vbLf)


            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + BoldNum)
            PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("공급받는자" & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)

            PrinterControl.PrinterPrint("공급받는자: " & myCompName & vbCr & vbLf)
            PrinterControl.PrinterPrint("대  표  자: " & myCeoName & vbCr & vbLf)
            PrinterControl.PrinterPrint("주      소: " & myAddr1 & myAddr2 & vbCr & vbLf)
            PrinterControl.PrinterPrint("전화  번호: " & myTelno1 & vbCr & vbLf)
            PrinterControl.PrinterLineFeed(1)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + BoldNum)
            PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("입 금 내 역" & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)
            PrinterControl.PrinterPrint(" 입금일자       입금액       할인액  방법 " & vbCr & vbLf)
            PrinterControl.PrinterPrint("------------------------------------------" & vbCr & vbLf)

            '===========================================================================
            ' 출력항목 구하기
            '===========================================================================
            For i = 0 To m_RowCount - 1 Step 1
                ' Row fields are read as in AT970_Rec: the last eight characters of column 0,
                ' amounts from columns 2 and 3, and the method from column 4.
                sBooking_code = Strings.Right(Trim(Me.DGReceive.Item(i, 0).ToString), 8)
                dPayMoney = Val(CurrenceNum(Trim(Me.DGReceive.Item(i, 2).ToString)))
                dDcMoney = Val(CurrenceNum(Trim(Me.DGReceive.Item(i, 3).ToString)))
                sBooking_empname = Trim(Me.DGReceive.Item(i, 4).ToString)

                TotalDayHinPan += dDcMoney
                TotalSumMoney = TotalSumMoney + dPayMoney + dDcMoney

                ' Each row is printed as soon as it is read, with amounts padded to 13. Nothing
                ' waits for completion until PrinterWaitComplete at the end.
                PrinterControl.PrinterPrint(" " & sBooking_code & Format(dPayMoney, "#,##0.###").PadLeft(13) & _
                                                Format(dDcMoney, "#,##0.###").PadLeft(13) & _
                                                sBooking_empname.PadLeft(4) & vbCr & vbLf)
            Next
            '=========================================================
            PrinterControl.PrinterPrint("------------------------------------------" & vbCr & vbLf)
            '=========================================================

            PrinterControl.PrinterSetFontSize(2004, 2000)
            ' As in AT970_Rec, the total is the pay amounts alone with the discounts removed, here
            ' padded to 15.
            PrinterControl.PrinterPrint("합계: " & Format(((TotalSumMoney) - (TotalDayHinPan)), "#,##0.###").PadLeft(15) & vbCr & vbLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterPrint("------------------------------------------" & vbCr & vbLf)


            ' List printing skips everything from here up to the blank feed, including the whole
            ' signature section.
            If g_bListPrinting = False Then

                If modMain.OPT_PrtPointVeiw = "True" Then
                    Dim iMemberPoint As Double
                    iMemberPoint = Val(modDBFuncSVR.GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'"))

                    PrinterControl.PrinterPrint("누적포인트: " & Format(iMemberPoint, "#,##0.###").PadLeft(30) & vbCr & vbLf)
                End If


                If modMain.OPT_PrtOldMisuVeiw = "True" Then
                    ' Same balance rule as AT970_Rec: the earlier balance is OldMisuRest +
                    ' TotalSumMoney and the current one is OldMisuRest. Padding is 30 here to fill
                    ' the wider line.
                    PrinterControl.PrinterPrint("전  미수액: " & Format((OldMisuRest + TotalSumMoney), "#,##0.###").PadLeft(30) & vbCr & vbLf)
                End If

                REmonAmount = OldMisuRest - TotalSumMoney

                If modMain.OPT_PrtNowMisuVeiw = "True" Then
                    PrinterControl.PrinterPrint("현  미수액: " & Format(OldMisuRest, "#,##0.###").PadLeft(30) & vbCr & vbLf)
                End If

                If modMain.OPT_PrtBottMemo <> "" Then
                    PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)
                    PrinterControl.PrinterPrint(modMain.OPT_PrtBottMemo & vbCr & vbLf)
                End If

                ' The signature section needs this option in addition to list printing being off.
                If modMain.OPT_PrtSainVeiw = "True" Then
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)

                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("서     명" & vbCr & vbLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)
                    Dim bSignImg As Boolean = False

                    ' The image is tried only when m_signNID is above 0, Sign.bmp exists at the
                    ' file-system root, and both signature options are on. AndAlso stops at the
                    ' first false condition, so the file check is skipped when m_signNID is 0 or
                    ' less.
                    If m_signNID > 0 AndAlso System.IO.File.Exists("\Sign.bmp") AndAlso modMain.OPT_bSIGN_IMG AndAlso modMain.OPT_PrtPDASign Then
                        ' Only a return of 999 counts as loaded. Any other value falls back to
                        ' three empty lines, the same space left when no image is tried.
                        If PrinterControl.PrinterLoadImageFile("\Sign.bmp") = 999 Then 'Success
                            PrinterControl.PrinterSetAlign(2101)
                            PrinterControl.PrinterImage(2300)
                            bSignImg = True
                        Else
                            PrinterControl.PrinterPrint(vbCr & vbLf)
                            PrinterControl.PrinterPrint(vbCr & vbLf)
                            PrinterControl.PrinterPrint(vbCr & vbLf)
                        End If
                    Else
                        PrinterControl.PrinterPrint(vbCr & vbLf)
                        PrinterControl.PrinterPrint(vbCr & vbLf)
                        PrinterControl.PrinterPrint(vbCr & vbLf)
                    End If

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" & vbCr & vbLf)
                End If
            End If

            ' Feeds exactly the option's number of lines, one fewer than AT970_Rec feeds for the
            ' same setting. An empty or non-numeric option gives 0 lines.
            PrinterControl.PrinterLineFeed(CInt(Val(modMain.OPT_PrtBlank)))

            '=========================================================
            iPrint = PrinterControl.PrinterWaitComplete()
            ' Cleared before the close calls, so an exception from PrinterClose or a message box
            ' does not make the Catch close the printer a second time.
            bPrinterOpen = False
            ' Every status calls PrinterClose. 1017 and 1018 also show a message.
            If iPrint = 999 Then 'Success
                PrinterControl.PrinterClose()

            ElseIf iPrint = 1017 Then
                PrinterControl.PrinterClose()
                ' Codes 1017 and 1018 use MessageBox.Show rather than MyMsgBox, and the message
                ' appears after the printer is already closed.
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf iPrint = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If

            '===========================================================================
            ' 프린터 관련 주석종료
            '===========================================================================
        Catch ex As Exception
            If bPrinterOpen Then
                PrinterControl.PrinterClose()
            End If
            MyMsgBox(ex.Message, "")
        Finally
        End Try
    End Sub

End Class
