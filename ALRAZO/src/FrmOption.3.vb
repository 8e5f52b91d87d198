' Lets the user view and edit option settings in panels on one form. Each open button places its
' panel at g_iOSX/g_iOSY, refills the lists and check boxes from GetOptionValue with per-key
' defaults, and shows the panel. The matching close button only hides it. List items must exist
' before SelectedIndex is set, so every fill clears, adds, then selects. Load_Options reads the
' local options table into a grid and styles it. The store and office lists come from server
' queries whose replies are tab-separated columns in CR-separated rows.
Imports System.Data.SqlServerCe

Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only hides the panel. Reopening it through btnBuySellOpt_Click refills every control from
    ''' stored options, so edits that were never saved are replaced.
    ''' </summary>
    Private Sub btnOptionClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptionClose1.Click
        pnlBuySell.Visible = False
    End Sub

    Private Sub BtnOptClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOptClose.Click
        PnlOptionCard.Visible = False
    End Sub

    Private Sub btnOptionClose3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptionClose3.Click
        pnlEtcOpt.Visible = False
    End Sub

    ''' <summary>
    ''' The wait cursor is set and cleared at once, so the form always closes with the default
    ''' cursor.
    ''' </summary>
    Private Sub FrmOption_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The style's MappingName "options" matches the DataTable name in Load_Options, and each
    ''' column maps to a table column of the same name. Widths scale by g_dMulty and Int truncates
    ''' them, so a factor of 1.25 gives 125 pixels.
    ''' </summary>
    Private Sub CreateStyleOptions(ByRef DG1 As DataGrid)
        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "options"
        Dim oTB1 As New DataGridTextBoxColumn
        With oTB1
            .HeaderText = "code"
            .MappingName = "code"
            .Width = Int(100 * g_dMulty)
            .NullText = ""
        End With
        Dim oTB2 As New DataGridTextBoxColumn
        With oTB2
            .HeaderText = "detail"
            .MappingName = "detail"
            .Width = Int(100 * g_dMulty)
            .NullText = ""
        End With

        ' Add the new columns to the table.
        TableStyle1.GridColumnStyles.Add(oTB1)
        TableStyle1.GridColumnStyles.Add(oTB2)

        ' Clearing first means repeated calls replace the style instead of stacking a second one
        ' with the same mapping name.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle1)
    End Sub

    ''' <summary>
    ''' Returns the number of rows loaded into DG1. It returns 0 when the reader is Nothing or the
    ''' outer Try catches an error. An error in the inner Try shows a message and falls out to the
    ''' function's default result, which is also 0.
    ''' </summary>
    Private Function Load_Options(ByRef DG1 As DataGrid) As Integer

        Dim cnLocal As SqlCeConnection = Nothing
        Dim dtbMain As New DataTable("options")
        Dim dr1 As SqlCeDataReader = Nothing

        Try
            Dim strSQL As String = ""
            strSQL &= "SELECT code, detail "
            strSQL &= " FROM options "
            ' GetSQLReaderLocal fills cnLocal and dr1 by reference. A reader left as Nothing is
            ' treated as a failed query.
            modDBFunc.GetSQLReaderLocal(cnLocal, strSQL, dr1)

            If dr1 Is Nothing = False Then
                Try
                    ' The column names and types match the mapping names that CreateStyleOptions
                    ' applies afterwards.
                    dtbMain.Columns.Add(New DataColumn("code", GetType(System.String)))
                    dtbMain.Columns.Add(New DataColumn("detail", GetType(System.String)))

                    'Set the DataGridSet options
                    MakeDbGrid_Local(DG1, dtbMain, dr1)

                    ' The style is applied after the grid is bound, and it replaces any existing
                    ' table styles.
                    CreateStyleOptions(DG1)

                    Return dtbMain.Rows.Count
                Catch ex As Exception
                    MyMsgBox(ex.Message, "")
                End Try
            Else
                modMain.MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            End If

        Catch ex As Exception
            Return 0
        Finally
            ' Finally runs even after the Return statements above, closing the reader before its
            ' connection. Either may still be Nothing if the query failed.
            If dr1 IsNot Nothing Then dr1.Close()
            If cnLocal IsNot Nothing Then cnLocal.Close()
        End Try
    End Function

    Private Sub Refresh_Options()
    End Sub

    Private Sub Options_back()
    End Sub

    Private Sub FrmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The panel goes to the shared offset, the same one the other panels use when they open.
        PnlOption.Location = New Point(g_iOSX, g_iOSY)

        ' FormInit runs and the form is shown before the option controls below are set.
        Call FormInit(Me)
        Me.Show()

        Cursor.Current = Cursors.Default

        ' The stored string is converted implicitly to an index, so the default "3" selects the
        ' fourth interval entry.
        cmbInterval1.SelectedIndex = GetOptionValue("CDMACnn_Interval", "3")

        ' The consignment-price box becomes visible only when this server option equals that exact
        ' value. Otherwise it keeps its design-time visibility.
        If GetOptValSvr("위탁관리", "0") = "1384" Then
            ChkConPriceView.Visible = True
        End If

        ' The product-set search box is enabled only when this flag is True; otherwise it keeps
        ' its design-time state.
        If OPT_PC_bProdSetUse = True Then
            ChkUseProdSetFind.Enabled = True
        End If

    End Sub

    Private Sub btnOptionClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptionClose2.Click
        pnlPrint.Visible = False
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Flips the input panel between enabled and disabled on each menu click.
        If Me.InputPanel1.Enabled = True Then
            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub BtnCloseOpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCloseOpt.Click
        Me.Close()
    End Sub

    Private Sub BtnCloseOpt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Forwards to BtnCloseOpt_Click so both buttons close the form the same way.
        Call Me.BtnCloseOpt_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Fills the print panel. Any exception, such as a stored index outside a list, jumps to the
    ''' single Catch, shows the message and leaves every control after the failing line unfilled.
    ''' </summary>
    Private Sub btnPritenOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPritenOpt.Click
        Dim i As Integer

        Try
            pnlPrint.Location = New Point(g_iOSX, g_iOSY)

            pnlPrint.Visible = True

            ' Clearing before adding keeps repeated opens from duplicating entries.
            CmbPda.Items.Clear()

            CmbPda.Items.Add("선택안함")
            CmbPda.Items.Add("BlueBird")
            CmbPda.Items.Add("AT970")
            CmbPda.Items.Add("M3 MC-8800p")
            CmbPda.Items.Add("STM-7700")

            ' The stored value is a list position, so reordering these entries changes what
            ' existing saved values mean.
            CmbPda.SelectedIndex = Val(GetOptionValue("CmbPda", "0"))
            '==============================================================================
            m_cboCtrlSetPrinter.Items.Clear()

            m_cboCtrlSetPrinter.Items.Add("Blue Bird1300")
            m_cboCtrlSetPrinter.Items.Add("Blue Bird1300(대)")
            m_cboCtrlSetPrinter.Items.Add("Blue Bird1300(Box)")
            m_cboCtrlSetPrinter.Items.Add("Blue Bird1300(2줄)")
            m_cboCtrlSetPrinter.Items.Add("AT970(반품별도)")
            m_cboCtrlSetPrinter.Items.Add("AT970(반품포함)")
            m_cboCtrlSetPrinter.Items.Add("STM7100(반품별도)")
            m_cboCtrlSetPrinter.Items.Add("STM7100(반품포함)")
            m_cboCtrlSetPrinter.Items.Add("WooSim(반품별도)")
            m_cboCtrlSetPrinter.Items.Add("WooSim(반품포함)")
            m_cboCtrlSetPrinter.Items.Add("주문개발양식01")

            m_cboCtrlSetPrinter.Items.Add("M3_MC-8800p(반품별도)")
            m_cboCtrlSetPrinter.Items.Add("M3_MC-8800p(반품포함)")

            m_cboCtrlSetPrinter.Items.Add("STM7700(반품별도)")
            m_cboCtrlSetPrinter.Items.Add("STM7700(반품포함)")
            m_cboCtrlSetPrinter.Items.Add("STM7700")
            m_cboCtrlSetPrinter.Items.Add("STM7700(대)")
            m_cboCtrlSetPrinter.Items.Add("STM7700(Box)")
            m_cboCtrlSetPrinter.Items.Add("STM7700(2줄)")

            ' Appending new printer entries at the end keeps earlier saved positions valid.
            ' Inserting one in the middle shifts every saved position after it.
            m_cboCtrlSetPrinter.SelectedIndex = Val(GetOptionValue("Printer", "0"))
            '==============================================================================
            m_cboCtrlSetPort.Items.Clear()
            ' Positions 0 to 9 hold COM1 to COM10, so the default "1" selects COM2.
            For i = 1 To 10
                m_cboCtrlSetPort.Items.Add("COM" & i)
            Next

            m_cboCtrlSetPort.SelectedIndex = GetOptionValue("SetPort", "1")
            '==============================================================================
            m_cboCtrlBaud.Items.Clear()
            m_cboCtrlBaud.Items.Add("9600 BPS")
            m_cboCtrlBaud.Items.Add("19200 BPS")
            m_cboCtrlBaud.Items.Add("38400 BPS")
            m_cboCtrlBaud.Items.Add("57600 BPS")
            m_cboCtrlBaud.Items.Add("115200 BPS")

            ' Position 0, the default, is 9600 BPS.
            m_cboCtrlBaud.SelectedIndex = GetOptionValue("BaudRate", "0")
            '==============================================================================
            m_cboCtrlProtocol.Items.Clear()
            m_cboCtrlProtocol.Items.Add("USE")
            m_cboCtrlProtocol.Items.Add("NOT USE")

            ' The key is spelled "SetProtcol" and must match the spelling used when the option is
            ' saved.
            m_cboCtrlProtocol.SelectedIndex = GetOptionValue("SetProtcol", "0")

            '==============================================================================
            ChkPrintMemo.Checked = CBool(GetOptionValue("PrintMemoBottom", "False"))
            chkPpreview.Checked = CBool(GetOptionValue("PrintPreviewUse", "False"))
            chkFont.Checked = CBool(GetOptionValue("PrintFont", "False"))
            ChkNorm.Checked = CBool(GetOptionValue("ChkNorm", "False"))
            ChkDivLine.Checked = CBool(GetOptionValue("PrintDivLine", "False"))
            TxtPrintMemo.Text = GetOptionValue("PrintMemo", "")
            txtPrintTitle.Text = GetOptionValue("PrintTitle", "영 수 증")
            chkDesc.Checked = CBool(GetOptionValue("PrintDesc", "False"))    '상세 항목 출력여부

            ' Without sign-image support the box is forced off and locked, whatever value is
            ' stored.
            If OPT_bSIGN_IMG = False Then
                chkPDASign.Checked = False
                chkPDASign.Enabled = False
            Else
                chkPDASign.Checked = CBool(GetOptionValue("PrintPDASign", "False"))
            End If

            CmbPrintBlank.Items.Clear()
            ' Each entry's text equals its position, so the stored index is also the number of
            ' blank lines, and the default is 7.
            CmbPrintBlank.Items.Add("0")
            CmbPrintBlank.Items.Add("1")
            CmbPrintBlank.Items.Add("2")
            CmbPrintBlank.Items.Add("3")
            CmbPrintBlank.Items.Add("4")
            CmbPrintBlank.Items.Add("5")
            CmbPrintBlank.Items.Add("6")
            CmbPrintBlank.Items.Add("7")
            CmbPrintBlank.Items.Add("8")
            CmbPrintBlank.Items.Add("9")
            CmbPrintBlank.Items.Add("10")
            CmbPrintBlank.SelectedIndex = Val(GetOptionValue("PrintBlank", "7"))

            ' These two lists are not refilled here, so their existing items must cover the stored
            ' index.
            CmbPrintNum1.SelectedIndex = Val(GetOptionValue("PrintPageNum", "1"))
            CmbPrintNum2.SelectedIndex = Val(GetOptionValue("PrintPageNum2", "1"))

            ChkPrtTitleVeiw.Checked = CBool(GetOptionValue("PrtTitleVeiw", "True"))
            ChkPrtDateVeiw.Checked = CBool(GetOptionValue("PrtDateVeiw", "True"))
            ChkPrtGongVeiw.Checked = CBool(GetOptionValue("PrtGongVeiw", "True"))
            ChkPrtBatVeiw.Checked = CBool(GetOptionValue("PrtBatVeiw", "True"))
            ChkPrtSale1.Checked = CBool(GetOptionValue("ChkPrtSale1", "True"))
            ChkPrtSale2.Checked = CBool(GetOptionValue("ChkPrtSale2", "True"))
            ChkPrtSale3.Checked = CBool(GetOptionValue("ChkPrtSale3", "True"))
            ChkPrtTotalCnt.Checked = CBool(GetOptionValue("PrtTotalCnt", "False"))
            ChkPrtTotalVeiw.Checked = CBool(GetOptionValue("PrtTotalVeiw", "True"))
            ChkPrtPointVeiw.Checked = CBool(GetOptionValue("PrtPointVeiw", "False"))
            ChkPrtToipVeiw.Checked = CBool(GetOptionValue("PrtToipVeiw", "True"))
            ChkPrtOldMisuVeiw.Checked = CBool(GetOptionValue("PrtOldMisuVeiw", "True"))
            ChkPrtNowMisuVeiw.Checked = CBool(GetOptionValue("PrtNowMisuVeiw", "True"))

            ChkPrtOffsetMisuVeiw.Checked = CBool(GetOptionValue("PrtOffsetMisuVeiw", "True"))

            ChkPrtSainVeiw.Checked = CBool(GetOptionValue("PrtSainVeiw", "True"))

            '사업장번호 옵션설정
            CmbOffice.Items.Clear()
            ' Position 0 is the fixed entry, and the server rows follow it. GongOffice index 0
            ' therefore means this fixed entry.
            CmbOffice.Items.Add("0 소속사업장")

            Call Load_Cmb_Office()

            ' The stored index is assigned directly without FillOptCombo's range check. An index
            ' past the office rows throws and shows the message.
            CmbOffice.SelectedIndex = Val(GetOptionValue("GongOffice", "0"))

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a list whose saved option is the chosen position. A missing or out-of-range value
    ''' selects the default position.
    ''' </summary>
    Private Sub FillOptCombo(ByVal cmb As ComboBox, ByVal sKey As String, ByVal sDefault As String, ByVal ParamArray sItems() As String)
        ' With no items passed, the list's current items are kept. cmbInterval1, CmbProLine and
        ' CmbStore rely on this.
        If sItems.Length > 0 Then
            cmb.Items.Clear()
            cmb.Items.AddRange(sItems)
        End If
        Dim n As Integer = CInt(Val(GetOptionValue(sKey, sDefault)))
        ' Example: a stored value of "15" with 12 items and default "1" gives Min(1, 11) = 1.
        ' Non-numeric text makes Val return 0, which selects position 0. An empty list gives
        ' Min(default, -1) = -1, which clears the selection.
        cmb.SelectedIndex = IIf(n >= 0 AndAlso n < cmb.Items.Count, n, Math.Min(CInt(Val(sDefault)), cmb.Items.Count - 1))
    End Sub

    ' Shows the buy/sell panel with the values BtnOptSave_Buy_Click keeps (same keys and defaults as
    ' their readers).
    Private Sub btnBuySellOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuySellOpt.Click
        Try
            pnlBuySell.Location = New Point(g_iOSX, g_iOSY)
            pnlBuySell.Visible = True

            ' BasicNum 11 is the -1 default quantity (FrmInput, FrmConsign).
            FillOptCombo(cmbBasicNum, "BasicNum", "1", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "-1")
            FillOptCombo(CmbDCKind, "DCKind", "0", "합계 기준", "단가 기준")
            FillOptCombo(CmbDCGubun, "DCGubun", "0", "금액(원)", "율(%)")
            FillOptCombo(CmbCusSelKind, "CusSelKind", "0", "포함 검색", "앞부분 일치", "뒷부분 일치", "전체 일치")
            FillOptCombo(CmbProSelKind, "ProSelKind", "0", "포함 검색", "앞부분 일치", "뒷부분 일치", "전체 일치")
            FillOptCombo(CmbBunru, "CmbBunru", "0", "오름차순", "내림차순")
            FillOptCombo(CmbReturnSelKind, "ReturnSelKind", "0", "제한 없음", "비매출 반품 확인", "비매출 반품 금지")
            ' No items are passed, so the existing sort entries stay and only the saved position
            ' is applied.
            FillOptCombo(CmbProLine, "SortProd", "1")

            ' MyStore is 1 + the position in this office's store list (GetUserStoreIndex); 0 is none.
            CmbStore.Items.Clear()
            CmbStore.Items.Add("0 선택안함")
            ' The office code is concatenated into the query text. A reply of at most one
            ' character, or one starting with "e", is treated as no rows, leaving only the "none"
            ' entry.
            Dim sStores As String = GetSQLReaderSvr("SELECT s.code, s.name FROM storehouse as s INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & g_nOcode & ")")
            If sStores.Length > 1 AndAlso Not sStores.StartsWith("e") Then
                For Each sRow As String In GetReaderLines(sStores)
                    ' The tab between code and name becomes a space, so each entry reads as "code
                    ' name".
                    CmbStore.Items.Add(Replace(sRow, vbTab, " "))
                Next
            End If
            ' The list is already filled, so only the position is applied. An out-of-range value
            ' falls back to 0, the "none" entry.
            FillOptCombo(CmbStore, "MyStore", "0")

            chkStartSave.Checked = CBool(GetOptionValue("SelectStartSave", "False"))
            chkCheckProd.Checked = CBool(GetOptionValue("CheckProduct", "False"))
            ChkStartNum.Checked = CBool(GetOptionValue("OPT_ChkStartNum", "False"))
            ChkStockMsg.Checked = CBool(GetOptionValue("SelectStockMsg", "False"))
            ChkSpriceMsg.Checked = CBool(GetOptionValue("ChkSpriceMsg", "False"))
            ChkMultyPrice.Checked = CBool(GetOptionValue("UseMultyPrice", "False"))
            ChkChargeCus.Checked = CBool(GetOptionValue("ChargeCustomer", "False"))
            ' Box use first: its CheckStateChanged enables or clears box auto-calc.
            ChkBoxUse.Checked = CBool(GetOptionValue("SelectBoxUse", "False"))
            ChkBoxAutoCalc.Checked = ChkBoxUse.Checked AndAlso CBool(GetOptionValue("SelectBoxAutoCalc", "False"))
            ChkJuBuy.Checked = CBool(GetOptionValue("SelectJuBuy", "False"))
            ChkAddQnt.Checked = CBool(GetOptionValue("SelectAddQnt", "False"))
            ChkProBunru.Checked = CBool(GetOptionValue("SelectProBunru", "False"))
            ChkCusPro.Checked = CBool(GetOptionValue("ChkCusPro", "False"))
            ChkCusDC.Checked = CBool(GetOptionValue("ChkCusDC", "False"))
            ChkSPCusDC.Checked = CBool(GetOptionValue("ChkSPCusDC", "False"))
            ChkCusFix.Checked = CBool(GetOptionValue("ChkCusFix", "False"))
            ' CheckBox1 is stored under the key "SaleJegoView".
            CheckBox1.Checked = CBool(GetOptionValue("SaleJegoView", "False"))
            ChkInputCard.Checked = CBool(GetOptionValue("ChkInputCard", "False"))
            ' Input price first: its CheckStateChanged enables or clears the current-sale box.
            ChkInputPrice.Checked = CBool(GetOptionValue("ChkInputPrice", "True"))
            ChkCurrentSalePrice.Checked = ChkInputPrice.Checked AndAlso CBool(GetOptionValue("ChkCurrentSalePrice", "False"))
            ChkUseProdSetFind.Checked = CBool(GetOptionValue("ChkUseProdSetFind", "False"))
            ChkBoxhidden.Checked = CBool(GetOptionValue("ChkBoxhidden", "False"))
            ChkJego.Checked = CBool(GetOptionValue("SelectInJego", "False"))
            ChkSPPrice.Checked = CBool(GetOptionValue("SelectSPPrice", "False"))
            ChkNoSprice.Checked = CBool(GetOptionValue("ChkNoSprice", "False"))
            chkSysBigo1.Checked = CBool(GetOptionValue("chkSysBigo1", "True"))
            chkSysBigo2.Checked = CBool(GetOptionValue("chkSysBigo2", "True"))
            chkUsrBigo1.Checked = CBool(GetOptionValue("chkUsrBigo1", "False"))
            chkUsrBigo2.Checked = CBool(GetOptionValue("chkUsrBigo2", "False"))
            chkUsrBigo3.Checked = CBool(GetOptionValue("chkUsrBigo3", "False"))
            txtUsrBigo1.Text = GetOptionValue("txtUsrBigo1", "")
            txtUsrBigo2.Text = GetOptionValue("txtUsrBigo2", "")
            txtUsrBigo3.Text = GetOptionValue("txtUsrBigo3", "")
            chkBoxSumView.Checked = CBool(GetOptionValue("chkBoxSumView", "False"))
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ' Shows the other-options panel with the values BtnOptSave_Etc_Click keeps (same keys and defaults as
    ' Option_Check reads).
    Private Sub btnEtcOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtcOpt.Click
        Try
            pnlEtcOpt.Location = New Point(g_iOSX, g_iOSY)
            pnlEtcOpt.Visible = True
            ' Each check box reads the same key and default that the other-options code uses, so
            ' an unset key shows the effective default.
            ChkKeyBoard.Checked = CBool(GetOptionValue("KeyBoardView", "False"))
            ChkKeyNum.Checked = CBool(GetOptionValue("KeyNumView", "True"))
            ChkEnterSave.Checked = CBool(GetOptionValue("KeyNumEnterSave", "False"))
            chkCDMACnn.Checked = CBool(GetOptionValue("chkCDMACnn", "False"))
            ' The interval list keeps its items. A stored value outside the list falls back to
            ' position 3, or to the last item if the list is shorter.
            FillOptCombo(cmbInterval1, "CDMACnn_Interval", "3")
            ' Set without its CheckedChanged, which would ask again and connect at once.
            RemoveHandler chkCDMACnnOmnia.CheckedChanged, AddressOf chkCDMACnnOmnia_CheckStateChanged
            chkCDMACnnOmnia.Checked = CBool(GetOptionValue("chkCDMACnnOmnia", "False"))
            AddHandler chkCDMACnnOmnia.CheckedChanged, AddressOf chkCDMACnnOmnia_CheckStateChanged
            ' The plain connection box is enabled only while the other connection box is
            ' unchecked, so only one of the two can be changed at a time.
            chkCDMACnn.Enabled = Not chkCDMACnnOmnia.Checked
            ChkConPriceView.Checked = CBool(GetOptionValue("ChkConPriceView", "False"))
            chkSkipSendResult.Checked = CBool(GetOptionValue("chkAutoReTrnas", "False"))
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ' Shows the card panel with the values BtnOptSave_Click keeps; the terminal and business numbers
    ' are the ones 인증 확인 (btnCert) kept. Setting CmbCardKind shows the VAN or PG part.
    Private Sub BtnOptCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOptCard.Click
        Try
            PnlOptionCard.Location = New Point(g_iOSX, g_iOSY)
            PnlOptionCard.Visible = True
            ' EquitMent as FrmCard opens the reader: 1 BlueBird, 2 AT970, 3 M3 MSR, 4 STM.
            FillOptCombo(CmbPrtKind, "EquitMent", "0", "선택안함", "BlueBird", "AT970", "M3 MC-8800p", "STM-7700")
            ' Each entry's text equals its position, so the stored index is the copy count.
            ' Customer and store default to 1 copy, and the card company to 0.
            FillOptCombo(CmbPrtNO_Customer, "CardPrtPice_Customer", "1", "0", "1", "2", "3")
            FillOptCombo(CmbPrtNO_Store, "CardPrtPice_Store", "1", "0", "1", "2", "3")
            FillOptCombo(CmbPrtNO_CardCompany, "CardPrtPice_CardComp", "0", "0", "1", "2", "3")
            TxtCardMemo.Text = GetOptionValue("CardPrtMemo", "")
            TxtDanNO.Text = GetOptionValue("DanNO", "")
            TxtOfficeCompNo.Text = GetOptionValue("OfficeCompNo", "")
            ' 인증한 사업자번호가 없으면 로그인 사업장의 사업자번호
            If TxtOfficeCompNo.Text = "" Then TxtOfficeCompNo.Text = GetOfficeCompSN()
            ' Filled after the text fields, so those already hold their stored values when the
            ' kind is applied.
            FillOptCombo(CmbCardKind, "CardKind", "0", "선택안함", "VAN", "PG")
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the server's offices to CmbOffice after the fixed entry. Example: after the status
    ''' character, a reply of "1\tMain\r2\tBranch\r" splits into three parts. The loop skips the
    ''' empty last part and adds "1 Main" and "2 Branch".
    ''' </summary>
    Private Sub Load_Cmb_Office()
        Try
            Dim result As String
            Dim strSQL As String = ""

            '헤더
            strSQL = ""
            ' The header line carries the login ID, user code and two fixed fields, ending with CR
            ' before the SQL text.
            strSQL &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & ControlChars.Cr
            strSQL &= "SELECT code, compname "
            strSQL &= " FROM office "
            ' Code 0 is excluded, and position 0 is already taken by the fixed entry.
            strSQL &= " WHERE code > 0 "
            ' At most 100 offices are listed.
            strSQL &= " LIMIT 100"

            result = SendDataToServer(strSQL)

            ' An empty reply makes Substring throw. The Catch then shows the failure message and
            ' the fixed entry is the only item.
            If result.Substring(0, 1) <> "e" Then
                result = result.Substring(1)

                Dim posArry() As String = result.Split(ControlChars.Cr)
                Dim iLoop As Integer

                For iLoop = 0 To posArry.Length - 2
                    CmbOffice.Items.Add(Replace(posArry(iLoop), vbTab, " "))
                Next
            End If

            ' Resets to the fixed entry. The caller replaces this with the stored GongOffice
            ' index.
            CmbOffice.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("사업장 데이터 로드 실패", "")
        End Try

    End Sub


End Class
