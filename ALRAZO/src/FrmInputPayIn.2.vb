' Prints a payment receipt for the form to a printer driven through PrinterControl. Two server
' queries load the supplier and customer details. The receipt then prints header blocks, one line
' per DGReceive grid row, a total, and optional point, balance, memo and signature sections chosen
' by the OPT_ settings. bPrinterOpened records whether the printer is open and not yet closed, so
' the error path closes it at most once.
Option Strict Off
Option Explicit On

Partial Public Class FrmInputPayIn
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Prints the payment receipt. Both server queries must succeed before the printer is opened.
	''' Any exception ends printing with an error message, and Finally always restores font language 2012,
	''' which is set to 2013 only for this receipt.
	''' </summary>
	Private Sub STM7700_Rec()

		Dim outStr As String = ""
		Dim nActualWritten As Integer
		Dim ii As Integer
		Dim strTemp As String
		Dim tmpArray As String()
		Dim dmCLtName As String
		Dim dmCLtMstName As String
		Dim dmCLtMstAddr1 As String
		Dim dmCLtMstAddr2 As String
		Dim dmCLtMstTelno As String
		Dim dmGongMstName As String
		Dim dmGongMstCName As String
		Dim dmGongMstAddr1 As String
		Dim dmGongMstAddr2 As String
		Dim dmGongMstTelno As String
		Dim dmGongMstCompSn As String
		Dim dmWHMstName As String
		Dim dmNowMisu As Double
		Dim dmOldMisu As Double
		Dim dmRcptBuy As Double
		Dim dmRcptTax As Double
		Dim dmTotal As Double
		Dim dmBaseTot As Double
		Dim sAnsiStr(2) As Byte
		Dim sDC As String
		Dim dmPerPoint As Double
		Dim sSql As String
		dmBaseTot = 0
		dmRcptBuy = 0
		dmRcptTax = 0
		dmTotal = 0

		Dim lcParam As Long
		Dim sStr As String
		Dim bPrinterOpened As Boolean = False
		Try
			sSql = ""
			' Each request starts with a header line of tab-separated login ID, user code, "002"
			' and "7", ended by vbCr, followed by the SQL text. The customer query below uses the
			' same header.
			sSql = sSql & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
			' When SelectGongOfficeCode_Opt is 0, the supplier is the office joined to the current
			' user. Otherwise it is the office row with that code, and the literal 1 keeps the
			' column positions the same in both branches.
			If SelectGongOfficeCode_Opt = 0 Then
				sSql = sSql & " SELECT u.name, o.compname, " & _
							  " o.ceoname, " & _
							  " o.addr1, " & _
							  " o.addr2, " & _
							  " o.telno1, o.compsn "

				sSql = sSql & " FROM local_user AS u "
				sSql = sSql & " LEFT JOIN office AS o ON u.ocode = o.code "
				' Doubling single quotes keeps the user code inside the SQL string literal.
				sSql = sSql & " WHERE u.code = '" & Replace(modTransServer.g_sUsercode, "'", "''") & "' "
			Else
				sSql = sSql & " SELECT 1, compname, " & _
							  " ceoname, " & _
							  " addr1, " & _
							  " addr2, " & _
							  " telno1, compsn "

				sSql = sSql & " FROM office"
				sSql = sSql & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
			End If

			sStr = SendDataToServer(sSql)
			' The first character of a reply is a status flag, and "e" means failure. An empty
			' reply makes Substring throw, which ends printing with an error message.
			If sStr.Substring(0, 1) <> "e" Then
				sStr = sStr.Substring(1)
				' Fields arrive in SELECT order. Fewer fields than the indexes read makes the
				' array access throw, which ends printing with an error message.
				tmpArray = sStr.Split(CChar(vbTab))
				' The staff name comes from the logged-in user name, so field 0 of the reply is
				' read by neither branch.
				dmWHMstName = modTransServer.g_sUsername
				' Fields 1 to 6 are company name, CEO name, address parts, phone and business
				' number, in that order. Note that the CEO goes into dmGongMstName and the company
				' into dmGongMstCName.
				dmGongMstCName = tmpArray(1)
				dmGongMstName = tmpArray(2)
				dmGongMstAddr1 = tmpArray(3)
				dmGongMstAddr2 = tmpArray(4)
				dmGongMstTelno = tmpArray(5)
				dmGongMstCompSn = tmpArray(6)
			Else
				MyMsgBox("통신 상태가 좋지 못합니다.", "")
				Exit Sub
			End If
			sSql = ""
			sSql = sSql & modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
			sSql = sSql & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
			sSql = sSql & " FROM customer "
			sSql = sSql & " WHERE code= '" & Replace(modMain.g_sCusTomCode, "'", "''") & "'"
			sStr = SendDataToServer(sSql)
			If sStr.Substring(0, 1) <> "e" Then
				sStr = sStr.Substring(1)
				tmpArray = sStr.Split(CChar(vbTab))
				dmCLtName = tmpArray(0)
				dmCLtMstName = tmpArray(1)
				dmCLtMstAddr1 = tmpArray(2)
				dmCLtMstAddr2 = tmpArray(3)
				dmCLtMstTelno = tmpArray(4)

				' With the offset option on, the old balance is curn_baln_sale minus
				' curn_baln_buy. For example, sale 50,000 and buy 20,000 give 30,000; with the
				' option off it is 50,000. Val turns non-numeric text into 0.
				If OPT_PrtOffsetMisuVeiw = "True" Then
					dmOldMisu = Val(tmpArray(6)) - Val(tmpArray(5))
				Else
					dmOldMisu = Val(tmpArray(6))
				End If
			Else
				MyMsgBox("통신 상태가 좋지 못합니다.", "")
				Exit Sub
			End If

			' lcParam is added to 2000 in every PrinterSetBold call, so bold printing sends 2002
			' and normal printing sends 2000.
			If modMain.OPT_PrtBold = "True" Then
				lcParam = 2
			Else
				lcParam = 0
			End If

			' The printer opens only after both replies have been parsed. The flag is set right
			' away so a later exception closes it.
			Call PrinterControl.PrinterOpen()
			bPrinterOpened = True
			Call PrinterControl.PrinterSetBarCodeHeight(50)
			Call PrinterControl.PrinterSetBarCodeWidth(2211)
			Call PrinterControl.PrinterSetBarcodeText(2222)
			Call PrinterControl.PrinterSetFontLang(2013)
			Call PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
			Call PrinterControl.PrinterSetFontSize(2004, 2005)
			Call PrinterControl.PrinterSetAlign(2101)
			' IIf evaluates both arguments before choosing. List printing uses the fixed title,
			' and otherwise the configured OPT_PrtTitle is used.
			Call PrinterControl.PrinterPrint(IIf(g_bListPrinting, "내 역 서", modMain.OPT_PrtTitle) & vbCrLf)

			'작다                   작다                    작다
			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterLineFeed(1)

			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterSetBold(2000 + lcParam)
			Call PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterSetBold(2000 + lcParam)
			Call PrinterControl.PrinterPrint("================================" & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2004, 2000)
			Call PrinterControl.PrinterSetAlign(2101)
			Call PrinterControl.PrinterPrint("공  급  자" & vbCrLf)

			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterPrint("================================" & vbCrLf)
			Call PrinterControl.PrinterPrint("공  급  자: " & dmGongMstCName & vbCrLf)
			Call PrinterControl.PrinterPrint("사업자  NO: " & dmGongMstCompSn & vbCrLf)
			Call PrinterControl.PrinterPrint("대  표  자: " & dmGongMstName & vbCrLf)
			Call PrinterControl.PrinterPrint("담  당  자: " & dmWHMstName & vbCrLf)
			Call PrinterControl.PrinterPrint("담당자  HP: " & modTransServer.g_sUserhp & vbCrLf)
			Call PrinterControl.PrinterPrint("주      소: " & dmGongMstAddr1 & dmGongMstAddr2 & vbCrLf)
			Call PrinterControl.PrinterPrint("전화  번호: " & dmGongMstTelno & vbCrLf)

			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterSetBold(2000 + lcParam)
			Call PrinterControl.PrinterPrint("================================" & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2004, 2000)
			Call PrinterControl.PrinterSetAlign(2101)
			Call PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterPrint("================================" & vbCrLf)
			Call PrinterControl.PrinterPrint("공급받는자: " & dmCLtName & vbCrLf)
			Call PrinterControl.PrinterPrint("대  표  자: " & dmCLtMstName & vbCrLf)
			Call PrinterControl.PrinterPrint("주      소: " & dmCLtMstAddr1 & dmCLtMstAddr2 & vbCrLf)
			Call PrinterControl.PrinterPrint("전화  번호: " & dmCLtMstTelno & vbCrLf)
			Call PrinterControl.PrinterLineFeed(1)

			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)
			Call PrinterControl.PrinterSetBold(2000 + lcParam)
			Call PrinterControl.PrinterPrint("================================" & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2004, 2000)
			Call PrinterControl.PrinterSetAlign(2101)
			Call PrinterControl.PrinterPrint("입금내역" & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2000, 2000)
			Call PrinterControl.PrinterSetAlign(2100)

			Call PrinterControl.PrinterPrint("================================" & vbCrLf)
			Call PrinterControl.PrinterPrint("입금일자    입금액   할인액 방법" & vbCrLf)
			Call PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

			' Reads the first m_RowCount rows of DGReceive. Column 0 gives the date (its last 8
			' characters), column 2 the amount, column 3 the discount and column 4 the method.
			' CurrenceNum and Val turn the displayed amounts into numbers.
			For ii = 0 To m_RowCount - 1

				strTemp = Strings.Right(Trim(DGReceive.Item(ii, 0).ToString()), 8)
				dmRcptBuy = Val(CurrenceNum(Trim(DGReceive.Item(ii, 2).ToString())))
				dmRcptTax = Val(CurrenceNum(Trim(DGReceive.Item(ii, 3).ToString())))
				sDC = Trim(DGReceive.Item(ii, 4).ToString())
				' dmTotal sums only the discounts, while dmBaseTot sums amount plus discount for
				' each row.
				dmTotal += dmRcptTax

				dmBaseTot = dmBaseTot + dmRcptBuy + dmRcptTax

				' Columns are 8 + 10 + 8 + 4 characters wide. PadLeft never truncates, so a wide
				' value or a short date shifts the row off the 32-character header layout.
				Call PrinterControl.PrinterPrint(strTemp & Format(dmRcptBuy, "#,##0.###").PadLeft(10) & Format(dmRcptTax, "#,##0.###").PadLeft(8) & sDC.PadLeft(4) & vbCrLf)
			Next
			Call PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

			Call PrinterControl.PrinterSetFontSize(2004, 2000)
			' Printing dmBaseTot minus dmTotal gives the sum of the amounts alone. For example,
			' rows (10,000, 500) and (5,000, 0) give dmBaseTot 15,500 and dmTotal 500, so 15,000
			' is printed.
			Call PrinterControl.PrinterPrint("합계: " & Format(dmBaseTot - dmTotal, "#,##0.###").PadLeft(10) & vbCrLf)
			Call PrinterControl.PrinterSetFontSize(2000, 2000)

			Call PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
			Call PrinterControl.PrinterPrint(vbCrLf)

			' In list printing all sections below are skipped, but the trailing line feeds, the
			' wait and the close still run.
			If g_bListPrinting = False Then

				'출력옵션에서 포인트 보이기가 체크되어 있는 경우
				If modMain.OPT_PrtPointVeiw = "True" Then
					' The point total is read by a separate scalar query on the customer code. A
					' non-numeric or empty result prints as 0.
					dmPerPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'"))
					Call PrinterControl.PrinterPrint("누적포인트: " & Format(dmPerPoint, "#,##0.###").PadLeft(20) & vbCrLf)
				End If

				'출력옵션에서 전미수액 보이기가 체크되어 있는 경우
				If OPT_PrtOldMisuVeiw = "True" Then
					' The old balance line adds this receipt's amounts and discounts back onto the
					' server balance. For example, dmOldMisu 30,000 with dmBaseTot 15,500 prints
					' 45,500.
					Call PrinterControl.PrinterPrint("전  미수액: " & Format(dmOldMisu + dmBaseTot, "#,##0.###").PadLeft(20) & vbCrLf)
				End If

				dmNowMisu = dmOldMisu - dmBaseTot

				'출력옵션에서 현미수액 보이기가 체크되어 있는 경우
				If OPT_PrtNowMisuVeiw = "True" Then
					' This line prints dmOldMisu, the balance derived from the customer row.
					Call PrinterControl.PrinterPrint("현  미수액: " & Format(dmOldMisu, "#,##0.###").PadLeft(20) & vbCrLf)
				End If

				'메모내역
				If OPT_PrtBottMemo <> "" Then
					Call PrinterControl.PrinterPrint("================================" & vbCrLf)
					Call PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)
				End If

				'서명 출력
				If modMain.OPT_PrtSainVeiw = "True" Then
					' Footer를 출력한다
					'작다                   작다                    작다
					Call PrinterControl.PrinterSetFontSize(2000, 2000)
					Call PrinterControl.PrinterSetAlign(2100)
					Call PrinterControl.PrinterPrint("================================" & vbCrLf)

					Call PrinterControl.PrinterSetFontSize(2004, 2000)
					Call PrinterControl.PrinterSetAlign(2101)
					Call PrinterControl.PrinterPrint("서     명" & vbCrLf)

					'작다                   작다                    작다
					Call PrinterControl.PrinterSetFontSize(2000, 2000)
					Call PrinterControl.PrinterSetAlign(2100)
					Call PrinterControl.PrinterPrint("================================" & vbCrLf)

					Dim bSignImg As Boolean = False
					' The signature image is tried only when m_signNID is positive, \Sign.bmp
					' exists in the root folder, and both image options are True. Otherwise three
					' empty lines take its place.
					If m_signNID > 0 AndAlso IO.File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG = True AndAlso OPT_PrtPDASign = True Then
						' A load result of 999 counts as success. Any other result falls back to
						' the same three empty lines.
						If PrinterControl.PrinterLoadImageFile("\Sign.bmp") = 999 Then
							Call PrinterControl.PrinterSetAlign(2101)
							Call PrinterControl.PrinterImage(2300)
							bSignImg = True
						Else
							Call PrinterControl.PrinterPrint(vbCrLf)
							Call PrinterControl.PrinterPrint(vbCrLf)
							Call PrinterControl.PrinterPrint(vbCrLf)
						End If
					Else
						Call PrinterControl.PrinterPrint(vbCrLf)
						Call PrinterControl.PrinterPrint(vbCrLf)
						Call PrinterControl.PrinterPrint(vbCrLf)
					End If

					'작다                   작다                    작다
					Call PrinterControl.PrinterSetFontSize(2000, 2000)
					Call PrinterControl.PrinterSetAlign(2100)
					Call PrinterControl.PrinterPrint("================================" & vbCrLf)
				End If
			End If

			' Val gives 0 for empty or non-numeric text, which adds no trailing feed.
			Call PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))
			' The status returned here decides the message shown after the printer is closed.
			nActualWritten = PrinterControl.PrinterWaitComplete()

			' 한글 폰트 수정
			Call PrinterControl.PrinterSetFontLang(2012)

			' 999 means completion. 1017 and 1018 are reported by the messages shown.
			' Every status closes the printer, so the Catch must not close it again.
			bPrinterOpened = False
			If nActualWritten = 999 Then
				PrinterControl.PrinterClose()
			ElseIf nActualWritten = 1017 Then
				PrinterControl.PrinterClose()
				System.Windows.Forms.MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
			ElseIf nActualWritten = 1018 Then
				PrinterControl.PrinterClose()
				System.Windows.Forms.MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
			Else
				PrinterControl.PrinterClose()
			End If

			Exit Sub
		Catch ex As Exception
			' The close happens only while the flag is still True. The flag is cleared just before
			' the status branch closes the printer itself.
			If bPrinterOpened Then PrinterControl.PrinterClose()
			MyMsgBox("출력 중 오류가 발생했습니다." & vbCrLf & ex.Message, "")
			Exit Sub
		Finally
			Call PrinterControl.PrinterSetFontLang(2012)
		End Try
	End Sub

End Class
