''' <summary>
''' Shows one customer's receive or payment records for a date range in a DataGrid, fetched from a
''' server as tab- and CR-delimited text. The user first picks a customer through FindCustomer,
''' which fills txtCCode. btnSearch refuses to query until that code is set, then calls
''' Refresh_Trader, which runs Load_Search_Trader, and MessageSelect briefly shows PnlSelect.
''' Load_Search_Trader builds a request from CmbGubun, ChkAll and the two date pickers, parses the
''' reply into a TradeList table ending in a 합계 row, and rebinds the grid. The grid style is keyed
''' to the table name TradeList, so every table bound here must carry that name.
''' </summary>
Public Class FrmRecDetail

    Private m_RowCount As Integer

    Private Const COL_입금일자 As Integer = 0
    Private Const COL_거래처명 As Integer = 1
    Private Const COL_금액 As Integer = 2
    Private Const COL_할인 As Integer = 3
    Private Const COL_결재방법 As Integer = 4
    Private Const COL_비고 As Integer = 5

    '메뉴 종료
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    '가상키보드 On/Off
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Flips the soft input panel each time this menu item is chosen.
        If Me.InputPanel1.Enabled = True Then
            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Me.Close()
    End Sub

    Private Sub FrmRecDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim DS As New DataSet
        Dim DtTbl1 As New DataTable("TradeList")

        ' Places the main panel at the offsets held in ALRAZO.g_iOSX and g_iOSY.
        Me.PnlMain.Location = New Point(ALRAZO.g_iOSX, ALRAZO.g_iOSY)

        Me.CmbGubun.Items.Add("입금내역 검색")
        Me.CmbGubun.Items.Add("출금내역 검색")

        ' Index 0 means a receive search and index 1 a payment search; this index picks both the
        ' queried table and the customer kind in FindCustomer.
        Me.CmbGubun.SelectedIndex = 0

        Call ALRAZO.FormInit(Me)

        ' Binds an empty TradeList table so the grid shows its styled headers before any search.
        Call GradeReset(Me.DGTradeSearch, DS, DtTbl1)

        ' Both pickers start at today, so a first search covers only the current date.
        Me.DTdate1.Value = Format(Now(), "yyyy-MM-dd")
        Me.DTdate2.Value = Format(Now(), "yyyy-MM-dd")

        Me.Show()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Adds the six text columns, binds the table, applies the shared grid design and the TradeList
    ''' style, then clears the rows. Any exception is swallowed, so the grid can stay unstyled
    ''' without notice. The dataset argument is not read.
    ''' </summary>
    Private Sub GradeReset(ByRef DG1 As System.Windows.Forms.DataGrid, ByRef dataset As System.Data.DataSet, ByRef DtTbl As System.Data.DataTable)
        Try
            DtTbl.Clear()

            DtTbl.Columns.Add(New System.Data.DataColumn("입금일자", GetType(String)))
            DtTbl.Columns.Add(New System.Data.DataColumn("거래처명", GetType(String)))
            DtTbl.Columns.Add(New System.Data.DataColumn("금액", GetType(String)))
            DtTbl.Columns.Add(New System.Data.DataColumn("할인", GetType(String)))
            DtTbl.Columns.Add(New System.Data.DataColumn("결재방법", GetType(String)))
            DtTbl.Columns.Add(New System.Data.DataColumn("비고", GetType(String)))


            DG1.DataSource = DtTbl

            Call ALRAZO.DG_Degign(DG1)

            Call CreateStyleTrade(DG1)

            DtTbl.Clear()

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Each width is a base width times ALRAZO.g_dMulty, truncated by Int; with g_dMulty at 1.5 the
    ''' base of 70 becomes 105 and the base of 50 becomes 75.
    ''' </summary>
    Private Sub CreateStyleTrade(ByRef DG1 As System.Windows.Forms.DataGrid)

        Dim TableStyle As New DataGridTableStyle
        ' The style applies only when the bound table is named TradeList.
        TableStyle.MappingName = "TradeList"

        Dim BoundCol_입금일자 As New DataGridTextBoxColumn()
        BoundCol_입금일자.HeaderText = "입금일자"
        BoundCol_입금일자.MappingName = "입금일자"
        BoundCol_입금일자.Width = Int(70 * ALRAZO.g_dMulty)
        BoundCol_입금일자.NullText = ""

        Dim BoundCol_거래처명 As New DataGridTextBoxColumn()
        BoundCol_거래처명.HeaderText = "거래처명"
        BoundCol_거래처명.MappingName = "거래처명"
        BoundCol_거래처명.Width = Int(100 * ALRAZO.g_dMulty)
        BoundCol_거래처명.NullText = ""

        Dim BoundCol_금액 As New DataGridTextBoxColumn()
        BoundCol_금액.HeaderText = "금액"
        BoundCol_금액.MappingName = "금액"
        BoundCol_금액.Width = Int(60 * ALRAZO.g_dMulty)
        BoundCol_금액.NullText = ""

        Dim BoundCol_할인 As New DataGridTextBoxColumn()
        BoundCol_할인.HeaderText = "할인"
        BoundCol_할인.MappingName = "할인"
        BoundCol_할인.Width = Int(60 * ALRAZO.g_dMulty)
        BoundCol_할인.NullText = ""

        Dim BoundCol_결재방법 As New DataGridTextBoxColumn()
        BoundCol_결재방법.HeaderText = "결재방법"
        BoundCol_결재방법.MappingName = "결재방법"
        BoundCol_결재방법.Width = Int(50 * ALRAZO.g_dMulty)
        BoundCol_결재방법.NullText = ""

        Dim BoundCol_비고 As New DataGridTextBoxColumn()
        BoundCol_비고.HeaderText = "비고"
        BoundCol_비고.MappingName = "비고"
        BoundCol_비고.Width = Int(50 * ALRAZO.g_dMulty)
        BoundCol_비고.NullText = ""


        TableStyle.GridColumnStyles.Add(BoundCol_입금일자)
        TableStyle.GridColumnStyles.Add(BoundCol_거래처명)
        TableStyle.GridColumnStyles.Add(BoundCol_금액)
        TableStyle.GridColumnStyles.Add(BoundCol_할인)
        TableStyle.GridColumnStyles.Add(BoundCol_결재방법)
        TableStyle.GridColumnStyles.Add(BoundCol_비고)

        ' Clearing first keeps a repeated search from adding a second style with the same mapping
        ' name, which DataGrid rejects with an exception.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle)


    End Sub

    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)

        Dim Frm1 As New ALRAZO.FrmCustFind
        Dim Bsg2 As ALRAZO.enmBuySellGubun2


        ' A receive search looks up 매출 customers and a payment search looks up 매입 customers.
        If Me.CmbGubun.SelectedIndex = 0 Then
            Bsg2 = enmBuySellGubun2.BSG2_매출
        ElseIf Me.CmbGubun.SelectedIndex = 1 Then
            Bsg2 = enmBuySellGubun2.BSG2_매입
        End If

        ' The picker dialog opens only when FindData reports more than one match; otherwise the
        ' outcome rests on whatever DialogResult FindData left on the form.
        If Frm1.FindData(sFindText, Bsg2, sChoSung) > 1 Then
            Frm1.ShowDialog()
        End If

        ' Any result other than OK clears both boxes, so btnSearch refuses to run until a customer
        ' is chosen again.
        If Frm1.DialogResult <> Windows.Forms.DialogResult.OK Then
            Me.txtCCode.Text = ""
            Me.txtCName.Text = ""
            Me.txtCName.Focus()
            Frm1.Dispose()
            Exit Sub
        Else
            Me.txtCCode.Text = Frm1.SelData.CustCode
            Me.txtCName.Text = Frm1.SelData.CustName
        End If
        Frm1.Dispose()

    End Sub

   
    Private Sub btnCSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSearch.Click
        Call FindCustomer(Me.txtCName.Text, "")

    End Sub


    Private Sub BtnTxtClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear2.Click
        Me.txtCName.Text = ""
        Me.txtCCode.Text = ""
        Me.txtCName.Focus()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' txtCCode is filled only by a successful FindCustomer, so typing a name alone does not
        ' allow a search.
        If Me.txtCCode.Text = "" Then
            MyMsgBox("거래처를 먼저 검색하세요.", "")
            Me.txtCName.Focus()
            Exit Sub
        Else
            Call Refresh_Trader(Me.txtCCode.Text)
            ' Runs after the grid loads, even when nothing was found.
            Call MessageSelect()
        End If

    End Sub

    Private Sub Refresh_Trader(ByVal ccode As String)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Holds the row count including the 합계 row, so 3 records give 4.
        Me.m_RowCount = 0
        Me.m_RowCount = Me.Load_Search_Trader(Me.DGTradeSearch, Me.txtCCode.Text)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Function Load_Search_Trader(ByRef DG1 As System.Windows.Forms.DataGrid, ByVal ccode As String) As Integer

        Dim DtTbl1 As New DataTable("TradeList")
        Dim Row1 As System.Data.DataRow
        Dim TempInt1 As Integer
        Dim Msgstr1 As String
        Dim SendStr1 As String
        Dim DBTable As String = ""
        Dim MyTempColl() As String
        Dim MyTempColl1() As String
        Dim dTotalPrice As Double
        Dim dTotalDiscount As Double


        Try

            DtTbl1.Clear()

            Select Case Me.CmbGubun.SelectedIndex
                Case 0
                    DBTable = "receive"
                Case 1
                    DBTable = "payment"
            End Select

            SendStr1 = ""
            ' Header line for the server: login ID, user code and the fixed fields 002 and 6,
            ' tab-separated and ended by vbCr; the SQL text follows it.
            SendStr1 = SendStr1 & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "6" & vbCr


            SendStr1 = SendStr1 & " SELECT "
            SendStr1 = SendStr1 & " r.dealdate "
            SendStr1 = SendStr1 & ", c.compname "
            SendStr1 = SendStr1 & ", r.amount "
            SendStr1 = SendStr1 & ", r.dc "
            SendStr1 = SendStr1 & ", r.type "
            SendStr1 = SendStr1 & ", r.submemo "
            SendStr1 = SendStr1 & " FROM " & DBTable & " as r, customer as c "
            ' Single quotes are doubled so that a code containing a quote stays inside the
            ' literal.
            SendStr1 = SendStr1 & " WHERE r.ccode = '" & Replace(ccode, "'", "''") & "' "
            SendStr1 = SendStr1 & " AND r.ccode = c.code "

            ' With ChkAll unchecked, only rows whose regucode is the current user are returned;
            ' checked, every user's records appear, as BtnHelp explains.
            If Me.ChkAll.Checked = False Then
                SendStr1 = SendStr1 & " AND r.regucode = '" & Replace(g_sUsercode, "'", "''") & "' "
            End If

            ' Both date bounds are inclusive, and LIMIT 50 caps the result at 50 records before
            ' the total row is added.
            SendStr1 = SendStr1 & " AND r.dealdate >= '" & ALRAZO.DataFormatChange(Me.DTdate1.Value.ToShortDateString) & "' "
            SendStr1 = SendStr1 & " AND r.dealdate <= '" & ALRAZO.DataFormatChange(Me.DTdate2.Value.ToShortDateString) & "' "
            SendStr1 = SendStr1 & " LIMIT 50 "

            Msgstr1 = SendDataToServer(SendStr1)

            ' A reply starting with e counts as a transfer error; an empty reply makes Substring
            ' throw, which ends in the Catch block.
            If Msgstr1.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            End If
            ' A bare s means no records: the grid resets to an empty styled table and the function
            ' returns 0.
            If Msgstr1 = "s" Then
                Call GradeReset(Me.DGTradeSearch, Nothing, DtTbl1)
                Exit Function
            End If

            DtTbl1.Columns.Add(New System.Data.DataColumn("입금일자", GetType(String)))
            DtTbl1.Columns.Add(New System.Data.DataColumn("거래처명", GetType(String)))
            DtTbl1.Columns.Add(New System.Data.DataColumn("금액", GetType(String)))
            DtTbl1.Columns.Add(New System.Data.DataColumn("할인", GetType(String)))
            DtTbl1.Columns.Add(New System.Data.DataColumn("결재방법", GetType(String)))
            DtTbl1.Columns.Add(New System.Data.DataColumn("비고", GetType(String)))

            ' Drops the leading status character, then one trailing vbCr, so Split yields no empty
            ' last record.
            Msgstr1 = Msgstr1.Substring(1)
            If Microsoft.VisualBasic.Right(Msgstr1, 1) = vbCr Then Msgstr1 = Microsoft.VisualBasic.Left(Msgstr1, Len(Msgstr1) - 1)
            MyTempColl1 = Msgstr1.Split(vbCr)


            For TempInt1 = 0 To MyTempColl1.Length - 1
                MyTempColl = MyTempColl1(TempInt1).Split(vbTab)
                ' Parsing stops at the first record with fewer than six fields, and any later
                ' records are ignored.
                If MyTempColl.Length < 6 Then Exit For
                Row1 = DtTbl1.NewRow()
                Row1(0) = IIf(IsDBNull(MyTempColl(0)), "", MyTempColl(0))
                Row1(1) = IIf(IsDBNull(MyTempColl(1)), "", MyTempColl(1))
                ' In payment searches with OPT_BUYPRICEHIDE set, the amount and discount show as
                ' ****.
                If Me.CmbGubun.SelectedIndex = 1 AndAlso OPT_BUYPRICEHIDE Then
                    '구매시 금액을 숨김
                    Row1(2) = "****"
                    Row1(3) = "****"
                Else
                    Row1(2) = IIf(IsDBNull(MyTempColl(2)), "", MyTempColl(2))
                    Row1(3) = IIf(IsDBNull(MyTempColl(3)), "", MyTempColl(3))
                End If

                ' Payment-type codes 1, 5 and 6 map to 현금, 카드 and 통장; any other code leaves the
                ' cell blank.
                If IIf(IsDBNull(MyTempColl(4)), "", MyTempColl(4)) = "1" Then
                    Row1(4) = "현금"
                ElseIf IIf(IsDBNull(MyTempColl(4)), "", MyTempColl(4)) = "5" Then
                    Row1(4) = "카드"
                ElseIf IIf(IsDBNull(MyTempColl(4)), "", MyTempColl(4)) = "6" Then
                    Row1(4) = "통장"
                Else
                    Row1(4) = ""
                End If

                Row1(5) = IIf(IsDBNull(MyTempColl(5)), "", MyTempColl(5))

                ' Totals use the raw server text even when the cells are masked. Val reads leading
                ' digits, so 1200 and 300 add to 1500, and non-numeric text adds 0.
                dTotalPrice = dTotalPrice + Val(MyTempColl(2))
                dTotalDiscount = dTotalDiscount + Val(MyTempColl(3))

                DtTbl1.Rows.Add(Row1)

            Next

            Row1 = DtTbl1.NewRow()

            Row1(0) = "합계"
            Row1(1) = ""

            If Me.CmbGubun.SelectedIndex = 1 AndAlso OPT_BUYPRICEHIDE Then
                '구매시 금액을 숨김
                Row1(2) = "****"
                Row1(3) = "****"
            Else
                ' The amount total gets separators and two decimals, so 1500 becomes 1,500.00. The
                ' discount total is plain ToString.
                Row1(2) = Format(dTotalPrice, "#,##0.00")
                Row1(3) = dTotalDiscount.ToString
            End If

            Row1(4) = ""
            Row1(5) = ""

            DtTbl1.Rows.Add(Row1)

            ' Rebinding the new table and reapplying the style replaces the previous results.
            DG1.DataSource = DtTbl1

            Call ALRAZO.DG_Degign(DG1)

            Call CreateStyleTrade(DG1)

            ' The count includes the 합계 row.
            Return DtTbl1.Rows.Count

        Catch ex As Exception
            ' Resets the grid to its headers and reports a display error, and the function then
            ' returns 0.
            Call GradeReset(Me.DGTradeSearch, Nothing, DtTbl1)
            MyMsgBox("입금/출금 그리드 표시 오류", "")
        End Try

    End Function


    Private Sub MessageSelect()

        Try

            ' The position is scaled by g_dMulty like the grid columns; at 1.0 the panel sits at
            ' 50, 114.
            Me.PnlSelect.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            Me.PnlSelect.Visible = True
            ' The timer hides the panel after g_nTimerTime milliseconds.
            Me.Timer1.Interval = g_nTimerTime
            Me.Timer1.Enabled = True

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try

            Me.PnlSelect.Visible = False
            ' Disabling the timer makes the notice fire once per search.
            Me.Timer1.Enabled = False

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        MyMsgBox("전체내역:다른직원이 처리한 입/출금 내역까지 보입니다.", "")
    End Sub
End Class
