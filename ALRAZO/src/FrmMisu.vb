''' <summary>
''' Shows customers of the current office, plus any marked custshare = 1, whose sales balance is not
''' zero, optionally narrowed by a name search, in a three-column grid. Loading the form, the search
''' button and Enter in TxtName all run Refresh_Misu, which rebuilds the query and the table each
''' time. Refresh_Misu hands the reply, less its leading status character, to MakeDbGrid, formats
''' the amounts, binds the table and then calls CreateStyleMisu. That style applies only because its
''' MappingName equals the table name "Misu". Focus on TxtName turns InputPanel1 on when
''' OPT_KeyBoardView is "True", and losing focus turns it off.
''' </summary>
Public Class FrmMisu
    ' 미수현황: 사업장(공유 포함) 거래처 중 매출 미수(customer.curn_baln_sale)가 있는 거래처 목록.

    Private Sub FrmMisu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormInit(Me)
        Refresh_Misu()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Refresh_Misu()
        Dim dt As New DataTable("Misu")
        Dim sSQL As String, sResult As String

        dt.Columns.Add(New DataColumn("코드", GetType(String)))
        dt.Columns.Add(New DataColumn("거래처명", GetType(String)))
        dt.Columns.Add(New DataColumn("미수금액", GetType(String)))

        sSQL = "SELECT code, compname, curn_baln_sale FROM customer " & _
               " WHERE (ocode = " & g_nOcode & " OR custshare = 1) AND curn_baln_sale <> 0 "
        If Trim(TxtName.Text) <> "" Then
            ' 검색어는 문자열 안에만 들어가게 \ 와 ' 를 막는다.
            sSQL = sSQL & " AND compname LIKE '%" & Trim(TxtName.Text).Replace("\", "\\").Replace("'", "''") & "%' "
        End If
        sSQL = sSQL & " ORDER BY compname"

        Cursor.Current = Cursors.WaitCursor
        Try
            sResult = GetSQLReaderSvr(sSQL)
            ' An empty reply, or one starting with "e", is an error; a one-character reply has no
            ' rows, so the empty table is still bound below and the grid clears.
            If sResult = "" OrElse sResult.StartsWith("e") Then
                MyMsgBox("미수현황 조회 오류", "")
            ElseIf sResult.Length > 1 Then
                MakeDbGrid(DGMisu, dt, sResult.Substring(1))
                For Each row As DataRow In dt.Rows
                    ' Amounts arrive as text; Val then Format turns "1234567" into "1,234,567",
                    ' and text that Val cannot read shows as "0".
                    row(2) = Format(Val(row(2)), "#,##0")
                Next
            End If
            DGMisu.DataSource = dt
            DG_Degign(DGMisu)
            CreateStyleMisu()
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub CreateStyleMisu()
        Dim tStyle As New DataGridTableStyle()
        tStyle.MappingName = "Misu"
        tStyle.RowHeadersVisible = False
        Dim cols() As String = {"코드", "거래처명", "미수금액"}
        Dim wds() As Integer = {50, 108, 66}
        For i As Integer = 0 To cols.Length - 1
            Dim col As New DataGridTextBoxColumn()
            ' Widths scale by g_dMulty and Int truncates, so 108 with 1.5 gives 162.
            col.HeaderText = cols(i) : col.MappingName = cols(i) : col.Width = Int(wds(i) * g_dMulty) : col.NullText = ""
            If i = 2 Then col.Alignment = HorizontalAlignment.Right
            tStyle.GridColumnStyles.Add(col)
        Next
        DGMisu.TableStyles.Clear()
        DGMisu.TableStyles.Add(tStyle)
    End Sub

    Private Sub BtnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSearch.Click
        Refresh_Misu()
    End Sub

    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            Refresh_Misu()
        End If
    End Sub

    Private Sub TxtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.GotFocus
        If OPT_KeyBoardView = "True" Then InputPanel1.Enabled = True
    End Sub

    Private Sub TxtName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

End Class
