' Records a customer payment on the server and prints a receipt of the payments listed in the
' form's grid. The save handler checks the chosen payment type and its input, and may run a modal
' FrmCard step for card or cash payments. It then sends one tab-separated record and, on success,
' clears the inputs, resets the global point amounts and recalculates the displayed balances. The
' receipt routine reads the customer and issuing office from the server and prints each row of
' DGReceive line by line. m_iBizMode, mCardSucc and the global customer code and point values tie
' the two routines to the rest of the form.
Partial Public Class FrmInputPayIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Extra amount added to the customer balance when the amount box is refilled after a save; an
    ''' empty string means nothing is added.
    ''' </summary>
    Dim m_CurrentSalePrice As String
    ''' <summary>
    ''' Checked right after the FrmCard dialog closes: the save goes on only while it is True. The
    ''' save handler sets it back to True at its end, whether the server accepted the payment or
    ''' not.
    ''' </summary>
    Dim mCardSucc As Boolean
    ''' <summary>
    ''' 1 selects request code "006", sends the real saved and used points and allows the card
    ''' checks; any other value selects "503" and sends zero for both point fields.
    ''' </summary>
    Dim m_iBizMode As Integer

#Region " Windows Form 디자이너에서 생성한 코드 "

    ''' <summary>
    ''' Prints the payment receipt: supplier, customer, payment lines and balances. Any exception
    ''' ends printing with a message, so a receipt can stop partway with only the lines already spooled.
    ''' </summary>
    Private Sub MC8800p_Rec()
        ' Each reply from SendDataToServer starts with one status character. "e" means failure;
        ' otherwise that character is cut off and the rest is split on tabs.
        Dim ReadVal As String = ""
        Dim BoldFlag As Boolean
        Dim iCount As Integer
        Dim sOffceName As String, sOfficeCorNO As String, sOfficeCeoName As String, sOfficeUpTae As String
        Dim sOfficeUptJong As String, sOfficeAddr1 As String, sOfficeAddr2 As String
        Dim sCorpName As String, sCorpNo As String, sCorpCeoName As String, sCorpAddr1 As String
        Dim sCorpAddr2 As String, sCorpTelNo As String, sCorpHpNo As String
        Dim sOffceTelNo As String, sOfficePostNo As String, sOfficeFaxNo As String
        Dim sBuff As String = ""
        Dim MT_Chr(2) As Byte
        Dim StrTem As String
        Dim lngOldMisu As Double, lngR1 As Double, lngR2 As Double
        Dim lngR4 As Double, lngR5 As Double
        Dim lngTotalm As Double
        Dim Row As Integer
        Dim item As String

        lngTotalm = 0
        lngR1 = 0
        lngR4 = 0
        lngR2 = 0


        Try
            '거래처의 직전 미수금 구하기
            sBuff = ""
            ' Each request is a tab-separated header (login ID, user code, request code, a count
            ' field) ended by vbCr, followed by the SQL text.
            sBuff = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            '발급자
            If SelectGongOfficeCode_Opt = 0 Then
                ' Both queries return the same seven columns in the same order, so the index reads
                ' below work for either. Column 0 (user name or the literal 1) is never read; the
                ' staff name comes from g_sUsername instead.
                sBuff &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sBuff &= " FROM local_user AS u "
                sBuff &= " LEFT JOIN office AS o ON u.ocode = o.code "
                sBuff &= " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                sBuff &= " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sBuff &= " FROM office"
                sBuff &= " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ReadVal = SendDataToServer(sBuff)

            ' An empty reply makes Substring throw; the Catch below turns that into the
            ' print-failure message instead of this one.
            If ReadVal.Substring(0, 1) = "e" Then
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            Else
                ReadVal = ReadVal.Substring(1)
                Dim DeliveryStr() As String
                DeliveryStr = ReadVal.Split(vbTab)
                sCorpHpNo = g_sUsername
                sOffceName = DeliveryStr(1)
                sOfficeCeoName = DeliveryStr(2)
                sOfficeAddr1 = DeliveryStr(3)
                sOfficeAddr2 = DeliveryStr(4)
                sOffceTelNo = DeliveryStr(5)
                sOfficeCorNO = DeliveryStr(6)
            End If

            '공급받는자
            sBuff = ""
            sBuff = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            sBuff &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sBuff &= " FROM customer "
            sBuff &= " WHERE code= '" & Replace(g_sCusTomCode, "'", "''") & "'"
            ReadVal = SendDataToServer(sBuff)
            If ReadVal.Substring(0, 1) = "e" Then
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            Else
                ReadVal = ReadVal.Substring(1)
                Dim DeliveryStr() As String
                DeliveryStr = ReadVal.Split(vbTab)
                sCorpName = DeliveryStr(0)
                sCorpCeoName = DeliveryStr(1)
                sCorpAddr1 = DeliveryStr(2)
                sCorpAddr2 = DeliveryStr(3)
                sCorpTelNo = DeliveryStr(4)
                ' With the offset option on, the previous balance is the sale balance minus the
                ' buy balance (sale 500,000, buy 120,000 gives 380,000); otherwise the sale
                ' balance alone is used.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    lngOldMisu = Val(DeliveryStr(6)) - Val(DeliveryStr(5))
                Else
                    lngOldMisu = Val(DeliveryStr(6))
                End If
            End If

            If OPT_PrtBold = "True" Then
                BoldFlag = True
            Else
                BoldFlag = False
            End If

            dllPrinter.SetJustification_Printer(1)
            ' Title line: a fixed heading when printing in list mode, the configured receipt title
            ' otherwise, spooled at size 3. Every line is spooled and then printed at once, so
            ' output already sent stays on paper if a later step fails.
            dllPrinter.Save_Spool_Printer(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & vbCr & vbLf, 3, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            ' The format strings have no placeholders, so String.Format returns the text unchanged
            ' and the extra 0 is ignored.
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("공  급  자: " & sOffceName & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("사업자  NO: " & sOfficeCorNO & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("대  표  자: " & sOfficeCeoName & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("담  당  자: " & sCorpHpNo & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("담당자  HP: " & g_sUserhp & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("주      소: " & sOfficeAddr1 & sOfficeAddr2 & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("전화  번호: " & sOffceTelNo & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("공급받는자: " & sCorpName & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("대  표  자: " & sCorpCeoName & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("주      소: " & sCorpAddr1 & sCorpAddr2 & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("전화  번호: " & sCorpTelNo & vbCrLf, 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("입 금 내 역" & vbCrLf, 2), 2, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format(" 입금일자       입금액       할인액  방법 " & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            ' Grid columns read per row: 0 is the date (last 8 characters kept), 2 the paid
            ' amount, 3 the discount, 4 the payment method. lngR2 sums discounts only, while
            ' lngTotalm sums amount plus discount.
            For iCount = 0 To m_RowCount - 1
                StrTem = Microsoft.VisualBasic.Right(Trim(DGReceive.Item(iCount, 0).ToString()), 8)
                lngR1 = Val(ModString.CurrenceNum(Trim(DGReceive.Item(iCount, 2).ToString())))
                lngR4 = Val(ModString.CurrenceNum(Trim(DGReceive.Item(iCount, 3).ToString())))
                item = Trim(DGReceive.Item(iCount, 4).ToString())
                lngR2 = lngR2 + lngR4
                lngTotalm = lngTotalm + lngR1 + lngR4

                dllPrinter.SetJustification_Printer(0)
                ' Fixed-width row: 1 space, the 8-character date, two amounts right-aligned in 13
                ' characters each, and the method in 4, so the row lines up under the header text
                ' above.
                dllPrinter.Save_Spool_Printer(" " & StrTem & Format(lngR1, "#,##0.###").PadLeft(13) & Format(lngR4, "#,##0.###").PadLeft(13) & _
                                item.PadLeft(4) & vbCrLf, 0, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)
            Next

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The total subtracts the summed discounts from the summed amount-plus-discount,
            ' leaving the paid amounts only. Rows (10,000 / 500) and (20,000 / 0) give lngTotalm
            ' 30,500, lngR2 500 and a printed total of 30,000.
            dllPrinter.Save_Spool_Printer(String.Format("합계: " & Format(lngTotalm - lngR2, "#,##0.###").PadLeft(15) & vbCrLf, 2), 2, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, BoldFlag)
            dllPrinter.Print_Spool_Printer(True)

            ' The points, balances, memo and signature block are printed only for a single
            ' receipt, not in list mode.
            If g_bListPrinting = False Then
                If OPT_PrtPointVeiw = "True" Then
                    Dim lngPoint As Double
                    lngPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'"))

                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("누적포인트: " & Format(lngPoint, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, BoldFlag)
                    dllPrinter.Print_Spool_Printer(True)
                End If

                dllPrinter.SetJustification_Printer(0)
                If OPT_PrtOldMisuVeiw = "True" Then
                    ' The balance read from the server already reflects these payments, so the
                    ' earlier balance is rebuilt by adding back amount plus discount. A balance of
                    ' 70,000 after paying 30,000 prints 100,000.
                    dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(lngOldMisu + lngTotalm, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, BoldFlag)
                End If
                ' This flush runs whether or not the option added a line to the spool.
                dllPrinter.Print_Spool_Printer(True)

                lngR5 = lngOldMisu - lngTotalm

                dllPrinter.SetJustification_Printer(0)
                If OPT_PrtNowMisuVeiw = "True" Then
                    ' The current balance is the value read from the server unchanged.
                    dllPrinter.Save_Spool_Printer(String.Format("현  미수액: " & Format(lngOldMisu, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, BoldFlag)
                End If
                dllPrinter.Print_Spool_Printer(True)


                If OPT_PrtBottMemo <> "" Then
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
                    dllPrinter.Print_Spool_Printer(True)
                    dllPrinter.SetJustification_Printer(0)
                    dllPrinter.Save_Spool_Printer(OPT_PrtBottMemo & vbCrLf, 0, BoldFlag)
                    dllPrinter.Print_Spool_Printer(True)
                End If

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)
            End If

            ' The loop runs from 0, so it feeds OPT_PrtBlank + 1 blank lines (3 gives 4), in both
            ' list and receipt mode.
            For iCount = 0 To OPT_PrtBlank
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, BoldFlag)
                dllPrinter.Print_Spool_Printer(True)
            Next iCount

        Catch ex As Exception
            MyMsgBox("영수증 출력에 실패하였습니다.", "")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Validates the payment entry, optionally runs the card or cash step, sends one payment record
    ''' and then refreshes the amount and balance boxes. The last chosen payment type is stored even
    ''' when the send fails.
    ''' </summary>
    Private Sub BtnipSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnipSave.Click
        Dim sBuff As String = ""
        Dim ReadVal As String
        Dim lngIP As Double
        Dim lngIpDC As Double
        Dim strMemo As String = ""
        Dim strCode As String = ""
        Dim Tamp As Integer
        Dim strPayMain As String = "", strPaySub As String = "", strPaySubCode As String = ""

        If PdaSendLocked() Then
            Exit Sub
        End If

        ' For a bill payment, the button still showing its register caption means no bill has been
        ' picked yet.
        If CmbCashType2.SelectedIndex = 3 And btnBill.Text = "어음 등록" Then
            MessageBox.Show("등록된 어음이 없습니다. 신규어음을 등록해주세요.")
            Exit Sub
        End If

        ' Combo index to payment-type code: 0 cash "1", 1 card "5", 2 bank "6", 3 bill "2".
        If CmbCashType2.SelectedIndex = 0 Then
            strPayMain = "1"
        ElseIf CmbCashType2.SelectedIndex = 1 Then
            strPayMain = "5"
            ' Items are read as "code name": Val of the text up to the first space gives the code,
            ' and Mid from that space gives the name with a leading space. "12 ABC" gives code 12
            ' and name " ABC".
            Tamp = InStr(CmbCard2.SelectedItem, " ")
            strPaySubCode = Val(Microsoft.VisualBasic.Left(CmbCard2.SelectedItem, Tamp))
            strPaySub = Microsoft.VisualBasic.Mid(CmbCard2.SelectedItem, Tamp).ToString
        ElseIf CmbCashType2.SelectedIndex = 2 Then
            strPayMain = "6"
            If CmbBank.Text = "" Then
                MyMsgBox("등록된 통장이 없으면 통장입금 할 수 없습니다.", "")
                Exit Sub
            End If
            Tamp = InStr(CmbBank.SelectedItem, " ")
            strPaySubCode = Val(Microsoft.VisualBasic.Left(CmbBank.SelectedItem, Tamp))
            strPaySub = Microsoft.VisualBasic.Mid(CmbBank.SelectedItem, Tamp).ToString
        ElseIf CmbCashType2.SelectedIndex = 3 Then
            strPayMain = "2"
            Tamp = InStr(btnBill.Text, " ")
            ' For bills, the button caption is sent as both the sub-code and the sub-name.
            strPaySubCode = btnBill.Text
            strPaySub = btnBill.Text
        End If

        ' Without a customer the form closes instead of only warning, because every later request
        ' is keyed by that code.
        If g_sCusTomCode = "" Then
            MyMsgBox("거래처가 정확치 않습니다. 거래처를 다시 선택하세요.", "")
            Me.Close()
            Exit Sub
        End If
        ' The record is refused only when amount, used points and discount are all zero; any one
        ' of them being non-zero is enough.
        If Val(txtInPrice.Text) = 0 AndAlso g_dUsePoint = 0 AndAlso Val(TxtIpDC.Text) = 0 Then
            MyMsgBox("입금액을 정확히 입력하세요.", "")
            Exit Sub
        End If

        '카드 결제 옵션이 체크되어 있을경우 신용카드 결제로 입금하게 한다.
        If GetOptionValue("ChkInputCard", "False") = "True" And m_iBizMode = 1 Then
            ' Card setup must be complete before the dialog opens. CardKind must be non-zero and a
            ' device must be chosen. Kind 1 also needs a terminal number, kind 2 needs both the
            ' store and employee IDs, and any other kind is rejected.
            If CmbCashType2.SelectedIndex = 1 Then
                If Val(GetOptionValue("CardKind", "0")) = 0 Then
                    MyMsgBox("환경설정에서 결제구분을 먼저 선택하세요", "")
                    Exit Sub
                Else
                    If Val(GetOptionValue("EquitMent", "0")) = 0 Then
                        MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 장치를 먼저 선택하세요.", "")
                        Exit Sub
                    Else
                        If Val(GetOptionValue("CardKind", "0")) = 1 Then
                            If GetOptionValue("DanNO", "") = "" Then
                                MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 단말기 번호를 먼저 등록하세요.", "")
                                Exit Sub
                            End If
                        ElseIf Val(GetOptionValue("CardKind", "0")) = 2 Then
                            If GetOptionValue("PGstoreName", "") = "" Or GetOptionValue("PGemployeeName", "") = "" Then
                                MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 가맹점아이디/직원아이디를 먼저 입력하세요.", "")
                                Exit Sub
                            End If
                        Else
                            MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 카드결제방식을 선택하세요.", "")
                            Exit Sub
                        End If
                    End If
                End If

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' Mode 0 opens the card dialog for the amount typed; the form passes itself so the
                ' dialog runs against this form.
                Dim fc As New FrmCard
                fc.SetFormMode(Val(txtInPrice.Text), 0, Me)
                fc.ShowDialog()
            ElseIf CmbCashType2.SelectedIndex = 0 And CmbCash.SelectedIndex = 1 Then

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim fc As New FrmCard
                ' Mode 1 is used for cash when the second cash option (index 1) is selected.
                fc.SetFormMode(Val(txtInPrice.Text), 1, Me)
                fc.ShowDialog()
            End If

            ' Only the two cases that opened the dialog check mCardSucc; other payment types go
            ' straight on to the send.
            If CmbCashType2.SelectedIndex = 1 And mCardSucc = False Then Exit Sub
            If CmbCashType2.SelectedIndex = 0 And CmbCash.SelectedIndex = 1 And mCardSucc = False Then Exit Sub
        End If

        lngIP = Val(txtInPrice.Text)
        lngIpDC = Val(TxtIpDC.Text)
        strMemo = TxtIpMemo.Text
        strCode = g_sCusTomCode

        '매출입금과 반품입금을 다르게 처리한다.
        If m_iBizMode = 1 Then
            sBuff = "006"
        Else
            sBuff = "503"
        End If

        ' Record layout after the header: office code, customer code, amount, discount, memo,
        ' payment type, sub-code, sub-name, saved points, used points. The fields are
        ' tab-separated and the last ends with vbCr, so the server depends on this order.
        sBuff = String.Concat("", g_sLogginID, vbTab, g_sUsercode, vbTab & sBuff & vbTab & "10" & Chr(13))
        sBuff = String.Concat(sBuff, CStr(g_nOcode), vbTab) ' 지사코드
        sBuff = String.Concat(sBuff, strCode, vbTab) ' 거래처코드
        sBuff = String.Concat(sBuff, CStr(lngIP), vbTab) '입금액
        sBuff = String.Concat(sBuff, CStr(lngIpDC), vbTab) '할인액
        sBuff = String.Concat(sBuff, strMemo, vbTab) ' 입금내역..
        sBuff = String.Concat(sBuff, strPayMain, vbTab) '지급수단
        sBuff = String.Concat(sBuff, strPaySubCode, vbTab) '은행코드
        sBuff = String.Concat(sBuff, strPaySub, vbTab)

        If m_iBizMode = 1 Then
            sBuff = String.Concat(sBuff, CStr(g_dSavePoint), vbTab)
            sBuff = String.Concat(sBuff, CStr(g_dUsePoint), vbCr)
        Else
            sBuff = String.Concat(sBuff, CStr(0), vbTab)
            sBuff = String.Concat(sBuff, CStr(0), vbCr)
        End If

        ReadVal = ModTransServer.SendDataToServer(sBuff)
        ' A reply whose first character, after trimming, is "e" counts as failure, as in the other
        ' checks in this file.
        If Microsoft.VisualBasic.Left(Trim(ReadVal), 1) <> "e" Then

            ' For the four listed login IDs only, the customer's bigo memo is rewritten so it
            ' starts with the payment type text and a slash.
            If g_sLogginID = "demo_user01" Or g_sLogginID = "demo_user02" Or g_sLogginID = "demo_user03" Or g_sLogginID = "demo_user04" Then
                sBuff = g_sLogginID & vbTab & g_sUsercode & vbTab & "002"
                sBuff &= vbTab & "1" & vbCr
                sBuff &= " SELECT bigo FROM customer WHERE code = '" & Replace(strCode, "'", "''") & "'"
                ReadVal = ModTransServer.SendDataToServer(sBuff)
                If Not ReadVal.Substring(0, 1) = "e" Then
                    Dim tmpPayment As String = CmbCashType2.Text & "/"
                    ReadVal = ReadVal.Substring(1)
                    ReadVal = ReadVal.Trim
                    Dim updateBigo As String
                    ' Only the first three characters are compared. With type "AB" and memo
                    ' "CD/note", the memo becomes "AB/note" when IsContainCashStr returns True,
                    ' and "AB/CD/note" otherwise. An empty memo becomes just "AB/".
                    If Microsoft.VisualBasic.Left(ReadVal, 3) <> tmpPayment Then
                        If ReadVal <> "" Then
                            If IsContainCashStr(ReadVal) = True Then
                                updateBigo = tmpPayment + Microsoft.VisualBasic.Mid(ReadVal, 4)
                            Else
                                updateBigo = tmpPayment + ReadVal
                            End If
                        Else
                            updateBigo = tmpPayment
                        End If

                        sBuff = g_sLogginID & vbTab & g_sUsercode & vbTab & "502" & vbTab & 1 & vbCr
                        sBuff &= "UPDATE customer SET bigo = '" & Replace(updateBigo, "'", "''") & "' WHERE code = '" & Replace(strCode, "'", "''") & "'"
                        ReadVal = ModTransServer.SendDataToServer(sBuff)
                        If ReadVal.Substring(0, 1) = "e" Then
                            ReadVal = ReadVal.Substring(1)
                            If Val(ReadVal) < 0 Then
                            End If
                        End If
                    End If
                End If
            End If

            ' The point globals are cleared after a successful save so that the next payment does
            ' not resend them.
            Call IP_Clear_Txt()
            g_dSavePoint = 0
            g_dUsePoint = 0
            Call Refresh_Recept()

            '입금후 입금액 라벨에 요약금액 or 미수금액을 끌어왔다.
            If GetOptionValue("ChkInputPrice", "True") = True Then
                '해당 월의 오늘까지의 매출/매입액을 구해약한다. 해당월은 오늘날짜로부터 구한다.
                If GetOptionValue("ChkCurrentSalePrice", "False") = True Then
                    If m_CurrentSalePrice = "" Then
                        txtInPrice.Text = GetCusMisu(g_sCusTomCode, m_iBizMode)
                    Else
                        ' When m_CurrentSalePrice is set, the prefilled amount is the outstanding
                        ' balance plus that value.
                        txtInPrice.Text = GetCusMisu(g_sCusTomCode, m_iBizMode) + CDbl(m_CurrentSalePrice)
                    End If
                Else
                    txtInPrice.Text = GetCusMisu(g_sCusTomCode, m_iBizMode)
                End If
            Else
                txtInPrice.Text = ""
            End If

            ' Commas are removed before CDbl. The displayed balance is the server balance plus
            ' txtTotalm minus txtTodayM, so 100,000 + 30,000 − 10,000 shows 120,000.
            TxtMisu.Text = Format(GetCusMisu(g_sCusTomCode, m_iBizMode) + CDbl(txtTotalm.Text.Replace(",", "")) - CDbl(txtTodayM.Text.Replace(",", "")), "#,##0.###")
        Else
            MyMsgBox("입금에 실패하였습니다.", "")
        End If

        mCardSucc = True

        '결제종류 선택을 저장한다.
        SetOptionValue("LastPayMain", CmbCashType2.Text)
        If CmbCashType2.SelectedIndex = 0 Then
            If GetOptionValue("ChkInputCard", "False") = "True" Then
                SetOptionValue("LastPaySub", CmbCash.Text)
            Else
                SetOptionValue("LastPaySub", "")
            End If
        ElseIf CmbCashType2.SelectedIndex = 1 Then
            SetOptionValue("LastPaySub", "")
        ElseIf CmbCashType2.SelectedIndex = 2 Then
            SetOptionValue("LastPaySub", CmbBank.Text)
        ElseIf CmbCashType2.SelectedIndex = 3 Then
            SetOptionValue("LastPaySub", "")
        End If
    End Sub

#End Region

End Class
