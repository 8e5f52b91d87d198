' Two methods of the consignment form print a receipt on a handheld printer: Blue_Print1300_Big
' prints one item per block with quantity, price, commission and amount, and Blue_Print1300_Box
' prints name/spec with box/piece/total quantities. Both follow the same path. They send two
' tab-separated SQL requests through SendDataToServer, one for the logged-in user's office and one
' for the customer code in txtCcode, and leave with a message when a reply starts with "e". They
' then open the printer, print the header blocks, one block per row of xDataTable read from the
' DGConsign grid, the totals, the memo and signature, and the blank feed lines. Every section is
' switched by a string option compared with "True" or "False", and the Finally block waits for the
' job to end before closing the printer.
Option Strict Off
Option Explicit On
Imports System.Data.SqlServerCe
Imports PrinterDLL_Net
Imports M3PosDllNet
Imports bbpdaapi


Partial Public Class FrmConsign
	Inherits System.Windows.Forms.Form

	Private Sub Blue_Print1300_Big()

		Dim dblOutTotalPrice, dblInTotalPrice, dblTotalPrice	As Double
		Dim dblCurnTotalBalnSum 								As Double
		' A new printer object is created on every call, and the Finally block closes it on every
		' exit path, including an Exit Sub taken inside the Try.
		Dim xPrinter									        As New Bluebird.BIP.Printer.Printer
		' Attribute value passed with every ordinary line: 1 when OPT_PrtBold is "True", otherwise
		' 0. Section headings add 8 to it.
		Dim long_value											As Long ' BOLD ONOFF
		Dim Binary(2)                                           As Byte

		Dim strComp, strSCeo, strAddr, strSCompSn, strSUserName, strSid, strstel As String
		Dim sWhereInfo, strName, strCeo, strAddr1, strAddr2, strTel1 As String
		Dim strRet, strSend										As String
		Dim i, k, H												As Integer
		Dim dblTot1, OutAmount									As Double
		Dim dblQty, dblPrice, dblRate							As Double
		Dim strArr() As String
		Try 'OTG 보고서 출력

			Dim temp_ErpPumId										As String
			Dim Temp_ErpName										As String

			strSend = ""
		' Request header: the login ID, the user code, "002" and "7", separated by tabs and ended
		' by vbCr. The SQL text follows it.
		strSend = strSend & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
		strSend = strSend & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
		strSend = strSend & " FROM local_user AS u "
		strSend = strSend & " LEFT JOIN office AS o ON u.ocode = o.code "
		' Doubling single quotes keeps the user code inside the SQL string literal.
		strSend = strSend & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
		strRet = SendDataToServer(strSend)
		' The first character of the reply is a status flag. "e" stops the print, and any other
		' value is dropped at the next step, leaving tab-separated fields. An empty reply makes
		' Substring throw, and the Catch reports that.
		If strRet.Substring(0, 1) = "e" Then
			MyMsgBox("통신 상태가 좋지 못합니다.", "")
			Exit Sub
		End If
		strRet = strRet.Substring(1)
		strArr = strRet.Split(ControlChars.Tab)
		strSUserName = g_sUsername
		' The fields follow the SELECT order. Index 0 (u.name) is skipped because the printed
		' staff name comes from g_sUsername, so 1 is the company name, 4 is addr2 and 6 is the
		' business number.
		strComp = strArr(1)
		strSCeo = strArr(2)
		strAddr = strArr(3)
		strSid = strArr(4)
		strstel = strArr(5)
		strSCompSn = strArr(6)

		'거래처 조회
		sWhereInfo = ""
		sWhereInfo = sWhereInfo & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
		sWhereInfo = sWhereInfo & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
		sWhereInfo = sWhereInfo & " FROM customer "
		' Only customers whose part is not 9 can match.
		sWhereInfo = sWhereInfo & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
		sWhereInfo = sWhereInfo & " AND part <> 9 "

		strRet = SendDataToServer(sWhereInfo)
		If strRet.Substring(0, 1) = "e" Then
			MyMsgBox("통신 상태가 좋지 못합니다.", "")
			Exit Sub
		End If
		strRet = strRet.Substring(1)
		strArr = strRet.Split(ControlChars.Tab)

		strName = strArr(0)
		strCeo = strArr(1)
		strAddr1 = strArr(2)
		strAddr2 = strArr(3)
		strTel1 = strArr(4)
		' The sale balance minus the buy balance: a reply with 500 at index 6 and 200 at index 5
		' gives 300.
		dblCurnTotalBalnSum = Val(strArr(6)) - Val(strArr(5))

		If OPT_PrtBold = "True" Then
			long_value = 1
		Else
			long_value = 0
		End If
		'프린터 열기
		If xPrinter.Open(0) = False Then
			MyMsgBox("Open Error", "")
			Exit Sub
		End If

		'프리트 설정
		xPrinter.SetDensity(4)
		xPrinter.SetLineSpacing(24)
		xPrinter.RegisterFontType(2)

		'라인 출력

		If OPT_PrtTitleVeiw = "True" Then
			' A list print always uses its fixed title, and otherwise OPT_PrtTitle is used. The
			' attribute 58 does not change with the bold option.
			xPrinter.PrintText(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbCrLf, 58)
		End If
		' The warning line appears only on a non-list print when m_bSendSuccess is False.
		If g_bListPrinting = False AndAlso m_bSendSuccess = False Then
			xPrinter.PrintText("전송누락발생!!!" & vbCrLf, long_value)
		End If
		xPrinter.PrintText(" " & vbCrLf, long_value)

		If OPT_PrtDateVeiw = "True" Then
			xPrinter.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, long_value)
		End If
		'공급자
		If OPT_PrtGongVeiw = "True" Then
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
			xPrinter.PrintText("   공  급  자   " & vbCrLf, 8 + long_value)
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
			xPrinter.PrintText("공  급  자: " & strComp & vbCrLf, long_value)
			xPrinter.PrintText("사업자  NO: " & strSCompSn & vbCrLf, long_value)
			xPrinter.PrintText("대  표  자: " & strSCeo & vbCrLf, long_value)
			xPrinter.PrintText("담  당  자: " & strSUserName & vbCrLf, long_value)
			xPrinter.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, long_value)
			' addr1 and addr2 are joined with no separator.
			xPrinter.PrintText("주      소: " & strAddr & strSid & vbCrLf, long_value)
			xPrinter.PrintText("전화  번호: " & strstel & vbCrLf, long_value)
		End If
		'거래처
		If OPT_PrtBatVeiw = "True" Then
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
		    xPrinter.PrintText("   공급받는자   " & vbCrLf, 8 + long_value)
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
			xPrinter.PrintText("공급받는자: " & strName & vbCrLf, long_value)
			xPrinter.PrintText("대  표  자: " & strCeo & vbCrLf, long_value)
			xPrinter.PrintText("주      소: " & strAddr1 & strAddr2 & vbCrLf, long_value)
			xPrinter.PrintText("전화  번호: " & strTel1 & vbCrLf, long_value)
		End If

		xPrinter.PrintText(" " & vbCrLf, long_value)
   		xPrinter.PrintText("================================" & vbCrLf, long_value)
		' Combo index 0 selects the first heading, and any other index selects the second. The
		' subtotal label further down uses the same test.
		If i_cbWhere.SelectedIndex = 0 Then
			xPrinter.PrintText("    입    고    " & vbCrLf, 8 + long_value)
		Else
			xPrinter.PrintText("    판    매    " & vbCrLf, 8 + long_value)
		End If
   		xPrinter.PrintText("================================" & vbCrLf, long_value)


		If OPT_PrtSale1 = "True" Then
			xPrinter.PrintText(" 상품명          수량      단가 " & vbCrLf, long_value)
		End If
		If OPT_PrtSale2 = "True" Then
			xPrinter.PrintText("                         수수료 " & vbCrLf, long_value)
		End If
		If OPT_PrtSale3 = "True" Then
			xPrinter.PrintText(" 규격                      금액 " & vbCrLf, long_value)
		End If

		xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)

    	dblOutTotalPrice = 0
		dblInTotalPrice = 0
		dblTotalPrice = 0
		dblTot1 = 0
		H = 0
		OutAmount = 0
		For i = 0 To xDataTable.Rows.Count - 1
			' A row whose grid quantity is negative is skipped entirely: it is neither printed,
			' counted in H nor added to any total. Val of a non-numeric cell gives 0, so such a
			' row passes this test.
			If Val(DGConsign.Item(i, 5)) >= 0 Then
		    	' A quantity of exactly "0" after trimming is treated as 1, so that row adds one
		    	' unit to OutAmount. "0.0" is not equal to "0" and stays 0.
		    	dblQty = CDbl(IIf(Trim(DGConsign.Item(i, 5).ToString) = "0", "1", DGConsign.Item(i, 5).ToString))
		    	dblPrice = CDbl(Trim(DGConsign.Item(i, 6).ToString))
		    	dblRate = CDbl(Trim(CStr(DGConsign.Item(i, (7).ToString))))
		    	' The line amount is taken from the grid's total column and is not recomputed from
		    	' quantity times price.
		    	dblOutTotalPrice = Val(DGConsign.Item(i, COL_E합계액.ToString))
		    	dblTotalPrice = dblTotalPrice + dblOutTotalPrice
		    	OutAmount = OutAmount + Val(dblQty)
		    	temp_ErpPumId = HLeft(DGConsign.Item(i, 1), COL_ETYPE, False)

				If OPT_PrtNotNorm = "True" Then
					Temp_ErpName = HLeft("", 19, False)
				Else
		    		Temp_ErpName = HLeft(DGConsign.Item(i, 2), 19, False)
				End If

		    	'print line1
		    	If OPT_PrtSale1 = "True" Then
					' When OPT_ConPriceView is "True", the price and amount columns are left off
					' the item lines and the subtotal.
					If OPT_ConPriceView = "True" Then
				    	xPrinter.PrintText(temp_ErpPumId & Format(dblQty, "").PadLeft(4) & vbCrLf, long_value)
				  	Else
				    	xPrinter.PrintText(temp_ErpPumId & Format(dblQty, "").PadLeft(4) & Format(dblPrice, "#,##0.###").PadLeft(COL_E입고창고코드) & vbCrLf, long_value)
				  	End If
		    	End If

		    	If OPT_PrtSale2 = "True" Then
		      		' The rate is right-aligned in 31 characters, and the "%" makes it 32
		      		' characters wide, the same width as the ruled lines.
		      		xPrinter.PrintText(Format(dblRate, "#,##0.###").PadLeft(31) & "%" & vbCrLf, long_value)
		    	End If

		    	If OPT_PrtSale3 = "True" Then
					If OPT_ConPriceView = "True" Then
				    	xPrinter.PrintText(Temp_ErpName & vbCrLf, long_value)
				  	Else
				    	xPrinter.PrintText(Temp_ErpName & Format(dblOutTotalPrice, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf, long_value)
				  	End If
		    	End If

				If PrintDivLine_Opt = "True" Then
		    		xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)
				End If

				' H counts the rows actually printed, and the subtotal below reports that count.
				H = H + 1
			End If
		Next

		'구분별 소계
		If H > 0 Then
				xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)
			If i_cbWhere.SelectedIndex = 0 Then
				If OPT_ConPriceView = "True" Then
					xPrinter.PrintText("입고합계(" & H.ToString.PadLeft(2) & "건):" & vbCrLf, 1)
				Else
				  	' The count is padded to two characters, so 7 rows print as " 7".
				  	xPrinter.PrintText("입고합계(" & H.ToString.PadLeft(2) & "건):" & Format(dblTotalPrice, "#,##0.###").PadLeft(COL_ETYPE) & vbCrLf, 1)
				End If
			Else
				If OPT_ConPriceView = "True" Then
				  	xPrinter.PrintText("판매합계(" & H.ToString.PadLeft(2) & "건):" & vbCrLf, 1)
				Else
				  	xPrinter.PrintText("판매합계(" & H.ToString.PadLeft(2) & "건):" & Format(dblTotalPrice, "#,##0.###").PadLeft(COL_ETYPE) & vbCrLf, 1)
				End If
			End If
			xPrinter.PrintText("================================" & vbCrLf, long_value)
		End If
		' H is reset after the subtotal has used it.
		H = 0

		If OPT_PrtTotalCnt = "True" Then
			xPrinter.PrintText("총수량합계: " & Format(OutAmount, "#,##0.###").PadLeft(20) & vbCrLf, long_value)
		End If
		If OPT_PrtTotalVeiw = "True" Then
  			If OPT_ConPriceView = "False" Then
				' dblTot1 stays 0 in this method, so the printed total equals dblTotalPrice. The
				' totals are shown only when OPT_ConPriceView is exactly "False".
				xPrinter.PrintText("합계: " & Format(dblTotalPrice - System.Math.Abs(dblTot1), "#,##0.###").PadLeft(COL_M입고사업장) & vbCrLf, 8)
  			End If
			xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)
		End If

		If g_bListPrinting = False Then
			' The memo and signature blocks are printed only on a real slip, not on a list print.
			If OPT_PrtBottMemo <> "" Then
				xPrinter.PrintText("================================" & vbCrLf, long_value)
	    		xPrinter.PrintText(OPT_PrtBottMemo & vbCrLf, long_value)
			End If
			If OPT_PrtSainVeiw = "True" Then
				xPrinter.PrintText("================================" & vbCrLf, long_value)
	  			xPrinter.PrintText(vbCrLf, long_value)
      			xPrinter.PrintText("서명 : " & vbCrLf, 8)
      			xPrinter.PrintText(vbCrLf, long_value)
      			xPrinter.PrintText("================================" & vbCrLf, long_value)
			End If
		End If

		' The loop runs Val(OPT_PrtBlank) + 1 times: "3" feeds four blank lines, and a non-numeric
		' option feeds one.
		For k = 0 To Val(OPT_PrtBlank)
			xPrinter.PrintText(vbCrLf, 0)
		Next
       	Catch Ex As Exception
			' Any exception, including a bad grid value in the CDbl conversions, becomes a message
			' box. The Finally block then still closes the printer.
			MyMsgBox(Ex.Message, "")
		Finally
			' Runs after a normal finish and after any exception, which the Catch reports.
			' The job is drained before the port is closed.
			xPrinter.WaitUntilPrintEnd()
			xPrinter.Close()
		End Try

	End Sub

	''' <summary>
	''' The supplier and customer sections are built the same way as in Blue_Print1300_Big. The item
	''' section differs: it has no negative-quantity filter, it counts every table row, and it keeps
	''' a separate total of positive amounts.
	''' </summary>
	Private Sub Blue_Print1300_Box()

		Dim dblOutTotalPrice, dblInTotalPrice, dblTotalPrice	As Double
		Dim dblSaleTotal, dblReturnTotal						As Double
		Dim dblCurnTotalBalnSum 								As Double
		Dim xPrinter									        As New Bluebird.BIP.Printer.Printer
		Dim long_value											As Long ' BOLD ONOFF
		Dim Binary(2)                                           As Byte

		Dim strComp, strSCeo, strAddr, strSCompSn, strSUserName, strSid, strstel As String
		Dim sWhereInfo, strName, strCeo, strAddr1, strAddr2, strTel1 As String
		Dim strRet, strSend										As String
		Dim i, k												As Integer
		Dim dblTot1, OutAmount									As Double
		Dim dblQty, dblPrice									As Double
		Dim strArr() As String
		Try 'OTG 보고서 출력

			Dim temp_ErpPumId										As String
			Dim Temp_ErpName										As String

			strSend = ""
		strSend = strSend & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
		strSend = strSend & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
		strSend = strSend & " FROM local_user AS u "
		strSend = strSend & " LEFT JOIN office AS o ON u.ocode = o.code "
		strSend = strSend & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
		strRet = SendDataToServer(strSend)
		If strRet.Substring(0, 1) = "e" Then
			MyMsgBox("통신 상태가 좋지 못합니다.", "")
			Exit Sub
		End If
		strRet = strRet.Substring(1)
		strArr = strRet.Split(ControlChars.Tab)
		strSUserName = g_sUsername
		strComp = strArr(1)
		strSCeo = strArr(2)
		strAddr = strArr(3)
		strSid = strArr(4)
		strstel = strArr(5)
		strSCompSn = strArr(6)

		'거래처 조회
		sWhereInfo = ""
		sWhereInfo = sWhereInfo & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
		sWhereInfo = sWhereInfo & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
		sWhereInfo = sWhereInfo & " FROM customer "
		sWhereInfo = sWhereInfo & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
		sWhereInfo = sWhereInfo & " AND part <> 9 "
		strRet = SendDataToServer(sWhereInfo)
		If strRet.Substring(0, 1) = "e" Then
			MyMsgBox("통신 상태가 좋지 못합니다.", "")
			Exit Sub
		End If
		strRet = strRet.Substring(1)
		strArr = strRet.Split(ControlChars.Tab)

		strName = strArr(0)
		strCeo = strArr(1)
		strAddr1 = strArr(2)
		strAddr2 = strArr(3)
		strTel1 = strArr(4)
		' The sale balance minus the buy balance, the same calculation as in the large layout.
		dblCurnTotalBalnSum = Val(strArr(6)) - Val(strArr(5))

		If OPT_PrtBold = "True" Then
			long_value = 1
		Else
			long_value = 0
		End If
		'프린터 열기
		If xPrinter.Open(0) = False Then
			MyMsgBox("Open Error", "")
			Exit Sub
		End If

		'프리트 설정
		xPrinter.SetDensity(4)
		xPrinter.SetLineSpacing(24)
		xPrinter.RegisterFontType(2)

		'라인 출력

		If OPT_PrtTitleVeiw = "True" Then
			' A list print takes its fixed title, and otherwise OPT_PrtTitle is used, with
			' attribute 58.
			xPrinter.PrintText(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbCrLf, 58)
		End If
		If g_bListPrinting = False AndAlso m_bSendSuccess = False Then
			xPrinter.PrintText("전송누락발생!!!" & vbCrLf, long_value)
		End If
		xPrinter.PrintText(" " & vbCrLf, long_value)

		If OPT_PrtDateVeiw = "True" Then
			xPrinter.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, long_value)
		End If
		'공급자
		If OPT_PrtGongVeiw = "True" Then
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
			xPrinter.PrintText("   공  급  자   " & vbCrLf, 8 + long_value)
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
			xPrinter.PrintText("공  급  자: " & strComp & vbCrLf, long_value)
			xPrinter.PrintText("사업자  NO: " & strSCompSn & vbCrLf, long_value)
			xPrinter.PrintText("대  표  자: " & strSCeo & vbCrLf, long_value)
			xPrinter.PrintText("담  당  자: " & strSUserName & vbCrLf, long_value)
			xPrinter.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, long_value)
			xPrinter.PrintText("주      소: " & strAddr & strSid & vbCrLf, long_value)
			xPrinter.PrintText("전화  번호: " & strstel & vbCrLf, long_value)
		End If
		'거래처
		If OPT_PrtBatVeiw = "True" Then
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
		    xPrinter.PrintText("   공급받는자   " & vbCrLf, 8 + long_value)
	        xPrinter.PrintText("================================" & vbCrLf, long_value)
			xPrinter.PrintText("공급받는자: " & strName & vbCrLf, long_value)
			xPrinter.PrintText("대  표  자: " & strCeo & vbCrLf, long_value)
			xPrinter.PrintText("주      소: " & strAddr1 & strAddr2 & vbCrLf, long_value)
			xPrinter.PrintText("전화  번호: " & strTel1 & vbCrLf, long_value)
		End If

		xPrinter.PrintText(" " & vbCrLf, long_value)
   		xPrinter.PrintText("================================" & vbCrLf, long_value)
		If i_cbWhere.SelectedIndex = 0 Then
			xPrinter.PrintText("    입    고    " & vbCrLf, 8 + long_value)
		Else
			xPrinter.PrintText("    판    매    " & vbCrLf, 8 + long_value)
		End If
   		xPrinter.PrintText("================================" & vbCrLf, long_value)

		If OPT_PrtSale1 = "True" Then
			' These headers describe the two lines printed for each item when OPT_PrtSale1 and
			' OPT_PrtSale2 are set.
			xPrinter.PrintText(" 상품명/규격               단가 " & vbCrLf, long_value)
		End If
		If OPT_PrtSale2 = "True" Then
			xPrinter.PrintText(" 박스/낱개/총수량          금액 " & vbCrLf, long_value)
		End If
		xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)

    	dblOutTotalPrice = 0
		dblTotalPrice = 0
		dblInTotalPrice = 0
		dblTot1 = 0
		dblSaleTotal = 0
		dblReturnTotal = 0
		OutAmount = 0
		For i = 0 To xDataTable.Rows.Count - 1
	    	' Every row is processed, negative quantities included. A quantity of exactly "0"
	    	' still counts as 1 toward OutAmount.
	    	dblQty = CDbl(IIf(Trim(CStr(DGConsign.Item(i, 5))) = "0", "1", DGConsign.Item(i, 5).ToString))
	    	dblPrice = CDbl(Trim(CStr(DGConsign.Item(i, 6))))
	    	' The line amount comes from the grid's total column. A negative value is kept here
	    	' and lowers dblTotalPrice.
	    	dblOutTotalPrice = Val(DGConsign.Item(i, COL_E합계액))

	    	' Only positive line amounts go into dblSaleTotal. With rows of 1000 and -300,
	    	' dblSaleTotal is 1000 and dblTotalPrice is 700.
	    	If dblOutTotalPrice > 0 Then
	    		dblSaleTotal = dblSaleTotal + dblOutTotalPrice
	    	End If

	    	dblTotalPrice = dblTotalPrice + dblOutTotalPrice
	    	OutAmount = OutAmount + Val(dblQty)

			If OPT_PrtNotNorm = "True" Then
				' When OPT_PrtNotNorm is "True", only column 1 is shown. Otherwise columns 1 and 2
				' are joined with "/".
				Temp_ErpName = HLeft(DGConsign.Item(i, 1), 19, False)
			Else
	    		Temp_ErpName = HLeft(DGConsign.Item(i, 1) & "/" & DGConsign.Item(i, 2), 19, False)
			End If

	    	' Grid columns 3, 4 and 5 are joined with "/" to fill the quantity line named in the
	    	' second header.
	    	temp_ErpPumId = HLeft(DGConsign.Item(i, 3) & "/" & DGConsign.Item(i, 4) & "/" & DGConsign.Item(i, 5), 19, False)

	    	If OPT_PrtSale1 = "True" Then
				If OPT_ConPriceView = "True" Then
		    		xPrinter.PrintText(Temp_ErpName & vbCrLf, long_value)
		  		Else
		    		' The unit price follows the name text, padded to width COL_E상품코드.
		    		xPrinter.PrintText(Temp_ErpName & Format(dblPrice, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf, long_value)
		  		End If
	    	End If
	    	If OPT_PrtSale2 = "True" Then
				If OPT_ConPriceView = "True" Then
		    		xPrinter.PrintText(temp_ErpPumId & vbCrLf, long_value)
		  		Else
		    		xPrinter.PrintText(temp_ErpPumId & Format(dblOutTotalPrice, "#,##0.###").PadLeft(COL_E상품코드) & vbCrLf, long_value)
		  		End If
	    	End If

			' An optional ruled line separates the item blocks when PrintDivLine_Opt is "True".
			If PrintDivLine_Opt = "True" Then
	    		xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)
			End If
		Next

		xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)

		If OPT_ConPriceView = "True" Then
    		' The count here is every row of xDataTable, whereas the large layout counts only the
    		' rows it printed.
    		xPrinter.PrintText("소계(품목수량:" & xDataTable.Rows.Count.ToString.PadLeft(2) & "건):" & vbCrLf, long_value)
		Else
    		xPrinter.PrintText("소계(품목수량:" & xDataTable.Rows.Count.ToString.PadLeft(2) & "건):" & Format(dblTotalPrice, "#,##0.###").PadLeft(COL_E거래처코드) & vbCrLf, long_value)
		End If

		xPrinter.PrintText("================================" & vbCrLf, long_value)

  		' The positive-only total is printed only when OPT_ConPriceView is exactly "False".
  		If OPT_ConPriceView = "False" Then
    		xPrinter.PrintText("정상매출액: " & Format(dblSaleTotal, "#,##0.###").PadLeft(20) & vbCrLf, long_value)
  		End If

		xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)

		If OPT_PrtTotalCnt = "True" Then
			xPrinter.PrintText("총수량합계: " & Format(OutAmount, "#,##0.###").PadLeft(20) & vbCrLf, long_value)
		End If
		If OPT_PrtTotalVeiw = "True" Then
  			If OPT_ConPriceView = "False" Then
				' This grand total includes negative line amounts, unlike the line above it.
				xPrinter.PrintText("합계: " & Format(dblTotalPrice, "#,##0.###").PadLeft(COL_M입고사업장) & vbCrLf, 8)
  			End If
			xPrinter.PrintText(" " & vbCrLf, long_value)
			xPrinter.PrintText("--------------------------------" & vbCrLf, long_value)
		End If

		If g_bListPrinting = False Then
			' As in the large layout, the memo and signature appear only when g_bListPrinting is
			' False.
			If OPT_PrtBottMemo <> "" Then
				xPrinter.PrintText("================================" & vbCrLf, long_value)
				xPrinter.PrintText(OPT_PrtBottMemo & vbCrLf, long_value)
			End If
			If OPT_PrtSainVeiw = "True" Then
				xPrinter.PrintText("================================" & vbCrLf, long_value)
  				xPrinter.PrintText(vbCrLf, long_value)
      			xPrinter.PrintText("서명 : " & vbCrLf, 8)
      			xPrinter.PrintText(vbCrLf, long_value)
      			xPrinter.PrintText("================================" & vbCrLf, long_value)
			End If
		End If

		' Val(OPT_PrtBlank) + 1 blank lines are fed: "2" gives three.
		For k = 0 To Val(OPT_PrtBlank)
			xPrinter.PrintText(vbCrLf, 0)
		Next

	Catch Ex As Exception
		' The exception message is shown, and the Finally block still drains the job and closes
		' the printer.
		MyMsgBox(Ex.Message, "")
	Finally
		' The job is drained before the port is closed, on both a normal finish and after an
		' exception.
		xPrinter.WaitUntilPrintEnd()
		xPrinter.Close()

	End Try

	End Sub

End Class
