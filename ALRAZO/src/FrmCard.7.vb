' Prints a cash receipt slip for one stored transaction, with one method for each of two receipt
' printers. Both methods take a row key, read that row from the local pdacard table through
' GetSQLReaderLocal, and take the issuer block from the FrmCreditCard_Office_ options when the
' matching 사용 option is "True", or from the gg_sO globals otherwise. Cash_CardPrn_STM drives
' PrinterControl line by line, setting font and alignment before each section, then waits for
' completion and closes the printer. Cash_CardPrn_AT970 fills one text packet on the print object,
' sends it and waits for a status code. If the row is missing, both methods show a message and
' print nothing, and any exception is shown through MyMsgBox.
Imports System.Data.SqlServerCe
Imports System.Threading
Imports System.Data.Common
Imports PrinterDLL_Net

Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the slip on the PrinterControl printer. Only this variant reads cmbTaxType, so only
    ''' here can the amount be split into supply amount and VAT.
    ''' </summary>
    Private Sub Cash_CardPrn_STM(ByVal Code As Integer)

        ' Left as Nothing until GetSQLReaderLocal supplies it, so that the Finally block can tell
        ' whether there is a connection to close.
        Dim cn As SqlCeConnection = Nothing
        ' True only while the printer is open and no close has been issued yet. Finally reads it
        ' to close a printer that was left open by an exception.
        Dim bPrnOpen As Boolean = False

        Dim 승인금액 As Double



        Dim 암호화데이타01() As Byte
        Dim 선택된주류코드 As String = ""
        Dim sResult2 As String = ""
        Dim 암호화데이타02() As Byte = New Byte(2) {}
        Dim i As Integer
        Dim sRes As String
        Dim grs As SqlCeDataReader = Nothing
        Dim sCommand As String = ""

        Dim result As Integer
        Dim str_sVAT As String

        Dim sValue00 As String
        Dim sValue01 As String
        Dim sValue02 As String
        Dim sValue03 As String
        Dim sValue04 As String
        Dim sValue05 As String

        Dim sValue10 As String
        Dim sValue11 As String
        Dim sValue12 As String
        Dim sValue21 As String
        Dim sValue22 As String
        Dim sValue04_1 As String

        Dim msgStr As String
        Dim CardNo As String
        Dim CardNoTemp As String
        Dim intChk As Integer
        Dim intChk2 As Integer
        Dim intTmp As Integer
        Dim strTmp As String
        Dim iRet As Integer
        Dim iPrintChar As Integer
        Dim strCardOffName As String
        Dim str_cardnoxxxxxx As String
        Dim dbl_공급금액 As Double
        Dim dbl_vat As Double


        Dim sBizNo_ As String
        Dim sCEO_ As String
        Dim sAddr1_ As String
        Dim sAddr2_ As String
        Dim sTel01_ As String
        Dim sCompNo_ As String
        Dim sPrintUnitNo As String
        Dim sUnitNo As String

        Dim t_gubun As String
        Dim str_appno As String
        Dim str_appdate As String
        Dim str_appt As String
        Dim dbl_appprice As Double
        Dim dbl_abrate As Double
        Dim str_install As String
        Dim str_cardno As String
        Dim str_cardtel As String
        Dim str_cardseq As String
        Dim str_affno As String
        Dim str_cashflag As String
        Dim str_sendflag As String
        Dim str_cardname As String
        Dim str_cardoffcode As String
        Dim str_cardoffname As String
        Dim str_storeno As String
        Dim str_cancelflag As String
        Dim str_cardinp As String
        Dim str_taxation As String
        Dim str_orgsendflag As String
        Dim str_orgdate As String
        Dim str_orgappno As String
        Dim str_orgcode As String
        Dim str_code As String
        Dim str_cardkind As String
        Dim str_call_flag As String
        Dim str_call_mobile As String
        Dim str_postcheck As String
        Dim str_unitno As String
        Dim 처리자 As String


        '---------------------------------------------------------------------
        ' 카드출력
        '---------------------------------------------------------------------
        Dim str_Print As String = ""
        Dim ByteArr() As Byte = New Byte(2) {}
        Dim iRetstr As Integer


        Dim str_공급자 As String = ""
        Dim str_사업자번호 As String = ""
        Dim str_대표자 As String = ""
        Dim str_담당자 As String = ""
        Dim str_주소1 As String = ""
        Dim str_주소2 As String = ""
        Dim str_전화번호 As String = ""

        ' Each Exit Sub inside this Try still runs the Finally block, so the reader, the
        ' connection and the printer are released on every path.
        Try

            ' The option is compared as the exact text "True". Any other stored value, or a
            ' missing option that falls back to "False", selects the global company fields
            ' instead.
            If GetOptionValue("FrmCreditCard_Office_사용", "False") = "True" Then
                str_공급자 = GetOptionValue("FrmCreditCard_Office_공급자", "")
                str_대표자 = GetOptionValue("FrmCreditCard_Office_대표자", "")
                str_주소1 = GetOptionValue("FrmCreditCard_Office_주소", "")
                ' The office option has only a single address field, so the second address part
                ' stays empty and the printed address line is just the first part.
                str_주소2 = ""
                str_전화번호 = GetOptionValue("FrmCreditCard_Office_전화번호", "")
                str_사업자번호 = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
            Else
                str_공급자 = gg_sOComnm
                str_대표자 = gg_sOCeonm
                str_주소1 = gg_sOAddr1
                str_주소2 = gg_sOAddr2
                str_전화번호 = gg_sOTelno1
                str_사업자번호 = gg_sOCompno
            End If

            ' The staff name on the slip is the logged-in user, not the username column read from
            ' the row.
            str_담당자 = g_sUsername


            sCommand = ""
            sCommand = sCommand & "SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username "
            sCommand = sCommand & " FROM pdacard "
            ' Code is an Integer, so only digits are joined into the WHERE clause. At most the
            ' first matching row is used.
            sCommand = sCommand & " WHERE code = " & Code

            ' Expected to open cn and to leave grs positioned before the first row of the query.
            Call GetSQLReaderLocal(cn, sCommand, grs)

            ' A reader of Nothing, or no row for Code, shows a message and prints nothing.
            If Not grs Is Nothing AndAlso grs.Read() Then

                t_gubun = grs.Item(0).ToString()
                str_appdate = grs.Item(1).ToString()
                str_appno = grs.Item(2).ToString()
                ' Val reads the leading number of the text form, so an empty or non-numeric amount
                ' becomes 0 instead of raising an error.
                dbl_appprice = Val(grs.Item(3).ToString())
                str_install = grs.Item(4).ToString()
                str_cardno = grs.Item(5).ToString()

                str_affno = grs.Item(6).ToString()

                str_cardkind = grs.Item(7).ToString()

                str_cardoffname = grs.Item(8).ToString()
                sUnitNo = grs.Item(9).ToString()

                처리자 = grs.Item(COL_처리자명).ToString()

                ' Index 1 treats the approval amount as VAT-inclusive. It is divided by 1.1 and
                ' rounded with 0 digits, and the VAT is whatever remains. For example, 11000 gives
                ' a supply amount of 10000 and a VAT of 1000.
                If cmbTaxType.SelectedIndex = 1 Then
                    dbl_공급금액 = RoundArith(dbl_appprice / 1.1, 0)
                    dbl_vat = dbl_appprice - dbl_공급금액
                End If

                ' The connection and reader are closed right after the row is copied, so neither
                ' stays open while the slip prints. Finally closes them again on its way out.
                cn.Close()
                grs.Close()

            Else

                MyMsgBox("로드할 데이타가 존재 하지 않습니다.", "")

                Exit Sub


            End If

            ' Only a gubun of 3 gives the cash-cancel heading. Every other value, including an
            ' empty one, gives the plain cash heading.
            If Val(t_gubun) = 3 Then
                msgStr = "현 금 취 소"

            Else
                msgStr = "현 금"
            End If

            ' The String is compared numerically with 0. An affno of "0" picks the
            ' income-deduction label, and any other number picks the expense-proof label.
            If str_affno = 0 Then
                str_cardname = "(소 득 공 제)"
            Else
                str_cardname = "(지 출 증 빙)"
            End If

            ' A gubun of 0 maps to the approval word and any other value maps to the cancel word.
            ' This is a different rule from the heading test above.
            If Val(t_gubun) = 0 Then
                t_gubun = "승인"
            Else
                t_gubun = "취소"
            End If


            ' From here on, bPrnOpen lets Finally close the printer if a later call throws.
            PrinterControl.PrinterOpen()
            bPrnOpen = True


            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)


            ' Every later font, size and alignment call changes the state of the printer, so each
            ' section sets them again before it prints.
            iRet = PrinterControl.PrinterSetFontLang(2013)

            iRet = PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
            iRet = PrinterControl.PrinterSetFontSize(2004, 2000)
            iRet = PrinterControl.PrinterSetAlign(2101)
            ' The heading line and the deduction or proof label both use the larger size and the
            ' alignment set just before them. The text size and alignment are restored after them.
            iRet = PrinterControl.PrinterPrint(msgStr & vbCrLf)
            iRet = PrinterControl.PrinterPrint(str_cardname & vbCrLf)
            iRet = PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
            iRet = PrinterControl.PrinterSetFontSize(2000, 2000)
            iRet = PrinterControl.PrinterSetAlign(2100)
            iRet = PrinterControl.PrinterLineFeed(1)

            ' The issue time is the current clock at printing, while the approval time further
            ' down is the stored appdate.
            iRet = PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)

            iRet = PrinterControl.PrinterSetFontSize(2000, 2000)
            iRet = PrinterControl.PrinterSetAlign(2100)
            iRet = PrinterControl.PrinterPrint("================================" & vbCrLf)

            iRet = PrinterControl.PrinterSetFontSize(2004, 2000)
            iRet = PrinterControl.PrinterSetAlign(2101)
            iRet = PrinterControl.PrinterPrint("공 급 자" & vbCrLf)

            iRet = PrinterControl.PrinterSetFontSize(2000, 2000)
            iRet = PrinterControl.PrinterSetAlign(2100)
            iRet = PrinterControl.PrinterPrint("================================" & vbCrLf)
            iRet = PrinterControl.PrinterPrint("공 급 자: " & str_공급자 & vbCrLf)
            iRet = PrinterControl.PrinterPrint("사업자NO: " & str_사업자번호 & vbCrLf)
            iRet = PrinterControl.PrinterPrint("대 표 자: " & str_대표자 & vbCrLf)
            iRet = PrinterControl.PrinterPrint("담 당 자: " & str_담당자 & vbCrLf)
            iRet = PrinterControl.PrinterPrint("주    소: " & str_주소1 & str_주소2 & vbCrLf)
            iRet = PrinterControl.PrinterPrint("전화번호: " & str_전화번호 & vbCrLf)
            iRet = PrinterControl.PrinterPrint("================================" & vbCrLf)

            iRet = PrinterControl.PrinterSetAlign(2101)
            iRet = PrinterControl.PrinterSetFontSize(2004, 2000)
            iRet = PrinterControl.PrinterPrint("승 인 정 보" & vbCrLf)

            iRet = PrinterControl.PrinterSetFontSize(2000, 2000)
            iRet = PrinterControl.PrinterSetAlign(2100)
            iRet = PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' The cardno column is printed as the user information line without any masking.
            iRet = PrinterControl.PrinterPrint("사용자정보: " & str_cardno & vbCrLf)

            iRet = PrinterControl.PrinterPrint("승인  일시: " & str_appdate & vbCrLf)
            ' Index 0 prints a single amount line. Any other index prints supply amount, VAT and
            ' total, and it relies on the split computed while the row was read.
            If cmbTaxType.SelectedIndex = 0 Then
                iRet = PrinterControl.PrinterPrint("승인  금액: " & Format(dbl_appprice, "#,##0") & vbCrLf)
            Else
                iRet = PrinterControl.PrinterPrint("거래  금액: " & Format(dbl_공급금액, "#,##0") & vbCrLf)
                iRet = PrinterControl.PrinterPrint("부  가  세: " & Format(dbl_vat, "#,##0") & vbCrLf)
                iRet = PrinterControl.PrinterPrint("합      계: " & Format(dbl_appprice, "#,##0") & vbCrLf)
            End If

            iRet = PrinterControl.PrinterPrint("승인  번호: " & str_appno & vbCrLf)

            iRet = PrinterControl.PrinterPrint("================================" & vbCrLf)

            iRet = PrinterControl.PrinterSetAlign(2101)
            iRet = PrinterControl.PrinterPrint("현금영수증문의사항" & vbCrLf)
            iRet = PrinterControl.PrinterSetAlign(2100)

            iRet = PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            iRet = PrinterControl.PrinterPrint("상담전화 : 1544-2020 " & vbCrLf)
            iRet = PrinterControl.PrinterPrint("인 터 넷 : http://현금영수증.kr" & vbCrLf)
            iRet = PrinterControl.PrinterPrint("================================" & vbCrLf)


            ' An empty memo option adds no line at all, not even a blank one.
            If OPT_CardPrtMemo <> "" Then
                iRet = PrinterControl.PrinterPrint(OPT_CardPrtMemo & vbCrLf)
            End If

            ' Feeds the configured number of blank lines. Val turns a missing or non-numeric
            ' option into 0, so no feed is done in that case.
            iRet = PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank)))

            ' The result of this wait, not of the earlier print calls, decides which message, if
            ' any, is shown below.
            iRet = PrinterControl.PrinterWaitComplete()

            PrinterControl.PrinterSetFontLang(2013)

            ' Every wait result closes the printer. 1017 and 1018 also tell the user
            ' that paper is out or the printer is overheated.
            bPrnOpen = False
            If iRet = 999 Then
                PrinterControl.PrinterClose()
            ElseIf iRet = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf iRet = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If


            ' This leaves through Finally with bPrnOpen already False, so the printer is not
            ' closed a second time.
            Exit Sub


        Catch ex As Exception

            ' Errors from the database or the printer calls end up here. The slip may then be only
            ' partly printed.
            MyMsgBox(ex.Message, "")
            Exit Sub

        Finally
            ' Reader and connection are closed again here, which covers exits after an exception
            ' and the missing-row path.
            If Not grs Is Nothing Then grs.Close()
            If Not cn Is Nothing Then cn.Close()
            If bPrnOpen Then PrinterControl.PrinterClose()


        End Try


    End Sub

    ''' <summary>
    ''' Prints the same slip on the printer reached through the print object, using a text packet
    ''' that is sent as one unit. The tax split is never applied, so the single approval amount is
    ''' always printed.
    ''' </summary>
    Private Sub Cash_CardPrn_AT970(ByVal Code As Integer)

        Dim cn As SqlCeConnection = Nothing

        Dim 승인금액 As Double


        Dim 암호화데이타01() As Byte
        Dim 선택된주류코드 As String = ""
        Dim sResult2 As String = ""
        Dim 암호화데이타02() As Byte = New Byte(2) {}
        Dim i As Integer

        Dim grs As SqlCeDataReader = Nothing
        Dim sCommand As String = ""

        Dim result As Integer

        Dim msgStr As String


        Dim iRet As Integer
        Dim iPrintChar As Integer
        Dim strCardOffName As String


        Dim sBizNo_ As String
        Dim sCEO_ As String
        Dim sAddr1_ As String
        Dim sAddr2_ As String
        Dim sTel01_ As String
        Dim sCompNo_ As String
        Dim sPrintUnitNo As String
        Dim sUnitNo As String

        Dim t_gubun As String
        Dim str_appno As String
        Dim str_appdate As String
        Dim str_appt As String
        Dim dbl_appprice As Double
        Dim dbl_abrate As Double
        Dim str_install As String
        Dim str_cardno As String
        Dim str_cardtel As String
        Dim str_cardseq As String
        Dim str_affno As String
        Dim str_cashflag As String
        Dim str_sendflag As String
        Dim str_cardname As String
        Dim str_cardoffcode As String
        Dim str_cardoffname As String
        Dim str_storeno As String
        Dim str_cancelflag As String
        Dim str_cardinp As String
        Dim str_taxation As String
        Dim str_orgsendflag As String
        Dim str_orgdate As String
        Dim str_orgappno As String
        Dim str_orgcode As String
        Dim str_code As String
        Dim str_cardkind As String
        Dim str_call_flag As String
        Dim str_call_mobile As String
        Dim str_postcheck As String
        Dim str_unitno As String
        Dim 처리자 As String


        '---------------------------------------------------------------------
        ' 카드출력
        '---------------------------------------------------------------------
        Dim str_공급자 As String = ""
        Dim str_사업자번호 As String = ""
        Dim str_대표자 As String = ""
        Dim str_담당자 As String = ""
        Dim str_주소1 As String = ""
        Dim str_주소2 As String = ""
        Dim str_전화번호 As String = ""

        Try

            ' The issuer fields follow the same option rule as the other variant, so both printers
            ' show the same issuer block.
            If GetOptionValue("FrmCreditCard_Office_사용", "False") = "True" Then
                str_공급자 = GetOptionValue("FrmCreditCard_Office_공급자", "")
                str_대표자 = GetOptionValue("FrmCreditCard_Office_대표자", "")
                str_주소1 = GetOptionValue("FrmCreditCard_Office_주소", "")
                str_주소2 = ""
                str_전화번호 = GetOptionValue("FrmCreditCard_Office_전화번호", "")
                str_사업자번호 = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
            Else
                str_공급자 = gg_sOComnm
                str_대표자 = gg_sOCeonm
                str_주소1 = gg_sOAddr1
                str_주소2 = gg_sOAddr2
                str_전화번호 = gg_sOTelno1
                str_사업자번호 = gg_sOCompno
            End If

            str_담당자 = g_sUsername

            sCommand = ""
            sCommand = sCommand & "SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username "
            sCommand = sCommand & " FROM pdacard "
            sCommand = sCommand & " WHERE code = " & Code

            ' As in the other variant, cn and grs are expected to come back filled. A Nothing
            ' reader or an empty result shows the no-data message.
            Call GetSQLReaderLocal(cn, sCommand, grs)

            If Not grs Is Nothing AndAlso grs.Read() Then

                t_gubun = grs.Item(0).ToString()
                str_appdate = grs.Item(1).ToString()
                str_appno = grs.Item(2).ToString()
                dbl_appprice = Val(grs.Item(3).ToString())
                str_install = grs.Item(4).ToString()
                str_cardno = grs.Item(5).ToString()

                str_affno = grs.Item(6).ToString()

                str_cardkind = grs.Item(7).ToString()

                str_cardoffname = grs.Item(8).ToString()
                sUnitNo = grs.Item(9).ToString()

                처리자 = grs.Item(COL_처리자명).ToString()

                ' The connection and reader are closed before the packet is built, so printer
                ' waits never hold the database open.
                cn.Close()
                grs.Close()

            Else

                MyMsgBox("로드할 데이타가 존재 하지 않습니다.", "")

                Exit Sub


            End If

            ' Here the deduction or proof label is appended to the same heading string, so both
            ' are printed on one double-size line.
            If Val(t_gubun) = 3 Then
                msgStr = "현금취소"

            Else
                msgStr = "현금"
            End If

            ' The same numeric test on affno as in the other variant: "0" means the
            ' income-deduction label.
            If str_affno = 0 Then
                msgStr = msgStr & " (소득공제)"
            Else
                msgStr = msgStr & " (지출증빙)"
            End If

            If Val(t_gubun) = 0 Then
                t_gubun = "승인"
            Else
                t_gubun = "취소"
            End If


            ' Every options object sets nJustification to 0, so the headings further down are
            ' shifted by leading spaces instead of by alignment.
            Dim 문자속성_폰트A As Printer.TextOptions = New Printer.TextOptions With {.bFont_A_B = 0, .bEmphasized = 0, .bDouble_Height = 0, .bDouble_Width = 0, .bUnderline = 0, .nJustification = 0, .nLineFeed_mm = 0}
            ' Sets both double height and double width. It is used only for the top heading line.
            Dim 문자속성_폰트A_두배폭 As Printer.TextOptions = New Printer.TextOptions With {.bFont_A_B = 0, .bEmphasized = 0, .bDouble_Height = 1, .bDouble_Width = 1, .bUnderline = 0, .nJustification = 0, .nLineFeed_mm = 0}
            ' Emphasized and double width, but normal height. It is used for the two section
            ' headings.
            Dim 문자속성_폰트A_두배폭_굵은체 As Printer.TextOptions = New Printer.TextOptions With {.bFont_A_B = 0, .bEmphasized = 1, .bDouble_Height = 0, .bDouble_Width = 1, .bUnderline = 0, .nJustification = 0, .nLineFeed_mm = 0}

            ' Passes the speed and strobe values held in globals before any text is queued.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)


            ' Options apply to the strings added after them, until the next SetOptions call.
            print.PrnDef_TextPacketSetOptions(문자속성_폰트A_두배폭)

            print.PrnDef_TextPacketAddString(msgStr & vbCrLf)

            print.PrnDef_TextPacketSetOptions(문자속성_폰트A)

            ' A line holding a single space separates the heading from the body. Regular font is
            ' set just before it.
            print.PrnDef_TextPacketAddString(" " & vbCrLf)


            print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)

            print.PrnDef_TextPacketAddString("================================" & vbCrLf)


            print.PrnDef_TextPacketSetOptions(문자속성_폰트A_두배폭_굵은체)

            ' The leading spaces center the bold heading by hand, because justification is fixed
            ' at 0.
            print.PrnDef_TextPacketAddString("    공 급 자" & vbCrLf)

            print.PrnDef_TextPacketSetOptions(문자속성_폰트A)

            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketAddString("공 급 자: " & str_공급자 & vbCrLf)
            print.PrnDef_TextPacketAddString("사업자NO: " & str_사업자번호 & vbCrLf)
            print.PrnDef_TextPacketAddString("대 표 자: " & str_대표자 & vbCrLf)
            print.PrnDef_TextPacketAddString("담 당 자: " & str_담당자 & vbCrLf)
            print.PrnDef_TextPacketAddString("주    소: " & str_주소1 & str_주소2 & vbCrLf)
            print.PrnDef_TextPacketAddString("전화번호: " & str_전화번호 & vbCrLf)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)


            print.PrnDef_TextPacketSetOptions(문자속성_폰트A_두배폭_굵은체)
            print.PrnDef_TextPacketAddString("  승 인 정 보" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(문자속성_폰트A)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketAddString("사용자정보: " & str_cardno & vbCrLf)
            print.PrnDef_TextPacketAddString("승인  일시: " & str_appdate & vbCrLf)

            ' Unlike the other variant, the amount is printed as one line whatever tax type is
            ' selected.
            print.PrnDef_TextPacketAddString("승인  금액: " & Format(dbl_appprice, "#,##0") & vbCrLf)

            print.PrnDef_TextPacketAddString("승인  번호: " & str_appno & vbCrLf)

            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            ' This heading stays in the regular font and is only shifted right with spaces.
            print.PrnDef_TextPacketAddString("       현금영수증문의사항" & vbCrLf)
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)

            print.PrnDef_TextPacketAddString("상담전화 : 1544-2020 " & vbCrLf)
            print.PrnDef_TextPacketAddString("인 터 넷 : http://현금영수증.kr" & vbCrLf)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)


            ' As in the other variant, an empty memo option adds nothing to the packet.
            If OPT_CardPrtMemo <> "" Then
                print.PrnDef_TextPacketAddString(OPT_CardPrtMemo & vbCrLf)
            End If


            ' Seven fixed empty lines feed the paper out. The OPT_PrtBlank option is not read
            ' here.
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)

            ' Nothing is printed before the packet is sent. If an exception is thrown while the
            ' packet is being filled, nothing is sent.
            print.PrnDef_TextPacketSend()

            ' Waits with an argument of 50 and returns a status code. Codes 1 to 3 are reported
            ' below.
            iRet = print.PrnDef_PrintAndWaitComplete(50)

            ' Any status code other than 1, 2 or 3 finishes without a message.
            If iRet = 1 Then

                MyMsgBox("No Paper", "")
            ElseIf iRet = 2 Then

                MyMsgBox("Ack Timerout", "")
            ElseIf iRet = 3 Then
                MyMsgBox("Response TimeOut", "")

            End If


            Exit Sub


        Catch ex As Exception

            MyMsgBox(ex.Message, "")
            Exit Sub

        Finally
            ' Only the reader and the connection need releasing here. This variant has no printer
            ' open flag to check.
            If Not grs Is Nothing Then grs.Close()
            If Not cn Is Nothing Then cn.Close()


        End Try


    End Sub

End Class
