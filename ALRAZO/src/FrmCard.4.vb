' Approves card payments for this form: it checks the terminal, card and amount, asks the user to
' confirm, sends a fixed-width request through RequestApproval2 and reads the reply back into
' form-level fields. BtnSendData_Click routes by payment kind, by approve or cancel, and by
' OPT_VanKind. KSNET_APPData_Send is the card-approval path. It calls KSNET_APPData_Send_Sub1, or
' KSNET_APPData_Send_Sub2 when signatures are enabled, and Sub2 first collects a signature through
' KSNET_InputSign. Both senders store reply values such as Status, 승인번호 and 거래일시 in shared state,
' and the caller then reads them to insert a pdacard row, notify m_calledform and offer a receipt.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form





    ''' <summary>
    ''' Runs its checks in order and stops at the first one that fails, showing a message and
    ''' returning False. ServerIPCheck is reached only when every check passes, so the send methods
    ''' that follow depend on it having run.
    ''' </summary>
    Private Function KSNET_Validation() As Boolean

        ' An empty terminal number is caught here, before the length check below, so the user gets
        ' the message that points them to the settings screen.
        If TxtUnitNO.Text = "" Then
            MyMsgBox("'설정'에서 단말기 번호를 입력하세요.", "")
            Return False
        End If

        ' This terminal number gets an extra confirmation because the prompt treats a sale on it
        ' as a test transaction. Answering No cancels the whole send.
        If TxtUnitNO.Text = "DPT0006501" Then
            If Not MyYesNoMsgBox("주의!!!" & vbCrLf & vbCrLf & "결제 테스트 거래입니까?" & vbCrLf & vbCrLf & "계속 진행하시겠습니까?", "테스트거래") Then
                Return False
            End If
        End If

        '단말기번호 유효성 확인
        If TxtUnitNO.Text.Length <> COL_처리자명 Then
            ' The terminal number must be exactly COL_처리자명 characters long, because the request
            ' copies that many characters into a fixed-width field.
            MyMsgBox("단말기 번호를 정확히 입력하세요.", "")
            Return False
        End If

        '카드번호 유효성 확인
        If g_sCardNum.Length < 15 Or g_sCardNum.Length > 16 Then
            ' Only card numbers of 15 or 16 characters are accepted. Any other length is treated
            ' as a failed card read, not as a typing error.
            MyMsgBox("카드가 정상적으로"          & vbCrLf & _
                     "읽혀지지 않았습니다."       & vbCrLf & _
                     "카드 읽기를 재시도 하세요.", "")
            Return False
        End If

        '유효기간 유효성 확인
        If g_sTermAll.Length = 0 Then
            ' An empty g_sTermAll also counts as a failed read, because the request sends it after
            ' the card number and "=".
            MyMsgBox("카드가 정상적으로"          & vbCrLf & _
                     "읽혀지지 않았습니다."       & vbCrLf & _
                     "카드 읽기를 재시도 하세요.", "")
            Return False
        End If

        ' Val returns 0 for empty or non-numeric text, so this check catches both a blank amount
        ' and an unreadable one.
        If Val(TxtMoney.Text) = 0 Then
            MyMsgBox("금액을 입력하세요.", "")
            Return False
        End If

        ' The limit is inclusive: an amount of exactly 1000 is rejected, and 1001 is the smallest
        ' amount that passes.
        If Val(TxtMoney.Text) <= 1000 Then
            MyMsgBox("1000원 이하의 금액은 처리 할수 없습니다.", "")
            Return False
        End If

        Call ServerIPCheck()

        Return True
    End Function

    ''' <summary>
    ''' Sends a card approval from start to finish: validation, confirmation, the send itself, then
    ''' on approval a local pdacard row, an optional callback to the calling form, a list refresh
    ''' and a receipt offer. Every failure exits early, and nothing is saved unless the reply status
    ''' marks an approval.
    ''' </summary>
    Private Sub KSNET_APPData_Send()

        CardPaymentLogWrite("call KSNET_APPData_Send")

        If Not KSNET_Validation() Then
            Exit Sub
        End If

        Dim sSql As String

        '전자서명 사용하면
        Dim bSign As Boolean
        Dim sGunbun As String

        ' The option defaults to "True", so signature capture is on unless the option is stored
        ' with some other value. sGunbun is only the label shown in the confirmation dialog.
        If GetOptionValue("CARD전자서명사용", "True") = "True" Then
            bSign = True
            sGunbun = "승인요청(전자서명)"
        Else
            bSign = False
            sGunbun = "승인요청"
        End If

        '문자열 생성 후 체크
        If Not View_SendMassage(sGunbun, Format(Val(TxtMoney.Text), "#,##0"), g_sCardNum, CmbInstallment.SelectedItem.ToString, TxtUnitNO.Text) Then
            Exit Sub
        End If

        '//////////////////////////////////////
        If bSign Then
            ' The same end-log line is written whether the sender succeeds or fails, so the
            ' payment log always closes the call it opened.
            If (Not KSNET_APPData_Send_Sub2()) Then
                CardPaymentLogWrite("end KSNET_APPData_Send_Sub2")
                Exit Sub
            Else
                CardPaymentLogWrite("end KSNET_APPData_Send_Sub2")
            End If
        Else
            If (Not KSNET_APPData_Send_Sub1()) Then
                CardPaymentLogWrite("end KSNET_APPData_Send_Sub1")
                Exit Sub
            Else
                CardPaymentLogWrite("end KSNET_APPData_Send_Sub1")
            End If
        End If

        ' "O" and "P" are both treated as approved. "X" is a refusal whose reason is in Message1,
        ' and any other status is shown as an error. Status and the other reply fields were set by
        ' the sender that just ran.
        If Status = "O" Or Status = "P" Then
            If bSign Then
                ' The signature history key is the approval number with "0" appended.
                Call SetSignHistory(승인번호 & "0")
            End If
            sSql = ""
            sSql = sSql & " INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, usercode, username) "
            sSql = sSql & " VALUES ("
            sSql = sSql & " 0 "
            ' 거래일시 is read as YYMMDDhhmm digits, and "20" is prefixed to the year. The reply's
            ' 12-character field is trimmed, but only its first 10 characters are used here.
            sSql = sSql & ", '20" & Strings.Left(거래일시, 2) & "-" & Mid(거래일시, 3, 2) & "-" & Mid(거래일시, 5, 2) & " " & Mid(거래일시, 7, 2) & ":" & Mid(거래일시, 9, 2) & "' "
            ' Each text value has its single quotes doubled before it goes into the SQL literal.
            ' The amount is inserted as a bare number from Val.
            sSql = sSql & ", '" & Replace(승인번호, "'", "''") & "' "
            sSql = sSql & ", " & Val(TxtMoney.Text)
            sSql = sSql & ", '" & Replace(CmbInstallment.SelectedItem.ToString, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(g_sCardNum, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(g_sTerm, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(카드종류명, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(매입사명, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(가맹점번호, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(g_sUsercode, "'", "''") & "' "
            sSql = sSql & ", '" & Replace(g_sUsername, "'", "''") & "' "
            sSql = sSql & ")"

            ' If the local insert fails, the method returns before the callback, the list refresh
            ' and the receipt prompt run, even though the payment itself was approved.
            If Not SQLExcuteLocal(sSql) Then
                MyMsgBox("저장에 실패했습니다", "")
                Return
            End If

            If GetOptionValue("ChkInputCard", "False") = "True" Then
                If m_calledform IsNot Nothing Then
                    ' Indices 0 to 8 are filled below, so COL_처리자명 must be at least 9 for this
                    ' array to hold them.
                    Dim sLog(COL_처리자명 - 1) As String
                    sLog(0) = "결제승인"
                    sLog(1) = "20" & Strings.Left(거래일시, 2) & "-" & Mid(거래일시, 3, 2) & "-" & Mid(거래일시, 5, 2) & " " & Mid(거래일시, 7, 2) & ":" & Mid(거래일시, 9, 2)
                    sLog(2) = 승인번호
                    sLog(3) = Val(TxtMoney.Text)
                    sLog(4) = CmbInstallment.SelectedItem.ToString
                    ' An installment value of "00" is shown as "일시불" in the callback data.
                    If sLog(4) = "00" Then
                        sLog(4) = "일시불"
                    End If

                    ' A 16-digit number keeps its first 12 digits in three dash-separated groups
                    ' and replaces the last four with "****". Other lengths keep COL_코드 leading
                    ' characters and append "****".
                    If g_sCardNum.Length = 16 Then
                        sLog(5) = Mid(g_sCardNum, 1, 4) & "-" & Mid(g_sCardNum, 5, 4) & "-" & Mid(g_sCardNum, 9, 4) & "-" & "****"
                    Else
                        sLog(5) = Strings.Left(g_sCardNum, COL_코드) & "****"
                    End If

                    ' g_sTerm is shown as two year digits followed by two month digits, which
                    ' assumes it holds at least four characters in YYMM order.
                    sLog(6) = Mid(g_sTerm, 1, 2) & " 년 " & Mid(g_sTerm, 3, 2) & " 월"
                    sLog(7) = 카드종류명
                    sLog(8) = 매입사명

                    m_calledform.SetCardSucc(True, sLog)
                End If
            End If

        ElseIf Status = "X" Then
            MyMsgBox("'" & Message1 & "' 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
            Exit Sub
        Else
            MyMsgBox(Message1 & " Error", "")
            Exit Sub
        End If


        ' The list refresh and the field reset run only after an approved, saved payment. Every
        ' refusal or error path exits before this point.
        Call Search_Applist()
        TxtReset()

        If MessageBox.Show("정상적으로 승인되었습니다." & vbCrLf & "영수증을 인쇄하시겠습니까?", "영수증?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' m_bRePrint is False only while the print handler runs, so that call is treated as a
            ' first print. The flag is set back to True right after.
            m_bRePrint = False
            BtnMainPrt_Click(Nothing, Nothing)
            m_bRePrint = True
        End If

    End Sub

    ''' <summary>
    ''' Builds and sends an approval request without a signature, then copies the reply fields into
    ''' form-level state. It returns False on a send failure, and also when an exception is caught,
    ''' because the function ends without setting a return value.
    ''' </summary>
    Private Function KSNET_APPData_Send_Sub1() As Boolean

        Dim sSndMesg As String = ""
        Dim sTmp As String = ""
        Dim RecvPacket(3071) As Byte
        Dim SendPacket() As Byte
        Dim sCode As String

        Dim dAmt As Double
        Dim dAmt1 As Double ' 본금액
        Dim dAmt3 As Double ' 부가세

        CardPaymentLogWrite("call KSNET_APPData_Send_Sub1")

        Try
            sSndMesg = ""
            sSndMesg = sSndMesg & Chr(2) 'STX

            sSndMesg = sSndMesg & "JA" '처리구분
            ' Mid followed by PadRight keeps this field exactly COL_처리자명 characters wide, whether
            ' the text is shorter or longer than that.
            sSndMesg = sSndMesg & Mid(TxtUnitNO.Text, 1, COL_처리자명).PadRight(COL_처리자명) '단말기번호
            sSndMesg = sSndMesg & "".PadLeft(4) '업체정보
            sSndMesg = sSndMesg & "0".PadLeft(12, "0") '전문번호
            sSndMesg = sSndMesg & "S" '서비스 구분 0:일반 S: 카드번호 + 유효기간 + 금액
            ' Card number, "=", and expiry are packed into a fixed 37-character field. PadRight
            ' adds spaces but never cuts, so longer data would shift every field after it.
            sSndMesg = sSndMesg & (g_sCardNum & "=" & g_sTermAll).PadRight(37) '전문데이터
            sSndMesg = sSndMesg & Chr(28) 'FS
            sSndMesg = sSndMesg & CmbInstallment.SelectedItem.ToString.PadLeft(2, "0") '할부기간

            ' Tax type index 0 sends the full amount in the first field and zeros in the other
            ' three. Any other index splits the amount into net and tax.
            If cmbTaxType.SelectedIndex = 0 Then
                sSndMesg = sSndMesg & Val(TxtMoney.Text).ToString.PadLeft(9, "0") '금액(본금액)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(Surtax)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(Tip)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(부가세),
            Else
                '부가세 계산
                dAmt = Val(TxtMoney.Text)
                ' With an amount of 11000, the division gives 10000 and dAmt3 becomes 1000.
                ' Rounding the net amount first makes the two parts add back up to the amount
                ' exactly.
                dAmt1 = RoundArith(dAmt / 1.1, 0)
                dAmt3 = dAmt - dAmt1
                ' The full amount goes in the first field, dAmt3 in the third and dAmt1 in the
                ' fourth. The signature request in Sub2 uses the same layout.
                sSndMesg = sSndMesg & Val(dAmt).ToString.PadLeft(9, "0") '금액(본금액)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(Surtax)
                sSndMesg = sSndMesg & Val(dAmt3).ToString.PadLeft(9, "0") '금액(Tip)
                sSndMesg = sSndMesg & Val(dAmt1).ToString.PadLeft(9, "0") '금액(부가세)
            End If

            sSndMesg = sSndMesg & "AA" '거래구분

            sSndMesg = sSndMesg & "0".PadLeft(16, "0") '원거래고유번호
            sSndMesg = sSndMesg & " ".PadLeft(12) '거래고유번호

            sSndMesg = sSndMesg & " ".PadLeft(6) '승인번호
            sSndMesg = sSndMesg & " ".PadLeft(13) '거래일시
            sSndMesg = sSndMesg & " ".PadLeft(2) '전표주종
            sSndMesg = sSndMesg & " ".PadLeft(30) '전표부종
            sSndMesg = sSndMesg & " ".PadLeft(4) '가맹점번호2
            sSndMesg = sSndMesg & " ".PadLeft(20) '공백
            sSndMesg = sSndMesg & "N" '전자서명
            sSndMesg = sSndMesg & " " '마크
            sSndMesg = sSndMesg & " " '망취소시 사용여부
            sSndMesg = sSndMesg & " " '공백
            sSndMesg = sSndMesg & "N" '복사전표 출력여부
            sSndMesg = sSndMesg & "" '공백
            sSndMesg = sSndMesg & "N" '거래구분
            sSndMesg = sSndMesg & "" '공백
            sSndMesg = sSndMesg & "" '봉사료 미적용 표시
            sSndMesg = sSndMesg & "" '망취소시 사용
            sSndMesg = sSndMesg & "" 'TAX FREE

            sSndMesg = sSndMesg & Chr(3) 'ETX
            sSndMesg = sSndMesg & Chr(13) 'CR

            ' A four-digit length prefix counts every character from STX to CR. A 300-character
            ' body, for example, gets the prefix "0300".
            sSndMesg = sSndMesg.Length.ToString.PadLeft(4, "0") & sSndMesg

            Cursor.Current = Cursors.WaitCursor

            Dim SvrIpChar() As Byte = System.Text.Encoding.ASCII.GetBytes(IP)
            ' ASCII encoding writes one byte per character, so the prefixed length also equals the
            ' byte count. Any non-ASCII character would be sent as "?".
            SendPacket = System.Text.Encoding.ASCII.GetBytes(sSndMesg)
            Dim CardLogPath() As Byte = System.Text.Encoding.ASCII.GetBytes(CARDLOG_PATH)

            ' A return value of zero or less is treated as a failed exchange, and nothing from
            ' RecvPacket is read. The reply buffer is 3072 bytes.
            If RequestApproval2(CardLogPath, SvrIpChar, 9562, 2, SendPacket, SendPacket.Length, RecvPacket, 30, 0) <= 0 Then
                MsgBox("결제가 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.")
                Cursor.Current = Cursors.Default
                Return False
            End If

            ' The previous reply fields are cleared before they are overwritten, so anything not
            ' parsed below does not keep a value from an earlier transaction.
            RecvCardDataClear()

            ' Every reply field is decoded with code page 949 (Korean) from a fixed byte offset
            ' and width, then trimmed of spaces. Changing one offset means checking all the ones
            ' after it.
            Dim strRecvCode As String = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 0, 4)
            sCode = strRecvCode.Trim(" ")  '전문길이

            STX = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 4, 1).Trim(" ") 'STX
            거래구분 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 5, 2).Trim(" ") '거래구분
            단말기번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 7, COL_처리자명).Trim(" ") '단말기번호
            업체정보 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 17, 4).Trim(" ") '업체정보
            전문번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 21, 12).Trim(" ") '전문번호
            Status = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 33, 1).Trim(" ") '응답구분
            거래일시 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 34, 12).Trim(" ") '거래일시
            Dim sSign As String '서명
            sSign = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 46, 1).Trim(" ") '망취소표시
            Message1 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 47, 16).Trim(" ") '메세지1
            Message2 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 63, 16).Trim(" ") '메세지2
            승인번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 79, 12).Trim(" ") '승인번호

            가맹점번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 91, 15).Trim(" ") '가맹점번호

            발급사코드 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 106, 2).Trim(" ") '발급사코드
            카드종류명 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 108, 16).Trim(" ") '발급사명
            매입사코드 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 124, 2).Trim(" ") '매입사코드
            매입사명 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 126, 16).Trim(" ") '매입사명

            WorkingIdx = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 142, 2).Trim(" ") '워킹키 인덱스
            WorkingKey = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 144, 16).Trim(" ") '워킹키

            ' A merchant number longer than COL_처리자명 is discarded, so nothing longer than that is
            ' saved to pdacard.
            If 가맹점번호.Length > COL_처리자명 Then 가맹점번호 = ""

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Function

    '전자서명 생성후 저장된 전자서명파일 불러오기
    Private Function KSNET_InputSign() As String
        ' Shows the signature pad, then converts the saved "\Sign.bmp" through KSNET_SIGN_MAKE2
        ' into a text string for the request. It returns "" when the dialog is cancelled, the file
        ' is missing, the conversion returns zero or less, or an exception is raised, and the
        ' caller treats "" as a cancel.
        Dim bmp_buf(3000) As Byte
        Dim HangulBuf As String

        CardPaymentLogWrite("call KSNET_InputSign")


        ' -- 사인입력관련 실행
        CardPaymentLogWrite("new FrmSignPad()")
        Using frmSign As New FrmSignPad()
            ' The pad shows the amount with thousands separators, formatted the same way as in the
            ' confirmation dialog.
            frmSign.lblAmount.Text = Format(Val(TxtMoney.Text), "#,##0")
            CardPaymentLogWrite("call frmSign.ShowDialog()")
            If frmSign.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                CardPaymentLogWrite("end frmSign.ShowDialog()")
                Return ""
            End If
        End Using

        CardPaymentLogWrite("end frmSign.ShowDialog()")

        ' The path starts at the root of the current drive. This code only reads the file, so the
        ' signature pad form must have written it there.
        If Not System.IO.File.Exists("\Sign.bmp") Then
            MsgBox("전자서명이 제대로 저장되지 않았습니다. 다시 서명해주십시요.")
            Return ""
        End If

        Try
            ' -- 입력된 사인을 전송포맷에 맞게 변환
            Dim PathAry() As Byte
            PathAry = System.Text.Encoding.ASCII.GetBytes("\Sign.bmp")

            CardPaymentLogWrite("call KSNET_SIGN_MAKE2")

            If KSNET_SIGN_MAKE2(PathAry, bmp_buf) <= 0 Then
                CardPaymentLogWrite("end KSNET_SIGN_MAKE2")
                MsgBox("싸인 변경 오류")
                Return ""
            End If
            CardPaymentLogWrite("end KSNET_SIGN_MAKE2")

            ' The converted signature is decoded with code page 949 and cut at the first NUL. If
            ' the 3001-byte buffer has no NUL, IndexOf returns -1, Substring throws, and the Catch
            ' returns "".
            HangulBuf = System.Text.Encoding.GetEncoding(949).GetString(bmp_buf, 0, bmp_buf.Length)
            HangulBuf = HangulBuf.Substring(0, HangulBuf.IndexOf(Chr(0)))

            Return HangulBuf
        Catch ex As Exception
            CardPaymentLogWrite("error : " & ex.Message)

            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    '전자서명 승인요청
    Private Function KSNET_APPData_Send_Sub2() As Boolean
        ' Sends the same approval fields as KSNET_APPData_Send_Sub1, but ends the request with a
        ' signature block instead of the trailing flags. The signature is collected before
        ' anything is sent, so cancelling the pad sends nothing.
        Dim sSndMesg As String = ""
        Dim sTmp As String = ""
        Dim RecvPacket(3071) As Byte
        Dim SendPacket() As Byte
        Dim sCode As String
        CardPaymentLogWrite("call KSNET_APPData_Send_Sub2")

        '//////////////////////////////////
        '////   전자서명 채취 및 조립   ////
        '//////////////////////////////////
        Dim encSign As String
        encSign = KSNET_InputSign() ' -- 전자서명채취
        CardPaymentLogWrite("end KSNET_InputSign")
        If encSign = "" Then
            Return False
        End If

        '//////////////////////////////////
        '////   카드승인 요청전문 조립  ////
        '//////////////////////////////////
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim SvrIpChar() As Byte = System.Text.Encoding.ASCII.GetBytes(IP)

            sSndMesg = ""

            sSndMesg = sSndMesg & Chr(2) 'STX

            sSndMesg = sSndMesg & "JA" '처리구분
            sSndMesg = sSndMesg & Mid(TxtUnitNO.Text, 1, COL_처리자명).PadRight(COL_처리자명) '단말기번호
            sSndMesg = sSndMesg & "".PadLeft(4) '업체정보
            sSndMesg = sSndMesg & "0".PadLeft(12, "0") '전문번호
            sSndMesg = sSndMesg & "S" '서비스 구분 0:일반 S: 카드번호 + 유효기간 + 금액
            sSndMesg = sSndMesg & (g_sCardNum & "=" & g_sTermAll).PadRight(37) '전문데이터
            sSndMesg = sSndMesg & Chr(28) 'FS
            sSndMesg = sSndMesg & CmbInstallment.SelectedItem.ToString.PadLeft(2, "0") '할부기간

            If cmbTaxType.SelectedIndex = 0 Then
                sSndMesg = sSndMesg & Val(TxtMoney.Text).ToString.PadLeft(9, "0") '금액(본금액)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(Surtax)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(Tip)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(부가세)
            Else
                '부가세 계산
                Dim dAmt As Double = Val(TxtMoney.Text)
                ' Net and tax amounts are worked out as in KSNET_APPData_Send_Sub1, so the three
                ' amount fields match for the same input.
                Dim dAmt1 As Double = RoundArith(dAmt / 1.1, 0) ' 본금액
                Dim dAmt3 As Double = dAmt - dAmt1 ' 부가세
                sSndMesg = sSndMesg & Val(dAmt).ToString.PadLeft(9, "0") '금액(본금액)
                sSndMesg = sSndMesg & "0".PadLeft(9, "0") '금액(Surtax)
                sSndMesg = sSndMesg & Val(dAmt3).ToString.PadLeft(9, "0") '금액(Tip)
                sSndMesg = sSndMesg & Val(dAmt1).ToString.PadLeft(9, "0") '금액(부가세)
            End If

            sSndMesg = sSndMesg & "AA" '거래구분

            sSndMesg = sSndMesg & "0".PadLeft(16, "0") '원거래고유번호
            sSndMesg = sSndMesg & " ".PadLeft(12) '거래고유번호

            sSndMesg = sSndMesg & " ".PadLeft(6) '승인번호
            sSndMesg = sSndMesg & " ".PadLeft(13) '거래일시
            sSndMesg = sSndMesg & " ".PadLeft(2) '전표주종
            sSndMesg = sSndMesg & " ".PadLeft(30) '전표부종
            sSndMesg = sSndMesg & " ".PadLeft(4) '가맹점번호2
            sSndMesg = sSndMesg & " ".PadLeft(20) '공백
            sSndMesg = sSndMesg & "N" '전자서명
            sSndMesg = sSndMesg & " " '마크
            sSndMesg = sSndMesg & " " '망취소시 사용여부
            sSndMesg = sSndMesg & " " '공백
            sSndMesg = sSndMesg & "N" '복사전표 출력여부
            sSndMesg = sSndMesg & "" '공백
            ' Unlike KSNET_APPData_Send_Sub1, the request continues with "S", type "83", a blank
            ' 16-character field, and then the signature with a 4-digit length prefix.
            sSndMesg = sSndMesg & "S" '거래구분
            sSndMesg = sSndMesg & "83" '거래형태(서명전송)
            sSndMesg = sSndMesg & "".PadLeft(16) '원거래고유번호

            ' The length is counted in characters of the decoded signature string. ASCII encoding
            ' below sends any character above 127 as a single "?", so the byte count stays the
            ' same.
            sSndMesg = sSndMesg & encSign.Length.ToString.PadLeft(4, "0") '전자서명길이
            sSndMesg = sSndMesg & encSign  ' '전자서명데이터

            sSndMesg = sSndMesg & Chr(3) 'ETX
            sSndMesg = sSndMesg & Chr(13) 'CR

            sSndMesg = sSndMesg.Length.ToString.PadLeft(4, "0") & sSndMesg

            SendPacket = System.Text.Encoding.ASCII.GetBytes(sSndMesg)

            Dim CardLogPath() As Byte = System.Text.Encoding.ASCII.GetBytes(CARDLOG_PATH)

            CardPaymentLogWrite("call RequestApproval2")
            ' The reply is read from the same fixed offsets as in KSNET_APPData_Send_Sub1, so both
            ' senders leave the shared fields in the same form for KSNET_APPData_Send.
            If RequestApproval2(CardLogPath, SvrIpChar, 9562, 2, SendPacket, SendPacket.Length, RecvPacket, 30, 0) <= 0 Then
                CardPaymentLogWrite("end RequestApproval2")
                MsgBox("결제가 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.")
                Cursor.Current = Cursors.Default
                Return False
            End If
            CardPaymentLogWrite("end RequestApproval2")

            RecvCardDataClear()

            Dim strRecvCode As String = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 0, 4)
            sCode = strRecvCode.Trim(" ")  '전문길이

            STX = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 4, 1).Trim(" ") 'STX
            거래구분 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 5, 2).Trim(" ") '거래구분
            단말기번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 7, COL_처리자명).Trim(" ") '단말기번호
            업체정보 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 17, 4).Trim(" ") '업체정보
            전문번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 21, 12).Trim(" ") '전문번호
            Status = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 33, 1).Trim(" ") '응답구분
            거래일시 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 34, 12).Trim(" ") '거래일시
            Dim sSign As String '서명
            sSign = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 46, 1).Trim(" ") '망취소표시
            Message1 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 47, 16).Trim(" ") '메세지1
            Message2 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 63, 16).Trim(" ") '메세지2
            승인번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 79, 12).Trim(" ") '승인번호

            가맹점번호 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 91, 15).Trim(" ") '가맹점번호

            발급사코드 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 106, 2).Trim(" ") '발급사코드
            카드종류명 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 108, 16).Trim(" ") '발급사명
            매입사코드 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 124, 2).Trim(" ") '매입사코드
            매입사명 = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 126, 16).Trim(" ") '매입사명

            WorkingIdx = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 142, 2).Trim(" ") '워킹키 인덱스
            WorkingKey = System.Text.Encoding.GetEncoding(949).GetString(RecvPacket, 144, 16).Trim(" ") '워킹키

            If 가맹점번호.Length > COL_처리자명 Then 가맹점번호 = ""

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            ' Unlike KSNET_APPData_Send_Sub1, this handler logs the error and resets the cursor.
            ' The function still returns False because no value is set.
            CardPaymentLogWrite("error : " & ex.Message)

            MyMsgBox(ex.Message, "")

            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Shows a cash-payment confirmation and returns the user's Yes or No answer. The user
    ''' information is shown unmasked, and the terminal number line appears only when OPT_VanKind is
    ''' 1.
    ''' </summary>
    Private Function View_SendMassage_Cash(ByVal sGubun As String, ByVal sMoney As String, ByVal sCardNO As String, ByVal sDanNO As String) As Boolean
        Dim sMsg As String
        sMsg = "*** 현금 " & sGubun & " ***" & vbCrLf & _
               "-구분 : " & sGubun & vbCrLf & _
               "-승인금액 : " & sMoney & " 원" & vbCrLf & _
               "-사용자정보 : " & sCardNO & vbCrLf

        If OPT_VanKind = 1 Then
            sMsg = sMsg & "-단말번호 : " & sDanNO & vbCrLf
        ElseIf OPT_VanKind = 2 Then
        End If

        sMsg = sMsg & "*********************" & vbCrLf & "위 내용으로 승인 요청하시겠습니까?"
        If MyYesNoMsgBox(sMsg, "전송확인") Then
            View_SendMassage_Cash = True
        Else
            View_SendMassage_Cash = False
        End If
    End Function

    ''' <summary>
    ''' Shows the card confirmation and returns the user's Yes or No answer. Characters 9 to 12 of
    ''' the card number are masked, and for a 15-digit number only the last three digits follow the
    ''' mask.
    ''' </summary>
    Private Function View_SendMassage(ByVal sGubun As String, ByVal sMoney As String, ByVal sCardNO As String, ByVal sMon As String, ByVal sDanNO As String) As Boolean
        Dim sMsg As String
        sMsg = "****** 결제  요청 ******" & vbCrLf & _
                   "-구분 : " & sGubun & vbCrLf & _
                   "-결제금액 : " & sMoney & " 원" & vbCrLf & _
                   "-카드번호 : " & Mid(sCardNO, 1, 4) & "-" & Mid(sCardNO, 5, 4) & "-" & "****" & "-" & Mid(sCardNO, 13, 4) & vbCrLf & _
                   "-할부기간 : " & sMon & vbCrLf & vbCrLf

        ' Only OPT_VanKind 1 adds the terminal number. Kind 2 and any other value leave the
        ' message as it is.
        If OPT_VanKind = 1 Then
            sMsg = sMsg & "-단말번호 : " & sDanNO & vbCrLf
        ElseIf OPT_VanKind = 2 Then
        End If

        sMsg = sMsg & "*********************" & vbCrLf & "위 내용으로 승인 요청하시겠습니까?"
        If MyYesNoMsgBox(sMsg, "전송확인") Then
            View_SendMassage = True
        Else
            View_SendMassage = False
        End If
    End Function

    ''' <summary>
    ''' CmbGubun index 0 selects card and any other index selects cash. RdoApp checked means
    ''' approve, otherwise cancel. OPT_VanKind 1 and 2 pick the sender, and any other value does
    ''' nothing.
    ''' </summary>
    Private Sub BtnSendData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSendData.Click
        If CmbGubun.SelectedIndex = 0 Then
            If RdoApp.Checked Then
                Select Case OPT_VanKind
                    Case 1
                        KSNET_APPData_Send()

                        ' Only kind 1 paths write the end entry and a blank separator line to the
                        ' payment log.
                        CardPaymentLogWrite("end KSNET_APPData_Send")
                        CardPaymentLogWriteBlankLine()
                    Case 2
                        PG_APPData_Send()
                End Select
            Else
                Select Case OPT_VanKind
                    Case 1
                        KSNET_CancleData_Send()

                        CardPaymentLogWrite("end KSNET_CancleData_Send")
                        CardPaymentLogWriteBlankLine()
                    Case 2
                        PG_CancleData_Send()
                End Select
            End If
        Else
            If RdoApp.Checked Then
                Select Case OPT_VanKind
                    Case 1
                        KSNET_CashData_Send()

                        CardPaymentLogWrite("end KSNET_CashData_Send")
                        CardPaymentLogWriteBlankLine()
                    Case 2
                        PG_CashData_Send()
                End Select
            Else
                Select Case OPT_VanKind
                    Case 1
                        KSNET_CancleCashData_Send()

                        CardPaymentLogWrite("end KSNET_CancleCashData_Send")
                        CardPaymentLogWriteBlankLine()
                    Case 2
                        PG_CancleCashData_Send()
                End Select
            End If
        End If


    End Sub


End Class
