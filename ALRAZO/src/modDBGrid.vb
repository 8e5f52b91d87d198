Imports System.Windows
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridTextBoxColumn
Imports System.Windows.Forms.DataGridBoolColumn
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlServerCe

Module modDBGrid

    ''' <summary>
    ''' Copies each reader row into dt as strings, column by column, so dt must have at least
    ''' FieldCount columns. It then closes the reader, puts dt in a new DataSet, binds it and sets
    ''' the colours; any error is swallowed and the steps after it are skipped.
    ''' </summary>
    Public Sub MakeDbGrid_Local(ByRef dbGrid As DataGrid, ByRef dt As DataTable, ByRef sdr As SqlCeDataReader)
        Dim dtSet As New DataSet
        Dim dtRow As DataRow
        Dim i As Integer
        Dim nRows As Integer = 0
        Try
            While sdr.Read
                dtRow = dt.NewRow
                nRows += 1
                For i = 0 To sdr.FieldCount - 1
                    dtRow.Item(i) = sdr.Item(i).ToString
                Next
                dt.Rows.Add(dtRow)

                ' The check comes after the row is added, so at most 501 rows are loaded.
                If nRows > 500 Then
                    Exit While
                End If
            End While
            sdr.Close()
            ' A DataTable can belong to only one DataSet, so a table already in one makes this
            ' throw and the grid is not bound.
            dtSet.Tables.Add(dt)
            dbGrid.DataSource = dt

            DG_Degign(dbGrid)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>dt 에 문자열 컬럼을 만들고, 같은 이름의 컬럼 스타일(폭은 g_dMulty 배)을 그리드에 건다.</summary>
    Public Sub SetGridColumns(ByRef dbGrid As DataGrid, ByVal dt As DataTable, ByVal headers() As String, ByVal widths() As Integer)
        Dim ts As New DataGridTableStyle
        ' The style applies only while the bound table has this name, so dt.TableName must be set
        ' before the call.
        ts.MappingName = dt.TableName
        For i As Integer = 0 To headers.Length - 1
            dt.Columns.Add(New DataColumn(headers(i), GetType(String)))
            Dim col As New DataGridTextBoxColumn
            ' Int truncates the scaled width: 75 * 1.5 is 112.5, giving 112, and a width of 0
            ' hides the column. widths needs at least as many entries as headers.
            col.HeaderText = headers(i) : col.MappingName = headers(i) : col.Width = Int(widths(i) * g_dMulty) : col.NullText = ""
            ts.GridColumnStyles.Add(col)
        Next
        dbGrid.TableStyles.Clear()
        dbGrid.TableStyles.Add(ts)
    End Sub
    ''' <summary>
    ''' No empty new row under the lines, as on the terminal's grid, so an empty list has no visible
    ''' row. Mono's DataGrid moves to the first line put into an empty list before it has made room
    ''' for it (and its current row is stuck from then on), so the list takes a new row only while a
    ''' line goes into it empty.
    ''' </summary>
    Public Sub NoNewRow(ByVal dt As DataTable)
        dt.DefaultView.AllowNew = False
        ' RowChanging comes before the row enters the view, so AllowNew is True only while the
        ' list is still empty at that moment.
        AddHandler dt.RowChanging, Sub(s, e) dt.DefaultView.AllowNew = (dt.DefaultView.Count = 0)
        ' After every change AllowNew goes back to False; the handlers stay on the table, so
        ' calling this twice on one table adds a second pair.
        AddHandler dt.RowChanged, Sub(s, e) dt.DefaultView.AllowNew = False
    End Sub
    ''' <summary>
    ''' Result is the reply without its status character, with rows split on CR and fields on tab,
    ''' so "A\tB\rC\tD\r" fills two rows of two columns. An empty Result still adds one row with an
    ''' empty first field.
    ''' </summary>
    Public Sub MakeDbGrid(ByRef dbGrid As DataGrid, ByRef dt As DataTable, ByVal Result As String)
        Dim i As Integer
        Dim Datas() As String
        Dim dtSet As New DataSet

        '적용
        If Microsoft.VisualBasic.Right(Result, 1) = vbCr Then Result = Left(Result, Len(Result) - 1)
        Dim Rows() As String = Result.Split(ControlChars.Cr)
        Dim r As Integer

        Dim dtRow As DataRow
        Try
            For r = 0 To Rows.Length - 1
                Datas = Rows(r).Split(ControlChars.Tab)
                dtRow = dt.NewRow
                For i = 0 To Datas.Length - 1
                    dtRow.Item(i) = IIf(IsDBNull(Datas(i)) = True, "", Datas(i))
                Next
                dt.Rows.Add(dtRow)
            Next
            dbGrid.DataSource = dt
            DG_Degign(dbGrid)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mapping names match the "Storage" table and the column names built in Load_StorageQty. The
    ''' code column is hidden by width 0, and the stock column shows only when OPT_SHOW_INVN_REAL is
    ''' set, matching the query that otherwise sends a constant 0.
    ''' </summary>
    Private Sub CreateStyleStorage(ByRef DG1 As DataGrid)
        Dim tStyle As New DataGridTableStyle()
        tStyle.MappingName = "Storage"

        Dim txtcol_1 As New DataGridTextBoxColumn()
        txtcol_1.HeaderText = "창고코드" : txtcol_1.MappingName = "창고코드" : txtcol_1.Width = Int(0 * g_dMulty) : txtcol_1.NullText = ""

        Dim txtcol_2 As New DataGridTextBoxColumn()
        txtcol_2.HeaderText = "창 고 명" : txtcol_2.MappingName = "창 고 명" : txtcol_2.Width = Int(130 * g_dMulty) : txtcol_2.NullText = ""

        Dim txtcol_3 As New DataGridTextBoxColumn()
        txtcol_3.HeaderText = "재고" : txtcol_3.MappingName = "재고"
        If OPT_SHOW_INVN_REAL Then
            txtcol_3.Width = Int(50 * g_dMulty)
        Else
            txtcol_3.Width = 0
        End If
        txtcol_3.NullText = "0"


        tStyle.GridColumnStyles.Add(txtcol_1)
        tStyle.GridColumnStyles.Add(txtcol_2)
        tStyle.GridColumnStyles.Add(txtcol_3)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(tStyle)
    End Sub
    ''' <summary>
    ''' Maps the "Order" table from Load_Order_Detail_slave; NullText 0 shows DBNull cells in the
    ''' last two columns as "0".
    ''' </summary>
    Private Sub CreateStyleOrder(ByRef DG1 As DataGrid)
        Dim tStyle As New DataGridTableStyle()
        tStyle.MappingName = "Order"

        Dim txtcol_1 As New DataGridTextBoxColumn()
        txtcol_1.HeaderText = "순서" : txtcol_1.MappingName = "순서" : txtcol_1.Width = Int(10 * g_dMulty) : txtcol_1.NullText = ""

        Dim txtcol_2 As New DataGridTextBoxColumn()
        txtcol_2.HeaderText = "상품명" : txtcol_2.MappingName = "상품명" : txtcol_2.Width = Int(100 * g_dMulty) : txtcol_2.NullText = ""

        Dim txtcol_3 As New DataGridTextBoxColumn()
        txtcol_3.HeaderText = "규격" : txtcol_3.MappingName = "규격" : txtcol_3.Width = Int(70 * g_dMulty) : txtcol_3.NullText = 0

        Dim txtcol_4 As New DataGridTextBoxColumn()
        txtcol_4.HeaderText = "수량" : txtcol_4.MappingName = "수량" : txtcol_4.Width = Int(30 * g_dMulty) : txtcol_4.NullText = 0

        tStyle.GridColumnStyles.Add(txtcol_1)
        tStyle.GridColumnStyles.Add(txtcol_2)
        tStyle.GridColumnStyles.Add(txtcol_3)
        tStyle.GridColumnStyles.Add(txtcol_4)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(tStyle)
    End Sub
    ''' <summary>
    ''' Lists the stock of product pcode in each storehouse for g_nOcode; the selected columns fill
    ''' the three dt columns by position. Any reply not starting with "e" fills the grid before the
    ''' style is set, and errors are swallowed.
    ''' </summary>
    Public Sub Load_StorageQty(ByRef DG1 As DataGrid, ByVal pcode As String)
        Dim sqlstr As String
        Dim result As String
        Dim dt As New DataTable("Storage")

        Try
            sqlstr = ""
            sqlstr = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr
            sqlstr += "SELECT i.scode, s.name"
            If OPT_SHOW_INVN_REAL Then
                sqlstr += ", i.qnt"
            Else
                sqlstr += ", 0 as qnt"
            End If
            sqlstr += " FROM invn_real AS i LEFT JOIN storehouse AS s ON i.scode = s.code "
            sqlstr += " WHERE ocode = " & CStr(g_nOcode)

            sqlstr += " AND pcode = '" + Replace(pcode, "'", "''") + "' "


            result = SendDataToServer(sqlstr)

            If result.Substring(0, 1) <> "e" Then
                dt.Columns.Add(New DataColumn("창고코드", GetType(String)))
                dt.Columns.Add(New DataColumn("창 고 명", GetType(String)))
                dt.Columns.Add(New DataColumn("재고", GetType(String)))
                result = result.Substring(1)

                MakeDbGrid(DG1, dt, result)

                CreateStyleStorage(DG1)
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The four selected fields fill the four "Order" columns by position; the reply is handled as
    ''' in Load_StorageQty.
    ''' </summary>
    Public Sub Load_Order_Detail_slave(ByRef DG1 As DataGrid, ByVal ocode As String)
        Dim result As String
        Dim sqlstr As String
        Dim dt As New DataTable("Order")

        Try
            sqlstr = ""
            sqlstr = sqlstr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "4" & vbCr
            sqlstr += "SELECT seq, pname, pnorm, ordqnt FROM ordbook_d "


            sqlstr += " WHERE ordno = '" & Replace(ocode, "'", "''") & "' "


            result = SendDataToServer(sqlstr)

            If result.Substring(0, 1) <> "e" Then
                dt.Columns.Add(New DataColumn("순서", GetType(String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("수량", GetType(String)))

                result = result.Substring(1)

                MakeDbGrid(DG1, dt, result)

                CreateStyleOrder(DG1)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ' 데이타 그리드 - 디자인
    Public Sub DG_Degign(ByRef DG As DataGrid)
        DG.BackColor = Color.White                           '배경색
        DG.ForeColor = Color.Black
        DG.SelectionBackColor = Color.Yellow                 '선택줄 배경색
        DG.SelectionForeColor = Color.Black                  '선택 글자색
        DG.HeaderBackColor = Color.FromArgb(128, 128, 255)   '헤더 배경색  
        DG.HeaderForeColor = Color.White
        DG.GridLineColor = Color.BlueViolet
    End Sub
    ''' <summary>
    ''' sFindSQL is a DataTable.Select filter expression such as "순서 = '3'". The index in dt.Rows of
    ''' the first match is selected and returned, and -1 means an unbound grid or no match. The
    ''' index lines up with the grid only while the bound view is neither sorted nor filtered.
    ''' </summary>
    Public Function GridFindRow(ByVal dgList As System.Windows.Forms.DataGrid, _
            ByVal dt As DataTable, ByVal sFindSQL As String) As Integer

        Dim rowIndex As Integer
        If dgList.DataSource Is Nothing Then Return -1
        Dim targets() As DataRow = dt.Select(sFindSQL)
        If targets.Length > 0 Then

            rowIndex = dt.Rows.IndexOf(targets(0))
            GridSelectRow(dgList, rowIndex)
            Return rowIndex
        Else
            Return -1
        End If

    End Function
    Public Sub GridSelectRow(ByVal dgList As System.Windows.Forms.DataGrid, ByVal rowIndex As Integer)
        If dgList.DataSource Is Nothing Then Exit Sub

        If dgList.CurrentRowIndex >= 0 Then
            dgList.UnSelect(dgList.CurrentRowIndex)
        End If

        ' When rowIndex is already current, the current row first moves to a neighbour so the
        ' assignment below is a real change: current 0 in a 3-row list goes to 1, then back to 0.
        ' A single-row list at 0 is not moved.
        If dgList.CurrentRowIndex = rowIndex Then
            Dim nTotal As Integer = DirectCast(dgList.DataSource, DataTable).Rows.Count
            If dgList.CurrentRowIndex > 0 Then
                dgList.CurrentRowIndex = rowIndex - 1
            ElseIf nTotal > 1 Then
                dgList.CurrentRowIndex = 1
            End If

        End If
        dgList.CurrentRowIndex = rowIndex
        dgList.Select(rowIndex)
    End Sub
End Module
