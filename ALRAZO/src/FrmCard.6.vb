' Lists credit-card and cash-receipt transactions from the local pdacard table in a grid and
' prints receipts for the selected row. The two radio buttons switch the form between approval and
' cancellation layouts, and in cancellation mode clicking a grid row copies its values into the
' entry fields. BtnMainPrt_Click reads the row's hidden code and picks a per-printer routine from
' CmbGubun and OPT_EquitMent. Each routine loops over the configured copy counts, calling a
' single-receipt printer with pauses between copies. Cash_CardPrn_1300 reads one row by code and
' formats the whole cash receipt.
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
Imports System.Threading


Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the column layout for DG1. The style applies only when the bound table is named
    ''' "pdacard", and the order of the Add calls fixes the column indexes that DGCreditCard_Click
    ''' and BtnMainPrt_Click read by number. Each width is a base pixel value scaled by g_dMulty and
    ''' floored by Int, so 70 at a factor of 1.5 gives 105.
    ''' </summary>
    Private Sub CreateStyleApplist(ByRef DG1 As DataGrid)

        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "pdacard"

        Dim txtCol1 As New DataGridTextBoxColumn
        txtCol1.HeaderText = "구분"
        txtCol1.MappingName = "구분"
        txtCol1.Width = Int(70 * g_dMulty)
        txtCol1.NullText = ""

        Dim txtCol2 As New DataGridTextBoxColumn
        txtCol2.HeaderText = "승인일자"
        txtCol2.MappingName = "승인일자"
        txtCol2.Width = Int(75 * g_dMulty)
        txtCol2.NullText = ""

        Dim txtCol3 As New DataGridTextBoxColumn
        txtCol3.HeaderText = "승인번호"
        txtCol3.MappingName = "승인번호"
        txtCol3.Width = Int(70 * g_dMulty)
        txtCol3.NullText = ""

        Dim txtCol4 As New DataGridTextBoxColumn
        txtCol4.HeaderText = "금액"
        txtCol4.MappingName = "금액"
        txtCol4.Width = Int(50 * g_dMulty)
        txtCol4.NullText = ""

        Dim txtCol5 As New DataGridTextBoxColumn
        txtCol5.HeaderText = "할부기간"
        txtCol5.MappingName = "할부기간"
        txtCol5.Width = Int(60 * g_dMulty)
        txtCol5.NullText = ""

        Dim txtCol6 As New DataGridTextBoxColumn
        txtCol6.HeaderText = "카드번호"
        txtCol6.MappingName = "카드번호"
        txtCol6.Width = Int(130 * g_dMulty)
        txtCol6.NullText = ""

        Dim txtCol7 As New DataGridTextBoxColumn
        txtCol7.HeaderText = "유효기간"
        txtCol7.MappingName = "유효기간"
        txtCol7.Width = Int(60 * g_dMulty)
        txtCol7.NullText = ""

        Dim txtCol71 As New DataGridTextBoxColumn
        txtCol71.HeaderText = "카드종류"
        txtCol71.MappingName = "카드종류"
        txtCol71.Width = Int(90 * g_dMulty)
        txtCol71.NullText = ""

        Dim txtCol8 As New DataGridTextBoxColumn
        txtCol8.HeaderText = "매입사명"
        txtCol8.MappingName = "매입사명"
        txtCol8.Width = Int(75 * g_dMulty)
        txtCol8.NullText = ""

        Dim txtCol9 As New DataGridTextBoxColumn
        txtCol9.HeaderText = "가맹점번호"
        txtCol9.MappingName = "가맹점번호"
        txtCol9.Width = Int(75 * g_dMulty)
        txtCol9.NullText = ""

        Dim txtCol10 As New DataGridTextBoxColumn
        txtCol10.HeaderText = "처리자명"
        txtCol10.MappingName = "처리자명"
        txtCol10.Width = Int(60 * g_dMulty)
        txtCol10.NullText = ""


        ' A width of 0 hides the code column while keeping it in the row, so BtnMainPrt_Click can
        ' still read the record key through COL_코드.
        Dim txtCol11 As New DataGridTextBoxColumn
        txtCol11.HeaderText = "코드"
        txtCol11.MappingName = "코드"
        txtCol11.Width = Int(0 * g_dMulty)
        txtCol11.NullText = ""

        ts1.GridColumnStyles.Add(txtCol1)
        ts1.GridColumnStyles.Add(txtCol2)
        ts1.GridColumnStyles.Add(txtCol3)
        ts1.GridColumnStyles.Add(txtCol4)
        ts1.GridColumnStyles.Add(txtCol5)
        ts1.GridColumnStyles.Add(txtCol6)
        ts1.GridColumnStyles.Add(txtCol7)
        ts1.GridColumnStyles.Add(txtCol71)
        ts1.GridColumnStyles.Add(txtCol8)
        ts1.GridColumnStyles.Add(txtCol9)
        ts1.GridColumnStyles.Add(txtCol10)
        ts1.GridColumnStyles.Add(txtCol11)

        ' Clears the old styles first, so calling this again never leaves two styles with the same
        ' mapping name.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)

    End Sub
    ''' <summary>
    ''' Switches to approval mode: clears the inputs, colours the panels, and hides and disables the
    ''' date picker that only cancellations use.
    ''' </summary>
    Private Sub RdoApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoApp.Click

        Call TxtReset()

        Panel5.BackColor = m_cColor_192244255
        Panel12.BackColor = m_cColor_192244255
        Panel15.BackColor = m_cColor_192244255
        Panel19.BackColor = m_cColor_192244255
        Panel21.BackColor = m_cColor_192244255
        Panel17.BackColor = m_cColor_192244255
        Panel6.BackColor = m_cColor_192244255

        Panel2.Visible = False
        DTCardDate.Visible = False
        DTCardDate.Enabled = False

        ' The date row is hidden, so the grid panel moves up 23 units (168 to 145) and grows by
        ' the same 23. The grid grows from 70 to 93 to match.
        Panel84.Location = New Point(Int(4 * g_dMulty), Int(145 * g_dMulty))
        Panel84.Size = New Size(Int(232 * g_dMulty), Int(124 * g_dMulty))
        DGCreditCard.Size = New Size(Int(228 * g_dMulty), Int(93 * g_dMulty))
    End Sub

    ''' <summary>
    ''' Switches to cancellation mode, the mirror of RdoApp_Click. It shows the date picker and
    ''' shrinks the grid panel by the 23 units that the date row takes.
    ''' </summary>
    Private Sub RdoCancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoCancle.Click

        Call TxtReset()

        Panel5.BackColor = m_cColor_255192255
        Panel12.BackColor = m_cColor_255192255
        Panel15.BackColor = m_cColor_255192255
        Panel19.BackColor = m_cColor_255192255
        Panel21.BackColor = m_cColor_255192255
        Panel17.BackColor = m_cColor_255192255
        Panel6.BackColor = m_cColor_255192255

        Panel2.Visible = True
        DTCardDate.Visible = True
        DTCardDate.Enabled = True

        Panel84.Location = New Point(Int(4 * g_dMulty), Int(168 * g_dMulty))
        Panel84.Size = New Size(Int(232 * g_dMulty), Int(101 * g_dMulty))
        DGCreditCard.Size = New Size(Int(228 * g_dMulty), Int(70 * g_dMulty))

    End Sub

    ''' <summary>
    ''' Only in cancellation mode does a row click fill the form fields from the grid row. In
    ''' approval mode it only selects the row.
    ''' </summary>
    Private Sub DGCreditCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGCreditCard.Click
        ' Exits early when no rows are visible, so CurrentCell is not read on an empty grid.
        If DGCreditCard.VisibleRowCount = 0 Then Exit Sub
        Dim iRowIdx As Integer = DGCreditCard.CurrentCell.RowNumber
        If RdoCancle.Checked = True Then
            DGCreditCard.Select(iRowIdx)
            TxtUnitNO.Text = OPT_DanNum
            ' Takes the leading characters of column 1, up to the count held in COL_처리자명, and
            ' converts them with CDate. Text that is not a date throws here.
            DTCardDate.Value = CDate(Strings.Left(DGCreditCard.Item(iRowIdx, 1).ToString(), COL_처리자명)) ' 승인일자
            TxtAppNO.Text = DGCreditCard.Item(iRowIdx, 2).ToString() ' 승인번호
            TxtMoney.Text = DGCreditCard.Item(iRowIdx, 3).ToString() '승인금액
            ' Maps installment text to a combo index: "일시불" gives 0, "02" to "12" give 1 to 11,
            ' "24" gives 12 and "36" gives 13. Any other value leaves the current selection
            ' unchanged.
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "일시불" Then CmbInstallment.SelectedIndex = 0          '할부기간
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "02" Then CmbInstallment.SelectedIndex = 1
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "03" Then CmbInstallment.SelectedIndex = 2
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "04" Then CmbInstallment.SelectedIndex = 3
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "05" Then CmbInstallment.SelectedIndex = 4
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "06" Then CmbInstallment.SelectedIndex = 5
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "07" Then CmbInstallment.SelectedIndex = 6
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "08" Then CmbInstallment.SelectedIndex = 7
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "09" Then CmbInstallment.SelectedIndex = 8
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "10" Then CmbInstallment.SelectedIndex = 9
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "11" Then CmbInstallment.SelectedIndex = 10
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "12" Then CmbInstallment.SelectedIndex = 11
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "24" Then CmbInstallment.SelectedIndex = 12
            If DGCreditCard.Item(iRowIdx, 4).ToString() = "36" Then CmbInstallment.SelectedIndex = 13
            TxtCardNO.Text = DGCreditCard.Item(iRowIdx, 5).ToString() '카드번호
            ' Column 6 holding "1" selects index 1 of CmbGubun2, and any other value selects index
            ' 0.
            If DGCreditCard.Item(iRowIdx, 6).ToString() = "1" Then CmbGubun2.SelectedIndex = 1 Else CmbGubun2.SelectedIndex = 0 '유효기간
        Else
            DGCreditCard.Select(iRowIdx)
        End If
    End Sub

    Private Sub TxtAppNO_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAppNO.GotFocus

    End Sub

    ''' <summary>
    ''' Prints receipts for the selected grid row. The key comes from the hidden code column, and
    ''' Val turns text that is not numeric into 0.
    ''' </summary>
    Private Sub BtnMainPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMainPrt.Click
        Dim iRowIdx As Long
        Dim nCode As Integer
        Try
            Dim iTmp As Integer = 0
            If DGCreditCard.VisibleRowCount = 0 Then
                MyMsgBox("출력 할 내역이 없습니다.", "")
                Exit Sub
            End If
            iRowIdx = DGCreditCard.CurrentCell.RowNumber
            nCode = Val(DGCreditCard.Item(iRowIdx, COL_코드).ToString())

            Cursor.Current = Cursors.WaitCursor

            ' Index 0 of CmbGubun takes the card receipt routines, and any other index takes the
            ' cash ones. OPT_EquitMent values 1, 2 and 4 each choose a printer routine, and any
            ' other value prints nothing.
            If CmbGubun.SelectedIndex = 0 Then
                If OPT_EquitMent = 1 Then
                    CardPrt_Bluebird1300(nCode, m_bRePrint)
                ElseIf OPT_EquitMent = 2 Then
                    CardPrt_AT970(nCode)
                ElseIf OPT_EquitMent = 4 Then
                    CardPrt_STM(nCode, m_bRePrint)
                End If
            Else
                If OPT_EquitMent = 1 Then
                    Cash_CardPrt_Bluebird1300(nCode)
                ElseIf OPT_EquitMent = 2 Then
                    Cash_CardPrt_AT970(nCode)
                ElseIf OPT_EquitMent = 4 Then
                    Cash_CardPrt_STM(nCode)
                End If
            End If
            ' The cursor goes back to the default only when all copies finish without an
            ' exception.
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Sub

    ''' <summary>
    ''' Prints OPT_CardPrtPice_Customer cash receipts on the 1300 printer. The reader is closed
    ''' before printing and reopened after, with one-second pauses around the run and g_iCardPrtTime
    ''' milliseconds between copies. The loop tests with &lt;&gt;, so a count of 0 prints nothing.
    ''' </summary>
    Private Sub Cash_CardPrt_Bluebird1300(ByVal nCode As Integer)
        Dim i As Integer = 0
        Call Bluebird1300_Reder_Close()
        Thread.Sleep(1000)
        While i <> OPT_CardPrtPice_Customer
            Cash_CardPrn_1300(nCode)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        Thread.Sleep(1000)
        Call Bluebird1300_Reder_Open()
    End Sub
    ''' <summary>
    ''' Prints one cash receipt for the pdacard row whose code equals Code. It loads supplier
    ''' details, reads the transaction, works out the tax split and sends the formatted lines to the
    ''' printer. The Finally block waits for printing to end and releases the printer and database
    ''' objects even after an early Exit Sub.
    ''' </summary>
    Private Sub Cash_CardPrn_1300(ByVal Code As Integer)
        Dim Printer As New Bluebird.BIP.Printer.Printer() 'Printer 개체 생성
        Dim sqlConnection1 As SqlCeConnection = Nothing
        Dim SqlReader1 As SqlCeDataReader = Nothing
        Dim strSQL As String
        Dim strUserNG As String = ""
        Dim RetValue As Long
        Dim ERROR_OPEN As Boolean
        Dim dAmt1, dAmt2 As Double
        Dim paper As String = ""
        Dim gubun_name As String = ""
        Dim Dat0(2) As Byte

        Dim sOComnm As String = ""
        Dim sOCeonm As String = ""
        Dim sOAddr1 As String = ""
        Dim sOAddr2 As String = ""
        Dim sOTelno1 As String = ""
        Dim sOCompno As String = ""
        Dim sUsername As String = ""
        Try
            ' When the office option is "True", supplier details come from stored option values.
            ' Otherwise they come from the gg_ globals, and only the globals supply a second
            ' address line.
            If GetOptionValue("FrmCreditCard_Office_사용", "False") = "True" Then
                sOComnm = GetOptionValue("FrmCreditCard_Office_공급자", "")
                sOCeonm = GetOptionValue("FrmCreditCard_Office_대표자", "")
                sOAddr1 = GetOptionValue("FrmCreditCard_Office_주소", "")
                sOAddr2 = ""
                sOTelno1 = GetOptionValue("FrmCreditCard_Office_전화번호", "")
                sOCompno = GetOptionValue("FrmCreditCard_Office_사업자NO", "")
            Else
                sOComnm = gg_sOComnm
                sOCeonm = gg_sOCeonm
                sOAddr1 = gg_sOAddr1
                sOAddr2 = gg_sOAddr2
                sOTelno1 = gg_sOTelno1
                sOCompno = gg_sOCompno
            End If
            sUsername = g_sUsername
            strSQL = ""
            ' Selects eleven columns by position, and the reads below depend on this order. Code
            ' is an Integer, so it is joined into the WHERE clause as plain digits.
            strSQL = strSQL & "SELECT gubun, appdate, appno, appprice, install, cardno, affno, cardkind, cardoffname, unitno, username "
            strSQL = strSQL & " FROM pdacard "
            strSQL = strSQL & " WHERE code = " & Code
            Call GetSQLReaderLocal(sqlConnection1, strSQL, SqlReader1)
            Dim gubun As String
            Dim appdate As String
            Dim appno As String
            Dim appprice As Double
            Dim install As String
            Dim cardno As String
            Dim affno As String
            Dim username As String
            Dim coffname As String
            Dim unitno As String
            Dim affname As String

            If Not SqlReader1 Is Nothing AndAlso SqlReader1.Read() Then '데이타 읽기
                gubun = SqlReader1.Item(0).ToString
                appdate = SqlReader1.Item(1).ToString
                appno = SqlReader1.Item(2).ToString
                appprice = Val(SqlReader1.Item(3).ToString)
                install = SqlReader1.Item(4).ToString
                cardno = SqlReader1.Item(5).ToString
                affno = SqlReader1.Item(6).ToString
                username = SqlReader1.Item(7).ToString
                coffname = SqlReader1.Item(8).ToString
                unitno = SqlReader1.Item(9).ToString
                affname = SqlReader1.Item(COL_처리자명).ToString
                ' With tax type 1, the total is split into a supply amount (total / 1.1, rounded
                ' by RoundArith) and a tax equal to the remainder. A total of 11,000 gives about
                ' 10,000 and 1,000. With tax type 0 only the total is printed, so these stay
                ' unused.
                If cmbTaxType.SelectedIndex = 1 Then
                    dAmt1 = RoundArith(appprice / 1.1, 0)
                    dAmt2 = appprice - dAmt1
                End If

                sqlConnection1.Close()
                SqlReader1.Close()
            Else
                ' No matching row shows a message and exits, and the Finally block still runs the
                ' cleanup calls.
                MyMsgBox("로드할 데이타가 존재 하지 않습니다.", "")
                Exit Sub
            End If


            ' A gubun of 3 prints the cancellation title, and every other value prints the plain
            ' cash title.
            If Val(gubun) = 3 Then
                gubun_name = "   현 금 취 소   "
            Else
                gubun_name = "      현 금      "
            End If


            ' nA is a bold offset added to every print attribute when OPT_PrtBold is "True".
            ' Headings use 8 plus that offset.
            Dim nA As Long
            If OPT_PrtBold = "True" Then
                nA = 1
            Else
                nA = 0
            End If

            ' An affno of 0 prints the income-deduction label, and any other number prints the
            ' expense-proof label. Text that CDbl cannot convert throws, and the Catch shows the
            ' message.
            If CDbl(affno) = 0 Then
                paper = "  (소 득 공 제)  "
            Else
                paper = "  (지 출 증 빙)  "
            End If

            ' An Open failure is reported and the routine exits before any text is sent.
            ERROR_OPEN = Printer.Open(0)
            If ERROR_OPEN = False Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If
            Printer.SetDensity(4)
            Printer.SetLineSpacing(24)
            Printer.RegisterFontType(2)
            RetValue = Printer.PrintText(gubun_name & vbCrLf, 8 + nA)
            RetValue = Printer.PrintText(paper & vbCrLf, 8 + nA)
            RetValue = Printer.PrintText(" " & vbCrLf, nA)
            RetValue = Printer.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, nA)
            RetValue = Printer.PrintText("================================" & vbCrLf, nA)
            RetValue = Printer.PrintText("   공  급  자   " & vbCrLf, 8 + nA)
            RetValue = Printer.PrintText("================================" & vbCrLf, nA)
            RetValue = Printer.PrintText("공 급 자: " & sOComnm & vbCrLf, nA)
            RetValue = Printer.PrintText("사업자NO: " & sOCompno & vbCrLf, nA)
            RetValue = Printer.PrintText("대 표 자: " & sOCeonm & vbCrLf, nA)
            RetValue = Printer.PrintText("담 당 자: " & sUsername & vbCrLf, nA)
            RetValue = Printer.PrintText("주    소: " & sOAddr1 & sOAddr2 & vbCrLf, nA)
            RetValue = Printer.PrintText("전화번호: " & sOTelno1 & vbCrLf, nA)
            RetValue = Printer.PrintText("================================" & vbCrLf, nA)
            RetValue = Printer.PrintText("  승 인 정 보   " & vbCrLf, 8 + nA)
            RetValue = Printer.PrintText("================================" & vbCrLf, nA)
            RetValue = Printer.PrintText("사용자정보: " & cardno & vbCrLf, nA)
            RetValue = Printer.PrintText("승인  일시: " & appdate & vbCrLf, nA)
            ' The tax type chosen here must match the one used when dAmt1 and dAmt2 were computed
            ' above. Type 0 prints one approval amount, and any other type prints supply, tax and
            ' total lines.
            If cmbTaxType.SelectedIndex = 0 Then
                RetValue = Printer.PrintText("승인  금액: " & Format(appprice, "#,##0") & vbCrLf, nA)
            Else
                RetValue = Printer.PrintText("거래  금액: " & Format(dAmt1, "#,##0") & vbCrLf, nA)
                RetValue = Printer.PrintText("부  가  세: " & Format(dAmt2, "#,##0") & vbCrLf, nA)
                RetValue = Printer.PrintText("합      계: " & Format(appprice, "#,##0") & vbCrLf, nA)
            End If
            RetValue = Printer.PrintText("승인  번호: " & appno & vbCrLf, nA)
            RetValue = Printer.PrintText("================================" & vbCrLf, nA)

            RetValue = Printer.PrintText("       현금영수증문의사항" & vbCrLf, nA)
            RetValue = Printer.PrintText("--------------------------------" & vbCrLf, nA)
            RetValue = Printer.PrintText("상담전화 : 1544-2020 " & vbCrLf, nA)
            RetValue = Printer.PrintText("인 터 넷 : http://현금영수증.kr" & vbCrLf, nA)
            RetValue = Printer.PrintText("================================" & vbCrLf, nA)

            ' Feeds seven blank lines after the last text line.
            RetValue = Printer.PrintText(vbCrLf, 0)
            RetValue = Printer.PrintText(vbCrLf, 0)
            RetValue = Printer.PrintText(vbCrLf, 0)
            RetValue = Printer.PrintText(vbCrLf, 0)
            RetValue = Printer.PrintText(vbCrLf, 0)
            RetValue = Printer.PrintText(vbCrLf, 0)
            RetValue = Printer.PrintText(vbCrLf, 0)

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            Printer.WaitUntilPrintEnd()
            Printer.Close()
            If Not SqlReader1 Is Nothing Then SqlReader1.Close()
            If Not sqlConnection1 Is Nothing Then sqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Cash copies for the STM printer. It has the same loop and pauses as the 1300 version but no
    ''' reader close or reopen.
    ''' </summary>
    Private Sub Cash_CardPrt_STM(ByVal nCode As Integer)
        Dim i As Integer = 0
        Thread.Sleep(1000)
        While i <> OPT_CardPrtPice_Customer
            Cash_CardPrn_STM(nCode)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' Cash copies for the AT970 printer, with the same loop shape and no reader handling.
    ''' </summary>
    Private Sub Cash_CardPrt_AT970(ByVal nCode As Integer)
        Dim i As Integer = 0
        Thread.Sleep(1000)
        While i <> OPT_CardPrtPice_Customer
            Cash_CardPrn_AT970(nCode)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' Prints card receipts on the STM printer in a fixed order: customer copies, then store
    ''' copies, then card-company copies. Each count comes from its own option, and i is reset
    ''' between loops. bRePrint is passed through to every copy.
    ''' </summary>
    Private Sub CardPrt_STM(ByVal nCode As Integer, Optional ByVal bRePrint As Boolean = True)
        Dim i As Integer = 0
        Thread.Sleep(1000)
        While i <> OPT_CardPrtPice_Customer
            CardPrn_STM(nCode, RECEIPT_TYPE.CUSTOMER, bRePrint)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        i = 0
        While i <> OPT_CardPrtPice_Store
            CardPrn_STM(nCode, RECEIPT_TYPE.STORE, bRePrint)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        i = 0
        While i <> OPT_CardPrtPice_CardCompany
            CardPrn_STM(nCode, RECEIPT_TYPE.CARD_COMPANY, bRePrint)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' Card receipts on the AT970 printer, in the same customer, store, card-company order as
    ''' CardPrt_STM, with no reprint flag.
    ''' </summary>
    Private Sub CardPrt_AT970(ByVal nCode As Integer)
        Dim i As Integer = 0
        Thread.Sleep(1000)
        While i <> OPT_CardPrtPice_Customer
            CardPrn_AT970(nCode, RECEIPT_TYPE.CUSTOMER)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        i = 0
        While i <> OPT_CardPrtPice_Store
            CardPrn_AT970(nCode, RECEIPT_TYPE.STORE)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        i = 0
        While i <> OPT_CardPrtPice_CardCompany
            CardPrn_AT970(nCode, RECEIPT_TYPE.CARD_COMPANY)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' Card receipts on the 1300 printer in customer, store and card-company order. The reader is
    ''' closed first and reopened only after all three loops and the final one-second pause. An
    ''' exception inside this method skips the reopen and goes to the caller's Catch.
    ''' </summary>
    Private Sub CardPrt_Bluebird1300(ByVal nCode As Integer, Optional ByVal bRePrint As Boolean = True)
        Dim i As Integer = 0

        Call Bluebird1300_Reder_Close()
        Thread.Sleep(1000)
        While i <> OPT_CardPrtPice_Customer
            CardPrn_1300(nCode, RECEIPT_TYPE.CUSTOMER, bRePrint)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        i = 0
        While i <> OPT_CardPrtPice_Store
            CardPrn_1300(nCode, RECEIPT_TYPE.STORE, bRePrint)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        i = 0
        While i <> OPT_CardPrtPice_CardCompany
            CardPrn_1300(nCode, RECEIPT_TYPE.CARD_COMPANY, bRePrint)
            i += 1
            Thread.Sleep(g_iCardPrtTime)
        End While
        Thread.Sleep(1000)
        Call Bluebird1300_Reder_Open()
    End Sub

End Class
