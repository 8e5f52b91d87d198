''' <summary>
''' 기초관리: 거래처(코드, 거래처명, 미수잔액)와 상품(코드, 상품명, 규격, 판매가)을 이름/코드로 찾아 보여
''' 준다 (읽기 전용). 등록관리(FrmInput), 처리내역(FrmTradeInfo)과 메뉴로 서로 오간다.
''' </summary>
Public Class FrmInfo

    Private Sub FrmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        ' Index 0 is customers and index 1 is products; btnSearch_Click picks its query by this
        ' index.
        CmbGubun.Items.Add("거래처")
        CmbGubun.Items.Add("상품")
        CmbGubun.SelectedIndex = 0
        FormInit(Me)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This form is closed before the next one is opened, so only one menu screen is open at a
    ''' time.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim inputForm As New FrmInput
        inputForm.Show()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim tradeInfoForm As New FrmTradeInfo
        tradeInfoForm.Show()
    End Sub

    '가상키보드 On/Off
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        InputPanel1.Enabled = Not InputPanel1.Enabled
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Close()
    End Sub

    Private Sub TxtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFind.KeyDown
        ' Enter in the search box runs the same search as the button.
        If e.KeyCode = Keys.Enter Then btnSearch_Click(sender, e)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The search text is trimmed and its backslashes doubled before it goes inside a LIKE
        ' pattern. Empty text becomes '%%', which matches every row up to the 50-row limit.
        Dim sLike As String = "'%" & CnvSQLData(TxtFind.Text.Trim.Replace("\", "\\")) & "%'"
        Dim sSQL As String
        Dim headers() As String
        Dim widths() As Integer
        If CmbGubun.SelectedIndex = 1 Then
            sSQL = "SELECT m.code, m.name, m.norm, d.saleprice"
            ' The office filter sits in the join condition, not in WHERE, so products with no
            ' price row for this office still appear, with an empty sale price.
            sSQL &= " FROM product_m AS m LEFT JOIN product_d AS d ON (m.code = d.pcode AND d.ocode = " & CStr(g_nOcode) & ")"
            sSQL &= " WHERE m.hidden = 0 AND (m.name LIKE " & sLike & " OR m.code LIKE " & sLike & ")"
            sSQL &= " ORDER BY m.name LIMIT 50"
            headers = New String() {"코드", "상품명", "규격", "판매가"}
            widths = New Integer() {50, 100, 60, 50}
        Else
            sSQL = "SELECT code, compname, curn_baln_sale FROM customer"
            ' Customers of this office and shared customers are both listed; part '9' and hidden
            ' rows are left out.
            sSQL &= " WHERE (ocode = " & CStr(g_nOcode) & " OR custshare = 1) AND part <> '9' AND hidden = 0"
            sSQL &= " AND (compname LIKE " & sLike & " OR code LIKE " & sLike & ")"
            sSQL &= " ORDER BY compname LIMIT 50"
            headers = New String() {"코드", "거래처명", "미수잔액"}
            widths = New Integer() {50, 110, 60}
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim sRtn As String = GetSQLReaderSvr(sSQL)
        Cursor.Current = Cursors.Default
        ' A reply of "s" alone means success with no rows. It passes this check, and the grid then
        ' shows only its headers.
        If sRtn = "" OrElse sRtn.StartsWith("e") Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Exit Sub
        End If

        Dim dt As New DataTable("Info")
        ' The columns are set before any data, so an empty result still shows the headings before
        ' the not-found message.
        SetGridColumns(DGInfo, dt, headers, widths)
        If sRtn <> "s" Then MakeDbGrid(DGInfo, dt, sRtn.Substring(1))
        DGInfo.DataSource = dt
        DG_Degign(DGInfo)
        If dt.Rows.Count = 0 Then MyMsgBox(IIf(CmbGubun.SelectedIndex = 1, g_sResultProNon, g_sResultCustNon), "")
    End Sub

End Class
