' Builds card-cancellation requests, sends them to a payment server, records successful
' cancellations in the local pdacard table and lists stored card and cash transactions in the
' grid. KSNET_CancleData_Send validates input and asks for confirmation through
' View_SendMassage_Cancle. It then calls Sub1 (no signature) or Sub2 (with signature), which build
' a fixed-width message, pass it to RequestApproval2 and unpack the reply into form fields. The
' caller reads the form field Status filled by those helpers to decide whether to insert a row,
' then reloads the list through Search_Applist and Load_Applist and offers a receipt print. Shared
' state includes IP, which ServerIPCheck can replace from a text file, and the card number and
' expiry globals.
Imports ALRAZO.modDBGrid
Imports ALRAZO.modDBFunc
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.IO
Imports ALRAZO.FrmNum

Partial Public Class FrmCard
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


	'--------------------------------------------------------------------------------
	Private Function KSNET_CancleData_Send_Sub1() As Boolean '전자서명 사용 안함
		' Sends an unsigned cancel request: STX, the fields below, ETX and CR, prefixed with the
		' body length as four digits. With every field at its fixed width the body is 219
		' characters, so the prefix is "0219". PadLeft and PadRight pad but never truncate, so a
		' card-and-expiry string over 37 characters or an amount over nine digits makes the
		' message longer and moves every later field.
		Dim pobjC As Byte()
		Dim sBuffer(3072 - 1) As Byte
		Dim SndMsg() As Byte
		Dim sTemp As String
		Dim Status As String
		Dim sSend As String = ""
		Dim Msg As String = ""
		Dim RtnCnt As Integer = 0

		CardPaymentLogWrite("call KSNET_CancleData_Send_Sub1")

		Try
			sSend = ""

			sSend = sSend & Chr(2)
			sSend = sSend & "JC"
			' Mid caps the unit number at 10 characters and PadRight fills it to exactly 10.
			sSend = sSend & Mid(TxtUnitNO.Text, 1, 10).PadRight(10)
			sSend = sSend & " ".PadLeft(4)
			sSend = sSend & "0".PadLeft(12, "0")
			sSend = sSend & "S"
			sSend = sSend & (g_sCardNum & "=" & g_sTermAll).PadRight(37)
			sSend = sSend & Chr(28)
			' Installment months go out as two digits, so "3" becomes "03". The amount goes
			' through Val, so "15000" becomes "000015000".
			sSend = sSend & CmbInstallment.SelectedItem.ToString.PadLeft(2, "0")
			sSend = sSend & Val(TxtMoney.Text).ToString.PadLeft(9, "0")
			sSend = sSend & "0".PadLeft(9, "0")
			sSend = sSend & "0".PadLeft(9, "0")
			sSend = sSend & "0".PadLeft(9, "0")
			sSend = sSend & "AA"
			sSend = sSend & "0".PadLeft(16, "0")
			' The caller requires an eight-character approval number, so this field carries it
			' plus four trailing spaces.
			sSend = sSend & Mid(TxtAppNO.Text, 1, 12).PadRight(12)
			' These read the string form of DTCardDate.Value. If it starts with a four-digit year,
			' dash, month, dash and day, characters 3-4, 6-7 and 9-10 give a two-digit year, month
			' and day.
			sSend = sSend & Mid(DTCardDate.Value, 3, 2).PadLeft(2, "0")
			sSend = sSend & Mid(DTCardDate.Value, 6, 2).PadLeft(2, "0")
			sSend = sSend & Mid(DTCardDate.Value, 9, 2).PadLeft(2, "0")
			sSend = sSend & " ".PadLeft(13)
			sSend = sSend & " ".PadLeft(2)
			sSend = sSend & " ".PadLeft(30)
			sSend = sSend & " ".PadLeft(4)
			sSend = sSend & " ".PadLeft(20)
			sSend = sSend & "N"
			sSend = sSend & " "
			sSend = sSend & " "
			sSend = sSend & " "
			sSend = sSend & "N"
			sSend = sSend & ""
			sSend = sSend & "N"
			sSend = sSend & ""
			sSend = sSend & ""
			sSend = sSend & ""
			sSend = sSend & ""
			sSend = sSend & Chr(3)
			sSend = sSend & Chr(13)
			' The length is taken before the prefix is added, so the four digits do not count
			' themselves.
			sSend = sSend.Length.ToString.PadLeft(4, "0") & sSend

			Cursor.Current = Cursors.WaitCursor
			' Encoding.ASCII turns any non-ASCII character into '?', so the byte count sent equals
			' sSend.Length.
			pobjC = System.Text.Encoding.ASCII.GetBytes(IP)
			SndMsg = System.Text.Encoding.ASCII.GetBytes(sSend)
			Dim arbyWorkingDir() As Byte = System.Text.Encoding.ASCII.GetBytes(CARDLOG_PATH)
			' Only a count of zero or less is treated as failure; any positive count goes on to
			' parsing sBuffer at fixed offsets.
			RtnCnt = RequestApproval2(arbyWorkingDir, pobjC, 9562, 2, SndMsg, SndMsg.Length, sBuffer, 30, 0)
			If RtnCnt <= 0 Then
				MsgBox("취소가 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.")
				Cursor.Current = Cursors.Default
				Return False
			End If

			RecvCardDataClear()
			' Reply offsets include the four-character length prefix at 0-3, so STX is at 4 and
			' the transaction type at 5-6. Code page 949 is used so that Korean text in the
			' message and name fields decodes.
			sTemp = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 0, 4) : Status = sTemp.Trim(New Char() {" "c})
			STX = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 4, 1).Trim(New Char() {" "c})
			거래구분 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 5, 2).Trim(New Char() {" "c}) '취소 구분
			단말기번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 7, 10).Trim(New Char() {" "c})
			업체정보 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 17, 4).Trim(New Char() {" "c})
			전문번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 21, 12).Trim(New Char() {" "c})
			' The form field Me.Status receives the one-character result at offset 33, not the
			' local Status. KSNET_CancleData_Send tests this field for O, P or X.
			Me.Status = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 33, 1).Trim(New Char() {" "c}) '응답구분 : X - 거절    O - 승인
			거래일시 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 34, 12).Trim(New Char() {" "c})
			' The local Status is overwritten here and is not read again.
			Status = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 46, 1).Trim(New Char() {" "c}) '응답코드
			Message1 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 47, 16).Trim(New Char() {" "c}) '응답메세지1
			Message2 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 63, 16).Trim(New Char() {" "c}) '응답메세지2
			승인번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 79, 12).Trim(New Char() {" "c})
			가맹점번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 91, 15).Trim(New Char() {" "c})
			발급사코드 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 106, 2).Trim(New Char() {" "c})
			카드종류명 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 108, 16).Trim(New Char() {" "c}) '카드명
			매입사코드 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 124, 2).Trim(New Char() {" "c})
			매입사명 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 126, 16).Trim(New Char() {" "c})
			WorkingIdx = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 142, 2).Trim(New Char() {" "c})
			WorkingKey = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 144, 16).Trim(New Char() {" "c})


			' A merchant number longer than 10 characters after trimming is stored as empty. For
			' example, a 12-character value becomes "".
			If 가맹점번호.Length > 10 Then 가맹점번호 = "" '전산개선

			Cursor.Current = Cursors.Default
			Return True

		Catch ex As Exception
			' Any exception, such as no installment item being selected, shows its message and
			' returns False with the cursor restored.
			MyMsgBox(ex.Message, "")
			Cursor.Current = Cursors.Default
			Return False
		End Try
	End Function

	'--------------------------------------------------------------------------------
	Private Function KSNET_CancleData_Send_Sub2() As Boolean
		' Signature variant of Sub1. The request is the same up to the second "N" flag, and then a
		' signature block takes the place of the trailing flags.
		Dim bytePadd() As Byte
		Dim sBuffer(3072 - 1) As Byte
		Dim sSignPad As String
		Dim SndMsg() As Byte
		Dim sTemp As String
		Dim Status As String
		Dim sSend As String = ""
		Dim Msg As String = ""
		Dim RtnCnt As Integer = 0

		CardPaymentLogWrite("call KSNET_CancleData_Send_Sub2")

		' An empty string from KSNET_InputSign stops the method before anything is built or sent;
		' the cursor is not changed on that path.
		sSignPad = KSNET_InputSign()
		If sSignPad = "" Then Return False

		Try
			Cursor.Current = Cursors.WaitCursor
			bytePadd = System.Text.Encoding.ASCII.GetBytes(IP)

			sSend = ""

			sSend = sSend & Chr(2)
			sSend = sSend & "JC"
			sSend = sSend & Mid(TxtUnitNO.Text, 1, 10).PadRight(10)
			sSend = sSend & " ".PadLeft(4)
			sSend = sSend & "0".PadLeft(12, "0")
			sSend = sSend & "S"
			sSend = sSend & (g_sCardNum & "=" & g_sTermAll).PadRight(37)
			sSend = sSend & Chr(28)
			sSend = sSend & CmbInstallment.SelectedItem.ToString.PadLeft(2, "0")
			sSend = sSend & Val(TxtMoney.Text).ToString.PadLeft(9, "0")
			sSend = sSend & "0".PadLeft(9, "0")
			sSend = sSend & "0".PadLeft(9, "0")
			sSend = sSend & "0".PadLeft(9, "0")
			sSend = sSend & "AA"
			sSend = sSend & "0".PadLeft(16, "0")
			sSend = sSend & Mid(TxtAppNO.Text, 1, 12).PadRight(12)
			sSend = sSend & Mid(DTCardDate.Value, 3, 2).PadLeft(2, "0")
			sSend = sSend & Mid(DTCardDate.Value, 6, 2).PadLeft(2, "0")
			sSend = sSend & Mid(DTCardDate.Value, 9, 2).PadLeft(2, "0")
			sSend = sSend & " ".PadLeft(13)
			sSend = sSend & " ".PadLeft(2)
			sSend = sSend & " ".PadLeft(30)
			sSend = sSend & " ".PadLeft(4)
			sSend = sSend & " ".PadLeft(20)
			sSend = sSend & "N"
			sSend = sSend & " "
			sSend = sSend & " "
			sSend = sSend & " "
			sSend = sSend & "N"
			sSend = sSend & ""
			' The signature block is "S", "83", 16 spaces, the four-digit signature length, then
			' the data. For a 1000-character signature the body is 241 + 1000 = 1241 characters,
			' so both length fields read "1000" and "1241". At 10000 characters or more, PadLeft
			' leaves five digits.
			sSend = sSend & "S"
			sSend = sSend & "83"
			sSend = sSend & " ".PadLeft(16, " ")
			sSend = sSend & sSignPad.Length.ToString.PadLeft(4, "0")
			sSend = sSend & sSignPad
			sSend = sSend & Chr(3)
			sSend = sSend & Chr(13)
			sSend = sSend.Length.ToString.PadLeft(4, "0") & sSend


			SndMsg = System.Text.Encoding.ASCII.GetBytes(sSend)
			Dim arbyWorkingDir() As Byte = System.Text.Encoding.ASCII.GetBytes(CARDLOG_PATH)
			RtnCnt = RequestApproval2(arbyWorkingDir, bytePadd, 9562, 2, SndMsg, SndMsg.Length, sBuffer, 30, 0)
			If RtnCnt <= 0 Then
				MsgBox("취소가 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.")
				Cursor.Current = Cursors.Default
				Return False
			End If

			RecvCardDataClear()

			' The reply is unpacked exactly as in Sub1, with the same offsets and the same form
			' field Status.
			sTemp = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 0, 4) : Status = sTemp.Trim(New Char() {" "c})
			STX = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 4, 1).Trim(New Char() {" "c})
			거래구분 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 5, 2).Trim(New Char() {" "c}) '취소 구분
			단말기번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 7, 10).Trim(New Char() {" "c})
			업체정보 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 17, 4).Trim(New Char() {" "c})
			전문번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 21, 12).Trim(New Char() {" "c})
			Me.Status = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 33, 1).Trim(New Char() {" "c}) '응답구분 : X - 거절    O - 승인
			거래일시 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 34, 12).Trim(New Char() {" "c})
			Status = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 46, 1).Trim(New Char() {" "c}) '응답코드
			Message1 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 47, 16).Trim(New Char() {" "c}) '응답메세지1
			Message2 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 63, 16).Trim(New Char() {" "c}) '응답메세지2
			승인번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 79, 12).Trim(New Char() {" "c})
			가맹점번호 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 91, 15).Trim(New Char() {" "c})
			발급사코드 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 106, 2).Trim(New Char() {" "c})
			카드종류명 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 108, 16).Trim(New Char() {" "c}) '카드명
			매입사코드 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 124, 2).Trim(New Char() {" "c})
			매입사명 = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 126, 16).Trim(New Char() {" "c})
			WorkingIdx = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 142, 2).Trim(New Char() {" "c})
			WorkingKey = System.Text.Encoding.GetEncoding(949).GetString(sBuffer, 144, 16).Trim(New Char() {" "c})

			If 가맹점번호.Length > 10 Then 가맹점번호 = "" '전산개선

			Cursor.Current = Cursors.Default
			Return True

		Catch ex As Exception
			MyMsgBox(ex.Message, "")
			Cursor.Current = Cursors.Default
			Return False
		End Try
	End Function

	'--------------------------------------------------------------------------------
	Private Sub KSNET_CancleData_Send()
		' Handles one cancellation. Validation and the approval-number length check come first,
		' then the option picks the signature path, and the user must confirm before any network
		' call.
		Dim SQL As String
		Dim response As DialogResult
		Dim bResult As Boolean

		CardPaymentLogWrite("call KSNET_CancleData_Send")

		'프로그램 설정 검증
		If KSNET_Validation() = False Then Exit Sub

		If TxtAppNO.Text.Length <> 8 Then
			MyMsgBox("승인번호를 정확히 입력하세요.", "")
			Exit Sub
		End If

		Dim bSignPad As Boolean
		Dim Gubun As String
		' Only the exact string "True" selects the signature path.
		If GetOptionValue("CARD전자서명사용", "True") = "True" Then
			bSignPad = True
			Gubun = "취소요청(전자서명)"
		Else
			bSignPad = False
			Gubun = "취소요청"
		End If

		' The dialog shows the first eight approval-number characters, which after the check above
		' is the whole value.
		If Not View_SendMassage_Cancle(Gubun, Format(Val(TxtMoney.Text), "#,##0"), g_sCardNum, CmbInstallment.SelectedItem.ToString, TxtUnitNO.Text, DTCardDate.Value, Mid(TxtAppNO.Text, 1, 8)) Then Exit Sub

		' Both branches write the same end log whether the helper succeeded or not. On failure the
		' helper has already shown its own message.
		If bSignPad = True Then
			If KSNET_CancleData_Send_Sub2() = False Then
				CardPaymentLogWrite("end KSNET_CancleData_Send_Sub2")
				Exit Sub
			Else
				CardPaymentLogWrite("end KSNET_CancleData_Send_Sub2")
			End If
		Else
			If KSNET_CancleData_Send_Sub1() = False Then
				CardPaymentLogWrite("end KSNET_CancleData_Send_Sub1")
				Exit Sub
			Else
				CardPaymentLogWrite("end KSNET_CancleData_Send_Sub1")
			End If
		End If

		' Status here is the form field set from reply offset 33. "O" and "P" count as success.
		' "X" shows Message1 as the reason, and any other value, including empty, shows Message1
		' followed by " Error".
		If Status = "O" Or Status = "P" Then
			SQL = ""
			SQL = SQL & " INSERT INTO pdacard (gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, usercode, username) "
			SQL = SQL & " VALUES ("
			SQL = SQL & " 1 " '구분 (0-승인, 1-취소, 2-현금승인, 3-현금취소)
			' 거래일시 is read as YYMMDDhhmm and rebuilt as "20YY-MM-DD hh:mm"; only its first ten
			' characters are used.
			SQL = SQL & ", '20" & Strings.Left(거래일시, 2) & "-" & Mid(거래일시, 3, 2) & "-" & Mid(거래일시, 5, 2) & " " & Mid(거래일시, 7, 2) & ":" & Mid(거래일시, 9, 2) & "' " '날짜
			' Text values have single quotes doubled so that they stay inside their SQL literals.
			' The amount goes in unquoted as Val of the text box.
			SQL = SQL & ", '" & Replace(승인번호, "'", "''") & "' " '승인번호
			SQL = SQL & ", " & Val(TxtMoney.Text)
			SQL = SQL & ", '" & Replace(CmbInstallment.SelectedItem.ToString, "'", "''") & "' " '할부기간
			SQL = SQL & ", '" & Replace(g_sCardNum, "'", "''") & "' " '카드번호
			' The affno column receives g_sTerm, while the request itself carried g_sTermAll after
			' the card number.
			SQL = SQL & ", '" & Replace(g_sTerm, "'", "''") & "' " '유효기간(단말번호)
			SQL = SQL & ", '" & Replace(카드종류명, "'", "''") & "' " '카드종류(카드명)
			SQL = SQL & ", '" & Replace(매입사명, "'", "''") & "' " '매입사명(카드발급사명)
			SQL = SQL & ", '" & Replace(가맹점번호, "'", "''") & "' " '가맹점번호
			SQL = SQL & ", '" & Replace(g_sUsercode, "'", "''") & "' " '처리자코드
			SQL = SQL & ", '" & Replace(g_sUsername, "'", "''") & "' " '처리자명
			SQL = SQL & ")"
			bResult = SQLExcuteLocal(SQL)
			If bResult = False Then
				MyMsgBox("저장에 실패했습니다", "")
				Exit Sub
			Else

				' The signature history key is the approval number with "1" appended. It is
				' recorded only on the signature path and only after the insert succeeds.
				If bSignPad = True Then
					SetSignHistory(승인번호 & "1")
				End If
			End If
		Else
			If Status = "X" Then
				MyMsgBox("'" & Message1 & "' 로 인하여 정상적으로 처리 되지 않았습니다. 확인 후 재시도 하세요.", "")
				Exit Sub
			Else
				MyMsgBox(Message1 & " Error", "")
				Exit Sub
			End If
		End If

		' Reached only after a successful insert. The list is reloaded before the input fields are
		' reset.
		Search_Applist()
		TxtReset()

		'영수증인쇄
		response = MessageBox.Show("정상적으로 취소되었습니다." & vbCrLf & "영수증을 인쇄하시겠습니까?", "영수증?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
		If response = System.Windows.Forms.DialogResult.Yes Then
			' m_bRePrint is cleared only for this print call and is set to True afterwards,
			' whatever it held before.
			m_bRePrint = False
			BtnMainPrt_Click(Nothing, Nothing)
			m_bRePrint = True
		End If

	End Sub

	'-------------------------------------------------------------------------------


	'////////////////////////////////////////////////////////////////////////////////////////
	Private Sub ServerIPCheck()
		' The first line of KSNET.txt in APP_Path replaces IP only when that file exists and the
		' user confirms the warning; a missing file or a "no" answer leaves IP unchanged. An empty
		' file makes ReadLine return Nothing, which then becomes IP.
		Dim objReader As StreamReader
		Try
			If File.Exists(APP_Path & "\KSNET.txt") Then
				If MyYesNoMsgBox("주의!!!" & vbCrLf & vbCrLf & "전송서버가 테스트서버 아이피 입니다." & vbCrLf & vbCrLf & "계속 진행하시겠습니까?", "테스트거래") Then
					Dim IP_temp As String
					objReader = New StreamReader(APP_Path & "\KSNET.txt")
					IP_temp = objReader.ReadLine()
					IP = IP_temp
					objReader.Close()
				End If
			End If

		Catch ex As Exception
			' Errors are only shown. An exception before the assignment leaves IP as it was.
			MyMsgBox(ex.Message, "")
		End Try
	End Sub

	''' <summary>
	''' Shows the cancel details and returns True only when the user answers yes; an exception while
	''' asking returns False. The card number shows as the first four characters, the next four,
	''' "****", then characters 13-16, so a 15-digit number shows only 13-15 in the last group.
	''' </summary>
	Private Function View_SendMassage_Cancle(ByVal sGubun As String, _
											ByVal sMoney As String, _
											ByVal sCardNO As String, _
											ByVal sMon As String, _
											ByVal sDanNO As String, _
											ByVal sDate As String, _
											ByVal sAppnum As String) As Boolean

		Dim sMsg As String, sAnswer As Boolean
		sMsg = "****** 취소  요청 ******" & vbCrLf _
		& "-구분 : " & sGubun & vbCrLf _
		& "-거래일자 : " & sDate & vbCrLf _
		& "-승인번호 : " & sAppnum & vbCrLf _
		& "-취소금액 : " & sMoney & " 원" & vbCrLf _
		& "-카드번호 : " & Mid(sCardNO, 1, 4) & "-" & Mid(sCardNO, 5, 4) & "-****-" & Mid(sCardNO, 13, 4) & vbCrLf _
		& "-할부기간 : " & sMon & vbCrLf
		' The unit number is listed only for KSNet_Tele; other kinds add nothing.
		If OPT_VanKind = VanKindEnum.KSNet_Tele Then
			sMsg = sMsg & "-단말번호 : " & sDanNO & vbCrLf
		ElseIf OPT_VanKind = VanKindEnum.KSNet_ADSL Then
			'ADSL의 경우 '단말기번호' 이지만 현재 사용되지 않습니다.
		End If
		sMsg = sMsg & "*********************" & vbCrLf & _
		"위 내용으로 취소 신청하시겠습니까?"

		Try
			sAnswer = MyYesNoMsgBox(sMsg, "전송확인")
			If sAnswer = True Then
				View_SendMassage_Cancle = True
			Else
				View_SendMassage_Cancle = False
			End If
			Exit Function

		Catch ex As Exception
			MyMsgBox(ex.Message, "")
			View_SendMassage_Cancle = False
			Exit Function
		End Try


	End Function



	''' <summary>
	''' The number pad opens for the amount unless g_iNumPadInFocus is 1, in which case the handler
	''' returns without touching the flag. Any result other than ActionNone moves focus to the grid,
	''' and the flag is cleared to 0 once the pad returns.
	''' </summary>
	Private Sub TxtMoney_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoney.GotFocus
		'넘패드폼사용
		If g_iNumPadInFocus = 1 Then Exit Sub
		Dim oResult As FrmNum.ResultActions
		oResult = GotNumberTextBox("금액 입력", False, Me.TxtMoney, enmNumPadType.INPUT_TYPE_OTHER)
		If oResult <> ResultActions.ActionNone Then
			Me.DGCreditCard.Focus()
		End If
		g_iNumPadInFocus = 0

	End Sub

	Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
		Search_Applist()
	End Sub

	''' <summary>
	''' Reloads the grid for the span between the two date pickers, passing each date through
	''' DataFormatChange first.
	''' </summary>
	Private Sub Search_Applist()
		Dim iRowCount As Integer = 0
		Cursor.Current = Cursors.WaitCursor
		iRowCount = Load_Applist(Me.DGCreditCard, DataFormatChange(DTdate1.Value.ToShortDateString), DataFormatChange(DTdate2.Value.ToShortDateString))
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Queries pdacard by date range, kind and payment type and copies each row into a new
	''' twelve-column DataTable with display text and masking. It then binds the table to DG1 and
	''' returns its row count. A missing reader or an exception returns 0.
	''' </summary>
	Private Function Load_Applist(ByVal DG1 As DataGrid, ByVal Data1 As String, ByVal Data2 As String) As Integer 'Data1 = 날짜 필요
		Dim Rs As SqlCeDataReader = Nothing
		Dim dr As DataRow
		Dim dt As New DataTable("pdacard")
		Dim SQL As String
		Dim i As Integer
		Dim cn As SqlCeConnection = Nothing

		Try
			i = 0

			SQL = ""
			SQL = SQL & " SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username, code, cardPayType "
			SQL = SQL & " FROM pdacard "
			' The bounds are Data1 followed by "00:00" and Data2 followed by "24:00".
			SQL = SQL & " WHERE appdate >= '" & Replace(Data1, "'", "''") & " 00:00' "
			SQL = SQL & " AND appdate <= '" & Replace(Data2, "'", "''") & " 24:00' "
			' Index 0 selects gubun 0 and 1 (card approval and cancel). Any other index selects 2
			' and 3 (cash).
			If CmbGubun.SelectedIndex = 0 Then '취소구분
				SQL = SQL & " AND gubun <= 1 "
			Else
				SQL = SQL & " AND gubun >= 2 "
			End If
			' cardPayType 1 goes with KSNet_Tele and 2 with KSNet_ADSL; any other kind adds no
			' filter.
			If OPT_VanKind = VanKindEnum.KSNet_Tele Then
				SQL = SQL & " AND cardPayType = 1 "
			ElseIf OPT_VanKind = VanKindEnum.KSNet_ADSL Then
				SQL = SQL & " AND cardPayType = 2 "
			End If
			SQL = SQL & " ORDER BY code DESC"

			GetSQLReaderLocal(cn, SQL, Rs)

			If Not Rs Is Nothing Then
				' The column order matches the SELECT order at the positions read through COL_처리자명
				' and COL_코드. The same constant indexes both the reader and the row, so the two
				' orders must stay aligned there.
				dt.Columns.Add(New DataColumn("구분", GetType(String)))
				dt.Columns.Add(New DataColumn("승인일자", GetType(String)))
				dt.Columns.Add(New DataColumn("승인번호", GetType(String)))
				dt.Columns.Add(New DataColumn("금액", GetType(Double)))
				dt.Columns.Add(New DataColumn("할부기간", GetType(String)))
				dt.Columns.Add(New DataColumn("카드번호", GetType(String)))
				dt.Columns.Add(New DataColumn("유효기간", GetType(String)))
				dt.Columns.Add(New DataColumn("카드종류", GetType(String)))
				dt.Columns.Add(New DataColumn("매입사명", GetType(String)))
				dt.Columns.Add(New DataColumn("가맹점번호", GetType(String)))
				dt.Columns.Add(New DataColumn("처리자명", GetType(String)))
				dt.Columns.Add(New DataColumn("코드", GetType(Integer)))
				While Rs.Read = True
					dr = dt.NewRow
					i += 1
					' A gubun outside 0-3 leaves the 구분 cell empty.
					If Val(Rs.Item(0).ToString) = 0 Then
						dr.Item(0) = "카드승인"
					ElseIf Val(Rs.Item(0).ToString) = 1 Then
						dr.Item(0) = "카드취소"
					ElseIf Val(Rs.Item(0).ToString) = 2 Then
						dr.Item(0) = "현금승인"
					ElseIf Val(Rs.Item(0).ToString) = 3 Then
						dr.Item(0) = "현금취소"
					End If
					dr.Item(1) = Rs.Item(1).ToString
					dr.Item(2) = Rs.Item(2).ToString
					dr.Item(3) = Val(Rs.Item(3).ToString)
					' Only the stored text "00" shows as 일시불; values such as "03" appear as
					' stored.
					If Rs.Item(4).ToString = "00" Then
						dr.Item(4) = "일시불"
					Else
						dr.Item(4) = Rs.Item(4).ToString
					End If
					If Val(Rs.Item(0).ToString) = 0 Then
						If Rs.Item(5).ToString.Length = 16 Then
							dr.Item(5) = Mid(Rs.Item(5).ToString, 1, 4) & "-" & _
							Mid(Rs.Item(5).ToString, 5, 4) & "-" & _
							"****" & "-" & _
							Mid(Rs.Item(5).ToString, 13, 4)
						Else
							' For example, 15 characters show 1-8, then ****, then 13-15.
							dr.Item(5) = Mid(Rs.Item(5).ToString, 1, 8) & "****" & Mid(Rs.Item(5).ToString, 13)
						End If
					ElseIf Val(Rs.Item(0).ToString) = 1 Then
						If Rs.Item(5).ToString.Length = 16 Then
							dr.Item(5) = Mid(Rs.Item(5).ToString, 1, 4) & "-" & _
							Mid(Rs.Item(5).ToString, 5, 4) & "-" & _
							"****" & "-" & _
							Mid(Rs.Item(5).ToString, 13, 4)
						Else
							' Card cancellations use the same masking as approvals. A value of
							' eight characters or fewer gets "****" appended, because Mid from 13
							' returns empty; for example, "12345" becomes "12345****".
							dr.Item(5) = Mid(Rs.Item(5).ToString, 1, 8) & "****" & Mid(Rs.Item(5).ToString, 13)
						End If
					ElseIf Val(Rs.Item(0).ToString) = 2 Then
						' Cash rows show the stored value without masking.
						dr.Item(5) = Rs.Item(5).ToString
					ElseIf Val(Rs.Item(0).ToString) = 3 Then
						dr.Item(5) = Rs.Item(5).ToString
					End If
					' The expiry column always shows "****"; affno is selected but not copied.
					dr.Item(6) = "****"
					dr.Item(7) = Rs.Item(7).ToString
					dr.Item(8) = Rs.Item(8).ToString
					' Reader column 9 is unitno, which KSNET_CancleData_Send fills with the
					' merchant number, so that value lands in the 가맹점번호 column.
					dr.Item(9) = Rs.Item(9).ToString
					dr.Item(COL_처리자명) = Rs.Item(COL_처리자명).ToString
					dr.Item(COL_코드) = Rs.Item(COL_코드).ToString
					dt.Rows.Add(dr)

					' The check comes after the add, so up to g_nMaxLine + 1 rows load. With
					' g_nMaxLine at 100, 101 rows load.
					If i > g_nMaxLine Then Exit While
				End While
				DG1.DataSource = dt
				NoNewRow(dt)
				DG_Degign(DG1)
				CreateStyleApplist(DG1)

				Load_Applist = dt.Rows.Count
				Exit Function

			Else
				MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
				Load_Applist = 0
				Exit Function
			End If

		Catch ex As Exception
			MyMsgBox(ex.Message, "")
			Load_Applist = 0
			Exit Function
		Finally

			' The reader and the connection are closed here on every exit, including the early
			' returns and the exception branch.
			If Not Rs Is Nothing Then Rs.Close()
			If Not cn Is Nothing Then cn.Close()
		End Try
	End Function


End Class
