' Saves the option panels of FrmOption: the print, buy/sell, other and card panels each have a
' save handler that writes control values by key through SetOptionValue, calls
' modMain.Option_Check, shows the save notice through MesaageSave and hides its own panel. The
' notice stays up until Timer1's first tick turns both it and the timer off. BtnPortiTest opens
' the Woosim printer with the port, speed and protocol picked on the print panel and prints a test
' slip. Check-box handlers keep dependent options consistent, and btnCert checks and stores the
' card terminal and business numbers, which the card save leaves alone.
Imports ALRAZO.modMain
Imports ALRAZO.ModWoosim


Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form


    Private Sub BtnOptSave_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOptSave_Print.Click

        ' An exception from any write or from Option_Check jumps to the Catch, which restores the
        ' cursor and shows the message; the panel then stays open, because hiding it is the last
        ' step of the Try.
        Try

            Cursor.Current = Cursors.WaitCursor


            ' Combo boxes are stored by SelectedIndex, not by text, so a stored value depends on
            ' the order of the items in each list.
            SetOptionValue("CmbPda", CmbPda.SelectedIndex)
            SetOptionValue("Printer", m_cboCtrlSetPrinter.SelectedIndex)  '0: 갤덤 '1: 포티투, 블루투스
            ' The SetPort, BaudRate and SetProtcol indices are the same ones BtnPortiTest maps to
            ' a port name, speed and protocol flag, e.g. port index 10 becomes BSP2: and baud
            ' index 4 becomes 115200.
            SetOptionValue("SetPort", m_cboCtrlSetPort.SelectedIndex)  '0: 갤덤 '1: 포티투, 블루투스 
            SetOptionValue("BaudRate", m_cboCtrlBaud.SelectedIndex)
            SetOptionValue("SetProtcol", m_cboCtrlProtocol.SelectedIndex)

            ' Check boxes are stored as their Boolean Checked state and text boxes as their raw
            ' Text.
            SetOptionValue("PrintMemoBottom", ChkPrintMemo.Checked)
            SetOptionValue("PrintPreviewUse", chkPpreview.Checked)
            SetOptionValue("PrintFont", chkFont.Checked)
            SetOptionValue("ChkNorm", ChkNorm.Checked)
            SetOptionValue("PrintDivLine", ChkDivLine.Checked)
            SetOptionValue("PrintMemo", TxtPrintMemo.Text)
            SetOptionValue("PrintTitle", txtPrintTitle.Text)
            SetOptionValue("PrintBlank", CmbPrintBlank.SelectedIndex)
            SetOptionValue("PrintPageNum", CmbPrintNum1.SelectedIndex)
            SetOptionValue("PrintPageNum2", CmbPrintNum2.SelectedIndex)
            
            SetOptionValue("PrintDesc", Me.chkDesc.Checked)
            SetOptionValue("PrintPDASign", chkPDASign.Checked)

            SetOptionValue("PrtTitleVeiw", ChkPrtTitleVeiw.Checked)
            SetOptionValue("PrtDateVeiw", ChkPrtDateVeiw.Checked)
            SetOptionValue("PrtGongVeiw", ChkPrtGongVeiw.Checked)
            SetOptionValue("PrtBatVeiw", ChkPrtBatVeiw.Checked)
            SetOptionValue("ChkPrtSale1", ChkPrtSale1.Checked)
            SetOptionValue("ChkPrtSale2", ChkPrtSale2.Checked)
            SetOptionValue("ChkPrtSale3", ChkPrtSale3.Checked)
            SetOptionValue("PrtTotalCnt", ChkPrtTotalCnt.Checked)
            SetOptionValue("PrtTotalVeiw", ChkPrtTotalVeiw.Checked)
            SetOptionValue("PrtPointVeiw", ChkPrtPointVeiw.Checked)
            SetOptionValue("PrtToipVeiw", ChkPrtToipVeiw.Checked)
            SetOptionValue("PrtOldMisuVeiw", ChkPrtOldMisuVeiw.Checked)
            SetOptionValue("PrtNowMisuVeiw", ChkPrtNowMisuVeiw.Checked)
            SetOptionValue("PrtOffsetMisuVeiw", ChkPrtOffsetMisuVeiw.Checked)
            SetOptionValue("PrtSainVeiw", ChkPrtSainVeiw.Checked)
            ' The office code is the leading number of the selected item, taken up to and
            ' including the first space: for an item "12 Main", InStr gives 3, Left yields "12 "
            ' and Val turns it into 12.
            Dim spacePos, officeCode As Integer
            spacePos = InStr(CStr(CmbOffice.SelectedItem), " ")
            officeCode = CInt(Val(Microsoft.VisualBasic.Left(CStr(CmbOffice.SelectedItem), spacePos)))
            ' Both the list position and the parsed code are kept, so the combo can be restored by
            ' index while other code can use the numeric code.
            SetOptionValue("GongOffice", CmbOffice.SelectedIndex)
            SetOptionValue("GongOfficeCode", officeCode)

            ' Option_Check runs only after every key of this panel is written, so it sees the
            ' complete new set.
            modMain.Option_Check()
            Cursor.Current = Cursors.Default
            MesaageSave()

            pnlPrint.Visible = False

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Forwards to the print save handler with the same sender and arguments, so both save paths
    ''' share one body.
    ''' </summary>
    Private Sub BtnOptSave_Print2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnOptSave_Print_Click(sender, e)
    End Sub

    Private Sub BtnOptSave_Buy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOptSave_Buy.Click
        Try
            Cursor.Current = Cursors.WaitCursor


            ' Like the print panel, the buy/sell combos are stored by index.
            SetOptionValue("BasicNum", cmbBasicNum.SelectedIndex)
            SetOptionValue("DCKind", CmbDCKind.SelectedIndex)
            SetOptionValue("DCGubun", CmbDCGubun.SelectedIndex)
            SetOptionValue("MyStore", CmbStore.SelectedIndex)

            SetOptionValue("SelectStartSave", chkStartSave.Checked)
            SetOptionValue("CheckProduct", chkCheckProd.Checked)
            SetOptionValue("OPT_ChkStartNum", ChkStartNum.Checked)
            SetOptionValue("SelectStockMsg", ChkStockMsg.Checked)
            SetOptionValue("ChkSpriceMsg", ChkSpriceMsg.Checked)
            SetOptionValue("UseMultyPrice", ChkMultyPrice.Checked)
            SetOptionValue("ChargeCustomer", ChkChargeCus.Checked)
            SetOptionValue("SelectBoxUse", ChkBoxUse.Checked)
            SetOptionValue("SelectBoxAutoCalc", ChkBoxAutoCalc.Checked)
            SetOptionValue("SelectJuBuy", ChkJuBuy.Checked)
            SetOptionValue("SelectAddQnt", ChkAddQnt.Checked)
            SetOptionValue("SelectProBunru", ChkProBunru.Checked)
            SetOptionValue("ChkCusPro", ChkCusPro.Checked)
            SetOptionValue("ChkCusDC", ChkCusDC.Checked)
            SetOptionValue("ChkSPCusDC", ChkSPCusDC.Checked)
            SetOptionValue("ChkCusFix", ChkCusFix.Checked)
            SetOptionValue("SaleJegoView", CheckBox1.Checked)

            SetOptionValue("ChkInputCard", ChkInputCard.Checked)
            SetOptionValue("ChkInputPrice", ChkInputPrice.Checked)
            ' ChkCurrentSalePrice is kept only while ChkInputPrice is on; otherwise False is
            ' forced, matching ChkInputPrice_CheckStateChanged, which clears and disables it.
            If ChkInputPrice.Checked Then
                SetOptionValue("ChkCurrentSalePrice", ChkCurrentSalePrice.Checked)
            Else
                SetOptionValue("ChkCurrentSalePrice", False)
            End If

            ' When the check box is disabled its key is not written, so the previously stored
            ' value stays as it was.
            If ChkUseProdSetFind.Enabled Then SetOptionValue("ChkUseProdSetFind", ChkUseProdSetFind.Checked)

            SetOptionValue("ChkBoxhidden", ChkBoxhidden.Checked)

            SetOptionValue("MyStore", CmbStore.SelectedIndex)
            ' The store code is parsed the same way as GongOfficeCode: the number before the first
            ' space of the selected item.
            Dim spacePos, storeCode As Integer
            spacePos = InStr(CStr(CmbStore.SelectedItem), " ")
            storeCode = CInt(Val(Microsoft.VisualBasic.Left(CStr(CmbStore.SelectedItem), spacePos)))
            SetOptionValue("MyStoreCode", storeCode)



            SetOptionValue("SelectInJego", ChkJego.Checked)
            SetOptionValue("SelectSPPrice", ChkSPPrice.Checked)
            SetOptionValue("ChkNoSprice", ChkNoSprice.Checked)
            SetOptionValue("CusSelKind", CmbCusSelKind.SelectedIndex)
            SetOptionValue("ProSelKind", CmbProSelKind.SelectedIndex)
            SetOptionValue("CmbBunru", CmbBunru.SelectedIndex)
            SetOptionValue("SortProd", CmbProLine.SelectedIndex)
            SetOptionValue("ReturnSelKind", CmbReturnSelKind.SelectedIndex)
            ' SilsaQtyType is written only while its combo is visible; a hidden combo leaves the
            ' stored value unchanged.
            If CmbQtyUpdateType.Visible Then SetOptionValue("SilsaQtyType", CmbQtyUpdateType.SelectedIndex)
            SetOptionValue("chkSysBigo1", chkSysBigo1.Checked)
            SetOptionValue("chkSysBigo2", chkSysBigo2.Checked)
            SetOptionValue("chkUsrBigo1", chkUsrBigo1.Checked)
            SetOptionValue("chkUsrBigo2", chkUsrBigo2.Checked)
            SetOptionValue("chkUsrBigo3", chkUsrBigo3.Checked)
            SetOptionValue("txtUsrBigo1", txtUsrBigo1.Text)
            SetOptionValue("txtUsrBigo2", txtUsrBigo2.Text)
            SetOptionValue("txtUsrBigo3", txtUsrBigo3.Text)

            SetOptionValue("chkBoxSumView", chkBoxSumView.Checked)

            modMain.Option_Check()

            Cursor.Current = Cursors.Default
            MesaageSave()

            pnlBuySell.Visible = False

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
        End Try

    End Sub

    ''' <summary>
    ''' Forwards to the buy/sell save handler so both paths run the same code.
    ''' </summary>
    Private Sub BtnOptSave_Buy2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnOptSave_Buy_Click(sender, e)
    End Sub

    Private Sub BtnOptSave_Etc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOptSave_Etc.Click


        Try
            Cursor.Current = Cursors.WaitCursor

            ' The other-options panel follows the same write, Option_Check, notice and hide order
            ' as the other save handlers.
            SetOptionValue("KeyBoardView", ChkKeyBoard.Checked)
            SetOptionValue("KeyNumView", ChkKeyNum.Checked)
            SetOptionValue("KeyNumEnterSave", ChkEnterSave.Checked)

            SetOptionValue("chkCDMACnn", chkCDMACnn.Checked)
            SetOptionValue("CDMACnn_Interval", cmbInterval1.SelectedIndex)
            SetOptionValue("chkCDMACnnOmnia", chkCDMACnnOmnia.Checked)

            SetOptionValue("ChkConPriceView", ChkConPriceView.Checked)
            ' The stored key chkAutoReTrnas takes its value from the chkSkipSendResult check box.
            SetOptionValue("chkAutoReTrnas", chkSkipSendResult.Checked)
            modMain.Option_Check()
            Cursor.Current = Cursors.Default
            MesaageSave()

            pnlEtcOpt.Visible = False
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
        End Try
    End Sub
    ' Card panel. The terminal number is kept only by 인증 확인 (btnCert); the PG ids only for PG.
    Private Sub BtnOptSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOptSave.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Card kind, device kind and the three receipt copy counts are stored by list index.
            SetOptionValue("CardKind", CmbCardKind.SelectedIndex)
            SetOptionValue("EquitMent", CmbPrtKind.SelectedIndex)
            SetOptionValue("CardPrtPice_Customer", CmbPrtNO_Customer.SelectedIndex)
            SetOptionValue("CardPrtPice_Store", CmbPrtNO_Store.SelectedIndex)
            SetOptionValue("CardPrtPice_CardComp", CmbPrtNO_CardCompany.SelectedIndex)
            SetOptionValue("CardPrtMemo", TxtCardMemo.Text)
            ' Index 2 of CmbCardKind is the case that also writes the store and employee names.
            If CmbCardKind.SelectedIndex = 2 Then
                SetOptionValue("PGstoreName", txtStoreName.Text)
                SetOptionValue("PGemployeeName", txtEmployeeName.Text)
            End If
            modMain.Option_Check()
            Cursor.Current = Cursors.Default
            MesaageSave()

            PnlOptionCard.Visible = False
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ' 저장 알림 as on FrmMove: PnlSave shows until Timer1 hides it.
    Private Sub MesaageSave()
        ' The notice position is scaled by g_dMulty; with g_dMulty at 1.5 the panel lands at (75,
        ' 171).
        PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
        PnlSave.Visible = True
        ' Timer1 runs for g_nTimerTime; its tick hides the notice and stops the timer, so it fires
        ' once per save.
        Timer1.Interval = g_nTimerTime
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PnlSave.Visible = False
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Forwards to the other-options save handler so both paths share one body.
    ''' </summary>
    Private Sub BtnOptSave_Etc2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnOptSave_Etc_Click(sender, e)
    End Sub


    ''' <summary>
    ''' CDMA 연결 체크박스 클릭시 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkCDMACnn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCDMACnn.Click
        ' Shown on every click, checking or unchecking, without changing the box; it warns of
        ' phone charges, advises consulting support first and says a restart is needed for the
        ' setting to apply.
        Call modMain.MyMsgBox("휴대폰 요금이 과금될 수 있습니다." & vbNewLine & "상담원과 상담후 설정 바랍니다." & vbNewLine & "프로그램을 재시작 하셔야 적용됩니다.", "")
    End Sub


    Private Sub BtnPortiTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPortiTest.Click

        Dim nRet As Boolean


        ' The printer is closed before InitPrinter so the test always opens the port chosen now;
        ' the result of this close is not checked.
        nRet = WoosimPrt.ClosePrinter()


        Dim outstr As Int32
        Dim wlen As Integer

        Dim strout As String = ""
        Dim getstat As String

        Dim strPort As String
        Dim strSpeed As Integer
        Dim strProtocol As Boolean

        Dim strFromDevice As String
        Dim strFromPC As String

        ' Port indices 0 to 9 map to COM1: to COM10:, and index 10 to BSP2:; with no selection
        ' strPort stays empty.
        strPort = ""
        Select Case m_cboCtrlSetPort.SelectedIndex.ToString

            Case "0"
                strPort = "COM1:"
            Case "1"
                strPort = "COM2:"
            Case "2"
                strPort = "COM3:"
            Case "3"
                strPort = "COM4:"
            Case "4"
                strPort = "COM5:"
            Case "5"
                strPort = "COM6:"
            Case "6"
                strPort = "COM7:"
            Case "7"
                strPort = "COM8:"
            Case "8"
                strPort = "COM9:"
            Case "9"
                strPort = "COM10:"
            Case "10"
                strPort = "BSP2:"
        End Select

        ' Baud indices 0 to 4 map to 9600 up to 115200; with no selection strSpeed keeps its
        ' default of 0.
        Select Case m_cboCtrlBaud.SelectedIndex.ToString

            Case "0"
                strSpeed = 9600
            Case "1"
                strSpeed = 19200
            Case "2"
                strSpeed = 38400
            Case "3"
                strSpeed = 57600
            Case "4"
                strSpeed = 115200

        End Select

        ' Protocol index 0 passes True to InitPrinter and index 1 passes False.
        Select Case m_cboCtrlProtocol.SelectedIndex.ToString
            Case "0"
                strProtocol = True

            Case "1"
                strProtocol = False


        End Select


        ' The return of InitPrinter is overwritten by the SaveSpool calls below without being
        ' checked.
        outstr = ModWoosim.WoosimPrt.InitPrinter(strPort, strSpeed, strProtocol)


        strFromDevice = ""
        strFromPC = ""

        ' The three-byte ESC SP command with n = 0 is sent before anything is spooled, so it
        ' applies to all the test lines.
        Dim iWrite(2) As Byte

        iWrite(0) = &H1B
        iWrite(1) = &H20
        iWrite(2) = &H0
        ModWoosim.WoosimPrt.ControlCommand(iWrite, 3) 'ESC SP n
        ' SaveSpool only buffers the lines; nothing reaches the printer until PrintSpool sends the
        ' whole spool.
        outstr = ModWoosim.WoosimPrt.SaveSpool(vbLf & vbLf & vbLf, 0, False)
        outstr = ModWoosim.WoosimPrt.SaveSpool("샘플상사" & vbLf, 0, True)
        outstr = ModWoosim.WoosimPrt.SaveSpool("Tel 000-0000-0000" & vbLf, 0, True)
        outstr = ModWoosim.WoosimPrt.SaveSpool("SP-PDA" & vbLf, 0, True)
        outstr = ModWoosim.WoosimPrt.SaveSpool("출력상태 양호" & vbLf, 0, True)
        outstr = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, True)
        outstr = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, True)
        outstr = ModWoosim.WoosimPrt.SaveSpool(" " & vbLf, 0, True)

        ' PrintSpool counts as a success when it returns more than 0; the byte count shown is
        ' outstr, which holds the return of the last SaveSpool call, not PrintSpool's result.
        If ModWoosim.WoosimPrt.PrintSpool(True) > 0 Then
            MessageBox.Show("Send" & outstr.ToString & "Byte")
        Else
            MessageBox.Show("Failure")
        End If


        getstat = ""

        Dim ret As Boolean
        ' The port is closed again after the test so later printing starts from a closed printer.
        ret = ModWoosim.WoosimPrt.ClosePrinter

        If ret = True Then
            getstat = "Close success"
        Else
            getstat = "Close failure"
        End If

    End Sub

    ''' <summary>
    ''' CDMA Omnia 옵션 체크 해제 Validation
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkCDMACnnOmnia_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCDMACnnOmnia.CheckedChanged
        ' On checking, the user must confirm the model warning; declining unchecks the box, which
        ' raises this handler again through the Else branch.
        If chkCDMACnnOmnia.Checked Then
            If Not MyYesNoMsgBox("PDA기종이 옴니아인 경우만 적용되는 옵션입니다." & vbNewLine & "타기종인 경우 설정시 오류가 발생합니다." & vbNewLine & "정말 설정하시겠습니까?", "") Then
                chkCDMACnnOmnia.Checked = False
                Exit Sub
            End If
            ' The plain CDMA option and the Omnia option exclude each other: turning on Omnia
            ' clears and locks chkCDMACnn.
            chkCDMACnn.Checked = False
            chkCDMACnn.Enabled = False

            ' The connection is opened right away on confirmation, before the panel is saved.
            CDMACnn.Connect()
        Else
            ' Unchecking Omnia, including the decline path above, turns the plain CDMA option back
            ' on and unlocks it.
            chkCDMACnn.Checked = True
            chkCDMACnn.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' 거래처단위 현재 수금 단가가 적용가 사용체크박스 클릭
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChkInputPrice_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkInputPrice.CheckStateChanged
        ' Only while ChkInputPrice is on may ChkCurrentSalePrice be set; turning it off also
        ' clears the dependent box.
        If ChkInputPrice.Checked Then
            ChkCurrentSalePrice.Enabled = True
        Else
            ChkCurrentSalePrice.Checked = False
            ChkCurrentSalePrice.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 단말기 인증 버튼 클릭
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCert.Click
        Dim msg As String
        ' Both numbers must be non-empty before the confirmation is shown.
        If TxtDanNO.Text = "" Then
            MessageBox.Show("단말기 번호를 정확히 입력해주세요.", "단말기 인증")
            Exit Sub
        End If

        If TxtOfficeCompNo.Text = "" Then
            MessageBox.Show("사업자 번호를 정확히 입력해주세요.", "단말기 인증")
            Exit Sub
        End If


        ' The confirmation shows the business number with hyphens removed, e.g. "123-45-67890" as
        ' "1234567890", which is the form that gets stored.
        msg = "****** 인증  확인 ******" & vbNewLine & "-단말기번호 : " & TxtDanNO.Text & vbNewLine & "-사업자번호 : " & TxtOfficeCompNo.Text.Replace("-", "") & vbNewLine
        msg += "*********************" & vbNewLine & "위 내용으로 인증 요청하시겠습니까?"

        If MyYesNoMsgBox(msg, "인증확인") = False Then Exit Sub

        ' A purely numeric terminal number is stored without calling CheckVANData; the user is
        ' only told to confirm with a test approval and cancel, and btnCert stays enabled.
        If IsNumeric(TxtDanNO.Text) Then
            MessageBox.Show("테스트 카드결제후" & vbNewLine & "벤사에 문의하셔서" & vbNewLine & "등록된 사업자번호로" & vbNewLine & "정상승인/취소 확인후" & vbNewLine & "사용 바랍니다.", "단말기 인증")
            SetOptionValue("DanNO", TxtDanNO.Text)
            SetOptionValue("OfficeCompNo", TxtOfficeCompNo.Text.Replace("-", ""))
            ' The text box is rewritten without hyphens so it matches the stored OfficeCompNo.
            TxtOfficeCompNo.Text = TxtOfficeCompNo.Text.Replace("-", "")
        Else
            ' Any other terminal number is stored only when CheckVANData returns True; on failure
            ' nothing is written and the user is asked to recheck both numbers.
            If CheckVANData() Then

                MessageBox.Show("정상 인증된 단말기입니다.", "단말기 인증")
                SetOptionValue("DanNO", TxtDanNO.Text)
                SetOptionValue("OfficeCompNo", TxtOfficeCompNo.Text.Replace("-", ""))
                TxtOfficeCompNo.Text = TxtOfficeCompNo.Text.Replace("-", "")
                ' The button is disabled only after a successful CheckVANData, so a verified
                ' terminal cannot be resubmitted from this form session.
                btnCert.Enabled = False
            Else
                MessageBox.Show("인증확인이 실패했습니다." & vbNewLine & "단말기번호 혹은 사업자번호를 다시 확인해주세요", "단말기 인증", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub
End Class
