Option Explicit On

Public Class FrmPopOrder
    Private Const COL_선택 As Integer = 0
    Private Const COL_NO As Integer = 1
    Private Const COL_납품예정일 As Integer = 2
    Private Const COL_주문일자 As Integer = 3
    Private Const COL_주문메모 As Integer = 4


    ''' <summary>
    ''' Holds the order numbers picked when OK is pressed. RowSelect empties and refills it, so it
    ''' reflects only the last OK press. Callers read it through SelData after the dialog returns
    ''' OK.
    ''' </summary>
    Private mSelDatas As New Collection


    ''' <summary>
    ''' SetCustomer fills these fields and Load copies them into the text boxes. The order query
    ''' reads TxtCusCode, so SetCustomer must be called before the form is shown.
    ''' </summary>
    Private m_CustName As String
    Private m_CustCode As String
    ''' <summary>
    ''' Holds the row count of the last load. It is 0 after an empty result, a send error or an
    ''' exception.
    ''' </summary>
    Private m_RowCount As Integer

    Structure DataFields
        Dim Ordno As String
    End Structure

    ''' <summary>
    ''' Returns the form's own collection. Its items are the NO cell values of the checked rows, in
    ''' grid order, and like any VB Collection it is indexed from 1.
    ''' </summary>
    Public ReadOnly Property SelData() As Collection
        Get
            Return Me.mSelDatas
        End Get
    End Property


    ''' <summary>
    ''' Binds an empty styled table first, then queries at once using the current value of DTdate1.
    ''' </summary>
    Private Sub FrmPopOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dSet As New DataSet
        Dim dTable1 As New DataTable("Order")
        Me.TxtCustom.Text = m_CustName
        Me.TxtCusCode.Text = m_CustCode
        Call Initial_Gride_Order(Me.DGOrderBook, dSet, dTable1)
        Call RefreshGrade()

    End Sub

    ''' <summary>
    ''' The column order here must match the COL_ constants, because MouseUp and RowSelect address
    ''' cells by index: 0 is the check mark and 1 is the order number. The table is named "Order" so
    ''' that CreateStyleOrder's MappingName applies to it.
    ''' </summary>
    Private Sub Initial_Gride_Order(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try
            dt.Columns.Add(New DataColumn("S", GetType(String)))
            dt.Columns.Add(New DataColumn("NO", GetType(String)))
            dt.Columns.Add(New DataColumn("납품예정일", GetType(String)))
            dt.Columns.Add(New DataColumn("주문일자", GetType(String)))
            dt.Columns.Add(New DataColumn("주문메모", GetType(String)))
            DG1.DataSource = dt
            ' No empty new row, as on the terminal's grid: RowSelect reads every row of the table.
            dt.DefaultView.AllowNew = False
            Call DG_Degign(DG1)
            Call CreateStyleOrder(DG1)
            ' Clear removes the rows but keeps the columns, so the grid starts empty.
            dt.Clear()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A table style is used only when its MappingName equals the bound table's name. The
    ''' TableStyles are cleared first, so each reload replaces the style instead of adding a
    ''' duplicate.
    ''' </summary>
    Private Sub CreateStyleOrder(ByRef DG1 As DataGrid)
        Dim TableStyle As New DataGridTableStyle


        Dim TextCol As DataGridTextBoxColumn
        Dim TextCol1 As DataGridTextBoxColumn
        Dim TextCol2 As DataGridTextBoxColumn
        Dim TextCol3 As DataGridTextBoxColumn
        Dim TextCol4 As DataGridTextBoxColumn


        '***************************************
        '*  Table : Ordbook_m
        '***************************************

        TableStyle.MappingName = "Order"

        '선택
        TextCol = New DataGridTextBoxColumn()
        TextCol.HeaderText = "S"
        TextCol.MappingName = "S"
        ' Widths are scaled by g_dMulty and truncated by Int. With 1.25, for example, 12 gives 15,
        ' 22 gives 27.5 and becomes 27, and 70 gives 87.5 and becomes 87.
        TextCol.Width = CInt(Int(12 * g_dMulty))
        TextCol.NullText = ""

        'NO
        TextCol1 = New DataGridTextBoxColumn()
        TextCol1.HeaderText = "NO"
        TextCol1.MappingName = "NO"
        TextCol1.Width = CInt(Int(22 * g_dMulty))
        TextCol1.NullText = ""

        ' 납품예정일
        TextCol2 = New DataGridTextBoxColumn()
        TextCol2.HeaderText = "납품예정일"
        TextCol2.MappingName = "납품예정일"
        TextCol2.Width = CInt(Int(70 * g_dMulty))
        TextCol2.NullText = ""

        '주문일자
        TextCol3 = New DataGridTextBoxColumn()
        TextCol3.HeaderText = "주문일자"
        TextCol3.MappingName = "주문일자"

        TextCol3.Width = CInt(Int(70 * g_dMulty))
        TextCol3.NullText = ""

        '주문메모
        TextCol4 = New DataGridTextBoxColumn()
        TextCol4.HeaderText = "주문메모"
        TextCol4.MappingName = "주문메모"
        TextCol4.Width = CInt(Int(70 * g_dMulty))
        TextCol4.NullText = ""

        TableStyle.GridColumnStyles.Add(TextCol)
        TableStyle.GridColumnStyles.Add(TextCol1)
        TableStyle.GridColumnStyles.Add(TextCol2)
        TableStyle.GridColumnStyles.Add(TextCol3)
        TableStyle.GridColumnStyles.Add(TextCol4)
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle)      'dg setting

    End Sub

    Public Sub SetCustomer(ByVal CustName As String, ByVal CustCode As String)

        m_CustName = CustName
        m_CustCode = CustCode


    End Sub

    ''' <summary>
    ''' Scans every row of the bound table. Only the exact text "√" in column 0 counts as checked,
    ''' and each checked row adds its column 1 value. Returns True only if at least one row was
    ''' added.
    ''' </summary>
    Private Function RowSelect() As Boolean

        Dim bSelect As Boolean = False

        Dim i As Integer
        '선택된것들
        mSelDatas.Clear()
        i = 0
        For i = 0 To CType(Me.DGOrderBook.DataSource, DataTable).Rows.Count - 1
            If Me.DGOrderBook.Item(i, 0) = "√" Then
                mSelDatas.Add(DGOrderBook.Item(i, 1))
            End If
        Next i
        If mSelDatas.Count > 0 Then
            bSelect = True
        End If
        Return bSelect

    End Function

    Private Sub DGOrderBook_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGOrderBook.MouseUp

        Dim HitP As DataGrid.HitTestInfo
        Dim iRow As Integer
        Dim iCol As Integer

        HitP = Me.DGOrderBook.HitTest(e.X, e.Y)

        ' HitTest only confirms that the click landed on a cell. The row and column that get
        ' toggled are those of CurrentCell.
        If HitP.Type = DataGrid.HitTestType.Cell Then
            iRow = Me.DGOrderBook.CurrentCell.RowNumber
            iCol = Me.DGOrderBook.CurrentCell.ColumnNumber

            Try
                If iRow > -1 Then
                    ' Only the selection column reacts; clicks on other columns change nothing.
                    Select Case iCol
                        Case COL_선택
                            ' An empty cell becomes "√" and any other value becomes empty, so a
                            ' second click undoes the first.
                            If Me.DGOrderBook.Item(iRow, COL_선택).ToString = "" Then
                                Me.DGOrderBook.Item(iRow, COL_선택) = "√"
                            Else
                                Me.DGOrderBook.Item(iRow, COL_선택) = ""
                            End If
                    End Select

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, g_sProjectName)
            End Try
        End If

    End Sub

    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        ' Reloads using the customer code and the date currently set in DTdate1.
        Call RefreshGrade()
    End Sub

    Private Sub btnCclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The dialog ends as OK only if some row is checked. Otherwise the caller gets Cancel, the
        ' same result as the close button.
        If RowSelect() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

    Private Sub RefreshGrade()
        Cursor.Current = Cursors.WaitCursor

        m_RowCount = 0
        ' Load_Search_Order catches its own exceptions and returns 0 on every failure path, so
        ' m_RowCount is 0 after any failed load.
        m_RowCount = Load_Search_Order(Me.DGOrderBook)

        Cursor.Current = Cursors.Default

    End Sub

    '수주 테이블 조회
    Private Function Load_Search_Order(ByRef DG1 As DataGrid) As Integer

        Dim sRtString As String
        Dim sSql As String
        Dim dSet As New DataSet
        Dim dTable1 As New DataTable("Order")

        ' The request's first line holds the login ID, the user code and two fixed fields,
        ' separated by tabs and ended by vbCr; the SQL follows it. In the reply, a leading "e"
        ' means an error and exactly "s" means no rows. Anything else has its first character
        ' dropped, and MakeDbGrid parses the rest into dTable1.
        Load_Search_Order = 0

        Try
            sSql = ""
            sSql &= g_sLogginID & ControlChars.Tab & g_sUsercode & vbTab & "002" & vbTab & "19" & vbCr

            ' The empty literal fills the S column, so every loaded row starts unchecked. The
            ' selected fields follow the table's column order.
            sSql = sSql & "SELECT '', ordno, deldate, orddate, bigo "
            sSql = sSql & "  FROM ordbook_m "
            sSql = sSql & " WHERE ocode = " & g_nOcode
            sSql = sSql & " AND part = 1 "
            ' Single quotes in the customer code are doubled so the SQL string literal stays
            ' closed.
            sSql = sSql & " AND ccode = '" & Replace(Me.TxtCusCode.Text, "'", "''") & "'"
            sSql = sSql & " AND deldate = '" & DataFormatChange(Me.DTdate1.Value.ToShortDateString) & "' "

            sRtString = SendDataToServer(sSql)

            If sRtString.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Load_Search_Order = 0
                Exit Function
            ElseIf sRtString = "s" Then

                ' When there are no rows, a fresh empty table is bound, which clears the previous
                ' rows, and the function returns 0.
                Call Initial_Gride_Order(Me.DGOrderBook, dSet, dTable1)
                Exit Function

            Else
                dTable1.Columns.Add(New DataColumn("S", GetType(String)))
                dTable1.Columns.Add(New DataColumn("NO", GetType(String)))
                dTable1.Columns.Add(New DataColumn("납품예정일", GetType(String)))
                dTable1.Columns.Add(New DataColumn("주문일자", GetType(String)))
                dTable1.Columns.Add(New DataColumn("주문메모", GetType(String)))

                sRtString = sRtString.Substring(1)
                Call MakeDbGrid(Me.DGOrderBook, dTable1, sRtString)  'DB Grid 만들기

                DG1.DataSource = dTable1
                ' Applies the same no-new-row rule as the initial table, since RowSelect reads
                ' every table row.
                dTable1.DefaultView.AllowNew = False
                Call DG_Degign(DG1)        '디비그리드 디자인
                Call CreateStyleOrder(DG1)     '그리드 스타일 생성

                Load_Search_Order = dTable1.Rows.Count()
                Exit Function

            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
            Load_Search_Order = 0
            Exit Function
        Finally
            ' Runs on every exit, including Exit Function, so the cursor is always restored.
            Cursor.Current = Cursors.Default
        End Try

    End Function

    '최종 주문 거새처로 날짜 설정 후 조회
    Private Sub BtnLastOrderDt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLastOrderDt.Click

        Dim sRtString As String
        Dim sSql As String
        Dim dtDelDate As Date


        Try

            ' Looks up the deldate of the order with the highest ordno for this customer, sets
            ' DTdate1 to it, and reloads. MAX picks by order number, not by date.
            sSql = ""
            sSql &= g_sLogginID & ControlChars.Tab & g_sUsercode & vbTab & "002" & vbTab & "19" & vbCr

            sSql = sSql & "SELECT deldate "
            sSql = sSql & "  FROM ordbook_m "
            sSql = sSql & " WHERE ordno = (SELECT MAX(ordno) FROM ordbook_m WHERE ocode = " & g_nOcode & " AND PART = 1 "
            sSql = sSql & "                  AND ccode = '" & Replace(Me.TxtCusCode.Text, "'", "''") & "') "

            sRtString = SendDataToServer(sSql)

            If sRtString.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Exit Sub
            ElseIf sRtString <> "s" Then
                ' The reply is expected to carry a single value after the status character. A
                ' trailing vbCr is cut off so CDate sees only the date text.
                sRtString = sRtString.Substring(1)  ' 첫번째 바이트 제거
                If Strings.Right(sRtString, 1) = vbCr Then
                    sRtString = Strings.Left(sRtString, Len(sRtString) - 1)
                End If

                ' If the text is not a date, CDate throws, the Catch block shows the message, and
                ' DTdate1 keeps its value.
                Me.DTdate1.Value = CDate(sRtString)

                Call RefreshGrade()
            Else
                ' An exact "s" reply means this customer has no matching order.
                MyMsgBox("등록된 주문이 없습니다. ", "")
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Sub

End Class
