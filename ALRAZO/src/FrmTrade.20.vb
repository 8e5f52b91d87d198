Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 검색: CmbGubun 0 매입내역(buy), 1 매출내역(sale). 전체내역(ChkAll)이 아니면 거래처를 먼저
    ''' 골라야 한다. 삭제(btnDel) 후에도 다시 불린다.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If ChkAll.Checked = False AndAlso txtCCode.Text = "" Then
            MyMsgBox(g_sCustNonMsg, "")
            txtCName.Focus()
            Exit Sub
        End If
        If DTdate1.Value.Date > DTdate2.Value.Date Then
            MyMsgBox("검색 기간을 확인하세요.", "")
            Exit Sub
        End If

        If CmbGubun.SelectedIndex = 0 Then
            g_eBSG = enmBuySellGubun.BSG_매입
        Else
            g_eBSG = enmBuySellGubun.BSG_매출
        End If
        Refresh_Trader(txtCCode.Text)
    End Sub

    ''' <summary>
    ''' 사업장(g_nOcode)의 매출(sale) 또는 매입(buy) 라인을 기간(DTdate1~DTdate2)과 거래처로 찾아
    ''' 그리드(GradeReset 의 TradeList 표, COL_ 열 순서)에 채우고 끝에 합계 행을 붙인다.
    ''' 돌려주는 값은 합계 행을 포함한 행 수(내역이 없으면 0): 인쇄/삭제는 0 ~ 행수-2 만 본다.
    ''' 거래번호 열은 라인 번호(code), 상품분류별 보기면 상품분류 순서.
    ''' 단가 열은 부가세를 더한 단가((공급가액+부가세)/수량): 재출력이 수량 × 단가 − 할인 을 라인 합계로 찍는다.
    ''' </summary>
    Private Function Load_Search_Trader(ByRef DG1 As DataGrid, ByVal eBSG As enmBuySellGubun, ByVal sCCode As String) As Integer
        Dim dt As DataTable = CType(DG1.DataSource, DataTable)
        Dim sSQL As String
        Dim sRtn As String

        dt.Clear()
        sSQL = "SELECT '', s.dealdate, s.pcode, s.pname, s.pnorm, s.boxqnt, s.piceqnt, s.qnt, IFNULL((s.amount + s.vat) / s.qnt, s.price), s.amount, s.vat, s.dc, s.total,"
        sSQL &= " s.barcode, s.ccode, s.ocode, s.scode, s.code, IFNULL(d.loadplace, ''), s.dealtime"
        sSQL &= " FROM " & IIf(eBSG = enmBuySellGubun.BSG_매입, "buy", "sale") & " AS s"
        sSQL &= " LEFT JOIN product_d AS d ON d.pcode = s.pcode AND d.ocode = s.ocode"
        sSQL &= " LEFT JOIN product_m AS p ON p.code = s.pcode"
        sSQL &= " WHERE s.ocode = " & g_nOcode
        sSQL &= " AND s.dealdate BETWEEN '" & Format(DTdate1.Value, "yyyy-MM-dd") & "' AND '" & Format(DTdate2.Value, "yyyy-MM-dd") & "'"
        If ChkAll.Checked = False AndAlso sCCode <> "" Then sSQL &= " AND s.ccode = '" & CnvSQLData(sCCode) & "'"
        If chkOrderClsCode.Checked Then
            sSQL &= " ORDER BY p.classcode, s.dealdate, s.dealtime, s.code"
        Else
            sSQL &= " ORDER BY s.dealdate, s.dealtime, s.code"
        End If

        sRtn = GetSQLReaderSvr(sSQL)
        If sRtn = "" OrElse sRtn.StartsWith("e") Then
            MyMsgBox("통신 상태가 좋지 못합니다.", "")
            Return 0
        End If
        If sRtn = "s" Then
            MyMsgBox("검색된 내역이 없습니다.", "")
            Return 0
        End If
        MakeDbGrid(DG1, dt, sRtn.Substring(1))

        ' 합계 행: 수량과 금액 열의 합
        Dim drSum As DataRow = dt.NewRow
        drSum(COL_거래일자) = "합계"
        For Each nCol As Integer In New Integer() {COL_박스, COL_낱개, COL_총수량, COL_공급가액, COL_부가세, COL_할인, COL_합계}
            Dim dSum As Double = 0
            For Each dr As DataRow In dt.Rows
                dSum += Val(dr(nCol).ToString)
            Next
            drSum(nCol) = dSum.ToString
        Next
        dt.Rows.Add(drSum)

        ' 조회 알림(PnlSelect): Timer1 이 g_nTimerTime 뒤에 내린다.
        PnlSelect.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
        PnlSelect.Visible = True
        Timer1.Interval = g_nTimerTime
        Timer1.Enabled = True
        Return dt.Rows.Count
    End Function

    ''' <summary>
    ''' DGTradeSearch 열 모양. 열 순서는 GradeReset 의 표, 폭은 MenuItem7 이 FrmTrade_Search.txt 에
    ''' 저장한 폭(열 번호 01~18), 없으면 기본 폭. 코드 열은 숨긴다(폭 0).
    ''' </summary>
    Private Sub CreateStyleTrade(ByRef DG1 As DataGrid)
        Dim sNames() As String = {"S", "거래일자", "상품코드", "상품명", "규격", "박스", "낱개", "총수량", "단가", "공금가액", _
                                  "부가세", "할인", "합계", "바코드", "거래처코드", "사업장코드", "창고코드", "거래번호", "적재위치", "거래시간"}
        Dim nWidths() As Integer = {12, 65, 0, 80, 50, 30, 30, 40, 50, 55, 45, 40, 55, 0, 0, 0, 0, 0, 0, 0}
        Dim ts As New DataGridTableStyle
        ts.MappingName = "TradeList"

        For i As Integer = 0 To sNames.Length - 1
            Dim col As New DataGridTextBoxColumn
            col.MappingName = sNames(i)
            col.HeaderText = IIf(i = COL_공급가액, "공급가액", sNames(i))
            col.NullText = ""
            If i = COL_선택 OrElse i > 18 Then
                col.Width = Int(nWidths(i) * g_dMulty)
            Else
                col.Width = Int(GetRecentColWD1("FrmTrade_Search.txt", Format(i, "00"), nWidths(i)) * g_dMulty)
            End If
            ts.GridColumnStyles.Add(col)
        Next

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts)
    End Sub

End Class
