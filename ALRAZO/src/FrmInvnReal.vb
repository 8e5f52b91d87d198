''' <summary>
''' Shows current stock per product for a chosen office, storehouse and product class, and prints
''' that list on one of several printer types. On load the form fills its filter combo boxes from
''' server queries. SearchMain then asks the server for one 100-row page of name, spec and quantity
''' rows, and Load_Main parses them into a "Product" DataTable bound to DGMain. Load_Main's row
''' count is kept in m_iRowCount, and every print routine walks exactly that many grid rows, so
''' printing shows detail lines only after a search. Combo items hold a code and a name joined by a
''' space, and the query builders read the code back from the text before that first space.
''' </summary>
Public Class FrmInvnReal
    ''' <summary>
    ''' Column positions of name, spec and stock in DGMain; the print loops index the grid with the
    ''' same literal 0 and 2.
    ''' </summary>
    Private Const COL_상품명 As Integer = 0
    Private Const COL_규격 As Integer = 1
    Private Const COL_현재고 As Integer = 2
    ''' <summary>
    ''' Number of rows the last Load_Main put in the grid. SearchMain sets it, and every print
    ''' routine reads it as its loop bound and as the printed item count.
    ''' </summary>
    Private m_iRowCount As Integer
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every filter combo, applies the default-store and lock options, then binds an empty,
    ''' styled table to DGMain. Setting CmbBunruGubun.SelectedIndex raises its change event, so the
    ''' class list is loaded once before FormInit.
    ''' </summary>
    Private Sub FrmInvnReal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim dt As New DataTable("Product")
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        CmbBunruGubun.Items.Clear()
        CmbBunruGubun.Items.Add("코드순")
        CmbBunruGubun.Items.Add("코드역순")
        CmbBunruGubun.SelectedIndex = 0
        Call FormInit(Me)
        ' LoadOffice's SelectedIndex assignment raises CmbOffice_SelectedIndexChanged, which loads
        ' the stores of the first listed office. Load_Storage_Move runs afterwards and replaces
        ' them with the stores joined to g_nOcode, so this order decides which store list is
        ' shown.
        Call LoadOffice()
        Load_Storage_Move()

        ' Each entry picks a 100-row page; Load_Main turns index n into "LIMIT n*100, 100", so the
        ' entry order must stay as listed.
        CmbSelectCount.Items.Clear()
        CmbSelectCount.Items.Add("0건~100건")
        CmbSelectCount.Items.Add("100건~200건")
        CmbSelectCount.Items.Add("200건~300건")
        CmbSelectCount.Items.Add("300건~400건")
        CmbSelectCount.Items.Add("400건~500건")
        CmbSelectCount.Items.Add("500건~600건")
        CmbSelectCount.Items.Add("600건~700건")
        CmbSelectCount.Items.Add("700건~800건")
        CmbSelectCount.Items.Add("800건~900건")
        CmbSelectCount.Items.Add("900건~1000건")
        CmbSelectCount.SelectedIndex = 0

        ' Entry order matters: Load_Main maps indexes 1 to 5 to >=, >, <=, < and <> against zero
        ' on i.qnt, and index 0 adds no condition.
        CmbQntGubun.Items.Clear()
        CmbQntGubun.Items.Add("전체")
        CmbQntGubun.Items.Add("0 이상")
        CmbQntGubun.Items.Add("0 초과")
        CmbQntGubun.Items.Add("0 이하")
        CmbQntGubun.Items.Add("0 미만")
        CmbQntGubun.Items.Add("0 제외")
        CmbQntGubun.Items.Add("0")
        CmbQntGubun.SelectedIndex = 0

        ' OPT_MyStore is 1-based, with 0 meaning the first store. With 0 and any stores, index 0
        ' is chosen; with 2 and three stores, index 1. A value past the item count leaves the
        ' selection Load_Storage_Move made.
        If OPT_MyStore = 0 AndAlso CmbStore.Items.Count > 0 Then
            CmbStore.SelectedIndex = OPT_MyStore
        ElseIf OPT_MyStore > 0 AndAlso OPT_MyStore <= CmbStore.Items.Count Then
            CmbStore.SelectedIndex = OPT_MyStore - 1
        End If

        ' Users whose code is not "00" get the office and store combos locked when the server
        ' option returns "1". And evaluates both sides, so GetOptValSvr is called even for "00".
        If (g_sUsercode <> "00") And (GetOptValSvr("사용자기본창고고정", "0") = "1") Then
            CmbStore.Enabled = False
            CmbOffice.Enabled = False
        Else
            CmbStore.Enabled = True
            CmbOffice.Enabled = True
        End If

        ' Second Load_Bunru run; the first came from the CmbBunruGubun index change above, and
        ' both use the code-ascending order.
        Load_Bunru()

        ' Index order must match Load_Main's Select Case: 0 is a name substring, 1 is any of six
        ' barcode columns, 2 is an exact code2 match.
        CmbGubun.Items.Clear()
        CmbGubun.Items.Add("상품명")
        CmbGubun.Items.Add("바코드")
        CmbGubun.Items.Add("관리코드")
        CmbGubun.SelectedIndex = 0
        ' ds and dt start empty; GradeReset gives dt its columns and binds it, so the grid shows
        ' headers before any search.
        GradeReset(DGMain, ds, dt)
        Me.Show()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds the three string columns, binds the table to DG1, applies NoNewRow and DG_Degign,
    ''' installs the column styles, then empties the rows. Any exception ends the method at once
    ''' through the Catch, skipping every step after the failing line. One example is adding a
    ''' column name that the table already has.
    ''' </summary>
    Private Sub GradeReset(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try
            ' Column names must equal the MappingName values in CreateStyleMain for the styled
            ' columns to bind.
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("현재고", GetType(String)))

            DG1.DataSource = dt                                 '// 데이타 그리드에 데이타 대입
            NoNewRow(dt)
            Call DG_Degign(DG1)
            Call CreateStyleMain(DG1)                           '// 초기 스타일 생성

            ' Clears rows only; the columns and the binding stay, so the grid keeps its headers.
            dt.Clear()

        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Fills CmbOffice with "code name" entries from the office table. Only the login office
    ''' g_nOcode is listed unless OPT_AllOfficeStockView is set; then up to 50 offices with a
    ''' positive code are listed.
    ''' </summary>
    Private Sub LoadOffice()
        Dim strTxd As String        '// 전문변수
        Dim strServData As String   '// 수신된 전문
        Dim arrData() As String     '// 수신된 전문을 행단위로 파싱
        Dim i As Integer            '// For문에서 사용될 변수

        Try
            '---실제프로그램---
            strTxd = ""
            ' Request header: login id, user code and two fixed fields, separated by tabs and
            ' ended by CR, with the SQL text after it. Every query in this form sends the same
            ' header.
            strTxd = strTxd & g_sLogginID & Chr(vbKeyTab)
            strTxd = strTxd & g_sUsercode & Chr(vbKeyTab) & "002" & Chr(vbKeyTab) & "2" & Chr(13)
            If OPT_AllOfficeStockView = False Then
                strTxd = strTxd & "SELECT code, compname "
                strTxd = strTxd & " FROM office "
                strTxd = strTxd & " WHERE code = " & g_nOcode
            Else
                strTxd = strTxd & "SELECT code, compname "
                strTxd = strTxd & " FROM office "
                strTxd = strTxd & " WHERE code > 0 "
                strTxd = strTxd & " LIMIT 50 "
            End If
            ' A reply starting with "e" is an error. Any other reply carries one leading status
            ' character, which is dropped; rows end in CR and fields are separated by tabs.
            strServData = SendDataToServer(strTxd)
            If strServData.Substring(0, 1) <> "e" Then
                strServData = strServData.Substring(1)
                CmbOffice.Items.Clear()
                arrData = strServData.Split(Chr(13))
                ' Stops at Length-2 because the text after the last CR is an empty piece.
                ' "1<TAB>HQ<CR>2<TAB>Branch<CR>" splits into three parts, so two items are added:
                ' "1 HQ" and "2 Branch".
                For i = 0 To arrData.Length - 2
                    CmbOffice.Items.Add(Replace(arrData(i), Chr(vbKeyTab), " "))
                Next
            Else
                MyMsgBox("사업장 데이타가 로드되지 못했습니다." & Chr(13) & Chr(10) & _
                         " 종료후 다시 시작해 주십시요.", "")
            End If
            ' Also runs on the error path. With no items this assignment throws, and the Catch
            ' shows the load-failure message. A change from -1 to 0 raises
            ' CmbOffice_SelectedIndexChanged, which reloads the stores.
            CmbOffice.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("사업장 데이터 로드 실패", "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Loads up to 50 level-2 classes from pclass, ordered by code ascending or descending
    ''' according to CmbBunruGubun. The list starts with a fixed all-classes entry.
    ''' </summary>
    Private Sub Load_Bunru()
        Dim strTxd As String        '// 전문변수
        Dim strServData As String   '// 수신된 전문
        Dim arrData() As String     '// 수신된 전문을 행단위로 파싱
        Dim i As Integer            '// For문에서 사용될 변수

        Try
            strTxd = ""
            strTxd = strTxd & g_sLogginID & Chr(vbKeyTab)
            strTxd = strTxd & g_sUsercode & Chr(vbKeyTab) & "002" & Chr(vbKeyTab) & "2" & Chr(13)
            strTxd = strTxd & "SELECT code, name "
            strTxd = strTxd & " FROM pclass "
            strTxd = strTxd & " WHERE plevel = 2 "
            If (CmbBunruGubun.SelectedIndex = 0) Then
                strTxd = strTxd & " ORDER BY code "
            Else
                strTxd = strTxd & " ORDER BY code DESC "
            End If
            strTxd = strTxd & " LIMIT 50 "
            strServData = SendDataToServer(strTxd)
            If strServData.Substring(0, 1) <> "e" Then
                strServData = strServData.Substring(1)
                CmbBunru.Items.Clear()
                arrData = strServData.Split(Chr(13))
                ' Index 0 is the all-classes entry; its 4-character prefix "0000" is the value
                ' Load_Main checks before it skips the classcode condition.
                CmbBunru.Items.Add("0000 전체분류")
                For i = 0 To arrData.Length - 2
                    CmbBunru.Items.Add(Replace(arrData(i), Chr(vbKeyTab), " "))
                Next
            Else
                MyMsgBox("분류데이타가 로드되지 못했습니다." & Chr(13) & Chr(10) & _
                                         " 종료후 다시 시작해 주십시요.", "")
            End If
            CmbBunru.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("분류데이터 로드 실패", "")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists the storehouses linked to g_nOcode through office_store, with no row limit, replaces
    ''' CmbStore's items and selects the first.
    ''' </summary>
    Private Sub Load_Storage_Move()
        Dim strTxd As String        '// 전문변수
        Dim strServData As String   '// 수신된 전문
        Dim arrData() As String     '// 수신된 전문을 행단위로 파싱
        Dim i As Integer            '// For문에서 사용될 변수

        Try
            strTxd = ""
            strTxd = strTxd & g_sLogginID & Chr(vbKeyTab)
            strTxd = strTxd & g_sUsercode & Chr(vbKeyTab) & "002" & Chr(vbKeyTab) & "2" & Chr(13)
            strTxd = strTxd & "SELECT s.code, s.name FROM storehouse as s"
            ' The office code is added as a number without quotes; Reload_Storage runs the same
            ' join for any office code.
            strTxd = strTxd & " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & g_nOcode & ")"
            strServData = SendDataToServer(strTxd)
            If strServData.Substring(0, 1) <> "e" Then
                strServData = strServData.Substring(1)
                CmbStore.Items.Clear()
                arrData = strServData.Split(Chr(13))
                For i = 0 To arrData.Length - 2
                    CmbStore.Items.Add(Replace(arrData(i), Chr(vbKeyTab), " "))
                Next
            Else
                MyMsgBox("창고데이타가 로드되지 못했습니다." & Chr(13) & Chr(10) & _
                                        " 종료후 다시 시작해 주십시요.", "")
            End If
            CmbStore.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("창고데이터 로드 실패", "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Empties the search text and returns focus for the next entry.
    ''' </summary>
    Private Sub BtnTxtClear6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear6.Click
        TxtFind.Text = ""
        TxtFind.Focus()
    End Sub

    Private Sub btnMoveProSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveProSel.Click
        SearchMain()
    End Sub

    ''' <summary>
    ''' Runs Load_Main with the current search text and stores its row count for the print routines.
    ''' It then shows the timed PnlSelect notice.
    ''' </summary>
    Private Sub SearchMain()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Reset first because Load_Main parses the combos outside its Try. If that parsing throws,
        ' the count left behind is 0 rather than the previous search's count.
        m_iRowCount = 0
        m_iRowCount = Load_Main(DGMain, TxtFind.Text)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        MessageSelect()
    End Sub

    ''' <summary>
    ''' Prepares a value for a single-quoted SQL literal by doubling each backslash and each single
    ''' quote, so "a'b\c" becomes "a''b\\c". Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlEscape(ByVal sValue As String) As String
        If sValue Is Nothing Then Return ""
        Return sValue.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the stock query from the filter combos and sTxtFind, sends it, and turns the reply
    ''' rows into a new "Product" DataTable bound to DG1. Returns the number of rows loaded. It
    ''' returns 0 on an "e" reply, on any exception, and on a reply of exactly "s", where the
    ''' function value is never assigned.
    ''' </summary>
    Private Function Load_Main(ByVal DG1 As DataGrid, Optional ByRef sTxtFind As String = "") As Integer '///데이타셋의 검색조건에 해당되는 데이타 로드
        Dim strTxd As String        '// 전문변수
        Dim strServData As String   '// 수신된 전문
        Dim arrGrade1() As String   '// 수신된 전문을 행단위로 파싱(열)
        Dim dr As DataRow       '// datatable(dt)에서 새로운 데이타행 추가시 사용
        Dim ds As New DataSet
        Dim dt As New DataTable("Product")
        Dim sPrdtPClassCode As String
        Dim lIndex As Integer
        Dim lstorecode As Integer
        Dim sstorename As String
        Dim lindex1 As Integer
        Dim lofficecode As Integer
        Dim nxRowIndex As Integer
        Dim nyRowCount As Integer
        Dim nRowIndex As Integer
        Dim sLast As String
        Dim arrGrade2() As String
        Dim sFind As String

        ' The first four characters of the class entry are its code; "0000" marks the all-classes
        ' entry.
        sPrdtPClassCode = Microsoft.VisualBasic.Left(CStr(CmbBunru.SelectedItem), 4).ToString
        ' Store and office codes come from the text before the first space. For "3 Main", InStr
        ' gives 2, Left yields "3 " and Val reads 3. An item with no space gives 0 here, and Mid
        ' then throws because its start must be at least 1.
        lindex1 = InStr(CmbStore.SelectedItem, " ")
        lstorecode = Val(Microsoft.VisualBasic.Left(CmbStore.SelectedItem, lindex1))
        sstorename = Microsoft.VisualBasic.Mid(CmbStore.SelectedItem, lindex1).ToString
        lIndex = InStr(CmbOffice.SelectedItem, " ")
        lofficecode = Val(Microsoft.VisualBasic.Left(CmbOffice.SelectedItem, lIndex))

        Try
            '---실제프로그램---
            strTxd = ""
            strTxd = strTxd & g_sLogginID & Chr(vbKeyTab)
            strTxd = strTxd & g_sUsercode & Chr(vbKeyTab) & "002" & Chr(vbKeyTab) & "2" & Chr(13)
            ' Joins product_m to invn_real on product code, leaves out products with hidden set,
            ' and restricts the result to the chosen store and office.
            strTxd = strTxd & "SELECT p.name, p.norm, i.qnt "
            strTxd = strTxd & " FROM product_m as p, invn_real as i "
            strTxd = strTxd & " WHERE p.code = i.pcode "
            strTxd = strTxd & " AND p.hidden=0"
            ' The class code is quoted, so it goes through SqlEscape. Store and office codes are
            ' numbers from Val and go in unquoted.
            If sPrdtPClassCode <> "0000" Then strTxd = strTxd & " AND p.classcode = '" & SqlEscape(sPrdtPClassCode) & "' "
            strTxd = strTxd & " AND i.scode = " & lstorecode
            strTxd = strTxd & " AND i.ocode = " & lofficecode
            ' nxRowIndex holds the quantity-filter index, not a row; index 0 adds nothing.
            nxRowIndex = Me.CmbQntGubun.SelectedIndex
            Select Case nxRowIndex
                Case 0
                Case 1
                    strTxd = strTxd & " AND i.qnt >= 0 "
                Case 2
                    strTxd = strTxd & " AND i.qnt > 0 "
                Case 3
                    strTxd = strTxd & " AND i.qnt <= 0 "
                Case 4
                    strTxd = strTxd & " AND i.qnt < 0 "
                Case 5
                    strTxd = strTxd & " AND i.qnt <> 0 "
            End Select
            '검색조건에 조건문 추가
            If Trim(sTxtFind) <> "" Then
                sFind = SqlEscape(sTxtFind)
                Select Case CmbGubun.SelectedIndex
                    Case 0
                        strTxd = strTxd & " AND p.name LIKE '%" & sFind & "%'"
                    Case 1

                        ' A barcode matches when it equals any of the six barcode columns exactly.
                        strTxd = strTxd & " AND (p.bcode = '" & sFind & "'"
                        strTxd = strTxd & " OR p.bcode2 = '" & sFind & "'"
                        strTxd = strTxd & " OR p.bcode3 = '" & sFind & "'"
                        strTxd = strTxd & " OR p.bcode4 = '" & sFind & "'"
                        strTxd = strTxd & " OR p.bcode5 = '" & sFind & "'"
                        strTxd = strTxd & " OR p.bcode6 = '" & sFind & "'"
                        strTxd = strTxd & ")"
                    Case 2
                        strTxd = strTxd & " AND p.code2 = '" & sFind & "'"
                End Select
            End If
            ' The page choice becomes the offset, count form of LIMIT: index 4 gives "400, 100",
            ' which is rows 401 to 500 of the result. The "100" start value stays only if no index
            ' matches.
            sLast = "100"
            nyRowCount = Me.CmbSelectCount.SelectedIndex
            Select Case nyRowCount
                Case 0
                    sLast = "0, 100"
                Case 1
                    sLast = "100, 100"
                Case 2
                    sLast = "200, 100"
                Case 3
                    sLast = "300, 100"
                Case 4
                    sLast = "400, 100"
                Case 5
                    sLast = "500, 100"
                Case 6
                    sLast = "600, 100"
                Case 7
                    sLast = "700, 100"
                Case 8
                    sLast = "800, 100"
                Case 9
                    sLast = "900, 100"
            End Select
            strTxd = strTxd & " LIMIT " & sLast
            strServData = SendDataToServer(strTxd)
            ' "e" ends the load with 0. A reply of just "s" skips parsing and binding, and only
            ' the GradeReset call below runs.
            If strServData.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            ElseIf strServData <> "s" Then
                '---실제프로그램---
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("현재고", GetType(String)))

                ' Drops the status character, then one trailing CR, so the split has no empty last
                ' piece and the loop can run to Length-1.
                strServData = strServData.Substring(1)
                If Microsoft.VisualBasic.Right(strServData, 1) = Chr(vbKeyReturn) Then
                    strServData = Microsoft.VisualBasic.Left(strServData, Microsoft.VisualBasic.Len(strServData) - 1)
                End If
                arrGrade2 = strServData.Split(Chr(13))
                For nRowIndex = 0 To arrGrade2.Length - 1
                    arrGrade1 = arrGrade2(nRowIndex).Split(Chr(9))
                    ' A piece with fewer than two tab fields ends the loop, and every row after it
                    ' is dropped.
                    If arrGrade1.Length < 2 Then
                        Exit For
                    End If

                    dr = dt.NewRow                          '데이타행(dr)에 datatable(dt)에서 새로운 데이타행 할당
                    dr(0) = IIf(IsDBNull(arrGrade1(0)) = True, "", arrGrade1(0))
                    dr(1) = IIf(IsDBNull(arrGrade1(1)) = True, "", arrGrade1(1))
                    dr(2) = IIf(IsDBNull(arrGrade1(2)) = True, "", arrGrade1(2))
                    dt.Rows.Add(dr)                         '데이타셋에 새로운 행 더해서 반환
                Next

                ' The new table replaces the grid's source. Its name "Product" matches the table
                ' style's MappingName, so CreateStyleMain's widths apply.
                DG1.DataSource = dt                                 '// 데이타 그리드에 데이타 대입
                NoNewRow(dt)
                Call DG_Degign(DG1)
                Call CreateStyleMain(DG1)                           '// 초기 스타일 생성
                Load_Main = dt.Rows.Count
            End If

            ' Reached on every path that does not return early. After an "s" reply, dt has no
            ' columns, so GradeReset adds them and binds the empty table, which clears the grid.
            ' After a filled result, adding the columns again throws inside GradeReset. Its Catch
            ' then returns at once, and the loaded rows stay bound.
            Me.GradeReset(DGMain, ds, dt)

        Catch ex As Exception
            MyMsgBox("현재고현황 그리드 표시 오류", "")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Replaces DG1's table styles with one style for the "Product" table, holding three text
    ''' columns mapped by column name. Widths scale with g_dMulty: at 1.5 they are 135, 75 and 75.
    ''' Int truncates, so 1.25 gives 112 for the name column.
    ''' </summary>
    Private Sub CreateStyleMain(ByRef DG1 As DataGrid)
        Dim ts01 As New DataGridTableStyle

        ' Create the first table style
        ts01.MappingName = "Product"

        Dim iColumn0 As New DataGridTextBoxColumn
        With iColumn0
            .HeaderText = "상품명"
            .MappingName = "상품명"
            .Width = Int(90 * g_dMulty)
            ' Null cells show as empty text rather than the grid's default null text.
            .NullText = ""
        End With

        Dim iColumn1 As New DataGridTextBoxColumn
        With iColumn1
            .HeaderText = "규격"
            .MappingName = "규격"
            .Width = Int(50 * g_dMulty)
            .NullText = ""
        End With
        Dim iColumn2 As New DataGridTextBoxColumn
        With iColumn2
            .HeaderText = "현재고"
            .MappingName = "현재고"
            .Width = Int(50 * g_dMulty)
            .NullText = ""
        End With

        ts01.GridColumnStyles.Add(iColumn0)
        ts01.GridColumnStyles.Add(iColumn1)
        ts01.GridColumnStyles.Add(iColumn2)
        ' Clearing first keeps exactly one style, since this runs after every load.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts01)

    End Sub

    ''' <summary>
    ''' Shows PnlSelect at (50, 114) scaled by g_dMulty, for example (100, 228) at 2.0. It then
    ''' starts Timer1, so Timer1_Tick hides the panel after g_nTimerTime milliseconds. Errors are
    ''' ignored, so the notice never interrupts a search.
    ''' </summary>
    Private Sub MessageSelect()
        Try

            PnlSelect.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlSelect.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the notice and stops the timer, so each MessageSelect call produces a single tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSelect.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each click flips InputPanel1.Enabled.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Chooses a print routine from the "Printer" option; Val turns a non-numeric value into 0.
    ''' Values 0 to 3 and 10 use PrintReal_Bip1300, and 4 and 5 use PrintReal_AT970. Values 6, 7, 13
    ''' and 14 use PrintReal_STM7100, and 8 and 9 use PrintReal_Woosim. Values 11 and 12 use
    ''' PrintReal_MC8800p, and 15 to 18 use PrintReal_STM7700. Any other value prints nothing.
    ''' </summary>
    Private Sub BtnPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrt.Click
        Dim sKind As Integer = 0
        ' VisibleRowCount only gates printing; the body loops print m_iRowCount rows, not this
        ' count.
        If DGMain.VisibleRowCount = 0 Then
            MyMsgBox("출력할 데이터가 없습니다.", "")
            Exit Sub
        Else
            sKind = Val(GetOptionValue("Printer", 0))
            If sKind = 0 Then '블루 빅
                PrintReal_Bip1300()
            ElseIf sKind = 1 Then '블루 빅
                PrintReal_Bip1300()
            ElseIf sKind = 2 Then '블루 빅
                PrintReal_Bip1300()
            ElseIf sKind = 3 Then '블루 빅
                PrintReal_Bip1300()
            ElseIf sKind = 4 Then
                PrintReal_AT970()
            ElseIf sKind = 5 Then
                PrintReal_AT970()
            ElseIf sKind = 6 Then
                PrintReal_STM7100()
            ElseIf sKind = 7 Then
                PrintReal_STM7100()
            ElseIf sKind = 8 Then
                PrintReal_Woosim()
            ElseIf sKind = 9 Then
                PrintReal_Woosim()
            ElseIf sKind = 10 Then
                PrintReal_Bip1300()
            ElseIf sKind = 11 Then
                PrintReal_MC8800p()
            ElseIf sKind = 12 Then
                PrintReal_MC8800p()
            ElseIf sKind = 13 Then
                PrintReal_STM7100()
            ElseIf sKind = 14 Then
                PrintReal_STM7100()
            ElseIf sKind = 15 Then
                PrintReal_STM7700()
            ElseIf sKind = 16 Then
                PrintReal_STM7700()
            ElseIf sKind = 17 Then
                PrintReal_STM7700()
            ElseIf sKind = 18 Then
                PrintReal_STM7700()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints through dllPrinter one line at a time: SetJustification_Printer sets the alignment,
    ''' Save_Spool_Printer spools the text, and Print_Spool_Printer sends it at once. The layout is
    ''' 42 columns wide, so names get HLeft width 35.
    ''' </summary>
    Private Sub PrintReal_MC8800p()
        Try

            Dim sName As String
            Dim fQnt As Double
            Dim bPrtBold As Boolean
            Dim i As Long
            Dim ii As Integer
            ' OPT_PrtBold is compared with the text "True"; any other value prints at normal
            ' weight. The other print routines test it the same way.
            If OPT_PrtBold = "True" Then
                bPrtBold = True
            Else
                bPrtBold = False
            End If

            Call dllPrinter.SetJustification_Printer(1)                     '가운데정렬
            Call dllPrinter.Save_Spool_Printer(String.Format("최종 재고 현황" & Chr(13) & Chr(10), 3), 3, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.Save_Spool_Printer(String.Format(Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)
            Call dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)
            Call dllPrinter.Save_Spool_Printer(String.Format("==========================================" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(1)
            Call dllPrinter.Save_Spool_Printer(String.Format("정    보" & Chr(13) & Chr(10), 2), 2, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer(String.Format("==========================================" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)

            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer("사업장: " & CmbOffice.Text & Chr(13) & Chr(10), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer("창  고: " & CmbStore.Text & Chr(13) & Chr(10), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer("분  류: " & CmbBunru.Text & Chr(13) & Chr(10), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)

            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬

            Call dllPrinter.Save_Spool_Printer(String.Format("==========================================" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(1)
            Call dllPrinter.Save_Spool_Printer(String.Format("내    역" & Chr(13) & Chr(10), 2), 2, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer(String.Format("==========================================" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer(String.Format(" 상품명                           현재고  " & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            ' Rows come from DGMain cells: column 0 is the name and column 2 the stock text. Val
            ' reads a numeric prefix, so "12.5" gives 12.5 and empty text gives 0. Format
            ' "#,##0.###" and then PadLeft(5) turn 12.5 into " 12.5" and 1234 into "1,234". Longer
            ' values are not cut.
            For i = 0 To m_iRowCount - 1
                sName = Me.DGMain.Item(i, 0).ToString
                fQnt = Val(Me.DGMain.Item(i, 2))

                Call dllPrinter.SetJustification_Printer(0)                '// 정렬은 왼쪽
                dllPrinter.Save_Spool_Printer(" " & ModString.HLeft(sName, 35, False) & " " & Format(CDbl(fQnt), "#,##0.###").PadLeft(5) & Chr(13) & Chr(10), 0, bPrtBold)
                Call dllPrinter.Print_Spool_Printer(True)      '문서모드로 전송
            Next
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            Call dllPrinter.Save_Spool_Printer(String.Format("==========================================" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            Call dllPrinter.SetJustification_Printer(0)                    '왼쪽정렬
            ' The item count is m_iRowCount, the same bound as the loop above.
            Call dllPrinter.Save_Spool_Printer(String.Format("품목수량 : " & m_iRowCount & " 개" & Chr(13) & Chr(10), 0), 0, bPrtBold)
            Call dllPrinter.Print_Spool_Printer(True)
            ' 0 To OPT_PrtBlank feeds OPT_PrtBlank+1 blank lines, for example 4 for a setting of
            ' 3. PrintReal_Woosim feeds exactly the setting.
            For ii = 0 To OPT_PrtBlank
                Call dllPrinter.Save_Spool_Printer(String.Format(Chr(13) & Chr(10), 0), 0, bPrtBold)
                Call dllPrinter.Print_Spool_Printer(True)      '문서모드로 전송
            Next

        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Opens a port through ModWoosim.WoosimPrt, spools the whole report with SaveSpool, and sends
    ''' it in one PrintSpool call. It then closes the port. The layout is 32 columns, and names get
    ''' HLeft width 25.
    ''' </summary>
    Private Sub PrintReal_Woosim()

        Dim iPort As Integer
        Dim iLastLength As Integer

        Dim sText As String = ""
        Dim i As Long
        Dim ii As Integer
        Dim fQnt As Double
        Dim sPort As String
        Dim sProtocol As Boolean
        Dim sName As String
        Dim sResult As String
        Dim barray(2) As Byte
        Dim ld_iPrtRun As Integer
        Dim PortOpened As Boolean = False
        sPort = ""

        Try
            ' Port setting "0" to "9" maps to COM1: through COM10:, and "10" maps to BSP2:. An
            ' unlisted value leaves sPort empty.
            Select Case GetOptionValue("SetPort", "1").ToString
                Case "0"
                    sPort = "COM1:"
                Case "1"
                    sPort = "COM2:"
                Case "2"
                    sPort = "COM3:"
                Case "3"
                    sPort = "COM4:"
                Case "4"
                    sPort = "COM5:"
                Case "5"
                    sPort = "COM6:"
                Case "6"
                    sPort = "COM7:"
                Case "7"
                    sPort = "COM8:"
                Case "8"
                    sPort = "COM9:"
                Case "9"
                    sPort = "COM10:"
                Case "10"
                    sPort = "BSP2:"
            End Select
            ' The baud option index picks 9600 up to 115200; an unlisted value leaves iPort at 0.
            Select Case GetOptionValue("BaudRate", "0").ToString
                Case "0"
                    iPort = 9600
                Case "1"
                    iPort = 19200
                Case "2"
                    iPort = 38400
                Case "3"
                    iPort = 57600
                Case "4"
                    iPort = 115200
            End Select
            ' SetProtcol "0" passes True and "1" passes False as InitPrinter's third argument;
            ' other values keep the default False.
            Select Case GetOptionValue("SetProtcol", "0").ToString
                Case "0"
                    sProtocol = True
                Case "1"
                    sProtocol = False
            End Select

            ld_iPrtRun = ModWoosim.WoosimPrt.InitPrinter(sPort, iPort, sProtocol)
            ' Marked open straight after InitPrinter, whatever ld_iPrtRun holds. If any later step
            ' throws, Finally calls ClosePrinter.
            PortOpened = True
            barray(0) = 27                                  '// 자간조절은 아래 3줄
            barray(1) = 32
            barray(2) = 0
            ModWoosim.WoosimPrt.ControlCommand(barray, 3)

            ' Each SaveSpool result is overwritten by the next one; only PrintSpool's return is
            ' checked below.
            iLastLength = ModWoosim.WoosimPrt.SaveSpool(" 최종 재고 현황" + Chr(10), 3, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool(Chr(10), 0, False)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("발행일시: " & Format(Now, "yyyy-MM-dd HH:mm") + Chr(10), 0, False)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("     정 보" & Chr(10), 2, False)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("사업장: " & CmbOffice.Text & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("창  고: " & CmbStore.Text & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("분  류: " & CmbBunru.Text & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("     내 역" & Chr(10), 2, False)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)

            iLastLength = ModWoosim.WoosimPrt.SaveSpool("상품명                    현재고" & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("--------------------------------" & Chr(10), 0, False)
            For i = 0 To m_iRowCount - 1
                sName = Me.DGMain.Item(i, 0).ToString
                fQnt = Val(Me.DGMain.Item(i, 2))
                iLastLength = ModWoosim.WoosimPrt.SaveSpool(" " & ModString.HLeft(sName, 25, False) & " " & Format(CDbl(fQnt), "#,##0.###").PadLeft(5) & Chr(10), 0, False)
            Next

            iLastLength = ModWoosim.WoosimPrt.SaveSpool("================================" & Chr(10), 0, True)
            iLastLength = ModWoosim.WoosimPrt.SaveSpool("품목수량 : " & m_iRowCount & " 개" & Chr(10), 0, False)
            ' 1 To Val(OPT_PrtBlank) feeds exactly that many blank lines; a setting of 0 feeds
            ' none.
            For ii = 1 To Val(OPT_PrtBlank)
                iLastLength = ModWoosim.WoosimPrt.SaveSpool(Chr(10), 0, False)
            Next

            ' A positive result is shown as the number of bytes sent. Zero or less reports failure
            ' and exits, and Finally still closes the port because PortOpened is True.
            iLastLength = ModWoosim.WoosimPrt.PrintSpool(True)
            If iLastLength > 0 Then
                MessageBox.Show("출력 데이터 전송" & iLastLength.ToString & "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                Exit Sub
            End If

            sResult = ""
            ' Cleared before the explicit ClosePrinter, so Finally does not close the port a
            ' second time.
            PortOpened = False
            If ModWoosim.WoosimPrt.ClosePrinter = True Then
                sResult = "Close success"
            Else
                sResult = "Close failure"
            End If
        Catch ex As Exception
            MessageBox.Show("출력에 실패했습니다." & vbCrLf & ex.Message)
        Finally
            If PortOpened Then ModWoosim.WoosimPrt.ClosePrinter()
        End Try
    End Sub

    ''' <summary>
    ''' Drives PrinterControl directly. It opens the printer and sets the font language, barcode,
    ''' font, size and alignment. It prints each line, feeds the blank lines, then waits with
    ''' PrinterWaitComplete. The layout is 32 columns with name width 25, and PrinterSetFontLang
    ''' gets 2013 before printing and 2012 after the wait.
    ''' </summary>
    Private Sub PrintReal_STM7700()
        Try
            Dim sName As String
            Dim fQnt As Double
            Dim i As Long
            Dim iResult As Integer ' // 프린트 동작 결과
            Dim bold As Long
            ' bold is added to 2000 in PrinterSetBold, giving 2002 when the option is "True" and
            ' 2000 otherwise.
            If OPT_PrtBold = "True" Then
                bold = 2
            Else
                bold = 0
            End If
            PrinterControl.PrinterOpen()
            PrinterControl.PrinterSetFontLang(2013)
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("최종재고현황" & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)

            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2000, 2000)

            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bold)
            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("정      보" & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))

            PrinterControl.PrinterPrint("사업장: " & CmbOffice.Text & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("창  고: " & CmbStore.Text & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("분  류: " & CmbBunru.Text & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bold)
            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내      역" & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)

            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint(" 상품명                 현재고  " & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("--------------------------------" & Chr(13) & Chr(10))

            For i = 0 To m_iRowCount - 1
                sName = Me.DGMain.Item(i, 0).ToString
                fQnt = Val(Me.DGMain.Item(i, 2))
                PrinterControl.PrinterPrint(" " & ModString.HLeft(sName, 25, False) & " " & Format(CDbl(fQnt), "#,##0.###").PadLeft(5) & Chr(13) & Chr(10))
            Next

            PrinterControl.PrinterPrint("================================" & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("품목수량 : " & m_iRowCount & " 개" & Chr(13) & Chr(10))
            ' Feeds Val(OPT_PrtBlank) blank lines in one call, so a setting of 3 gives 3 lines.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Blocks until the printer returns a result. The existing notes name 999 as done, 1017
            ' as no paper and 1018 as overheat, and each of these three closes the printer.
            iResult = PrinterControl.PrinterWaitComplete()          '// 프린터 끝날때까지 기다림
            PrinterControl.PrinterSetFontLang(2012)
            If iResult = 999 Then             '// 프린트 완료
                PrinterControl.PrinterClose()
            ElseIf iResult = 1017 Then       '// 용지 부족
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf iResult = 1018 Then       '// 과열
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch ex As Exception
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as PrintReal_STM7700 but with no font-language calls and a 42-column layout:
    ''' separators are 42 characters and names get HLeft width 35.
    ''' </summary>
    Private Sub PrintReal_STM7100()
        Try
            Dim sName As String
            Dim fQnt As Double
            Dim i As Long
            Dim iResult As Integer ' // 프린트 동작 결과
            Dim bold As Long
            If OPT_PrtBold = "True" Then
                bold = 2
            Else
                bold = 0
            End If
            PrinterControl.PrinterOpen()
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("최종 재고 현황" & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterLineFeed(1)
            PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2000, 2000)

            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bold)
            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("정  보" & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))

            PrinterControl.PrinterPrint("사업장: " & CmbOffice.Text & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("창  고: " & CmbStore.Text & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("분  류: " & CmbBunru.Text & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bold)
            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내  역" & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)

            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint(" 상품명                           현재고  " & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("------------------------------------------" & Chr(13) & Chr(10))

            For i = 0 To m_iRowCount - 1
                sName = Me.DGMain.Item(i, 0).ToString
                fQnt = Val(Me.DGMain.Item(i, 2))
                PrinterControl.PrinterPrint(" " & ModString.HLeft(sName, 35, False) & " " & Format(CDbl(fQnt), "#,##0.###").PadLeft(5) & Chr(13) & Chr(10))
            Next

            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("품목수량 : " & m_iRowCount & " 개" & Chr(13) & Chr(10))
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Same result handling as PrintReal_STM7700: 999, 1017 and 1018 each close the
            ' printer, and the last two also show a message.
            iResult = PrinterControl.PrinterWaitComplete()          '// 프린터 끝날때까지 기다림

            If iResult = 999 Then             '// 프린트 완료
                PrinterControl.PrinterClose()
            ElseIf iResult = 1017 Then       '// 용지 부족
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf iResult = 1018 Then       '// 과열
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If

        Catch ex As Exception
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds text packets with the print.PrnDef_* calls. PrnDef_TextPacketSetOptions switches the
    ''' style for the strings added after it, and PrnDef_TextPacketSend sends what has been added.
    ''' PrnDef_PrintAndWaitComplete(50) then waits and returns a status. The report goes out in
    ''' pieces: the header, then the body in batches, then the footer.
    ''' </summary>
    Private Sub PrintReal_AT970()
        Dim sName As String
        Dim fQnt As Double
        Dim i As Long
        Dim ii As Integer
        Dim result As Integer
        Try
            ' Three styles: TextTitleSize sets bEmphasized and bDouble_Width, TextNomalSize sets
            ' double height and width and is used only for the report title, and TextNomal sets
            ' every flag to 0.
            Dim TextTitleSize As PrinterDLL_Net.Printer.TextOptions
            With TextTitleSize
                .bFont_A_B = 0
                .bEmphasized = 1
                .bDouble_Height = 0
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With
            Dim TextNomalSize As PrinterDLL_Net.Printer.TextOptions
            With TextNomalSize
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 1
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            Dim TextNomal As PrinterDLL_Net.Printer.TextOptions
            With TextNomal
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 0
                .bDouble_Width = 0
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0
            End With

            ' Applies g_iAT970Speed and the two strobe globals before any packet is built.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            print.PrnDef_TextPacketSetOptions(TextNomalSize)
            print.PrnDef_TextPacketAddString(" 최종 재고 현황" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketSetOptions(TextNomal)
            print.PrnDef_TextPacketAddString(" " & Chr(13) & Chr(10))
            print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10))
            print.PrnDef_TextPacketAddString("================================" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketSetOptions(TextTitleSize)
            print.PrnDef_TextPacketAddString("    정   보" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketSetOptions(TextNomal)
            print.PrnDef_TextPacketAddString("================================" & Chr(13) & Chr(10))

            print.PrnDef_TextPacketAddString("사업장: " & CmbOffice.Text & Chr(13) & Chr(10))
            print.PrnDef_TextPacketAddString("창  고: " & CmbStore.Text & Chr(13) & Chr(10))
            print.PrnDef_TextPacketAddString("분  류: " & CmbBunru.Text & Chr(13) & Chr(10))

            print.PrnDef_TextPacketAddString("================================" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketSetOptions(TextTitleSize)
            print.PrnDef_TextPacketAddString("    내   역" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketSetOptions(TextNomal)
            print.PrnDef_TextPacketAddString("================================" & Chr(13) & Chr(10))

            print.PrnDef_TextPacketAddString(" 상품명                 현재고  " & Chr(13) & Chr(10))
            print.PrnDef_TextPacketAddString("--------------------------------" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketSend()
            ' Status 1, 2 and 3 show no-paper, ack-timeout and response-timeout messages. Any
            ' other value counts as success, and printing continues in every case.
            result = print.PrnDef_PrintAndWaitComplete(50)
            If (1 = result) Then
                MyMsgBox("No Paper", "")
            ElseIf (2 = result) Then
                MyMsgBox("Ack Timerout", "")
            ElseIf (3 = result) Then
                MyMsgBox("Response TimeOut", "")
            Else

            End If

            For i = 0 To m_iRowCount - 1
                sName = Me.DGMain.Item(i, 0).ToString
                fQnt = Val(Me.DGMain.Item(i, 2))

                print.PrnDef_TextPacketAddString(" " & _
                                                 ModString.HLeft(sName, 25, False) & " " & _
                                                    Format(CDbl(fQnt), "#,##0.###").PadLeft(5) & Chr(13) & Chr(10))
                ' Sends whenever i Mod 10 = 0, that is at rows 0, 10 and 20. The first batch holds
                ' one row, and later batches hold ten (rows 1 to 10, then 11 to 20). Rows after
                ' the last multiple of 10 go out with the footer.
                If ((i Mod 10) = 0) Then
                    print.PrnDef_TextPacketSend()
                    result = print.PrnDef_PrintAndWaitComplete(50)
                    If (1 = result) Then
                        MyMsgBox("No Paper", "")
                    ElseIf (2 = result) Then
                        MyMsgBox("Ack Timerout", "")
                    ElseIf (3 = result) Then
                        MyMsgBox("Response TimeOut", "")
                    Else
                    End If
                End If

            Next

            print.PrnDef_TextPacketAddString("================================" & Chr(13) & Chr(10))
            print.PrnDef_TextPacketAddString("품목수량 : " & m_iRowCount & " 개" & Chr(13) & Chr(10))

            ' 0 To Val(OPT_PrtBlank) adds the setting plus one blank lines.
            For ii = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString(Chr(13) & Chr(10))
            Next

            print.PrnDef_TextPacketSend()
            result = print.PrnDef_PrintAndWaitComplete(50)
            If (1 = result) Then
                MyMsgBox("No Paper", "")
            ElseIf (2 = result) Then
                MyMsgBox("Ack Timerout", "")
            ElseIf (3 = result) Then
                MyMsgBox("Response TimeOut", "")
            Else

            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Prints through Bluebird.BIP.Printer.Printer: Open(0), set density, line spacing and font
    ''' type, then one PrintText call per line with a style value as the second argument. Finally
    ''' waits for the print to end and closes the printer on every path. Unlike the other routines,
    ''' each detail line joins the name and spec columns.
    ''' </summary>
    Private Sub PrintReal_Bip1300()
        Dim fQnt As Double
        Dim i As Long
        Dim printer As New Bluebird.BIP.Printer.Printer
        Dim ii As Integer
        Try
            Dim bold As Long
            Dim sName As String
            ' bold is 1 or 0. It is passed as the style for plain lines and added to 8 for the two
            ' section titles, giving 9 or 8.
            If OPT_PrtBold = "True" Then
                bold = 1
            Else
                bold = 0
            End If

            If (printer.Open(0) = False) Then
                Call MyMsgBox("Open Error", "")
                Exit Sub
            End If
            printer.SetDensity(4)                           '명암조절
            printer.SetLineSpacing(24)                      '라인간격 : 마지막 프린트 이후 간격
            printer.RegisterFontType(2)                     '한글폰트

            printer.PrintText("최종재고현황" & Chr(13) & Chr(10), 58)
            printer.PrintText(" " & Chr(13) & Chr(10), bold)
            printer.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10), bold)
            printer.PrintText("================================" & Chr(13) & Chr(10), bold)


            printer.PrintText("   정      보   " & Chr(13) & Chr(10), (8 + bold))


            printer.PrintText("================================" & Chr(13) & Chr(10), bold)
            printer.PrintText("사업장: " & CmbOffice.Text & Chr(13) & Chr(10), bold)
            printer.PrintText("창  고: " & CmbStore.Text & Chr(13) & Chr(10), bold)
            printer.PrintText("분  류: " & CmbBunru.Text & Chr(13) & Chr(10), bold)

            printer.PrintText("================================" & Chr(13) & Chr(10), bold)

            printer.PrintText("   내      역   " & Chr(13) & Chr(10), (8 + bold))
            printer.PrintText("================================" & Chr(13) & Chr(10), bold)
            printer.PrintText(" 상품명                 현재고  " & Chr(13) & Chr(10), bold)
            printer.PrintText("--------------------------------" & Chr(13) & Chr(10), bold)

            For i = 0 To m_iRowCount - 1
                ' Name and spec are joined with one space, and the combined text goes through
                ' HLeft width 25, so spec text shares the name column.
                sName = Me.DGMain.Item(i, 0).ToString & " " & Me.DGMain.Item(i, 1).ToString
                fQnt = Val(Me.DGMain.Item(i, 2))
                printer.PrintText(" " & _
                                  ModString.HLeft(sName, 25, False) & " " & _
                                  Format(CDbl(fQnt), "#,##0.###").PadLeft(5) & Chr(13) & Chr(10), bold)
            Next

            printer.PrintText("================================" & Chr(13) & Chr(10), bold)
            printer.PrintText("품목수량 : " & m_iRowCount & " 개" & Chr(13) & Chr(10), bold)

            ' Blank lines always use style 0, whatever bold is. The loop feeds the setting plus
            ' one lines.
            For ii = 0 To Val(OPT_PrtBlank)
                printer.PrintText(Chr(13) & Chr(10), 0)
            Next

        Catch ex As Exception
        Finally
            ' Also runs after the Open failure, because Exit Sub inside Try still passes through
            ' Finally.
            printer.WaitUntilPrintEnd()
            printer.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the button.
    ''' </summary>
    Private Sub TxtFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnMoveProSel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the class list in the new order; Load_Bunru then resets the selection to the
    ''' all-classes entry.
    ''' </summary>
    Private Sub CmbBunruGubun_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbBunruGubun.SelectedIndexChanged
        Call Load_Bunru()
    End Sub

    ''' <summary>
    ''' Reads the office code before the first space, as Load_Main does, and reloads CmbStore with
    ''' that office's stores, so the store list follows the office choice.
    ''' </summary>
    Private Sub CmbOffice_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbOffice.SelectedIndexChanged
        Dim lindex As Integer
        Dim lofficecode As Integer

        lindex = InStr(CmbOffice.SelectedItem, " ")
        lofficecode = Val(Microsoft.VisualBasic.Left(CmbOffice.SelectedItem, lindex))

        Reload_Storage("IpOffice", lofficecode)
    End Sub

    ''' <summary>
    ''' Works like Load_Storage_Move but for the given office code, keeps only storehouses with code
    ''' &gt; 0, and returns at most 100 rows. The first store is then selected; if no rows came
    ''' back, that assignment throws and the Catch shows the failure message.
    ''' </summary>
    Private Sub Reload_Storage(ByVal setOffice As String, ByVal iOffice As Integer)
        Dim strTxd As String        '// 전문변수
        Dim strServData As String   '// 수신된 전문
        Dim arrData() As String     '// 수신된 전문을 행단위로 파싱
        Dim i As Integer            '// For문에서 사용될 변수

        Try
            '---실제프로그램---
            strTxd = ""
            strTxd = strTxd & g_sLogginID & Chr(vbKeyTab)
            strTxd = strTxd & g_sUsercode & Chr(vbKeyTab) & "002" & Chr(vbKeyTab) & "2" & Chr(13)
            strTxd = strTxd & "SELECT s.code, s.name FROM storehouse as s"
            strTxd = strTxd & " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & iOffice & ")"
            strTxd = strTxd & " WHERE s.code > 0 "
            strTxd = strTxd & " LIMIT 100"

            strServData = SendDataToServer(strTxd)
            If strServData.Substring(0, 1) <> "e" Then
                strServData = strServData.Substring(1)
                CmbStore.Items.Clear()
                arrData = strServData.Split(Chr(13))
                For i = 0 To arrData.Length - 2
                    CmbStore.Items.Add(Replace(arrData(i), Chr(vbKeyTab), " "))
                Next
            Else
                MyMsgBox("창고데이타가 로드되지 못했습니다." & Chr(13) & Chr(10) & _
                                        " 종료후 다시 시작해 주십시요.", "")
            End If
            CmbStore.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("창고데이터 로드 실패", "")
            Exit Sub
        End Try
    End Sub
End Class
