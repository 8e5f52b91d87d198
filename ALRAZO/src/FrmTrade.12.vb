' Prints a trade slip for the customer in txtCCode on a mobile printer through PrinterControl. It
' first sends three queries through modTransServer.SendDataToServer: one for the issuing office,
' one for the customer's balances and one for today's payment or receipt totals. It stops with a
' message if any reply starts with "e". It then opens the printer, writes header blocks controlled
' by options, one to three lines per checked grid row, running totals and balance lines, waits for
' completion and closes the printer according to the returned code. CmbGubun's index picks the
' purchase side (0) or the sale side throughout: which tables are read, which balance is shown and
' how the two parties are labeled.
Option Strict Off
Option Explicit On
Partial Public Class FrmTrade
	Inherits System.Windows.Forms.Form

    '--------------------------------------------------------
    '서울프린터
    '기능 : 모바일프린터 전표출력
    '근거 : STM7100_SDK_V_1.0
    Private Sub Prt_STM7100_Out()

        Dim bCut As Byte() = New Byte(2) {}
        Dim sSend As String = ""

        ' lRet holds PrinterWaitComplete's result. It stays 0 if an exception comes earlier, and
        ' the Finally test treats that as needing a close.
        Dim lRet As Integer
        ' Set only after PrinterOpen returns, so the Finally block closes the printer only when it
        ' was actually opened.
        Dim bPrtOpen As Boolean = False
        Dim sR As Integer, iQty As Integer
        Dim sName As String, sJang As String, sSeo As String, sGu As String, sGuBar As String
        Dim scsTmp As String()
        Dim sbarcode As String
        ' dGong is today's discount total; dMisu is the customer's current balance, chosen from
        ' the customer reply below.
        Dim dGong As Double, dMisu As Double

        Dim sRetVal As String

        Dim sgUser As String, sgname As String, sgceo As String, sgaddr1 As String, sgaddr2 As String, sgtelno As String, sgcompsn As String
        ' Today's paid or received amount including discount, used both for the day line and for
        ' rebuilding the earlier balance.
        Dim d미수입금액 As Double

        Dim sData As String = ""

        ' Any exception ends the method through the Catch, which shows its message. This includes
        ' an empty reply hitting Substring or a non-numeric grid cell.
        Try
