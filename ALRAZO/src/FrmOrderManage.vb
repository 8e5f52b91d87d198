Option Explicit On

Public Class FrmOrderManage

    ' 주문내역 그리드
    Private Const COL_선택 As Integer = 0
    ''' <summary>
    ''' These indexes must follow the column order that OrderReset adds and CreateStyleOrder styles,
    ''' because every DGMain.Item(row, col) call in IntProduct, DGMain_Click, BtnSend_Click and
    ''' SendData addresses cells by position within that table style.
    ''' </summary>
    Private Const COL_순번 As Integer = 1
    Private Const COL_상품명 As Integer = 2
    Private Const COL_규격 As Integer = 3
    Private Const COL_주문 As Integer = 4
    Private Const COL_출고 As Integer = 5
    Private Const COL_잔량 As Integer = 6
    Private Const COL_상품코드 As Integer = 7
    Private Const COL_단가 As Integer = 8
    Private Const COL_SEQ As Integer = 9
    Private Const COL_비고 As Integer = 10
    ''' <summary>
    ''' Holds the number of rows loaded into DGMain; IntProduct, BtnChk_Click, BtnSend_Click and
    ''' SendData use it as their loop bound, so it is reset whenever DGMain gets a new table.
    ''' </summary>
    Private m_RowCount As Integer

    ' 주문내역(리스트) 그리드
    Private Const COL_LIST_주문번호 As Integer = 0
    ''' <summary>
    ''' Positions of the columns that Load_OrderList fills and CreateStyleOrderList styles;
    ''' btnOrdListSelect_Click reads DGOrdList cells by these indexes to copy one order into DGMain.
    ''' </summary>
    Private Const COL_LIST_주문일자 As Integer = 1
    Private Const COL_LIST_납품예정일 As Integer = 2
    Private Const COL_LIST_거래처명 As Integer = 3
    Private Const COL_LIST_주문메모 As Integer = 4
    Private Const COL_LIST_상품명 As Integer = 5
    Private Const COL_LIST_규격 As Integer = 6
    Private Const COL_LIST_수량 As Integer = 7
    Private Const COL_LIST_단가 As Integer = 8
    Private Const COL_LIST_상품코드 As Integer = 9
    Private Const COL_LIST_거래처코드 As Integer = 10
    Private Const COL_LIST_SEQ As Integer = 11
    ''' <summary>
    ''' Counts the rows Load_OrderList put into DGOrdList; btnOrdListSelect_Click loops to it, and
    ''' MenuItem4_Click clears the list table only when it is above zero.
    ''' </summary>
    Private m_ListRowCount As Integer

    ' 상품내역 그리드
    Private Const COL_코드2 As Integer = 0
    ''' <summary>
    ''' Positions of the Product table columns in the order Load_Product adds them and
    ''' CreateStyleProduct styles them.
    ''' </summary>
    Private Const COL_상품명2 As Integer = 1
    Private Const COL_규격2 As Integer = 2
    Private Const COL_매입단가2 As Integer = 3
    Private Const COL_매출단가2 As Integer = 4

    ''' <summary>
    ''' Prepares the form in a fixed order: the combos are filled from the server, DGMain gets an
    ''' empty Order grid, and the order/purchase selector gets its two fixed entries.
    ''' </summary>
    Private Sub FrmOrderManage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim dt As New DataTable("Order")

        ' The main panel is placed at the shared g_iOSX/g_iOSY offset, which pnlProduct and
        ' pnlOrdList also use so the overlay panels cover the same area.
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)

        ' ----------------------------------------------------------------------------
        ' 사업장 콤보박스에 추가
        ' 장치에 있는 업무선택 리스트는 무시
        ' ----------------------------------------------------------------------------
        LoadOffice()
        ' The store combo is filled the same way as the office combo; SendData later reads the
        ' store code back out of the selected text, so both must be loaded before anything is
        ' sent.
        Load_Storage_Store()

        ' Binds DGMain to an empty table named "Order" so the grid shows its headers before any
        ' search; the name must match the MappingName set in CreateStyleOrder.
        OrderReset(DGMain, ds, dt)

        ' The item order matters: index 0 and index 1 drive iPart in the search queries, sType in
        ' SendData and the buy/sell kind in FindCustomer.
        CmbGubun.Items.Clear()
        CmbGubun.Items.Add("수주")
        CmbGubun.Items.Add("발주")
        CmbGubun.SelectedIndex = 0

        TxtCustom.Focus()

        ' The form is shown explicitly and the cursor restored once the server round trips above
        ' have finished.
        Me.Show()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks the server for up to 50 storehouses with code above zero and loads them into CmbStore
    ''' as "code name" strings, which SendData later parses for the store code.
    ''' </summary>
    Private Sub Load_Storage_Store()
        Dim arrMsg() As String
        Dim i As Integer
        Dim sTmp As String
        Dim sResult As String

        Try
            sTmp = ""
            ' Request header is login ID, user code and two fixed fields, all tab separated,
            ' ending in vbCr; the SQL text follows it in the same string, as in the other requests
            ' here.
            sTmp = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            sTmp = sTmp & "SELECT code, name "
            sTmp = sTmp & " FROM storehouse "
            sTmp = sTmp & " WHERE code > 0 "
            sTmp = sTmp & " LIMIT 50 "

            sResult = SendDataToServer(sTmp)

            ' A response starting with "e" means failure; otherwise its first character is a
            ' status marker and is dropped before the rows are split. An empty response makes
            ' Substring raise, which lands in the Catch.
            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                CmbStore.Items.Clear()

                arrMsg = sResult.Split(vbCr)

                ' The last split element is skipped, since it is empty when the response ends with
                ' vbCr.
                For i = 0 To arrMsg.Length - 2
                    ' Tabs between code and name become spaces, so an item reads like "2 본창고" and
                    ' the code can be taken from the text before the first space.
                    CmbStore.Items.Add(Replace(arrMsg(i), vbTab, " "))
                Next
            Else
                MyMsgBox("창고데이타가 로드되지 못했습니다." & vbCrLf _
                          & " 종료후 다시 시작해 주십시요.", "")
            End If
            ' Selects the first store; with an empty list this assignment raises and the Catch
            ' message is shown.
            CmbStore.SelectedIndex = 0
        Catch exp As Exception
            MyMsgBox("창고데이터 로드 실패", "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Gives the passed table the eleven Order columns, binds it to the grid, applies the layout
    ''' and the Order style, then empties it, leaving a blank grid with headers. Any exception is
    ''' swallowed, so a failed call leaves the grid as it was.
    ''' </summary>
    Private Sub OrderReset(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try
            dt.Columns.Add(New DataColumn("S", GetType(String)))
            dt.Columns.Add(New DataColumn("NO", GetType(String)))
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("주문", GetType(String)))
            dt.Columns.Add(New DataColumn("출고", GetType(String)))
            dt.Columns.Add(New DataColumn("잔량", GetType(String)))
            dt.Columns.Add(New DataColumn("상품코드", GetType(String)))
            dt.Columns.Add(New DataColumn("단가", GetType(String)))
            dt.Columns.Add(New DataColumn("SEQ", GetType(String)))
            dt.Columns.Add(New DataColumn("비고", GetType(String)))

            ' The table is bound before NoNewRow, DG_Degign and CreateStyleOrder run, so those
            ' calls work against the table the grid already shows.
            DG1.DataSource = dt
            NoNewRow(dt)

            DG_Degign(DG1)
            CreateStyleOrder(DG1)
            ' Clear removes rows only; the column schema stays so rows can be added later.
            dt.Clear()
        Catch exp As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the single table style for the Order table: eleven text columns whose widths scale
    ''' with g_dMulty, with the last four set to width zero.
    ''' </summary>
    Private Sub CreateStyleOrder(ByRef DG1 As DataGrid)
        Dim ts1 As New DataGridTableStyle
        ' A DataGrid applies a table style only to a table whose TableName equals MappingName, so
        ' this must stay "Order" to match the tables built in OrderReset, Load_Search_Order and
        ' btnOrdListSelect_Click.
        ts1.MappingName = "Order"

        Dim TextCol0 As DataGridTextBoxColumn
        TextCol0 = New DataGridTextBoxColumn
        TextCol0.HeaderText = "S"
        TextCol0.MappingName = "S"
        ' Widths are the base size times g_dMulty, truncated by Int; for example with g_dMulty =
        ' 1.5 this column is 18 pixels wide.
        TextCol0.Width = CInt(Int(12 * g_dMulty))
        TextCol0.NullText = ""

        Dim TextCol1 As DataGridTextBoxColumn
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "NO"
        TextCol1.MappingName = "NO"
        TextCol1.Width = CInt(Int(22 * g_dMulty))
        TextCol1.NullText = ""

        Dim TextCol2 As DataGridTextBoxColumn
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "상품명"
        TextCol2.MappingName = "상품명"
        TextCol2.Width = CInt(Int(70 * g_dMulty))
        TextCol2.NullText = ""

        Dim TextCol3 As DataGridTextBoxColumn
        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "규격"
        TextCol3.MappingName = "규격"
        TextCol3.Width = CInt(Int(35 * g_dMulty))
        TextCol3.NullText = ""

        Dim TextCol4 As DataGridTextBoxColumn
        TextCol4 = New DataGridTextBoxColumn
        TextCol4.HeaderText = "주문"
        TextCol4.MappingName = "주문"
        TextCol4.Width = CInt(Int(35 * g_dMulty))
        TextCol4.NullText = ""

        Dim TextCol5 As DataGridTextBoxColumn
        TextCol5 = New DataGridTextBoxColumn
        TextCol5.HeaderText = "출고"
        TextCol5.MappingName = "출고"
        TextCol5.Width = CInt(Int(35 * g_dMulty))
        TextCol5.NullText = ""

        Dim TextCol6 As DataGridTextBoxColumn
        TextCol6 = New DataGridTextBoxColumn
        TextCol6.HeaderText = "잔량"
        TextCol6.MappingName = "잔량"
        TextCol6.Width = CInt(Int(35 * g_dMulty))
        TextCol6.NullText = ""

        Dim TextCol7 As DataGridTextBoxColumn
        TextCol7 = New DataGridTextBoxColumn
        TextCol7.HeaderText = "상품코드"
        TextCol7.MappingName = "상품코드"
        ' Product code, unit price, SEQ and memo get width zero, so they are hidden from view but
        ' stay in the bound table, where IntProduct and SendData read them by index.
        TextCol7.Width = CInt(Int(0 * g_dMulty))
        TextCol7.NullText = ""

        Dim TextCol8 As DataGridTextBoxColumn
        TextCol8 = New DataGridTextBoxColumn
        TextCol8.HeaderText = "단가"
        TextCol8.MappingName = "단가"
        TextCol8.Width = CInt(Int(0 * g_dMulty))
        TextCol8.NullText = ""

        Dim TextCol9 As DataGridTextBoxColumn
        TextCol9 = New DataGridTextBoxColumn
        TextCol9.HeaderText = "SEQ"
        TextCol9.MappingName = "SEQ"
        TextCol9.Width = CInt(Int(0 * g_dMulty))
        TextCol9.NullText = ""

        Dim TextCol10 As DataGridTextBoxColumn
        TextCol10 = New DataGridTextBoxColumn
        TextCol10.HeaderText = "비고"
        TextCol10.MappingName = "비고"
        TextCol10.Width = CInt(Int(0 * g_dMulty))
        TextCol10.NullText = ""

        ' Columns are added in the same order as the COL_ constants; changing this order changes
        ' what every positional Item access reads.
        ts1.GridColumnStyles.Add(TextCol0)
        ts1.GridColumnStyles.Add(TextCol1)
        ts1.GridColumnStyles.Add(TextCol2)
        ts1.GridColumnStyles.Add(TextCol3)
        ts1.GridColumnStyles.Add(TextCol4)
        ts1.GridColumnStyles.Add(TextCol5)
        ts1.GridColumnStyles.Add(TextCol6)
        ts1.GridColumnStyles.Add(TextCol7)
        ts1.GridColumnStyles.Add(TextCol8)
        ts1.GridColumnStyles.Add(TextCol9)
        ts1.GridColumnStyles.Add(TextCol10)
        ' Existing styles are removed first so that repeated calls leave exactly one style for the
        ' Order table.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)
    End Sub

    ''' <summary>
    ''' Same request and parsing pattern as Load_Storage_Store, but for the office table; the
    ''' resulting "code name" items feed the office code into both search queries and SendData.
    ''' </summary>
    Private Sub LoadOffice()
        Dim i As Integer
        Dim arrMsg() As String
        Dim sTmp As String
        Dim sResult As String

        Try
            sTmp = ""
            sTmp = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            sTmp = sTmp & "SELECT code, compname "
            sTmp = sTmp & " FROM office "
            sTmp = sTmp & " WHERE code > 0 "
            sTmp = sTmp & " LIMIT 50 "

            sResult = SendDataToServer(sTmp)

            If sResult.Substring(0, 1) <> "e" Then
                sResult = sResult.Substring(1)
                CmbOffice.Items.Clear()

                arrMsg = sResult.Split(vbCr)

                For i = 0 To arrMsg.Length - 2
                    CmbOffice.Items.Add(Replace(arrMsg(i), vbTab, " "))
                Next
            Else
                MyMsgBox("사업장 데이타가 로드되지 못했습니다." & vbCrLf _
                          & " 종료후 다시 시작해 주십시요.", "")
            End If
            ' Selects the first office, so a later search uses that office code unless the user
            ' picks another one.
            CmbOffice.SelectedIndex = 0
        Catch exp As Exception
            MyMsgBox("사업장 데이터 로드 실패", "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reloads DGMain from the server and stores its row count in m_RowCount; the value drops to 0
    ''' when the load fails, so the row loops run no passes.
    ''' </summary>
    Private Sub RefreshGrade()
        Cursor.Current = Cursors.WaitCursor

        m_RowCount = 0
        m_RowCount = Load_Search_Order(DGMain)

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Queries up to 50 order lines for the selected office, order kind, delivery date and
    ''' customer, turns each tab-separated line into an Order row and binds the result to DG1.
    ''' Returns the number of rows, or 0 when nothing was loaded or an error occurred.
    ''' </summary>
    Private Function Load_Search_Order(ByRef DG1 As DataGrid) As Integer
        Dim ds As New DataSet
        Dim row As DataRow
        Dim dt As New DataTable("Order")
        Dim i As Integer
        Dim arrMsg() As String
        Dim arrData() As String
        Dim strSort As String = "m.orddate"
        Dim dQnt As Double = 0
        Dim iPart As Integer
        Dim iOcode As Integer
        Dim sTmp As String
        Dim sResult As String
        Dim isnull As Boolean
        Dim iCount As Integer
        Dim x As Integer

        ' 수주 (index 0) selects part 1 and 발주 (index 1) selects part 0; this mapping is the reverse
        ' of the sType that SendData sends.
        If CmbGubun.SelectedIndex = 0 Then
            iPart = 1
        ElseIf CmbGubun.SelectedIndex = 1 Then
            iPart = 0
        End If

        ' The office code is the number before the first space of the combo text: for "3 본사",
        ' InStr gives 2, Left keeps "3 " and Val yields 3. Text without a space gives InStr 0, an
        ' empty Left and code 0.
        x = InStr(CStr(CmbOffice.SelectedItem), " ")
        iOcode = CInt(Val(Strings.Left(CStr(CmbOffice.SelectedItem), x)))

        Try
            sTmp = ""
            sTmp = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "19" & vbCr

            sTmp = sTmp & "SELECT "
            sTmp = sTmp & "m.orddate "                                   ',주문일자
            sTmp = sTmp & ",m.ordno "                                    ',주문번호
            sTmp = sTmp & ",m.deldate "                                  ',출고(납품)일자
            sTmp = sTmp & ",c.compalias "                                ',거래처명약자
            sTmp = sTmp & ",m.bigo As mbigo "                            ',주문메모
            sTmp = sTmp & ",d.pname "                                    ',상품명
            sTmp = sTmp & ",d.pnorm "                                    ',규격
            sTmp = sTmp & ",d.ordqnt "                                   ',주문수량
            sTmp = sTmp & ",p.unit "                                     ',단위
            sTmp = sTmp & ",d.deltype "                                  ',출고구분(단가구분)
            sTmp = sTmp & ",d.price "                                    ',출고단가
            sTmp = sTmp & ",11 "                                   ',출고수량(->1)
            sTmp = sTmp & ",d.dealdate "                               ',거래일자
            sTmp = sTmp & ",13 "                                   ',잔량
            sTmp = sTmp & ",d.bigo AS dbigo "                            ',상세비고
            sTmp = sTmp & ",d.delqnt "                                   ',출고수량
            sTmp = sTmp & ",p.code AS pcode "                            ',상품코드
            sTmp = sTmp & ",d.seq "                                      ',seq
            sTmp = sTmp & ",d.parentseq "                                ',부모seq
            sTmp = sTmp & " FROM ordbook_m AS m, ordbook_d AS d, customer AS c, product_m AS p "
            ' The four tables are joined on customer code, order number and product code; only
            ' order lines with deltype 0 are listed, sorted by order date, order number, parent
            ' seq and seq.
            sTmp = sTmp & " WHERE m.ccode = c.code AND m.ordno = d.ordno AND d.pcode = p.code"
            sTmp = sTmp & " AND m.ocode = " & CStr(iOcode)
            sTmp = sTmp & " AND m.part = " & CStr(iPart)
            ' Only orders whose delivery date equals DTdate1 are listed; the date text goes
            ' through DataFormatChange before it is put in the query.
            sTmp = sTmp & " AND m.deldate = '" & DataFormatChange(DTdate1.Value.ToShortDateString) & "' "
            ' The customer code is put into a quoted literal, so any single quote in it is doubled
            ' first.
            sTmp = sTmp & " AND m.ccode = '" & Replace(TxtCusCode.Text, "'", "''") & "'"
            sTmp = sTmp & " and d.deltype IN (0)"
            sTmp = sTmp & " ORDER BY m.orddate, m.ordno, d.parentseq, d.seq"
            sTmp = sTmp & " LIMIT 50 "

            sResult = SendDataToServer(sTmp)

            If sResult.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            End If

            ' A response of exactly "s" carries no rows; dt then keeps no columns and the
            ' OrderReset call below turns it into an empty Order grid.
            If sResult <> "s" Then
                dt.Columns.Add(New DataColumn("S", GetType(String)))
                dt.Columns.Add(New DataColumn("NO", GetType(String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("주문", GetType(String)))
                dt.Columns.Add(New DataColumn("출고", GetType(String)))
                dt.Columns.Add(New DataColumn("잔량", GetType(String)))
                dt.Columns.Add(New DataColumn("상품코드", GetType(String)))
                dt.Columns.Add(New DataColumn("단가", GetType(String)))
                dt.Columns.Add(New DataColumn("SEQ", GetType(String)))
                dt.Columns.Add(New DataColumn("비고", GetType(String)))

                sResult = sResult.Substring(1)

                ' One trailing vbCr is removed so the split does not produce an empty last line.
                If Strings.Right(sResult, 1) = vbCr Then
                    sResult = Strings.Left(sResult, Len(sResult) - 1)
                End If
                arrMsg = sResult.Split(vbCr)

                For Each temp1 As String In arrMsg
                    arrData = temp1.Split(vbTab)
                    ' The first line with fewer than 9 tab fields ends the loop, so any lines
                    ' after it are not added either.
                    If arrData.Length < 9 Then
                        Exit For
                    End If
                    row = dt.NewRow
                    If arrData(17) = arrData(18) Or Val(arrData(18)) = 0 Then
                        isnull = False
                        dQnt = Val(arrData(7))
                    Else
                        isnull = True
                        dQnt -= Val(arrData(15))
                    End If
                    row.Item(COL_선택) = ""
                    ' Split returns Strings, which are never DBNull, so each IIf copies the field
                    ' text; fields are read by their position in the SELECT list, so NO receives
                    ' the order number, field 1, and not the order date.
                    row.Item(1) = IIf(IsDBNull(arrData.GetValue(1)), "", arrData.GetValue(1))  'No
                    row.Item(2) = IIf(IsDBNull(arrData.GetValue(5)), "", arrData.GetValue(5))  '상품명
                    row.Item(3) = IIf(IsDBNull(arrData.GetValue(6)), "", arrData.GetValue(6))  '규격
                    row.Item(COL_주문) = IIf(IsDBNull(arrData.GetValue(7)), "", arrData.GetValue(7))  '주문수량
                    ' Shipped starts blank and remaining starts equal to the ordered quantity
                    ' (field 7); IntProduct and DGMain_Click then move quantity from remaining to
                    ' shipped.
                    row.Item(COL_출고) = ""   '출고수량
                    row.Item(COL_잔량) = IIf(IsDBNull(arrData.GetValue(7)), 0, arrData.GetValue(7)) '잔량
                    row.Item(COL_상품코드) = IIf(IsDBNull(arrData.GetValue(16)), "", arrData.GetValue(16)) '상품코드
                    row.Item(COL_단가) = IIf(IsDBNull(arrData.GetValue(10)), "", arrData.GetValue(10)) '단가
                    row.Item(COL_SEQ) = IIf(IsDBNull(arrData.GetValue(17)), "", arrData.GetValue(17))    'SEQ
                    ' The memo comes from the order line's note (field 14), not from the order
                    ' header memo in field 4.
                    row.Item(COL_비고) = IIf(IsDBNull(arrData.GetValue(14)), "", arrData.GetValue(14))    '비고
                    dQnt = 0
                    dt.Rows.Add(row)
                Next temp1
                DG1.DataSource = dt
                NoNewRow(dt)
                DG_Degign(DG1)
                CreateStyleOrder(DG1)

                iCount = dt.Rows.Count
            End If

            ' When rows were loaded, dt already has a column named S, so OrderReset's first Add
            ' raises inside its own Try and the filled grid is left untouched; when no rows came
            ' back, this call supplies the empty grid.
            OrderReset(DGMain, ds, dt)
        Catch exp As Exception
            MyMsgBox("주문내역 그리드 표시 오류", "")
        End Try

        ' iCount stays 0 on the error, empty or exception paths, which RefreshGrade copies into
        ' m_RowCount.
        Return iCount
    End Function

    ''' <summary>
    ''' Clears both the customer name and code, so BtnSelect_Click refuses to search until a
    ''' customer is found again.
    ''' </summary>
    Private Sub BtnTxtClear3_Click(sender As System.Object, e As System.EventArgs) Handles BtnTxtClear3.Click
        TxtCustom.Text = ""
        TxtCusCode.Text = ""
        TxtCustom.Focus()
    End Sub

    ''' <summary>
    ''' A customer code is needed because the order query filters on it; after loading, PnlSelect is
    ''' shown briefly as feedback.
    ''' </summary>
    Private Sub BtnSelect_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect.Click
        If TxtCusCode.Text = "" Then
            MyMsgBox("거래처를 먼저 검색하세요.", "")
            TxtCustom.Focus()
            Exit Sub
        End If

        RefreshGrade()  '주문내역 그리드
        MessageSelect()
    End Sub

    ''' <summary>
    ''' Shows PnlSelect and starts Timer1; Timer1_Tick hides the panel and stops the timer on its
    ''' first tick, so the panel stays up for g_nTimerTime milliseconds.
    ''' </summary>
    Private Sub MessageSelect()
        Try
            PnlSelect.Location = New Point(CInt(Int(50 * g_dMulty)), CInt(Int(114 * g_dMulty)))
            PnlSelect.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch exp As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Runs the customer search in FrmCustFind and copies the chosen code and name into the text
    ''' boxes, or clears both and puts focus back on the name box. The dialog object is disposed at
    ''' the end either way.
    ''' </summary>
    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)
        Dim sCust As FrmCustFind
        Dim iBSTmp As Integer
        Dim enmBS As enmBuySellGubun2
        sCust = New FrmCustFind

        ' The order kind selects the customer kind: 수주 searches BSG2_매출 and 발주 searches BSG2_매입.
        If CmbGubun.SelectedIndex = 0 Then
            enmBS = enmBuySellGubun2.BSG2_매출
        ElseIf CmbGubun.SelectedIndex = 1 Then
            enmBS = enmBuySellGubun2.BSG2_매입
        End If

        iBSTmp = CInt(enmBS)

        ' The selection dialog opens only when FindData returns more than one match; with one
        ' match or none, the outcome depends on whatever DialogResult sCust already holds.
        If sCust.FindData(sFindText, iBSTmp, sChoSung) > 1 Then
            sCust.ShowDialog()
        End If

        If sCust.DialogResult = DialogResult.OK Then
            TxtCusCode.Text = sCust.SelData.CustCode
            TxtCustom.Text = sCust.SelData.CustName
        Else
            TxtCusCode.Text = ""
            TxtCustom.Text = ""
            TxtCustom.Focus()
        End If
        sCust.Dispose()
    End Sub

    ''' <summary>
    ''' Searches with the typed name text and an empty second argument to FindCustomer.
    ''' </summary>
    Private Sub BtnCusSelect_Click(sender As System.Object, e As System.EventArgs) Handles BtnCusSelect.Click
        FindCustomer(TxtCustom.Text, "")
    End Sub

    Private Sub BtnTxtClear4_Click(sender As System.Object, e As System.EventArgs) Handles BtnTxtClear4.Click
        TxtProduct.Text = ""
        TxtProCode.Text = ""
        TxtProduct.Focus()
    End Sub

    ''' <summary>
    ''' Searches products by the typed text; more than one hit opens the picker panel, none shows a
    ''' message, and a single hit is taken straight into the product fields.
    ''' </summary>
    Private Sub BtnProSelect_Click(sender As System.Object, e As System.EventArgs) Handles BtnProSelect.Click
        Dim iCnt As Integer

        iCnt = Load_Product(DGProduct, TxtProduct.Text)
        ' Load_Product also returns 0 on a server error or exception, which then shows the same
        ' "no products found" message.
        If iCnt > 1 Then
            pnlProduct.Location = New Point(g_iOSX, g_iOSY)
            pnlProduct.Visible = True
        ElseIf iCnt = 0 Then
            MyMsgBox("검색된 상품이 없습니다", "")
            Exit Sub
        ElseIf DGProduct.Item(0, 0).ToString = "" Then
            MyMsgBox("먼저 상품을 검색해 주십시요", "")
            TxtProduct.Text = ""
            TxtProduct.Focus()
        Else
            TxtProCode.Text = DGProduct.Item(0, 0).ToString
            TxtProduct.Text = DGProduct.Item(0, 1).ToString

            ' With ChkAutoSave checked, a single match is applied at once to the order grid,
            ' without pressing BtnInt.
            If ChkAutoSave.Checked Then IntProduct()

        End If

    End Sub

    ''' <summary>
    ''' Queries up to 50 products with their buy and sell prices for the office in g_nOcode,
    ''' optionally filtered by the search text, and binds them to DG1 as a "Product" table. Returns
    ''' the row count, or 0 on failure or no match.
    ''' </summary>
    Private Function Load_Product(ByRef DG1 As DataGrid, ByRef sproduct As String) As Integer
        Dim dt As New DataTable("Product")
        Dim i As Integer
        Dim arrMsg() As String
        Dim arrRow() As String
        Dim ds As DataSet
        Dim row As DataRow
        Dim iCount As Integer = 0
        Dim arrsize As Integer
        Dim sTmp As String
        Dim sResult As String

        ' The search text is placed inside quoted SQL literals without escaping, so a single quote
        ' is refused before any request is built.
        If sproduct.IndexOf("'") >= 0 Then
            MyMsgBox("검색어에 작은 따옴표(')를 사용할 수 없습니다.", "")
            Return 0
        End If

        Try
            sTmp = ""
            sTmp = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr

            sTmp = sTmp & " SELECT m.code, m.name, m.norm, d.buyprice, d.saleprice "
            sTmp = sTmp & " FROM product_m as m LEFT JOIN product_d as d ON m.code = d.pcode "
            ' This query filters on the global g_nOcode, not on the office chosen in CmbOffice.
            sTmp = sTmp & " WHERE d.ocode = " & CStr(g_nOcode)

            If Trim(sproduct) <> "" Then
                ' A non-blank search text matches a partial product name or an exact value in any
                ' of the six barcode columns; a blank text lists products without a name or
                ' barcode filter.
                sTmp = sTmp & " AND (m.name like '%" & sproduct & "%'"
                sTmp = sTmp & " OR m.bcode = '" & sproduct & "'"
                sTmp = sTmp & " OR m.bcode2 = '" & sproduct & "'"
                sTmp = sTmp & " OR m.bcode3 = '" & sproduct & "'"
                sTmp = sTmp & " OR m.bcode4 = '" & sproduct & "'"
                sTmp = sTmp & " OR m.bcode5 = '" & sproduct & "'"
                sTmp = sTmp & " OR m.bcode6 = '" & sproduct & "')"
            End If

            sTmp = sTmp & " LIMIT 50 "

            sResult = SendDataToServer(sTmp)

            If sResult.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            End If

            If sResult <> "s" Then

                dt.Columns.Add(New DataColumn("코드", GetType(String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("매입단가", GetType(String)))
                dt.Columns.Add(New DataColumn("매출단가", GetType(String)))


                sResult = sResult.Substring(1)

                ds = New DataSet

                If Strings.Right(sResult, 1) = vbCr Then
                    sResult = Strings.Left(sResult, Len(sResult) - 1)
                End If

                arrMsg = sResult.Split(vbCr)

                For i = 0 To arrMsg.Length - 1
                    arrRow = arrMsg(i).Split(vbTab)
                    arrsize = arrRow.Length
                    ' The first line with fewer than 5 fields stops the loop.
                    If arrsize < 5 Then
                        Exit For
                    End If
                    row = dt.NewRow
                    row.Item(0) = IIf(IsDBNull((arrRow.GetValue(0))), "", arrRow.GetValue(0))
                    row.Item(1) = IIf(IsDBNull((arrRow.GetValue(1))), "", arrRow.GetValue(1))
                    row.Item(2) = IIf(IsDBNull((arrRow.GetValue(2))), "", arrRow.GetValue(2))

                    '매입단가
                    If OPT_BUYPRICEHIDE Then
                        ' With OPT_BUYPRICEHIDE set, the buy price is replaced by "****", so the
                        ' real value never reaches the grid.
                        row.Item(3) = IIf(IsDBNull((arrRow.GetValue(3))), "", "****")
                    Else
                        row.Item(3) = IIf(IsDBNull((arrRow.GetValue(3))), "", arrRow.GetValue(3))
                    End If

                    row.Item(4) = IIf(IsDBNull((arrRow.GetValue(4))), "", arrRow.GetValue(4))

                    dt.Rows.Add(row)
                Next

                ' The table is named "Product" so that CreateStyleProduct's MappingName applies to
                ' it.
                DG1.DataSource = dt
                DG_Degign(DG1)
                CreateStyleProduct(DG1)
                iCount = dt.Rows.Count
            End If

        Catch exp As Exception
            MyMsgBox("상품검색 그리드 표시 오류", "")
            Return 0
        End Try

        Return iCount
    End Function

    ''' <summary>
    ''' Builds the Product table style; the code column has width zero, so it is hidden but still
    ''' readable at column 0 by BtnProSelect_Click and DGProduct_CurrentCellChanged.
    ''' </summary>
    Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "Product"

        Dim TextCol0 As DataGridTextBoxColumn
        TextCol0 = New DataGridTextBoxColumn
        TextCol0.HeaderText = "코드"
        TextCol0.MappingName = "코드"
        TextCol0.Width = CInt(Int(0 * g_dMulty))
        TextCol0.NullText = ""

        Dim TextCol1 As DataGridTextBoxColumn
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "상품명"
        TextCol1.MappingName = "상품명"
        TextCol1.Width = CInt(Int(150 * g_dMulty))
        TextCol1.NullText = ""

        Dim TextCol2 As DataGridTextBoxColumn
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "규격"
        TextCol2.MappingName = "규격"
        TextCol2.Width = CInt(Int(60 * g_dMulty))
        TextCol2.NullText = ""

        Dim TextCol3 As DataGridTextBoxColumn
        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "매입단가"
        TextCol3.MappingName = "매입단가"
        TextCol3.Width = CInt((Int(60 * g_dMulty)))
        TextCol3.NullText = ""

        Dim TextCol4 As DataGridTextBoxColumn
        TextCol4 = New DataGridTextBoxColumn
        TextCol4.HeaderText = "매출단가"
        TextCol4.MappingName = "매출단가"
        TextCol4.Width = CInt((Int(60 * g_dMulty)))
        TextCol4.NullText = ""

        ts1.GridColumnStyles.Add(TextCol0)
        ts1.GridColumnStyles.Add(TextCol1)
        ts1.GridColumnStyles.Add(TextCol2)
        ts1.GridColumnStyles.Add(TextCol3)
        ts1.GridColumnStyles.Add(TextCol4)
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)
    End Sub

    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub MenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picking a row in the product picker hides the panel and copies that row's code (column 0)
    ''' and name (column 1) into the product fields; with ChkAutoSave it also applies the product to
    ''' the order grid at once.
    ''' </summary>
    Private Sub DGProduct_CurrentCellChanged(sender As System.Object, e As System.EventArgs) Handles DGProduct.CurrentCellChanged
        Dim iRow As Integer

        Try
            pnlProduct.Visible = False
            iRow = DGProduct.CurrentCell.RowNumber
            TxtProCode.Text = DGProduct.Item(iRow, 0).ToString
            TxtProduct.Text = DGProduct.Item(iRow, 1).ToString
            If ChkAutoSave.Checked Then IntProduct()

        Catch exp As Exception
            MyMsgBox(exp.Message, "")
        End Try

    End Sub

    ''' <summary>
    ''' Hides the product picker without changing the product fields.
    ''' </summary>
    Private Sub btnPclose_Click(sender As System.Object, e As System.EventArgs) Handles btnPclose.Click
        pnlProduct.Visible = False
        TxtProduct.Focus()
    End Sub

    ''' <summary>
    ''' Forwards to btnPclose_Click, so both routes hide the picker in the same way.
    ''' </summary>
    Private Sub btnPclose2_Click(sender As System.Object, e As System.EventArgs)
        btnPclose_Click(sender, e)
    End Sub

    ''' <summary>
    ''' One-shot: disabling the timer here means PnlSelect is hidden once per MessageSelect call.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSelect.Visible = False
            Timer1.Enabled = False
        Catch exp As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Applies the current product and quantity to the order grid on request; the automatic route
    ''' goes through ChkAutoSave.
    ''' </summary>
    Private Sub BtnInt_Click(sender As System.Object, e As System.EventArgs) Handles BtnInt.Click
        IntProduct()
    End Sub

    ''' <summary>
    ''' Adds the quantity in TxtQnt to the shipped column of the first DGMain row whose product code
    ''' matches TxtProCode, and lowers that row's remaining amount by the same quantity. Afterwards
    ''' the product fields are cleared for the next scan.
    ''' </summary>
    Private Sub IntProduct()
        If DGMain.VisibleRowCount = 0 Then
            MyMsgBox("검색된 주문내역이 없습니다.", "")
            Exit Sub
        End If

        If TxtProCode.Text = "" Then
            MyMsgBox("상품을 먼저 검색하세요.", "")
            TxtProduct.Focus()
            Exit Sub
        End If

        ' Val of blank or non-numeric text is 0, so such input is rejected the same way as a
        ' quantity below 1.
        If Val(TxtQnt.Text) < 1 Then
            MyMsgBox("납품 할 수량을 입력하세요.", "")
            Exit Sub
        End If

        ' Only the first matching row is changed; if the same product appears on several order
        ' lines, later lines are never reached.
        For i As Integer = 0 To m_RowCount - 1
            If TxtProCode.Text = DGMain.Item(i, 7) Then
                ' Quantities add up across calls: ordered 10 with shipped blank gives shipped 4
                ' and remaining 6 after entering 4; entering 8 next gives shipped 12 and remaining
                ' -2.
                DGMain.Item(i, 5) = Val(DGMain.Item(i, 5)) + Val(TxtQnt.Text)
                DGMain.Item(i, 6) = Val(DGMain.Item(i, 6)) - Val(TxtQnt.Text)

                ' A negative remaining amount is clamped: shipped is set to the ordered quantity
                ' and remaining to 0, so the example above ends at 10 shipped and 0 remaining.
                If Val(DGMain.Item(i, 6)) < 0 Then
                    MyMsgBox("출고 수량이 주문수량보다 많습니다.", "")
                    DGMain.Item(i, 5) = Val(DGMain.Item(i, 4))
                    DGMain.Item(i, 6) = "0"
                End If
                Exit For
            ElseIf i = m_RowCount - 1 Then
                MyMsgBox("해당 상품은 주문내역에 없습니다.", "")
                Exit For
            End If
        Next
        ' The product fields are cleared even when no row matched, so the next scan starts blank.
        TxtProduct.Text = ""
        TxtProCode.Text = ""
        TxtProduct.Focus()
    End Sub

    ''' <summary>
    ''' Opens number entry for TxtQnt through GotNumberTextBox unless g_iNumPadInFocus is already 1;
    ''' if entry returns anything other than ActionNone, focus moves to DGMain. The flag is set back
    ''' to 0 afterwards.
    ''' </summary>
    Private Sub TxtQnt_GotFocus(sender As System.Object, e As System.EventArgs) Handles TxtQnt.GotFocus
        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If
        Dim ReturnCode As FrmNum.ResultActions
        ReturnCode = GotNumberTextBox("수량 입력", False, TxtQnt, enmNumPadType.INPUT_TYPE_QTY)

        If ReturnCode <> FrmNum.ResultActions.ActionNone Then
            DGMain.Focus()
        End If
        g_iNumPadInFocus = 0
    End Sub

    ''' <summary>
    ''' A click on the shipped column lets the user type that row's shipped quantity, and a click on
    ''' the select column toggles the check mark; clicks on other columns do nothing.
    ''' </summary>
    Private Sub DGMain_Click(sender As System.Object, e As System.EventArgs) Handles DGMain.Click
        Dim tmp As String = ""
        Dim iRowNo As Integer
        Dim sTmp As String
        Dim iCol As Integer

        If DGMain.VisibleRowCount = 0 Then
            Exit Sub
        End If

        iRowNo = DGMain.CurrentCell.RowNumber
        iCol = DGMain.CurrentCell.ColumnNumber

        If iRowNo < 0 Then
            Exit Sub
        End If

        Select Case iCol
            Case COL_출고
                If g_iNumPadInFocus = 1 Then Exit Sub

                Try
                    ' The current shipped text is kept so that an unchanged entry leaves the row
                    ' as it is.
                    sTmp = DGMain.Item(iRowNo, 5).ToString
                    ' tmp starts blank, so the entered value replaces the shipped quantity instead
                    ' of being added to it.
                    If GotNumberTextBox("수량 입력", False, tmp, enmNumPadType.INPUT_TYPE_QTY) <> FrmNum.ResultActions.ActionNone Then
                        If sTmp <> tmp Then
                            ' Remaining is computed from the ordered column, not from the old
                            ' remaining value: ordered 10 and entry 7 gives remaining 3 and
                            ' shipped 7, whatever was shipped before.
                            DGMain.Item(iRowNo, 6) = Val(DGMain.Item(iRowNo, 4)) - Val(tmp)
                            DGMain.Item(iRowNo, 5) = Val(tmp)

                            If Val(DGMain.Item(iRowNo, 6)) < 0 Then
                                MyMsgBox("출고 수량이 주문수량보다 많습니다.", "")
                                DGMain.Item(iRowNo, 5) = Val(DGMain.Item(iRowNo, 4))
                                DGMain.Item(iRowNo, 6) = "0"
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    ' The number pad flag is cleared in Finally, so an exception during entry
                    ' cannot leave the handler blocked.
                    g_iNumPadInFocus = 0
                End Try

                Exit Sub

            Case COL_선택
                ' The check mark "√" in column 0 is what BtnSend_Click and SendData look for when
                ' selecting rows.
                If DGMain.Item(iRowNo, 0) = "√" Then
                    DGMain.Item(iRowNo, 0) = ""
                Else
                    DGMain.Item(iRowNo, 0) = "√"
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Toggles InputPanel1.Enabled, which shows or hides the on-screen input panel.
    ''' </summary>
    Private Sub MenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem2.Click
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the product box starts the same search as BtnProSelect.
    ''' </summary>
    Private Sub TxtProduct_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnProSelect_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Switches between a tall grid (button shows "S") and the normal layout (button shows "B");
    ''' all sizes scale by g_dMulty, so with g_dMulty = 2 the tall grid is 420 pixels high.
    ''' </summary>
    Private Sub BtnBig_Click(sender As System.Object, e As System.EventArgs) Handles BtnBig.Click
        If BtnBig.Text = "B" Then
            BtnBig.Text = "S"
            Panel12.Location = New Point(CInt(Int(3 * g_dMulty)), CInt(Int(28 * g_dMulty)))
            Panel30.Location = New Point(CInt(Int(3 * g_dMulty)), CInt(Int(55 * g_dMulty)))
            Panel30.Size = New Size(CInt(Int(233 * g_dMulty)), CInt(Int(214 * g_dMulty)))
            DGMain.Size = New Size(CInt(Int(229 * g_dMulty)), CInt(Int(210 * g_dMulty)))
        Else
            BtnBig.Text = "B"
            Panel12.Location = New Point(CInt(Int(3 * g_dMulty)), CInt(Int(105 * g_dMulty)))
            Panel30.Location = New Point(CInt(Int(3 * g_dMulty)), CInt(Int(133 * g_dMulty)))
            Panel30.Size = New Size(CInt(Int(233 * g_dMulty)), CInt(Int(136 * g_dMulty)))
            DGMain.Size = New Size(CInt(Int(229 * g_dMulty)), CInt(Int(132 * g_dMulty)))
        End If
    End Sub

    ''' <summary>
    ''' Inverts each row's check mark on its own, so checked rows become unchecked and the rest
    ''' become checked; this is not a select-all.
    ''' </summary>
    Private Sub BtnChk_Click(sender As System.Object, e As System.EventArgs) Handles BtnChk.Click
        If DGMain.VisibleRowCount <= 0 Then Exit Sub

        For i As Integer = 0 To m_RowCount - 1
            If DGMain.Item(i, 0) = "√" Then
                DGMain.Item(i, 0) = ""
            Else
                DGMain.Item(i, 0) = "√"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Requires at least one checked row, asks for confirmation if any checked row's ordered and
    ''' shipped texts differ, and then calls SendData.
    ''' </summary>
    Private Sub BtnSend_Click(sender As System.Object, e As System.EventArgs) Handles BtnSend.Click
        Dim i As Integer = 0
        Dim iCnt As Integer = 0
        Dim isOk As Boolean = True

        If DGMain.VisibleRowCount <= 0 Then
            MyMsgBox("전송 할 내역이 없습니다.", "")
            Exit Sub
        End If

        ' Counts checked rows over m_RowCount so that an empty selection is caught before anything
        ' is sent.
        For i = 0 To m_RowCount - 1
            If DGMain.Item(i, 0) = "√" Then
                iCnt += 1
            End If
        Next
        If iCnt = 0 Then
            MyMsgBox("전송 할 내역을 선택 하세요.", "")
            Exit Sub
        End If
        ' The comparison is on text: ordered "10" with shipped blank counts as a mismatch, as does
        ' any difference in number formatting.
        For i = 0 To m_RowCount - 1
            If DGMain.Item(i, 0) = "√" Then
                If DGMain.Item(i, 4) <> DGMain.Item(i, 5) Then
                    isOk = False
                End If
            End If
        Next
        If isOk = False Then
            If MessageBox.Show("주문된 내역과 일치하지 않습니다, 그래도 전송하시겠습니까?", "자료전송", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        SendData()
    End Sub

    ''' <summary>
    ''' Sends every checked DGMain row to the server as one tab-separated record, tagged with order
    ''' kind, office, store, delivery date, today's date and customer. On success the grid is
    ''' reloaded from the server.
    ''' </summary>
    Private Sub SendData()
        Dim sTmp As String = ""
        Dim iCnt As Integer
        Dim sType As String = ""
        Dim iOcode As Integer
        Dim iGcode As Integer
        Dim x As Integer
        Dim sResult As String

        sTmp = "030"
        Try
            ' Here 수주 sends "0" and 발주 sends "1"; the search queries use the opposite numbers for
            ' part.
            If CmbGubun.SelectedIndex = 0 Then
                sType = "0"
            ElseIf CmbGubun.SelectedIndex = 1 Then
                sType = "1"
            End If

            x = InStr(CStr(CmbOffice.SelectedItem), " ")
            iOcode = CInt(Val(Strings.Left(CStr(CmbOffice.SelectedItem), x)))

            ' The store code is parsed from CmbStore text in the same way as the office code; with
            ' no space in the text it becomes 0.
            x = InStr(CStr(CmbStore.SelectedItem), " ")
            iGcode = CInt(Val(Strings.Left(CStr(CmbStore.SelectedItem), x)))

            ' Header fields are login ID, user code and two fixed values, ending in vbCr; one
            ' record per checked row follows it.
            sTmp = g_sLogginID & vbTab & g_sUsercode & vbTab & sTmp & vbTab & "16" & vbCr

            ' Fields go in a fixed order: kind, office, store, delivery date, today, customer
            ' code, order number, product code, ordered, shipped, remaining, user code, price,
            ' name, size, seq, memo; each is followed by a tab, including the last.
            For iCnt = 0 To m_RowCount - 1
                If DGMain.Item(iCnt, 0) = "√" Then
                    sTmp = sTmp & sType & vbTab              ', gubun
                    sTmp = sTmp & CStr(iOcode) + vbTab              ', ocode
                    sTmp = sTmp & CStr(iGcode) + vbTab             ', gcode
                    ' The delivery date comes from DTdate1 and the second date is the device's
                    ' current date, both as yyyy-MM-dd.
                    sTmp = sTmp & Format(DTdate1.Value, "yyyy-MM-dd") & vbTab             ', date
                    sTmp = sTmp & Format(Now, "yyyy-MM-dd") & vbTab                       ', date
                    sTmp = sTmp & TxtCusCode.Text & vbTab           ', ccode
                    sTmp = sTmp & DGMain.Item(iCnt, COL_순번) & Chr(9)           ',ordno
                    sTmp = sTmp & DGMain.Item(iCnt, COL_상품코드) & Chr(9)          ',pcode
                    ' Numeric columns go through Val, so a blank shipped cell is sent as 0 and
                    ' "4.5" as 4.5.
                    sTmp = sTmp & CStr(Val(DGMain.Item(iCnt, 4))) & vbTab               ', qnt

                    sTmp = sTmp & CStr(Val(DGMain.Item(iCnt, 5))) & vbTab ' disqnt
                    sTmp = sTmp & CStr(Val(DGMain.Item(iCnt, 6))) & vbTab ' sum

                    sTmp = sTmp & g_sUsercode & vbTab
                    sTmp = sTmp & CStr(Val(DGMain.Item(iCnt, 8))) & vbTab ' price
                    sTmp = sTmp & DGMain.Item(iCnt, COL_상품명) & Chr(9)          ' pname
                    sTmp = sTmp & DGMain.Item(iCnt, COL_규격) & Chr(9)          ' pnorm
                    sTmp = sTmp & DGMain.Item(iCnt, COL_SEQ) & Chr(9)          ' seq
                    sTmp = sTmp & DGMain.Item(iCnt, COL_비고) & Chr(9)          ' bigo

                    ' vbCr ends the record, matching the line separator the server uses in its
                    ' responses.
                    sTmp += vbCr
                End If
            Next

            sResult = SendDataToServer(sTmp)

            ' Any response whose trimmed text does not start with "e" is treated as success; the
            ' grid is then reloaded with the current filters.
            If Not Trim(sResult).StartsWith("e") Then
                MyMsgBox("전송 완료하였습니다.", "")
                RefreshGrade()
            Else
                MyMsgBox("주문처리 자료 등록 오류", "")
                Exit Sub
            End If
        Catch exp As Exception
            MyMsgBox(exp.Message, "")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the order list panel and empties the previous list, so an old result is not shown
    ''' before a new query is run.
    ''' </summary>
    Private Sub MenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem4.Click
        pnlOrdList.Location = New Point(g_iOSX, g_iOSY)

        If m_ListRowCount > 0 Then
            CType(DGOrdList.DataSource, DataTable).Clear()

            m_ListRowCount = 0
        End If

        pnlOrdList.Visible = True
    End Sub

    ''' <summary>
    ''' Queries up to 100 order lines for the selected office and order kind with delivery dates in
    ''' the dtpDate1 to dtpDate2 range, for any customer, and binds them to DG1 as an "OrderList"
    ''' table. m_ListRowCount ends equal to the rows added.
    ''' </summary>
    Private Function Load_OrderList(ByRef DG1 As DataGrid) As Integer
        Dim ds As New DataSet
        Dim row As DataRow
        Dim dt As New DataTable("OrderList")
        Dim i As Integer
        Dim arrMsg() As String
        Dim arrData() As String
        Dim strSort As String = "m.orddate"
        Dim dQnt As Double = 0
        Dim iPart As Integer
        Dim iOcode As Integer
        Dim sTmp As String
        Dim sResult As String
        Dim isnull As Boolean
        Dim iCount As Integer
        Dim x As Integer
        Dim sCode As String


        If CmbGubun.SelectedIndex = 0 Then
            iPart = 1
        ElseIf CmbGubun.SelectedIndex = 1 Then
            iPart = 0
        End If

        x = InStr(CStr(CmbOffice.SelectedItem), " ")
        iOcode = CInt(Val(Strings.Left(CStr(CmbOffice.SelectedItem), x)))

        Try
            sTmp = ""
            sTmp = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "20" & vbCr

            sTmp = sTmp & "SELECT "
            sTmp = sTmp & "m.orddate "                                   ',주문일자
            sTmp = sTmp & ",m.ordno "                                    ',주문번호
            sTmp = sTmp & ",m.deldate "                                  ',출고(납품)일자
            sTmp = sTmp & ",c.compalias "                                ',거래처명약자
            sTmp = sTmp & ",m.bigo As mbigo "                            ',주문메모
            sTmp = sTmp & ",d.pname "                                    ',상품명
            sTmp = sTmp & ",d.pnorm "                                    ',규격
            sTmp = sTmp & ",d.ordqnt "                                   ',주문수량
            sTmp = sTmp & ",p.unit "                                     ',단위
            sTmp = sTmp & ",d.deltype "                                  ',출고구분(단가구분)
            sTmp = sTmp & ",d.price "                                    ',출고단가
            sTmp = sTmp & ",11 "                                   ',출고수량(->1)
            sTmp = sTmp & ",d.dealdate "                               ',거래일자
            sTmp = sTmp & ",13 "                                   ',잔량
            sTmp = sTmp & ",d.bigo AS dbigo "                            ',상세비고
            sTmp = sTmp & ",d.delqnt "                                   ',출고수량
            sTmp = sTmp & ",p.code AS pcode "                            ',상품코드
            sTmp = sTmp & ",d.seq "                                      ',seq
            sTmp = sTmp & ",d.parentseq "                                ',부모seq
            sTmp = sTmp & ",c.code "                                ',거래처코드
            sTmp = sTmp & " FROM ordbook_m AS m, ordbook_d AS d, customer AS c, product_m AS p "
            sTmp = sTmp & " WHERE m.ccode = c.code AND m.ordno = d.ordno AND d.pcode = p.code"
            sTmp = sTmp & " AND m.ocode = " & CStr(iOcode)
            sTmp = sTmp & " AND m.part = " & CStr(iPart)
            ' The range bounds come straight from the two pickers' Text values, so their display
            ' format decides what the server receives.
            sTmp = sTmp & " AND m.deldate BETWEEN '" & dtpDate1.Text & "' AND '" & dtpDate2.Text & "'"
            sTmp = sTmp & " and d.deltype IN (0)"
            sTmp = sTmp & " ORDER BY m.orddate, m.ordno, d.parentseq, d.seq"
            sTmp = sTmp & " LIMIT 100 "

            sResult = SendDataToServer(sTmp)

            If sResult.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이터에 문제가 발생했습니다.", "")
                Return 0
            End If

            If sResult <> "s" Then
                dt.Columns.Add(New DataColumn("NO", GetType(String)))
                dt.Columns.Add(New DataColumn("주문일자", GetType(String)))
                dt.Columns.Add(New DataColumn("납품예정일", GetType(String)))
                dt.Columns.Add(New DataColumn("거래처명", GetType(String)))
                dt.Columns.Add(New DataColumn("주문메모", GetType(String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New DataColumn("규격", GetType(String)))
                dt.Columns.Add(New DataColumn("수량", GetType(String)))
                dt.Columns.Add(New DataColumn("단가", GetType(String)))
                dt.Columns.Add(New DataColumn("상품코드", GetType(String)))
                dt.Columns.Add(New DataColumn("거래처코드", GetType(String)))
                dt.Columns.Add(New DataColumn("SEQ", GetType(String)))

                sResult = sResult.Substring(1)

                If Strings.Right(sResult, 1) = vbCr Then
                    sResult = Strings.Left(sResult, Len(sResult) - 1)
                End If
                arrMsg = sResult.Split(vbCr)

                ' The counter is reset before the loop, so it matches the rows in this table only.
                m_ListRowCount = 0
                For Each temp1 As String In arrMsg
                    arrData = temp1.Split(vbTab)
                    ' Rows need at least 12 fields; the first shorter line ends the loop.
                    If arrData.Length < 12 Then
                        Exit For
                    End If

                    row = dt.NewRow

                    ' NO receives the order number (field 1) and 주문일자 receives the order date
                    ' (field 0), the reverse of their order in the SELECT list.
                    row.Item(0) = IIf(IsDBNull(arrData.GetValue(1)), "", arrData.GetValue(1))
                    row.Item(1) = IIf(IsDBNull(arrData.GetValue(0)), "", arrData.GetValue(0))
                    row.Item(2) = IIf(IsDBNull(arrData.GetValue(2)), "", arrData.GetValue(2))   ')m.deldate  출고(납품)일자	
                    row.Item(3) = IIf(IsDBNull(arrData.GetValue(3)), "", arrData.GetValue(3))   ')거래처명약자
                    row.Item(4) = IIf(IsDBNull(arrData.GetValue(4)), "", arrData.GetValue(4))   ',주문메모
                    row.Item(5) = IIf(IsDBNull(arrData.GetValue(5)), "", arrData.GetValue(5))  '상품명
                    row.Item(6) = IIf(IsDBNull(arrData.GetValue(6)), "", arrData.GetValue(6))  '규격
                    row.Item(7) = IIf(IsDBNull(arrData.GetValue(7)), "", arrData.GetValue(7))   ',주문수량
                    row.Item(8) = IIf(IsDBNull(arrData.GetValue(10)), "", arrData.GetValue(10))  '출고단가
                    row.Item(9) = IIf(IsDBNull(arrData.GetValue(16)), "", arrData.GetValue(16))   ',상품코드
                    ' The customer code from field 19 is stored so btnOrdListSelect_Click can put
                    ' it into TxtCusCode for SendData.
                    row.Item(10) = IIf(IsDBNull(arrData.GetValue(19)), "", arrData.GetValue(19))   ',거래처코드
                    row.Item(COL_LIST_SEQ) = IIf(IsDBNull(arrData.GetValue(17)), "", arrData.GetValue(17))  'SEQ
                    dQnt = 0
                    dt.Rows.Add(row)
                    m_ListRowCount += 1
                Next temp1

                DG1.DataSource = dt
                DG_Degign(DG1)

                CreateStyleOrderList(DG1)

                iCount = dt.Rows.Count
            End If
        Catch exp As Exception
            MyMsgBox("주문내역 그리드 표시 오류", "")
        End Try

        Return iCount
    End Function

    ''' <summary>
    ''' Builds the OrderList style; price, product code, customer code and SEQ have width zero and
    ''' are hidden, but btnOrdListSelect_Click still reads them by index.
    ''' </summary>
    Private Sub CreateStyleOrderList(ByRef DG1 As DataGrid)
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "OrderList"

        Dim TextCol0 As DataGridTextBoxColumn      ')NO	
        TextCol0 = New DataGridTextBoxColumn
        TextCol0.HeaderText = "NO"
        TextCol0.MappingName = "NO"
        TextCol0.Width = CInt(Int(22 * g_dMulty))
        TextCol0.NullText = ""

        Dim TextCol1 As DataGridTextBoxColumn      ')주문일자
        TextCol1 = New DataGridTextBoxColumn
        TextCol1.HeaderText = "주문일자"
        TextCol1.MappingName = "주문일자"
        TextCol1.Width = CInt(Int(70 * g_dMulty))
        TextCol1.NullText = ""

        Dim TextCol2 As DataGridTextBoxColumn      ')출고(납품)일자
        TextCol2 = New DataGridTextBoxColumn
        TextCol2.HeaderText = "납품예정일"
        TextCol2.MappingName = "납품예정일"
        TextCol2.Width = CInt(Int(70 * g_dMulty))
        TextCol2.NullText = ""

        Dim TextCol3 As DataGridTextBoxColumn      ')거래처명약자
        TextCol3 = New DataGridTextBoxColumn
        TextCol3.HeaderText = "거래처명"
        TextCol3.MappingName = "거래처명"
        TextCol3.Width = CInt(Int(50 * g_dMulty))
        TextCol3.NullText = ""

        Dim TextCol4 As DataGridTextBoxColumn      ',주문메모
        TextCol4 = New DataGridTextBoxColumn
        TextCol4.HeaderText = "주문메모"
        TextCol4.MappingName = "주문메모"
        TextCol4.Width = CInt(Int(35 * g_dMulty))
        TextCol4.NullText = ""

        Dim TextCol5 As DataGridTextBoxColumn      ',상품명
        TextCol5 = New DataGridTextBoxColumn
        TextCol5.HeaderText = "상품명"
        TextCol5.MappingName = "상품명"
        TextCol5.Width = CInt(Int(35 * g_dMulty))
        TextCol5.NullText = ""

        Dim TextCol6 As DataGridTextBoxColumn      ',규격
        TextCol6 = New DataGridTextBoxColumn
        TextCol6.HeaderText = "규격"
        TextCol6.MappingName = "규격"
        TextCol6.Width = CInt(Int(35 * g_dMulty))
        TextCol6.NullText = ""

        Dim TextCol7 As DataGridTextBoxColumn      ',주문수량
        TextCol7 = New DataGridTextBoxColumn
        TextCol7.HeaderText = "수량"
        TextCol7.MappingName = "수량"
        TextCol7.Width = CInt(Int(35 * g_dMulty))
        TextCol7.NullText = ""

        Dim TextCol8 As DataGridTextBoxColumn      ',출고단가
        TextCol8 = New DataGridTextBoxColumn
        TextCol8.HeaderText = "단가"
        TextCol8.MappingName = "단가"
        TextCol8.Width = CInt(Int(0 * g_dMulty))
        TextCol8.NullText = ""

        Dim TextCol9 As DataGridTextBoxColumn      ',상품코드
        TextCol9 = New DataGridTextBoxColumn
        TextCol9.HeaderText = "상품코드"
        TextCol9.MappingName = "상품코드"
        TextCol9.Width = CInt(Int(0 * g_dMulty))
        TextCol9.NullText = ""

        Dim TextCol10 As DataGridTextBoxColumn      ',거래처코드
        TextCol10 = New DataGridTextBoxColumn
        TextCol10.HeaderText = "거래처코드"
        TextCol10.MappingName = "거래처코드"
        TextCol10.Width = CInt(Int(0 * g_dMulty))
        TextCol10.NullText = ""

        Dim TextCol11 As DataGridTextBoxColumn
        TextCol11 = New DataGridTextBoxColumn
        TextCol11.HeaderText = "SEQ"
        TextCol11.MappingName = "SEQ"
        TextCol11.Width = CInt(Int(0 * g_dMulty))
        TextCol11.NullText = ""

        ts1.GridColumnStyles.Add(TextCol0)
        ts1.GridColumnStyles.Add(TextCol1)
        ts1.GridColumnStyles.Add(TextCol2)
        ts1.GridColumnStyles.Add(TextCol3)
        ts1.GridColumnStyles.Add(TextCol4)
        ts1.GridColumnStyles.Add(TextCol5)
        ts1.GridColumnStyles.Add(TextCol6)
        ts1.GridColumnStyles.Add(TextCol7)
        ts1.GridColumnStyles.Add(TextCol8)
        ts1.GridColumnStyles.Add(TextCol9)
        ts1.GridColumnStyles.Add(TextCol10)
        ts1.GridColumnStyles.Add(TextCol11)
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)
    End Sub

    Private Sub btnOrdListClose_Click(sender As System.Object, e As System.EventArgs) Handles btnOrdListClose.Click
        pnlOrdList.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the list with the current date range and shows PnlSelect briefly; the returned row
    ''' count is not used here.
    ''' </summary>
    Private Sub btnQuery_Click(sender As System.Object, e As System.EventArgs) Handles btnQuery.Click
        Load_OrderList(DGOrdList)
        MessageSelect()

    End Sub

    ''' <summary>
    ''' Copies every list line that belongs to the order on the current list row into a fresh Order
    ''' table for DGMain, and takes that row's customer and delivery date into the form, so SendData
    ''' uses them.
    ''' </summary>
    Private Sub btnOrdListSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnOrdListSelect.Click
        Dim i As Integer = 0
        Dim iRowNo As Integer = -1
        Dim iCode As Integer = 0
        Dim dtorder As New DataTable("Order")
        Dim dsorder As New DataSet
        Dim rowOrder As DataRow


        If m_ListRowCount < 1 Then
            MyMsgBox("선택된 데이터가 없습니다.", "")
            Exit Sub
        End If

        ' CurrentRowIndex is -1 when no row is current, in which case DGMain is still reset to an
        ' empty grid below.
        iRowNo = DGOrdList.CurrentRowIndex

        m_RowCount = 0
        ' m_RowCount is zeroed and DGMain rebound to an empty Order table before copying, so the
        ' row loops never count rows from an earlier search.
        OrderReset(DGMain, dsorder, dtorder)


        If iRowNo >= 0 Then

            ' Rows are grouped by order number: for example, if the current row has order 1203,
            ' every list row with 1203 in column 0 is copied, in list order.
            iCode = CInt(DGOrdList.Item(iRowNo, 0))

            For i = 0 To m_ListRowCount - 1
                If iCode = DGOrdList.Item(i, 0) Then
                    rowOrder = dtorder.NewRow
                    rowOrder.Item(COL_선택) = ""
                    rowOrder.Item(COL_순번) = DGOrdList.Item(i, COL_LIST_주문번호)
                    rowOrder.Item(COL_상품명) = DGOrdList.Item(i, COL_LIST_상품명)
                    rowOrder.Item(COL_규격) = DGOrdList.Item(i, COL_LIST_규격)
                    rowOrder.Item(COL_주문) = DGOrdList.Item(i, COL_LIST_수량)
                    ' As in Load_Search_Order, shipped starts blank and remaining equals the
                    ' ordered quantity; the memo column is left unset.
                    rowOrder.Item(COL_출고) = ""
                    rowOrder.Item(COL_잔량) = DGOrdList.Item(i, COL_LIST_수량)
                    rowOrder.Item(COL_상품코드) = DGOrdList.Item(i, COL_LIST_상품코드)
                    rowOrder.Item(COL_단가) = DGOrdList.Item(i, COL_LIST_단가)
                    rowOrder.Item(COL_SEQ) = DGOrdList.Item(i, COL_LIST_SEQ)
                    dtorder.Rows.Add(rowOrder)

                    m_RowCount += 1
                End If
            Next

            ' Name and code are taken from the selected list row; BtnSelect_Click and SendData
            ' depend on TxtCusCode.
            TxtCustom.Text = DGOrdList.Item(iRowNo, COL_LIST_거래처명)
            TxtCusCode.Text = DGOrdList.Item(iRowNo, COL_LIST_거래처코드)

            ' The delivery date is written to DTdate1, so a later RefreshGrade searches the same
            ' date; DateTime.Parse raises if the stored text is not a date the device can read.
            DTdate1.Text = DGOrdList.Item(iRowNo, COL_LIST_납품예정일)
            DTdate1.Value = DateTime.Parse(DGOrdList.Item(iRowNo, COL_LIST_납품예정일))

            ' The filled table is bound and styled, and the list panel is closed so the copied
            ' order is visible in DGMain.
            DGMain.DataSource = dtorder

            DG_Degign(DGMain)

            CreateStyleOrder(DGMain)

            pnlOrdList.Visible = False
        End If

    End Sub


End Class
