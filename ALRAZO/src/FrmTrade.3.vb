' Sets up a purchase/sales trade search screen and its grid. On load it places the main panel at
' the global offset, fills the search-type combo, binds an empty 20-column string table to the
' grid, sets both date pickers to today and reads the office count. It then removes or enables
' MenuItem8 depending on OPT_bCopyData. Refresh_Trader reloads the grid through Load_Search_Trader
' and keeps the row count it returns.
Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

#Region "변수선언"

#End Region

    Private Sub FrmTrade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tradeSet As New DataSet
        Dim tradeTable As New DataTable("TradeList")
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        '콤보박스 항목 추가
        CmbGubun.Items.Add("매입내역 검색")
        CmbGubun.Items.Add("매출내역 검색")
        ' Index 1 is the sales search, so the index-0 check further down is false unless the
        ' selection changes before it runs.
        CmbGubun.SelectedIndex = 1

        '폼 초기화
        FormInit(Me)

        '그리드 리셋
        Me.GradeReset(Me.DGTradeSearch, tradeSet, tradeTable)

        ' Format yields a "yyyy-MM-dd" string that converts back to a date at midnight, so the
        ' time of day is dropped.
        DTdate1.Value = Format(Now, "yyyy-MM-dd")
        DTdate2.Value = Format(Now, "yyyy-MM-dd")

        m_OfficeCount = GetOfficeCount()

        If OPT_bCopyData = False Then
            ' With copying off, MenuItem8 is removed from the first top-level menu instead of
            ' being disabled.
            CType(Me.mainMenu1.MenuItems(0), MenuItem).MenuItems.Remove(Me.MenuItem8)
        End If

        If OPT_bCopyData = True Then
            If Me.CmbGubun.SelectedIndex = 0 Then
                Me.MenuItem8.Enabled = True
            End If
        End If

        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub

#Region "사용자함수"

    ''' <summary>
    ''' Columns are added, not replaced, so this expects a table with no columns. On a second call
    ''' the duplicate column throws, and the empty Catch ends the reset there.
    ''' </summary>
    Private Sub GradeReset(ByRef DG1 As DataGrid, ByRef DtSet As DataSet, ByRef DtTbl As DataTable)
        Try
            '그리드 리셋
            DtTbl.Clear()
            DtTbl.Columns.Add(New DataColumn("S", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("거래일자", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("상품코드", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("상품명", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("규격", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("박스", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("낱개", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("총수량", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("단가", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("공금가액", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("부가세", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("할인", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("합계", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("바코드", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("거래처코드", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("사업장코드", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("창고코드", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("거래번호", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("적재위치", GetType(String)))
            DtTbl.Columns.Add(New DataColumn("거래시간", GetType(String)))

            DG1.DataSource = DtTbl
            DG_Degign(DG1)
            Call CreateStyleTrade(DG1)
            DtTbl.Clear()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Refresh_Trader(ByVal ccode As String)
        Cursor.Current = Cursors.WaitCursor
        m_RowCount = 0
        ' Resetting m_RowCount to 0 first leaves zero in place if the load throws.
        m_RowCount = Me.Load_Search_Trader(Me.DGTradeSearch, g_eBSG, txtCCode.Text)
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