#Region "공급자정보"
            '----------------------------
            '공급자 조회 및 변수에 담는다.
            '----------------------------
            sSend = ""
            ' Each request is a tab-separated header of login ID, user code, "002" and a numeric
            ' code, ended by vbCr, followed by the SQL text. Replies start with one status
            ' character, "e" meaning failure, and the rest is tab-separated fields.
            sSend &= modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            ' A nonzero option reads that office directly. The constant 1 fills the first column
            ' so that fields 1 to 6 line up with the join branch, whose field 0 is the user name.
            If SelectGongOfficeCode_Opt = 0 Then
                sSend &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                sSend &= " FROM local_user AS u "
                sSend &= " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Quotes are doubled so the code value stays inside the SQL string literal.
                sSend &= " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                sSend &= " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                sSend &= " FROM office"
                sSend &= " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            sRetVal = modTransServer.SendDataToServer(sSend)
            ' An empty reply makes Substring throw, which ends in the Catch.
            If sRetVal.Substring(0, 1) <> "e" Then
                sRetVal = sRetVal.Substring(1)
                scsTmp = sRetVal.Split(vbTab)

                ' In both query branches the staff name comes from the signed-in user, not from
                ' the reply.
                sgUser = g_sUsername
                sgname = scsTmp(1)
                sgceo = scsTmp(2)
                sgaddr1 = scsTmp(3)
                sgaddr2 = scsTmp(4)
                sgtelno = scsTmp(5)
                sgcompsn = scsTmp(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.")
                Exit Sub
            End If
#End Region
#Region "거래처정보"
            '----------------------------
            '거래처 조회 및 변수에 담는다.
            '----------------------------

            sSend = ""
            sSend &= modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            sSend &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sSend &= " FROM customer "
            sSend &= " WHERE code= '" & Replace(txtCCode.Text, "'", "''") & "'"
            ' Customer rows with part 9 are left out.
            sSend &= " AND part <> 9 "

            sRetVal = modTransServer.SendDataToServer(sSend)
            If sRetVal.Substring(0, 1) <> "e" Then
                sRetVal = sRetVal.Substring(1)
                scsTmp = sRetVal.Split(vbTab)

                sName = scsTmp(0)
                sJang = scsTmp(1)
                sSeo = scsTmp(2)
                sGu = scsTmp(3)
                sGuBar = scsTmp(4)
                ' Example: curn_baln_buy 30000 and curn_baln_sale 100000 give 70000 when
                ' offsetting. Otherwise index 0 shows 30000 and other indexes show 100000.
                If OPT_PrtOffsetMisuVeiw = "True" Then ' 상계후 미수액 조회
                    dMisu = Val(scsTmp(6)) - Val(scsTmp(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then dMisu = Val(scsTmp(5)) Else dMisu = Val(scsTmp(6))
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.")
                Exit Sub
            End If
#End Region

#Region "입출금액"
            '----------------------------
            '입출금액
            '----------------------------
            sSend = ""
            sSend &= modTransServer.g_sLogginID & vbTab & modTransServer.g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            ' Index 0 totals the payment table and other indexes the receive table. Only today's
            ' rows for this customer and office count.
            If CmbGubun.SelectedIndex = 0 Then
                sSend &= " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                sSend &= " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            sSend &= " WHERE ccode = '" & Replace(txtCCode.Text, "'", "''") & "'"
            sSend &= " AND ocode = " & g_nOcode
            sSend &= " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            sRetVal = SendDataToServer(sSend)
            If sRetVal.Substring(0, 1) <> "e" Then
                sRetVal = sRetVal.Substring(1)
                scsTmp = sRetVal.Split(vbTab)

                ' Val turns an empty SUM, when there are no rows today, into 0. Example: amount
                ' 50000 and dc 2000 give 52000 here and 2000 for dGong.
                d미수입금액 = Val(scsTmp(0)) + Val(scsTmp(1))
                dGong = Val(scsTmp(1)) '할인액

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.")
                Exit Sub
            End If
#End Region

            Dim gLineStyle As Long

            ' gLineStyle is added to 2000 in every PrinterSetBold call, so the bold option only
            ' shifts that argument by 2.
            If OPT_PrtBold = "True" Then
                gLineStyle = 2
            Else
                gLineStyle = 0
            End If

            ' The With block keeps one PrinterControl instance for all output calls, and each
            ' printed line carries its own ControlChars.NewLine.
            With New PrinterControl

                .PrinterOpen()
                bPrtOpen = True

                'Bar 코드 설정
                .PrinterSetBarCodeHeight(50)
                .PrinterSetBarCodeWidth(2211)
                .PrinterSetBarcodeText(2222)
                '한국어 설정
                .PrinterSetFontLang(2012) '2012 한국어 / 2013 중국어

                '타이틀
                If OPT_PrtTitleVeiw = "True" Then
                    ' After the enlarged title, size and alignment go back to 2000 and 2100, the
                    ' values the body lines use.
                    .PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                    .PrinterSetFontSize(2004, 2005)
                    .PrinterSetAlign(2101)
                    .PrinterPrint(OPT_PrtTitle & ControlChars.NewLine)
                    '기본폰트
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                End If

                .PrinterLineFeed(1)
                '발행일시
                If OPT_PrtDateVeiw = "True" Then
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                    .PrinterSetBold(2000 + gLineStyle)
                    .PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & ControlChars.NewLine)
                End If

                '공급자
                If OPT_PrtGongVeiw = "True" Then
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                    .PrinterSetBold(2000 + gLineStyle)
                    .PrinterPrint("==========================================" & ControlChars.NewLine)
                    .PrinterSetFontSize(2004, 2000)
                    .PrinterSetAlign(2101)
                    ' Index 0 labels the own office as the receiving party and, in the next block,
                    ' the customer as the supplier; other indexes swap the two labels.
                    If CmbGubun.SelectedIndex = 0 Then
                        .PrinterPrint("공급받는자" & ControlChars.NewLine)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" & ControlChars.NewLine)
                        .PrinterPrint("공급받는자: " & sgname & ControlChars.NewLine)
                    Else
                        .PrinterPrint("공  급  자" & ControlChars.NewLine)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" & ControlChars.NewLine)
                        .PrinterPrint("공  급  자: " & sgname & ControlChars.NewLine)
                    End If
                    .PrinterPrint("사업자  NO: " & sgcompsn & ControlChars.NewLine)
                    .PrinterPrint("대  표  자: " & sgceo & ControlChars.NewLine)
                    .PrinterPrint("담  당  자: " & sgUser & ControlChars.NewLine)
                    .PrinterPrint("담당자  HP: " & g_sUserhp & ControlChars.NewLine)
                    .PrinterPrint("주      소: " & sgaddr1 & sgaddr2 & ControlChars.NewLine)
                    .PrinterPrint("전화  번호: " & sgtelno & ControlChars.NewLine)
                End If

                '거래처
                If OPT_PrtBatVeiw = "True" Then
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterSetAlign(2100)
                    .PrinterSetBold(2000 + gLineStyle)
                    .PrinterPrint("==========================================" & ControlChars.NewLine)
                    .PrinterSetFontSize(2004, 2000)
                    .PrinterSetAlign(2101)
                    If CmbGubun.SelectedIndex = 0 Then
                        .PrinterPrint("공  급  자" & ControlChars.NewLine)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" & ControlChars.NewLine)
                        .PrinterPrint("공  급  자: " & sName & ControlChars.NewLine)
                    Else
                        .PrinterPrint("공급받는자" & ControlChars.NewLine)
                        .PrinterSetFontSize(2000, 2000)
                        .PrinterSetAlign(2100)
                        .PrinterPrint("==========================================" & ControlChars.NewLine)
                        .PrinterPrint("공급받는자: " & sName & ControlChars.NewLine)
                    End If
                    .PrinterPrint("대  표  자: " & sJang & ControlChars.NewLine)
                    .PrinterPrint("주      소: " & sSeo & sGu & ControlChars.NewLine)
                    .PrinterPrint("전화  번호: " & sGuBar & ControlChars.NewLine)
                End If
                .PrinterLineFeed(1)

                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + gLineStyle)
                .PrinterPrint("==========================================" & ControlChars.NewLine)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("판     매" & ControlChars.NewLine)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & ControlChars.NewLine)
                ' Each enabled option prints one header line here and one matching line per row
                ' below, which keeps the columns paired.
                If OPT_PrtSale1 = "True" Then .PrinterPrint("상품명                     낱개       단가" & ControlChars.NewLine)
                If OPT_PrtSale2 = "True" Then .PrinterPrint("규격                       박스       할인" & ControlChars.NewLine)
                If OPT_PrtSale3 = "True" Then .PrinterPrint("바코드                   총수량     합계액" & ControlChars.NewLine)
                .PrinterPrint("------------------------------------------" & ControlChars.NewLine)

                '상세 출력
                Dim p As Integer, rVal1 As Double, rVal2 As Double
                Dim j As Double = 0
                Dim 상품명 As String, 규격 As String, 수량 As Double, 단가 As Double, 할인 As Double
                Dim total As Double, nRVal As Double
                Dim TQty As Double = 0
                Dim dSingo As Double

                ' Runs over grid rows 0 to m_RowCount - 2, so the last counted row is never
                ' printed. Only rows whose column 0 holds "√" are used.
                For sR = 0 To (m_RowCount - 2)
                    If DGTradeSearch.Item(sR, 0) = "√" Then
                        ' Columns 7, 6 and 5 give the quantity, units and price, and a cell of
                        ' exactly "0" becomes 1. Option Strict Off lets the IIf results and cell
                        ' strings convert to Double implicitly; a non-numeric cell throws into the
                        ' Catch.
                        dSingo = IIf(Trim(DGTradeSearch.Item(sR, 7).ToString) = "0", "1", DGTradeSearch.Item(sR, 7).ToString)
                        수량 = IIf(Trim(DGTradeSearch.Item(sR, 6).ToString) = "0", "1", DGTradeSearch.Item(sR, 6).ToString)
                        단가 = IIf(Trim(DGTradeSearch.Item(sR, 5).ToString) = "0", "1", DGTradeSearch.Item(sR, 5).ToString)
                        할인 = Trim(DGTradeSearch.Item(sR, 8).ToString)
                        ' nRVal is read from the column whose index is COL_할인.
                        nRVal = Trim(CStr(DGTradeSearch.Item(sR, CInt(COL_할인.ToString))))

                        ' Going through the formatted string rounds total to at most three
                        ' decimals. Example: quantity 3, column 8 at 1500 and nRVal 500 give 4000.
                        total = Format(dSingo * 할인 - nRVal, "#,##0.###")
                        ' Zero and negative totals both go to rVal2, so rVal2 is never positive. A
                        ' row with quantity -2 and 1750 adds -3500 there.
                        If total > 0 Then '정상매출액
                            rVal1 = rVal1 + total
                        Else '반품매출액
                            rVal2 = rVal2 + total
                        End If
                        ' TQty sums the column 7 quantities, so returned rows with negative
                        ' quantities reduce it.
                        TQty += Val(dSingo) '총수량합계
                        상품명 = ModString.HLeft(DGTradeSearch.Item(sR, 3), 25, False)
                        If OPT_PrtNotNorm = "True" Then
                            규격 = ModString.HLeft("", 25, False)
                        Else
                            규격 = ModString.HLeft(DGTradeSearch.Item(sR, 4), 25, False)
                        End If
                        ' ModString.HLeft cuts or pads names, specs and barcodes to 25 so the
                        ' number columns stay aligned. The amount width is the value of COL_할인.
                        sbarcode = ModString.HLeft(DGTradeSearch.Item(sR, COL_바코드), 25, False) '바코드
                        If OPT_PrtSale1 = "True" Then .PrinterPrint(상품명 & Format(수량, "").PadLeft(6) & Format(할인, "#,##0.###").PadLeft(COL_할인) & ControlChars.NewLine)
                        '규격
                        If OPT_PrtSale2 = "True" Then .PrinterPrint(규격 & Format(단가, "").PadLeft(6) & Format(nRVal, "#,##0.###").PadLeft(COL_할인) & ControlChars.NewLine)
                        If OPT_PrtSale3 = "True" Then .PrinterPrint(sbarcode & Format(dSingo, "").PadLeft(6) & Format(total, "#,##0.###").PadLeft(COL_할인) + ControlChars.NewLine)

                        ' The optional divider separates each printed row from the next.
                        If PrintDivLine_Opt = "True" Then
                            .PrinterPrint("------------------------------------------" + ControlChars.NewLine)
                        End If
                        p = p + 1
                    End If

                Next

                j = rVal1 + rVal2 '매출액

                .PrinterPrint("정상매출액: " & Format(rVal1, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                .PrinterPrint("반품매출액: " & Format(rVal2, "#,##0.###").PadLeft(30) & ControlChars.NewLine)  '반품매출액
                If OPT_PrtTotalCnt = "True" Then .PrinterPrint("총수량합계: " & Format(TQty, "#,##0.###").PadLeft(30) & ControlChars.NewLine) '총수량합계

                If OPT_PrtTotalVeiw = "True" Then
                    .PrinterSetFontSize(2004, 2000)
                    ' Since rVal2 is never positive, this equals rVal1 + rVal2. With 4000 and
                    ' -3500 it prints 500, padded to the width of COL_사업장코드.
                    .PrinterPrint("합계: " & Format(rVal1 - Math.Abs(rVal2), "#,##0.###").PadLeft(COL_사업장코드) & ControlChars.NewLine)   '합계
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterPrint("------------------------------------------" & ControlChars.NewLine)
                End If

                If OPT_PrtPointVeiw = "True" Then
                    Dim gPoin As Double
                    ' The point balance is read separately through GetSQLScalaSvr, and Val gives 0
                    ' for an empty result.
                    gPoin = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCCode.Text, "'", "''") & "'")) '포인트
                    .PrinterPrint("누적포인트: " & Format(gPoin, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                End If

                If OPT_PrtToipVeiw = "True" Then
                    If CmbGubun.SelectedIndex = 0 Then
                        ' Subtracting the discount prints only the amount column, which is 50000
                        ' in the earlier example.
                        .PrinterPrint("당일출금액: " & Format(d미수입금액 - dGong, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                    Else
                        .PrinterPrint("당일입금액: " & Format(d미수입금액 - dGong, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                    End If
                    If dGong <> 0 Then
                        .PrinterPrint("당일할인액: " & Format(dGong, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                    End If
                End If

                If OPT_PrtOldMisuVeiw = "True" Then
                    If CmbGubun.SelectedIndex = 0 Then
                        ' The earlier balance is rebuilt as the current balance, minus today's net
                        ' sales on checked rows, plus today's payments. With 70000, 4000, -3500
                        ' and 52000 it prints 121500.
                        .PrinterPrint("전  미불액: " & Format(dMisu - rVal1 - rVal2 + d미수입금액, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                    Else
                        .PrinterPrint("전  미수액: " & Format(dMisu - rVal1 - rVal2 + d미수입금액, "#,##0.###").PadLeft(30) & ControlChars.NewLine)
                    End If
                End If

                If OPT_PrtNowMisuVeiw = "True" Then
                    If CmbGubun.SelectedIndex = 0 Then
                        .PrinterPrint("현  미불액: " & Format(dMisu, "#,##0.###").PadLeft(30) & ControlChars.NewLine) '현미불액
                    Else
                        .PrinterPrint("현  미수액: " & Format(dMisu, "#,##0.###").PadLeft(30) & ControlChars.NewLine) '현미수액
                    End If
                End If

                ' Any non-empty memo is printed after a divider.
                If OPT_PrtBottMemo <> "" Then
                    .PrinterPrint("==========================================" & ControlChars.NewLine)
                    .PrinterPrint(OPT_PrtBottMemo & ControlChars.NewLine)
                End If

                If OPT_PrtSainVeiw = "True" Then '서명박스 출력
                    '서명
                    .PrinterPrint("==========================================" & ControlChars.NewLine)
                    .PrinterPrint(ControlChars.NewLine)
                    .PrinterSetFontSize(2004, 2000)
                    .PrinterPrint("서명 : " & ControlChars.NewLine)
                    .PrinterSetFontSize(2000, 2000)
                    .PrinterPrint(ControlChars.NewLine)
                    .PrinterPrint("==========================================" & ControlChars.NewLine)
                End If

                ' Val makes a non-numeric blank setting feed 0 lines.
                .PrinterLineFeed(Val(OPT_PrtBlank))
                ' Waits for printing to finish, and the return code decides the close path below.
                lRet = .PrinterWaitComplete()

                ' Codes 999, 1017 and 1018 close the printer here. 1017 also shows a no-paper
                ' message and exits, and 1018 shows its own error message. Other codes leave the
                ' close to Finally.
                If lRet = 999 Then
                    .PrinterClose()
                Else
                    If lRet = 1017 Then
                        .PrinterClose()
                        MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                        Exit Sub
                    Else
                        If lRet = 1018 Then
                            .PrinterClose()
                            MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Shows the exception message. Finally still runs after this and after each early Exit
            ' Sub.
            MyMsgBox(ex.Message, "")
        Finally
            ' Closes for any code other than the three already handled, or when an exception came
            ' after the printer opened.
            If bPrtOpen AndAlso lRet <> 999 AndAlso lRet <> 1017 AndAlso lRet <> 1018 Then
                PrinterControl.PrinterClose()
            End If
        End Try

    End Sub
End Class
