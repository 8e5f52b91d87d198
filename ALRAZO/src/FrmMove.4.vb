' Queries the server for stock-move records matching the selected outgoing and incoming office and
' store, then shows them in a DataGrid. Load_Move builds one request string, a tab-separated
' header line followed by a SQL SELECT, and sends it through SendDataToServer. It then turns the
' tab- and carriage-return-delimited reply into a DataTable whose thirteen columns follow the
' SELECT order. DG_Degign and CreateStyleMove style the grid after it is bound. MessageSelect then
' shows PnlSelect and starts Timer1. QuotePcodeList turns one or more product codes into quoted
' SQL literals for the product filter.
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the number of rows shown. It returns 0 on an "e" reply, on a bare "s" reply, and on
    ''' any exception inside the Try.
    ''' </summary>
    Public Function Load_Move(ByRef DG1 As DataGrid, ByVal sPcode As String) As Integer

        Dim DT1 As DataTable = New DataTable("Invn_move")
        Dim DR1 As DataRow

        Dim rData As String

        Dim sDoc1 As String, sDoc2() As String, sLines() As String, i As Integer, sDoc As String
        Dim ds As DataSet

        Call Initial_Gride_Main()

        ' The four combos must hold numeric values. These conversions run before the Try, so a
        ' failure here reaches the caller instead of the message box below.
        Dim nSelectedOfficeCodeOut As Integer = CmbCulOffice.SelectedValue.ToString
        Dim nSelectedStoreCodeOut As Integer = CmbCulStore.SelectedValue.ToString
        Dim nSelectedOfficeCodeIn As Integer = CmbIpOffice.SelectedValue.ToString
        Dim nSelectedStoreCodeIn As Integer = CmbIpStore.SelectedValue.ToString

        Try
            sDoc1 = ""

            ' The header line holds the login ID, the user code and two fixed fields, separated by
            ' tabs and ended by vbCr. The SQL text follows on the same string.
            sDoc1 = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "13" & vbCr

            sDoc1 = sDoc1 & " SELECT "
            sDoc1 = sDoc1 & " s.dealdate "
            sDoc1 = sDoc1 & " ,p.name AS pname "
            sDoc1 = sDoc1 & " ,p.norm AS pnorm "
            sDoc1 = sDoc1 & " ,s.boxqnt "
            sDoc1 = sDoc1 & " ,s.piceqnt "
            sDoc1 = sDoc1 & " ,s.qnt "
            sDoc1 = sDoc1 & " ,fo.compname AS oname_o "
            sDoc1 = sDoc1 & " ,ho.name AS sname_o "
            sDoc1 = sDoc1 & " ,fi.compname AS oname_i "
            sDoc1 = sDoc1 & " ,hi.name AS sname_i "
            sDoc1 = sDoc1 & " ,u.name AS uname "
            sDoc1 = sDoc1 & " ,s.code "
            sDoc1 = sDoc1 & " ,p.code AS pcode "
            sDoc1 = sDoc1 & " FROM " & TBL_NAME & " AS s, product_m AS p, storehouse AS ho, storehouse AS hi, office AS fo, office AS fi, local_user AS u "
            sDoc1 = sDoc1 & " WHERE(s.pcode = p.code And s.scode_o = ho.code And s.scode_i = hi.code And s.ocode_o = fo.code And s.ocode_i = fi.code)"
            sDoc1 = sDoc1 & " AND s.regucode = u.code "
            ' On the live table, only today's records are listed. On any other table, records on
            ' or after the DTPstore date are listed, using the first ten characters of its
            ' converted form.
            If TBL_NAME = "invn_move" Then
                sDoc1 = sDoc1 & " AND s.dealdate = '" & Format(Today(), "yyyy-MM-dd") & "' "
            Else
                sDoc1 = sDoc1 & " AND s.dealdate >= '" & Strings.Left(DataFormatChange(DTPstore.Value.ToShortDateString), 10) & "'"
            End If
            ' The user code is escaped by doubling single quotes. The numeric office and store
            ' codes are appended unquoted.
            sDoc1 = sDoc1 & " AND u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            sDoc1 = sDoc1 & " AND s.ocode_o = " & nSelectedOfficeCodeOut
            sDoc1 = sDoc1 & " AND s.scode_o = " & nSelectedStoreCodeOut
            sDoc1 = sDoc1 & " AND s.ocode_i = " & nSelectedOfficeCodeIn
            sDoc1 = sDoc1 & " AND s.scode_i = " & nSelectedStoreCodeIn
            ' Only the plan table has this filter, which keeps rows whose arrive flag is 0.
            If TBL_NAME = "invn_move_plan" Then
                sDoc1 = sDoc1 & " AND s.arrive = " & 0
            End If
            ' With ChkAll checked, no product filter is added. A comma in sPcode selects an IN
            ' list. A single code that starts with a quote is treated as already quoted and
            ' re-normalised. Any other single code is quoted here.
            If ChkAll.Checked = False Then
                If InStr(sPcode, ",") > 0 Then
                    sDoc1 = sDoc1 & " AND s.pcode in (" & QuotePcodeList(sPcode) & ") "
                Else
                    If sPcode.StartsWith("'") Then
                        sDoc1 = sDoc1 & " AND s.pcode = " & QuotePcodeList(sPcode) & " "
                    Else
                        sDoc1 = sDoc1 & " AND s.pcode = '" & Replace(sPcode, "'", "''") & "' "
                    End If
                End If
            End If
            sDoc1 = sDoc1 & " ORDER BY s.dealdate, fo.compname, ho.name, fi.compname, hi.name, s.code "
            ' The SELECT's ORDER BY sets the order of the listed records, and at most 200 rows
            ' come back.
            sDoc1 = sDoc1 & " LIMIT 200"

            rData = SendDataToServer(sDoc1)

            ' The first character of the reply is a status flag. An empty reply makes Substring
            ' throw, which lands in the Catch.
            If rData.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            ElseIf rData = "s" Then
            Else
                ' These headers match the SELECT column order one for one, from dealdate to pcode.
                DT1.Columns.Add(New Data.DataColumn("처리일자", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("상품명", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("규격", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("박스", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("낱개", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("수량", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("출사업장", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("출창고", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("입사업장", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("입창고", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("처리자", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("코드", GetType(String)))
                DT1.Columns.Add(New Data.DataColumn("상품코드", GetType(String)))

                ' The status character is dropped. One trailing vbCr is removed so the final split
                ' does not yield an empty line.
                rData = rData.Substring(1)
                ds = New DataSet

                If Strings.Right(rData, 1) = vbCr Then
                    rData = Strings.Left(rData, Len(rData) - 1)
                End If

                sLines = rData.Split(vbCr)

                For i = 0 To sLines.Length - 1
                    sDoc = sLines(i)
                    sDoc2 = sDoc.Split(vbTab)
                    ' Parsing stops at the first line with fewer than nine tab fields. Rows read
                    ' before it are kept.
                    If sDoc2.Length < 9 Then Exit For

                    DR1 = DT1.NewRow()

                    DR1(0) = IIf(IsDBNull(sDoc2(0)) = True, "", sDoc2(0))
                    DR1(1) = IIf(IsDBNull(sDoc2(1)) = True, "", sDoc2(1))
                    DR1(2) = IIf(IsDBNull(sDoc2(2)) = True, "", sDoc2(2))
                    DR1(3) = IIf(IsDBNull(sDoc2(3)) = True, "", sDoc2(3))
                    DR1(4) = IIf(IsDBNull(sDoc2(4)) = True, "", sDoc2(4))
                    DR1(5) = IIf(IsDBNull(sDoc2(5)) = True, "", sDoc2(5))
                    DR1(6) = IIf(IsDBNull(sDoc2(6)) = True, "", sDoc2(6))
                    DR1(7) = IIf(IsDBNull(sDoc2(7)) = True, "", sDoc2(7))
                    DR1(8) = IIf(IsDBNull(sDoc2(8)) = True, "", sDoc2(8))
                    DR1(9) = IIf(IsDBNull(sDoc2(9)) = True, "", sDoc2(9))
                    ' Each of these constants indexes both the DataTable column and the reply
                    ' field. They must therefore be 10, 11 and 12 to hold the user name, move code
                    ' and product code.
                    DR1(COL_M처리자) = IIf(IsDBNull(sDoc2(COL_M처리자)) = True, "", sDoc2(COL_M처리자))
                    DR1(COL_M코드) = IIf(IsDBNull(sDoc2(COL_M코드)) = True, "", sDoc2(COL_M코드))
                    DR1(COL_M상품코드) = IIf(IsDBNull(sDoc2(COL_M상품코드)) = True, "", sDoc2(COL_M상품코드))

                    DT1.Rows.Add(DR1)

                Next

                ' The grid is bound before styling. CreateStyleMove's table style applies through
                ' the table name "Invn_move".
                DG1.DataSource = DT1
                NoNewRow(DT1)

                DG_Degign(DG1)
                CreateStyleMove(DG1)

                ' Assigning to the function name sets the return value. It takes effect when
                ' execution reaches End Function after MessageSelect.
                Load_Move = DT1.Rows.Count

            End If

            Call MessageSelect()

        Catch ex As Exception
            MyMsgBox("재고이동내역 그리드 표시 오류!" & vbCrLf & vbCrLf & ex.Message, "")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Normalises a comma-separated code list. For example, "A01, 'B''2'" splits into "A01" and
    ''' "'B''2'". The second item loses its outer quotes and becomes B'2. Both are then quoted,
    ''' giving 'A01','B''2'.
    ''' </summary>
    Private Function QuotePcodeList(ByVal sList As String) As String
        Dim sParts() As String = sList.Split(","c)
        Dim j As Integer
        For j = 0 To sParts.Length - 1
            Dim sItem As String = sParts(j).Trim()
            ' Outer quotes are stripped and doubled quotes undone only when both ends carry a
            ' quote, so the value is not escaped twice.
            If sItem.Length >= 2 AndAlso sItem.StartsWith("'") AndAlso sItem.EndsWith("'") Then
                sItem = sItem.Substring(1, sItem.Length - 2).Replace("''", "'")
            End If
            ' An empty item, for example from "A,,B", becomes the empty literal ''.
            sParts(j) = "'" & Replace(sItem, "'", "''") & "'"
        Next
        Return String.Join(",", sParts)
    End Function

    Private Sub DG_Degign(ByRef DG As DataGrid)
        DG.BackColor = Color.White
        DG.ForeColor = Color.Black
        DG.RowHeadersVisible = False
        DG.SelectionBackColor = Color.Yellow
        DG.SelectionForeColor = Color.Black
        DG.HeaderBackColor = Color.FromArgb(128, 128, 255)
        DG.HeaderForeColor = Color.White
        DG.GridLineColor = Color.BlueViolet
    End Sub

    Private Sub MessageSelect()
        Try
            ' The panel offset of 50 by 114 is scaled by g_dMulty and truncated by Int. For
            ' example, a multiplier of 1.5 gives 75 by 171.
            PnlSelect.Location = New Point(CInt(Int(50 * g_dMulty)), CInt(Int(114 * g_dMulty)))
            PnlSelect.Visible = True
            Timer1.Interval = g_nTimerTime
            ' Exceptions from the panel or timer setup are ignored, so Load_Move's result is not
            ' affected.
            Timer1.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CreateStyleMove(ByRef DG1 As DataGrid)

        Dim myGrid As DataGrid = DG1
        Dim ts As New DataGridTableStyle()
        ' This mapping name must equal the DataTable name given in Load_Move, or the grid falls
        ' back to default columns.
        ts.MappingName = "Invn_move"

        ' 상세보기용 컬럼
        Dim col1 As New DataGridTextBoxColumn()
        col1.HeaderText = "처리일자"
        col1.MappingName = "처리일자"
        ' Each width comes from GetRecentColWD1 under the "FrmMove.txt" key and the two-digit
        ' column id. The number after the id is the fallback, and the result is scaled by g_dMulty
        ' and truncated. For example, 70 times 1.5 gives 105.
        col1.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "01", 70) * g_dMulty))
        col1.NullText = ""

        Dim col2 As New DataGridTextBoxColumn()
        col2.HeaderText = "상품명"
        col2.MappingName = "상품명"
        col2.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "02", 80) * g_dMulty))
        col2.NullText = ""

        Dim col3 As New DataGridTextBoxColumn()
        col3.HeaderText = "규격"
        col3.MappingName = "규격"
        col3.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "03", 45) * g_dMulty))
        col3.NullText = ""

        Dim col4 As New DataGridTextBoxColumn()
        col4.HeaderText = "박스"
        col4.MappingName = "박스"
        col4.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "04", 35) * g_dMulty))
        col4.NullText = ""

        Dim col5 As New DataGridTextBoxColumn()
        col5.HeaderText = "낱개"
        col5.MappingName = "낱개"
        col5.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "05", 35) * g_dMulty))
        col5.NullText = ""

        Dim col6 As New DataGridTextBoxColumn()
        col6.HeaderText = "수량"
        col6.MappingName = "수량"
        col6.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "06", 35) * g_dMulty))
        col6.NullText = ""

        Dim col7 As New DataGridTextBoxColumn()
        col7.HeaderText = "출사업장"
        col7.MappingName = "출사업장"
        col7.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "07", 60) * g_dMulty))
        col7.NullText = ""

        Dim col8 As New DataGridTextBoxColumn()
        col8.HeaderText = "출창고"
        col8.MappingName = "출창고"
        col8.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "08", 60) * g_dMulty))
        col8.NullText = ""

        Dim col9 As New DataGridTextBoxColumn()
        col9.HeaderText = "입사업장"
        col9.MappingName = "입사업장"
        col9.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "09", 60) * g_dMulty))
        col9.NullText = ""

        Dim col10 As New DataGridTextBoxColumn()
        col10.HeaderText = "입창고"
        col10.MappingName = "입창고"
        col10.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "10", 60) * g_dMulty))
        col10.NullText = ""

        Dim col11 As New DataGridTextBoxColumn()
        col11.HeaderText = "처리자"
        col11.MappingName = "처리자"
        col11.Width = CInt(Int(GetRecentColWD1("FrmMove.txt", "11", 45) * g_dMulty))
        col11.NullText = ""

        Dim col12 As New DataGridTextBoxColumn()
        col12.HeaderText = "코드"
        col12.MappingName = "코드"
        ' A width of 0 keeps the move code in the bound row without showing it. The product code
        ' below is handled the same way.
        col12.Width = 0
        col12.NullText = ""

        Dim col13 As New DataGridTextBoxColumn()
        col13.HeaderText = "상품코드"
        col13.MappingName = "상품코드"
        col13.Width = 0
        col13.NullText = ""

        ' Add the column objects to the Collection of the table style object.
        ts.GridColumnStyles.Add(col1)
        ts.GridColumnStyles.Add(col2)
        ts.GridColumnStyles.Add(col3)
        ts.GridColumnStyles.Add(col4)
        ts.GridColumnStyles.Add(col5)
        ts.GridColumnStyles.Add(col6)
        ts.GridColumnStyles.Add(col7)
        ts.GridColumnStyles.Add(col8)
        ts.GridColumnStyles.Add(col9)
        ts.GridColumnStyles.Add(col10)
        ts.GridColumnStyles.Add(col11)
        ts.GridColumnStyles.Add(col12)
        ts.GridColumnStyles.Add(col13)
        ' Existing styles are cleared first, because the grid rejects a second style with the same
        ' mapping name on repeated loads.
        myGrid.TableStyles.Clear()
        'Add the table style object to the collection of the grid.
        myGrid.TableStyles.Add(ts)

    End Sub

End Class
