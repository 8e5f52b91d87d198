Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports Bluebird.BIP.Printer
Imports ALRAZO.modSTMCardReader


Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one credit card slip for the pdacard row whose code equals Code. It loads the row and
    ''' takes the business header from the office options or the global company fields. It masks the
    ''' card number on the customer copy, then prints the header, the card details, the supply
    ''' amount and VAT, the signature line, an optional memo and the copy label. rType decides both
    ''' the masking and the label. bRePrint, True by default, only affects whether the stored
    ''' signature bitmap is printed.
    ''' </summary>
    Private Sub CardPrn_1300(ByVal Code As Integer, ByVal rType As ALRAZO.FrmCard.RECEIPT_TYPE, Optional ByVal bRePrint As Boolean = True)


        ' Created before Try so the Finally block can always wait for and close the printer, even
        ' when the method leaves early.
        Dim Printer1 As New Bluebird.BIP.Printer.Printer
        Dim gcON As System.Data.SqlServerCe.SqlCeConnection = Nothing

        Dim sPrtText As String
        Dim lBoldValue As Long

        Dim sDate As String
        Dim sAppNum As String
        Dim sTerm As String
        Dim dPriceNo As Double
        Dim sGalbu As String
        Dim sCardNum As String
        Dim sYooHyo As String
        Dim sCardKind As String
        Dim sCardBuyCoName As String

        Dim rs As System.Data.SqlServerCe.SqlCeDataReader = Nothing
        Dim sSql As String
        sSql = ""


        Dim sCardSaleCoName As String = ""
        Dim sMjbal As String = ""
        Dim sMjdae As String = ""
        Dim sCard20 As String = ""
        Dim sMjdam As String = ""
        Dim sMjtel As String = ""
        Dim sMjNo As String = ""
        Dim 처리자명 As String = ""
        '가맹점번호
        Dim sDangNo As String
        Dim sRowUserName As String

        Try

            ' The option is compared as the text "True", the form BtnSave2_Click writes through
            ' CStr(Boolean). The office path leaves sCard20 empty, so the address line then holds
            ' only the saved office address.
            If GetOptionValue("FrmCreditCard_Office_사용", "False") = "True" Then
                sMjbal = GetOptionValue("FrmCreditCard_Office_공급자", "")
                sMjdae = GetOptionValue("FrmCreditCard_Office_대표자", "")
                sMjdam = GetOptionValue("FrmCreditCard_Office_주소", "")
                sCard20 = ""
                sMjtel = GetOptionValue("FrmCreditCard_Office_전화번호", "")
                sMjNo = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
            Else
                sMjbal = gg_sOComnm
                sMjdae = gg_sOCeonm
                sMjdam = gg_sOAddr1
                sCard20 = gg_sOAddr2
                sMjtel = gg_sOTelno1
                sMjNo = gg_sOCompno
            End If

            처리자명 = g_sUsername
            ' The staff line on the slip comes from the current login name in g_sUsername, not
            ' from the username column or the saved office contact.
            sSql = ""
            sSql &= "SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username "
            sSql &= " FROM pdacard "
            sSql &= " WHERE code = " & Code

            ' The column order in this SELECT fixes the rs(0)..rs(9) indexes read below, so adding
            ' or reordering columns shifts every field.
            Call GetSQLReaderLocal(gcON, sSql, rs)

            ' A missing row shows a message and leaves. Exit Sub still runs Finally, so the
            ' printer is still waited on and closed.
            If rs IsNot Nothing AndAlso rs.Read() Then
                sGalbu = rs(0).ToString
                sDate = rs(1).ToString
                sAppNum = rs(2).ToString
                ' Val returns 0 for empty or non-numeric text, so a bad amount prints as 0 with 0
                ' VAT.
                dPriceNo = Val(rs(3).ToString)
                sCardNum = rs(4).ToString
                sYooHyo = rs(5).ToString
                sTerm = rs(6).ToString
                sTerm = "** 년 ** 월"
                sCardKind = rs(7).ToString
                sCardBuyCoName = rs(8).ToString
                sDangNo = rs(9).ToString
                sRowUserName = rs(COL_처리자명).ToString
                ' Closed as soon as the row is copied into locals. Finally closes both again for
                ' paths that throw or leave early.
                gcON.Close()
                rs.Close()
            Else
                Call MyMsgBox("로드할 데이타가 존재 하지 않습니다.", "")
                Exit Sub
            End If

            Dim sKubun As String
            ' The raw gubun text is kept before sGalbu is overwritten with a label, because the
            ' signature-history key is the approval number plus this raw value. For example,
            ' approval 12345678 with gubun 0 gives the key 123456780.
            sKubun = sGalbu

            ' Val of the gubun text: 0 labels the slip as a payment approval, and any other value
            ' prints the cancel label.
            If Val(sGalbu) = 0 Then
                sGalbu = "결제승인"
            Else
                sGalbu = "취소승인"
            End If
            ' The install column is read into sCardNum; "00" prints as lump sum under the
            ' instalment line, and any other value prints as stored.
            If sCardNum = "00" Then sCardNum = "일시불"

            ' On the customer copy a 16-digit number keeps groups 1, 2 and 4 and hides group 3:
            ' 1234567812345678 becomes 1234-5678-****-5678. Other lengths keep the first 8
            ' characters, insert **** and resume at character 13, so a 15-character number loses
            ' characters 9 to 12.
            If rType = ALRAZO.FrmCard.RECEIPT_TYPE.CUSTOMER Then
                If sYooHyo.Length = 16 Then
                    sYooHyo = Mid(sYooHyo, 1, 4) & "-" & Mid(sYooHyo, 5, 4) & "-****-" & Mid(sYooHyo, 13, 4)
                Else
                    sYooHyo = Microsoft.VisualBasic.Left(sYooHyo, 8) & "****" & Mid(sYooHyo, 13)
                End If
            Else
                ' Store and card-company copies print the full number, grouped by four only when
                ' it has exactly 16 characters.
                If sYooHyo.Length = 16 Then
                    sYooHyo = Mid(sYooHyo, 1, 4) & "-" & Mid(sYooHyo, 5, 4) & "-" & Mid(sYooHyo, 9, 4) & "-" & Mid(sYooHyo, 13, 4)
                Else
                    sYooHyo = sYooHyo
                End If
            End If


            ' The expiry line always prints this placeholder, whatever the stored row holds.
            sTerm = "** 년 ** 월"

            ' OPT_PrtBold is compared as text. lBoldValue becomes the base attribute for most
            ' PrintText calls, and the section titles add fixed offsets to it so the bold setting
            ' carries into them.
            If OPT_PrtBold = "True" Then
                lBoldValue = 1
            Else
                lBoldValue = 0
            End If

            'init
            If Printer1.Open(0) = False Then '0 = BT_PRINTER
                'error log
                MyMsgBox("Open Error", "")
                Exit Sub
            End If

            ' Density, line spacing and font are set once, after Open succeeds and before any text
            ' is sent.
            Printer1.SetDensity(4)
            Printer1.SetLineSpacing(24)
            Printer1.RegisterFontType(2)

            sPrtText = "영 수 증" & vbCrLf
            Printer1.PrintText(sPrtText, 58)
            sPrtText = " " & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "================================" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "   공  급  자   " & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue + 8, UInteger))
            sPrtText = "================================" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "공 급 자: " & sMjbal & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "사업자NO: " & sMjNo & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "대 표 자: " & sMjdae & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "담 당 자: " & 처리자명 & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "주    소: " & sMjdam & sCard20 & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "전화번호: " & sMjtel & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))

            sPrtText = "================================" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "   CREDIT CARD SLIP   " & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue + 7, UInteger))
            sPrtText = "================================" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "구    분: " & sGalbu & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "카드종류: " & sCardKind & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "카드번호: " & sYooHyo & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))

            sPrtText = "유효기간: " & sTerm & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))

            sPrtText = "할부개월: " & sCardNum & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))

            ' The merchant number line is printed only for the KOCES VAN kind; FIRST_DATA and
            ' every other kind skip it.
            If OPT_VanKind = VAN_KIND.KOCES Then
                sPrtText = "가맹점NO: " & sDangNo & vbCrLf
                Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            ElseIf OPT_VanKind = VAN_KIND.FIRST_DATA Then
            End If

            sPrtText = "승인번호: " & sAppNum & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "승인일시: " & sDate & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "매 입 사: " & sCardBuyCoName & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))

            sPrtText = "--------------------------------" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            Dim 공급가액 As Double
            Dim 부가세 As Double

            ' Tax type index 0 prints the whole price as supply amount with 0 VAT. Otherwise VAT
            ' is backed out at 10%: 11000 gives 10000 plus 1000, and 10000 gives
            ' Math.Round(9090.9) = 9091 plus 909. Math.Round rounds exact halves to even.
            If cmbTaxType.SelectedIndex = 0 Then
                공급가액 = dPriceNo
            Else
                공급가액 = Math.Round(dPriceNo / 1.1, 0)
            End If
            부가세 = dPriceNo - 공급가액

            ' Amounts get thousands separators and up to three decimals, then are right-aligned in
            ' 22 characters, so 10000 becomes "10,000" preceded by 16 spaces.
            sPrtText = "공급가액: " & Format(공급가액, "#,##0.###").PadLeft(22) & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "부 가 세: " & Format(부가세, "#,##0.###").PadLeft(22) & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "합계: " & Format(dPriceNo, "#,##0.###").PadLeft(COL_처리자명) & vbCrLf
            Printer1.PrintText(sPrtText, CType(8, UInteger))
            sPrtText = "================================" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            Dim bRet As Boolean
            '12-06 전자서명 옵션 추가
            bRet = GetSignHistory(sAppNum & sKubun)
            ' A missing option counts as "True", so e-signature handling is on unless it was saved
            ' as off. With it off, only the blank signature label prints.
            If GetOptionValue("CARD전자서명사용", "True") = "True" Then
                ' The bitmap is printed only when \Sign.bmp exists in the root folder, the history
                ' holds the key, and this is not a reprint. And evaluates all three parts.
                If IO.File.Exists("\Sign.bmp") And bRet <> False And bRePrint = False Then
                    sPrtText = "서명  " & vbCrLf
                    Printer1.PrintText(sPrtText, CType(8, UInteger))
                    Printer1.PrintBitmap("\Sign.bmp", 0)
                ElseIf bRet <> False Then
                    sPrtText = "서명:전자서명함" & vbCrLf
                    Printer1.PrintText(sPrtText, CType(8, UInteger))
                Else
                    sPrtText = "서명  " & vbCrLf
                    Printer1.PrintText(sPrtText, CType(8, UInteger))
                End If
            Else
                sPrtText = "서명  " & vbCrLf
                Printer1.PrintText(sPrtText, CType(8, UInteger))
            End If
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "================================" & vbCrLf
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            If OPT_CardPrtMemo <> "" Then
                sPrtText = OPT_CardPrtMemo & vbCrLf
                Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            End If

            Dim sPrint As String
            sPrint = ""
            ' The copy label is chosen by rType, and any other value leaves it empty. It is
            ' printed without a line break, and the seven blank lines that follow use attribute 0.
            Select Case rType
                Case RECEIPT_TYPE.CUSTOMER
                    sPrint = "(고객용)"
                Case RECEIPT_TYPE.STORE
                    sPrint = "(가맹점용)"
                Case RECEIPT_TYPE.CARD_COMPANY
                    sPrint = "(카드사용)"
            End Select

            sPrtText = sPrint
            Printer1.PrintText(sPrtText, CType(lBoldValue, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))
            sPrtText = "" & vbCrLf
            Printer1.PrintText(sPrtText, CType(0, UInteger))


        Catch ex As System.Exception
            ' Any exception, including one from the printer, is shown as a message; printing stops
            ' there, but Finally still closes everything.
            MyMsgBox(ex.Message, "")
        Finally
            ' Runs on success, on error and on each Exit Sub. WaitUntilPrintEnd blocks until
            ' queued output finishes, and only then is the printer closed.
            If rs IsNot Nothing Then rs.Close()
            If gcON IsNot Nothing Then gcON.Close()
            Printer1.WaitUntilPrintEnd()
            Printer1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Forwards to the main handler so both buttons share one behavior; the same holds for the next
    ''' two handlers.
    ''' </summary>
    Private Sub BtnMainClose2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnMainClose_Click(sender, e)
    End Sub

    Private Sub BtnMainPrt2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnMainPrt_Click(sender, e)
    End Sub

    Private Sub BtnSendData2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnSendData_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Index 0 is card mode: card number input is disabled, the instalment controls show, and tax
    ''' type can be chosen. Any other index switches to the user-number entry with the second type
    ''' combo.
    ''' </summary>
    Private Sub CmbGubun_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbGubun.SelectedIndexChanged

        If CmbGubun.SelectedIndex = 0 Then
            Me.TxtCardNO.Enabled = False
            Me.Label10.Text = "카드번호"
            Me.Panel18.Visible = True
            Me.CmbInstallment.Visible = True
            Me.Panel1.Visible = False
            Me.CmbGubun2.Visible = False
            Me.cmbTaxType.Enabled = True
        Else
            '2023년 11월 13일

            If Not CachCardUse() Then
                MyMsgBox("현금영수증 기능 사용을 원하시면 샘플소프트 1500-0000 으로 연락바랍니다.", g_sProjectName)
                CmbGubun.SelectedIndex = 0
                Exit Sub
            End If

            Me.TxtCardNO.Enabled = True
            Me.Label10.Text = "사용자번호"
            Me.Panel18.Visible = False
            Me.CmbInstallment.Visible = False
            Me.Panel1.Visible = True
            Me.CmbGubun2.Visible = True

        End If
        ' Both branches end by clearing the inputs and reloading the approval list for the
        ' selected mode.
        TxtReset()
        Search_Applist()
    End Sub

    ''' <summary>
    ''' Tests whether the local pdacard table accepts a row with gubun 2 by inserting a fixed probe
    ''' row and deleting it again. It returns True only when both statements succeed, and False on
    ''' any failure or exception. If the delete fails, the probe row stays in the table.
    ''' </summary>
    Private Function CachCardUse() As Boolean
        Try


            Dim sSql As String
            sSql = ""
            sSql &= " INSERT INTO pdacard ( "
            sSql &= " gubun "
            sSql &= ", appdate "
            sSql &= ", appno "
            sSql &= ", appprice "
            sSql &= ", install "
            sSql &= ", cardno "
            sSql &= ", affno "
            sSql &= ", cardkind "
            sSql &= ", cardoffname "
            sSql &= ", unitno "
            sSql &= ", usercode "
            sSql &= ", username "
            sSql &= ") "
            sSql &= " VALUES ("
            sSql &= " 2 "
            sSql &= ", 'test'"
            sSql &= ", '0000000000' "
            sSql &= ", 0"
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ", '' "
            sSql &= ")"

            If Not SQLExcuteLocal(sSql) Then
                Return False
            End If

            sSql = ""
            ' Deletes by the probe's literal appno and appdate values, which removes the probe row
            ' along with any other row that carries them.
            sSql &= " DELETE FROM pdacard WHERE appno = '0000000000' AND appdate = 'test' "

            If Not SQLExcuteLocal(sSql) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub TxtCardNO_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardNO.GotFocus
        ' Each time the card number box gains focus, the soft input panel flips state, so focus
        ' arriving twice hides it again.
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub PicOpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicOpt.Click

        Me.TxtNum01.Text = GetOptionValue("FrmCreditCard_Office_공급자", "")
        Me.TxtNum02.Text = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
        Me.TxtNum03.Text = GetOptionValue("FrmCreditCard_Office_대표자", "")
        Me.TxtNum04.Text = GetOptionValue("FrmCreditCard_Office_담당자", "")
        Me.TxtNum05.Text = GetOptionValue("FrmCreditCard_Office_주소", "")
        Me.TxtNum06.Text = GetOptionValue("FrmCreditCard_Office_전화번호", "")
        ' CBool needs the stored text to be a Boolean literal such as the "True"/"False" that
        ' BtnSave2_Click writes; other text throws.
        ChkOfficeUse.Checked = CBool(GetOptionValue("FrmCreditCard_Office_사용", "False"))
        chkESignUse.Checked = CBool(GetOptionValue("CARD전자서명사용", "True"))
        ' The panel offset is scaled by g_dMulty and truncated by Int: with 1.5 the position is
        ' (22, 91).
        PnlOffice.Location = New System.Drawing.Point(CInt(Int(15 * g_dMulty)), CInt(Int(61 * g_dMulty)))
        PnlOffice.Visible = True
    End Sub

    ''' <summary>
    ''' Saves every office field and both check boxes as option text; CardPrn_1300 reads them back
    ''' on the next print.
    ''' </summary>
    Private Sub BtnSave2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave2.Click
        SetOptionValue("FrmCreditCard_Office_공급자", Me.TxtNum01.Text)
        SetOptionValue("FrmCreditCard_Office_사업자NO", Me.TxtNum02.Text)
        SetOptionValue("FrmCreditCard_Office_대표자", Me.TxtNum03.Text)
        SetOptionValue("FrmCreditCard_Office_담당자", Me.TxtNum04.Text)
        SetOptionValue("FrmCreditCard_Office_주소", Me.TxtNum05.Text)
        SetOptionValue("FrmCreditCard_Office_전화번호", Me.TxtNum06.Text)
        SetOptionValue("FrmCreditCard_Office_사용", CStr(ChkOfficeUse.Checked))
        SetOptionValue("CARD전자서명사용", CStr(chkESignUse.Checked))

        MsgBox("저장되었습니다.")
        PnlOffice.Visible = False
    End Sub

    Private Sub BtnCancle2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancle2.Click
        PnlOffice.Visible = False
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        '08-30 정품인증요청 
        '2015-01-30 수정 정품인증
        Dim dlgRes As DialogResult = MessageBox.Show("정말 정품인증 처리를 진행하시겠습니까?", "정품인증", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        ' Button2 is the default, so pressing Enter answers No and returns before the registration
        ' dialog opens. App code "080" is the same code WebNavigate sends.
        If dlgRes = Windows.Forms.DialogResult.No Then Exit Sub
        Dim oFrm As FrmAppRegist = New FrmAppRegist()
        oFrm.AppCode = "080"
        oFrm.ShowDialog()
    End Sub

    Private Sub WebNavigate()
        ' Once g_bCardLicensed is set, later calls return at once without contacting the server.
        If g_bCardLicensed Then Exit Sub

        Dim strResult As String

        Dim reader As IO.StreamReader
        Dim request As Net.HttpWebRequest
        Dim response As Net.HttpWebResponse

        Dim sParam As String = ""

        ' The check sends the device ID and app code 080 as query parameters of a GET request.
        sParam &= "parm_user_mac=" & DeviceManager.GetDeviceID
        sParam &= "&parm_app_code=080"

        Dim gURL As String = "http://vendor.example/html/ProgramRegist/loginProcess.php?"
        gURL &= sParam
        request = DirectCast(Net.WebRequest.Create(gURL), Net.HttpWebRequest)

        Try
            ' If no response arrives, the form is treated as licensed and the method returns
            ' without disabling anything.
            response = DirectCast(request.GetResponse(), Net.HttpWebResponse)
        Catch ex As Exception
            g_bCardLicensed = True 'take skip login CHG 9.8
            Return
        End Try

        reader = New IO.StreamReader(response.GetResponseStream())

        strResult = reader.ReadToEnd()

        reader.Close()
        response.Close()

        ' The body is read as key=value pairs separated by ';'. Only ret = "2" marks the device
        ' licensed. Any other value, including a missing key, disables sending and printing and
        ' enables the registration menu.
        Dim sReturn As String = GetParmData(strResult, "ret")
        Select Case sReturn
            Case "2"
                g_bCardLicensed = True
            Case Else
                MessageBox.Show("정품인증후 [신용카드 결제]기능을 사용하실 수 있습니다.", "정품인증 요청")
                Me.BtnSendData.Enabled = False
                Me.BtnMainPrt.Enabled = False
                Me.MenuItem1.Enabled = True
                Exit Sub
        End Select
    End Sub

    Private Function GetParmData(ByVal sParam As String, ByVal sKey As String) As String
        ' Returns the text between "key=" and the next ';' or the end of the string. For
        ' "ok=1;ret=2;x=3" and key ret: nParm=5, nNext=10, nBegin=9 and length 1, which gives "2".
        ' A missing key returns "".
        Dim nParm As Integer = sParam.IndexOf(sKey & "=")
        If nParm = -1 Then
            Return ""
        End If
        Dim nNext As Integer = sParam.IndexOf(";", nParm + 1)
        If nNext = -1 Then
            nNext = sParam.Length
        End If
        Dim nBegin As Integer = nParm + sKey.Length + 1
        Dim nEnd As Integer = nNext - nBegin
        Return sParam.Substring(nBegin, nEnd)
    End Function

    Private Sub cmbTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxType.SelectedIndexChanged
        ' Red marks index 0 (no VAT split on the slip) and blue marks every other tax type.
        If cmbTaxType.SelectedIndex = 0 Then
            Me.cmbTaxType.BackColor = Color.Red
        Else
            Me.cmbTaxType.BackColor = Color.Blue
        End If
        ' Index changes made while the form is hidden, such as while restoring the saved value,
        ' are not written back to the options.
        If Visible = False Then Exit Sub
        SetOptionValue("CARD과면세구분", CStr(cmbTaxType.SelectedIndex))
    End Sub

    Public Sub SetFormMode(ByVal price As Double, ByVal setInx As Integer, Optional ByVal Frm As Windows.Forms.Form = Nothing)
        ' A setInx of 0 leaves the previously chosen m_CmbGubunIndex unchanged. A non-null Frm
        ' must be a FrmInputPayIn, because CType throws for any other form type.
        m_InputPayPrice = price
        If setInx <> 0 Then
            m_CmbGubunIndex = setInx
        End If

        If Frm IsNot Nothing Then
            m_calledform = CType(Frm, FrmInputPayIn)
        End If
    End Sub

    ''' <summary>
    ''' Posts the merchant number, approval number, approval type and app code 081 as a
    ''' form-urlencoded body.
    ''' </summary>
    Private Sub CardResultLogToWeb(ByVal dpt_no As String, ByVal appv_no As String, ByVal appv_type As String)
        Dim appcode As String = "081"
        ' Appending "" turns a Nothing argument into an empty string before escaping, so null
        ' values are sent as empty fields.
        Dim gURL As String = "dpt_no=" & Uri.EscapeDataString(dpt_no & "")
        gURL &= "&appv_no=" & Uri.EscapeDataString(appv_no & "")
        gURL &= "&appv_type=" & Uri.EscapeDataString(appv_type & "")
        gURL &= "&app_code=" & Uri.EscapeDataString(appcode)

        Dim request As Net.HttpWebRequest

        ' Every failure, including the 10-second timeout, is silently ignored, so logging never
        ' interrupts the caller.
        Try
            request = DirectCast(Net.WebRequest.Create("http://vendor.example/manage/vanLogProcess.php"), Net.HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.Referer = "http://vendor.example/manage/vanLogProcess.php"
            request.Timeout = 10000
            ' ContentLength is the UTF-8 byte count of the body; after escaping the body is plain
            ' ASCII, so bytes and characters match.
            Dim heads As Byte() = System.Text.Encoding.UTF8.GetBytes(gURL)
            request.ContentLength = heads.Length

            Dim stream As System.IO.Stream
            stream = request.GetRequestStream()
            stream.Write(heads, 0, heads.Length)
            stream.Close()
            Dim response As Net.WebResponse = request.GetResponse()
            response.Close()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub RecvCardDataClear()
        ' Resets every received response field to an empty string.
        STX = ""
        거래구분 = ""
        단말기번호 = ""
        업체정보 = ""
        전문번호 = ""
        Status = ""
        거래일시 = ""
        Message1 = ""
        Message2 = ""
        승인번호 = ""
        가맹점번호 = ""
        발급사코드 = ""
        카드종류명 = ""
        매입사코드 = ""
        매입사명 = ""
        WorkingIdx = ""
        WorkingKey = ""
    End Sub

    Private Sub SetSignHistory(ByVal acceptNo As String)
        ' Each call appends one line to CardSign.ini under APP_Path, creating the file on first
        ' use. GetSignHistory matches whole lines, so callers must write the same key CardPrn_1300
        ' looks up: approval number plus raw gubun.
        Dim file_path As String = APP_Path & "\CardSign.ini"
        Dim sw As IO.StreamWriter

        If IO.File.Exists(file_path) Then
            sw = IO.File.AppendText(file_path)
        Else
            sw = IO.File.CreateText(file_path)
        End If

        Try
            sw.WriteLine(acceptNo)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            sw.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Scans CardSign.ini line by line and returns True on the first line that equals acceptNo
    ''' exactly. It returns False when the file is absent, on any error, or after the last line with
    ''' no match, which leaves the Boolean default.
    ''' </summary>
    Public Function GetSignHistory(ByVal acceptNo As String) As Boolean
        Try
            Dim file_path As String = APP_Path & "\CardSign.ini"
            If IO.File.Exists(file_path) = False Then
                Return False
            End If

            Dim strRead As String

            Dim sr As New IO.StreamReader(file_path)
            While True

                strRead = sr.ReadLine
                ' ReadLine returns Nothing at end of file. In VB, = Nothing is also true for an
                ' empty string, so a blank line ends the scan the same way.
                If strRead = Nothing Then
                    Exit While
                End If

                If strRead = acceptNo Then
                    sr.Close()
                    Return True
                End If

                sr.Peek()
            End While
            sr.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub GetFirstTrack()
        Dim str As New System.Text.StringBuilder(1024)
        CardReadString(4, str, 1024)
    End Sub


    Public Sub GetSecondTrack()
        Dim str As New System.Text.StringBuilder(1024)
        CardReadString(2, str, 1024)

        Dim sCardTrackAllData As String = str.ToString

        Try
            '임의 바코드 카드
            If Len(sCardTrackAllData) < 20 Then
                MessageBox.Show("카드가 정상적으로 리딩되지 않았습니다. 다시한번 리딩하세요.")
                Exit Sub
            End If

            Dim pos1 As Integer
            ' Without Chr(3), pos1 is 0 and Mid with length -1 throws; the Catch then shows the
            ' reread message.
            pos1 = InStr(1, sCardTrackAllData, Chr(3), vbTextCompare)
            Dim cardData As String = Mid(sCardTrackAllData, 1, pos1 - 1)
            ' The text before '=' is the card number, and the text after it, up to '?', holds the
            ' expiry. For "1234567812345678=2512101?", g_sTermAll is "2512101" and g_sTerm is
            ' "2512". With no '=', UnSplit(1) throws and is caught.
            Dim UnSplit As String() = Split(cardData, "=")
            '내용저장
            g_sCardNum2 = UnSplit(0).ToString
            g_sCardNum = UnSplit(0).ToString

            Dim unSplit2() As String = Split(UnSplit(1), "?")
            g_sTermAll = unSplit2(0)
            g_sTerm = Microsoft.VisualBasic.Left(g_sTermAll, 4)


            SetText(cardData)
        Catch ex As Exception
            MessageBox.Show("카드가 정상적으로 리딩되지 않았습니다. 다시한번 리딩하세요.")
            Return
        End Try
    End Sub

    Public Sub GetThirdTrack()
        Dim str As New System.Text.StringBuilder(1024)
        CardReadString(3, str, 1024)
    End Sub

    Public Sub GetReadError()
        MessageBox.Show("Card 읽기 실패!")
    End Sub

    Private Sub BtnIntConn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnIntConn.Click
        InternetConn(False)
    End Sub

End Class
