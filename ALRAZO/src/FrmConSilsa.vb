Option Explicit On 
Imports ALRAZO.modMain
Imports ALRAZO.modDBFuncSVR
Imports ALRAZO.modDBGrid
Imports ALRAZO.modTransServer

''' <summary>
''' Form for entering consignment stock counts. The user picks a consignment customer, which fixes
''' c_Storage. They then search for a product, enter a piece and box quantity and save it to the
''' server. The count grid shows the rows saved for the chosen date, storage and g_nOcode. Every
''' server exchange is a tab-separated header line ending in vbCr, followed by the body. A reply
''' starting with "e" is an error, a reply of exactly "s" means no rows, and any other reply has its
''' first character stripped before parsing.
''' </summary>
Public Class FrmConSilsa
    ''' <summary>
    ''' Column indexes of the product search grid. They follow the column order built in
    ''' Load_Product and CreateStyleProduct.
    ''' </summary>
    Private Const COL_코드 As Integer = 0
    Private Const COL_상품명 As Integer = 1
    Private Const COL_규격 As Integer = 2
    Private Const COL_매입단가 As Integer = 3
    Private Const COL_매출단가 As Integer = 4
    ''' <summary>
    ''' Column indexes of the count grid. They follow the column order built in InvnReset,
    ''' Load_Silsa and CreateStyleSilsa, where the product code sits last as a hidden column.
    ''' </summary>
    Private Const COL_S상품명 As Integer = 0
    Private Const COL_S규격 As Integer = 1
    Private Const COL_S실사수량 As Integer = 2
    Private Const COL_S현재고 As Integer = 3
    Private Const COL_S상품코드 As Integer = 4
    ''' <summary>
    ''' Quantity already stored for the current date, product and storage. Save_Silsa sets it before
    ''' sending (0 when no row exists) and adds it to the new quantity when updating the grid.
    ''' </summary>
    Dim g_pQut As Double
    Dim m_RowCount As Integer 'GOTFOUCS 초기화 플레그용
    ''' <summary>
    ''' Storage code of the selected consignment customer. It is set only by Consign_Storage and
    ''' reset to 0 when the customer is cleared or searched again. Every count query and save
    ''' filters on it as scode.
    ''' </summary>
    Dim c_Storage As Integer
    ''' <summary>
    ''' Tag works as a once-only flag, so the permission check runs on the first activation only.
    ''' Later activations, such as returning from a dialog, skip it.
    ''' </summary>
    Private Sub FrmSilsa_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.Tag = "" Then
            Me.Tag = "Y"
            If OPT_FRMRPT_INVNCHK = False Then
                MyMsgBox("재고실사 메뉴를 사용 할 권한이 없습니다.", "")
                Me.Close()
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' The search-mode combo is restored from the saved index that CmbCusSel_SelectedIndexChanged
    ''' writes. The default piece quantity comes from the BasicNum option. For example, "5" gives 5,
    ''' "11" gives 1, and "0" leaves the box blank.
    ''' </summary>
    Private Sub FrmSilsa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Data As New DataSet
        Dim dt As New DataTable("Consign_chk")

        CmbCusSel.Items.Clear()
        CmbCusSel.Items.Add("전체")
        CmbCusSel.Items.Add("상호명")
        CmbCusSel.Items.Add("약칭")
        CmbCusSel.Items.Add("코드")
        CmbCusSel.Items.Add("관리코드")
        CmbCusSel.SelectedIndex = Val(GetRegeditValue("FrmConsign_CmbCusSel", "0"))

        If Val(modMain.GetOptionValue("BasicNum", "1")) = 11 Then
            Me.txtStoreNum.Text = 1
        Else
            Me.txtStoreNum.Text = Val(modMain.GetOptionValue("BasicNum", "1"))
        End If

        If Val(Me.txtStoreNum.Text) = 0 Then
            Me.txtStoreNum.Text = ""
        End If

        ' Binds an empty count table before any customer is chosen. Later handlers cast
        ' DGStore.DataSource to DataTable, and this gives them something to cast.
        InvnReset(Me.DGStore, Data, dt)
        ClearTxt()
        Me.txtCName.Focus()
        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub
