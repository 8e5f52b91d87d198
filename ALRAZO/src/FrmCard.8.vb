' Prints a credit-card receipt for one stored approval record, with one method for each of two
' printer back-ends. Each method reads the row with the given code from the local pdacard table
' and turns its raw fields into display text: an approval or cancellation label, lump-sum
' instalments, a card number masked for the customer copy and a fixed masked expiry. It then
' writes the supplier block, the card details and a supply price/VAT split. The supplier block
' comes either from the FrmCreditCard_Office_* options or from the gg_sO* globals, chosen by one
' option. CardPrn_STM drives PrinterControl call by call, can print a stored signature image and
' closes the printer on every path; CardPrn_AT970 queues text into a packet with three TextOptions
' styles and sends it once at the end.
Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe

Partial Public Class FrmCard
	Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------
    Private Sub CardPrn_STM(ByVal Code As Integer, ByVal rType As RECEIPT_TYPE, Optional ByVal bRePrint As Boolean = True)
        ' Prints the pdacard row with this Code as the rType copy; bRePrint defaults to True,
        ' which keeps the signature image off. bPrnOpen is True only while the printer is open and
        ' not yet closed by the result check, so Finally closes it only when an exception
        ' interrupted printing.
        Dim bPrnOpen As Boolean = False
        Dim m_DB As SqlCeConnection = Nothing
        Dim nPrice As Double
        Dim rc As String = "", strsqlerr As String
        Dim r2 As SqlCeDataReader = Nothing
        Dim str공급자, str대표자, str전화번호, str주소1, str주소2, str사업자NO, str담당자 As String

        Dim ret As Integer

        Dim strGubun, strAppdate, strAppno, strInstal, strCardNo, strAffno, strCardKind, strCardOffName, strUnitNo, strUserName As String

        Dim tmpUnitNo As String = ""

        Dim bImgBuff(2) As Byte

        str담당자 = ""
        str공급자 = ""
        str대표자 = ""
        str주소1 = ""
        str주소2 = ""
        str전화번호 = ""
        str사업자NO = ""

        Try
            ' Only the exact text "True" selects the option values. A missing option reads as
            ' "False" and falls to the gg_sO* globals. The option branch has no second address
            ' line, so str주소2 stays empty there.
            If GetOptionValue("FrmCreditCard_Office_사용", "False") = "True" Then
                str공급자 = GetOptionValue("FrmCreditCard_Office_공급자", "")
                str대표자 = GetOptionValue("FrmCreditCard_Office_대표자", "")
                str주소1 = GetOptionValue("FrmCreditCard_Office_주소", "")
                str주소2 = ""
                str전화번호 = GetOptionValue("FrmCreditCard_Office_전화번호", "")
                str사업자NO = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
            Else
                ' 사무실DB 정보 사용
                str공급자 = gg_sOComnm
                str대표자 = gg_sOCeonm
                str주소1 = gg_sOAddr1
                str주소2 = gg_sOAddr2
                str전화번호 = gg_sOTelno1
                str사업자NO = gg_sOCompno
            End If

            ' The clerk line is the session user g_sUsername at print time.
            str담당자 = g_sUsername

            strsqlerr = ""
            ' Code is an Integer, so the WHERE clause only ever gets a number. The fields below
            ' are read by ordinal, so reordering this column list would shift every printed value.
            strsqlerr = strsqlerr & "SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username "
            strsqlerr = strsqlerr & " FROM pdacard "
            strsqlerr = strsqlerr & " WHERE code = " & Code

            Call GetSQLReaderLocal(m_DB, strsqlerr, r2)

            ' When no reader or no row is returned, the method shows a message and leaves before
            ' the printer is opened.
            If Not r2 Is Nothing AndAlso r2.Read() Then
                ' Ordinals 0 to 10 follow the SELECT order. appprice goes through Val, so an empty
                ' or non-numeric price becomes 0 and all three amount lines print 0.
                strGubun = r2(0).ToString
                strAppdate = r2(1).ToString
                strAppno = r2(2).ToString
                nPrice = Val(r2(3).ToString)
                strInstal = r2(4).ToString
                strCardNo = r2(5).ToString
                strAffno = r2(6).ToString
                strCardKind = r2(7).ToString
                strCardOffName = r2(8).ToString
                strUnitNo = r2(9).ToString
                strUserName = r2(10).ToString
                ' The reader and connection are closed as soon as the row is copied, so no
                ' database handle stays open while printing; Finally closes them again on every
                ' exit.
                m_DB.Close()
                r2.Close()
            Else
                MyMsgBox("로드할 데이타가 존재 하지 않습니다.", "")
                Exit Sub
            End If

            ' The raw gubun is kept before strGubun is overwritten with a label, because the
            ' signature lookup below keys on the raw code.
            Dim strGubunCode As String = strGubun
            ' Val returns 0 for an empty or non-numeric gubun, so those print as 결제승인; any nonzero
            ' number, such as "1", prints 취소승인.
            If Val(strGubun) = 0 Then
                strGubun = "결제승인"
            Else
                strGubun = "취소승인"
            End If

            ' Only the exact text "00" becomes 일시불; any other value, such as "03", prints as
            ' stored.
            If strInstal = "00" Then strInstal = "일시불"

            If rType = RECEIPT_TYPE.CUSTOMER Then
                ' Example: "1234567812345678" prints as "1234-5678-****-5678" on the customer
                ' copy.
                If strCardNo.Length = 16 Then
                    strCardNo = Mid(strCardNo, 1, 4) & "-" & Mid(strCardNo, 5, 4) & "-****-" & Mid(strCardNo, 13, 4)
                Else
                    ' For numbers other than 16 characters, characters 9 to 12 become four
                    ' asterisks. A 15-character number keeps its first 8 and last 3.
                    strCardNo = Microsoft.VisualBasic.Left(strCardNo, 8) & "****" & Mid(strCardNo, 13)
                End If
            Else
                ' Store and card-company copies show the full number, grouped by four only when it
                ' is 16 characters long.
                If strCardNo.Length = 16 Then
                    strCardNo = Mid(strCardNo, 1, 4) & "-" & Mid(strCardNo, 5, 4) & "-" & Mid(strCardNo, 9, 4) & "-" & Mid(strCardNo, 13, 4)
                Else
                    strCardNo = strCardNo
                End If
            End If

            ' Every copy prints this fixed masked text in place of the stored affno value.
            strAffno = "** 년 ** 월"

            ' bPrnOpen is set right after PrinterOpen, so an exception from any later printer call
            ' still reaches the close in Finally.
            PrinterControl.PrinterOpen()                 'select printer
            bPrnOpen = True
            PrinterControl.PrinterSetBarCodeHeight(50)   'set barcode height
            PrinterControl.PrinterSetBarCodeWidth(2211)  'set barcode width  Small Size
            PrinterControl.PrinterSetBarcodeText(2222)   'Bardcode NO Text

            ' Font, size and alignment settings stay in effect until changed, so each heading sets
            ' its style and then resets to the 2000 sizes and the 2100 alignment (commented
            ' "left") for the body lines.
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("영 수 증" & vbCrLf)
            PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)        'left
            PrinterControl.PrinterLineFeed(1)
            ' 발행 일시 is the print time taken from Now; the approval time is printed separately from
            ' strAppdate.
            PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("공 급 자" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterPrint("공 급 자: " & str공급자 & vbCrLf)
            PrinterControl.PrinterPrint("사업자NO: " & str사업자NO & vbCrLf)
            PrinterControl.PrinterPrint("대 표 자: " & str대표자 & vbCrLf)
            PrinterControl.PrinterPrint("담 당 자: " & str담당자 & vbCrLf)
            PrinterControl.PrinterPrint("주    소: " & str주소1 & str주소2 & vbCrLf)
            PrinterControl.PrinterPrint("전화번호: " & str전화번호 & vbCrLf)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterSetBold(2002)
            PrinterControl.PrinterPrint("CREDIT CARD SLIP" & vbCrLf)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterPrint("구    분: " & strGubun & vbCrLf)
            PrinterControl.PrinterPrint("카드종류: " & strCardKind & vbCrLf)
            PrinterControl.PrinterPrint("카드번호: " & strCardNo & vbCrLf)
            PrinterControl.PrinterPrint("유효기간: " & strAffno & vbCrLf)
            PrinterControl.PrinterPrint("할부개월: " & strInstal & vbCrLf)
            ' OPT_VanKind 1 adds the merchant line from unitno; any other value, 2 included,
            ' leaves it out.
            If OPT_VanKind = 1 Then
                PrinterControl.PrinterPrint("가맹점NO: " & strUnitNo & vbCrLf)
            ElseIf OPT_VanKind = 2 Then
            End If
            PrinterControl.PrinterPrint("승인번호: " & strAppno & vbCrLf)
            PrinterControl.PrinterPrint("승인일시: " & strAppdate & vbCrLf)
            PrinterControl.PrinterPrint("매 입 사: " & strCardOffName & vbCrLf)
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)
            ' The supply price is nPrice / 1.1 rounded to a whole unit, and VAT is the remainder,
            ' so the two always add up to nPrice. Example: 10000 gives 9090.9…, rounded to 9091,
            ' leaving VAT 909; 11000 gives 10000 and 1000. The "#,##0.###" format drops zero
            ' decimals, and PadLeft(22) right-aligns the amount.
            PrinterControl.PrinterPrint("공급가액: " & Format(Val(Math.Round((nPrice / 1.1), 0)), "#,##0.###").PadLeft(22) & vbCrLf)
            PrinterControl.PrinterPrint("부 가 세: " & Format(Val(nPrice - Math.Round((nPrice / 1.1), 0)), "#,##0.###").PadLeft(22) & vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            ' The total uses the wider 2004 size, so it is padded to only 10 characters to fit the
            ' same line width.
            PrinterControl.PrinterPrint("합계: " & Format(nPrice, "#,##0.###").PadLeft(10) & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetBold(2000)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            PrinterControl.PrinterPrint(vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)

            Dim isEcoCardRcpt As Boolean

            ' Example key: appno "12345678" with raw gubun "0" looks up "123456780", so an
            ' approval and its cancellation are looked up separately.
            isEcoCardRcpt = GetSignHistory(strAppno & strGubunCode)
            Dim isSignPrint As Boolean = False

            ' Three outcomes. The image is printed only when the option is "True" (a missing
            ' option counts as "True"), \Sign.bmp exists, the history lookup is True and bRePrint
            ' is False. With the option on and history present but no image, the text 전자서명함 is
            ' printed. Otherwise a blank signature area is printed.
            If GetOptionValue("CARD전자서명사용", "True") = "True" AndAlso _
                            IO.File.Exists("\Sign.bmp") AndAlso isEcoCardRcpt AndAlso Not bRePrint Then
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint("서    명" & vbCrLf)
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetBold(2000)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                ' A load result of 999 (the code the result check labels PTR_SUCCESS) prints the
                ' image and sets isSignPrint; any other result prints two blank lines instead.
                ret = PrinterControl.PrinterLoadImageFile("\Sign.bmp")
                If (ret = CInt(999)) Then
                    PrinterControl.PrinterImage(2300)
                    isSignPrint = True
                Else
                    PrinterControl.PrinterLineFeed(2)
                End If
            ElseIf GetOptionValue("CARD전자서명사용", "True") = "True" AndAlso isEcoCardRcpt Then
                PrinterControl.PrinterPrint("서명:전자서명함" & vbCrLf)
                PrinterControl.PrinterLineFeed(2)
            Else
                PrinterControl.PrinterPrint("서명  " & vbCrLf)
                PrinterControl.PrinterLineFeed(2)
            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetBold(2000)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' The memo line is printed only when OPT_CardPrtMemo is non-empty.
            If OPT_CardPrtMemo <> "" Then
                PrinterControl.PrinterPrint(OPT_CardPrtMemo & vbCrLf)
            End If

            Dim strCopy As String = ""
            ' An rType outside these three cases leaves strCopy empty and prints a blank label
            ' line.
            Select Case rType
                Case RECEIPT_TYPE.CUSTOMER : strCopy = "(고객용)"
                Case RECEIPT_TYPE.STORE : strCopy = "(가맹점용)"
                Case RECEIPT_TYPE.CARD_COMPANY : strCopy = "(카드사용)"
            End Select

            PrinterControl.PrinterPrint(strCopy & vbCrLf)
            ' OPT_PrtBlank goes through Val, so "5" feeds 5 lines and an empty or non-numeric
            ' value feeds none.
            PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank)))

            ' The wait comes before the image file is closed, so the loaded image stays open until
            ' printing has finished.
            ret = PrinterControl.PrinterWaitComplete()

            ' The image file is closed only when it was loaded successfully.
            If isSignPrint Then PrinterControl.PrinterCloseImageFile()

            PrinterControl.PrinterSetFontLang(2013) 'rollback to default

            ' ret now holds the PrinterWaitComplete result, not the image-load result. Codes other
            ' than the three checked close the printer and show nothing.
            bPrnOpen = False
            ' bPrnOpen was cleared just above because every branch below closes the printer
            ' itself. 1018 shows its message and then falls through to End Try like the last
            ' branch.
            If ret = 999 Then 'PTR_SUCCESS 
                PrinterControl.PrinterClose()
                Exit Sub
            ElseIf ret = 1017 Then 'PTR_NO_PAPER 
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            ElseIf ret = 1018 Then 'PTR_OVER_HEAT 
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
        Catch ex As Exception
            ' Any exception from the query or the printer is shown as a message and not rethrown.
            MyMsgBox(ex.Message, "")
        Finally
            ' The printer is closed here only when an exception came between PrinterOpen and the
            ' result check. The reader and connection are closed on every exit, including the
            ' early no-row return.
            If bPrnOpen Then PrinterControl.PrinterClose()
            If Not r2 Is Nothing Then r2.Close()
            If Not m_DB Is Nothing Then m_DB.Close()
        End Try
    End Sub

