' Builds a consignment slip for the customer code in txtCcode from the rows of DGConsign, shows it
' as a text preview, and prints it on a Bluebird receipt printer. Print_Preview1300_Box fetches
' the logged-in user's office and the customer from the server, writes the layout into
' FrmInputPreview, and calls Print_Start only when the dialog returns OK. Print_Start first sends
' the consignment unless g_bListPrinting is set, then repeats the printer routine chosen by the
' "Printer" option once per copy, and clears the form afterwards. Blue_print repeats both server
' queries and prints straight to the device, with each section switched by an OPT_* string flag
' compared with "True" or "False". Every request is a tab-separated header line ending in vbCr
' followed by SQL, and every reply starts with one status character, where "e" means failure,
' followed by tab-separated fields.
Partial Public Class FrmConsign

    Inherits System.Windows.Forms.Form

    '위탁출고창용 컬럼번호(MDIParent_InputConsign..DGConsign)-----------------------------
    '------------------------------------------------------------------------------------------

    Private Sub Print_Preview1300_Box()

        Dim BI As New Bluebird.BIP.Printer.Printer

        Dim TempStr As String = ""

        Dim total_amount As Double
        Dim CurnBaln As Double
        Dim ii As Integer

        Dim bytCMD() As Byte

        ReDim bytCMD(2)

        Dim strCeoname As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strTelno1 As String
        Dim strCompnamecomp As String
        Dim strCompsn As String

        Dim strT1 As String
        Dim strT2 As String
        Dim strT3 As String
        Dim strT4 As String
        Dim strT5 As String
        Dim strT6 As String
        Dim strT7 As String

        Dim aStr() As String

        Dim strndsn As String
        Dim irem1 As Double
        Dim total_val1 As Double

        Dim input_price As Double
        Dim input_num As Double
        Dim TOT_input_num As Double
        Dim TOT_input_price As Double
        Dim TOT_input_ex As Double
        Dim TOT_input_in As Double

        Dim strSendData As String = ""

        Try
            '------------------------------------------------------------------------------
            strSendData = ""
            ' The header line carries the login ID, the user code and two fixed fields, and ends
            ' in vbCr; the SQL text is appended directly after it in the same string.
            strSendData &= modTransServer.g_sLogginID & vbTab & _
                           modTransServer.g_sUsercode & vbTab & _
                           "002" & vbTab & "7" & vbCr

            strSendData &= " SELECT u.name, o.compname, " & _
                           " o.ceoname, " & _
                           " o.addr1, " & _
                           " o.addr2, " & _
                           " o.telno1," & _
                           " o.compsn "
            strSendData &= " FROM local_user AS u "
            strSendData &= " LEFT JOIN office AS o ON u.ocode = o.code "
            ' Single quotes in the user code are doubled so the value stays inside the SQL string
            ' literal.
            strSendData &= " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "

            strndsn = modTransServer.SendDataToServer(strSendData)

            ' A reply starting with "e" is an error. An empty reply makes Substring throw, and the
            ' outer Catch then ends the preview with a message.
            If Not strndsn.Substring(0, 1) = "e" Then  '지금상태는 에러

                ' The status character is dropped, so the remaining fields split in SELECT order:
                ' aStr(0) is u.name, aStr(1) compname, and so on to aStr(6) compsn. A reply with
                ' fewer fields makes an index throw, which the outer Catch reports.
                strndsn = strndsn.Substring(1)

                aStr = strndsn.Split(ChrW(9))
                ' The manager name shown below comes from g_sUsername rather than from the u.name
                ' field returned in aStr(0).
                strndsn = g_sUsername

                strCompnamecomp = aStr(1)
                strCeoname = aStr(2)
                strAddr1 = aStr(3)
                strAddr2 = aStr(4)
                strTelno1 = aStr(5)
                strCompsn = aStr(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            Dim frm As New FrmInputPreview
            frm.txtPreview.Text = ""

            ' The title is "내 역 서" while a list is being printed, otherwise the configured
            ' OPT_PrtTitle.
            frm.AddLog("              " + IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle))

            frm.AddLog(" ")
            frm.AddLog("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"))
            frm.AddLog("=======================")
            frm.AddLog("                   공  급  자")
            frm.AddLog("=======================")

            frm.AddLog("공  급  자: " & strCompnamecomp)
            frm.AddLog("사업자  NO: " & strCompsn)
            frm.AddLog("대  표  자: " & strCeoname)
            frm.AddLog("담  당  자: " & strndsn)
            frm.AddLog("담당자  HP: " & g_sUserhp)

            frm.AddLog("주      소: " & strAddr1 & strAddr2)
            frm.AddLog("전화  번호: " & strTelno1)


            frm.AddLog("=======================")
            frm.AddLog("                  공급받는자")
            frm.AddLog("=======================")

            '------------------------------------------------------------------------------
            strSendData = ""
            strSendData &= modTransServer.g_sLogginID & vbTab & _
                          modTransServer.g_sUsercode & vbTab & _
                           "002" & vbTab & "7" & vbCr

            strSendData &= " SELECT compname, ceoname," & _
                           " addr1," & _
                           " addr2," & _
                           " telno1," & _
                           " curn_baln_buy," & _
                           " curn_baln_sale "
            strSendData &= " FROM customer "
            ' Only the customer whose code is in txtCcode is read, and rows with part 9 are
            ' excluded.
            strSendData &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            strSendData &= " AND part <> 9 "

            strndsn = modTransServer.SendDataToServer(strSendData)

            If Not strndsn.Substring(0, 1) = "e" Then  '지금상태는 에러

                strndsn = strndsn.Substring(1)

                aStr = strndsn.Split(ChrW(9))

                strT1 = aStr(0)
                strT2 = aStr(1)
                strT3 = aStr(2)
                strT4 = aStr(3)
                strT5 = aStr(4)
                ' aStr(5) is curn_baln_buy and aStr(6) is curn_baln_sale, so a sale balance of
                ' 50000 and a buy balance of 20000 give 30000; Val turns blank fields into 0.
                CurnBaln = Val(aStr(6)) - Val(aStr(5))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            frm.AddLog("공급받는자: " & strT1)
            frm.AddLog("대  표  자: " & strT2)
            frm.AddLog("주      소: " & strT3 & strT4)
            frm.AddLog("전화  번호: " & strT5)
            frm.AddLog(" ")

            frm.AddLog("=======================")
            ' Index 0 of i_cbWhere heads the item list as 입고; every other index heads it as 판매.
            If i_cbWhere.SelectedIndex = 0 Then
                frm.AddLog("                    입      고")
            Else
                frm.AddLog("                    판      매")
            End If
            frm.AddLog("=======================")

            frm.AddLog("   상품명/규격           수량     단가   ")
            frm.AddLog("-----------------------------------------")


            ' Running totals are reset here because the same variables are reused for every row of
            ' the loop.
            total_amount = 0
            TOT_input_price = 0
            total_val1 = 0
            TOT_input_num = 0
            TOT_input_in = 0
            TOT_input_ex = 0

            ' The row count comes from xDataTable while the values are read from DGConsign, so the
            ' grid must hold at least as many rows as the table.
            For ii = 0 To xDataTable.Rows.Count - 1

                ' A quantity that is blank or "0" is taken as 1; any other text is converted to
                ' Double.
                irem1 = IIf(Trim(DGConsign.Item(ii, 5).ToString) = "0" OrElse Trim(DGConsign.Item(ii, 5).ToString) = "", "1", DGConsign.Item(ii, 5).ToString)
                ' Unlike the Val calls, this implicit conversion throws on non-numeric text, and
                ' the Catch then ends the preview.
                input_price = Trim(DGConsign.Item(ii, 6).ToString)
                input_num = Trim(DGConsign.Item(ii, 7))
                ' Val reads the row total and gives 0 for text that does not start with a number.
                total_amount = Val(DGConsign.Item(ii, COL_E합계액))

                ' Positive totals go to TOT_input_in and zero or negative ones to TOT_input_ex.
                ' For example, rows of 1000 and -300 give in 1000, ex -300 and TOT_input_price
                ' 700.
                If total_amount > 0 Then
                    TOT_input_in += total_amount
                Else
                    TOT_input_ex += total_amount
                End If

                TOT_input_price += total_amount

                ' Columns 1 and 2 are joined with "/" and padded by modMain.RPad to the width
                ' given by COL_M입고사업장.
                strT6 = modMain.RPad(DGConsign.Item(ii, 1).ToString & "/" & DGConsign.Item(ii, 2).ToString, COL_M입고사업장)

                ' Columns 3, 4 and 5 are joined with "/" and padded on the right to 19 characters.
                strT7 = (DGConsign.Item(ii, 3).ToString & "/" & DGConsign.Item(ii, 4).ToString & "/" & _
                          DGConsign.Item(ii, 5).ToString).PadRight(19)

                ' When OPT_ConPriceView is "True", prices and amounts are hidden and only the two
                ' text lines are written.
                If OPT_ConPriceView = "True" Then
                    frm.AddLog(strT6)
                    frm.AddLog(Format(strT7, ""))
                Else
                    ' The unit price goes on the name line and the row total on the spec line,
                    ' each after a fixed run of spaces.
                    frm.AddLog(strT6 & "                               " & Format(input_price, "#,##0.###"))
                    frm.AddLog(Format(strT7, "") & "                                  " & Format(total_amount, "#,##0.###"))
                End If
            Next

            frm.AddLog("-----------------------------------------")

            ' The subtotal and the grand total both show TOT_input_price, and both appear only
            ' when the option is exactly "False"; any other value prints neither.
            If OPT_ConPriceView = "False" Then
                frm.AddLog("소      계: " & Format(TOT_input_price, "#,##0.###"))
            End If
            frm.AddLog("=======================")
            If OPT_ConPriceView = "False" Then
                frm.AddLog("총합  계액: " & Format(TOT_input_price, "#,##0.###"))
            End If

            If OPT_PrtBottMemo <> "" Then
                frm.AddLog("=======================")
                frm.AddLog(OPT_PrtBottMemo)
            End If
            frm.AddLog("=======================")
            frm.AddLog(" ")
            frm.AddLog("서명 : ")
            frm.AddLog(" ")
            frm.AddLog("=======================")

            ' Closing the preview with anything other than OK discards the slip without printing
            ' or sending.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call Print_Start()
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sends the consignment if needed, prints the configured number of copies on the selected
    ''' printer type, and then clears the entry fields.
    ''' </summary>
    Private Sub Print_Start()

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If g_bListPrinting = False Then
                ' For a normal print, ConsignSendData must succeed first; a False result leaves
                ' before anything is printed or cleared.
                If ConsignSendData(False) = False Then Exit Sub
            End If

            '선택된 프린터 설정
            Dim nPrinterType As Integer
            ' The printer type defaults to 0 when the option is not set.
            nPrinterType = Val(GetOptionValue("Printer", CStr(0)))

            Dim iLoop As Integer

            Dim nPageNum As Integer

            If g_bListPrinting Then
                ' List prints take their copy count from PrintPageNum2 (default "1"); normal
                ' prints use OPT_PrtPiece.
                nPageNum = Val(GetOptionValue("PrintPageNum2", "1"))
            Else
                nPageNum = Val(OPT_PrtPiece)

            End If

            ' Types 0 to 3 each select one print routine; any other value prints nothing, and a
            ' copy count of 0 or less skips the loops.
            If nPrinterType = 0 Then

                For iLoop = 1 To nPageNum
                    Blue_print() 'PM-50II 로 출력
                Next

            ElseIf nPrinterType = 1 Then

                For iLoop = 1 To nPageNum
                    Blue_Print1300_Big() 'PM-1300 세로로 길게 출력
                Next

            ElseIf nPrinterType = 2 Then
                For iLoop = 1 To nPageNum
                    Blue_Print1300_Box() 'PM-1300 박스로 출력
                Next
            ElseIf nPrinterType = 3 Then
                For iLoop = 1 To nPageNum
                    Blue_Print1300_2Line()
                Next
            End If

            If g_bListPrinting = False Then
                ' The form is cleared only after a normal print, so a list print keeps the current
                ' entries.
                cleartext(True, True)
            End If

        Catch ex As Exception

        Finally
            ' The cursor goes back to default on every exit, including after an exception.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Prints the slip directly on the Bluebird device, reading the same office and customer data
    ''' as the preview, with each section controlled by its own option.
    ''' </summary>
    Private Sub Blue_print()

        Dim BI As New Bluebird.BIP.Printer.Printer

        Dim TempStr As String = ""

        Dim total_amount As Double
        Dim CurnBaln As Double
        Dim ii As Integer

        Dim bytCMD() As Byte

        ReDim bytCMD(2)

        Dim strCeoname As String
        Dim strAddr1 As String
        Dim strAddr2 As String
        Dim strTelno1 As String
        Dim strCompnamecomp As String

        Dim strCustPnameCust As String
        Dim strCustCeonameCust As String
        Dim strCustAddr1Cust As String
        Dim strCustAddr2Cust As String
        Dim strCustTelno1Cust As String

        Dim aStr() As String

        Dim strndsn As String
        Dim strUserName As String
        Dim strText As String
        Dim irem1 As String
        Dim total_val1 As Double

        Dim input_price As String
        Dim TOT_input_num As Double
        Dim FontRegist As Long

        Dim strSendData As String = ""

        Try

            ' The device must open first; on failure the routine shows a message and leaves, and
            ' the Finally block still runs.
            If Not BI.Open(0) Then

                MyMsgBox("Open Error", "")
                Exit Sub

            End If

            strSendData = ""
            strSendData &= modTransServer.g_sLogginID & vbTab & _
                          modTransServer.g_sUsercode & vbTab & _
                          "002" & vbTab & "6" & vbCr


            strSendData &= " SELECT u.name, o.compname, " & _
                           " o.ceoname, " & _
                           " o.addr1, " & _
                           " o.addr2, " & _
                           " o.telno1" & _
                           " FROM local_user AS u "
            strSendData &= " LEFT JOIN office AS o ON u.ocode = o.code" & _
                           " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "

            strndsn = modTransServer.SendDataToServer(strSendData)

            If Not strndsn.Substring(0, 1) = "e" Then  '지금상태는 에러

                strndsn = strndsn.Substring(1)

                aStr = strndsn.Split(ChrW(9))
                ' Here the manager name is taken from the returned u.name field, not from
                ' g_sUsername as in the preview.
                strUserName = aStr(0)

                strCompnamecomp = aStr(1)
                strCeoname = aStr(2)
                strAddr1 = aStr(3)
                strAddr2 = aStr(4)
                strTelno1 = aStr(5)

            Else

                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub

            End If

            '------------------------------------------------------------------------------
            strSendData = ""
            strSendData &= modTransServer.g_sLogginID & vbTab & _
                           modTransServer.g_sUsercode & vbTab & _
                           "002" & vbTab & "7" & vbCr

            strSendData &= " SELECT compname, ceoname," & _
                           " addr1," & _
                           " addr2, " & _
                           " telno1," & _
                           " curn_baln_buy," & _
                           " curn_baln_sale" & _
                           " FROM customer "
            strSendData &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            strSendData &= " AND part <> 9 "

            strndsn = modTransServer.SendDataToServer(strSendData)

            If Not strndsn.Substring(0, 1) = "e" Then  '지금상태는 에러

                strndsn = strndsn.Substring(1)

                aStr = strndsn.Split(ChrW(9))

                strCustPnameCust = aStr(0)
                strCustCeonameCust = aStr(1)
                strCustAddr1Cust = aStr(2)
                strCustAddr2Cust = aStr(3)
                strCustTelno1Cust = aStr(4)

                CurnBaln = Val(aStr(6)) - Val(aStr(5))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            '------------------------------------------------------------------------------

            If OPT_PrtBold = "True" Then
                ' FontRegist is passed to every body line and added to 8 on heading lines, so the
                ' bold option applies to both.
                FontRegist = 1
            Else
                FontRegist = 0
            End If

            ' Density, line spacing and font type are set once before any text is sent.
            BI.SetDensity(4)
            BI.SetLineSpacing(24)
            BI.RegisterFontType(2)

            If OPT_PrtTitleVeiw = "True" Then BI.PrintText(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbCrLf, 58)

            ' The warning line is printed on a normal print when m_bSendSuccess is False.
            If Not g_bListPrinting AndAlso Not m_bSendSuccess Then
                BI.PrintText("전송누락발생!!!" + vbCrLf, FontRegist) '전송누락발생시 출력
            End If

            BI.PrintText(" " + vbCrLf, FontRegist)

            If OPT_PrtDateVeiw = "True" Then
                BI.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, FontRegist)
            End If

            If OPT_PrtGongVeiw = "True" Then
                BI.PrintText("================================" + vbCrLf, FontRegist)

                ' With i_cbWhere at index 1 the labels swap: the own office is printed as 공급받는자
                ' and, below, the customer as 공급자. Any other index keeps the office as 공급자.
                If i_cbWhere.SelectedIndex = 1 Then
                    BI.PrintText("   공급받는자   " + vbCrLf, 8 + FontRegist)
                    BI.PrintText("================================" + vbCrLf, FontRegist)
                    BI.PrintText("공급받는자: " & strCompnamecomp & vbCrLf, FontRegist)
                Else
                    BI.PrintText("   공  급  자   " + vbCrLf, 8 + FontRegist)
                    BI.PrintText("================================" + vbCrLf, FontRegist)
                    BI.PrintText("공  급  자: " & strCompnamecomp & vbCrLf, FontRegist)
                End If

                BI.PrintText("대  표  자: " & strCeoname & vbCrLf, FontRegist)
                BI.PrintText("담  당  자: " & strUserName & vbCrLf, FontRegist)
                BI.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, FontRegist)

                BI.PrintText("주      소: " & strAddr1 & strAddr2 & vbCrLf, FontRegist)
                BI.PrintText("전화  번호: " & strTelno1 & vbCrLf, FontRegist)
            End If

            If OPT_PrtBatVeiw = "True" Then
                BI.PrintText("================================" + vbCrLf, FontRegist)

                If i_cbWhere.SelectedIndex = 1 Then
                    BI.PrintText("   공  급  자   " + vbCrLf, 8 + FontRegist)
                    BI.PrintText("================================" + vbCrLf, FontRegist)
                    BI.PrintText("공  급  자: " & strCustPnameCust & vbCrLf, FontRegist)
                Else

                    BI.PrintText("   공급받는자   " + vbCrLf, 8 + FontRegist)
                    BI.PrintText("================================" + vbCrLf, FontRegist)
                    BI.PrintText("공급받는자: " & strCustPnameCust & vbCrLf, FontRegist)

                End If

                BI.PrintText("대  표  자: " & strCustCeonameCust & vbCrLf, FontRegist)
                BI.PrintText("주      소: " & strCustAddr1Cust & strCustAddr2Cust & vbCrLf, FontRegist)
                BI.PrintText("전화  번호: " & strCustTelno1Cust & vbCrLf, FontRegist)

            End If

            BI.PrintText("================================" + vbCrLf, FontRegist)
            If i_cbWhere.SelectedIndex = 0 Then
                BI.PrintText("   입      고   " + vbCrLf, 8 + FontRegist)
            Else
                BI.PrintText("   판      매   " + vbCrLf, 8 + FontRegist)
            End If
            BI.PrintText("================================" + vbCrLf, FontRegist)

            If OPT_PrtSale1 = "True" Then
                BI.PrintText(" 상품명/규격     수량      소계 " + vbCrLf, FontRegist)
            End If
            '물결--------------
            BI.PrintText("--------------------------------" + vbCrLf, FontRegist)

            total_amount = 0
            total_val1 = 0
            TOT_input_num = 0
            For ii = 0 To xDataTable.Rows.Count - 1

                ' Only a blank quantity becomes 1 here; "0" is kept. For example, quantities "",
                ' "3" and "0" add up to a total quantity of 4.
                irem1 = IIf(Trim(DGConsign.Item(ii, 5).ToString) = "", "1", DGConsign.Item(ii, 5).ToString)
                input_price = Trim(DGConsign.Item(ii, 6).ToString)

                ' total_val1 sums all row totals, positive and negative alike.
                total_amount = Val(DGConsign.Item(ii, COL_E합계액).ToString)
                total_val1 = total_val1 + total_amount

                TOT_input_num += Val(irem1)

                If OPT_PrtNotNorm = "True" Then
                    ' When OPT_PrtNotNorm is "True", only the name column is used; otherwise name
                    ' and spec are joined with "/" before HLeft is applied with COL_ETYPE.
                    strText = HLeft(DGConsign.Item(ii, 1), COL_ETYPE, False)
                Else
                    strText = HLeft(DGConsign.Item(ii, 1) & "/" & DGConsign.Item(ii, 2), COL_ETYPE, False)
                End If

                If OPT_PrtSale1 = "True" Then
                    If OPT_ConPriceView = "True" Then '수량

                        BI.PrintText((strText & irem1.PadLeft(4) & vbCrLf), FontRegist)

                    Else
                        ' The quantity is padded to 4 characters and the formatted amount is
                        ' padded on the left to the width given by COL_E입고창고코드.
                        BI.PrintText(strText & irem1.PadLeft(4) & Format(total_amount, "#,##0.###").PadLeft(COL_E입고창고코드) & vbCrLf, FontRegist)
                    End If
                End If

                ' When PrintDivLine_Opt is "True", a divider is printed after every row, even when
                ' OPT_PrtSale1 hides the row itself.
                If PrintDivLine_Opt = "True" Then
                    BI.PrintText("--------------------------------" & vbCrLf, FontRegist)
                End If
            Next

            BI.PrintText("================================" + vbCrLf, FontRegist)

            If OPT_ConPriceView = "False" Then

                ' Total quantity and total amount are printed only when prices are shown, that is,
                ' when OPT_ConPriceView is exactly "False".
                If OPT_PrtTotalCnt = "True" Then BI.PrintText("총수량합계: " & Format(TOT_input_num, "#,##0.###").PadLeft(20) + vbCrLf, FontRegist)

                If OPT_PrtTotalVeiw = "True" Then
                    BI.PrintText("합계: " & Format(total_val1, "#,##0.###").PadLeft(10) + vbCrLf, 8)
                    BI.PrintText("--------------------------------" + vbCrLf, FontRegist)

                End If

            End If

            ' The bottom memo and the signature box appear only on normal prints, not on list
            ' prints.
            If g_bListPrinting = False Then

                If OPT_PrtBottMemo <> "" Then
                    BI.PrintText("================================" + vbCrLf, FontRegist)
                    BI.PrintText(OPT_PrtBottMemo + vbCrLf, FontRegist)
                End If

                If OPT_PrtSainVeiw = "True" Then
                    BI.PrintText("================================" + vbCrLf, FontRegist)

                    BI.PrintText(vbCrLf, FontRegist)
                    BI.PrintText("서명 : " + vbCrLf, 8)
                    BI.PrintText(vbCrLf, FontRegist)

                    BI.PrintText("================================" + vbCrLf, FontRegist)
                End If
            End If

            ' The loop runs from 0, so it feeds one more line than OPT_PrtBlank: "3" feeds 4
            ' lines, and a blank value (Val gives 0) feeds 1.
            For ii = 0 To Val(OPT_PrtBlank)

                BI.PrintText(vbCrLf, 0)
            Next

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' On every exit, including errors and the early Exit Sub calls, the routine waits for
            ' the device to finish and then closes it.
            BI.WaitUntilPrintEnd()
            BI.Close()
        End Try

    End Sub

End Class
