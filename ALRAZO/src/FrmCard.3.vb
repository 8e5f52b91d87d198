' Builds, sends and records cash-receipt approval and cancellation requests for a card-payment
' form. Each routine checks the unit number, user number and amount typed into the form. It
' assembles a fixed-width text message framed by STX and ETX with a four-digit length prefix, asks
' the user to confirm, and sends it through RequestApproval2 to the address held in IP. The reply
' is cut at fixed byte offsets into fields declared outside these methods, and an accepted reply
' becomes a new row in the local pdacard table. Both routines end by refreshing the approval list
' and clearing the inputs.
Imports System.Data.SqlServerCe
Imports System.Text

Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends an approval request for the amount in TxtMoney. On an accepted reply it records a row
    ''' with gubun 2 and may hand the result back to the calling form through SetCardSucc.
    ''' </summary>
    Private Sub KSNET_CashData_Send()
        Dim sendMsg As String
        Dim sendLen As Integer
        Dim retRecv As String
        ' Receive buffer of 3072 bytes filled by RequestApproval2; the parsing below reads only
        ' its first 160 bytes (offset 144 plus 16).
        Dim recvMsg(3071) As Byte
        Dim ptrData As Integer
        Dim VAT As Double
        Dim retPacket As String
        Dim SQL As String
        Dim tmpVAT As Double
        Dim 봉사료 As String = ""
        ' Identification type written into the message: it stays K unless the hyphen-free user
        ' number is longer than 13 characters.
        Dim 거래종류 As String = "K"

        ' Every Exit Sub inside this Try still runs the Finally block, including the validation
        ' exits. So Search_Applist and TxtReset run even when the input is rejected before
        ' anything is sent.
        Try
            '기본설정(단말기 번호, POS명 등등)
            If TxtUnitNO.Text = "" Then
                Call MyMsgBox("'설정'에서 단말기 번호를 입력하세요.", "")
                Exit Sub
            End If

            '테스트모드인 경우
            If TxtUnitNO.Text = "DPT0006501" Then
                ' A fixed unit number is treated as a test terminal; the user must confirm before
                ' continuing, and answering no ends the routine.
                If Not MyYesNoMsgBox("주의!!!" & vbCrLf & vbCrLf & _
                                     "결제 테스트 거래입니까?" & vbCrLf & vbCrLf & _
                                     "계속 진행하시겠습니까?", "테스트거래") Then Exit Sub
            End If

            ' The unit number must be exactly COL_처리자명 characters long, matching the width of its
            ' message field and of the reply slice read later.
            If TxtUnitNO.Text.Length <> COL_처리자명 Then
                MyMsgBox("단말기 번호를 정확히 입력하세요.", "")
                Exit Sub
            End If
            If Trim(TxtCardNO.Text) = "" Then
                MyMsgBox("사용자번호를 정확히 입력하세요.", "")
                Exit Sub
            End If

            ' Val reads only a leading number, so text such as abc gives 0 and is rejected here.
            If Val(TxtMoney.Text) = 0 Then
                MyMsgBox("결제 금액을 정확히 입력하세요.", "")
                Exit Sub
            End If

            ' Amounts up to 1000 are refused: 1000 is rejected, and 1001 is the smallest accepted
            ' value.
            If Val(TxtMoney.Text) < 1001 Then
                MyMsgBox("1000원 이하의 금액은 승인 할수 없습니다.", "")
                Exit Sub
            End If

            '2011.07.14 식별구분 추가 : 핸드폰 인경우 S 로 표기
            If Replace(TxtCardNO.Text, "-", "").Length > 13 Then
                거래종류 = "S"
            End If

            ' Tax type index 1 splits the amount into supply value and VAT. Example: 11000 / 1.1
            ' rounds to 10000 at zero decimals, so tmpVAT is 10000 and VAT is 1000.
            If cmbTaxType.SelectedIndex = 1 Then
                tmpVAT = RoundArith(Val(TxtMoney.Text) / 1.1, 0)
                VAT = Val(TxtMoney.Text) - tmpVAT
            End If

            '@전문 데이터를 설정
            sendMsg = ""
            ' The body is a fixed-width layout, so every field is padded to its width; changing
            ' any width shifts every later position the receiver reads.
            sendMsg = sendMsg & Chr(&H2)                                                     '전문의 시작
            sendMsg = sendMsg & "JG"                                                         '거래구분 2문자
            ' Mid caps the unit number at COL_처리자명 characters, and PadRight fills it with spaces
            ' to that same width.
            sendMsg = sendMsg & Mid(TxtUnitNO.Text, 1, COL_처리자명).PadRight(COL_처리자명)      '단말기번호D
            sendMsg = sendMsg & " ".PadLeft(4)                                               '업체정보
            sendMsg = sendMsg & "0".PadLeft(12, "0")                                         '전문번호
            sendMsg = sendMsg & 거래종류                                                     '식별구분
            ' Hyphens are removed, then the number is space-padded on the right to 37 characters.
            sendMsg = sendMsg & Replace(TxtCardNO.Text, "-", "").PadRight(37)                '카드번호
            sendMsg = sendMsg & Chr(&H1C)                                                    'Fp
            ' The approval message carries 0 at this position, and the cancellation message
            ' carries 1.
            sendMsg = sendMsg & "0"                                                          '서명 N
            ' The selected index of CmbGubun2 goes out as text, a single digit for indexes 0 to 9;
            ' the same value is stored in affno on success.
            sendMsg = sendMsg & CmbGubun2.SelectedIndex.ToString

            ' Amount right-aligned in 9 zero-padded digits, e.g. 11000 becomes 000011000.
            sendMsg = sendMsg & Val(TxtMoney.Text).ToString.PadLeft(9, "0")                  '거래금액

            ' Index 0 sends no VAT and the full amount as sales. Any other index takes the Else
            ' branch. For index 1, the 11000 example sends VAT 000001000 and sales 000010000. For
            ' other indexes VAT and tmpVAT are still 0, so both go out as zeros.
            If cmbTaxType.SelectedIndex = 0 Then
                sendMsg = sendMsg & "000000000"                                              '승인팁
                sendMsg = sendMsg & "000000000"                                              'VAT
                sendMsg = sendMsg & Val(TxtMoney.Text).ToString.PadLeft(9, "0")              '매출금액
            Else
                sendMsg = sendMsg & "000000000"                                             '승인팁
                sendMsg = sendMsg & VAT.ToString.PadLeft(9, "0")                            'VAT
                sendMsg = sendMsg & tmpVAT.ToString.PadLeft(9, "0")                         '매출금액
            End If

            sendMsg = sendMsg & "AA"                                                     '통화코드
            sendMsg = sendMsg & "0000000000000000"                                       '추가금액
            ' Original approval number and date stay blank in an approval; only the cancellation
            ' message fills them.
            sendMsg = sendMsg & " ".PadLeft(12)                                          '원승인번호
            sendMsg = sendMsg & " ".PadLeft(6)                                           '원승인일자
            sendMsg = sendMsg & " ".PadLeft(13)                                          '할부 개월/ 무이자 할부 개월수
            sendMsg = sendMsg & " ".PadLeft(2)                                           '무이자 할부적용구분코드
            sendMsg = sendMsg & " ".PadLeft(30)                                          '거래고유번호
            sendMsg = sendMsg & " ".PadLeft(4)                                           '업체임의사용영역길이
            sendMsg = sendMsg & " ".PadLeft(20)                                          '업체 임의 사용영역
            sendMsg = sendMsg & "N"                                                      '복합결제 가능여부
            sendMsg = sendMsg & " "                                                      '복합결제 예비필드
            sendMsg = sendMsg & " "                                                      '복합결제 구분
            sendMsg = sendMsg & " "                                                      '복합결제 거래금액
            sendMsg = sendMsg & "N"                                                      '서명요청여부
            ' Empty strings add nothing, so these fields take no width in the message.
            sendMsg = sendMsg & ""                                                       '전표출력
            sendMsg = sendMsg & "N"                                                      '서명데이터
            sendMsg = sendMsg & ""                                                       '사업자번호
            sendMsg = sendMsg & ""                                                       '현금영수증 발행용도
            sendMsg = sendMsg & ""                                                       '필터2
            sendMsg = sendMsg & ""                                                       '예비1
            ' ETX then CR close the frame, and both count toward the length computed below.
            sendMsg = sendMsg & Chr(&H3)                                                 '전문 끝
            sendMsg = sendMsg & Chr(&HD)                                                 '전송마크

            '전문의 길이
            sendLen = sendMsg.Length
            ' The length, counted from STX through CR, is prefixed as four zero-padded digits,
            ' e.g. a 250-character body gets 0250. The prefix itself is not counted.
            sendMsg = sendLen.ToString.PadLeft(4, "0") & sendMsg

            ' The user confirms before sending, and the amount is shown with thousands separators,
            ' e.g. 11000 as 11,000. Declining ends the routine without contacting the server.
            If Not View_SendMassage_Cash("승인요청", Format(Val(TxtMoney.Text), "#,##0"), TxtCardNO.Text, TxtUnitNO.Text) Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            'VAN사 IP 조회
            ServerIPCheck()

            '전문 전송
            Dim strIP() As Byte = Encoding.ASCII.GetBytes(IP)
            ' The message is sent as ASCII bytes, and RequestApproval2 receives the byte count of
            ' that array.
            Dim cSend() As Byte = Encoding.ASCII.GetBytes(sendMsg)
            Dim strPath() As Byte = Encoding.ASCII.GetBytes(CARDLOG_PATH)
            ' Call to request approval
            ptrData = RequestApproval2(strPath, strIP, 9562, 2, cSend, cSend.Length, recvMsg, 30, 0)
            ' RequestApproval2 fills recvMsg. A result of zero or less is treated as no reply, and
            ' the routine stops before any parsing.
            If ptrData <= 0 Then
                Call MyMsgBox("현금영수증 발급이 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.", "")
                Exit Sub
            End If

            '수신부 초기화
            RecvCardDataClear()

            ' Split from packet
            retPacket = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 0, 4).Trim(" ")
            ' The reply is decoded with code page 949 at fixed offsets: bytes 0-3 hold the length
            ' prefix, byte 4 STX, then each field in turn. Every slice is trimmed of spaces.
            STX = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 4, 1).Trim(" ")
            거래구분 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 5, 2).Trim(" ")
            단말기번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 7, COL_처리자명).Trim(" ")
            업체정보 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 17, 4).Trim(" ")
            전문번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 21, 12).Trim(" ")
            ' Status at byte 33 decides the outcome below: O or P means accepted, and X means
            ' rejected.
            Status = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 33, 1).Trim(" ")
            거래일시 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 34, 12).Trim(" ")
            retRecv = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 46, 1).Trim(" ")
            ' Message1 supplies the text shown to the user when the request is rejected or the
            ' status is unrecognised.
            Message1 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 47, 16).Trim(" ")
            Message2 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 63, 16).Trim(" ")
            승인번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 79, 12).Trim(" ")
            가맹점번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 91, 15).Trim(" ")
            발급사코드 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 106, 2).Trim(" ")
            카드종류명 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 108, 16).Trim(" ")
            매입사코드 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 124, 2).Trim(" ")
            매입사명 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 126, 16).Trim(" ")
            WorkingIdx = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 142, 2).Trim(" ")
            WorkingKey = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 144, 16).Trim(" ")

            ' Only an accepted status writes a row; rejected and unrecognised replies leave the
            ' table unchanged.
            If Status = "O" Or Status = "P" Then
                SQL = ""
                SQL = SQL & " INSERT INTO pdacard ( "
                SQL = SQL & " gubun "
                SQL = SQL & ", appdate "
                SQL = SQL & ", appno "
                SQL = SQL & ", appprice "
                SQL = SQL & ", install "
                SQL = SQL & ", cardno "
                SQL = SQL & ", affno "
                SQL = SQL & ", cardkind "
                SQL = SQL & ", cardoffname "
                SQL = SQL & ", unitno "
                SQL = SQL & ", usercode "
                SQL = SQL & ", username "
                SQL = SQL & ") "
                SQL = SQL & " VALUES ("

                ' gubun 2 marks an approval row; the cancellation routine writes 3.
                SQL = SQL & " 2 "
                ' Only the first ten characters of 거래일시 are used: YYMMDDhhmm becomes 20YY-MM-DD
                ' hh:mm, so any seconds are dropped.
                SQL = SQL & ", '20" & Microsoft.VisualBasic.Left(거래일시, 2) & "-" & Mid(거래일시, 3, 2) & "-" & Mid(거래일시, 5, 2) & " " & Mid(거래일시, 7, 2) & ":" & Mid(거래일시, 9, 2) & "' "
                ' Doubling single quotes lets the value sit inside a SQL string literal without
                ' ending it.
                SQL = SQL & ", '" & Replace(승인번호, "'", "''") & "' "
                ' The amount is inserted unquoted, as a number.
                SQL = SQL & ", " & Val(TxtMoney.Text)
                SQL = SQL & ", '00' "
                SQL = SQL & ", '" & Replace(TxtCardNO.Text, "'", "''") & "' "
                SQL = SQL & ", '" & CmbGubun2.SelectedIndex.ToString & "' "
                SQL = SQL & ", '카드종류명' "
                SQL = SQL & ", '매입사명' "
                SQL = SQL & ", '" & Replace(단말기번호, "'", "''") & "' "
                SQL = SQL & ", '" & Replace(g_sUsercode, "'", "''") & "' "
                SQL = SQL & ", '" & Replace(g_sUsername, "'", "''") & "' "
                SQL = SQL & ")"

                ' If the local insert fails the routine stops here, so the calling form is not
                ' notified and the success message is not shown.
                If Not SQLExcuteLocal(SQL) Then
                    Call MyMsgBox("저장에 실패했습니다", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If


                ' The result is passed back only when the ChkInputCard option is True and a
                ' calling form is set.
                If GetOptionValue("ChkInputCard", "False") = "True" Then
                    If Not m_calledform Is Nothing Then
                        ' Ten slots; only indexes 1, 2, 3 and 5 are filled, and the rest stay
                        ' Nothing.
                        Dim PC(9) As String

                        PC(1) = "20" & Microsoft.VisualBasic.Left(거래일시, 2) & "-" & Mid(거래일시, 3, 2) & "-" & Mid(거래일시, 5, 2) & " " & Mid(거래일시, 7, 2) & ":" & Mid(거래일시, 9, 2)
                        PC(2) = 승인번호
                        ' Val returns a Double, which is stored here in its string form.
                        PC(3) = Val(TxtMoney.Text)
                        ' A 16-digit number such as 1234567812345678 shows as 1234-5678-1234-****.
                        ' Any other value keeps its first 11 characters followed by ****.
                        If TxtCardNO.Text.Length = 16 Then
                            PC(5) = Mid(TxtCardNO.Text, 1, 4) & "-" & Mid(TxtCardNO.Text, 5, 4) & "-" & Mid(TxtCardNO.Text, 9, 4) & "-" & "****"
                        Else
                            PC(5) = Microsoft.VisualBasic.Left(TxtCardNO.Text, COL_코드) & "****"    '카드번호에 승인(업체사용필드번호) 정보가 첨부된경우 승인번호만 표시
                        End If
                        ' Passing True with the filled array reports the accepted approval to the
                        ' calling form.
                        m_calledform.SetCardSucc(True, PC)
                    End If
                End If


                Cursor.Current = Cursors.Default
                Call MyMsgBox("정상적으로 승인 완료되었습니다.", "")
                Exit Sub
            ElseIf Status = "X" Then
                Call MyMsgBox("'" & Message1 & "'" & " 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                Exit Sub
            Else
                ' A status other than O, P or X shows Message1 followed by Error, and no row is
                ' written.
                Call MyMsgBox(Message1 & " Error", "")
            End If

        Catch ex As Exception
            ' Any exception is shown as its message; Finally still refreshes the list and clears
            ' the inputs.
            Call MyMsgBox(ex.Message, "")
            Cursor.Current = Cursors.Default
        Finally
            ' Reloads the list and clears the inputs on every path through the routine, successful
            ' or not.
            Call Search_Applist()
            Call TxtReset()
        End Try
    End Sub

    ''' <summary>
    ''' Sends a cancellation request for an earlier approval, identified by TxtAppNO and DTCardDate.
    ''' It records an accepted cancellation as a new row with gubun 3.
    ''' </summary>
    Private Sub KSNET_CancleCashData_Send()
        Dim sendMsg As String
        Dim sendLen As Integer
        Dim recvMsg(3071) As Byte
        Dim ptrData As Integer
        Dim VAT As Double
        Dim retPacket As String
        Dim SQL As String
        Dim tmpVAT As Double
        Dim 봉사료 As String = ""

        ' Set to S or K below, using the same length rule as the approval.
        Dim 취소거래종류 As String

        Try
            '기본설정(단말기 번호, POS명 등등)
            If TxtUnitNO.Text = "" Then
                Call MyMsgBox("'설정'에서 단말기 번호를 입력하세요.", "")
                Exit Sub
            End If

            '테스트모드인 경우
            If TxtUnitNO.Text = "DPT0006501" Or TxtUnitNO.Text = "DPT0TEST05" Then
                ' Two fixed unit numbers count as test terminals here, one more than in the
                ' approval routine.
                If Not MyYesNoMsgBox("주의!!!" & vbCrLf & vbCrLf & _
                                     "결제 테스트 거래입니까?" & vbCrLf & vbCrLf & _
                                     "계속 진행하시겠습니까?", "테스트거래") Then Exit Sub
            End If

            If TxtUnitNO.Text.Length <> COL_처리자명 Then
                MyMsgBox("단말기 번호를 정확히 입력하세요.", "")
                Exit Sub
            End If
            If Trim(TxtCardNO.Text) = "" Then
                MyMsgBox("사용자번호를 정확히 입력하세요.", "")
                Exit Sub
            End If

            If Val(TxtMoney.Text) = 0 Then
                MyMsgBox("취소 금액을 정확히 입력하세요.", "")
                Exit Sub
            End If

            ' A cancellation needs the original approval number, which is written into the
            ' original-approval field of the message.
            If Trim(TxtAppNO.Text) = "" Then
                MyMsgBox("승인번호를 정확히 입력하세요.", "")
                Exit Sub
            End If

            If Val(TxtMoney.Text) < 1001 Then
                MyMsgBox("1000원 이하의 금액은 승인 할수 없습니다.", "")
                Exit Sub
            End If

            ' Example: a 16-character hyphen-free number gives S, and an 11-character one gives K.
            If Replace(TxtCardNO.Text, "-", "").Length > 13 Then
                취소거래종류 = "S"
            Else
                취소거래종류 = "K"
            End If

            If cmbTaxType.SelectedIndex = 1 Then
                tmpVAT = RoundArith(Val(TxtMoney.Text) / 1.1, 0)
                VAT = Val(TxtMoney.Text) - tmpVAT
            End If


            '@전문 데이터를 설정
            sendMsg = ""
            sendMsg = sendMsg & Chr(&H2)                                                     '전문의 시작
            ' JI marks a cancellation in place of JG. The layout otherwise matches the approval
            ' message, except for the position carrying 1 and the original approval fields.
            sendMsg = sendMsg & "JI"                                                         '거래구분 2문자
            sendMsg = sendMsg & Mid(TxtUnitNO.Text, 1, COL_처리자명).PadRight(COL_처리자명)                                        '단말기번호
            sendMsg = sendMsg & " ".PadLeft(4)                                               '업체정보
            sendMsg = sendMsg & "0".PadLeft(12, "0")                                         '전문번호
            sendMsg = sendMsg & 취소거래종류                                                     '거래종류
            sendMsg = sendMsg & Replace(TxtCardNO.Text, "-", "").PadRight(37)                '사용자번호
            sendMsg = sendMsg & Chr(&H1C)                                                    'Fp
            sendMsg = sendMsg & "1"                                                          '서명 N
            sendMsg = sendMsg & CmbGubun2.SelectedIndex.ToString


            sendMsg = sendMsg & Val(TxtMoney.Text).ToString.PadLeft(9, "0")                  '취소금액

            If cmbTaxType.SelectedIndex = 0 Then
                sendMsg = sendMsg & "000000000"                                              '승인팁
                sendMsg = sendMsg & "000000000"                                              'VAT
                sendMsg = sendMsg & Val(TxtMoney.Text).ToString.PadLeft(9, "0")              '매출금액
            Else
                sendMsg = sendMsg & "000000000"                                              '승인팁
                sendMsg = sendMsg & VAT.ToString.PadLeft(9, "0")                             'VAT
                sendMsg = sendMsg & tmpVAT.ToString.PadLeft(9, "0")                          '매출금액
            End If


            sendMsg = sendMsg & "AA"                                                     '통화코드
            sendMsg = sendMsg & "0000000000000000"                                       '추가금액
            ' The original approval number is space-padded on the right to 12 characters.
            sendMsg = sendMsg & TxtAppNO.Text.PadRight(12)                               '원승인번호
            ' These three pieces build YYMMDD from the string form of DTCardDate.Value. That
            ' requires the year at characters 1-4, the month at 6-7 and the day at 9-10, as in
            ' yyyy-MM-dd.
            sendMsg = sendMsg & Mid(DTCardDate.Value, 3, 2).PadLeft(2, "0")              '원승인년도
            sendMsg = sendMsg & Mid(DTCardDate.Value, 6, 2).PadLeft(2, "0")              '원승인월
            sendMsg = sendMsg & Mid(DTCardDate.Value, 9, 2).PadLeft(2, "0")              '원승인일
            sendMsg = sendMsg & " ".PadLeft(13)                                          '할부 개월/ 무이자 할부 개월수
            sendMsg = sendMsg & " ".PadLeft(2)                                           '무이자 할부적용구분코드
            sendMsg = sendMsg & " ".PadLeft(30)                                          '거래고유번호
            sendMsg = sendMsg & " ".PadLeft(4)                                           '업체임의사용영역길이
            sendMsg = sendMsg & " ".PadLeft(20)                                          '업체 임의 사용영역
            sendMsg = sendMsg & "N"                                                      '복합결제 가능여부
            sendMsg = sendMsg & " "                                                      '복합결제 예비필드
            sendMsg = sendMsg & " "                                                      '복합결제 구분
            sendMsg = sendMsg & " "                                                      '복합결제 거래금액
            sendMsg = sendMsg & "N"                                                      '서명요청여부
            sendMsg = sendMsg & ""                                                       '전표출력
            sendMsg = sendMsg & "N"                                                     '서명데이터
            sendMsg = sendMsg & ""                                                       '사업자번호
            sendMsg = sendMsg & ""                                                       '현금영수증 발행용도
            sendMsg = sendMsg & ""                                                       '필터2
            sendMsg = sendMsg & ""                                                       '예비1
            sendMsg = sendMsg & Chr(&H3)                                                 '전문 끝
            sendMsg = sendMsg & Chr(&HD)                                                 '전송마크

            '전문의 길이
            sendLen = sendMsg.Length
            sendMsg = sendLen.ToString.PadLeft(4, "0") & sendMsg

            ' Unlike the approval, the amount is shown here without thousands separators.
            If Not View_SendMassage_Cash("취소요청", Val(TxtMoney.Text), TxtCardNO.Text, TxtUnitNO.Text) Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            'VAN사 IP 조회
            ServerIPCheck()

            '전문 전송
            Dim strIP() As Byte = Encoding.ASCII.GetBytes(IP)
            Dim cSend() As Byte = Encoding.ASCII.GetBytes(sendMsg)
            Dim strPath() As Byte = Encoding.ASCII.GetBytes(CARDLOG_PATH)
            ' Call to request approval
            ptrData = RequestApproval2(strPath, strIP, 9562, 2, cSend, cSend.Length, recvMsg, 30, 0)
            ' A result of zero or less means no usable reply, so nothing is parsed or stored.
            If ptrData <= 0 Then
                Call MyMsgBox("현금영수증 취소가 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.", "")
                Exit Sub
            End If

            '수신부 초기화
            RecvCardDataClear()

            ' Split from packet
            retPacket = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 0, 4).Trim(" ")
            STX = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 4, 1).Trim(" ")
            거래구분 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 5, 2).Trim(" ")
            단말기번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 7, COL_처리자명).Trim(" ")
            업체정보 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 17, 4).Trim(" ")
            전문번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 21, 12).Trim(" ")
            Status = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 33, 1).Trim(" ")
            거래일시 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 34, 12).Trim(" ")
            Dim retRecv As String = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 46, 1).Trim(" ")
            Message1 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 47, 16).Trim(" ")
            Message2 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 63, 16).Trim(" ")
            승인번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 79, 12).Trim(" ")
            가맹점번호 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 91, 15).Trim(" ")
            발급사코드 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 106, 2).Trim(" ")
            카드종류명 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 108, 16).Trim(" ")
            매입사코드 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 124, 2).Trim(" ")
            매입사명 = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 126, 16).Trim(" ")
            WorkingIdx = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 142, 2).Trim(" ")
            WorkingKey = System.Text.Encoding.GetEncoding(949).GetString(recvMsg, 144, 16).Trim(" ")

            ' An accepted cancellation is stored as a new row; the original approval row is not
            ' altered.
            If Status = "O" Or Status = "P" Then
                SQL = ""
                SQL = SQL & " INSERT INTO pdacard ( "
                SQL = SQL & " gubun "
                SQL = SQL & ", appdate "
                SQL = SQL & ", appno "
                SQL = SQL & ", appprice "
                SQL = SQL & ", install "
                SQL = SQL & ", cardno "
                SQL = SQL & ", affno "
                SQL = SQL & ", cardkind "
                SQL = SQL & ", cardoffname "
                SQL = SQL & ", unitno "
                SQL = SQL & ", usercode "
                SQL = SQL & ", username "
                SQL = SQL & ") "
                SQL = SQL & " VALUES ("

                ' gubun 3 marks a cancellation row.
                SQL = SQL & " 3 "
                SQL = SQL & ", '20" & Microsoft.VisualBasic.Left(거래일시, 2) & "-" & Mid(거래일시, 3, 2) & "-" & Mid(거래일시, 5, 2) & " " & Mid(거래일시, 7, 2) & ":" & Mid(거래일시, 9, 2) & "' "
                SQL = SQL & ", '" & Replace(승인번호, "'", "''") & "' "
                SQL = SQL & ", " & Val(TxtMoney.Text)
                SQL = SQL & ", '00' "
                SQL = SQL & ", '" & Replace(TxtCardNO.Text, "'", "''") & "' "
                SQL = SQL & ", '" & CmbGubun2.SelectedIndex.ToString & "' "
                SQL = SQL & ", '카드종류명' "
                SQL = SQL & ", '매입사명' "
                ' In this routine the unitno column is filled from 가맹점번호 parsed from the reply,
                ' where the approval routine uses 단말기번호.
                SQL = SQL & ", '" & Replace(가맹점번호, "'", "''") & "' "
                SQL = SQL & ", '" & Replace(g_sUsercode, "'", "''") & "' "
                SQL = SQL & ", '" & Replace(g_sUsername, "'", "''") & "' "
                SQL = SQL & ")"

                ' On a failed insert the routine stops without showing the success message.
                If Not SQLExcuteLocal(SQL) Then
                    Call MyMsgBox("저장에 실패했습니다", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                Cursor.Current = Cursors.Default
                ' No calling form is notified after a cancellation; only the approval routine
                ' calls SetCardSucc.
                Call MyMsgBox("정상적으로 취소 완료되었습니다.", "")
                Exit Sub
            ElseIf Status = "X" Then
                Call MyMsgBox("'" & Message1 & "'" & " 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
                Exit Sub
            Else
                Call MyMsgBox(Message1 & " Error", "")
            End If

        Catch ex As Exception
            Call MyMsgBox(ex.Message, "")
            Cursor.Current = Cursors.Default
        Finally
            ' As in the approval routine, this runs after every exit, including validation
            ' failures and exceptions.
            Call Search_Applist()
            Call TxtReset()
        End Try
    End Sub
End Class