#Region "AT970"
    ''' <summary>
    ''' Builds the same receipt text as CardPrn_STM, but without a signature lookup, an image or a
    ''' reprint flag. Every line is queued with PrnDef_TextPacketAddString and sent in one call at
    ''' the end; no open or close call is made on print here.
    ''' </summary>
    Private Sub CardPrn_AT970(ByVal Code As Integer, ByVal rType As RECEIPT_TYPE)
        Dim m_DB As SqlCeConnection = Nothing
        Dim nPrice As Double
        Dim rc As String = "", strsqlerr As String
        Dim r2 As SqlCeDataReader = Nothing
        Dim str공급자, str대표자, str전화번호, str주소1, str주소2, str사업자NO, str담당자 As String

        Dim ret As Integer

        Dim strGubun, strAppdate, strAppno, strInstal, strCardNo, strAffno, strCardKind, strCardOffName, strUnitNo, strUserName As String

        Dim tmpUnitNo As String = ""

        Dim bImgBuff(2) As Byte

        str담당자 = ""
        str공급자 = ""
        str대표자 = ""
        str주소1 = ""
        str주소2 = ""
        str전화번호 = ""
        str사업자NO = ""

        Try
            If GetOptionValue("FrmCreditCard_Office_사용", "False") = "True" Then
                str공급자 = GetOptionValue("FrmCreditCard_Office_공급자", "")
                str대표자 = GetOptionValue("FrmCreditCard_Office_대표자", "")
                str주소1 = GetOptionValue("FrmCreditCard_Office_주소", "")
                str주소2 = ""
                str전화번호 = GetOptionValue("FrmCreditCard_Office_전화번호", "")
                str사업자NO = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
            Else
                ' 사무실DB 정보 사용
                str공급자 = gg_sOComnm
                str대표자 = gg_sOCeonm
                str주소1 = gg_sOAddr1
                str주소2 = gg_sOAddr2
                str전화번호 = gg_sOTelno1
                str사업자NO = gg_sOCompno
            End If

            str담당자 = g_sUsername

            strsqlerr = ""
            strsqlerr = strsqlerr & "SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username "
            strsqlerr = strsqlerr & " FROM pdacard "
            strsqlerr = strsqlerr & " WHERE code = " & Code

            Call GetSQLReaderLocal(m_DB, strsqlerr, r2)

            If Not r2 Is Nothing AndAlso r2.Read() Then
                strGubun = r2(0).ToString             'gubun
                strAppdate = r2(1).ToString           'date
                strAppno = r2(2).ToString             'no
                nPrice = Val(r2(3).ToString)          'price
                strInstal = r2(4).ToString            'instal
                strCardNo = r2(5).ToString            'cardno
                strAffno = r2(6).ToString             'affnumber
                strCardKind = r2(7).ToString          '카드종류
                strCardOffName = r2(8).ToString       '매입사
                strUnitNo = r2(9).ToString            '단말기번호
                strUserName = r2(10).ToString         '처리자
                m_DB.Close()
                r2.Close()
            Else
                MyMsgBox("로드할 데이타가 존재 하지 않습니다.", "")
                Exit Sub
            End If

            If Val(strGubun) = 0 Then
                strGubun = "결제승인"
            Else
                strGubun = "취소승인"
            End If

            If strInstal = "00" Then strInstal = "일시불"

            If rType = RECEIPT_TYPE.CUSTOMER Then
                If strCardNo.Length = 16 Then
                    strCardNo = Mid(strCardNo, 1, 4) & "-" & Mid(strCardNo, 5, 4) & "-****-" & Mid(strCardNo, 13, 4)
                Else
                    strCardNo = Microsoft.VisualBasic.Left(strCardNo, 8) & "****" & Mid(strCardNo, 13)
                End If
            Else
                If strCardNo.Length = 16 Then
                    strCardNo = Mid(strCardNo, 1, 4) & "-" & Mid(strCardNo, 5, 4) & "-" & Mid(strCardNo, 9, 4) & "-" & Mid(strCardNo, 13, 4)
                Else
                    strCardNo = strCardNo
                End If
            End If

            strAffno = "** 년 ** 월"

            ' The three styles differ only in bEmphasized, bDouble_Height and bDouble_Width:
            ' nomarl has all three 0, [double] sets height and width, and bold sets emphasis and
            ' width.
            Dim nomarl As New PrinterDLL_Net.Printer.TextOptions()
            nomarl.bFont_A_B = 0
            nomarl.bEmphasized = 0
            nomarl.bDouble_Height = 0
            nomarl.bDouble_Width = 0
            nomarl.bUnderline = 0
            nomarl.nJustification = 0
            nomarl.nLineFeed_mm = 0

            Dim [double] As New PrinterDLL_Net.Printer.TextOptions()
            [double].bFont_A_B = 0
            [double].bEmphasized = 0
            [double].bDouble_Height = 1
            [double].bDouble_Width = 1
            [double].bUnderline = 0
            [double].nJustification = 0
            [double].nLineFeed_mm = 0

            Dim bold As New PrinterDLL_Net.Printer.TextOptions()
            bold.bFont_A_B = 0
            bold.bEmphasized = 1
            bold.bDouble_Height = 0
            bold.bDouble_Width = 1
            bold.bUnderline = 0
            bold.nJustification = 0
            bold.nLineFeed_mm = 0

            ' The speed and strobe values come from the g_iAT970* globals and are set before any
            ' text is queued.
            Call print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            ' Each PrnDef_TextPacketSetOptions call governs the strings added after it, which is
            ' why every styled heading is followed by a switch back to nomarl.
            Call print.PrnDef_TextPacketSetOptions([double]) 'box의 sizing은 double로 설정
            Call print.PrnDef_TextPacketAddString("   영 수 증" & vbCrLf)

            Call print.PrnDef_TextPacketSetOptions(nomarl)
            Call print.PrnDef_TextPacketAddString(" " & vbCrLf)
            Call print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            Call print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            Call print.PrnDef_TextPacketSetOptions(bold)
            Call print.PrnDef_TextPacketAddString("    공 급 자" & vbCrLf)

            Call print.PrnDef_TextPacketSetOptions(nomarl)
            Call print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            Call print.PrnDef_TextPacketAddString("공 급 자: " & str공급자 & vbCrLf)
            Call print.PrnDef_TextPacketAddString("사업자NO: " & str사업자NO & vbCrLf)
            Call print.PrnDef_TextPacketAddString("대 표 자: " & str대표자 & vbCrLf)
            Call print.PrnDef_TextPacketAddString("담 당 자: " & str담당자 & vbCrLf)
            Call print.PrnDef_TextPacketAddString("주    소: " & str주소1 & str주소2 & vbCrLf)
            Call print.PrnDef_TextPacketAddString("전화번호: " & str전화번호 & vbCrLf)
            Call print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            ' All three styles share nJustification 0, so headings are positioned with leading
            ' spaces instead of an alignment setting.
            Call print.PrnDef_TextPacketAddString("   CREDIT CARD SLIP   " & vbCrLf)
            Call print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            Call print.PrnDef_TextPacketAddString("구    분: " & strGubun & vbCrLf)
            Call print.PrnDef_TextPacketAddString("카드종류: " & strCardKind & vbCrLf)
            Call print.PrnDef_TextPacketAddString("카드번호: " & strCardNo & vbCrLf)
            Call print.PrnDef_TextPacketAddString("유효기간: " & strAffno & vbCrLf)
            Call print.PrnDef_TextPacketAddString("할부개월: " & strInstal & vbCrLf)
            If OPT_VanKind = 1 Then
                Call print.PrnDef_TextPacketAddString("가맹점NO: " & strUnitNo & vbCrLf)
            ElseIf OPT_VanKind = 2 Then
            End If

            Call print.PrnDef_TextPacketAddString("승인번호: " & strAppno & vbCrLf)
            Call print.PrnDef_TextPacketAddString("승인일시: " & strAppdate & vbCrLf)
            Call print.PrnDef_TextPacketAddString("매 입 사: " & strCardOffName & vbCrLf)
            Call print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
            ' This is the same rounded supply/VAT split as CardPrn_STM; for example, 10000 gives
            ' 9091 and 909.
            Call print.PrnDef_TextPacketAddString("공급가액: " & Format(Val(Math.Round((nPrice / 1.1), 0)), "#,##0.###").PadLeft(22) & vbCrLf)
            Call print.PrnDef_TextPacketAddString("부 가 세: " & Format(Val(nPrice - Math.Round((nPrice / 1.1), 0)), "#,##0.###").PadLeft(22) & vbCrLf)

            Call print.PrnDef_TextPacketSetOptions(bold)
            Call print.PrnDef_TextPacketAddString("합계: " & Format(nPrice, "#,##0.###").PadLeft(10) & vbCrLf)
            Call print.PrnDef_TextPacketSetOptions(nomarl)

            Call print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketSetOptions(bold)
            ' The signature area is always a bold 서명 heading followed by one blank line; there is
            ' no electronic signature check on this path.
            Call print.PrnDef_TextPacketAddString("서명" & vbCrLf)
            Call print.PrnDef_TextPacketSetOptions(nomarl)

            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            If OPT_CardPrtMemo <> "" Then
                Call print.PrnDef_TextPacketAddString(OPT_CardPrtMemo & vbCrLf)
            End If

            Dim strCopy As String = ""
            Select Case rType
                Case RECEIPT_TYPE.CUSTOMER : strCopy = "(고객용)"
                Case RECEIPT_TYPE.STORE : strCopy = "(가맹점용)"
                Case RECEIPT_TYPE.CARD_COMPANY : strCopy = "(카드사용)"
            End Select
            ' The copy label is added without a line break, so the first of the following vbCrLf
            ' strings ends its line.
            Call print.PrnDef_TextPacketAddString(strCopy)

            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)
            Call print.PrnDef_TextPacketAddString(vbCrLf)

            ' Nothing reaches the printer until PrnDef_TextPacketSend;
            ' PrnDef_PrintAndWaitComplete(50) then waits for the job and returns a status code.
            Call print.PrnDef_TextPacketSend()
            ret = print.PrnDef_PrintAndWaitComplete(50)

            ' Codes 1, 2 and 3 each show a message; any other code shows nothing. The Exit Sub in
            ' the first two branches and the fall-through in the third all lead to the same
            ' Finally.
            If 1 = ret Then

                MyMsgBox("No Paper", "")
                Exit Sub

            ElseIf 2 = ret Then

                MyMsgBox("Ack Timerout", "")
                Exit Sub

            ElseIf 3 = ret Then

                MyMsgBox("Response TimeOut", "")

            End If
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' Only the reader and connection need closing here, since this method makes no printer
            ' open or close call.
            If Not r2 Is Nothing Then r2.Close()
            If Not m_DB Is Nothing Then m_DB.Close()
        End Try
    End Sub

#End Region
End Class
