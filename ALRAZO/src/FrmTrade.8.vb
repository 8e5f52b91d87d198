' Prints a trade slip for the customer in txtCCode on a printer driven through PrinterControl. It
' first runs three server queries: the office's details, the customer's details and balance, and
' today's payment or receipt sums. If any reply starts with "e", it stops before the printer is
' opened. It then opens the printer, sets it up, and prints the office and customer blocks and the
' checked grid rows. Rows with a non-negative quantity print first, then rows with a negative
' quantity. Totals, points, today's payments, balances, a memo and a signature area follow, each
' gated by an OPT_ setting compared with "True". Finally it waits for the job and closes the
' printer exactly once, either in a result branch or in the Finally block.
Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

#Region "프린트 STM9000N"

#Region "프린트 STM7700"
    ''' <summary>
    ''' Closing is tracked by bOpened and result. Early Returns before PrinterOpen leave bOpened
    ''' False, so Finally does nothing. Result branches that already called PrinterClose are
    ''' excluded from Finally's own close.
    ''' </summary>
    Private Sub Prt_STM7700()
        Dim fMisu As Double
        Dim fSaleSum As Double
        Dim fInSum As Double
        Dim bold As Long

        Dim iPrintIndex As Integer = 0
        Dim fTotalSum As Double
        Dim fRetunSum As Double

        Dim sData As String = ""
        Dim sResult As String
        Dim fDiv As Double
        Dim fPrice As Double
        Dim fTPrice As Double
        Dim dVat As Double
        Dim fStockTotal As Double

        '회사 정보
        Dim company As String
        Dim compceo As String
        Dim compadd1 As String
        Dim compadd2 As String
        Dim comptel As String
        Dim compnum1 As String
        Dim compnum2 As String

        '거래처 정보
        Dim custceo As String
        Dim custadd1 As String
        Dim custadd2 As String
        Dim custtel As String

        Dim sBarCode As String
        Dim sProductName As String
        Dim sJucode As String
        Dim sTotalCnt As String
        Dim sPrice As String
        Dim temp_str As String
        Dim IdentityData() As String
        Dim mercdata As String() '매장정보(0)전화번호(1)주소(2)
        Dim ResultData As String
        Dim cust As String() '거래처정보
        Dim fTotalMisu As Double '총미수액
        Dim fInoutPayMisu As Double '입출금액(수금개념)
        Dim fDayDc As Double '당일할인액

        Dim productnumber As Double
        Dim pricenumber As Double
        Dim dscPrice As Double '할인금액

        Dim strTem As String
        Dim sProductCode As String
        Dim sSProductName As String ' 첫번째 라인

        Dim customername As String '거래처명
        Dim homepage As String '공급자홈페이지
        Dim tradename As String

        Dim strHeader As String
        Dim tempContent As String()
        Dim tempContent1 As String()

        Dim fPointPrice As Double

        Dim fSaleSumTot As Double
        Dim fTotalQty As Double
        Dim strTotalQty As String
        Dim iCount As Integer
        Dim pq() As Byte
        Dim data_str As String
        Dim m_nPrintRowIndex As Integer
        Dim result As Integer
        Dim bOpened As Boolean = False

        pq = New Byte(2) {}

        '개인매장정보
        Dim midpackinfo As String
        Dim midmiso As String()
        Try
            midpackinfo = ""
            ' Each request is a tab-separated header line of login ID, user code, "002" and "7",
            ' ended by a carriage return, with the SQL text appended after it. The sum query below
            ' uses "2" as the last header field instead.
            midpackinfo = midpackinfo + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr
            ' Both branches return seven columns with the office fields at indexes 1 to 6, so the
            ' same midmiso indexing works. Column 0 is the user name or a literal 1 and is never
            ' read.
            If SelectGongOfficeCode_Opt = 0 Then
                midpackinfo = midpackinfo & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                midpackinfo = midpackinfo & " FROM local_user AS u "
                midpackinfo = midpackinfo & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code cannot end the SQL string literal
                ' early.
                midpackinfo = midpackinfo & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                midpackinfo = midpackinfo & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                midpackinfo = midpackinfo & " FROM office"
                midpackinfo = midpackinfo & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If
            ResultData = SendDataToServer(midpackinfo)
            ' Substring(0, 1) throws on an empty reply, which lands in the Catch block. A reply
            ' not starting with "e" has its first character dropped before being split on tabs.
            If Not ResultData.Substring(0, 1) = "e" Then
                ResultData = ResultData.Substring(1)
                midmiso = ResultData.Split(vbTab)
                ' The clerk name comes from g_sUsername, not from the query; column 0 of the reply
                ' is ignored.
                tradename = g_sUsername
                company = midmiso(1) 'compnay
                compceo = midmiso(2) 'ceoname
                compadd1 = midmiso(3) 'addr1
                compadd2 = midmiso(4) 'addr2
                comptel = midmiso(5) 'TELNO
                compnum2 = midmiso(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            '거래처정보 호출
            midpackinfo = ""
            midpackinfo = midpackinfo + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "7" + vbCr

            ' Column order matters: cust(5) is curn_baln_buy and cust(6) is curn_baln_sale, as
            ' used in the balance choice below.
            midpackinfo = midpackinfo & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            midpackinfo = midpackinfo & " FROM customer "
            midpackinfo = midpackinfo & " WHERE code= '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            ' Customer rows with part 9 are excluded, so such a code yields whatever the server
            ' returns for no rows.
            midpackinfo = midpackinfo & " AND part <> 9 "
            ResultData = SendDataToServer(midpackinfo)
            If Not ResultData.Substring(0, 1) = "e" Then
                ResultData = ResultData.Substring(1)
                cust = ResultData.Split(vbTab)
                customername = cust(0)
                custceo = cust(1)
                custadd1 = cust(2)
                custadd2 = cust(3)
                custtel = cust(4)

                ' With the offset option, the balance is sale minus buy; for example 500000 -
                ' 200000 = 300000. Otherwise CmbGubun index 0 takes curn_baln_buy and any other
                ' index takes curn_baln_sale.
                If OPT_PrtOffsetMisuVeiw = "True" Then
                    fMisu = Val(cust(6)) - Val(cust(5))
                Else
                    If CmbGubun.SelectedIndex = 0 Then
                        fMisu = Val(cust(5))  '판매일 때
                    Else
                        fMisu = Val(cust(6))  '입고일 때
                    End If
                End If

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If

            '------------------ 금일 정산액 호출 시작 -----------------------------------
            midpackinfo = ""
            midpackinfo = midpackinfo + g_sLogginID + vbTab + g_sUsercode + vbTab + "002" + vbTab + "2" + vbCr
            ' CmbGubun index 0 sums the payment table, any other index sums the receive table.
            ' Both are filtered by customer, by office g_nOcode and by today's date as yyyy-MM-dd.
            If CmbGubun.SelectedIndex = 0 Then
                midpackinfo = midpackinfo & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                midpackinfo = midpackinfo & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If
            midpackinfo = midpackinfo & " WHERE ccode = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            midpackinfo = midpackinfo & " AND ocode = " & g_nOcode
            midpackinfo = midpackinfo & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "
            ResultData = SendDataToServer(midpackinfo)
            If Not ResultData.Substring(0, 1) = "e" Then
                ResultData = ResultData.Substring(1)
                IdentityData = ResultData.Split(vbTab)
                ' fInoutPayMisu includes the discount. For example, amount 90000 and dc 10000 give
                ' fInoutPayMisu 100000 and fDayDc 10000.
                fInoutPayMisu = Val(IdentityData(0)) + Val(IdentityData(1))
                fDayDc = Val(IdentityData(1))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Return
            End If
            '---------------------------------------------------------------------------
            '데이터 출력 설정
            If OPT_PrtBold = "True" Then
                bold = 2
            Else
                bold = 0
            End If

            ' 열기
            PrinterControl.PrinterOpen()
            ' Set right after PrinterOpen returns, so a failure inside PrinterOpen leaves the
            ' Finally block from calling PrinterClose.
            bOpened = True
            'SetBarCodeHeight 설정
            PrinterControl.PrinterSetBarCodeHeight(50)
            'SetBarCodeWidth 설정
            PrinterControl.PrinterSetBarCodeWidth(2211)
            'BarCodeText 설정
            PrinterControl.PrinterSetBarcodeText(2222)
            '문자셋 선택
            PrinterControl.PrinterSetFontLang(2013) 'bcc 한글 2012, 영어 2011, 기타
            'Line Space 설정
            PrinterControl.PrinterSetSpacingLine(50)

            '------------------------------------------------------------------------------------------------------------
            '인쇄 스타일 설정
            ' 타이올

            If OPT_PrtTitleVeiw = "True" Then
                ' The title uses its own font, size and alignment. All three are set back
                ' afterwards, so the following sections start from the same settings.
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003) '폰트
                PrinterControl.PrinterSetFontSize(2004, 2005)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint(OPT_PrtTitle + vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000) '폰트
            End If
            PrinterControl.PrinterLineFeed(1)
            '발행일자
            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + bold)
                PrinterControl.PrinterPrint("발행  일시: " + Format(Now, "yyyy-MM-dd HH:mm") + vbCrLf)
            End If
            ' With CmbGubun index 0 the office is labelled 공급받는자; otherwise it is 공급자. The
            ' customer block below uses the opposite labels, so the two blocks always show
            ' opposite roles.
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + bold)
                PrinterControl.PrinterPrint("================================" + vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                If CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공급받는자" + vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" + vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " + company + vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공  급  자" + vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" + vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " + company + vbCrLf)
                End If

                ' compnum2 holds the office's compsn column; compnum1 is never filled.
                PrinterControl.PrinterPrint("사업자  NO: " + compnum2 + vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " + compceo + vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " + tradename + vbCrLf)
                PrinterControl.PrinterPrint("담당자  HP: " + g_sUserhp + vbCrLf)
                PrinterControl.PrinterPrint("주      소: " + compadd1 + compadd2 + vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " + comptel + vbCrLf)
            End If

            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + bold)
                PrinterControl.PrinterPrint("================================" + vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                If CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공  급  자" + vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" + vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " + customername + vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공급받는자" + vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("==========================================" + vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " + customername + vbCrLf)
                End If
                PrinterControl.PrinterPrint("대  표  자: " + custceo + vbCrLf)
                PrinterControl.PrinterPrint("주      소: " + custadd1 + custadd2 + vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " + custtel + vbCrLf)
            End If
            PrinterControl.PrinterLineFeed(1)

            ' This sales heading and the separator lines always print; only the column header line
            ' depends on OPT_PrtSale1.
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bold)
            PrinterControl.PrinterPrint("================================" + vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("판     매" + vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명/규격      수량       소계" & vbCrLf)
            End If
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' Accumulators are reset so the two row passes below start from zero.
            fSaleSum = 0 '할인후금액
            pricenumber = 0
            fTotalSum = 0 '출력금액
            fRetunSum = 0
            iCount = 0 '카운트수 0리셋할것
            fSaleSumTot = 0 '총합

            ' Rows 0 through m_RowCount - 2 are read, so the last grid row is skipped; with
            ' m_RowCount 5, rows 0 to 3 are read.
            For nRow As Integer = 0 To m_RowCount - 2
                If DGTradeSearch(nRow, 0) = "√" Then ' 체크 되어 있을경우 출력
                    ' The first pass takes rows whose column 7 quantity is zero or more. The
                    ' second pass takes negative quantities, so returns always print after sales.
                    If Val(DGTradeSearch.Item(nRow, 7)) >= 0 Then '반품수 0이상 출력
                        ' Cell text exactly "0" becomes 1, so a zero-quantity row is counted and
                        ' priced as quantity 1.
                        fDiv = IIf(Trim(DGTradeSearch.Item(nRow, 7).ToString) = "0", "1", DGTradeSearch.Item(nRow, 7).ToString)
                        fTPrice = IIf(Trim(DGTradeSearch.Item(nRow, 6).ToString) = "0", "1", DGTradeSearch.Item(nRow, 6).ToString)
                        fPrice = IIf(Trim(DGTradeSearch.Item(nRow, 5).ToString) = "0", "1", DGTradeSearch.Item(nRow, 5).ToString)
                        dVat = Trim(DGTradeSearch.Item(nRow, 8).ToString)
                        dscPrice = Trim(DGTradeSearch.Item(nRow, COL_할인))

                        ' The line amount is quantity × column 8 minus the discount column, for
                        ' example 3 × 1200 - 100 = 3500. It goes through Format, which rounds to
                        ' at most three decimals, before being stored back as a Double.
                        fSaleSum = Format((fDiv * dVat - dscPrice), "#,##0.###") '금액합계
                        fTotalSum += fSaleSum
                        ' Quantities from both passes are added; return rows are negative, so
                        ' sales of 3 and 2 plus a return of -1 total 4.
                        fSaleSumTot += Val(fDiv)
                        sBarCode = ModString.HLeft(DGTradeSearch(nRow, 3), 8, False) '8
                        ' With OPT_PrtNotNorm set, the spec text is replaced by ModString.HLeft
                        ' applied to an empty string.
                        If OPT_PrtNotNorm = "True" Then
                            sJucode = ModString.HLeft("", 7, False) '규격
                        Else
                            sJucode = ModString.HLeft(DGTradeSearch(nRow, 4), 7, False) '규격
                        End If

                        sSProductName = ModString.HLeft(DGTradeSearch(nRow, COL_바코드), 29, False) '13

                        ' The line is the name from column 3 and "/" plus the spec, passed through
                        ' ModString.HLeft with COL_창고코드 as the width argument. The quantity is
                        ' padded to 5 characters and the amount to COL_할인.
                        sResult = ModString.HLeft(DGTradeSearch.Item(nRow, 3) & "/" & sJucode, COL_창고코드, False)

                        If OPT_PrtSale1 = "True" Then
                            PrinterControl.PrinterPrint(sResult & Format(fDiv, "").PadLeft(5) + Format(fSaleSum, "#,##0.###").PadLeft(COL_할인) + vbCrLf)
                        End If
                        iCount += 1
                    End If
                End If
            Next

            iCount = 0 '카운트 클리어

            For nRow As Integer = 0 To m_RowCount - 2
                If DGTradeSearch(nRow, 0) = "√" Then ' 체크 되어 있을경우 출력
                    ' Same computation as the first pass, but the amounts go to fRetunSum. A
                    ' return of -1 × 1200 with no discount adds -1200.
                    If Val(DGTradeSearch.Item(nRow, 7)) < 0 Then '출고수
                        fDiv = IIf(Trim(DGTradeSearch.Item(nRow, 7).ToString) = "0", "1", DGTradeSearch.Item(nRow, 7).ToString)
                        fTPrice = IIf(Trim(DGTradeSearch.Item(nRow, 6).ToString) = "0", "1", DGTradeSearch.Item(nRow, 6).ToString)
                        fPrice = IIf(Trim(DGTradeSearch.Item(nRow, 5).ToString) = "0", "1", DGTradeSearch.Item(nRow, 5).ToString)
                        dVat = Trim(DGTradeSearch.Item(nRow, 8).ToString)
                        dscPrice = Trim(DGTradeSearch.Item(nRow, COL_할인))

                        fSaleSum = Format((fDiv * dVat - dscPrice), "#,##0.###")
                        fRetunSum += fSaleSum '(-)
                        fSaleSumTot += Val(fDiv)

                        sBarCode = ModString.HLeft(DGTradeSearch(nRow, 3), 8, False) '8
                        If OPT_PrtNotNorm = "True" Then
                            sJucode = ModString.HLeft("", 7, False) '규격
                        Else
                            sJucode = ModString.HLeft(DGTradeSearch(nRow, 4), 7, False) '규격
                        End If
                        sSProductName = ModString.HLeft(DGTradeSearch(nRow, COL_바코드), 29, False) '13
                        sResult = ModString.HLeft(DGTradeSearch.Item(nRow, 3) & "/" & sJucode, COL_창고코드, False)

                        If OPT_PrtSale1 = "True" Then
                            PrinterControl.PrinterPrint(sResult + Format(fDiv, "").PadLeft(5) + Format(fSaleSum, "#,##0.###").PadLeft(COL_할인) + vbCrLf)
                        End If
                        iCount += 1
                    End If
                End If
            Next

            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" + vbCrLf)
                ' The total quantity is net of returns because negative quantities were added in
                ' the second pass.
                PrinterControl.PrinterPrint("총수량합계: " & Format(fSaleSumTot, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" + vbCrLf)
            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                ' The grand total subtracts the absolute return sum. For example, 3500 - |-1200| =
                ' 2300.
                PrinterControl.PrinterPrint("합계: " & Format(fTotalSum - Math.Abs(fRetunSum), "#,##0.###").PadLeft(COL_부가세) + vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("--------------------------------" + vbCrLf)
            End If

            If OPT_PrtPointVeiw = "True" Then
                ' Points come from a separate scalar query on customer.curnpoint; Val turns any
                ' non-numeric reply into 0.
                fPointPrice = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"))
                PrinterControl.PrinterPrint("누적포인트: " & Format(fPointPrice, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
            End If

            If OPT_PrtToipVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' fDayDc is taken back out, so only the paid amount shows: 100000 - 10000 =
                    ' 90000.
                    PrinterControl.PrinterPrint("당일출금액: " & Format(fInoutPayMisu - fDayDc, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                Else
                    PrinterControl.PrinterPrint("당일입금액: " & Format(fInoutPayMisu - fDayDc, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                End If

                ' The discount line prints only when today's discount sum is non-zero.
                If fDayDc <> 0 Then
                    PrinterControl.PrinterPrint("당일할인액: " & Format(fDayDc, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                End If
            End If

            '전미불액 입금후
            If OPT_PrtOldMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' fMisu is treated as the balance after this slip and today's payments, and
                    ' both are reversed. For example, 300000 - 3500 - (-1200) + 100000 = 397700.
                    ' Unlike the total line, fRetunSum is used with its sign here.
                    PrinterControl.PrinterPrint("전  미불액: " + Format(fMisu - fTotalSum - fRetunSum + fInoutPayMisu, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                Else
                    PrinterControl.PrinterPrint("전  미수액: " + Format(fMisu - fTotalSum - fRetunSum + fInoutPayMisu, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                End If
            End If
            '총미수액
            If OPT_PrtNowMisuVeiw = "True" Then
                If CmbGubun.SelectedIndex = 0 Then
                    ' The current balance is printed exactly as chosen from the customer query
                    ' above.
                    PrinterControl.PrinterPrint("현  미불액: " + Format(fMisu, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                Else
                    PrinterControl.PrinterPrint("현  미수액: " + Format(fMisu, "#,##0.###").PadLeft(COL_거래시간) + vbCrLf)
                End If
            End If

            If OPT_PrtBottMemo <> "" Then '하단메모
                PrinterControl.PrinterPrint("================================" + vbCrLf)
                PrinterControl.PrinterPrint(OPT_PrtBottMemo + vbCrLf)
            End If

            If OPT_PrtSainVeiw = "True" Then
                PrinterControl.PrinterPrint("================================" + vbCrLf)
                PrinterControl.PrinterPrint("" + vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("서명 : " + vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterPrint("" + vbCrLf)
                PrinterControl.PrinterPrint("================================" + vbCrLf)

            End If
            ' The number of trailing line feeds comes from OPT_PrtBlank through Val, so
            ' non-numeric text gives 0 feeds.
            PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank))) '출력후 빈칸 설정
            ' The result code from waiting on the job decides below which path closes the printer.
            result = PrinterControl.PrinterWaitComplete() '출력중 AppEvent 를 발생시킨다.

            ' The font language is set to 2012 after every job, before any result check.
            PrinterControl.PrinterSetFontLang(2012)
            ' Codes 999, 1017 and 1018 close the printer here, and the last two show a message.
            ' Any other code leaves the close to Finally.
            If result = 999 Then
                PrinterControl.PrinterClose()
                Return
            ElseIf result = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Return
            ElseIf result = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If
        Catch ex As Exception
            ' Exceptions include Substring on an empty reply and index errors when a reply has
            ' fewer fields than the indexes read. result then stays 0, so Finally closes an opened
            ' printer.
            MyMsgBox(ex.Message, "")
        Finally
            ' This condition mirrors the three result branches above, so PrinterClose runs once
            ' and only when the printer was opened.
            If bOpened AndAlso result <> 999 AndAlso result <> 1017 AndAlso result <> 1018 Then
                PrinterControl.PrinterClose()
            End If
        End Try
    End Sub
#End Region

#End Region

End Class
