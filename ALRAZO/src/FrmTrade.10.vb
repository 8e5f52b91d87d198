' Prints a trade statement for the customer in txtCCode on a receipt printer driven through
' PrinterControl. Prt_STM7700_Box first runs three server lookups through
' modTransServer.SendDataToServer: the issuing company or office details, the customer's details
' and balances, and today's payment or receipt sums. It stops with a message if any reply starts
' with "e". It then opens the printer, prints the header blocks that the OPT_ flags enable, and
' lists the checked DGTradeSearch rows in two passes (sales, then returns) while adding up shared
' totals, before printing totals, balances, memo and signature lines. CmbGubun's selected index
' picks the table that is queried and which party is labelled supplier or recipient, and the port
' is closed when printing completes or in the Catch if an exception occurs after it was opened.
Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps run in a fixed order: every server lookup finishes before PrinterOpen, so an early
    ''' Exit Sub on a failed reply has no port to close. After opening, the method reaches
    ''' PrinterClose either at the end or in the Catch.
    ''' </summary>
    Private Sub Prt_STM7700_Box()

        '영수증 프린트 미리보기시 사용하는 변수
        '========================================================

        Dim MidFooder_Text As String = ""

        Dim buffer As Byte() = New Byte(2) {}

        '========================================================

        Dim CurnCustBaln As Double                  '총잔액 금액
        Dim m_ToipAk As Double                      '당일할인액
        Dim m_ToipDc As Double                      '입금누계 금액( 수금액 + 할인액 )
        Dim m_Danga As Double                       '판매단가
        Dim m_Sale As Double                        '판매수량
        Dim m_SalePrice As Double                   '금액 ( 단가 * 수량 )
        Dim m_RtnPrice As Double                    '금액 ( 단가 * 수량 )
        Dim m_Tot_SalePrice As Double               '금액 ( 단가 * 수량 ) 합계
        Dim m_Tot_RtnPrice As Double                '금액 ( 단가 * 수량 ) 합계
        Dim m_Sum As Double                         '총수량

        Dim m_Toipak_Notaxadd As Double             '비과세 품목 판매금액

        ' Counts of printed sale and return rows; their sum is shown as the item count and decides
        ' whether the totals block is printed.
        Dim sl_Sale As Integer
        Dim sl_Rtn As Integer

        Dim FoundDataString As String 'vb6 FoundData와 같음
        Dim TmpStrs() As String

        Dim strPrnData As String

        '======================================================================================================================================================
        '출력부 스타일 변수 2012.03.13
        Dim PrinterReturnCode As Integer
        ' Set right after PrinterOpen and cleared after the normal close, so the Catch closes the
        ' port only while it is open.
        Dim PortOpened As Boolean = False
        Dim FontSizeBold As Long
        '------------------------------------------------------------------------------------------------------------------------------------------------------

        Dim UserName As String
        Dim UserCeoName As String
        Dim UserAddr1 As String
        Dim UserAddr2 As String
        Dim UserTel As String
        Dim UserImsi As String

        Dim buf As String = ""

        Dim Addr1 As String
        Dim Addr2 As String

        Dim BatName As String
        Dim BatAddr1 As String
        Dim BatAddr As String

        Dim Qty1 As String
        Dim Qty2 As String
        Dim Qty3 As Double
        Dim Qty5 As Double

        Dim partDc As Double

        Dim f As String

        Dim prtVatSaleTotal As Double '[20190102] 반품 과세 공급가액
        Dim prtNotVatTotal As Double '[20190102] 반품 면세 공급가액

        Dim prtVatSale As Double '[20190102] 판매 과세 공급가액
        Dim prtNotVat As Double '[20190102] 부가세 합계

        Dim StrCompanyNum As String

        Dim i As Integer

        '출력 데이타 Sting 문자열로 변환 (인자주어 옵셋 조절)
        'VB.Net방법(string.PadLeft)

        Try

            f = ""

            ' Each request is a header line (login ID, user code and two fixed fields, ended by
            ' vbCr) followed by the SQL text. The reply is one string, and a first character of
            ' "e" is handled as a failed request.
            f = f & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            ' When SelectGongOfficeCode_Opt is 0, the issuer details come from the logged-in
            ' user's office through the join. Otherwise the office with that code is read
            ' directly.
            If (SelectGongOfficeCode_Opt = 0) Then
                f = f & " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                f = f & " FROM local_user AS u "
                f = f & " LEFT JOIN office AS o ON u.ocode = o.code "
                ' Single quotes are doubled so the user code stays inside the quoted SQL literal;
                ' txtCCode is treated the same way in the later queries.
                f = f & " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                ' The constant 1 takes the place of u.name, so both queries return the office
                ' fields at positions 1 to 6, which the parsing below relies on.
                f = f & " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                f = f & " FROM office"
                f = f & " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            FoundDataString = modTransServer.SendDataToServer(f)
            ' An empty reply makes Substring throw. The outer Catch then shows the error and
            ' ends the method.
            If FoundDataString.Substring(0, 1) <> "e" Then
                ' Drops the status character before splitting on tabs; field 0 (user name or the
                ' constant) is not read.
                FoundDataString = FoundDataString.Substring(1)
                TmpStrs = FoundDataString.Split(vbTab)

                ' The contact person printed later comes from the logged-in g_sUsername, not from
                ' this query.
                UserImsi = g_sUsername '거래명세서 출력시 사원명 들어가는곳입니다.
                UserName = TmpStrs(1)
                UserCeoName = TmpStrs(2)
                UserAddr1 = TmpStrs(3)
                UserAddr2 = TmpStrs(4)
                UserTel = TmpStrs(5)
                StrCompanyNum = TmpStrs(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                ' Returns before the printer is touched, so nothing has been printed yet.
                Exit Sub
            End If


            f = ""
            f = f & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            f = f & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            f = f & " FROM customer "
            f = f & " WHERE code= '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            ' Customers with part 9 are excluded from this lookup.
            f = f & " AND part <> 9 "

            FoundDataString = modTransServer.SendDataToServer(f)
            If FoundDataString.Substring(0, 1) <> "e" Then
                FoundDataString = FoundDataString.Substring(1)
                TmpStrs = FoundDataString.Split(vbTab)
                ' The variable names don't follow the columns: BatAddr1 holds ceoname, BatAddr
                ' holds addr1, Addr1 holds addr2 and Addr2 holds telno1, and the customer block
                ' prints them in that sense.
                BatName = TmpStrs(0)
                BatAddr1 = TmpStrs(1)
                BatAddr = TmpStrs(2)
                Addr1 = TmpStrs(3)
                Addr2 = TmpStrs(4)

                ' Offset mode nets the two balances, sale minus buy. For example, curn_baln_sale
                ' 1,000,000 and curn_baln_buy 300,000 give 700,000. Otherwise CmbGubun index 0
                ' takes field 5 (curn_baln_buy) and any other index takes field 6
                ' (curn_baln_sale).
                If OPT_PrtOffsetMisuVeiw = "True" Then '상계잔액 포함
                    CurnCustBaln = Val(TmpStrs(6)) - Val(TmpStrs(5))
                Else
                    If Me.CmbGubun.SelectedIndex = 0 Then
                        CurnCustBaln = Val(TmpStrs(5)) '매출
                    Else
                        CurnCustBaln = Val(TmpStrs(6)) '매입
                    End If
                End If

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            '00)영수 명세서에 출력되는 금액 산출 로직

            '당일출금액, 당일할인액

            f = ""
            ' This request carries "2" in its last header field, where the other lookups send "7".
            f = f & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            ' Index 0 sums the payment table and any other index the receive table; the same index
            ' later picks the 출금액 or 입금액 label.
            If Me.CmbGubun.SelectedIndex = 0 Then
                f = f & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM payment "
            Else
                f = f & " SELECT SUM(amount) AS sprice, SUM(dc) as dc FROM receive "
            End If

            f = f & " WHERE ccode = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"
            f = f & " AND ocode = " & g_nOcode
            ' Only rows for this customer, the current office g_nOcode and today's date by the
            ' local clock are summed.
            f = f & " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            FoundDataString = modTransServer.SendDataToServer(f)
            If FoundDataString.Substring(0, 1) <> "e" Then
                FoundDataString = FoundDataString.Substring(1)
                TmpStrs = FoundDataString.Split(vbTab)
                ' m_ToipDc keeps amount plus discount for the previous-balance formula, while the
                ' printed amount subtracts m_ToipAk again. For example, amount 50,000 and dc 2,000
                ' give m_ToipDc 52,000, a printed amount of 50,000 and a discount line of 2,000.
                m_ToipDc = Val(TmpStrs(0)) + Val(TmpStrs(1)) '수금액 + 할인액
                m_ToipAk = Val(TmpStrs(1)) '당일할인액
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            'CC-XP80.[프린트 미리보기]에 설정된 기본 옵션에 의해 셋팅되는 분기문
            If OPT_PrtBold = "True" Then
                FontSizeBold = 2
            Else
                FontSizeBold = 0
            End If

            ' Opened only after all three lookups succeeded; PortOpened is set right after so the
            ' Catch can close the port if anything below throws.
            PrinterControl.PrinterOpen()
            PortOpened = True

            PrinterControl.PrinterSetBarCodeHeight(50)      ' 1D Bar Code의 높이를 지정
            PrinterControl.PrinterSetBarCodeWidth(2211)         ' 1D Bar Code의 가로 넓이를 지정
            PrinterControl.PrinterSetBarcodeText(2222)                 ' 1D Bar Code Text의 위치 및 존재 유무 설정  !! 

            PrinterControl.PrinterSetFontLang(2013)                 '글자크기에 따른 글자 간격 설정 

            PrinterControl.PrinterSetSpacingLine(50)           '라인간격 설정 (Hex값) 

            ' The title alone uses the enlarged, centred style; font and alignment are reset
            ' afterwards so the following lines print at normal size.
            If OPT_PrtTitleVeiw = "True" Then
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)                 ' Font Type(A,B), 진하게, 밑줄, 색깔, 2배 
                PrinterControl.PrinterSetFontSize(2004, 2005)                               ' 폰트사이즈 설정               !! 
                PrinterControl.PrinterSetAlign(2101)                                        ' 중앙정렬                      !! 
                PrinterControl.PrinterPrint(OPT_PrtTitle & vbCrLf)
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)                 ' Font Type(A,B), 진하게, 밑줄, 색깔, 2배 
                PrinterControl.PrinterSetFontSize(2000, 2000)                               ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
            End If


            PrinterControl.PrinterLineFeed(1)
            If OPT_PrtDateVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                PrinterControl.PrinterSetBold(2000 + FontSizeBold)                          ' Bold강도 , FontSizeBold 값은  0 or 2 !!
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)

            End If
            ' In the issuer block, index 0 labels the own company 공급받는자 and any other index labels
            ' it 공급자. The customer block uses the opposite label, so the two parties always show
            ' different roles.
            If OPT_PrtGongVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                PrinterControl.PrinterSetBold(2000 + FontSizeBold)                          ' Bold강도 , FontSizeBold 값은  0 or 2 !!
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000 + 4, 2000 + 0)                    ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2101)                                        ' 중앙정렬

                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                    PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & UserName & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                    PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & UserName & vbCrLf)
                End If
                PrinterControl.PrinterPrint("사업자  NO: " & StrCompanyNum & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & UserCeoName & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & UserImsi & vbCrLf)
                ' g_sUserhp comes from global state, not from the query.
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                ' The two address parts are joined with no separator.
                PrinterControl.PrinterPrint("주      소: " & UserAddr1 & UserAddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & UserTel & vbCrLf)

            End If
            If OPT_PrtBatVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                PrinterControl.PrinterSetBold(2000 + FontSizeBold)                          ' Bold강도 , FontSizeBold 값은  0 or 2 !!
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000 + 4, 2000 + 0)                    ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2101)     ' 중앙정렬

                If Me.CmbGubun.SelectedIndex = 0 Then
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                    PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & BatName & vbCrLf)

                Else
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                    PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                    PrinterControl.PrinterPrint("==========================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & BatName & vbCrLf)
                End If

                PrinterControl.PrinterPrint("대  표  자: " & BatAddr1 & vbCrLf)
                ' Prints the customer's addr1 and addr2 with no separator; 대표자 above shows ceoname
                ' and 전화번호 below shows telno1.
                PrinterControl.PrinterPrint("주      소: " & BatAddr & Addr1 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & Addr2 & vbCrLf)
            End If
            PrinterControl.PrinterLineFeed(1)

            '================================
            PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
            PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
            PrinterControl.PrinterSetBold(2000 + FontSizeBold)                          ' Bold강도 , FontSizeBold 값은  0 or 2 !!
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000 + 4, 2000 + 0)                    ' 폰트사이즈 설정
            PrinterControl.PrinterSetAlign(2101)                                        ' 중앙정렬
            PrinterControl.PrinterPrint("판     매" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
            PrinterControl.PrinterSetAlign(2100)

            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' The two heading lines use the same OPT_PrtSale1 and OPT_PrtSale2 flags as the two
            ' lines printed for each row, so headings and rows stay matched.
            If OPT_PrtSale1 = "True" Then
                PrinterControl.PrinterPrint("상품명/규격                 단가" & vbCrLf)
            End If
            If OPT_PrtSale2 = "True" Then
                PrinterControl.PrinterPrint("박스/낱개/총수량            금액" & vbCrLf)
            End If
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            '================================

            m_SalePrice = 0 : m_RtnPrice = 0 : m_Tot_SalePrice = 0 : m_Tot_RtnPrice = 0 : sl_Sale = 0 : sl_Rtn = 0 : m_Sum = 0 : prtNotVat = 0 : prtVatSale = 0 : m_Toipak_Notaxadd = 0 : prtVatSaleTotal = 0 : prtNotVatTotal = 0

            ' The loop stops at m_RowCount - 2, so index m_RowCount - 1 is not visited; only rows
            ' whose column 0 holds "√" are printed.
            For i = 0 To m_RowCount - 2
                ' The first pass takes rows whose column 7 is zero or positive. Negative rows are
                ' left for the return pass, so every sale line prints before any return line.
                If Me.DGTradeSearch.Item(i, 0) = "√" AndAlso Val(Me.DGTradeSearch.Item(i, 7)) >= 0 Then

                    Dim GubunStr As String
                    Dim strMemo1 As String
                    Dim vatValue As Double

                    ' Matching the headings, column 5 prints under 박스, column 6 under 낱개, column 7
                    ' under 총수량, and column 8 as the 단가 on the name line.
                    m_Sale = Val(Me.DGTradeSearch.Item(i, 7))
                    m_Danga = Me.DGTradeSearch.Item(i, 6)
                    Qty3 = Me.DGTradeSearch.Item(i, 5)
                    Qty5 = Trim(Me.DGTradeSearch.Item(i, 8).ToString)

                    partDc = Trim(Me.DGTradeSearch.Item(i, COL_할인.ToString))
                    ' The amount is quantity times the column 8 price minus the COL_할인 discount,
                    ' and Format rounds it to at most three decimals before it is stored back. For
                    ' example, 3 × 1,200 − 100 = 3,500.
                    m_SalePrice = Format(m_Sale * Qty5 - partDc, "#,##0.###")

                    vatValue = Val(Me.DGTradeSearch.Item(i, COL_부가세))

                    ' prtNotVat adds the COL_부가세 value of every printed row, sales and returns
                    ' alike, and is printed as 부가세.
                    prtNotVat = prtNotVat + Val(Me.DGTradeSearch.Item(i, COL_부가세)) '[20190102]

                    m_Tot_SalePrice = (m_Tot_SalePrice + m_SalePrice)
                    m_Sum = (m_Sum + Val(m_Sale)) '총수량

                    Qty1 = HLeft(Me.DGTradeSearch.Item(i, 3), COL_창고코드, False)

                    If OPT_PrtNotNorm = "True" Then
                        Qty2 = HLeft("", COL_창고코드, False)
                    Else
                        Qty2 = HLeft(Me.DGTradeSearch.Item(i, 4), COL_창고코드, False)
                    End If

                    strPrnData = HLeft(Me.DGTradeSearch.Item(i, COL_바코드), COL_창고코드, False)

                    GubunStr = ""

                    ' A row with VAT of zero or less counts as tax-free: its column 9 value goes
                    ' to m_Toipak_Notaxadd and its name gets a leading "*". Any other row adds
                    ' column 9 to prtVatSale.
                    If Val(Me.DGTradeSearch.Item(i, COL_부가세)) <= 0 Then

                        m_Toipak_Notaxadd = m_Toipak_Notaxadd + Val(Me.DGTradeSearch.Item(i, 9))
                        GubunStr = HLeft("*" & Me.DGTradeSearch.Item(i, 3) & "/" & Qty2, COL_거래시간, False)

                    Else

                        prtVatSale = prtVatSale + Val(Me.DGTradeSearch.Item(i, 9)) '[20190102] 과세 판매금액
                        GubunStr = HLeft(Me.DGTradeSearch.Item(i, 3) & "/" & Qty2, COL_거래시간, False)

                    End If

                    ' The memo line joins columns 5, 6 and 7 with "/" and passes the result to
                    ' HLeft with COL_적재위치 as its length argument.
                    strMemo1 = HLeft(Qty3 & "/" & m_Danga & "/" & m_Sale, COL_적재위치, False)

                    If OPT_PrtSale1 = "True" Then
                        ' PadLeft right-aligns the formatted value in a field COL_합계 characters
                        ' wide; a longer value is not cut.
                        PrinterControl.PrinterPrint(GubunStr & Format(Qty5, "#,##0.###").PadLeft(COL_합계) & vbCrLf)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(strMemo1 & Format(m_SalePrice, "#,##0.###").PadLeft((COL_바코드)) & vbCrLf)
                    End If

                    ' The optional divider sets size and alignment again first, so an earlier
                    ' style doesn't carry into it.
                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                        ' 폰트사이즈 설정
                        PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If

                    sl_Sale = sl_Sale + 1

                End If

            Next

            For i = 0 To m_RowCount - 2

                ' The second pass covers returns, that is rows with a negative column 7. It
                ' mirrors the sale pass but adds into the return totals.
                If Me.DGTradeSearch.Item(i, 0) = "√" AndAlso Val(Me.DGTradeSearch.Item(i, 7)) < 0 Then

                    Dim GubunStr As String
                    Dim strMemo2 As String
                    Dim vatValue As Double

                    ' Cell text of exactly "0" is replaced by "1" before conversion, so the memo
                    ' shows 1 for a zero entry in column 5 or 6.
                    m_Sale = IIf(Trim(Me.DGTradeSearch.Item(i, 7).ToString) = "0", "1", Me.DGTradeSearch.Item(i, 7).ToString)
                    m_Danga = IIf(Trim(Me.DGTradeSearch.Item(i, 6).ToString) = "0", "1", Me.DGTradeSearch.Item(i, 6).ToString)
                    Qty3 = IIf(Trim(Me.DGTradeSearch.Item(i, 5).ToString) = "0", "1", Me.DGTradeSearch.Item(i, 5).ToString)
                    Qty5 = Trim(Me.DGTradeSearch.Item(i, 8).ToString)

                    partDc = Trim(Me.DGTradeSearch.Item(i, COL_할인.ToString))
                    ' With a negative quantity the amount is negative. For example, -2 × 1,200 − 0
                    ' = -2,400, and m_Tot_RtnPrice collects these negative values.
                    m_SalePrice = Format(m_Sale * Qty5 - partDc, "#,##0.###")

                    vatValue = Val(Me.DGTradeSearch.Item(i, COL_부가세))

                    prtNotVat = prtNotVat + Val(Me.DGTradeSearch.Item(i, COL_부가세)) '[20190102]

                    m_Tot_RtnPrice = (m_Tot_RtnPrice + m_SalePrice)

                    ' Return quantities are negative, so the total is net. For example, 5 sold and
                    ' -2 returned print 3.
                    m_Sum = (m_Sum + Val(m_Sale)) '총수량 = 총수량 + 반품수량 

                    Qty1 = HLeft(Me.DGTradeSearch.Item(i, 3), COL_창고코드, False) '중분류코드
                    If OPT_PrtNotNorm = "True" Then
                        Qty2 = HLeft("", COL_창고코드, False) '소분류코드 
                    Else
                        Qty2 = HLeft(Me.DGTradeSearch.Item(i, 4), COL_창고코드, False) '소분류코드 
                    End If

                    strPrnData = HLeft(Me.DGTradeSearch.Item(i, COL_바코드), COL_창고코드, False)

                    GubunStr = ""

                    ' Returns are split by VAT the same way, into prtNotVatTotal and
                    ' prtVatSaleTotal, which the totals block adds to the sale figures.
                    If Val(Me.DGTradeSearch.Item(i, COL_부가세)) <= 0 Then
                        prtNotVatTotal = prtNotVatTotal + Val(Me.DGTradeSearch.Item(i, 9))
                        GubunStr = HLeft("*" & Me.DGTradeSearch.Item(i, 3) & "/" & Qty2, COL_거래시간, False)
                    Else
                        prtVatSaleTotal = prtVatSaleTotal + Val(Me.DGTradeSearch.Item(i, 9))
                        GubunStr = HLeft(Me.DGTradeSearch.Item(i, 3) & "/" & Qty2, COL_거래시간, False)
                    End If

                    strMemo2 = HLeft(Qty3 & "/" & m_Danga & "/" & m_Sale, COL_적재위치, False)

                    If OPT_PrtSale1 = "True" Then
                        PrinterControl.PrinterPrint(GubunStr & Format(Qty5, "#,##0.###").PadLeft(COL_합계) & vbCrLf)
                    End If
                    If OPT_PrtSale2 = "True" Then
                        PrinterControl.PrinterPrint(strMemo2 & Format(m_SalePrice, "#,##0.###").PadLeft(COL_바코드) & vbCrLf)
                    End If

                    If PrintDivLine_Opt = "True" Then
                        PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                        ' 폰트사이즈 설정
                        PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                        PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                    End If

                    sl_Rtn = sl_Rtn + 1

                End If

            Next


            ' Printed whenever the option is on, showing 0 when no row was selected.
            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                        ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2100)                                        ' 좌측정렬 / 중앙정렬           !! 
                PrinterControl.PrinterPrint("총수량합계: " & Format(m_Sum, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
            End If

            ' The subtotal and tax lines appear only when at least one row was printed.
            If (sl_Sale + sl_Rtn) > 0 Then

                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ' The subtotal subtracts the absolute return total. For example, sales 10,000 and
                ' returns -3,000 give 7,000, while 반품매출액 below prints the return total with its
                ' minus sign.
                PrinterControl.PrinterPrint("소계(품목수량:" & (sl_Sale + sl_Rtn).ToString.PadLeft(2) & "건):" & Format((m_Tot_SalePrice - Math.Abs(m_Tot_RtnPrice)), "#,##0.###").PadLeft(COL_합계) & vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterPrint("정상매출액:" & Format(m_Tot_SalePrice, "#,##0.###").PadLeft(21) & vbCrLf)
                PrinterControl.PrinterPrint("반품매출액:" & Format(m_Tot_RtnPrice, "#,##0.###").PadLeft(21) & vbCrLf)

                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
                ' Each tax line adds the sale-pass and return-pass column 9 sums for its kind.
                PrinterControl.PrinterPrint("과세  공급가액: " & Format((prtVatSale + prtVatSaleTotal), "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                PrinterControl.PrinterPrint("부    가    세: " & Format((prtNotVat), "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)
                PrinterControl.PrinterPrint("면세  공급가액: " & Format((m_Toipak_Notaxadd + prtNotVatTotal), "#,##0.###").PadLeft(COL_창고코드) & vbCrLf)

            End If

            If OPT_PrtTotalVeiw = "True" Then
                PrinterControl.PrinterSetFontSize(2000 + 4, 2000 + 0)                    ' 폰트사이즈 설정
                ' Prints the same net figure as the subtotal in the enlarged size; size and
                ' alignment are reset afterwards.
                PrinterControl.PrinterPrint("합계: " & Format(m_Tot_SalePrice - Math.Abs(m_Tot_RtnPrice), "#,##0.###").PadLeft(COL_부가세) & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000 + 0, 2000 + 0)                    ' 폰트사이즈 설정
                PrinterControl.PrinterSetAlign(2100)
            End If

            PrinterControl.PrinterPrint(vbCrLf)

            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            If OPT_PrtPointVeiw = "True" Then
                Dim CurnCustPoint As Double
                ' A separate lookup reads the customer's curnpoint at print time, with quotes in
                ' the code doubled as in the earlier queries.
                CurnCustPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(Me.txtCCode.Text, "'", "''") & "'"))
                PrinterControl.PrinterPrint("누적포인트: " & Format(CurnCustPoint, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
            End If

            If OPT_PrtToipVeiw = "True" Then
                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' Both labels print the collected amount alone, m_ToipDc minus the discount.
                    PrinterControl.PrinterPrint("당일출금액: " & Format(m_ToipDc - m_ToipAk, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)

                Else
                    PrinterControl.PrinterPrint("당일입금액: " & Format(m_ToipDc - m_ToipAk, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)

                End If

                ' The discount line appears only when today's discount is nonzero.
                If m_ToipAk <> 0 Then
                    PrinterControl.PrinterPrint("당일할인액: " & Format(m_ToipAk, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If


            If OPT_PrtOldMisuVeiw = "True" Then

                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' The previous balance reverses today's activity from the current balance:
                    ' minus today's sales, minus the negative return total, plus today's amount
                    ' and discount. For example, 100,000 − 20,000 − (−5,000) + 10,000 = 95,000.
                    PrinterControl.PrinterPrint("전  미불액: " & Format(CurnCustBaln - m_Tot_SalePrice - m_Tot_RtnPrice + m_ToipDc, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("전  미수액: " & Format(CurnCustBaln - m_Tot_SalePrice - m_Tot_RtnPrice + m_ToipDc, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If
            If OPT_PrtNowMisuVeiw = "True" Then

                If Me.CmbGubun.SelectedIndex = 0 Then
                    ' Prints CurnCustBaln as chosen after the customer lookup, offset mode
                    ' included.
                    PrinterControl.PrinterPrint("현  미불액: " & Format(CurnCustBaln, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("현  미수액: " & Format(CurnCustBaln, "#,##0.###").PadLeft(COL_거래시간) & vbCrLf)
                End If
            End If

            ' Whenever OPT_PrtBottMemo has any text, it is printed after a rule as one line with
            ' vbCrLf appended.
            If OPT_PrtBottMemo <> "" Then

                ''===========================================================================

                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterPrint(OPT_PrtBottMemo & vbCrLf)

                ''===========================================================================

            End If

            ' The signature area has a blank line, an enlarged 서명 label and another blank line
            ' between two rules, and the size is reset after the label.
            If OPT_PrtSainVeiw = "True" Then

                ''===========================================================================

                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterPrint(vbCrLf)
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)

                PrinterControl.PrinterPrint(vbCrLf)

                PrinterControl.PrinterPrint("================================" & vbCrLf)

                ''===========================================================================

            End If

            ' Feeds the number of lines given by the OPT_PrtBlank text, read with Val, before
            ' waiting for the job.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Waits for the printer before anything is closed, so the return code covers the whole
            ' job.
            PrinterReturnCode = PrinterControl.PrinterWaitComplete()   ' 출력에러 확인 and 출력완료대기

            ' Sets the font-lang value to 2012 once the job is done, unlike the 2013 used while
            ' printing.
            PrinterControl.PrinterSetFontLang(2012)

            ' Every return code closes the port in this method. Codes 1017 and 1018
            ' also show the message given below.
            If PrinterReturnCode = 999 Then
                PrinterControl.PrinterClose()        ' 프린터 포트를 닫습니다.
            ElseIf PrinterReturnCode = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf PrinterReturnCode = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
            ' Cleared once the port has been closed here, so the Catch skips the close.
            PortOpened = False

        Catch ex As Exception
            ' Closes the port only if it was opened, then shows the exception text; part of the
            ' receipt may already have been printed.
            If PortOpened Then
                PrinterControl.PrinterClose()
            End If
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

    End Sub
End Class
