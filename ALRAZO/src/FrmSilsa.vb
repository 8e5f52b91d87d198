''' <summary>
''' Records physical stock-count (실사) quantities per product, store and date on the server, and
''' mirrors them in the DGStore grid. A typed or scanned term goes through Load_Product. One hit
''' fills the entry boxes directly, while several open the pnlProductStore picker, and choosing a
''' row there does the same. Save_Silsa, or Save_Silsa_Set for products whose 상품관리번호 is "2"
''' (expanded through prodset), reads any stored invn_chk quantity into g_pQut, sends the new count,
''' and then updates or appends the grid row locally. The store comes from the leading number of the
''' CmbStore item and the date from DTPstore, and changing either empties the grid until
''' Refresh_Silsa reloads it, while DGStore.Tag "SKIP" keeps the count-cell editor quiet during
''' programmatic row moves.
''' </summary>
Public Class FrmSilsa
    ''' <summary>
    ''' Column positions in the product picker grid DGProductStore; they follow both Load_Product's
    ''' SELECT list and the order in which CreateStyleProduct adds its column styles, so
    ''' DGProductStore(row, COL_코드) reads m.code.
    ''' </summary>
    Const COL_코드 As Integer = 0
    Const COL_상품명 As Integer = 1
    Const COL_규격 As Integer = 2
    Const COL_매입단가 As Integer = 3
    Const COL_매출단가 As Integer = 4
    ''' <summary>
    ''' This column carries m.bmanage; a value of "2" routes saving to Save_Silsa_Set instead of
    ''' Save_Silsa.
    ''' </summary>
    Const COL_상품관리번호 As Integer = 5

    '//검색후 그리드에 표시되는 형태
    Const COL_S상품명 As Integer = 0
    ''' <summary>
    ''' These indexes serve both as field positions in a tab-separated Load_Silsa reply line and as
    ''' DGStore table columns, so the SELECT order (name, norm, qnt, realqnt, pcode) and the table's
    ''' column order must stay identical.
    ''' </summary>
    Const COL_S규격 As Integer = 1
    Const COL_S실사수량 As Integer = 2
    Const COL_S현재고 As Integer = 3
    Const COL_S상품코드 As Integer = 4

    ''' <summary>
    ''' Quantity already stored in invn_chk for the product being saved, 0 when none exists; set by
    ''' Save_Silsa, Save_Silsa_Set and Store_Gubun, sent to the server as the previous quantity and
    ''' added to the new count in accumulate mode.
    ''' </summary>
    Dim g_pQut As Double 'DB저장수량

    ''' <summary>
    ''' Row count of the count grid, refreshed after each reload and after each appended row.
    ''' </summary>
    Dim m_RowCount As Integer 'Silsa RowCount

    Private Sub FrmSilsa_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.Tag = "" Then Me.Tag = "Y" 'Form용 자동 팝업키패드 표시 방지
    End Sub

    ''' <summary>
    ''' Builds the store list, chooses the default store, sets the default single quantity and
    ''' prepares an empty DGStore bound to a table named Invn_chk so that CreateStyleSilsa's style
    ''' applies.
    ''' </summary>
    Private Sub FrmSilsa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '사용하는 DataSet은 미리 선언해 두어야함.
        Dim D_Sample As New DataSet
        Dim Dt_Invn_chk As New DataTable("Invn_chk")

        PnlSilsaMain.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        FormInit(Me)

        '//창고를 콤보에 표시
        CmbStore.Tag = "SKIP"
        ' With the combo's Tag at "SKIP", CmbStore_SelectedIndexChanged does not clear the grid
        ' while the list is filled and the default index chosen; the Tag is reset afterwards.
        Load_Storage_Store()

        ' OPT_MyStore is a one-based store position with 0 meaning the first entry: 3 selects
        ' index 2, and a value above the item count leaves the first item that Load_Storage_Store
        ' already selected.
        If OPT_MyStore = 0 AndAlso CmbStore.Items.Count > 0 Then
            CmbStore.SelectedIndex = OPT_MyStore
        ElseIf OPT_MyStore > 0 AndAlso OPT_MyStore <= CmbStore.Items.Count Then
            CmbStore.SelectedIndex = OPT_MyStore - 1
        End If

        CmbStore.Tag = ""

        '//직원코드가아니면서 직원기본창고고정
        If g_sUsercode <> "00" And ModDBFuncSVR.GetOptValSvr("사용자기본창고고정", "0") = "1" Then
            CmbStore.Enabled = False
        Else
            CmbStore.Enabled = True
        End If

        ' BasicNum sets the default single quantity: 11 is shown as 1, any other value as its
        ' number, and a zero result is turned into an empty box just below; ClearTxt repeats this
        ' mapping, so the two must change together.
        If Val(GetOptionValue("BasicNum", "1")) = 11 Then
            Me.txtStoreNum.Text = 1
        Else
            Me.txtStoreNum.Text = Val(GetOptionValue("BasicNum", "1"))
        End If

        If Val(Me.txtStoreNum.Text) = 0 Then Me.txtStoreNum.Text = ""

        ' Columns are added to the fresh empty table here; Load_Silsa later replaces the data
        ' source with a new table carrying the same name and columns.
        Me.InvnReset(Me.DGStore, D_Sample, Dt_Invn_chk)
        Me.ClearTxt()
        Me.txtStorePro.Focus()

        ' The label reflects OPT_isSilsaQtyAdd: when true, saves add to the stored quantity,
        ' otherwise they overwrite it; the same flag is sent with every save.
        If OPT_isSilsaQtyAdd Then
            Me.Label4.Text = "수량저장:누적"
        Else
            Me.Label4.Text = "수량저장:수정"
        End If

        Me.Show()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds the five count columns in COL_S order, binds the table, calls NoNewRow and DG_Degign,
    ''' applies the count style and then empties the table; any exception is swallowed, leaving the
    ''' grid as far as it got.
    ''' </summary>
    Private Sub InvnReset(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try
            dt.Columns.Add(New DataColumn("상품명", GetType(System.String)))
            dt.Columns.Add(New DataColumn("규격", GetType(System.String)))
            dt.Columns.Add(New DataColumn("실사수량", GetType(System.String)))
            dt.Columns.Add(New DataColumn("현재고", GetType(System.String)))
            dt.Columns.Add(New DataColumn("pcode", GetType(System.String)))

            DG1.DataSource = dt
            NoNewRow(dt)
            DG_Degign(DG1)

            Me.CreateStyleSilsa(DG1)

            dt.Clear()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the product name, its spec held in Tag, and the code; unlike ClearTxt it leaves both
    ''' quantity boxes untouched.
    ''' </summary>
    Private Sub TxtReset()
        Me.txtStorePro.Text = ""
        Me.txtStorePro.Tag = ""
        Me.txtStoreProCode.Text = ""
    End Sub

    ''' <summary>
    ''' Fills CmbStore with the stores linked to office g_nOcode, each item being "code name" with
    ''' the tab between fields replaced by a space; Load_Silsa, the save methods and GetDBSilsaQnt
    ''' later parse the leading number back out.
    ''' </summary>
    Private Sub Load_Storage_Store()
        Dim i As Integer
        Dim D_Store_Lst() As String
        Dim Data As String, sSndData As String

        Try
            sSndData = ""
            sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            sSndData &= "SELECT s.code, s.name FROM storehouse as s"
            sSndData &= " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & g_nOcode & ")"

            Data = SendDataToServer(sSndData)
            '검색결과없거나 테이블정보가 없음
            If Data.Substring(0, 1) <> "e" Then
                Data = Data.Substring(1)

                CmbStore.Items.Clear()

                ' CType(vbCrLf, Char) keeps only the carriage return, so rows split on vbCr; the
                ' loop stops one short of the end, skipping the piece after the final separator,
                ' e.g. "1\tMain\r2\tSub\r" splits into three pieces and only the first two become
                ' items.
                D_Store_Lst = Data.Split(CType(vbCrLf, Char))
                For i = 0 To D_Store_Lst.Length - 2
                    CmbStore.Items.Add(Replace(D_Store_Lst(i), vbTab, " "))
                Next i
            Else
                MyMsgBox("창고데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.", "")
            End If
            '1=창고구분 디폴트 판매처
            If CmbStore.Items.Count > 0 Then CmbStore.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("창고데이터 로드 실패", "")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the search text and spec but not txtStoreProCode; a save right after is still refused
    ''' because the save methods require both name and code.
    ''' </summary>
    Private Sub BtnTxtClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear3.Click
        Me.txtStorePro.Text = ""
        Me.txtStorePro.Tag = ""
        Me.txtStorePro.Focus()
    End Sub

    ''' <summary>
    ''' Searches with the typed or scanned text and branches on the hit count: several hits open the
    ''' picker panel, none shows a message, and exactly one is taken directly into the entry boxes.
    ''' </summary>
    Private Sub btnStoreProSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreProSel.Click
        Dim rc As Integer
        Dim frmMessage As FrmMessageBox
        Dim str As String

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Load_Product returns the row count, at most 200 because of its LIMIT; it also
            ' returns 0 after errors or a refused quote, so those cases also end in the no-product
            ' message.
            rc = Me.Load_Product(Me.DGProductStore, Me.txtStorePro.Text)
            '상품이 1건아니면 상품검색팝업창으로
            If rc > 1 Then
                Me.pnlProductStore.Location = New Point(g_iOSX, g_iOSY)
                Me.pnlProductStore.Visible = True
            ElseIf rc = 0 Then
                frmMessage = New FrmMessageBox
                frmMessage.SetLabelText("검색된 상품이 없습니다")
                frmMessage.Show()
            Else
                ' With a single hit, an empty code in row 0 is treated as no product: the search
                ' box is cleared and focused again.
                If Me.DGProductStore(0, COL_코드).ToString = "" Then
                    MyMsgBox("먼저 상품을 검색해 주십시요", "")

                    Me.txtStorePro.Text = ""
                    Me.txtStorePro.Focus()
                Else
                    '바코드체크
                    If Trim(Me.txtStorePro.Text) <> "" And OPT_BoxUse = "True" Then
                        str = "bcode = '" & Me.txtStorePro.Text & "'"
                        str &= " OR bcode4 = '" & Me.txtStorePro.Text & "'"
                        str &= " OR bcode5 = '" & Me.txtStorePro.Text & "'"
                        str &= " OR bcode6 = '" & Me.txtStorePro.Text & "'"
                        If Val(ModDBFuncSVR.GetSQLCountSvr("product_m", str)) > 0 Then
                            Me.TxtBoxQnt.Text = "0"
                            Me.txtStoreNum.Text = "1"
                        Else
                            str = "bcode2 = '" & Me.txtStorePro.Text & "'"
                            str &= " OR bcode3 = '" & Me.txtStorePro.Text & "'"
                            If Val(ModDBFuncSVR.GetSQLCountSvr("product_m", str)) > 0 Then
                                Me.TxtBoxQnt.Text = "1"
                                Me.txtStoreNum.Text = "0"
                            End If
                        End If
                    End If

                    ' The search box is overwritten with the product name and its Tag with the
                    ' spec; Save_Silsa later copies both into a new grid row.
                    Me.txtStoreProCode.Text = Me.DGProductStore(0, COL_코드).ToString()
                    Me.txtStorePro.Text = Me.DGProductStore(0, COL_상품명).ToString()
                    Me.txtStorePro.Tag = Me.DGProductStore(0, COL_규격).ToString()

                    '생산상품이며 2차이상이라면 저장을 막는다. 그렇지않으면 조회, 저장
                    If Me.ChkStoreAutSave.Checked = True Then
                        If Me.DGProductStore(Me.DGProductStore.CurrentRowIndex, COL_상품관리번호).ToString() = "2" Then
                            Me.Save_Silsa_Set()
                        Else
                            Me.Save_Silsa()
                        End If
                    Else
                        '------------------------------------------------------------
                        'ADD-BEGIN 생산상품 수량입력 시 현재고숫자, 박스숫자 자동으로
                        If OPT_ChkStartNum = "True" Then
                            Windows.Forms.Cursor.Current = Cursors.Default

                            If Val(Me.TxtBoxQnt.Text) = 0 Then
                                Me.txtStoreNum.Focus()
                            Else
                                Me.TxtBoxQnt.Focus()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message(), "")
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub
    '상품코드로 상품명을 조회한다
    Private Function Load_Product(ByRef DG1 As DataGrid, ByRef sproduct As String) As Integer
        ' Queries up to 200 visible products of office g_nOcode matching sproduct, passes the raw
        ' reply and a six-column table to MakeDbGrid for DG1, styles the grid and returns the row
        ' count; an empty term matches every product.
        Dim DB_Table As New DataTable("Product")
        If sproduct.IndexOf("'") >= 0 Then
            MyMsgBox("검색어에 작은 따옴표(')를 사용할 수 없습니다.", "")
            Return (0)
        End If

        Dim rc As Integer = 0
        Try
            '다른 PC에서 전송된 데이터 주문서에 보관후 선별작업을 통한 출고 처리과정
            Dim Data As String, sSndData As String

            sSndData = ""
            sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr '보안수정 요청으로 수정

            sSndData &= " SELECT m.code, m.name, m.norm"
            ' With OPT_BUYPRICEHIDE the server returns a literal '*' instead of the buy price, and
            ' CreateStyleProduct also gives that column zero width.
            If OPT_BUYPRICEHIDE Then
                sSndData &= ", '*' AS buyprice"
            Else
                sSndData &= ", d.buyprice"
            End If
            sSndData &= ", d.saleprice, m.bmanage "
            sSndData &= " FROM product_m as m LEFT JOIN product_d as d ON m.code = d.pcode "
            ' Filtering on d.ocode keeps only products that have a product_d row for this office,
            ' even though the join is written as a LEFT JOIN.
            sSndData &= " WHERE d.ocode = " & g_nOcode
            sSndData &= " AND m.hidden = 0 "

            If Trim(sproduct) <> "" Then
                ' The term matches as a substring of the name, or exactly against the code or any
                ' of the six barcode fields.
                sSndData &= " AND (m.name like '%" & sproduct & "%'"
                sSndData &= " OR m.code = '" & sproduct & "'"
                sSndData &= " OR m.bcode = '" & sproduct & "'"
                sSndData &= " OR m.bcode2 = '" & sproduct & "'"
                sSndData &= " OR m.bcode3 = '" & sproduct & "'"
                sSndData &= " OR m.bcode4 = '" & sproduct & "'"
                sSndData &= " OR m.bcode5 = '" & sproduct & "'"
                sSndData &= " OR m.bcode6 = '" & sproduct & "'"
                sSndData &= ")"
            End If

            sSndData &= " ORDER BY"

            ' SortProd option: 0 orders by name, spec, then code; 2 orders by code2; any other
            ' value, the default "1" included, orders by code.
            Select Case Val(GetOptionValue("SortProd", "1"))
                Case 0
                    sSndData &= " m.name, m.norm, m.code"
                Case 2
                    sSndData &= " m.code2"
                Case Else
                    sSndData &= " m.code"
            End Select

            sSndData &= " LIMIT 200 " '데이터 너무 많을 시 장비 버벅거림

            Data = SendDataToServer(sSndData)
            ' An "e" at the start means failure; a reply of just "s" means no rows and leaves the
            ' function with its default result of 0.
            If Data.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return (0)
            ElseIf Data = "s" Then
                Exit Function
            End If

            ' Column order must match the SELECT list and the COL_ constants because MakeDbGrid
            ' receives this table together with the raw reply; the table name "Product" is what
            ' CreateStyleProduct's style maps to.
            DB_Table.Columns.Add(New DataColumn("코드", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("상품명", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("규격", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("매입단가", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("매출단가", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("상품관리번호", GetType(System.String)))

            Data = Data.Substring(1)

            MakeDbGrid(DG1, DB_Table, Data)
            Me.CreateStyleProduct(DG1)

            Return (DB_Table.Rows.Count)

        Catch ex As Exception
            MyMsgBox("상품검색 그리드 표시 오류", "")
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Builds the picker's column styles: code and 상품관리번호 get zero width, hidden but still readable
    ''' by index, while name, spec and price widths come from GetRecentColWD1 with defaults 150, 60,
    ''' 60 and 60, scaled by g_dMulty.
    ''' </summary>
    Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
        Dim TS1 As New DataGridTableStyle
        Dim TextCol0 As DataGridTextBoxColumn
        Dim TextCol1 As DataGridTextBoxColumn
        Dim TextCol2 As DataGridTextBoxColumn
        Dim TextCol3 As DataGridTextBoxColumn
        Dim TextCol4 As DataGridTextBoxColumn
        Dim TextCol5 As DataGridTextBoxColumn

        ' Must equal the DataTable name set in Load_Product, otherwise the DataGrid ignores this
        ' style.
        TS1.MappingName = "Product"

        TextCol1 = New DataGridTextBoxColumn()
        TextCol1.HeaderText = "코드"
        TextCol1.MappingName = "코드"
        TextCol1.Width = Int(0 * g_dMulty)
        TextCol1.NullText = ""

        TextCol2 = New DataGridTextBoxColumn()
        TextCol2.HeaderText = "상품명"
        TextCol2.MappingName = "상품명"
        TextCol2.Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "01", 150) * g_dMulty)
        TextCol2.NullText = ""

        TextCol3 = New DataGridTextBoxColumn()
        TextCol3.HeaderText = "규격"
        TextCol3.MappingName = "규격"
        TextCol3.Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "02", 60) * g_dMulty)
        TextCol3.NullText = ""

        TextCol4 = New DataGridTextBoxColumn()
        TextCol4.HeaderText = "매입단가"
        TextCol4.MappingName = "매입단가"
        If OPT_BUYPRICEHIDE Then
            TextCol4.Width = 0
        Else
            TextCol4.Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "03", 60) * g_dMulty)
        End If
        TextCol4.NullText = ""

        TextCol5 = New DataGridTextBoxColumn()
        TextCol5.HeaderText = "매출단가"
        TextCol5.MappingName = "매출단가"
        TextCol5.Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "04", 60) * g_dMulty)
        TextCol5.NullText = ""

        TextCol0 = New DataGridTextBoxColumn()
        TextCol0.HeaderText = "상품관리번호"
        TextCol0.MappingName = "상품관리번호"
        TextCol0.Width = 0
        TextCol0.NullText = ""

        ' The add order fixes the column positions that the COL_ constants index into.
        TS1.GridColumnStyles.Add(TextCol1)
        TS1.GridColumnStyles.Add(TextCol2)
        TS1.GridColumnStyles.Add(TextCol3)
        TS1.GridColumnStyles.Add(TextCol4)
        TS1.GridColumnStyles.Add(TextCol5)
        TS1.GridColumnStyles.Add(TextCol0)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TS1)
    End Sub

    ''' <summary>
    ''' Reloads the count grid for the chosen store and date and keeps the resulting row count in
    ''' m_RowCount.
    ''' </summary>
    Private Sub Refresh_Silsa()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        m_RowCount = 0

        m_RowCount = Me.Load_Silsa(DGStore, Me.txtStoreProCode.Text)

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads every invn_chk row for the picker date, the office and the chosen store, joined to
    ''' product name and spec and, with OPT_SHOW_INVN_REAL, to the current stock from invn_real (0
    ''' when missing), then binds a new table to DG1 and returns its row count.
    ''' </summary>
    Private Function Load_Silsa(ByRef DG1 As DataGrid, ByVal sPcode As String) As Integer
        Dim DB_Table As New DataTable("Invn_chk")
        Dim Data As String, sSndData As String
        Dim X, S1, S2, S3 As Integer
        Dim D_Screen() As String
        Dim D_Line() As String
        Dim Dset As DataSet
        Dim Rows As DataRow

        ' The store code is the number before the first space of the combo item: for "3 Main",
        ' InStr gives 2, Left takes "3 " and Val yields 3; an item without a space gives InStr 0,
        ' Left returns "" and the code becomes 0.
        S1 = InStr(CmbStore.SelectedItem, " ")
        S2 = Val(Microsoft.VisualBasic.Left(CmbStore.SelectedItem, S1))

        Try
            sSndData = ""
            sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr '보안수정 요청으로 수정

            sSndData &= " SELECT p.name, p.norm, i.qnt"
            If OPT_SHOW_INVN_REAL Then
                sSndData &= ", IFNULL(r.qnt, 0) as realqnt"
            Else
                sSndData &= ", 0 as realqnt"
            End If

            sSndData &= ", i.pcode"
            sSndData &= " FROM invn_chk as i INNER JOIN product_m as p ON i.pcode = p.code"
            sSndData &= " LEFT JOIN invn_real AS r ON i.pcode = r.pcode"
            sSndData &= " AND i.scode = r.scode"
            sSndData &= " AND i.ocode = r.ocode"
            sSndData &= " WHERE 1 = 1"

            ' The date key is the first ten characters of the picker date after DataFormatChange;
            ' the save methods and GetDBSilsaQnt build it the same way, so all must change
            ' together.
            sSndData &= " AND i.dealdate = '" & Microsoft.VisualBasic.Left(DataFormatChange(Me.DTPstore.Value.ToShortDateString()), 10) & "'"
            sSndData &= " AND i.ocode = " & g_nOcode
            sSndData &= " AND i.scode = " & S2

            Data = SendDataToServer(sSndData)
            If Data.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return (0)
            ElseIf Data = "s" Then
                If Not IsNothing(DG1) Then
                    CType(DG1.DataSource, DataTable).Clear()
                    DB_Table.Clear()
                End If
                Exit Function
            End If

            DB_Table.Columns.Add(New DataColumn("상품명", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("규격", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("실사수량", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("현재고", GetType(System.String)))
            DB_Table.Columns.Add(New DataColumn("pcode", GetType(System.String)))

            '위패턴이 앞다른데서 자주 반복되나 DG1자체를 setdatasource 로 mapping해주는게 솔찮이수정되야함.
            Data = Data.Substring(1)

            Dset = New DataSet
            ' Removing a trailing vbCr prevents an empty final piece after the split.
            If Microsoft.VisualBasic.Right(Data, 1) = vbCr Then Data = Microsoft.VisualBasic.Left(Data, Len(Data) - 1)

            D_Screen = Data.Split(CType(vbCr, Char))
            For X = 0 To D_Screen.Length - 1
                D_Line = D_Screen(X).Split(CType(vbTab, Char))
                ' Parsing stops at the first line with fewer than four fields instead of skipping
                ' it.
                If D_Line.Length >= 4 Then
                    Rows = DB_Table.NewRow

                    Rows(COL_S상품명) = D_Line(COL_S상품명)
                    Rows(COL_S규격) = D_Line(COL_S규격)
                    Rows(COL_S실사수량) = D_Line(COL_S실사수량)
                    Rows(COL_S현재고) = D_Line(COL_S현재고)
                    Rows(COL_S상품코드) = D_Line(COL_S상품코드)
                    DB_Table.Rows.Add(Rows)
                Else
                    Exit For
                End If
            Next X

            ' A new table replaces the one built by InvnReset; its name Invn_chk keeps
            ' CreateStyleSilsa's mapping valid.
            DG1.DataSource = DB_Table
            NoNewRow(DB_Table)
            Me.CreateStyleSilsa(DG1)
            Return (DB_Table.Rows.Count)
        Catch ex As Exception
            MyMsgBox("실사내역 그리드 표시 오류", "")
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Count grid style: name and spec take half of the picker's saved widths, the count column 50
    ''' scaled units, stock is shown only with OPT_SHOW_INVN_REAL, and pcode is hidden at zero width
    ''' yet still read by GetDBSilsaQnt and matched by GridFindRow filters.
    ''' </summary>
    Private Sub CreateStyleSilsa(ByRef DG1 As DataGrid) '실사
        Dim TS1 As New DataGridTableStyle
        Dim TextCol1 As DataGridTextBoxColumn
        Dim TextCol2 As DataGridTextBoxColumn
        Dim TextCol3 As DataGridTextBoxColumn
        Dim TextCol4 As DataGridTextBoxColumn
        Dim TextCol5 As DataGridTextBoxColumn

        TS1.MappingName = "Invn_chk"

        TextCol1 = New DataGridTextBoxColumn()
        TextCol1.HeaderText = "상품명"
        TextCol1.MappingName = "상품명"
        TextCol1.Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "01", 150) / 2 * g_dMulty)
        TextCol1.NullText = ""

        TextCol5 = New DataGridTextBoxColumn()
        TextCol5.HeaderText = "규격"
        TextCol5.MappingName = "규격"
        TextCol5.Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "02", 60) / 2 * g_dMulty)
        TextCol5.NullText = ""

        TextCol2 = New DataGridTextBoxColumn()
        TextCol2.HeaderText = "실사수량"
        TextCol2.MappingName = "실사수량"
        TextCol2.Width = Int(50 * g_dMulty)
        TextCol2.NullText = ""

        TextCol3 = New DataGridTextBoxColumn()
        TextCol3.HeaderText = "현재고"
        TextCol3.MappingName = "현재고"
        If OPT_SHOW_INVN_REAL Then
            TextCol3.Width = Int(50 * g_dMulty)
        Else
            TextCol3.Width = 0
        End If
        TextCol3.NullText = ""

        TextCol4 = New DataGridTextBoxColumn()
        TextCol4.HeaderText = "상품코드"
        TextCol4.MappingName = "pcode"
        TextCol4.Width = 0
        TextCol4.NullText = ""

        ' Add order matches the COL_S constants: name, spec, count, stock, code.
        TS1.GridColumnStyles.Add(TextCol1)
        TS1.GridColumnStyles.Add(TextCol5)
        TS1.GridColumnStyles.Add(TextCol2)
        TS1.GridColumnStyles.Add(TextCol3)
        TS1.GridColumnStyles.Add(TextCol4)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TS1)
    End Sub

    ''' <summary>
    ''' Saves a count for a product whose 상품관리번호 is "2" by expanding it into prodset components: for
    ''' each seq from 1 to the number of prodset rows, the entered quantity is scaled by the
    ''' component quantity, stored under the component code, and that component's grid row is
    ''' updated or added.
    ''' </summary>
    Private Sub Save_Silsa_Set()
        Dim S1, S2 As Integer
        Dim Pcode, Pdate As String
        Dim PackQnt, BoxNum As Double
        Dim PLNum As Integer
        Dim Qnt As Double
        Dim sSndData As String
        Dim Data As String
        Dim D_Store() As String
        Dim i, PQnt As Integer

        Dim Cnt As String = ""
        Dim Store_Check As String = ""
        Dim Record_Check As Integer

        Dim Dt As DataTable
        Dim Dr As DataRow
        Dim StoreName As String
        Dim Pname As String = ""
        Dim Norm, RQtyDB As String

        Try
            ' Both the name box and the code box must be filled; anything that clears either one
            ' blocks the save.
            If Me.txtStorePro.Text = "" Or Me.txtStoreProCode.Text = "" Then
                MyMsgBox("상품을 선택하세요.", "")
                Exit Sub
            End If

            S1 = InStr(CmbStore.SelectedItem, " ")
            S2 = Val(Microsoft.VisualBasic.Left(CmbStore.SelectedItem, S1))
            Pdate = Microsoft.VisualBasic.Left(DataFormatChange(Me.DTPstore.Value.ToShortDateString()), 10)

            ' The prodset row count decides how many seq numbers are read; with zero rows nothing
            ' is sent, but the entry boxes are still cleared after the loop.
            PLNum = Val(ModDBFuncSVR.GetSQLCountSvr("prodset", "pcode = '" & Me.txtStoreProCode.Text & "' "))

            Pcode = Me.txtStoreProCode.Text
            For i = 1 To PLNum
                BoxNum = 0

                sSndData = ""
                sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr '보안수정 산출물로 수정
                sSndData &= "SELECT pscode, qnt, 1 "
                sSndData &= " FROM prodset "
                sSndData &= " WHERE pcode = '" & Pcode & "'  AND seq = " & i

                Data = SendDataToServer(sSndData)
                If Data.Substring(0, 1) <> "e" Then
                    ' Reply fields are pscode, kept in Pname as the component code, its quantity,
                    ' and a constant 1.
                    D_Store = Data.Substring(1).Split(CType(vbTab, Char))
                    Pname = D_Store(0)
                    PQnt = Val(D_Store(1))
                End If

                PackQnt = Val(ModDBFuncSVR.GetSQLScalaSvr("product_m", "packqnt", "code = '" & Pname & "' ")) '보안수정 산출물로 수정

                ' Component total = component quantity × (singles + boxes × the component's
                ' packqnt); e.g. PQnt 2, 1 single, 1 box and packqnt 10 give 2 × (1 + 10) = 22.
                Qnt = PQnt * (Val(Me.txtStoreNum.Text) + Val(Me.TxtBoxQnt.Text) * PackQnt)

                sSndData = "select qnt from invn_chk"
                sSndData &= " where dealdate = '" & Pdate & "'"
                sSndData &= " and pcode='" & Pname & "'"
                sSndData &= " and scode = " & S2
                sSndData &= " and ocode = " & g_nOcode

                ' An empty reply means no count exists yet for this component, date, store and
                ' office, giving Store_Check "1" and a previous quantity of 0; otherwise
                ' Store_Check is "2" and g_pQut holds the stored value.
                Data = ModDBFuncSVR.GetSQLScalaSvr(sSndData) '보안수정 산출물로 변경

                If Data = "" Then
                    Store_Check = "1"
                    Me.g_pQut = 0

                Else
                    Store_Check = "2"
                    Me.g_pQut = Val(Data)

                End If

                Cnt = "007"

                sSndData = ""
                ' After the header line the save message is tab-separated in this order:
                ' Store_Check, date, office, store, product code, new quantity, previous quantity
                ' and the accumulate flag; Save_Silsa and DGStore_CurrentCellChanged send the same
                ' layout.
                sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & Cnt & vbTab & "10" & vbCr '보안수정 산출물로 수정
                sSndData &= Store_Check & vbTab
                sSndData &= Pdate & vbTab
                sSndData &= g_nOcode & vbTab
                sSndData &= S2 & vbTab
                sSndData &= Pname & vbTab
                sSndData &= Qnt & vbTab
                sSndData &= g_pQut & vbTab
                sSndData &= OPT_isSilsaQtyAdd & vbCr

                Data = SendDataToServer(sSndData)
                If Not Trim(Data).StartsWith("e") Then
                    ' MesaageSave shows the saved notice briefly; the grid is then updated locally
                    ' rather than reloaded from the server.
                    MesaageSave()

                    Dt = DGStore.DataSource
                    Record_Check = -1
                    ' When a count already existed, the matching grid row is found by pcode with
                    ' the grid Tag at "SKIP" so DGStore_CurrentCellChanged does not open the
                    ' number pad; in accumulate mode the row shows new plus stored, e.g. stored 5
                    ' and entered 3 gives 8, otherwise just the new quantity.
                    If Store_Check = "2" Then
                        DGStore.Tag = "SKIP"
                        Record_Check = GridFindRow(DGStore, Dt, "pcode='" & Pname & "'")
                        DGStore.Tag = ""

                        If Record_Check > -1 Then
                            Dr = Dt.Rows(Record_Check)
                            If OPT_isSilsaQtyAdd Then
                                Dr(2) = Qnt + Me.g_pQut
                            Else '실사수량수정
                                Dr(2) = Qnt
                            End If
                        End If
                    End If

                    ' No row was found, either because the count is new or because it was stored
                    ' but not yet loaded into the grid: a row is built with name and spec from
                    ' product_m and stock from invn_real, appended and selected with the grid Tag
                    ' at "SKIP".
                    If Record_Check = -1 Then
                        Dr = Dt.NewRow

                        StoreName = ""
                        Norm = ""
                        RQtyDB = ""

                        sSndData = "select qnt from invn_real"
                        sSndData &= " where pcode='" & Pname & "'"
                        sSndData &= " and ocode=" & g_nOcode
                        sSndData &= " and scode=" & S2
                        Data = ModDBFuncSVR.GetSQLScalaSvr(sSndData)
                        ' Val of an empty reply is 0, so a component without an invn_real row
                        ' shows stock 0.
                        RQtyDB = Val(Data)

                        '상품명 및 규격
                        sSndData = ""
                        sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr '보안수정 산출물로 수정
                        sSndData &= "SELECT name, norm"
                        sSndData &= " FROM product_m "
                        sSndData &= " WHERE code = '" & Pname & "'"


                        Data = SendDataToServer(sSndData)
                        If Data.Substring(0, 1) <> "e" Then
                            Data = Data.Substring(1)
                            D_Store = Data.Split(CType(vbTab, Char))
                            StoreName = D_Store(0)
                            Norm = D_Store(1)
                        End If

                        Dr(COL_S상품명) = StoreName
                        Dr(COL_S규격) = Norm
                        If OPT_isSilsaQtyAdd Then
                            Dr(COL_S실사수량) = Qnt + Me.g_pQut
                        Else '실사수량수정
                            Dr(COL_S실사수량) = Qnt
                        End If
                        Dr(COL_S현재고) = RQtyDB
                        Dr(COL_S상품코드) = Pname

                        Dt.Rows.Add(Dr)

                        DGStore.Tag = "SKIP"
                        Call GridSelectRow(DGStore, Dt.Rows.Count - 1)
                        DGStore.Tag = ""

                        m_RowCount = Dt.Rows.Count
                    End If

                Else
                    MyMsgBox("재고실사 자료 등록 오류", "")
                End If

            Next

            ' Runs once after all components, so the entry boxes are reset even when some
            ' component saves failed.
            ClearTxt()
            Me.txtStorePro.Focus()

        Catch ex As Exception
            MyMsgBox(ex.Message(), "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the product in the entry boxes as a single record, then mirrors it in DGStore the same
    ''' way Save_Silsa_Set does for each component.
    ''' </summary>
    Private Sub Save_Silsa()
        Dim S1, S2 As Integer
        Dim Pcode, Pdate As String
        Dim PackQnt As Double
        Dim Qnt As Double
        Dim sSndData As String
        Dim Data As String

        Dim Cnt As String = ""
        Dim Store_Check As String = ""
        Dim Record_Check As Integer
        Dim Dt As DataTable
        Dim Dr As DataRow

        Try
            If Me.txtStorePro.Text = "" Or Me.txtStoreProCode.Text = "" Then
                MyMsgBox("상품을 선택하세요.", "")
                Exit Sub
            End If

            S1 = InStr(CmbStore.SelectedItem, " ")
            S2 = Val(Microsoft.VisualBasic.Left(CmbStore.SelectedItem, S1))
            Pdate = Microsoft.VisualBasic.Left(DataFormatChange(Me.DTPstore.Value.ToShortDateString()), 10)

            Pcode = Me.txtStoreProCode.Text
            PackQnt = Val(GetSQLScalaSvr("product_m", "packqnt", "code = '" & Me.txtStoreProCode.Text & "' "))

            ' Total single units = singles + boxes × packqnt; e.g. 3 singles and 2 boxes with
            ' packqnt 12 give 3 + 24 = 27; an empty box counts as 0 through Val.
            Qnt = Val(Me.txtStoreNum.Text) + Val(Me.TxtBoxQnt.Text) * PackQnt


            sSndData = "select qnt from invn_chk"
            sSndData &= " where dealdate = '" & Pdate & "'"
            sSndData &= " and pcode='" & Pcode & "'"
            sSndData &= " and scode = " & S2
            sSndData &= " and ocode = " & g_nOcode

            ' Same existence test as in Save_Silsa_Set: an empty reply means a new record ("1",
            ' previous 0), otherwise "2" with the stored quantity in g_pQut.
            Data = ModDBFuncSVR.GetSQLScalaSvr(sSndData)

            If Data = "" Then
                Store_Check = "1"
                Me.g_pQut = 0

            Else
                Store_Check = "2"
                Me.g_pQut = Val(Data)
            End If

            Cnt = "007"

            'For 한줄만 가능..
            sSndData = ""
            sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & Cnt & vbTab & "10" & vbCr '보안수정 산출물로 수정
            sSndData &= Store_Check & vbTab
            sSndData &= Pdate & vbTab
            sSndData &= g_nOcode & vbTab
            sSndData &= S2 & vbTab
            sSndData &= Pcode & vbTab
            sSndData &= Qnt & vbTab
            sSndData &= g_pQut & vbTab
            sSndData &= OPT_isSilsaQtyAdd & vbCr

            Data = SendDataToServer(sSndData)
            If Not Trim(Data).StartsWith("e") Then
                MesaageSave()

                Dt = DGStore.DataSource
                Record_Check = -1
                ' An existing count updates its grid row in place; column 2 is the count column
                ' COL_S실사수량.
                If Store_Check = "2" Then
                    DGStore.Tag = "SKIP"
                    Record_Check = GridFindRow(DGStore, Dt, "pcode='" & Pcode & "'")
                    DGStore.Tag = ""

                    If Record_Check > -1 Then
                        Dr = Dt.Rows(Record_Check)
                        If OPT_isSilsaQtyAdd Then
                            Dr(2) = Qnt + Me.g_pQut
                        Else '실사수량수정
                            Dr(2) = Qnt
                        End If
                    End If
                End If

                ' A new row takes its name and spec from the entry box and its Tag, so no
                ' product_m lookup is needed; stock comes from invn_real and is 0 when absent.
                If Record_Check = -1 Then
                    Dr = Dt.NewRow

                    sSndData = "select qnt from invn_real"
                    sSndData &= " where pcode='" & Pcode & "'"
                    sSndData &= " and ocode=" & g_nOcode
                    sSndData &= " and scode=" & S2

                    Data = ModDBFuncSVR.GetSQLScalaSvr(sSndData)

                    Dr(COL_S상품명) = Me.txtStorePro.Text
                    Dr(COL_S규격) = Me.txtStorePro.Tag
                    If OPT_isSilsaQtyAdd Then
                        Dr(COL_S실사수량) = Qnt + Me.g_pQut
                    Else '실사수량수정
                        Dr(COL_S실사수량) = Qnt
                    End If
                    Dr(COL_S현재고) = Val(Data)
                    Dr(COL_S상품코드) = Pcode

                    Dt.Rows.Add(Dr)

                    DGStore.Tag = "SKIP"
                    Call GridSelectRow(DGStore, Dt.Rows.Count - 1)
                    DGStore.Tag = ""

                    m_RowCount = Dt.Rows.Count
                End If

                ' Unlike Save_Silsa_Set, the entry boxes are cleared only after a successful save,
                ' so a failed save leaves the entry in place.
                Me.ClearTxt()

                Me.txtStorePro.Focus()
            Else
                MyMsgBox("재고실사 자료 등록 오류", "")
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message(), "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the entry for the next product: clears name, spec and code, restores the BasicNum
    ''' default single quantity with the same mapping as the form load (11 becomes 1, 0 becomes
    ''' empty), and sets the box quantity to 0.
    ''' </summary>
    Private Sub ClearTxt()
        Me.txtStorePro.Text = ""
        Me.txtStorePro.Tag = ""
        Me.txtStoreProCode.Text = ""
        If Val(GetOptionValue("BasicNum", "1")) = 11 Then
            Me.txtStoreNum.Text = 1
        Else
            Me.txtStoreNum.Text = Val(GetOptionValue("BasicNum", "1"))
        End If

        If Val(Me.txtStoreNum.Text) = 0 Then Me.txtStoreNum.Text = ""

        Me.TxtBoxQnt.Text = "0"

    End Sub

    ''' <summary>
    ''' Shows PnlSave at a fixed scaled position and starts Timer1 with g_nTimerTime milliseconds;
    ''' Timer1_Tick hides the panel after one interval, and any failure here is ignored.
    ''' </summary>
    Private Sub MesaageSave()
        Try
            Me.PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            Me.PnlSave.Visible = True

            ' TimerTime는 특정설정에서 설정하게 바꿀수있음
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Performs the same existence check as the save methods, but through count queries: returns 1
    ''' and zeroes g_pQut when no invn_chk row matches, or 2 and loads the stored qnt into g_pQut
    ''' when one does; after an exception the result is 0.
    ''' </summary>
    Private Function Store_Gubun(ByVal scode As Integer, ByVal pcode As String, ByVal pdate As String, ByVal sacode As Integer) As Integer
        Try
            If ModDBFuncSVR.GetSQLCountSvr("invn_chk", "dealdate = '" & pdate & "' AND pcode='" & pcode & "'  AND scode = " & scode & " AND ocode = " & sacode) = 0 Then
                Store_Gubun = 1
                Me.g_pQut = 0
            ElseIf ModDBFuncSVR.GetSQLCountSvr("invn_chk", "dealdate = '" & pdate & "' AND pcode='" & pcode & "'  AND scode = " & scode & " AND ocode = " & sacode) > 0 Then
                Store_Gubun = 2
                Me.g_pQut = Val(ModDBFuncSVR.GetSQLScalaSvr("invn_chk", "qnt", "dealdate = '" & pdate & "' AND pcode='" & pcode & "'  AND scode = " & scode & " AND ocode = " & sacode))
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Function

    ''' <summary>
    ''' Stopping the timer on its first tick makes the notice disappear once per save.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.PnlSave.Visible = False

            Timer1.Enabled = False
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checking CurrentRowIndex first means an empty picker grid routes the save to Save_Silsa
    ''' instead of reading a missing row.
    ''' </summary>
    Private Sub btnStoreSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreSave.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If Me.DGProductStore.CurrentRowIndex >= 0 AndAlso Me.DGProductStore(Me.DGProductStore.CurrentRowIndex, COL_상품관리번호).ToString() = "2" Then
            Me.Save_Silsa_Set()
        Else
            Me.Save_Silsa()
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Carries no Handles clause; when called, it closes the form exactly as BtnClose_Click does.
    ''' </summary>
    Private Sub BtnClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BtnClose_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Hides the picker without choosing a product and returns focus to the search box.
    ''' </summary>
    Private Sub btnPcloseStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPcloseStore.Click
        Me.pnlProductStore.Visible = False

        Me.txtStorePro.Focus()
    End Sub
    Private Sub btnPcloseStore2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call btnPcloseStore_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Choosing a picker row hides the panel and copies code, name and spec into the entry boxes;
    ''' with auto-save on, it saves at once through the set or plain path chosen by that row's
    ''' 상품관리번호.
    ''' </summary>
    Private Sub DGProductStore_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGProductStore.CurrentCellChanged
        Dim R As Integer

        Try
            Me.pnlProductStore.Visible = False
            R = Me.DGProductStore.CurrentCell.RowNumber()

            Me.txtStoreProCode.Text = Me.DGProductStore(R, COL_코드).ToString()
            Me.txtStorePro.Text = Me.DGProductStore(R, COL_상품명).ToString()
            Me.txtStorePro.Tag = Me.DGProductStore(R, COL_규격).ToString()

            If Me.ChkStoreAutSave.Checked = True Then
                If Me.DGProductStore(R, COL_상품관리번호).ToString() = "2" Then
                    Me.Save_Silsa_Set()
                Else
                    Call Save_Silsa()
                End If
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message(), "")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the on-screen input panel on and off.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter runs the same search as the search button after a 500 ms pause on the UI thread.
    ''' </summary>
    Private Sub txtStorePro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStorePro.KeyPress
        If e.KeyChar = Chr(13) Then
            System.Threading.Thread.Sleep(500)
            Call btnStoreProSel_Click(sender, e)
        End If
    End Sub

    Private Sub PicHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicHelp.Click
        MyMsgBox("상품검색 후 실사 수량을 입력한 뒤 저장 버튼을 누르면 등록 처리 됩니다. 실사 등록을 하면 현재고를 수정하는게 아닌 실사재고를 입력합니다. 현재고 수정은 천년경영PC버젼에서 '오차맞춤'을 하시면 현재고 수정이 가능합니다.", "")
    End Sub

    ''' <summary>
    ''' Val treats an empty box as 0, so the plus button on an empty box gives 1 and the minus
    ''' button gives -1.
    ''' </summary>
    Private Sub BtnSilsaPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSilsaPlus.Click
        Me.txtStoreNum.Text = Val(Me.txtStoreNum.Text) + 1
    End Sub

    Private Sub BtnSilsaMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSilsaMinus.Click
        Me.txtStoreNum.Text = Val(Me.txtStoreNum.Text) - 1
    End Sub

    ''' <summary>
    ''' Skips the number pad while g_iNumPadInFocus is 1, and clears that flag once done, whether or
    ''' not an error occurred.
    ''' </summary>
    Private Sub txtStoreNum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStoreNum.GotFocus
        If g_iNumPadInFocus = 1 Then Return

        Try
            Call NumObjectGotFocus("수량(낱개) 입력", Me.txtStoreNum)
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            g_iNumPadInFocus = 0

        End Try
    End Sub

    ''' <summary>
    ''' Box-quantity counterpart of txtStoreNum_GotFocus, with the same g_iNumPadInFocus guard and
    ''' reset.
    ''' </summary>
    Private Sub TxtBoxQnt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus
        If g_iNumPadInFocus = 1 Then Return

        Try
            Call NumObjectGotFocus("수량(박스) 입력", Me.TxtBoxQnt)

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            g_iNumPadInFocus = 0

        End Try
    End Sub

    ''' <summary>
    ''' Opens the number pad for obj and acts on how it closed: nothing on none, focus to DGStore on
    ''' apply, and on save the same set-or-plain choice as the save button, after which focus
    ''' returns to the search box.
    ''' </summary>
    Private Sub NumObjectGotFocus(ByVal title As String, ByRef obj As System.Windows.Forms.TextBox)
        Dim rtn As FrmNum.ResultActions

        rtn = GotNumberTextBox(title, True, obj, enmNumPadType.INPUT_TYPE_QTY)

        Select Case rtn
            Case FrmNum.ResultActions.ActionNone

            Case FrmNum.ResultActions.ActionApply
                Me.DGStore.Focus()

            Case FrmNum.ResultActions.ActionSave
                If Me.DGProductStore.CurrentRowIndex >= 0 AndAlso Me.DGProductStore(Me.DGProductStore.CurrentRowIndex, COL_상품관리번호).ToString() = "2" Then
                    Me.Save_Silsa_Set()
                Else
                    Me.Save_Silsa()
                End If

                Me.txtStorePro.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the count grid from the server for the current store and date.
    ''' </summary>
    Private Sub BtnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSel.Click
        Me.Refresh_Silsa()
    End Sub

    ''' <summary>
    ''' Edits a count directly in the grid. Only the count column reacts, and only outside
    ''' programmatic moves (Tag "SKIP") and outside an open number pad; it warns when grid and
    ''' stored values differ, asks for a quantity, sends it as an existing record ("2") with
    ''' previous quantity "0", and updates the cell on success.
    ''' </summary>
    Private Sub DGStore_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGStore.CurrentCellChanged
        Dim pre_QTY As String
        Dim str2 As String
        Dim str As String = ""
        Dim sSndData As String
        Dim Data As String
        Dim str1 As FrmNum.ResultActions
        Dim R, C As Integer

        If Me.DGStore.Tag = "SKIP" Then Exit Sub

        If g_iNumPadInFocus = 1 Then Return

        R = Me.DGStore.CurrentCell.RowNumber
        C = Me.DGStore.CurrentCell.ColumnNumber

        If R < 0 Then Return

        Select Case C
            Case COL_S실사수량

                pre_QTY = DGStore.Item(R, C).ToString
                str2 = GetDBSilsaQnt()
                ' A mismatch is only reported; the edit continues with the grid value as its base.
                If pre_QTY <> str2 Then
                    MsgBox("현재 그리드에 표시되는 수량과 저장된 수량이 다릅니다." & vbCrLf _
                            & "그리드 수량 : " & pre_QTY & vbCrLf _
                            & "저장된 수량 : " & str2)
                End If

                ' str is passed in empty, and its content afterwards is what gets compared and
                ' sent as the new count; g_iNumPadInFocus is reset right after the pad closes.
                str1 = GotNumberTextBox("실사수량 입력", True, str, enmNumPadType.INPUT_TYPE_QTY)
                g_iNumPadInFocus = 0
                If str1 = FrmNum.ResultActions.ActionNone Then
                    Exit Sub
                ElseIf pre_QTY = str AndAlso Not OPT_isSilsaQtyAdd Then
                    Exit Sub
                Else
                    sSndData = ""

                    sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "007" & vbTab & "10" & vbCr
                    sSndData &= "2" & vbTab
                    sSndData &= Microsoft.VisualBasic.Left(DataFormatChange(Me.DTPstore.Value.ToShortDateString()), 10) & vbTab
                    sSndData &= g_nOcode & vbTab
                    ' The store code is parsed inline from the combo item, exactly as in
                    ' Load_Silsa.
                    sSndData &= Val(Microsoft.VisualBasic.Left(CmbStore.SelectedItem, InStr(CmbStore.SelectedItem, " "))) & vbTab
                    sSndData &= DGStore.Item(R, COL_S상품코드) & vbTab
                    sSndData &= str & vbTab
                    sSndData &= "0" & vbTab
                    sSndData &= OPT_isSilsaQtyAdd & vbCr

                    Data = SendDataToServer(sSndData)
                    If Not Trim(Data).StartsWith("e") Then
                        MesaageSave()

                        ' Accumulate mode adds the typed amount to the old grid value, e.g. 5
                        ' shown and 3 typed gives 8; replace mode shows the typed text as entered.
                        If OPT_isSilsaQtyAdd Then
                            DGStore.Item(R, COL_S실사수량) = Val(str) + Val(pre_QTY)
                        Else '실사수량수정
                            DGStore.Item(R, COL_S실사수량) = str
                        End If
                    Else
                        MyMsgBox("재고실사 자료 등록 오류", "")
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Reads the stored invn_chk quantity for the pcode of the current DGStore row, the picker date
    ''' and the chosen store, returning the third field of the first reply line. Unlike Load_Silsa,
    ''' invn_real is joined as an inner join, so a product without an invn_real row yields the bare
    ''' "s" reply and an empty string.
    ''' </summary>
    Private Function GetDBSilsaQnt() As String
        Dim D_Line() As String
        Dim str As String = String.Empty
        Dim sSndData As String
        Dim Data As String
        Dim D_Screen() As String

        sSndData = ""
        sSndData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr '보안수정 산출물 수정

        sSndData &= " SELECT p.name, p.norm, i.qnt"
        If OPT_SHOW_INVN_REAL Then
            sSndData &= ", r.qnt as realqnt"
        Else
            sSndData &= ", 0 as realqnt"
        End If

        sSndData &= ", i.pcode"
        sSndData &= " FROM invn_chk as i, product_m as p, invn_real AS r"
        sSndData &= " WHERE i.pcode = p.code"
        sSndData &= " AND i.pcode = r.pcode"
        sSndData &= " AND i.scode = r.scode"
        sSndData &= " AND i.ocode = r.ocode"

        sSndData &= " AND i.dealdate = '" & Microsoft.VisualBasic.Left(DataFormatChange(Me.DTPstore.Value.ToShortDateString()), 10) & "'"
        sSndData &= " AND i.ocode = " & g_nOcode
        sSndData &= " AND i.scode = " & Val(Microsoft.VisualBasic.Left(CmbStore.SelectedItem, InStr(CmbStore.SelectedItem, " ")))
        ' Column 4 is pcode; single quotes in it are doubled before it is placed inside the quoted
        ' condition.
        sSndData &= " AND i.pcode = '" & Replace(Me.DGStore.Item(Me.DGStore.CurrentCell.RowNumber, 4).ToString, "'", "''") & "'"

        Data = SendDataToServer(sSndData)
        If Data.Substring(0, 1) = "e" Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Return String.Empty
        ElseIf Data = "s" Then
            Return String.Empty
        End If

        Data = Data.Substring(1)

        If Microsoft.VisualBasic.Right(Data, 1) = vbCr Then Data = Microsoft.VisualBasic.Left(Data, Len(Data) - 1)

        D_Screen = Data.Split(CType(vbCr, Char))
        If D_Screen.Length < 1 Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Return String.Empty
        End If

        '쪼개자
        D_Line = D_Screen(0).Split(CType(vbTab, Char))
        Return D_Line(2)
    End Function

    ''' <summary>
    ''' Changing the store empties the grid because its rows belong to the previous store; this is
    ''' skipped while the form load fills the list (Tag "SKIP") and while no table is bound yet.
    ''' </summary>
    Private Sub CmbStore_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbStore.SelectedIndexChanged
        If Me.CmbStore.Tag = "SKIP" Then Exit Sub
        If Me.DGStore.DataSource Is Nothing Then Exit Sub
        CType(Me.DGStore.DataSource, DataTable).Clear()
    End Sub

    ''' <summary>
    ''' Changing the date likewise empties the grid, and BtnSel reloads it for the new date.
    ''' </summary>
    Private Sub DTPstore_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPstore.ValueChanged
        If Me.DGStore.DataSource Is Nothing Then Exit Sub
        CType(Me.DGStore.DataSource, DataTable).Clear()
    End Sub

    Private Sub txtStorePro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStorePro.TextChanged

    End Sub

End Class
