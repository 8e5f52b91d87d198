''' <summary>
''' 전표등록확인 창: 방금 서버로 보낸 전표를 서버에서 다시 읽어 보여 준다 (FrmInput, FrmConsign).
''' </summary>
Public Class FrmInputResult

    ''' <summary>서버에서 읽은 한 줄: 상품명과 수량. FrmInput이 PDA의 줄과 맞춰 본다.</summary>
    Friend Class ResultItem
        Public Name As String
        Public Count As String
    End Class

    Friend m_resultList As New List(Of ResultItem)

    Private Sub FrmInputResult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Close()
    End Sub

    ''' <summary>
    ''' kind: enmBuySellGubun from FrmInput, or FrmConsign's 10 (위탁입고, consignment_m.type 0) /
    ''' 11 (위탁출고, type 1). 매출/매입: the newest ordno lines this user wrote for the customer
    ''' (FrmInput passes the count of lines the send added); 주문: the lines of order ordno;
    ''' 위탁: the customer's newest consignment slip. Returns the server lines plus the 합계 row,
    ''' or 0 when the server answers with an error.
    ''' </summary>
    Public Function Load_Search_Trader(ByVal kind As Integer, ByVal ccode As String, ByVal totalcount As Integer, ByVal totalmoney As Double, ByVal iType As Integer, ByVal ordno As Long) As Integer
        Dim sSQL As String
        Select Case kind
            Case enmBuySellGubun.BSG_매출, enmBuySellGubun.BSG_매입
                sSQL = "SELECT s.dealdate, s.pname, s.qnt, s.price, s.total"
                sSQL &= " FROM " & IIf(kind = enmBuySellGubun.BSG_매입, "buy", "sale") & " AS s, product_m AS p"
                sSQL &= " WHERE s.ccode = '" & CnvSQLData(ccode) & "' AND s.pcode = p.code"
                sSQL &= " AND s.regucode = '" & CnvSQLData(g_sUsercode) & "'"
                sSQL &= " ORDER BY s.code DESC LIMIT " & CStr(Math.Max(0L, ordno))
            Case enmBuySellGubun.BSG_주문
                sSQL = "SELECT m.orddate, d.pname, d.ordqnt, d.price, d.ordqnt * d.price"
                sSQL &= " FROM ordbook_m AS m, ordbook_d AS d"
                sSQL &= " WHERE m.ordno = d.ordno AND d.ordno = " & CStr(ordno) & " ORDER BY d.seq"
            Case Else
                sSQL = "SELECT m.dealdate, d.pname, d.qnt, d.price, d.amount"
                sSQL &= " FROM consignment_m AS m, consignment_d AS d"
                sSQL &= " WHERE m.code = d.mcode AND m.code = (SELECT MAX(code) FROM consignment_m"
                sSQL &= " WHERE ocode = " & CStr(g_nOcode) & " AND ccode = '" & CnvSQLData(ccode) & "'"
                sSQL &= " AND type = " & CStr(kind - 10) & ") ORDER BY d.code"
        End Select

        Dim sRtn As String = GetSQLReaderSvr(sSQL)
        If sRtn = "" OrElse sRtn.StartsWith("e") Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Return 0
        End If

        Dim dt As New DataTable("Result")
        Dim headers() As String = {"일자", "상품명", "수량", "단가", "금액"}
        Dim widths() As Integer = {70, 90, 35, 50, 60}
        SetGridColumns(DGResult, dt, headers, widths)
        If sRtn <> "s" Then MakeDbGrid(DGResult, dt, sRtn.Substring(1))

        Dim dQty As Double, dAmt As Double
        Dim bHide As Boolean = (kind = enmBuySellGubun.BSG_매입 AndAlso OPT_BUYPRICEHIDE)
        For Each r As DataRow In dt.Rows
            Dim item As New ResultItem
            item.Name = r(1).ToString
            item.Count = r(2).ToString
            m_resultList.Add(item)
            dQty += Val(r(2).ToString)
            dAmt += Val(r(4).ToString)
            If bHide Then r(3) = "****" : r(4) = "****"
        Next
        dt.Rows.Add("합계", "", dQty.ToString, "", IIf(bHide, "****", Format(dAmt, "#,##0")))
        DGResult.DataSource = dt
        DG_Degign(DGResult)

        LabTotal.Text = "PDA " & totalcount & "건 " & IIf(bHide, "****", Format(totalmoney, "#,##0"))
        Return dt.Rows.Count
    End Function

End Class