#Region " 재고 실사 "
    ''' <summary>
    ''' Builds the five count columns on the given table and binds it to the grid. It then applies
    ''' the count column style, whose MappingName "Consign_chk" matches the table name built in
    ''' FrmSilsa_Load, so the style takes effect. Any exception is swallowed, leaving the grid as it
    ''' was.
    ''' </summary>
    Private Sub InvnReset(ByRef DG1 As System.Windows.Forms.DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("실사수량", GetType(String)))
            dt.Columns.Add(New DataColumn("현재고", GetType(String)))
            dt.Columns.Add(New DataColumn("pcode", GetType(String)))
            DG1.DataSource = dt
            NoNewRow(dt)
            DG_Degign(DG1)
            CreateStyleSilsa(DG1)
            dt.Clear()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TxtReset()
        txtStorePro.Text = ""
        txtStorePro.Tag = ""
        txtStoreProCode.Text = ""
    End Sub
    Private Sub BtnTxtClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear3.Click
        txtStorePro.Text = ""
        txtStorePro.Tag = ""
        txtStorePro.Focus()
    End Sub
    ''' <summary>
    ''' Searches products for the text in txtStorePro. With more than one match it shows the pick
    ''' panel, and DGProductStore_CurrentCellChanged completes the choice. With exactly one match it
    ''' takes row 0 directly and then either auto-saves or moves focus to a quantity box.
    ''' </summary>
    Private Sub btnStoreProSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreProSel.Click
        Dim iRowCnt2 As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            iRowCnt2 = Load_Product(Me.DGProductStore, txtStorePro.Text)
            Select Case iRowCnt2
                Case Is > 1
                    Me.pnlProductStore.Location = New Point(g_iOSX, g_iOSY)
                    Me.pnlProductStore.Visible = True
                Case 0
                    MyMsgBox("검색된 상품이 없습니다", "")
                    Exit Sub
                Case Else
                    ' An empty code in the single row means nothing usable was found, so the
                    ' search box is reset.
                    If Me.DGProductStore.Item(0, 0).ToString = "" Then
                        MyMsgBox("먼저 상품을 검색해 주십시요", "")
                        Me.txtStorePro.Text = ""
                        Me.txtStorePro.Focus()
                    Else
                        ' With box units enabled, the scanned text decides the unit. A match on
                        ' bcode, bcode4, bcode5 or bcode6 counts one piece and no boxes. A match
                        ' on bcode2 or bcode3 counts one box and no pieces. With no match on
                        ' either group, both boxes keep their values.
                        If Trim(Me.txtStorePro.Text) <> "" Then
                            If OPT_BoxUse = "True" Then
                                Dim sFindText As String
                                Dim sProText As String = SqlLiteral(Me.txtStorePro.Text)
                                sFindText = "bcode = '" & sProText & "'"
                                sFindText = sFindText & " OR bcode4 = '" & sProText & "'"
                                sFindText = sFindText & " OR bcode5 = '" & sProText & "'"
                                sFindText = sFindText & " OR bcode6 = '" & sProText & "'"
                                If Val(GetSQLCountSvr("product_m", sFindText)) > 0 Then
                                    Me.TxtBoxQnt.Text = "0"
                                    Me.txtStoreNum.Text = "1"
                                Else
                                    sFindText = "bcode2 = '" & sProText & "'"
                                    sFindText = sFindText & " OR bcode3 = '" & sProText & "'"
                                    If Val(GetSQLCountSvr("product_m", sFindText)) > 0 Then
                                        Me.TxtBoxQnt.Text = "1"
                                        Me.txtStoreNum.Text = "0"
                                    End If
                                End If
                            End If
                        End If
                        ' Code, name and spec are copied from hidden column 0 and visible columns
                        ' 1 and 2. The spec is kept in Tag so Save_Silsa can put it in the new
                        ' grid row.
                        Me.txtStoreProCode.Text = Me.DGProductStore.Item(0, 0).ToString
                        Me.txtStorePro.Text = Me.DGProductStore.Item(0, 1).ToString
                        Me.txtStorePro.Tag = Me.DGProductStore.Item(0, 2).ToString
                        If ChkStoreAutSave.Checked = True Then
                            Save_Silsa()
                        Else
                            ' Without auto-save, focus goes to the piece box when the box count is
                            ' 0 and to the box box otherwise. Their GotFocus handlers then open
                            ' the number pad.
                            If OPT_ChkStartNum = "True" Then
                                Cursor.Current = Cursors.Default
                                If Val(Me.TxtBoxQnt.Text) = 0 Then
                                    Me.txtStoreNum.Focus()
                                Else
                                    Me.TxtBoxQnt.Focus()
                                End If
                            End If
                        End If
                    End If
            End Select
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of product rows loaded into DG1, or 0 on an apostrophe in the search
    ''' text, a server error, no rows or an exception. The count drives the Select Case in
    ''' btnStoreProSel_Click.
    ''' </summary>
    Private Function Load_Product(ByRef DG1 As System.Windows.Forms.DataGrid, ByRef sproduct As String) As Integer
        Dim dt As New DataTable("Product")
        Dim iRowcnt As Integer

        If sproduct.IndexOf("'") >= 0 Then
            MyMsgBox("검색어에 작은 따옴표(')를 사용할 수 없습니다.", "")
            Return 0
        End If

        iRowcnt = 0
        Try
            Dim rtn As String
            Dim sql As String

            sql = ""
            ' Header fields are login ID, user code and two fixed request fields, then vbCr; the
            ' SELECT follows as the body.
            sql &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr
            sql = sql & " SELECT m.code, m.name, m.norm"
            ' When buy prices are hidden, the server returns a literal "*" instead of the price,
            ' and CreateStyleProduct also gives that column zero width.
            If OPT_BUYPRICEHIDE = True Then
                sql = sql & ", '*' AS buyprice"
            Else
                sql = sql & ", d.buyprice"
            End If
            sql = sql & ", d.saleprice "
            sql = sql & " FROM product_m as m LEFT JOIN product_d as d ON m.code = d.pcode "
            sql = sql & " WHERE d.ocode = " & g_nOcode
            sql = sql & " AND m.hidden = 0 "
            ' A blank search returns every visible product for g_nOcode. Otherwise a row matches
            ' on a partial name or an exact code or barcode.
            If Trim(sproduct) <> "" Then
                Dim sLit As String = SqlLiteral(sproduct)
                sql = sql & " AND (m.name like '%" & sLit & "%'"
                sql = sql & " OR m.code = '" & sLit & "'"
                sql = sql & " OR m.bcode = '" & sLit & "'"
                sql = sql & " OR m.bcode2 = '" & sLit & "'"
                sql = sql & " OR m.bcode3 = '" & sLit & "'"
                sql = sql & " OR m.bcode4 = '" & sLit & "'"
                sql = sql & " OR m.bcode5 = '" & sLit & "'"
                sql = sql & " OR m.bcode6 = '" & sLit & "'"
                sql = sql & ")"
            End If
            ' Caps the reply at 200 rows.
            sql = sql & " LIMIT 200 "

            rtn = SendDataToServer(sql)
            If rtn.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            End If
            If rtn = "s" Then Return 0
            dt.Columns.Add(New DataColumn("코드", GetType(String)))
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("매입단가", GetType(String)))
            dt.Columns.Add(New DataColumn("매출단가", GetType(String)))
            ' The first reply character is a status flag, not data, so it is removed before
            ' MakeDbGrid parses the rows.
            rtn = rtn.Substring(1)
            MakeDbGrid(DG1, dt, rtn)
            CreateStyleProduct(DG1)
            iRowcnt = dt.Rows.Count()
        Catch exm As Exception
            MyMsgBox("상품검색 그리드 표시 오류", "")
            iRowcnt = 0
        End Try
        Return iRowcnt
    End Function
    ''' <summary>
    ''' Escapes text for a quoted SQL literal by doubling backslashes and then apostrophes. For
    ''' example, a'b\c becomes a''b\\c.
    ''' </summary>
    Private Function SqlLiteral(ByVal s As String) As String
        Return s.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Styles the product grid under MappingName "Product", which matches the table name in
    ''' Load_Product. Widths come from GetRecentColWD1 with the given defaults and are scaled by
    ''' g_dMulty. For example, a 150 default with g_dMulty 1.5 gives 225.
    ''' </summary>
    Private Sub CreateStyleProduct(ByRef DG1 As System.Windows.Forms.DataGrid)
        Dim TextStyleCodeP As New DataGridTextBoxColumn
        Dim TextStyleNameP As New DataGridTextBoxColumn
        Dim TextStyleNormP As New DataGridTextBoxColumn
        Dim TextStyleBuypP As New DataGridTextBoxColumn
        Dim TextStyleSaleP As New DataGridTextBoxColumn
        Dim DataGridStyle As New DataGridTableStyle()
        DataGridStyle.MappingName = "Product"
        ''Hide 숨김칼럼
        With TextStyleCodeP
            .HeaderText = "코드"
            .MappingName = "코드"
            ' A zero-width code column hides the code but keeps it at index 0, where the selection
            ' handlers read it.
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With
        With TextStyleNameP
            .HeaderText = "상품명"
            .MappingName = "상품명"
            .Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "01", 150) * g_dMulty)
            .NullText = ""
        End With
        With TextStyleNormP
            .HeaderText = "규격"
            .MappingName = "규격"
            .Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "02", 60) * g_dMulty)
            .NullText = ""
        End With
        With TextStyleBuypP
            .HeaderText = "매입단가"
            .MappingName = "매입단가"
            If OPT_BUYPRICEHIDE Then
                .Width = 0
            Else
                .Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "03", 60) * g_dMulty)
            End If
            .NullText = ""
        End With
        With TextStyleSaleP
            .HeaderText = "매출단가"
            .MappingName = "매출단가"
            .Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "04", 60) * g_dMulty)
            .NullText = ""
        End With
        ' 등록된 칼럼 폭을 DataGridTableStyle 에 등록
        DataGridStyle.GridColumnStyles.Add(TextStyleCodeP)
        DataGridStyle.GridColumnStyles.Add(TextStyleNameP)
        DataGridStyle.GridColumnStyles.Add(TextStyleNormP)
        DataGridStyle.GridColumnStyles.Add(TextStyleBuypP)
        DataGridStyle.GridColumnStyles.Add(TextStyleSaleP)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(DataGridStyle)
    End Sub
    ''' <summary>
    ''' Reloads the count grid for the current date and storage and records its row count.
    ''' </summary>
    Private Sub Refresh_Silsa()
        Cursor.Current = Cursors.WaitCursor
        m_RowCount = 0
        m_RowCount = Load_Silsa(Me.DGStore, Me.txtStoreProCode.Text)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the count rows for the picked date, g_nOcode and c_Storage into a fresh table bound to
    ''' DG1. It returns the row count, or 0 on error, on an empty reply or on an exception.
    ''' </summary>
    Private Function Load_Silsa(ByRef DG1 As System.Windows.Forms.DataGrid, ByVal sPcode As String) As Integer
        Dim dt As New DataTable("Consign_chk")

        Try
            Dim rtn As String
            Dim sql As String
            sql = ""
            sql &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr
            sql = sql & " SELECT p.name, p.norm, i.qnt"

            ' Current stock comes from invn_real when that option is on, defaulting to 0 where no
            ' invn_real row exists. Otherwise the column is always 0, and CreateStyleSilsa hides
            ' it.
            If OPT_SHOW_INVN_REAL = True Then
                sql = sql & ", IFNULL(r.qnt, 0) as realqnt"
            Else
                sql = sql & ", 0 as realqnt"
            End If

            sql = sql & ", i.pcode"
            sql = sql & " FROM Consign_chk as i INNER JOIN product_m as p ON i.pcode = p.code"
            sql = sql & " LEFT JOIN invn_real AS r ON i.pcode = r.pcode"
            sql = sql & " AND i.scode = r.scode"
            sql = sql & " AND i.ocode = r.ocode"
            sql = sql & " WHERE 1 = 1"
            ' The date is reduced to its first 10 characters after formatting. Save_Silsa and
            ' DGStore_CurrentCellChanged build the same string, so their rows match.
            sql = sql & " AND i.dealdate = '" & Strings.Left(DataFormatChange(DTPstore.Value.ToShortDateString), 10) & "'"
            sql = sql & " AND i.ocode = " & g_nOcode
            sql = sql & " AND i.scode = " & Me.c_Storage
            rtn = SendDataToServer(sql)
            If rtn.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            End If
            If rtn = "s" Then Return 0
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("실사수량", GetType(String)))
            dt.Columns.Add(New DataColumn("현재고", GetType(String)))
            dt.Columns.Add(New DataColumn("pcode", GetType(String)))
            rtn = rtn.Substring(1)
            Dim datarow As DataRow
            Dim Data As New DataSet
            ' A trailing vbCr is dropped so that Split does not yield an empty last row.
            If Strings.Right(rtn, 1) = vbCr Then rtn = Strings.Left(rtn, Len(rtn) - 1)
            Dim rows() As String = rtn.Split(CChar(vbCr))
            Dim row As Integer

            For row = 0 To rows.Length - 1
                Dim cols() As String = rows(row).Split(CChar(vbTab))

                ' Parsing stops at the first row with fewer than 4 tab-separated fields.
                If cols.Length < 4 Then Exit For

                datarow = dt.NewRow
                datarow(0) = cols(0)
                datarow(1) = cols(1)
                datarow(2) = cols(2)
                datarow(3) = cols(3)
                datarow(4) = cols(4)
                dt.Rows.Add(datarow)
            Next
            DG1.DataSource = dt
            NoNewRow(dt)
            CreateStyleSilsa(DG1)
            Return dt.Rows.Count()
        Catch exm As Exception
            MyMsgBox("실사내역 그리드 표시 오류", "")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Styles the count grid under MappingName "Consign_chk". Name and spec widths reuse the
    ''' product grid's saved widths at half size; for example, default 150 with g_dMulty 2 gives
    ''' 150.
    ''' </summary>
    Private Sub CreateStyleSilsa(ByRef DG1 As System.Windows.Forms.DataGrid)
        Dim TextStyleNameP As New DataGridTextBoxColumn
        Dim TextStyleNormP As New DataGridTextBoxColumn
        Dim TextStyleQntP As New DataGridTextBoxColumn
        Dim TextStyleRealP As New DataGridTextBoxColumn
        Dim TextStylePcodeP As New DataGridTextBoxColumn
        Dim DataGridStyle As New DataGridTableStyle() '  DataGrid 의 칼럼 폭 설정
        DataGridStyle.MappingName = "Consign_chk"
        '1.상품명
        With TextStyleNameP
            .HeaderText = "상품명"
            .MappingName = "상품명"
            .Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "01", 150) / 2 * g_dMulty)
            .NullText = ""
        End With
        '2.규격
        With TextStyleNormP
            .HeaderText = "규격"
            .MappingName = "규격"
            .Width = Int(GetRecentColWD1("Silsa_ProducSelect.txt", "02", 60) / 2 * g_dMulty)
            .NullText = ""
        End With
        '3.실사수량
        With TextStyleQntP
            .HeaderText = "실사수량"
            .MappingName = "실사수량"
            .Width = Int(50 * g_dMulty)
            .NullText = ""
        End With
        '3-1.현재고
        With TextStyleRealP
            .HeaderText = "현재고"
            .MappingName = "현재고"
            '처음 설치하면 invn_real 테이블에 기록이 없기 때문에
            '실사내역에서 실제고조회
            If OPT_SHOW_INVN_REAL = True Then
                .Width = Int(50 * g_dMulty)
            Else
                .Width = 0
            End If
            .NullText = ""
        End With
        '서버에서 받기때문에 감춤
        With TextStylePcodeP
            .HeaderText = "상품코드"
            .MappingName = "pcode"
            .Width = 0
            .NullText = ""
        End With
        ' 등록된 칼럼 폭을 DataGridTableStyle 에 등록
        DataGridStyle.GridColumnStyles.Add(TextStyleNameP)
        DataGridStyle.GridColumnStyles.Add(TextStyleNormP)
        DataGridStyle.GridColumnStyles.Add(TextStyleQntP)
        DataGridStyle.GridColumnStyles.Add(TextStyleRealP)
        DataGridStyle.GridColumnStyles.Add(TextStylePcodeP)
        ' 기존 칼럼 폭을 제거
        DG1.TableStyles.Clear()
        '  DataGrid에 DataGridTableStyle 적용
        DG1.TableStyles.Add(DataGridStyle)
    End Sub
    ''' <summary>
    ''' Saves one count for the selected product. Quantity is pieces plus boxes times the product's
    ''' packqnt; for example, 3 pieces and 2 boxes of 12 give 27. It then looks up any existing row
    ''' for the same date, product, storage and g_nOcode to choose the send mode and the previous
    ''' quantity. On success it updates or appends the grid row and clears the inputs for the next
    ''' scan.
    ''' </summary>
    Private Sub Save_Silsa()
        Dim Qty As Double       '// 수량
        Dim pdate As String     '// 일자
        Dim pcode As String     '// 코드
        Dim gan As String
        Dim dano As Double
        Dim cnt As String = ""
        Dim Sendlength As String = ""   '전송길이
        Dim sql As String
        '//화면체크

        Try
            If txtStorePro.Text = "" Or txtStoreProCode.Text = "" Then
                MyMsgBox("상품을 선택하세요.", "")
                Exit Sub
            End If
            '// 일자
            pdate = Strings.Left(DataFormatChange(DTPstore.Value.ToShortDateString), 10)
            '// 코드
            pcode = txtStoreProCode.Text
            dano = Val(GetSQLScalaSvr("product_m", "packqnt", "code = '" & txtStoreProCode.Text & "' "))
            '// 수량 = 낱개 + (박스 * 박스낱개수)
            Qty = Val(txtStoreNum.Text) + (Val(TxtBoxQnt.Text) * dano)
            sql = "select qnt from Consign_chk"
            sql = sql & " where dealdate = '" & pdate & "'"
            sql = sql & " and pcode='" & pcode & "'"
            sql = sql & " and scode = " & Me.c_Storage
            sql = sql & " and ocode = " & g_nOcode
            gan = GetSQLScalaSvr(sql)
            ' No existing row gives mode "1" with previous quantity 0. An existing row gives mode
            ' "2" with its qnt. For example, a stored 10 gives g_pQut 10.
            If gan = "" Then
                cnt = "1"
                g_pQut = 0
            Else
                cnt = "2"
                g_pQut = Val(gan)
            End If

            '//전송
            '// 전송길이
            Sendlength = "150"
            sql = ""
            ' The body is one tab-separated record: mode, date, g_nOcode, storage, product code,
            ' new quantity and previous quantity, ended by vbCr.
            sql &= g_sLogginID & vbTab & g_sUsercode & vbTab & Sendlength & vbTab & "10" & vbCr
            sql &= cnt & vbTab
            sql &= pdate & vbTab '// 일자
            sql &= g_nOcode & vbTab
            sql &= Me.c_Storage & vbTab '//창고
            sql &= pcode & vbTab
            sql &= Qty & vbTab
            sql &= g_pQut & vbCr

            gan = SendDataToServer(sql)
            If Not Trim(gan).StartsWith("e") Then
                '//저장후 메세지띄우기
                MesaageSave()

                Dim dt As DataTable = DirectCast(DGStore.DataSource, DataTable)
                Dim iSelRow As Integer = -1
                If cnt = "2" Then
                    '증가 = 기존수량 + 실사수량
                    DGStore.Tag = "SKIP"
                    iSelRow = GridFindRow(DGStore, dt, "pcode='" & pcode & "'")
                    DGStore.Tag = ""
                    If iSelRow > -1 Then
                        Dim row As DataRow = dt.Rows(iSelRow)

                        ' The grid shows the sum of old and new counts. With a stored 10 and a new
                        ' 27, it shows 37.
                        row(2) = Qty + g_pQut
                    End If
                End If

                ' The row is appended when the mode was "1" or the product was not found in the
                ' grid. The current stock is fetched from invn_real and shows 0 if that lookup
                ' returns nothing.
                If iSelRow = -1 Then
                    '추가 = 실사수량
                    Dim row As DataRow

                    row = dt.NewRow
                    sql = "select qnt from invn_real"
                    sql = sql & " where pcode='" & pcode & "'"
                    sql = sql & " and ocode=" & g_nOcode
                    sql = sql & " and scode=" & Me.c_Storage
                    gan = GetSQLScalaSvr(sql)
                    row.Item(0) = txtStorePro.Text
                    row.Item(1) = txtStorePro.Tag
                    row.Item(2) = Qty + g_pQut  '//실사수량
                    row.Item(3) = Val(gan)      '//현재고
                    row.Item(4) = pcode
                    dt.Rows.Add(row)

                    '선택된 줄로 자동이동
                    DGStore.Tag = "SKIP"
                    GridSelectRow(DGStore, dt.Rows.Count - 1)
                    DGStore.Tag = ""

                    ' m_RowCount keeps pace with the grid after an append, matching what
                    ' Refresh_Silsa stores.
                    m_RowCount = dt.Rows.Count
                End If

                '//레코드셋 초기화
                ClearTxt()
                Me.txtStorePro.Focus()
            Else
                MyMsgBox("재고실사 자료 등록 오류", "")
            End If

        Catch exm As Exception
            MyMsgBox(exm.Message, "")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the product fields and resets the quantities for the next entry. The piece default
    ''' follows the same BasicNum rule as FrmSilsa_Load, and the box count goes back to 0.
    ''' </summary>
    Private Sub ClearTxt()
        txtStorePro.Text = ""
        txtStorePro.Tag = ""
        txtStoreProCode.Text = ""
        If Val(modMain.GetOptionValue("BasicNum", "1")) = 11 Then
            Me.txtStoreNum.Text = 1
        Else
            Me.txtStoreNum.Text = Val(modMain.GetOptionValue("BasicNum", "1"))
        End If

        If Val(Me.txtStoreNum.Text) = 0 Then
            Me.txtStoreNum.Text = ""
        End If

        Me.TxtBoxQnt.Text = "0"
    End Sub
    ''' <summary>
    ''' Shows the save notice at a position scaled by g_dMulty and starts Timer1. Timer1_Tick hides
    ''' it after g_nTimerTime.
    ''' </summary>
    Private Sub MesaageSave()
        Try
            Me.PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            Me.PnlSave.Visible = True
            Me.Timer1.Interval = g_nTimerTime
            Me.Timer1.Enabled = True
        Catch exm As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns 1 with g_pQut 0 when no count row exists for the given date, product, storage and
    ''' ocode. Returns 2 with g_pQut set to the stored qnt when one exists. If an exception is
    ''' caught, it returns 0.
    ''' </summary>
    Private Function Store_Gubun(ByVal scode As Integer, ByVal pcode As String, ByVal pdate As String, ByVal sacode As Integer) As Integer

        Try
            Dim cnt As Long
            cnt = GetSQLCountSvr("Consign_chk", "dealdate = '" & pdate & "' AND pcode='" & pcode & "'  AND scode = " & scode & " AND ocode = " & sacode)
            If cnt = 0 Then
                Store_Gubun = 1
                g_pQut = 0
                Exit Function
            Else
                cnt = GetSQLCountSvr("Consign_chk", "dealdate = '" & pdate & "' AND pcode='" & pcode & "'  AND scode = " & scode & " AND ocode = " & sacode)
                If cnt > 0 Then
                    Store_Gubun = 2
                    g_pQut = Val(GetSQLScalaSvr("Consign_chk", "qnt", "dealdate = '" & pdate & "' AND pcode='" & pcode & "'  AND scode = " & scode & " AND ocode = " & sacode))
                End If
            End If
        Catch exm As Exception
            MyMsgBox(exm.Message, "")
        End Try
    End Function
    ''' <summary>
    ''' Fires once per save notice: it hides the panel and stops itself until MesaageSave starts it
    ''' again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.PnlSave.Visible = False
            Me.Timer1.Enabled = False
        Catch exm As Exception
            MyMsgBox(exm.Message, "")
        End Try
    End Sub
    Private Sub btnStoreSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreSave.Click
        Cursor.Current = Cursors.WaitCursor
        Save_Silsa()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    Private Sub btnPcloseStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPcloseStore.Click
        Me.pnlProductStore.Visible = False
        Me.txtStorePro.Focus()
    End Sub
    ''' <summary>
    ''' Picking a row in the search panel closes the panel and loads that product's code, name and
    ''' spec. It auto-saves when the auto-save box is checked.
    ''' </summary>
    Private Sub DGProductStore_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGProductStore.CurrentCellChanged
        Dim rowcount As Integer
        Try
            Me.pnlProductStore.Visible = False
            rowcount = Me.DGProductStore.CurrentCell.RowNumber
            Me.txtStoreProCode.Text = Me.DGProductStore.Item(rowcount, 0).ToString
            Me.txtStorePro.Text = Me.DGProductStore.Item(rowcount, 1).ToString
            Me.txtStorePro.Tag = Me.DGProductStore.Item(rowcount, 2).ToString
            If ChkStoreAutSave.Checked = True Then
                Save_Silsa()
            End If
        Catch ems As Exception
            MyMsgBox(ems.Message, "")
        End Try
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.InputPanel1.Enabled = True Then
            Me.InputPanel1.Enabled = False
        Else
            Me.InputPanel1.Enabled = True
        End If
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enter in the search box starts the search after a 500 ms pause.
    ''' </summary>
    Private Sub txtStorePro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStorePro.KeyPress
        If e.KeyChar = Chr(13) Then
            Threading.Thread.Sleep(500)
            btnStoreProSel_Click(sender, e)
        End If
    End Sub
    Private Sub PicHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicHelp.Click
        MyMsgBox("상품검색 후 실사 수량을 입력한 뒤 저장 버튼을 누르면 등록 처리 됩니다. 실사 등록을 하면 현재고를 수정하는게 아닌 실사재고를 입력합니다. 출고처리는 천년경영PC버젼에서 '오차출고'을 하시면 위탁출고등록이 가능합니다.", "")
    End Sub
    ''' <summary>
    ''' The piece count has no bounds here. For example, the minus button turns 0 into -1.
    ''' </summary>
    Private Sub BtnSilsaPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSilsaPlus.Click
        Me.txtStoreNum.Text = Val(Me.txtStoreNum.Text) + 1
    End Sub
    Private Sub BtnSilsaMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSilsaMinus.Click
        Me.txtStoreNum.Text = Val(Me.txtStoreNum.Text) - 1
    End Sub
    ''' <summary>
    ''' g_iNumPadInFocus stops re-entry while the number pad is open. It is reset to 0 in Finally,
    ''' so the next focus can open the pad again.
    ''' </summary>
    Private Sub txtStoreNum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStoreNum.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        Try
            NumObjectGotFocus("수량(낱개) 입력", txtStoreNum)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            g_iNumPadInFocus = 0
        End Try
    End Sub
    Private Sub TxtBoxQnt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        Try
            NumObjectGotFocus("수량(박스) 입력", TxtBoxQnt)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            g_iNumPadInFocus = 0
        End Try
    End Sub
    ''' <summary>
    ''' Opens the number pad for the given box. Apply moves focus to the count grid, Save runs
    ''' Save_Silsa and returns focus to the search box, and None does nothing.
    ''' </summary>
    Private Sub NumObjectGotFocus(ByVal title As String, ByRef obj As System.Windows.Forms.TextBox)
        Select Case modMain.GotNumberTextBox(title, True, obj, modMain.enmNumPadType.INPUT_TYPE_QTY)
            Case FrmNum.ResultActions.ActionNone
                Exit Sub
            Case FrmNum.ResultActions.ActionApply
                DGStore.Focus()
            Case FrmNum.ResultActions.ActionSave
                Save_Silsa()
                Me.txtStorePro.Focus()
        End Select
    End Sub
    Private Sub BtnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSel.Click
        Refresh_Silsa()
    End Sub
    ''' <summary>
    ''' Selecting a cell in the count-quantity column opens the number pad and overwrites that row's
    ''' count on the server. The request uses mode "2" with previous quantity "0", and the grid cell
    ''' is set to the entered value. An unchanged value sends nothing. Programmatic selections
    ''' marked "SKIP" are ignored, and so are changes while the pad is open.
    ''' </summary>
    Private Sub DGStore_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGStore.CurrentCellChanged
        '자동이동시 키입력창 닫아버리지 않도록... 2007/10/31
        Dim sText As String
        Dim iRow As Integer
        Dim iCol As Integer
        sText = ""
        If Me.DGStore.Tag = "SKIP" Then Exit Sub
        If g_iNumPadInFocus = 1 Then Exit Sub

        iRow = Me.DGStore.CurrentCell.RowNumber
        iCol = Me.DGStore.CurrentCell.ColumnNumber
        If iRow < 0 Then Exit Sub
        Select Case iCol
            Case 2
                Dim sNewValue As String
                sNewValue = Me.DGStore.Item(iRow, iCol).ToString
                Select Case modMain.GotNumberTextBox("실사수량 입력", True, sText, modMain.enmNumPadType.INPUT_TYPE_QTY)
                    Case FrmNum.ResultActions.ActionNone
                        g_iNumPadInFocus = 0
                        Exit Sub
                    Case Else
                        g_iNumPadInFocus = 0
                        If sNewValue = sText Then Exit Sub

                        Dim sql As String
                        Dim rtn As String
                        sql = g_sLogginID & vbTab & g_sUsercode & vbTab & "150" & vbTab & "10" & vbCr
                        sql = sql & "2" & vbTab
                        sql = sql & Strings.Left(DataFormatChange(DTPstore.Value.ToShortDateString()), 10) & vbTab
                        sql = sql & g_nOcode & vbTab
                        sql = sql & Me.c_Storage & vbTab
                        ' The product code comes from hidden column 4.
                        sql = sql & Me.DGStore.Item(iRow, 4) & vbTab
                        sql = sql & sText & vbTab
                        sql = sql & "0" & vbCr

                        rtn = SendDataToServer(sql)
                        If Not Trim(rtn).StartsWith("e") Then
                            '//저장후 메세지띄우기
                            MesaageSave()

                            DGStore.Item(iRow, 2) = sText
                        Else
                            MyMsgBox("재고실사 자료 등록 오류", "")
                        End If
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' The loaded rows belong to the previous date, so they are dropped. BtnSel reloads them.
    ''' </summary>
    Private Sub DTPstore_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPstore.ValueChanged
        If DGStore.DataSource Is Nothing Then Exit Sub
        Dim dt As DataTable = DirectCast(DGStore.DataSource, DataTable)
        dt.Clear()
    End Sub
    ''' <summary>
    ''' Clears the customer, its grid rows and c_Storage. Saves and loads then target storage 0
    ''' until a customer is chosen again.
    ''' </summary>
    Private Sub BtnTxtClear4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear4.Click
        If DGStore.Tag = "SKIP" Then Exit Sub
        If DGStore.DataSource Is Nothing Then Exit Sub
        Dim dt As DataTable = DirectCast(DGStore.DataSource, DataTable)
        dt.Clear()
        Me.txtCName.Text = ""
        Me.txtCcode.Text = ""
        Me.txtCName.Focus()
        c_Storage = 0
    End Sub
    ''' <summary>
    ''' FrmChoSung supplies an initial-sound key that narrows the customer search. Cancelling it,
    ''' which leaves an empty Result, skips the search.
    ''' </summary>
    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click
        Me.txtCName.Text = ""
        Me.txtCName.Focus()
        Dim iForm As New FrmChoSung
        iForm.ShowDialog()
        If iForm.Result = "" Then Exit Sub
        FindCustomer(Me.txtCName.Text, iForm.Result)
    End Sub
    Private Sub BtnCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCustom.Click
        FindCustomer(Me.txtCName.Text, "")
    End Sub
    ''' <summary>
    ''' Selects a sales customer. It must be a consignment customer (con_sale 1) with at least one
    ''' storehouse. The grid is cleared and c_Storage reset first. When FindData reports more than
    ''' one match, the dialog lets the user choose; otherwise the dialog's result as left by
    ''' FindData decides. Any failure clears the customer fields. On success, Consign_Storage sets
    ''' c_Storage.
    ''' </summary>
    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)
        Dim iForm As New FrmCustFind
        Dim geBuySell2 As modMain.enmBuySellGubun2

        geBuySell2 = modMain.enmBuySellGubun2.BSG2_매출

        If Not DGStore.DataSource Is Nothing Then
            Dim dt As DataTable = DirectCast(DGStore.DataSource, DataTable)
            dt.Clear()
        End If

        If iForm.FindData(sFindText, CInt(geBuySell2), sChoSung) > 1 Then
            iForm.ShowDialog()
        End If

        Me.c_Storage = 0
        If iForm.DialogResult <> DialogResult.OK Then
            Me.txtCcode.Text = ""
            Me.txtCName.Text = ""
            Me.txtCName.Focus()
            iForm.Dispose()
            Exit Sub
        End If

        Me.txtCcode.Text = iForm.SelData.CustCode
        Me.txtCName.Text = iForm.SelData.CustName
        iForm.Dispose()

        If Consign_CustomerYn(Me.txtCcode.Text) <> 1 Then
            MyMsgBox("위탁계약처가 아닙니다.", "")
            Me.txtCcode.Text = ""
            Me.txtCName.Text = ""
            Me.txtCName.Focus()
            Exit Sub
        End If

        If Consign_Storage(Me.txtCcode.Text) = False Then
            MyMsgBox("등록된 위탁창고가 없습니다.", "")
            Me.txtCcode.Text = ""
            Me.txtCName.Text = ""
            Me.txtCName.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns the customer's con_sale value as a number. On a server error, a missing customer or
    ''' an exception, it returns the Integer default 0, which FindCustomer treats as not
    ''' consignment.
    ''' </summary>
    Private Function Consign_CustomerYn(ByVal sCcode As String) As Integer
        Dim rtn As String
        Dim sql As String

        Try
            sql = ""
            sql &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr
            sql &= "SELECT con_sale "
            sql &= "  FROM customer "
            sql &= " WHERE code = '" & sCcode & "' "

            rtn = SendDataToServer(sql)
            If rtn.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Exit Function
            End If
            If rtn = "s" Then
                MyMsgBox("등록된 거래처가 없습니다. ", "")
                Exit Function
            End If

            rtn = rtn.Substring(1)
            If Strings.Right(rtn, 1) = vbCr Then rtn = Strings.Left(rtn, Len(rtn) - 1)
            Return CInt(Val(rtn))
        Catch exm As Exception
            MyMsgBox(exm.Message, "")
        End Try
    End Function
    ''' <summary>
    ''' Takes the first storehouse code linked to the customer (limit 0,1) into c_Storage. Returns
    ''' True only when a row came back. On an error or an empty reply, c_Storage is left untouched
    ''' and False is returned.
    ''' </summary>
    Private Function Consign_Storage(ByVal sCcode As String) As Boolean
        Dim rtn As String
        Dim sql As String

        Consign_Storage = False

        Try
            sql = ""
            sql &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr
            sql &= "SELECT code "
            sql &= "  FROM storehouse "
            sql &= " WHERE ccode = '" & sCcode & "' "
            sql &= " limit 0,1 "

            rtn = SendDataToServer(sql)
            If rtn.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Exit Function
            End If
            If rtn = "s" Then
                Exit Function
            End If

            rtn = rtn.Substring(1)
            If Strings.Right(rtn, 1) = vbCr Then rtn = Strings.Left(rtn, Len(rtn) - 1)
            Me.c_Storage = CInt(Val(rtn))

            Consign_Storage = True
        Catch exm As Exception
            MyMsgBox(exm.Message, "")
        End Try
    End Function
    ''' <summary>
    ''' Persists the chosen search mode so FrmSilsa_Load restores it next time.
    ''' </summary>
    Private Sub CmbCusSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCusSel.SelectedIndexChanged
        SetRegeditValue("FrmConsign_CmbCusSel", CmbCusSel.SelectedIndex)
    End Sub
#End Region
End Class
