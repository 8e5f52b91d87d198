' Sends card and cash-receipt approvals and cancellations for the card form through PayatAPI, then
' records each success locally. Each of the four methods takes the same path: check input, ask the
' user to confirm (and for card payments optionally capture a signature), build and send a
' PayatAPI request, copy response keys into form-level fields, then write a pdacard row and VAN
' in/out records. The form-level fields Status, Message1, 거래일시, 승인번호 and the card names carry the
' response from the send step to the save and message steps, so the send must finish before the
' insert is built. The pdacard gubun value tells the four kinds apart: 0 card approval, 1 card
' cancel, 2 cash approval, 3 cash cancel.
Imports System
Imports System.Data.SqlServerCe
Imports System.Windows.Forms

Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Card approval. Early exits here leave the list and inputs as they are, because only the
    ''' success path reaches Search_Applist and TxtReset; the cash methods below refresh on every
    ''' exit instead.
    ''' </summary>
    Private Sub PG_APPData_Send()
        Dim sSql As String
        Dim sInstall As String
        Dim oPayAt As PayatAPI
        Dim dbl_Money As Double            '승인금액                        : 부가세 포함금액
        Dim dbl_Money_VAT As Double        '승인금액                        : 부가세액
        Dim dbl_Money_Supply As Double     '승인금액                        : 금액 - 부가세
        Dim strMsg As String
        Dim sSignYn As Boolean
        Dim sCardYZFlag As String '통합카드 PDC(PL) DCC(K) FDC(O)

        dbl_Money_VAT = 0.0

        ' A False from PG_Validation ends the method before any confirmation, signature or network
        ' call.
        If PG_Validation() = False Then
' L_EndProc is the shared early-exit target for the confirmation and signature checks below;
' reaching it leaves with nothing sent or saved.
L_EndProc:
            Exit Sub
        End If

        ' The option defaults to "True", so signing is on unless the option is set to something
        ' else; sSignYn also decides whether a signature history entry is saved after approval.
        If GetOptionValue("CARD전자서명사용", "True") = "True" Then
            sSignYn = True
            strMsg = "승인요청(전자서명)"
        Else
            sSignYn = False
            strMsg = "승인요청"
        End If
        ' The confirmation shows the amount with thousands separators, e.g. "15000" as "15,000"; a
        ' False return abandons the payment.
        If View_SendMassage(strMsg, Format(Val(TxtMoney.Text), "#,##0"), g_sCardNum, CmbInstallment.SelectedItem.ToString(), "") = False Then
            GoTo L_EndProc
        End If
        Dim strSign As String
        If sSignYn = True Then
            strSign = KSNET_InputSign()
            ' An empty signature string means no signature was captured, and the payment is not
            ' sent.
            If strSign = "" Then
                GoTo L_EndProc
            End If
        End If

        RecvCardDataClear()
        oPayAt = New PayatAPI

        '=========================================================================================================
        '= PayAt 부가세 변경사항(2014.07.01)
        If cmbTaxType.SelectedIndex = 1 Then
            '과세
            dbl_Money_Supply = RoundArith(Val(TxtMoney.Text) / 1.1, 0)
            ' With cmbTaxType index 1 the entered total includes VAT: supply is the total divided
            ' by 1.1 and rounded by RoundArith to zero decimals, and VAT is the remainder, so
            ' 11000 gives 10000 supply and 1000 VAT.
            dbl_Money_VAT = Val(TxtMoney.Text) - dbl_Money_Supply

        Else

            ' Any other tax type sends the whole amount as supply with zero VAT.
            dbl_Money_Supply = Val(TxtMoney.Text)
            dbl_Money_VAT = 0
        End If
        sInstall = CmbInstallment.SelectedItem.ToString
        ' "00" is blanked, and Val of the blank is 0, so "00" is sent as "0" while "03" is sent as
        ' "3"; the third amount argument is always 0.
        If sInstall = "00" Then sInstall = ""
        oPayAt.SetURL_PAY(PaymentType.PAY, g_sCardNum, g_sTermAll, dbl_Money_Supply, dbl_Money_VAT, 0, Val(sInstall).ToString)
        '= PayAt 부가세 변경사항(2014.07.01)
        '=========================================================================================================

        If oPayAt.SEND_URL = True Then
            ' A successful send sets Status to "O"; each response key is copied only when present,
            ' otherwise the field keeps its previous value.
            Status = "O"
            If oPayAt.keyValue.ContainsKey("regdate") Then
                거래일시 = oPayAt.keyValue("regdate")
            End If
            If oPayAt.keyValue.ContainsKey("order_no") Then
                승인번호 = oPayAt.keyValue("order_no")
            End If

            ' The single card_name value fills both 카드종류명 and 매입사명.
            If oPayAt.keyValue.ContainsKey("card_name") Then
                카드종류명 = oPayAt.keyValue("card_name")
                매입사명 = oPayAt.keyValue("card_name")
            End If

        Else
            ' On failure the PayatAPI error text goes to Message1 for the message shown further
            ' down.
            Status = "X"
            Message1 = oPayAt.message_ERROR
        End If

        ' Both "O" and "P" count as success here.
        If Status = "O" Or Status = "P" Then
            ' DB에 저장
            If sSignYn = True Then  ' 전자서명사용시 승인번호 + 0,1 로 서명 저장
                ' The signature is saved under the approval number with "0" appended, while
                ' cancellations append "1", so the two records for one approval number stay apart.
                ' It runs before the insert, so it is kept even when the insert fails.
                SetSignHistory(승인번호 & "0")
            End If
            sSql = ""
            ' cardPayType 2 is used by all four methods. Text values have single quotes doubled so
            ' they stay inside their SQL literals; appprice is the numeric Val of the amount.
            sSql &= " INSERT INTO pdacard (gubun, cardPayType, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, usercode, username) "
            sSql &= " VALUES ("
            sSql &= " 0 "
            sSql &= ",2 "
            sSql &= ", '" & Replace(거래일시, "'", "''") & "' "
            sSql &= ", '" & Replace(승인번호, "'", "''") & "' "
            sSql &= ", " & Val(TxtMoney.Text) & ""
            sSql &= ", '" & CmbInstallment.SelectedItem.ToString() & "' "
            sSql &= ", '" & Replace(g_sCardNum, "'", "''") & "' "
            sSql &= ", '" & Replace(g_sTerm, "'", "''") & "' "
            sSql &= ", '" & Replace(카드종류명, "'", "''") & "' "
            sSql &= ", '" & Replace(매입사명, "'", "''") & "' "
            sSql &= ", '" & Replace(가맹점번호, "'", "''") & "' "
            sSql &= ", '" & Replace(g_sUsercode, "'", "''") & "' "
            sSql &= ", '" & Replace(g_sUsername, "'", "''") & "' "
            sSql &= ")"

            ' A failed local insert stops here, before the VAN records, the list refresh and the
            ' receipt prompt.
            If SQLExcuteLocal(sSql) = False Then
                MyMsgBox("저장에 실패했습니다", "")
                Exit Sub
            End If

            '==============================================================================================================
            ' 201309 VAN 전문 데이터 변경
            ' VAN 정송 데이터 저장
            sCardYZFlag = ""
            ' g_sTermAll needs at least 4 characters, and 거래일시 needs at least 10. Otherwise
            ' Substring throws, and this method has no handler for it.
            Insert_vanindata(g_nOcode, sCardYZFlag, "0", g_sCardNum, danno, "", g_sCardNum, g_sTermAll.Substring(0, 4), Val(TxtMoney.Text), CmbInstallment.SelectedItem.ToString(), 승인번호, 거래일시.Substring(0, COL_처리자명), Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"), dbl_Money_VAT)

            ' VAN 수신 데이터 저장
            Insert_vanOutdata(g_nOcode, sCardYZFlag, "0", "", "", 거래일시.Substring(0, COL_처리자명), "", 승인번호, "", 카드종류명, "", 카드종류명, "", "", Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"))
            '==============================================================================================================

            If GetOptionValue("ChkInputCard", "False") = "True" Then
                ' 결제 내역 프린트(서명으로 정보 전달)
                If Not m_calledform Is Nothing Then
                    ' Ten slots (0 to 9) are allocated; 0 to 8 are filled and 9 stays Nothing.
                    Dim sMessages(9) As String

                    sMessages(0) = "결제승인"
                    sMessages(1) = 거래일시
                    sMessages(2) = 승인번호
                    sMessages(3) = Val(TxtMoney.Text)   '금액
                    sMessages(4) = CmbInstallment.SelectedItem.ToString
                    ' "00" is shown as "일시불" on the slip.
                    If sMessages(4) = "00" Then sMessages(4) = "일시불"
                    ' A 16-digit number keeps its first three groups and masks the last, e.g.
                    ' 1234567812345678 becomes 1234-5678-1234-****; any other length keeps the
                    ' first COL_코드 characters followed by "****".
                    If g_sCardNum.Length = 16 Then
                        sMessages(5) = Mid(g_sCardNum, 1, 4) + "-" + Mid(g_sCardNum, 5, 4) + "-" + Mid(g_sCardNum, 9, 4) + "-" + "****"
                    Else
                        sMessages(5) = Strings.Left(g_sCardNum, COL_코드) + "****"
                    End If
                    ' g_sTerm is split into its first two and next two characters, so "2612" shows
                    ' as "26 년 12 월".
                    sMessages(6) = Mid(g_sTerm, 1, 2) + " 년 " + Mid(g_sTerm, 3, 2) + " 월"
                    sMessages(7) = 카드종류명   '카드명
                    sMessages(8) = 매입사명   '발행(매입)사

                    m_calledform.SetCardSucc(True, sMessages)
                End If
            End If

        Else
            ' "X" with no error text shows a generic retry message; any other non-success Status
            ' shows Message1 followed by " Error".
            If Status = "X" Then
                If Message1 = "" Then
                    MyMsgBox("정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                Else
                    MyMsgBox("'" & Message1 & "' 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                End If
            Else
                MyMsgBox(Message1 + " Error", "")
            End If
            Exit Sub
        End If

        Search_Applist()
        TxtReset()

        ' The receipt prompt defaults to No (Button2).
        If MessageBox.Show("정상적으로 승인되었습니다." + vbCrLf + "영수증을 인쇄하시겠습니까?", "영수증?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' m_bRePrint is False only while BtnMainPrt_Click runs from this prompt, and is set
            ' back to True afterwards.
            m_bRePrint = False
            BtnMainPrt_Click(Nothing, Nothing)
            m_bRePrint = True
        End If
    End Sub

    ''' <summary>
    ''' Card cancellation follows the approval flow, but the request carries only the approval
    ''' number from TxtAppNO; amount, installment and card data go to the confirmation and the local
    ''' records.
    ''' </summary>
    Private Sub PG_CancleData_Send()

        If PG_Validation() = False Then
            Exit Sub
        End If

        ' An empty approval number is rejected before confirmation.
        If TxtAppNO.Text.Length = 0 Then
            MyMsgBox("승인번호를 정확히 입력하세요.", "")
            Exit Sub
        End If

        Dim sSql As String
        Dim oPayAt As PayatAPI
        Dim sSignYn As Boolean
        Dim strMsg As String

        If GetOptionValue("CARD전자서명사용", "True") = "True" Then
            sSignYn = True
            strMsg = "취소요청(전자서명)"
        Else
            sSignYn = False
            strMsg = "취소요청"
        End If
        ' The confirmation also shows the unit number, card date and the first 8 characters of the
        ' approval number, while the full TxtAppNO text is what gets sent.
        If View_SendMassage_Cancle(strMsg, Format(Val(TxtMoney.Text), "#,##0"), g_sCardNum, _
        CmbInstallment.SelectedItem.ToString() _
        , TxtUnitNO.Text, DTCardDate.Value, Mid(TxtAppNO.Text, 1, 8)) = False Then

            Exit Sub
        End If

        ' The captured signature is only checked for being non-empty here; the history entry is
        ' written after the VAN records.
        If sSignYn = True Then
            Dim strSign As String
            strSign = KSNET_InputSign()
            If strSign = "" Then
                Exit Sub
            End If
        End If

        RecvCardDataClear()
        oPayAt = New PayatAPI
        ' The cancel request is keyed by the approval number alone.
        oPayAt.setURL_CANCEL_PAY(PaymentType.CANCEL_PAY, TxtAppNO.Text)
        If oPayAt.SEND_URL = True Then
            Status = "O"
            If oPayAt.keyValue.ContainsKey("regdate") Then
                거래일시 = oPayAt.keyValue("regdate")
            End If
            If oPayAt.keyValue.ContainsKey("order_no") Then
                승인번호 = oPayAt.keyValue("order_no")
            End If

            If oPayAt.keyValue.ContainsKey("card_name") Then
                카드종류명 = oPayAt.keyValue("card_name")
                매입사명 = oPayAt.keyValue("card_name")
            End If
        Else
            Status = "X"
            Message1 = oPayAt.message_ERROR
        End If

        If Status = "O" Or Status = "P" Then
            ' DB에 저장
            sSql = ""
            sSql &= " INSERT INTO pdacard (gubun, cardPayType, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, usercode, username) "
            sSql &= " VALUES ("
            ' gubun 1 marks a card cancellation; the other columns are filled exactly as for an
            ' approval.
            sSql &= " 1 "
            sSql &= ", 2 "
            sSql &= ", '" & Replace(거래일시, "'", "''") & "' "
            sSql &= ", '" & Replace(승인번호, "'", "''") & "' "
            sSql &= ", " & Val(TxtMoney.Text) & ""
            sSql &= ", '" & CmbInstallment.SelectedItem.ToString() & "' "
            sSql &= ", '" & Replace(g_sCardNum, "'", "''") & "' "
            sSql &= ", '" & Replace(g_sTerm, "'", "''") & "' "
            sSql &= ", '" & Replace(카드종류명, "'", "''") & "' "
            sSql &= ", '" & Replace(매입사명, "'", "''") & "' "
            sSql &= ", '" & Replace(가맹점번호, "'", "''") & "' "
            sSql &= ", '" & Replace(g_sUsercode, "'", "''") & "' "
            sSql &= ", '" & Replace(g_sUsername, "'", "''") & "' "
            sSql &= ")"

            If SQLExcuteLocal(sSql) = False Then
                MyMsgBox("저장에 실패했습니다", "")
                Exit Sub
            End If

            '==============================================================================================================
            ' 201309 VAN 전문 데이터 변경
            ' VAN 정송 데이터 저장
            Dim sCardYZFlag As String = ""
            ' Third argument "1" and sixth argument "A" mark the cancellation, and VAT is passed
            ' as 0; g_sTermAll and 거래일시 have the same length needs as on the approval path.
            Insert_vanindata(g_nOcode, sCardYZFlag, "1", g_sCardNum, danno, "A", g_sCardNum, g_sTermAll.Substring(0, 4), Val(TxtMoney.Text), CmbInstallment.SelectedItem.ToString(), 승인번호, 거래일시.Substring(0, COL_처리자명), Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"), 0)

            ' VAN 수신 데이터 저장
            Insert_vanOutdata(g_nOcode, sCardYZFlag, "0", "", "", 거래일시.Substring(0, COL_처리자명), "", 승인번호, "", 카드종류명, "", 카드종류명, "", "", Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"))
            '==============================================================================================================
            If sSignYn = True Then  ' 전자서명사용시 승인번호 + 0,1 로 서명 저장
                ' Saved under the approval number plus "1", and only after the local and VAN
                ' records succeed, unlike approval where it comes before the insert.
                SetSignHistory(승인번호 & "1")
            End If
        Else
            If Status = "X" Then
                If Message1 = "" Then
                    MyMsgBox("정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                Else
                    MyMsgBox("'" & Message1 & "' 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                End If
            Else
                MyMsgBox(Message1 + " Error", "")
            End If
            Exit Sub
        End If

        Search_Applist()
        TxtReset()

        ' Same receipt prompt and reprint flag handling as for an approval.
        If MessageBox.Show("정상적으로 취소되었습니다." + vbCrLf + "영수증을 인쇄하시겠습니까?", "영수증?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            m_bRePrint = False
            BtnMainPrt_Click(Nothing, Nothing)
            m_bRePrint = True
        End If
    End Sub

    ''' <summary>
    ''' Cash receipt approval validates the identifier and amount itself instead of calling
    ''' PG_Validation, then sends CASH_RECEIPT with the supply/VAT split and a personal or business
    ''' type. The whole body sits in Try/Finally, so Search_Applist and TxtReset run on every exit,
    ''' including validation failures, Exit Sub and exceptions.
    ''' </summary>
    Private Sub PG_CashData_Send()

        Try
            Dim sSql, 승인금액, 사용자번호, 사용구분, 승인일시, 카드종류  As String
            Dim arData() As String
            Dim sInstall As String
            Dim oPayAt As PayatAPI
            Dim dbl_Money As Double            '승인금액                        : 부가세 포함금액
            Dim dbl_Money_VAT As Double        '승인금액                        : 부가세액
            Dim dbl_Money_Supply As Double     '승인금액                        : 금액 - 부가세

            '==============================================================================================================================
            'Validation Section
            '------------------------------------------------------------------------------------------------------------------------------
            If Trim(TxtCardNO.Text) = "" Then
                ' TxtCardNO holds the identifier for the cash receipt, and it becomes cardno in
                ' the stored row.
                MyMsgBox("사용자번호를 정확히 입력하세요.", "")
                Exit Sub
            End If

            If Val(TxtMoney.Text) = 0 Then
                MyMsgBox("결제 금액을 정확히 입력하세요.", "")
                Exit Sub
            End If
            ' Amounts below 1001 are refused, so 1000 is rejected and 1001 passes; zero is caught
            ' above with its own message.
            If Val(TxtMoney.Text) < 1001 Then
                MyMsgBox("1000원 이하의 금액은 승인 할수 없습니다.", "")
                Exit Sub
            End If


            '금액계산
            If cmbTaxType.SelectedIndex = 1 Then
                '과세
                dbl_Money_Supply = RoundArith(Val(TxtMoney.Text) / 1.1, 0)
                ' Same tax split as for card approval: 11000 gives 10000 supply and 1000 VAT.
                dbl_Money_VAT = Val(TxtMoney.Text) - dbl_Money_Supply
            Else
                dbl_Money_Supply = Val(TxtMoney.Text)
                dbl_Money_VAT = 0
            End If


            ' A False return abandons the request before the cursor changes or anything is sent.
            If View_SendMassage_Cash("승인요청", Format(Val(TxtMoney.Text), "#,##0"), TxtCardNO.Text, TxtUnitNO.Text) = False Then
                Exit Sub
            End If

            ' The wait cursor is set back to default on the success, insert-failure and exception
            ' paths.
            Cursor.Current = Cursors.WaitCursor

            RecvCardDataClear()

            oPayAt = New PayatAPI


            Dim sCashtype As String = ""
            ' CmbGubun2 index 0 sends "personal" and any other index sends "business"; the same
            ' index is stored in affno and picks the label for the VAN out record.
            If CmbGubun2.SelectedIndex = 0 Then
                sCashtype = "personal"
            Else
                sCashtype = "business"
            End If
            ' No installment is sent for cash receipts, and the third amount argument is 0.
            oPayAt.setURL_CASH_RECEIPT(PaymentType.CASH_RECEIPT, dbl_Money_Supply, dbl_Money_VAT, 0, TxtCardNO.Text, sCashtype)

            If oPayAt.SEND_URL = True Then
                Status = "O"
                ' Cash responses carry the time under approval_time instead of regdate.
                If oPayAt.keyValue.ContainsKey("approval_time") Then
                    거래일시 = oPayAt.keyValue("approval_time")
                End If
                If oPayAt.keyValue.ContainsKey("order_no") Then
                    승인번호 = oPayAt.keyValue("order_no")
                End If
            Else
                Status = "X"
                Message1 = oPayAt.message_ERROR
            End If

            If Status = "O" Or Status = "P" Then
                sSql = ""
                sSql &= " INSERT INTO pdacard ( "
                sSql &= " gubun "
                sSql &= ", cardPayType "
                sSql &= ", appdate "
                sSql &= ", appno "
                sSql &= ", appprice "
                sSql &= ", install "
                sSql &= ", cardno "
                sSql &= ", affno "
                sSql &= ", cardkind "
                sSql &= ", cardoffname "
                sSql &= ", unitno "
                sSql &= ", usercode "
                sSql &= ", username "
                sSql &= ") "
                sSql &= " VALUES ("
                ' gubun 2 marks a cash approval; install is fixed at '00' and unitno is stored
                ' empty.
                sSql &= " 2 "
                sSql &= ", 2 "
                sSql &= ", '" & Replace(거래일시, "'", "''") & "' "
                sSql &= ", '" & Replace(승인번호, "'", "''") & "' "
                sSql &= ", " & Val(TxtMoney.Text) & ""
                sSql &= ", '00' "
                sSql &= ", '" & Replace(TxtCardNO.Text, "'", "''") & "' "
                sSql &= ", '" & CmbGubun2.SelectedIndex.ToString & "' "
                sSql &= ", '카드종류명' "
                sSql &= ", '매입사명' "
                sSql &= ", '' "
                sSql &= ", '" & Replace(g_sUsercode, "'", "''") & "' "
                sSql &= ", '" & Replace(g_sUsername, "'", "''") & "' "
                sSql &= ")"

                If SQLExcuteLocal(sSql) = False Then
                    MyMsgBox("저장에 실패했습니다", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                '==============================================================================================================
                ' 201309 VAN 전문 데이터 변경
                ' VAN 정송 데이터 저장
                Dim sCardYZFlag As String
                sCardYZFlag = ""
                ' Third argument "2" marks a cash approval; there is no expiry or installment, and
                ' VAT is passed as 0.
                Insert_vanindata(g_nOcode, sCardYZFlag, "2", TxtCardNO.Text, danno, "", TxtCardNO.Text, "", Val(TxtMoney.Text), "", 승인번호, 거래일시.Substring(0, COL_처리자명), Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"), 0)

                ' VAN 수신 데이터 저장
                Dim sCashinout As String
                ' Index 0 is recorded as income deduction and any other index as expense proof,
                ' matching the personal/business choice above.
                If CmbGubun2.SelectedIndex = 0 Then
                    sCashinout = "현금(소득공제)"
                Else
                    sCashinout = "현금(지출증빙)"
                End If
                Insert_vanOutdata(g_nOcode, sCardYZFlag, "0", "", "", 거래일시.Substring(0, COL_처리자명), "", 승인번호, "", sCashinout, "", "", "", "", Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"))
                '==============================================================================================================

                If GetOptionValue("ChkInputCard", "False") = "True" Then
                    ' 결제 내역 프린트(서명으로 정보 전달)
                    If Not m_calledform Is Nothing Then
                        ' Only slots 1, 2, 3 and 5 are filled; the rest stay Nothing. The
                        ' identifier is masked the same way as a card number.
                        Dim sMessages(9) As String

                        sMessages(1) = 거래일시
                        sMessages(2) = 승인번호
                        sMessages(3) = Val(TxtMoney.Text)   '금액
                        If TxtCardNO.Text.Length = 16 Then
                            sMessages(5) = Mid(TxtCardNO.Text, 1, 4) + "-" + Mid(TxtCardNO.Text, 5, 4) + "-" + Mid(TxtCardNO.Text, 9, 4) + "-" + "****"
                        Else
                            sMessages(5) = Strings.Left(TxtCardNO.Text, COL_코드) + "****"
                        End If

                        m_calledform.SetCardSucc(True, sMessages)
                    End If
                End If

                Cursor.Current = Cursors.Default
                ' The Exit Sub that follows still runs Finally, so the list refresh and reset
                ' happen after this message is closed.
                MyMsgBox("정상적으로 승인 완료되었습니다.", "")
                Exit Sub
            Else
                If Status = "X" Then
                    If Message1 = "" Then
                        MyMsgBox("정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                    Else
                        MyMsgBox("'" & Message1 & "' 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                    End If
                Else
                    MyMsgBox(Message1 + " Error", "")
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception ends the method with its message, and Finally still refreshes the list
            ' and resets the inputs.
            MyMsgBox(ex.Message, "")
            Cursor.Current = Cursors.Default
            Exit Sub
        Finally
            ' Runs on every way out of the Try, the early validation exits included.
            Search_Applist()
            TxtReset()
        End Try

    End Sub

    ''' <summary>
    ''' Cash receipt cancellation uses the same checks as cash approval and also needs an approval
    ''' number; the request is a CANCEL_CASH_RECEIPT keyed only by that number. Try/Finally again
    ''' refreshes the list and resets the inputs on every exit.
    ''' </summary>
    Private Sub PG_CancleCashData_Send()

        Try
            Dim sSql As String
            Dim sInstall As String
            Dim oPayAt As PayatAPI
            Dim dbl_Money As Double            '승인금액                        : 부가세 포함금액
            Dim dbl_Money_VAT As Double        '승인금액                        : 부가세액
            Dim dbl_Money_Supply As Double     '승인금액                        : 금액 - 부가세

            '==============================================================================================================================
            'Validation Section
            '------------------------------------------------------------------------------------------------------------------------------

            If Trim(TxtCardNO.Text) = "" Then
                MyMsgBox("사용자번호를 정확히 입력하세요.", "")
                Exit Sub
            End If

            If Val(TxtMoney.Text) = 0 Then
                MyMsgBox("취소 금액을 정확히 입력하세요.", "")
                Exit Sub
            End If

            ' A blank approval number is refused, since it is the only key the cancel request
            ' carries.
            If Trim(TxtAppNO.Text) = "" Then
                MyMsgBox("승인번호를 정확히 입력하세요.", "")
                Exit Sub
            End If

            If Val(TxtMoney.Text) < 1001 Then
                MyMsgBox("1000원 이하의 금액은 승인 할수 없습니다.", "")
                Exit Sub
            End If


            If cmbTaxType.SelectedIndex = 1 Then
                '과세
                dbl_Money_Supply = RoundArith(Val(TxtMoney.Text) / 1.1, 0)
                dbl_Money_VAT = Val(TxtMoney.Text) - dbl_Money_Supply
            Else
                dbl_Money_Supply = Val(TxtMoney.Text)
                dbl_Money_VAT = 0
            End If

            If View_SendMassage_Cash("취소요청", Val(TxtMoney.Text), TxtCardNO.Text, TxtUnitNO.Text) = False Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            RecvCardDataClear()

            oPayAt = New PayatAPI
            ' The card cancel setter is reused here, with the cash cancellation payment type.
            oPayAt.setURL_CANCEL_PAY(PaymentType.CANCEL_CASH_RECEIPT, TxtAppNO.Text)

            If oPayAt.SEND_URL = True Then
                ' As on cash approval, the time is read from approval_time.
                Status = "O"
                If oPayAt.keyValue.ContainsKey("approval_time") Then
                    거래일시 = oPayAt.keyValue("approval_time")
                End If
                If oPayAt.keyValue.ContainsKey("order_no") Then
                    승인번호 = oPayAt.keyValue("order_no")
                End If
            Else
                Status = "X"
                Message1 = oPayAt.message_ERROR
            End If

            If Status = "O" Or Status = "P" Then
                sSql = ""
                sSql &= " INSERT INTO pdacard ( "
                sSql &= " gubun "
                sSql &= ", cardPayType "
                sSql &= ", appdate "
                sSql &= ", appno "
                sSql &= ", appprice "
                sSql &= ", install "
                sSql &= ", cardno "
                sSql &= ", affno "
                sSql &= ", cardkind "
                sSql &= ", cardoffname "
                sSql &= ", unitno "
                sSql &= ", usercode "
                sSql &= ", username "
                sSql &= ") "
                sSql &= " VALUES ("
                ' gubun 3 marks a cash cancellation; unlike cash approval, unitno takes 가맹점번호.
                sSql &= " 3 "
                sSql &= ", 2 "
                sSql &= ", '" & Replace(거래일시, "'", "''") & "' "
                sSql &= ", '" & Replace(승인번호, "'", "''") & "' "
                sSql &= ", " & Val(TxtMoney.Text) & ""
                sSql &= ", '00' "
                sSql &= ", '" & Replace(TxtCardNO.Text, "'", "''") & "' "
                sSql &= ", '" & CmbGubun2.SelectedIndex.ToString() & "' "
                sSql &= ", '카드종류명' "
                sSql &= ", '매입사명' "
                sSql &= ", '" & Replace(가맹점번호, "'", "''") & "' "
                sSql &= ", '" & Replace(g_sUsercode, "'", "''") & "' "
                sSql &= ", '" & Replace(g_sUsername, "'", "''") & "' "
                sSql &= ")"

                If SQLExcuteLocal(sSql) = False Then
                    MyMsgBox("저장에 실패했습니다", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                '==============================================================================================================
                ' 201309 VAN 전문 데이터 변경
                ' VAN 정송 데이터 저장
                Dim sCardYZFlag As String
                sCardYZFlag = ""
                ' Third argument "3" marks the cash cancellation in the VAN in record.
                Insert_vanindata(g_nOcode, sCardYZFlag, "3", TxtCardNO.Text, danno, "", TxtCardNO.Text, "", Val(TxtMoney.Text), "", 승인번호, 거래일시.Substring(0, COL_처리자명), Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"), 0)

                ' VAN 수신 데이터 저장
                Dim sCashinout As String
                If CmbGubun2.SelectedIndex = 0 Then
                    sCashinout = "현금(소득공제)"
                Else
                    sCashinout = "현금(지출증빙)"
                End If

                Insert_vanOutdata(g_nOcode, sCardYZFlag, "0", "", "", 거래일시.Substring(0, COL_처리자명), "", 승인번호, "", sCashinout, "", "", "", "", Format(Now, "yyyy-MM-dd"), Format(Now, "HH:mm:ss"))
                '==============================================================================================================

            Else
                ' For "X" the message always quotes Message1, even when it is empty.
                If Status = "X" Then
                    MyMsgBox("'" & Message1 & "' 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                Else
                    MyMsgBox(Message1 + " Error", "")
                End If
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            ' After this message, Finally refreshes the list and resets the inputs.
            MyMsgBox("정상적으로 취소 완료되었습니다.", "")
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
            Cursor.Current = Cursors.Default
            Exit Sub
        Finally
            Search_Applist()
            TxtReset()
        End Try

    End Sub

End Class
