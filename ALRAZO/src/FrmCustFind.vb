''' <summary>
''' Searches the customer table through SendDataToServer, shows the matches in DGCustomer and
''' records the picked row in SelData. A caller runs FindData first, which stores the search text
''' and buy/sell kind in fields, builds the columns and calls Refresh_Sheet. When exactly one usable
''' row comes back, FindData selects it and sets DialogResult to OK itself. Otherwise the user
''' narrows the list with the initial-consonant buttons or the limit combo, both of which rerun
''' Refresh_Sheet with the stored fields. The user then clicks a cell, and RowSelect copies that row
''' into mSelData.
''' </summary>
Public Class FrmCustFind

    '거래처 코드
    Private Const COL_C거래처코드 As Integer = 0
    ''' <summary>
    ''' Indexes 0 to 6 follow the column order built in Initial_Gride_Customer and
    ''' CreateStyleCustomer, and RowSelect reads cells by them, so all three must change together.
    ''' </summary>
    Private Const COL_C거래처명 As Integer = 1
    Private Const COL_C약칭 As Integer = 2
    Private Const COL_C대표자명 As Integer = 3
    Private Const COL_C거래중지 As Integer = 4
    Private Const COL_C한도금액 As Integer = 5
    Private Const COL_C거래처미수 As Integer = 6

    ''' <summary>
    ''' Kept after FindData so that later refreshes from the consonant buttons or the limit combo
    ''' reuse the same search text.
    ''' </summary>
    Private mFindText As String = ""        '조회할때 입력한 거래처명
    Private mSelData As DataFields          '선택한 거래처
    Private mBSG As enmBuySellGubun2        '매출/매입구분

    ''' <summary>
    ''' Holds the last row accepted by RowSelect; a rejected row leaves the earlier values in place.
    ''' </summary>
    Public ReadOnly Property SelData() As DataFields
        Get
            Return mSelData
        End Get
    End Property

    Public Structure DataFields
        Public CustCode As String
        Public CustName As String
        Public CustLimitBaln As String
        Public CustBaln As String
    End Structure


    Private Sub btnCclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the row count from Refresh_Sheet, forced to 0 when the text holds a quote, when the
    ''' single row has an empty code, or when that row is rejected. The optional consonant argument
    ''' replaces the text search inside Refresh_Sheet.
    ''' </summary>
    Public Function FindData(ByVal sFindText As String, ByVal eBSG As Integer, Optional ByVal sChoSung As String = "") As Integer
        If sFindText.IndexOf("'") >= 0 Then
            MyMsgBox("검색어에 작은 따옴표(')를 사용할 수 없습니다.", "")
            Return 0
        End If

        Initial_Gride_Customer()
        mFindText = sFindText
        mBSG = eBSG

        Dim nRtn As Integer = Refresh_Sheet(sChoSung)

        Select Case nRtn
            Case 0
                MyMsgBox("검색된 거래처가 없습니다", "")
            Case 1
                ' Rejects a single row whose code cell is empty, so only a real customer can be
                ' auto-selected.
                If Len(Me.DGCustomer(0, COL_C거래처코드).ToString) = 0 Then
                    MyMsgBox("검색된 거래처가 없습니다", "")
                    nRtn = 0
                Else
                    If Not RowSelect(0) Then
                        nRtn = 0
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
        End Select

        Return nRtn
    End Function

    ''' <summary>
    ''' Builds one request and sends it, fills m_DataTable from the reply and returns its row count,
    ''' or 0 on any error. The registry value nSelKind picks which fields are searched, and
    ''' OPT_CusSelKind picks the match pattern.
    ''' </summary>
    Private Function Refresh_Sheet(Optional ByVal sChoSung As String = "") As Integer
        Dim nRowCount As Integer = 0

        Try
            Dim sQuery As String, sRtn As String
            Dim nSelKind As Integer       '검색종류,0-포함검색 1-앞머리검색 2-뒷자리로 끝나는 검색 3-전부같은조건검색
            Dim sCompField As String
            Dim sCmp As String

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            nSelKind = Val(GetRegeditValue("FrmInput_CmbCusSel", "0"))

            sQuery = ""

            ' The request starts with a tab-separated line ended by vbCr: the login ID, the user
            ' code and two fixed values. The SQL text follows it.
            sQuery = sQuery & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "4" & vbCr
            sQuery = sQuery & " SELECT code, compname, compalias, ceoname, salestop, limitbaln"

            ' The balance column depends on the global g_eBSG, while the part filter below depends
            ' on mBSG passed to FindData. Either way the balance lands in the seventh column,
            ' 거래처미수.
            If g_eBSG = enmBuySellGubun.BSG_매출 Then
                sQuery = sQuery & ", curn_baln_sale"
            Else
                sQuery = sQuery & ", curn_baln_buy"
            End If

            sQuery = sQuery & " FROM customer "

            If mBSG = enmBuySellGubun2.BSG2_매입 Then
                sQuery = sQuery & " WHERE (part = '0' OR part ='2') "
            ElseIf mBSG = enmBuySellGubun2.BSG2_매출 Then
                sQuery = sQuery & " WHERE (part = '1' OR part ='2') "
            Else
                sQuery = sQuery & " WHERE part <> '' "
            End If

            ' Keeps rows that belong to the current g_nOcode or are marked as shared.
            sQuery = sQuery & " AND (ocode = " & g_nOcode & " OR custshare = 1) "

            If OPT_ChargeCustomer = "True" Then
                sQuery = sQuery & " AND charge = '" & g_sUsercode & "' "
            End If

            '초성 검색
            If sChoSung <> "" Then
                ' Consonant search compares compalias only when nSelKind is 2 and compname in
                ' every other case. It is a range on the first syllable: "ㄴ" gives compname >= '나'
                ' AND compname < '다'. "ㅎ" has no upper bound, and any other text adds no
                ' condition.
                If nSelKind = 2 Then
                    sCompField = "compalias"
                Else
                    sCompField = "compname"
                End If
                Select Case sChoSung
                    Case "ㄱ"
                        sQuery = sQuery & " AND " & sCompField & " >= '가' AND " & sCompField & " < '나' "
                    Case "ㄴ"
                        sQuery = sQuery & " AND " & sCompField & " >= '나' AND " & sCompField & " < '다' "
                    Case "ㄷ"
                        sQuery = sQuery & " AND " & sCompField & " >= '다' AND " & sCompField & " < '라' "
                    Case "ㄹ"
                        sQuery = sQuery & " AND " & sCompField & " >= '라' AND " & sCompField & " < '마' "
                    Case "ㅁ"
                        sQuery = sQuery & " AND " & sCompField & " >= '마' AND " & sCompField & " < '바' "
                    Case "ㅂ"
                        sQuery = sQuery & " AND " & sCompField & " >= '바' AND " & sCompField & " < '사' "
                    Case "ㅅ"
                        sQuery = sQuery & " AND " & sCompField & " >= '사' AND " & sCompField & " < '아' "
                    Case "ㅇ"
                        sQuery = sQuery & " AND " & sCompField & " >= '아' AND " & sCompField & " < '자' "
                    Case "ㅈ"
                        sQuery = sQuery & " AND " & sCompField & " >= '자' AND " & sCompField & " < '차' "
                    Case "ㅊ"
                        sQuery = sQuery & " AND " & sCompField & " >= '차' AND " & sCompField & " < '카' "
                    Case "ㅋ"
                        sQuery = sQuery & " AND " & sCompField & " >= '카' AND " & sCompField & " < '타' "
                    Case "ㅌ"
                        sQuery = sQuery & " AND " & sCompField & " >= '타' AND " & sCompField & " < '파' "
                    Case "ㅍ"
                        sQuery = sQuery & " AND " & sCompField & " >= '파' AND " & sCompField & " < '하' "
                    Case "ㅎ"
                        sQuery = sQuery & " AND " & sCompField & " >= '하' "
                End Select
            Else
                ' Only reached when no consonant is given. A blank or all-space search text adds
                ' no name condition, so every customer that passes the other filters is listed, up
                ' to the LIMIT.
                If Trim(mFindText) <> "" Then
                    sQuery = sQuery & " AND "

                    '거래처검색(찾기) 카톡대화20100205
                    sQuery = sQuery & "("

                    '검색종결조건
                    sCmp = ""
                    ' Example: search text ab, OPT_CusSelKind 1 and nSelKind 0 build ( compname
                    ' LiKE 'ab%' OR compalias LiKE 'ab%' OR code LiKE 'ab%' OR code2 LiKE 'ab%').
                    Dim sFind As String = SqlText(mFindText)
                    Select Case OPT_CusSelKind '검색종류
                        Case 0
                            sCmp = "LiKE '%" & sFind & "%'" '포함검색
                        Case 1
                            sCmp = "LiKE '" & sFind & "%'"
                        Case 2
                            sCmp = "LiKE '%" & sFind & "'"
                        Case 3
                            sCmp = "= '" & sFind & "'"
                    End Select

                    Select Case nSelKind
                        Case 0
                            sQuery = sQuery & " compname " & sCmp
                            sQuery = sQuery & " OR compalias " & sCmp
                            sQuery = sQuery & " OR code " & sCmp
                            sQuery = sQuery & " OR code2 " & sCmp
                        Case 1
                            sQuery = sQuery & " compname " & sCmp
                        Case 2
                            sQuery = sQuery & " compalias " & sCmp
                        Case 3
                            sQuery = sQuery & " code " & sCmp
                        Case 4
                            sQuery = sQuery & " code2 " & sCmp
                    End Select

                    sQuery = sQuery & ")"
                End If
            End If

            ' Added after the optional search group, so hidden rows are excluded in every search
            ' mode.
            sQuery = sQuery & " AND hidden = 0 "

            sQuery = sQuery & " ORDER BY compname"

            '조회제한건수
            '카톡대화20160706
            Select Case GetOptionValue("CUST_LIMIT_IDX", "0")
                ' Option index 1 gives 100 rows, 2 gives 200, and any other value gives 50. This
                ' is the same index that cmbLimit shows and saves.
                Case "1"
                    sQuery = sQuery & " LIMIT 100"
                Case "2"
                    sQuery = sQuery & " LIMIT 200"
                Case Else
                    sQuery = sQuery & " LIMIT 50"
            End Select

            sRtn = SendDataToServer(sQuery)

            ' A reply starting with "e" is shown as an error, and a reply of exactly "s" means no
            ' rows. Any other reply has its first character dropped, and the rest is given to
            ' MakeDbGrid.
            If sRtn.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            ElseIf sRtn = "s" Then
                Return 0
            End If
            sRtn = sRtn.Substring(1)
            ' Cleared first so that a refresh replaces the previous rows instead of adding to
            ' them.
            m_DataTable.Clear()
            MakeDbGrid(Me.DGCustomer, m_DataTable, sRtn)
            nRowCount = m_DataTable.Rows.Count
        Catch ex As Exception
            ' Resets the cursor before the message box so the wait cursor is not shown while the
            ' error is read.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
            Return 0
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try


        Return nRowCount
    End Function

    Private Function SqlText(ByVal sText As String) As String
        ' Doubles backslashes and single quotes before the text goes inside a quoted literal; for
        ' example, a'b\c becomes a''b\\c.
        Return sText.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub BtnStrCus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnStrCus02.Click, BtnStrCus01.Click, BtnStrCus14.Click, BtnStrCus13.Click, BtnStrCus12.Click, BtnStrCus11.Click, BtnStrCus10.Click, BtnStrCus09.Click, BtnStrCus08.Click, BtnStrCus06.Click, BtnStrCus07.Click, BtnStrCus05.Click, BtnStrCus04.Click, BtnStrCus03.Click '초성클릭
        ' Each button's caption is the consonant itself. The row count is discarded, and the
        ' stored mFindText is ignored because a consonant is given.
        Refresh_Sheet(CType(sender, Button).Text)
    End Sub

    Private Sub FrmCustFind_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The stored option is converted implicitly to an index. Because it equals the saved
        ' value, cmbLimit's change handler returns without saving or refreshing.
        Me.cmbLimit.SelectedIndex = GetOptionValue("CUST_LIMIT_IDX", "0")

    End Sub

    ''' <summary>
    ''' Adds the seven string columns in COL_ index order and binds m_DataTable to the grid, then
    ''' applies DG_Degign and the column style. Any exception is shown in a message box instead of
    ''' being raised.
    ''' </summary>
    Private Sub Initial_Gride_Customer()
        Try
            m_DataTable.Columns.Add(New DataColumn("코드", GetType(System.String)))
            m_DataTable.Columns.Add(New DataColumn("거래처명", GetType(System.String)))
            m_DataTable.Columns.Add(New DataColumn("약칭", GetType(System.String)))
            m_DataTable.Columns.Add(New DataColumn("대표자", GetType(System.String)))
            m_DataTable.Columns.Add(New DataColumn("거래중지", GetType(System.String)))
            m_DataTable.Columns.Add(New DataColumn("한도금액", GetType(System.String)))
            m_DataTable.Columns.Add(New DataColumn("거래처미수", GetType(System.String)))

            Me.DGCustomer.DataSource = m_DataTable

            '여기서 그리드의 칼럼및 로우의 속성과 여기에 데이타를 넣는다.
            DG_Degign(Me.DGCustomer)
            Me.DGCustomer.RowHeadersVisible = False
            CreateStyleCustomer()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Load_Cutomer_Reset(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)

    End Sub

    'Objective: 선택한 거래처
    Private Function RowSelect(ByVal Row As Long) As Boolean
        RowSelect = False

        If Val(Me.DGCustomer(Row, COL_C거래중지).ToString) = 1 Then
            MyMsgBox(DGCustomer(Row, COL_C거래처명).ToString & "는 거래중지 업체입니다.", "")
            Exit Function
        End If

        mSelData.CustCode = DGCustomer(Row, COL_C거래처코드).ToString
        mSelData.CustName = DGCustomer(Row, COL_C거래처명).ToString
        mSelData.CustLimitBaln = DGCustomer(Row, COL_C한도금액).ToString
        mSelData.CustBaln = DGCustomer(Row, COL_C거래처미수).ToString

        RowSelect = True
    End Function

    Private Sub DGCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGCustomer.Click
    End Sub
    ''' <summary>
    ''' Widths are scaled by g_dMulty and truncated by Int: with 1.5, the code column gets 45 * 1.5
    ''' = 67.5, which becomes 67. The chkAlias setting shows either 거래처명 or 약칭 at 130, and the other
    ''' gets width 0. 거래중지, 한도금액 and 거래처미수 also stay in the style at width 0, so RowSelect can still
    ''' read them.
    ''' </summary>
    Private Sub CreateStyleCustomer() '거래처 칼럼 형식을 지정한다.
        Dim myGridTableStyleCustomer As New DataGridTableStyle '이건 그리드 스타일
        Dim Column1 As DataGridTextBoxColumn '그 형태에 대한 텍스트 박스 칼럼
        Dim Column2 As DataGridTextBoxColumn
        Dim Column3 As DataGridTextBoxColumn
        Dim Column4 As DataGridTextBoxColumn
        Dim Column5 As DataGridTextBoxColumn
        Dim Column6 As DataGridTextBoxColumn
        Dim Column7 As DataGridTextBoxColumn
        ' Must equal the DataTable name "Customer", or the grid ignores this style.
        myGridTableStyleCustomer.MappingName = "Customer"

        Column1 = New DataGridTextBoxColumn()
        Column1.HeaderText = "코드"
        Column1.MappingName = "코드"
        Column1.Width = Int(45 * g_dMulty)
        Column1.NullText = ""

        Column2 = New DataGridTextBoxColumn()
        Column2.HeaderText = "거래처명"
        Column2.MappingName = "거래처명"
        If chkAlias.Checked = True Then
            Column2.Width = 0
        Else
            Column2.Width = Int(130 * g_dMulty)
        End If
        Column2.NullText = ""

        Column3 = New DataGridTextBoxColumn()
        Column3.HeaderText = "약칭"
        Column3.MappingName = "약칭"
        If chkAlias.Checked = True Then
            Column3.Width = Int(130 * g_dMulty)
        Else
            Column3.Width = 0
        End If
        Column3.NullText = ""

        Column6 = New DataGridTextBoxColumn()
        Column6.HeaderText = "대표자"
        Column6.MappingName = "대표자"
        Column6.Width = Int(40 * g_dMulty)
        Column6.NullText = ""

        Column7 = New DataGridTextBoxColumn()
        Column7.HeaderText = "거래중지"
        Column7.MappingName = "거래중지"
        Column7.Width = Int(0 * g_dMulty)
        Column7.NullText = ""

        Column5 = New DataGridTextBoxColumn()
        Column5.HeaderText = "한도금액"
        Column5.MappingName = "한도금액"
        Column5.Width = Int(0 * g_dMulty)
        Column5.NullText = ""

        Column4 = New DataGridTextBoxColumn()
        Column4.HeaderText = "거래처미수"
        Column4.MappingName = "거래처미수"
        Column4.Width = Int(0 * g_dMulty)
        Column4.NullText = ""

        ' Columns are added in COL_ index order, whatever the variable numbers suggest.
        myGridTableStyleCustomer.GridColumnStyles.Add(Column1)
        myGridTableStyleCustomer.GridColumnStyles.Add(Column2)
        myGridTableStyleCustomer.GridColumnStyles.Add(Column3)
        myGridTableStyleCustomer.GridColumnStyles.Add(Column6)
        myGridTableStyleCustomer.GridColumnStyles.Add(Column7)
        myGridTableStyleCustomer.GridColumnStyles.Add(Column5)
        myGridTableStyleCustomer.GridColumnStyles.Add(Column4)

        DGCustomer.TableStyles.Clear()
        DGCustomer.TableStyles.Add(myGridTableStyleCustomer)
    End Sub

    Private Sub DGCustomer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGCustomer.MouseUp
        Dim ht As DataGrid.HitTestInfo
        Dim MyRowIndex As Integer

        ht = DGCustomer.HitTest(e.X, e.Y)

        ' Clicks on headers, borders or empty space are ignored; only a cell click can select.
        If ht.Type <> DataGrid.HitTestType.Cell Then Exit Sub

        Try

            ' Uses the current cell, which the click has already moved to the clicked row. If
            ' RowSelect rejects the row, the form stays open.
            MyRowIndex = DGCustomer.CurrentCell.RowNumber

            If MyRowIndex < 0 Then
                Exit Sub
            End If


            If (RowSelect(MyRowIndex)) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_sProjectName)
        End Try
    End Sub

    Private Sub chkAlias_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlias.CheckStateChanged
        ' Skipped while hidden, so the constructor's restore of the checkbox neither rewrites the
        ' option nor rebuilds the style.
        If Me.Visible = False Then Exit Sub

        CreateStyleCustomer()

        ' Saves the CheckState as an integer, which the constructor reads back on the next open.
        SetOptionValue("업체명약칭사용", CInt(chkAlias.CheckState))
    End Sub
    Public Sub New()
        InitializeComponent()
        ' Restores the saved alias choice before the form is shown.
        chkAlias.CheckState = CInt(Val(GetOptionValue("업체명약칭사용", "0")))
    End Sub

    ''' <summary>
    ''' Named "Customer" so that it matches the MappingName of the table style.
    ''' </summary>
    Private m_DataTable As New DataTable("Customer") '데이터 테이블을 하나 만든다.
    Private Sub cmbLimit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLimit.SelectedIndexChanged
        If Me.Visible = False Then Exit Sub
        ' Does nothing when the index equals the saved option. Otherwise it saves the new index
        ' and refreshes with no consonant, so the stored text search is rerun with the new LIMIT.
        If Me.cmbLimit.SelectedIndex = GetOptionValue("CUST_LIMIT_IDX", "0") Then Exit Sub
        SetOptionValue("CUST_LIMIT_IDX", Me.cmbLimit.SelectedIndex)
        Refresh_Sheet("")
    End Sub
End Class
