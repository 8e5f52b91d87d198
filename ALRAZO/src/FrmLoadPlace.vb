''' <summary>
''' A pick-list dialog that asks the server for the distinct non-empty load places of the current
''' ocode, optionally narrowed by the search text, and shows them in a one-column grid. Opening the
''' form and pressing the refresh button both run Load_Place, which builds the request, sends it and
''' hands the reply to MakeDbGrid to fill the grid. A tap on a non-empty cell stores its text in
''' mSelData and closes the dialog with DialogResult OK, so callers read mSelData only after an OK
''' result.
''' </summary>
Public Class FrmLoadPlace

    ''' <summary>
    ''' Set only by the grid's MouseUp handler; closing without a choice leaves its earlier value.
    ''' </summary>
    Public mSelData As String

    Private Sub FrmLoadPlace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Place(DGLoadPlace)
    End Sub

    Private Function Load_Place(ByRef DG1 As System.Windows.Forms.DataGrid) As Integer

        Dim dt As New DataTable("product_d")
        Dim dataset As DataSet

        dataset = New DataSet()

        Try
            Dim wk_serverData As String = ""

            wk_serverData = ""
            ' Header line of the request: login ID, user code and two fixed fields, tab-separated
            ' and ended by CR, with the SQL following.
            wk_serverData &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr

            wk_serverData &= "SELECT DISTINCT loadplace"
            wk_serverData &= " FROM product_d "
            wk_serverData &= " WHERE  ocode = " & g_nOcode
            wk_serverData &= " AND loadplace <> ''"
            If txtLoadPlace.Text <> "" Then
                ' Quotes are doubled so the typed text stays inside the literal; the match is a
                ' substring anywhere, so "A1" also finds "BAY A1".
                wk_serverData &= " AND loadplace LiKE '%" & Replace(txtLoadPlace.Text, "'", "''") & "%'"
            End If
            wk_serverData &= " ORDER BY loadplace"

            Dim Result As String = SendDataToServer(wk_serverData)
            ' A reply starting with "e" counts as an error and exactly "s" as no rows; both return
            ' 0 without rebuilding the grid.
            If Result.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            ElseIf Result = "s" Then
                Return 0
            End If

            ' MakeDbGrid fills fields by position, so this column must exist first; its name
            ' matches the column style's MappingName.
            dt.Columns.Add(New DataColumn("적재위치", GetType(System.String)))

            ' Drops the leading status character so only row data remains.
            Result = Result.Substring(1)
            MakeDbGrid(DG1, dt, Result)
            CreateStyleCustomer(DG1)

            Load_Place = dt.Rows.Count

            ''화면에 뿌려준다.
            OrderReset(DGLoadPlace, dataset, dt)

        Catch ex As Exception
            MyMsgBox("적재위치 삽입 오류", "")
        End Try

    End Function

    Private Sub OrderReset(ByRef DG1 As System.Windows.Forms.DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try

            dt.Columns.Add(New DataColumn("적재위치", GetType(System.String)))

            DG1.DataSource = dt
            DG_Degign(DG1)

            CreateStyleCustomer(DG1)

            dt.Clear()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rows are split on CR and fields on tab, e.g. "P1" &amp; vbCr &amp; "P2" &amp; vbCr gives
    ''' rows P1 and P2 once the trailing CR is cut; field p goes to column p, and any exception ends
    ''' the fill silently.
    ''' </summary>
    Public Sub MakeDbGrid(ByRef dbGrid As System.Windows.Forms.DataGrid, ByRef dt As DataTable, ByVal Result As String)

        Dim p As Integer, i As Integer, R As DataRow, Cols As String()
        Dim dataset As DataSet = New DataSet()

        If Microsoft.VisualBasic.Right(Result, 1) = vbCr Then
            Result = Microsoft.VisualBasic.Left(Result, Len(Result) - 1)
        End If

        Dim RS() As String = Result.Split(vbCr)

        Try
            For i = 0 To RS.Length - 1
                Cols = RS(i).Split(vbTab)
                R = dt.NewRow()
                For p = 0 To Cols.Length - 1

                    R(p) = IIf(IsDBNull(Cols(p)), "", Cols(p))

                Next
                dt.Rows.Add(R)

            Next

            dbGrid.DataSource = dt
            DG_Degign(dbGrid)

        Catch ex As Exception
            Return
        End Try

    End Sub

    ''' <summary>
    ''' MappingName "product_d" equals the table's name so the grid applies this style; a g_dMulty
    ''' of 1.5 gives width 300.
    ''' </summary>
    Private Sub CreateStyleCustomer(ByRef DG1 As DataGrid)
        '//DataGrid불러온후 Designer하기
        Dim StyleProduct As DataGridTableStyle = New DataGridTableStyle()
        StyleProduct.MappingName = "product_d"

        Dim StyleProductCol1 As DataGridTextBoxColumn = New DataGridTextBoxColumn()
        StyleProductCol1.HeaderText = "적재위치"
        StyleProductCol1.MappingName = "적재위치"
        StyleProductCol1.Width = Int(200 * g_dMulty)
        StyleProductCol1.NullText = ""

        StyleProduct.GridColumnStyles.Add(StyleProductCol1)
        ' Clearing first keeps repeated loads from stacking styles.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(StyleProduct)

    End Sub

    Private Sub BtnRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRef.Click
        Load_Place(DGLoadPlace)
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub DGLoadPlace_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGLoadPlace.MouseUp
        Dim hti As DataGrid.HitTestInfo = DGLoadPlace.HitTest(e.X, e.Y)

        ' Taps on headers or empty space are ignored.
        If hti.Type <> DataGrid.HitTestType.Cell Then
            Exit Sub

        End If

        Try
            Dim nRow As Integer = Me.DGLoadPlace.CurrentCell.RowNumber
            If nRow < 0 Then Exit Sub
            Dim nCol As Integer = Me.DGLoadPlace.CurrentCell.ColumnNumber

            mSelData = DGLoadPlace.Item(nRow, nCol).ToString()
            ' An empty cell keeps the dialog open.
            If mSelData = "" Then Exit Sub

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, g_sProjectName)
        End Try

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Each choice of this menu item flips InputPanel1's Enabled state.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.Close()
    End Sub
End Class
