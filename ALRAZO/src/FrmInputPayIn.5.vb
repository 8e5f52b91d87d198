' Records incoming or outgoing payments for one customer and works out the balance shown on the
' form. DataLoad must run first: it stores the customer code, the business mode (1 for sales,
' anything else for purchases), the table name and the labels, and fills the grid. The Load
' handler then fills the payment-method lists, restores the last-used method from saved options,
' resets the shared point totals and pre-fills the amount. The point button reads the customer's
' point settings from the server and passes them through shared globals to the point dialog.
Partial Public Class FrmInputPayIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds "receive" or "payment" as chosen by DataLoad from the business mode.
    ''' </summary>
    Private m_sTblName As String

    Private Function IsContainCashStr(ByVal sBigo As String) As Boolean
        IsContainCashStr = False

        ' Only the first three characters are compared, and each accepted prefix is exactly three
        ' characters including its slash, so text shorter than three characters, or empty text,
        ' yields False.
        Dim Result As String = Strings.Left(sBigo, 3)

        Select Case Result
            Case "현금/"
                IsContainCashStr = True
            Case "카드/"
                IsContainCashStr = True
            Case "통장/"
                IsContainCashStr = True
        End Select
    End Function

    Private Sub BtnPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPoint.Click
        '포인트 사용 금액
        g_dRecepMoney = Val(txtInPrice.Text)

        ' The customer code is embedded in the filter with its single quotes doubled so it stays
        ' inside the SQL string literal.
        g_dCurnpoint = Val(GetSQLScalaSvr("customer", "curnpoint", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'"))

        '포인트 지급 여부 판단
        Dim bOpt As Boolean = False
        Dim bUnChk As Boolean = False
        Dim iOpt As Integer
        Dim lDbVersion As Integer

        '에이전트 옵션 확인
        iOpt = Val(GetOptionValue("ProgramGu", "0"))
        'DB버전 확인
        lDbVersion = Val(ModDBFuncSVR.GetSQLScalaSvr("dbversion", "ver", "dbid = 'main'"))

        '표준 에이전트 옵션별 포인트 지급여부 확인
        Select Case iOpt
            ' Each program option needs its own minimum database version before point records are
            ' allowed: 0 needs 100, 1 needs 96, 2 needs 30. For example, option 1 with version 97
            ' enables them; any other option value leaves bOpt False.
            Case 0
                bOpt = IIf(lDbVersion >= 100, True, False)
            Case 1
                bOpt = IIf(lDbVersion >= 96, True, False)
            Case 2
                bOpt = IIf(lDbVersion >= 30, True, False)
        End Select

        If bOpt = True Then
            '레코드별 포인트 적용
            If Val(GetSQLScalaSvr("customer", "pointindex", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'")) = 1 Then
                bUnChk = True
            End If
        End If

        '포인트 POP
        If CmbCashType2.SelectedIndex = 1 Then      '카드결제시
            If GetOptValSvr("POS거래처별포인트", "0") = "1" Or bUnChk = True Then   '거래처별 포인트
                FrmPoint.TxtPointPecent.Text = CStr(Val(GetSQLScalaSvr("customer", "pointcard", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'")))
            Else
                FrmPoint.TxtPointPecent.Text = CStr(OPT_PC_dPointPcntCard)
            End If
        Else        '현금 포인트 적용
            If GetOptValSvr("POS거래처별포인트", "0") = "1" Or bUnChk = True Then   '거래처별 포인트
                FrmPoint.TxtPointPecent.Text = CStr(Val(GetSQLScalaSvr("customer", "pointcash", "code = '" & Replace(g_sCusTomCode, "'", "''") & "'")))
            Else
                FrmPoint.TxtPointPecent.Text = CStr(OPT_PC_dPointPcnt)
            End If
        End If

        FrmPoint.TxtOldPnt.Text = CStr(g_dCurnpoint)
        FrmPoint.TxtSavePnt.Text = CStr(g_dSavePoint)
        FrmPoint.TxtUsePnt.Text = "0"       '포인트 사용값
        ' No points are used yet, so the projected total is the current balance plus points saved
        ' in this session, for example 1,200 + 300 = 1,500.
        FrmPoint.TxtTotalPnt.Text = CStr(g_dCurnpoint + g_dSavePoint - 0)
        ' ShowDialog blocks until the point form closes.
        FrmPoint.ShowDialog()
    End Sub

    Private Sub InitGrid()
        DG_Degign(DGReceive)

        Dim ts1 As New DataGridTableStyle
        With ts1
            ' The style only takes effect when this name matches the name of the table bound to
            ' the grid.
            .MappingName = "Receive"

            Dim colDate As New DataGridTextBoxColumn
            With colDate
                ' The column names follow the business mode, so the source table must use the
                ' deposit or the withdrawal column names to match.
                If m_iBizMode = 1 Then
                    .HeaderText = "입금일자"
                    .MappingName = "입금일자"
                Else
                    .HeaderText = "출금일자"
                    .MappingName = "출금일자"
                End If
                ' Widths scale with g_dMulty and are truncated, for example 70 × 1.25 = 87.5
                ' becomes 87.
                .Width = Int(70 * g_dMulty)
                .NullText = ""
            End With

            Dim colCCode As New DataGridTextBoxColumn
            With colCCode
                .HeaderText = "거래처코드"
                .MappingName = "거래처코드"
                ' A zero width hides the customer code while keeping it in each row; the code
                ' column below is hidden the same way.
                .Width = Int(0 * g_dMulty)
                .NullText = ""
            End With


            Dim colIprice As New DataGridTextBoxColumn
            With colIprice
                If m_iBizMode = 1 Then
                    .HeaderText = "입금액"
                    .MappingName = "입금액"
                Else
                    .HeaderText = "출금액"
                    .MappingName = "출금액"
                End If
                .Width = Int(60 * g_dMulty)
                .NullText = ""
            End With

            Dim colDCPrice As New DataGridTextBoxColumn
            With colDCPrice
                .HeaderText = "할인액"
                .MappingName = "할인액"
                .Width = Int(60 * g_dMulty)
                .NullText = ""
            End With

            Dim colPaymnetWay As New DataGridTextBoxColumn
            With colPaymnetWay
                .HeaderText = "결제방법"
                .MappingName = "결제방법"
                .Width = Int(60 * g_dMulty)
                .NullText = ""
            End With

            Dim colSavePoint As New DataGridTextBoxColumn
            With colSavePoint
                .HeaderText = "적립PT"
                .MappingName = "적립PT"
                .Width = Int(60 * g_dMulty)
                .NullText = ""
            End With

            Dim colUsePoint As New DataGridTextBoxColumn
            With colUsePoint
                .HeaderText = "사용PT"
                .MappingName = "사용PT"
                .Width = Int(60 * g_dMulty)
                .NullText = ""
            End With

            Dim colCauseFg As New DataGridTextBoxColumn
            With colCauseFg
                .HeaderText = "서명"
                .MappingName = "서명"
                .Width = Int(60 * g_dMulty)
                .NullText = ""
            End With

            Dim colCode As New DataGridTextBoxColumn
            With colCode
                .HeaderText = "코드"
                .MappingName = "코드"
                .Width = Int(0 * g_dMulty)
                .NullText = ""
            End With

            .GridColumnStyles.Add(colDate)
            .GridColumnStyles.Add(colCCode)
            .GridColumnStyles.Add(colIprice)
            .GridColumnStyles.Add(colDCPrice)
            .GridColumnStyles.Add(colPaymnetWay)
            .GridColumnStyles.Add(colSavePoint)
            .GridColumnStyles.Add(colUsePoint)
            .GridColumnStyles.Add(colCauseFg)
            .GridColumnStyles.Add(colCode)

        End With
        ' Clearing first stops a second call from adding a style with a mapping name already
        ' present.
        DGReceive.TableStyles.Clear()
        DGReceive.TableStyles.Add(ts1)
    End Sub

    Private Sub FrmInputPayIn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        FormInit(Me)


        ' The lists are filled before the saved selection is restored below, because that restore
        ' looks up items by text.
        Load_Cash()
        Load_CrCard()
        Load_Bank()

        If g_sLogginID = "demo_user_one" Or g_sLogginID = "demo_user_two" Or g_sLogginID = "demo_user_three" Then
            CmbCashType2.Items.Add("어음")
        End If

        ' The last-used main and sub method come from saved options; an unknown main value leaves
        ' the current selection untouched.
        Dim strMain As String = GetOptionValue("LastPayMain", "")
        Dim strSub As String = GetOptionValue("LastPaySub", "")

        If strMain = "" Then
            CmbCashType2.SelectedIndex = 0
        ElseIf strMain = "현금" Then
            CmbCashType2.SelectedIndex = 0

            If GetOptionValue("ChkInputCard", "False") = "True" Then
                ' IndexOf returns -1 when the saved text is no longer in the list, so the first
                ' entry is used instead.
                If CmbCash.Items.IndexOf(strSub) = -1 Then
                    CmbCash.SelectedIndex = 0
                Else
                    CmbCash.SelectedIndex = CmbCash.Items.IndexOf(strSub)
                End If
            End If

        ElseIf strMain = "카드" Then
            CmbCashType2.SelectedIndex = 1
            CmbCard2.SelectedIndex = 0

        ElseIf strMain = "통장" Then
            CmbCashType2.SelectedIndex = 2
            If CmbBank.Items.IndexOf(strSub) = -1 Then
                CmbBank.SelectedIndex = 0
            Else
                CmbBank.SelectedIndex = CmbBank.Items.IndexOf(strSub)
            End If

        ElseIf strMain = "어음" Then
            ' Index 3 is the extra item added above, when this user has it.
            If CmbCashType2.Items.Count > 3 Then
                CmbCashType2.SelectedIndex = 3
            Else
                CmbCashType2.SelectedIndex = 0
            End If
        End If

        ' Point totals are shared globals, so they are zeroed for each new form before the point
        ' dialog can read them.
        g_dSavePoint = 0
        g_dUsePoint = 0

        InitGrid()
        ' The clear runs before the amount is pre-filled, so the amount set below is kept.
        IP_Clear_Txt()


        ' The option values are the strings "True" or "False" and are converted to Boolean by the
        ' If.
        If GetOptionValue("ChkInputPrice", "True") Then
            If GetOptionValue("ChkCurrentSalePrice", "False") Then
                ' With the current-sale option on, the pending sale amount is added to the
                ' outstanding balance, for example 10,000 owed plus a 5,000 sale gives 15,000.
                If m_CurrentSalePrice = "" Then
                    txtInPrice.Text = GetCusMisu(g_sCusTomCode, m_iBizMode)
                Else
                    txtInPrice.Text = GetCusMisu(g_sCusTomCode, m_iBizMode) + CDbl(m_CurrentSalePrice)
                End If
            Else
                txtInPrice.Text = GetCusMisu(g_sCusTomCode, m_iBizMode)
            End If
        Else
            txtInPrice.Text = ""
        End If

        ' The balance is the previous balance plus the total minus today's amount, for example
        ' 10,000 + 3,000 − 2,000 gives "11,000". CDbl fails on empty text, so these boxes must
        ' already hold numbers; DataLoad fills two of them.
        TxtMisu.Text = Format((CDbl(TxtMisu.Text.Replace(",", "")) + CDbl(txtTotalm.Text.Replace(",", "")) - CDbl(txtTodayM.Text.Replace(",", ""))), "#,##0.###")

    End Sub

    Sub DataLoad(ByVal sCCode As String, ByVal sCName As String, ByVal sCurrentSalePrice As String, Optional ByVal iBizMode As Integer = 1)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        TxtCusName.Text = sCName
        g_sCusTomCode = sCCode
        m_CurrentSalePrice = sCurrentSalePrice

        ' Only 1 selects the sales path below; every other value is treated as purchases.
        m_iBizMode = iBizMode '1 매출, 2 매입

        '이월금액
        TxtMisu.Text = Format(GetCusMisu(g_sCusTomCode, iBizMode), "#,##0.###")
        '당일매출(입금) 및 출금액
        txtTodayM.Text = Format(GetTodaySales(g_sCusTomCode, iBizMode), "#,##0.###")


        If m_iBizMode = 1 Then
            m_sTblName = "receive"
            Me.Text = "입금 등록"
            Label1.Text = "당일매출"
            Label3.Text = "당일입금"
            Label13.Text = "입금액"
            Label25.Text = "전미수"
            BtnipSave.Text = "입금"

            If OPT_PC_sPointUse = "True" Then
                BtnPoint.Visible = True
            Else
                BtnPoint.Visible = False
            End If
            BtnReceipt.Visible = True
        Else
            m_sTblName = "payment"
            Me.Text = "출금 등록"
            Label1.Text = "당일매입"
            Label3.Text = "당일출금"
            Label13.Text = "출금액"
            Label25.Text = "전미불"
            BtnipSave.Text = "출금"

            BtnPoint.Visible = False
            BtnReceipt.Visible = False
        End If


        ' The grid is filled last, after m_sTblName and the customer code have been set.
        Refresh_Recept()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Load_Cash()
        CmbCash.Items.Clear()
        CmbCash.Items.Add("영수증 미발급")
        CmbCash.Items.Add("영수증 발급")
        CmbCash.SelectedIndex = 0
    End Sub

    Private Sub Load_CrCard()
        Try
            Dim strList() As String

            Dim sendstr As String = ""
            ' The request begins with a tab-separated header of login, user code and two request
            ' fields, ended by a carriage return, followed by the query text.
            sendstr = sendstr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            sendstr = sendstr & "SELECT code, name "
            sendstr = sendstr & " FROM crcard "
            sendstr = sendstr & " WHERE hidden = 0 "
            sendstr = sendstr & " LIMIT 50 "

            Dim netrn As String = SendDataToServer(sendstr)

            ' A reply starting with "e" is an error; otherwise its first character is a status
            ' marker and is removed before the rows are parsed. An empty reply makes Substring
            ' throw, which the Catch below reports.
            If netrn.Substring(0, 1) <> "e" Then
                netrn = netrn.Substring(1)

                CmbCard2.Items.Clear()
                strList = netrn.Split(vbCrLf)

                ' The loop stops one element short, skipping the remainder after the final line
                ' break. Tabs between the code and the name become spaces in each item.
                For nCntr = 0 To strList.Length - 2
                    CmbCard2.Items.Add(Replace(strList(nCntr), vbTab, " "))
                Next
            Else
                MyMsgBox("신용카드 데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.", "")
            End If


            If CmbCard2.Items.Count > 0 Then
                CmbCard2.SelectedIndex = 0
            End If


        Catch ex As Exception
            MyMsgBox("신용카드 데이터 로드 실패", "")
        End Try
    End Sub

    Private Sub Load_Bank()
        Try

            Dim strList() As String


            Dim sendstr As String = ""
            sendstr = sendstr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "4" & vbCr

            sendstr = sendstr & "SELECT code, bkname, name, number "
            sendstr = sendstr & " FROM bankbook "
            sendstr = sendstr & " WHERE hidden = 0 "
            sendstr = sendstr & " AND ocode = " & g_nOcode
            sendstr = sendstr & " LIMIT 50 "

            Dim netrn As String = SendDataToServer(sendstr)

            If netrn.Substring(0, 1) <> "e" Then
                ' A bare "s" means success with no rows, so the existing bank list is left as it
                ' was.
                If netrn <> "s" Then
                    netrn = netrn.Substring(1)
                    CmbBank.Items.Clear()
                    strList = netrn.Split(vbCrLf)

                    For nCntr = 0 To strList.Length - 2
                        CmbBank.Items.Add(Replace(strList(nCntr), vbTab, " "))
                    Next

                    If CmbBank.Items.Count > 0 Then
                        CmbBank.SelectedIndex = 0
                    End If
                End If
            Else
                MyMsgBox("통장 데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.", "")
            End If
        Catch exSystem As Exception
            MyMsgBox("통장 데이터 로드 실패", "")
        End Try

    End Sub

    Private Sub IP_Clear_Txt()
        txtInPrice.Text = ""
        TxtIpDC.Text = ""
        TxtIpMemo.Text = ""
        TxtIpDCP.Text = ""
    End Sub

    Private Sub Refresh_Recept()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The count is reset first so it reads zero while the load runs, then it takes the row
        ' count returned by Load_receive.
        m_RowCount = 0
        m_RowCount = Load_receive(DGReceive, g_sCusTomCode)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


End Class
