' Prints a sales or purchase slip for the selected customer on a receipt printer. It first runs
' three tab-separated server queries: one for the logged-in office's details, one for the
' customer's details and balance, and one for today's received or paid total. Only then does it
' open the printer and write the title, party blocks, item lines, totals, balances, memo and
' signature, each governed by an OPT_ setting. i_cbWhere.SelectedIndex = 1 switches wording, table
' and balance column to the purchase side. A failed query returns before the printer is opened;
' once open, the printer is closed on every completion status and in Catch, and Finally restores
' the font language.
Imports System.IO

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads everything from form state (txtCcode, i_cbWhere, DGTrade,
    ''' xDataTable, m_bSendSuccess, m_signNID) and shared settings; most OPT_ settings are strings
    ''' compared to the literal "True", so any other spelling counts as off.
    ''' </summary>
    Private Sub Prt_STM_Series()
        '
        Dim dHStand As Double
        Dim dHOld As Double
        Dim dHNew As Double
        Dim dDay As Double
        Dim dMonth As Double
        ' dChangeMoney is today's amount plus discount and dChangePoint the discount alone, so
        ' their difference is the plain amount printed as today's money.
        Dim dChangeMoney As Double
        Dim dChangePoint As Double
        Dim dDDong As Double
        Dim dHo As Double
        Dim HeadStr As String = ""

        Dim ErrorFlag As Integer

        Dim FontStr1() As Byte

        Dim bfF1 As String
        Dim Ls As Long
        Dim i As Integer
        Dim n As Integer
        Dim sbuf() As String

        '2018년9월19일 신규추가

        Dim s거래처명                   As String
        Dim s대표자명                   As String
        Dim s주소1                      As String
        Dim s주소2                      As String
        Dim s전화번호                   As String


        Dim n수발주구분 As Double

        '//자사정보(lb_사업장명이름,lb_사업장명 -> 현재로그인업체명)
        Dim com_s대표자명                   As String
        Dim com_s사업장명                    As String
        Dim com_s주소10                      As String
        Dim com_s주소20                      As String
        Dim com_s전화번호0                   As String
        Dim com_s사업자등록번호0             As String
        Dim com_s담당자                 As String

        Dim s흭득원 As String
        Dim s흭득원1 As String
        Dim s흭득원2 As String
        Dim sFromPacket As String
        Dim sTemp As String = ""

        ReDim FontStr1(2)

        Dim qry As String

        ' v_반품합 collects the amounts of the return pass, v_이월액합 is sales plus that sum, and v_총수량
        ' sums column 6 over both passes.
        Dim v_이월액합 As Double
        Dim v_반품합 As Double
        Dim v_총수량 As Double
        ' Set to True only right after PrinterOpen, so the Catch block closes the printer only
        ' when it was actually opened.
        Dim bPrinterOpened As Boolean = False

        Try

            ' Set before any query; Finally sets 2012 back on every exit path, including the early
            ' Exit Sub after a failed query.
            PrinterControl.PrinterSetFontLang(2013)

            '1.대표자,업체명,주소1,주소2, 전화번호(사용자가 로그인한 업체정보 불러온다)
            qry = ""
            ' Each request is a header line of login id, user code and two fixed fields joined by
            ' tabs and ended by a carriage return, followed by the SQL text; the last header field
            ' differs per query.
            qry = qry & g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "7" & vbCr

            ' With SelectGongOfficeCode_Opt at 0 the office comes from the logged-in user's row;
            ' otherwise that number is used directly as the office code. Both selects return seven
            ' columns so the same indexes 1 to 6 apply, and column 0 is not read.
            If SelectGongOfficeCode_Opt = 0 Then
                qry = qry + " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
                qry = qry + " FROM local_user AS u "
                qry = qry + " LEFT JOIN office AS o ON u.ocode = o.code "
                qry = qry + " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                qry = qry + " SELECT 1, compname, ceoname, addr1, addr2, telno1, compsn "
                qry = qry + " FROM office"
                qry = qry + " WHERE code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' A reply starting with "e" counts as failure; otherwise the first character is
            ' dropped and the rest split on tabs. An empty reply makes Substring throw, which
            ' lands in the Catch block.
            sFromPacket = SendDataToServer(qry)

            If sFromPacket.Substring(0, 1) <> "e" Then

                sFromPacket = sFromPacket.Substring(1)
                sbuf = sFromPacket.Split(vbTab)

                ' The person in charge is taken from the logged-in user name, not from the query
                ' result.
                com_s담당자 = g_sUsername '담당자 추가함

                com_s사업장명 = sbuf(1)                 '//사업장명
                com_s대표자명 = sbuf(2)                 '//대표자명
                com_s주소10 = sbuf(3)                  '//사업장주소1
                com_s주소20 = sbuf(4)                  '//사업장주소2
                com_s전화번호0 = sbuf(5)                '//전화번호
                com_s사업자등록번호0 = sbuf(6)         '//사업자등록번호

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                ' Returning here leaves the printer unopened, so nothing needs closing; Finally
                ' still restores the font language.
                Exit Sub
            End If

            '2.거래처명,대표자,주소1,주소2, 전화번호(바로 전에 선택해서 들어온 거래처정보 불러온다)
            qry = ""
            qry = qry & g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "8" & vbCr
            ' Columns are read by position: 0 to 4 are the text fields, 5 is curn_baln_buy, 6 is
            ' curn_baln_sale and 7 is part. Customers with part equal to 9 are excluded.
            qry = qry + " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            qry = qry + " , part "
            qry = qry + " FROM customer "
            qry = qry + " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            qry = qry + " AND part <> 9 "

            sFromPacket = SendDataToServer(qry)

            If sFromPacket.Substring(0, 1) <> "e" Then

                '수신완료
                sFromPacket = sFromPacket.Substring(1)
                sbuf = sFromPacket.Split(vbTab)

                s거래처명 = sbuf(0)     '//거래처명
                s대표자명 = sbuf(1)     '//대표자명
                s주소1 = sbuf(2)      '//거래처주소1
                s주소2 = sbuf(3)      '//거래처주소2
                s전화번호 = sbuf(4)     '//전화번호
                Dim n사업자구분 As Integer
                ' The string is converted implicitly to Integer, so a non-numeric value throws
                ' into Catch. When OPT_PrtOffsetMisuVeiw is "True" and part is 2, dHStand becomes
                ' sale balance minus buy balance whatever i_cbWhere says, e.g. 50,000 - 20,000 =
                ' 30,000.
                n사업자구분 = sbuf(7)

                '20171127 출력시 미수금이 아닌 미불금이면 무조건 미불금만 표시
                If OPT_PrtOffsetMisuVeiw = "True" And n사업자구분 = 2 Then
                    ' 결산만 표시할때는 매입일때 미불금표시
                    dHStand = Val(sbuf(6)) - Val(sbuf(5))
                Else
                    ' Reached when the offset option is off or part is not 2: index 1 takes
                    ' curn_baln_buy, any other index takes curn_baln_sale.
                    If i_cbWhere.SelectedIndex = 1 Then
                        dHStand = Val(sbuf(5))  '미수금이든 미불금이든 판매-->수금, 구매-->출금에서
                    Else
                        dHStand = Val(sbuf(6))
                    End If

                End If

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '7. 당일입금액 - 입금,수금,출금 테이블의 합계
            qry = ""
            ' Sums today's rows for this customer and office, from payment on the purchase side or
            ' receive otherwise; ifnull makes a day with no rows return 0 and 0 instead of nulls.
            qry = qry & g_sLogginID & Chr(9) & g_sUsercode & Chr(9) & "002" & Chr(9) & "2" & vbCr
            If i_cbWhere.SelectedIndex = 1 Then
                qry = qry + " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM payment " '지불금 추가
            Else
                qry = qry + " SELECT ifnull(SUM(amount),0) AS sprice, ifnull(SUM(dc),0) as dc FROM receive "
            End If
            qry = qry + " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
            qry = qry + " AND ocode = " & g_nOcode
            ' The date is the local clock at print time, so a slip reprinted on a later day shows
            ' that day's money, not the trade day's.
            qry = qry + " AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' "

            sFromPacket = SendDataToServer(qry)


            If sFromPacket.Substring(0, 1) <> "e" Then

                sFromPacket = sFromPacket.Substring(1)
                sbuf = sFromPacket.Split(vbTab)

                ' Example: amount 10,000 and dc 500 give dChangeMoney 10,500 and dChangePoint 500.
                ' The slip later shows 10,000 as money and 500 as discount, and 10,500 feeds the
                ' previous-balance formula.
                dChangeMoney = Val(sbuf(0)) + Val(sbuf(1))          '//무조건 입금액에 할인분을 더해준다.
                dChangePoint = Val(sbuf(1))                         '//포인트 현금액 = 할인액

            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If
            '---------------------------------------------------

            If OPT_PrtBold = "True" Then
                ' Ls is used only as an offset added to 2000 in the PrinterSetBold call of the
                ' customer block.
                Ls = 2
            Else
                Ls = 0
            End If

            ' The printer is opened only after all three queries have succeeded, so a
            ' communication failure never leaves it open.
            PrinterControl.PrinterOpen()
            bPrinterOpened = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            ' Set again after opening, with the same value applied before the queries.
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetSpacingLine(50)

            ' 타이틀
            ' *********************************************************************************************************************************
            If OPT_PrtTitleVeiw = "True" Then
                '폰트 설정
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003)
                '폰트크기 설정
                PrinterControl.PrinterSetFontSize(2004, 2005)
                '타이틀 정렬: 가운데 정렬
                PrinterControl.PrinterSetAlign(2101)
                ' 프린트 이름 
                If g_eBSG = enmBuySellGubun.BSG_주문 Then
                    ' Order mode always prints a fixed order title; otherwise list printing prints
                    ' a fixed statement title and normal printing uses OPT_PrtTitle.
                    PrinterControl.PrinterPrint("주 문 서" & Chr(13) & Chr(10))
                Else
                    PrinterControl.PrinterPrint(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) & Chr(13) & Chr(10))
                End If
            End If


            '전송전에 인쇄하면
            If (Not g_eBSG = enmBuySellGubun.BSG_주문) And g_bListPrinting = False Then
                ' The warning line appears only on a normal slip (neither order mode nor list
                ' printing) whose send flag m_bSendSuccess is false.
                If Not m_bSendSuccess Then
                    PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("전송누락발생!!!" & Chr(13) & Chr(10))

                    ' Size and alignment are reset after the warning so the following sections
                    ' start from the normal settings.
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)

                End If

            End If

            ' This feed runs whether or not a title or warning was printed.
            PrinterControl.PrinterLineFeed(1)

            '날짜/시간
            ' *********************************************************************************************************************************
            If OPT_PrtDateVeiw = "True" Then
                '폰트 설정
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                '폰트크기 설정
                PrinterControl.PrinterSetFontSize(2000, 2000)
                '날짜/시간 정렬: 왼쪽 정렬
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterLineFeed(1)
                '날짜/시간 출력
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10))
            End If

            '공급자,대표자
            ' *********************************************************************************************************************************
            If OPT_PrtGongVeiw = "True" Then

                '폰트크기 설정

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))

                '폰트크기 설정
                If i_cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & Chr(13) & Chr(10))
                    '공급자
                    '폰트크기 설정
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint("공급받는자: " & com_s사업장명 & Chr(13) & Chr(10))
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & Chr(13) & Chr(10))
                    '공급자
                    '폰트크기 설정
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint("공  급  자: " & com_s사업장명 & Chr(13) & Chr(10))
                End If

                '폰트크기 설정
                PrinterControl.PrinterSetFontSize(2000, 2000)
                '정렬: 왼쪽 정렬
                PrinterControl.PrinterSetAlign(2100)
                '대표자
                PrinterControl.PrinterPrint("대  표  자: " & com_s대표자명 & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("담  당  자: " & com_s담당자 & Chr(13) & Chr(10))
                '담당자
                PrinterControl.PrinterPrint("담당자  hp: " & com_s전화번호0 & Chr(13) & Chr(10))
                '주소1,주소2
                PrinterControl.PrinterPrint("주      소: " & com_s주소10 & com_s주소20 & Chr(13) & Chr(10))
                '전화번호
                PrinterControl.PrinterPrint("전화  번호: " & com_s전화번호0 & Chr(13) & Chr(10))

            End If


            '거래처,대표자
            ' *********************************************************************************************************************************
            If OPT_PrtBatVeiw = "True" Then

                '폰트크기 설정
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' Gives 2002 when OPT_PrtBold is "True" and 2000 otherwise.
                PrinterControl.PrinterSetBold(2000 + Ls)
                PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                '폰트크기 설정

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                If i_cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & Chr(13) & Chr(10))
                    '공급자
                    '폰트크기 설정
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint("공  급  자: " & s거래처명 & Chr(13) & Chr(10))
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & Chr(13) & Chr(10))
                    '공급자
                    '폰트크기 설정
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint("공급받는자: " & s거래처명 & Chr(13) & Chr(10))
                End If


                '폰트크기 설정
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                '대표자
                PrinterControl.PrinterPrint("대  표  자: " & s대표자명 & Chr(13) & Chr(10))
                '주소1,주소2
                PrinterControl.PrinterPrint("주      소: " & s주소1 & s주소2 & Chr(13) & Chr(10))
                '전화번호
                PrinterControl.PrinterPrint("전화  번호: " & s전화번호 & Chr(13) & Chr(10))

            End If

            '폰트크기 설정
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))

            '판매/매입
            ' *********************************************************************************************************************************

            '폰트크기 설정
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            ' The section title follows i_cbWhere: purchase for index 1, sale for any other index.
            If i_cbWhere.SelectedIndex = 1 Then
                PrinterControl.PrinterPrint("매      입" & Chr(13) & Chr(10))
            Else
                PrinterControl.PrinterPrint("판      매" & Chr(13) & Chr(10))
            End If

            '폰트크기 설정
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
            '구분 세로줄
            If OPT_PrtSale1 = "True" Then
                ' The column header appears under the same option as the item lines themselves.
                PrinterControl.PrinterPrint("상품명/규격      수량       소계" & Chr(13) & Chr(10))
            End If

            '폰트크기 설정
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("--------------------------------" & Chr(13) & Chr(10))
            ' Totals are reset before the two passes over the grid rows.
            dHNew = 0
            v_이월액합 = 0
            dMonth = 0
            v_반품합 = 0
            i = 0
            v_총수량 = 0

            ' First pass: rows whose column 6 is zero or positive. The bound comes from
            ' xDataTable's row count while values are read from DGTrade by index, so both must
            ' hold the same rows in the same order.
            For n = 0 To xDataTable.Rows.Count - 1
                If Val(DGTrade(n, 6)) >= 0 Then
                    '매출출력부분(판매)
                    dHOld = Val(DGTrade(n, 6))
                    dHo = Val(DGTrade(n, 5))     '수량
                    dDDong = Val(DGTrade(n, 4)) '할일액
                    n수발주구분 = Microsoft.VisualBasic.Trim(DGTrade(n, 7).ToString) '수발주구분 추가
                    dDay = Microsoft.VisualBasic.Trim(DGTrade(n, CInt(COL_E할일액_수발주구분.ToString)))
                    ' The amount column index comes from COL_E합계액 converted through its string
                    ' form to Integer; dMonth accumulates these amounts.
                    dHNew = Val(DGTrade(n, CInt(COL_E합계액.ToString)))
                    dMonth = dMonth + dHNew
                    ' Total quantity sums column 6, not column 5 which is printed as quantity, and
                    ' the return pass adds its negative values too.
                    v_총수량 = v_총수량 + Val(dHOld)

                    '2018년9월19일 - 바코드,규격,셋트처리상품명,셋트명 순서로 세팅
                    bfF1 = HLeft(DGTrade(n, 2), 8, False)

                    ' With OPT_PrtNotNorm on, the spec part is blank, so the line shows the name
                    ' followed by a slash.
                    If OPT_PrtNotNorm = "True" Then
                        s흭득원 = HLeft("", 7, False)
                    Else
                        s흭득원 = HLeft(DGTrade(n, 3), 7, False)
                    End If

                    s흭득원1 = HLeft(DGTrade(n, COL_E바코드), COL_E셋트상품셋트명처리, False)        '바코드
                    ' HLeft cuts name/spec to the width COL_E셋트상품셋트명처리. Quantity is right-aligned
                    ' in 5 characters, and the amount is padded to COL_E상품코드 characters with
                    ' separators and up to three decimals, e.g. 1234.5 prints as 1,234.5.
                    s흭득원2 = HLeft(DGTrade(n, 2) & "/" & s흭득원, COL_E셋트상품셋트명처리, False) '상품명/규격

                    If OPT_PrtSale1 = "True" Then
                        PrinterControl.PrinterPrint(s흭득원2 & Format(dHo, "").PadLeft(5) & Format(dHNew, "#,##0.###").PadLeft(COL_E상품코드) & Chr(13) & Chr(10))
                    End If

                    ' An optional dashed separator follows each item.
                    If PrintDivLine_Opt = "True" Then
                        '폰트크기 설정
                        PrinterControl.PrinterSetFontSize(2000, 2000)
                        PrinterControl.PrinterSetAlign(2100)
                        PrinterControl.PrinterPrint("--------------------------------" & Chr(13) & Chr(10))
                    End If
                    i = i + 1
                End If
            Next n

            '--------------------------------------------------------------

            i = 0

            For n = 0 To xDataTable.Rows.Count - 1
                ' Second pass prints only rows with a negative column 6, so returns always follow
                ' all sales regardless of grid order; their amounts go to v_반품합 instead of dMonth.
                If Val(DGTrade(n, 6)) < 0 Then       '반품
                    '매출출력부분(판매)
                    dHOld = Val(DGTrade(n, 6))
                    dHo = Val(DGTrade(n, 5))     '수량
                    dDDong = Val(DGTrade(n, 4)) '할일액
                    n수발주구분 = Microsoft.VisualBasic.Trim(DGTrade(n, 7).ToString) '수발주구분 추가

                    dDay = Microsoft.VisualBasic.Trim(DGTrade(n, CInt(COL_E할일액_수발주구분.ToString)))

                    dHNew = Val(DGTrade(n, CInt(COL_E합계액.ToString)))

                    v_반품합 = v_반품합 + dHNew

                    v_총수량 = v_총수량 + Val(dHOld)

                    '2018년9월19일 - 바코드,규격,셋트처리상품명,셋트명 순서로 세팅
                    bfF1 = HLeft(DGTrade(n, 2), 8, False)

                    If OPT_PrtNotNorm = "True" Then
                        s흭득원 = HLeft("", 7, False)
                    Else
                        s흭득원 = HLeft(DGTrade(n, 3), 7, False)
                    End If

                    s흭득원1 = HLeft(DGTrade(n, COL_E바코드), COL_E셋트상품셋트명처리, False)        '바코드
                    s흭득원2 = HLeft(DGTrade(n, 2) & "/" & s흭득원, COL_E셋트상품셋트명처리, False) '상품명/규격


                    If OPT_PrtSale1 = "True" Then
                        PrinterControl.PrinterPrint(s흭득원2 & Format(dHo, "").PadLeft(5) & Format(dHNew, "#,##0.###").PadLeft(COL_E상품코드) & Chr(13) & Chr(10))
                    End If

                    If PrintDivLine_Opt = "True" Then
                        '폰트크기 설정
                        PrinterControl.PrinterSetFontSize(2000, 2000)
                        PrinterControl.PrinterSetAlign(2100)
                        PrinterControl.PrinterPrint("--------------------------------" & Chr(13) & Chr(10))
                    End If

                    i = i + 1
                End If
            Next n

            ' Example: sales amounts of 30,000 and a return row amount of -5,000 give 25,000.
            v_이월액합 = dMonth + v_반품합

            '총수량 출력부분            
            '폰트크기 설정
            If OPT_PrtTotalCnt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                ' The total quantity uses COL_E비고 as its pad width, as do the balance lines below.
                PrinterControl.PrinterPrint("총수량합계: " & Format(v_총수량, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))

            End If

            If OPT_PrtTotalVeiw = "True" Then
                '폰트크기 설정
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                '총 합계
                PrinterControl.PrinterSetFontSize(2004, 2000)
                ' Subtracting the absolute return sum deducts returns whatever their sign: 30,000
                ' with returns of -5,000 or 5,000 both print 25,000. This equals v_이월액합 only when
                ' return amounts are negative.
                PrinterControl.PrinterPrint("합계: " & Format(dMonth - Math.Abs(v_반품합), "#,##0.###").PadLeft(COL_E거래처코드) & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("--------------------------------" & Chr(13) & Chr(10))
            End If

            '송장번호 출력시 인쇄시점 카운트 안함
            If Not g_bListPrinting Then


                '총누적포인트(고객정보에서 불러온다)
                If OPT_PrtPointVeiw = "True" Then
                    Dim DPoint As Double
                    ' Points come from a separate scalar query at print time; Val turns a
                    ' non-numeric answer into 0.
                    DPoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(txtCcode.Text, "'", "''") & "'"))
                    PrinterControl.PrinterPrint("누적포인트: " & Format(DPoint, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))
                End If

                '당일출금액
                If OPT_PrtToipVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' Prints the amount without the discount; the discount line appears only
                        ' when today's discount is nonzero.
                        PrinterControl.PrinterPrint("당일출금액: " & Format(dChangeMoney - dChangePoint, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(dChangeMoney - dChangePoint, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))
                    End If

                    If dChangePoint <> 0 Then
                        PrinterControl.PrinterPrint("당일할인액: " & Format(dChangePoint, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))
                    End If

                End If

                '전미수액
                If OPT_PrtOldMisuVeiw = "True" And i_cbWhere.SelectedIndex <> 0 Then
                    ' The block is skipped entirely when i_cbWhere.SelectedIndex is 0; for other
                    ' indexes, index 1 picks the unpaid label.
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' Previous balance = current balance - slip net + today's money including
                        ' discount. Example: dHStand 100,000, v_이월액합 25,000 and dChangeMoney
                        ' 10,500 give 85,500.
                        PrinterControl.PrinterPrint("전  미불액: " & Format(dHStand - v_이월액합 + dChangeMoney, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))
                    Else
                        PrinterControl.PrinterPrint("전  미수액: " & Format(dHStand - v_이월액합 + dChangeMoney, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))

                    End If
                End If

                '현미수액 == 전미수 + 당일매출
                If OPT_PrtNowMisuVeiw = "True" Then
                    If i_cbWhere.SelectedIndex = 1 Then
                        ' Prints dHStand exactly as read, with no adjustment for this slip's
                        ' lines.
                        PrinterControl.PrinterPrint("현  미불액: " & Format(dHStand, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))
                    Else
                        PrinterControl.PrinterPrint("현  미수액: " & Format(dHStand, "#,##0.###").PadLeft(COL_E비고) & Chr(13) & Chr(10))

                    End If
                End If
                ' Any non-empty memo text is printed as is after a separator.
                If OPT_PrtBottMemo <> "" Then
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint(OPT_PrtBottMemo & Chr(13) & Chr(10))
                End If


                '서명
                If OPT_PrtSainVeiw = "True" Then
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("서     명" & Chr(13) & Chr(10))

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    Dim b서명이미지 As Boolean = False
                    ' The image is used only when a signature id is set, the file exists and both
                    ' signature options are on. A load result other than 999 falls back to blank
                    ' lines.
                    If m_signNID > 0 AndAlso File.Exists("\Sign.bmp") AndAlso OPT_bSIGN_IMG AndAlso OPT_PrtPDASign Then
                        If PrinterControl.PrinterLoadImageFile("\Sign.bmp") = 999 Then
                            PrinterControl.PrinterSetAlign(2101)

                            PrinterControl.PrinterImage(2300)

                            b서명이미지 = True
                        Else
                            ' Three blank lines leave room for a handwritten signature when no
                            ' image is printed.
                            PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                            PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                            PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                        End If
                    Else
                        PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                        PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                        PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                    End If
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                End If


            Else

                ' if g_bListPrinting this is PQueryPrint 
                If OPT_PrintMemo = "True" Then
                    ' In list printing OPT_PrintMemo decides whether the memo appears, but the
                    ' printed text is still OPT_PrtBottMemo, framed by two separators.
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint(OPT_PrtBottMemo & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
                End If

            End If



            '공백추가 - 옵션
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' This waits for printing to finish before reading the status. 999 is the same success
            ' code the image load is checked against. Every status closes the printer here.
            ErrorFlag = PrinterControl.PrinterWaitComplete
            ' Restored right after printing, before any message box appears, and again in Finally.
            PrinterControl.PrinterSetFontLang(2012)
            If ErrorFlag = 999 Then        '정상 출력 됨.
                PrinterControl.PrinterClose()
            Else
                ' 1017 closes and returns at once. 1018 and any other code close the printer, show
                ' a message and then reach the Exit Sub below.
                If ErrorFlag = 1017 Then
                    PrinterControl.PrinterClose()
                    MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                    Exit Sub
                End If

                If ErrorFlag = 1018 Then
                    PrinterControl.PrinterClose()
                    MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                Else
                    PrinterControl.PrinterClose()
                    MessageBox.Show("!!ERROR!! " & ErrorFlag.ToString)
                End If
            End If

            ' Leaving here still runs Finally.
            Exit Sub

        Catch ex As Exception
            ' A failure before PrinterOpen leaves bPrinterOpened False, so the close is skipped.
            If bPrinterOpened Then
                PrinterControl.PrinterClose()
            End If
            MsgBox(ex.Message)

        Finally
            PrinterControl.PrinterSetFontLang(2012)
        End Try
    End Sub


End Class
