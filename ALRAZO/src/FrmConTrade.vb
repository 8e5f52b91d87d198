''' <summary>
''' 위탁처리내역: 이 사업장에서 이 사용자가 기간 안에 올린 위탁입고/위탁출고 전표(consignment_m/_d,
''' FrmConsign이 보낸 것; type 0 입고, 1 출고)를 서버에서 읽어 보여 준다.
''' </summary>
Public Class FrmConTrade

    Private Sub FrmConTrade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        CmbGubun.Items.Add("위탁입고내역")
        CmbGubun.Items.Add("위탁출고내역")
        ' The index doubles as the m.type filter below, 0 for 입고 and 1 for 출고, so the item order
        ' must match.
        CmbGubun.SelectedIndex = 0
        DTdate1.Value = Now.Date
        DTdate2.Value = Now.Date
        FormInit(Me)
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Close()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim sSQL As String
        sSQL = "SELECT m.dealdate, c.compname, d.pname, d.qnt, d.price, d.amount"
        sSQL &= " FROM consignment_m AS m INNER JOIN consignment_d AS d ON m.code = d.mcode"
        sSQL &= " LEFT JOIN customer AS c ON m.ccode = c.code"
        ' Only slips of this office entered by the current user are listed, and the user code is
        ' passed through CnvSQLData before quoting.
        sSQL &= " WHERE m.ocode = " & CStr(g_nOcode) & " AND m.regucode = '" & CnvSQLData(g_sUsercode) & "'"
        sSQL &= " AND m.type = " & CStr(CmbGubun.SelectedIndex)
        sSQL &= " AND m.dealdate >= '" & Format(DTdate1.Value, "yyyy-MM-dd") & "'"
        sSQL &= " AND m.dealdate <= '" & Format(DTdate2.Value, "yyyy-MM-dd") & "'"
        sSQL &= " ORDER BY m.code, d.code LIMIT 200"

        Cursor.Current = Cursors.WaitCursor
        Dim sRtn As String = GetSQLReaderSvr(sSQL)
        Cursor.Current = Cursors.Default
        ' An empty or "e" reply is a failure, "s" means no rows, and any other reply carries a
        ' one-character flag ahead of the data.
        If sRtn = "" OrElse sRtn.StartsWith("e") Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Exit Sub
        End If

        Dim dt As New DataTable("ConTrade")
        Dim headers() As String = {"일자", "거래처", "상품명", "수량", "단가", "금액"}
        Dim widths() As Integer = {70, 70, 90, 35, 50, 60}
        ' Columns are set before filling, so an empty result still shows headers and a zero total
        ' row.
        SetGridColumns(DGConTrade, dt, headers, widths)
        If sRtn <> "s" Then MakeDbGrid(DGConTrade, dt, sRtn.Substring(1))

        Dim dQty As Double, dAmt As Double
        For Each r As DataRow In dt.Rows
            ' Example: quantities 3 and 2 with amounts 1500 and 800 give a total row of 5 and
            ' 2,300.
            dQty += Val(r(3).ToString)
            dAmt += Val(r(5).ToString)
        Next
        dt.Rows.Add("합계", "", "", dQty.ToString, "", Format(dAmt, "#,##0"))
        DGConTrade.DataSource = dt
        DG_Degign(DGConTrade)
    End Sub

End Class
