''' <summary>
''' 처리내역: 이 단말 사용자(regucode = g_sUsercode)가 고른 날짜에 보낸 매출/매입/주문 전표를 서버에서
''' 읽어 보여 준다. 기초관리(FrmInfo), 등록관리(FrmInput)와 메뉴로 서로 오간다.
''' </summary>
Public Class FrmTradeInfo

    Private Sub FrmTradeInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        CmbGubun.Items.Add("매출")
        CmbGubun.Items.Add("매입")
        CmbGubun.Items.Add("주문")
        ' The order of these items matters: btnSearch_Click reads index 1 as buy, index 2 as order
        ' and any other index as sale.
        CmbGubun.SelectedIndex = 0
        DTdate.Value = Now.Date
        FormInit(Me)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The form closes before the next one is built. The wait cursor set after Close stays
        ' until something resets it, as this form's Load does.
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim infoForm As New FrmInfo
        infoForm.Show()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim inputForm As New FrmInput
        inputForm.Show()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Close()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim sDate As String = "'" & Format(DTdate.Value, "yyyy-MM-dd") & "'"
        Dim sUser As String = "'" & CnvSQLData(g_sUsercode) & "'"
        Dim sSQL As String
        ' Order amounts are computed as quantity times price. Sale and buy rows carry a stored
        ' total. Both branches return the same five columns in the order of the headers below.
        If CmbGubun.SelectedIndex = 2 Then
            sSQL = "SELECT c.compname, d.pname, d.ordqnt, d.price, d.ordqnt * d.price"
            sSQL &= " FROM ordbook_m AS m INNER JOIN ordbook_d AS d ON m.ordno = d.ordno"
            sSQL &= " LEFT JOIN customer AS c ON m.ccode = c.code"
            sSQL &= " WHERE m.regucode = " & sUser & " AND m.orddate = " & sDate & " ORDER BY m.ordno, d.seq"
        Else
            sSQL = "SELECT c.compname, s.pname, s.qnt, s.price, s.total"
            sSQL &= " FROM " & IIf(CmbGubun.SelectedIndex = 1, "buy", "sale") & " AS s"
            sSQL &= " LEFT JOIN customer AS c ON s.ccode = c.code"
            sSQL &= " WHERE s.regucode = " & sUser & " AND s.dealdate = " & sDate & " ORDER BY s.code"
        End If
        ' At most 200 rows come back, and the total below sums only those rows.
        sSQL &= " LIMIT 200"

        Cursor.Current = Cursors.WaitCursor
        Dim sRtn As String = GetSQLReaderSvr(sSQL)
        Cursor.Current = Cursors.Default
        ' A failed reply is empty or starts with e. A reply of just s is a success with no rows.
        ' Any other reply has one leading character before the data.
        If sRtn = "" OrElse sRtn.StartsWith("e") Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Exit Sub
        End If

        Dim dt As New DataTable("TradeInfo")
        Dim headers() As String = {"거래처", "상품명", "수량", "단가", "금액"}
        Dim widths() As Integer = {70, 90, 35, 50, 60}
        SetGridColumns(DGTradeInfo, dt, headers, widths)
        If sRtn <> "s" Then MakeDbGrid(DGTradeInfo, dt, sRtn.Substring(1))

        Dim dAmt As Double
        Dim bHide As Boolean = (CmbGubun.SelectedIndex = 1 AndAlso OPT_BUYPRICEHIDE)
        For Each r As DataRow In dt.Rows
            ' Amounts are summed before masking because Val of the mask text is 0. For example,
            ' rows of 10,000 and 5,000 still total 15,000 when prices are hidden.
            dAmt += Val(r(4).ToString)
            If bHide Then r(3) = "****" : r(4) = "****"
        Next
        ' The total row is added after the loop, so it is neither summed nor masked. Rows.Count is
        ' read before the add, so three data rows show 3건.
        dt.Rows.Add("합계", dt.Rows.Count & "건", "", "", IIf(bHide, "****", Format(dAmt, "#,##0")))
        DGTradeInfo.DataSource = dt
        DG_Degign(DGTradeInfo)
    End Sub

End Class
