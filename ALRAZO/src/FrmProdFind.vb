' Runs a product lookup dialog. FindData or one of the form's buttons builds a SQL query from the
' search text, the stored options and the form's filters, sends it with SendDataToServer, and
' shows the returned rows in DGProduct. Chosen rows are copied into the mSelData array, which
' SelCount and SelData expose. Clicking a name-or-later cell selects that row and closes with OK,
' while BtnMultiSave collects every row whose box or piece quantity was filled in. FindData must
' run first, because it stores the search text, house code, purchase/sale kind and customer code
' that every later refresh reuses.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.Windows.Forms.DataGrid

Imports ALRAZO.modMain
Imports ALRAZO.modDBGrid
Imports ALRAZO.modDBConn
Imports ALRAZO.modTransServer

Public Class FrmProdFind

    'Grid 1열
    Private Const COL_P상품코드 As Integer = 0
    Private Const COL_P다중처리수량박스 As Integer = 1
    Private Const COL_P다중처리수량낱개 As Integer = 2
    Private Const COL_P상품명 As Integer = 3
    Private Const COL_P규격 As Integer = 4
    Private Const COL_P단가 As Integer = 5
    Private Const COL_P현재고 As Integer = 6
    Private Const COL_P관리코드 As Integer = 6

    ''' <summary>
    ''' One selected product row, copied as text from the grid cells; quantities stay strings and
    ''' are not parsed here.
    ''' </summary>
    Structure DataFields
        Dim Code As String
        Dim Name As String
        Dim Spec As String
        Dim Price As String
        Dim QntEa As String
        Dim QntBox As String
        Dim QntJego As String
    End Structure

    'property Selest data
    Private mFindText As String = ""
    ''' <summary>
    ''' Fixed pool of 200 selection slots (indexes 0 to 199), filled in order by RowSelect;
    ''' mSelCount is the next free slot.
    ''' </summary>
    Private mSelData(199) As DataFields
    Private mScode As Integer
    Private mBSG As enmBuySellGubun2
    Private mCCode As String = ""
    ''' <summary>
    ''' Reset to 0 by FindData and the Load handler, but not before a multi-save, so rows added
    ''' there follow any already chosen in this form instance.
    ''' </summary>
    Private mSelCount As Integer

    ''' <summary>
    ''' Holds the search text when the product was found through the serial table; cleared at the
    ''' start of every Refresh_Sheet.
    ''' </summary>
    Public mSerialNo As String = ""

    Public ReadOnly Property SelCount() As Integer
        Get
            Return mSelCount
        End Get
    End Property

    ''' <summary>
    ''' Returns the whole 200-slot array; only the first SelCount entries are filled by the current
    ''' selection.
    ''' </summary>
    Public ReadOnly Property SelData() As DataFields()
        Get
            Return mSelData
        End Get
    End Property

    ''' <summary>
    ''' Copies one grid row into the next free mSelData slot and returns False without copying once
    ''' 200 rows are already held.
    ''' </summary>
    Private Function RowSelect(ByVal Row As Long) As Boolean
        Dim nAdd As Integer

        RowSelect = False

        If mSelCount > 199 Then
            MessageBox.Show("최대 200건까지 선택가능합니다.")
            Exit Function
        End If

        ' When the safe-quantity column is present it sits at grid index 1, so every column after
        ' the code moves right by one. For example, the name is read from index 4 instead of 3.
        nAdd = 0
        If OPT_CUST_SAFEQNT Then
            nAdd = 1
        End If

        With Me
            mSelData(mSelCount).Code = DGProduct.Item(Row, 0).ToString
            mSelData(mSelCount).Name = DGProduct.Item(Row, 3 + nAdd).ToString
            mSelData(mSelCount).Spec = DGProduct.Item(Row, 4 + nAdd).ToString
            mSelData(mSelCount).Price = DGProduct.Item(Row, 5 + nAdd).ToString

            mSelData(mSelCount).QntEa = DGProduct.Item(Row, 2 + nAdd).ToString
            mSelData(mSelCount).QntBox = DGProduct.Item(Row, 1 + nAdd).ToString

            mSelData(mSelCount).QntJego = DGProduct.Item(Row, 6 + nAdd).ToString
            mSelData(mSelCount).QntJego = DGProduct.Item(Row, 6 + nAdd).ToString
        End With

        mSelCount = mSelCount + 1
        RowSelect = True
    End Function

    ''' <summary>
    ''' Returns the number of rows found; 0 means nothing usable. With exactly one row, that row is
    ''' selected at once and DialogResult becomes OK without user action.
    ''' </summary>
    Public Function FindData(ByVal sFindText As String, ByVal eBSG As Integer, ByVal HouseCode As Integer, Optional ByVal sChoSung As String = "", Optional ByVal CCode As String = "") As Integer
        Dim nRetVal As Integer

        ' Search text and customer code pass through CnvSQLData here, once, because Refresh_Sheet
        ' inserts them into SQL literals as they are.
        mFindText = modMain.CnvSQLData(sFindText)
        mScode = HouseCode
        mBSG = eBSG
        mCCode = modMain.CnvSQLData(CCode)
        mSelCount = 0
        ' Cleared so that a leftover OK from an earlier search is not mistaken for a selection
        ' made by this call.
        Me.DialogResult = System.Windows.Forms.DialogResult.None

        nRetVal = Refresh_Sheet(sChoSung)

        Select Case nRetVal
            Case 0
                modMain.MyMsgBox("검색된 상품이 없습니다", "")

            Case 1
                ' A single returned row with an empty code cell is treated as no result, and the
                ' count is forced to 0.
                If Len(DGProduct.Item(0, 0).ToString) = 0 Then
                    modMain.MyMsgBox("검색된 거래처가 없습니다", "")
                    nRetVal = 0
                    GoTo EndProcess
                End If

                If RowSelect(0) = False Then
                    nRetVal = 0
                    GoTo EndProcess
                End If
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Select

EndProcess:
        FindData = nRetVal
    End Function

    ''' <summary>
    ''' Rebuilds the product grid from a fresh server query and returns the row count, or 0 on error
    ''' or no match. The serial fallback applies only when the normal query returns nothing, serial
    ''' matching is on, the current mode is not an order and this lookup is for a sale.
    ''' </summary>
    Private Function Refresh_Sheet(Optional ByVal sChoSung As String = "") As Integer
        Dim nRetVal As Integer
        Dim DataTable1 As New DataTable("Product")
        Dim Sql As String
        Dim Buf As String
        Dim FindQue As String
        Dim LikeString As String
        Dim pFindStatus As Double
        Dim pBorder As Double
        Dim pQry As String

        Dim sPrice As String = "saleprice"

        nRetVal = 0
        mSerialNo = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            ' Chooses which price column of product_d fills the price cell. Purchase lookups read
            ' buyprice; sale and any other kind keep the saleprice default.
            Select Case mBSG
                Case enmBuySellGubun2.BSG2_매입 : sPrice = "buyprice"
                Case enmBuySellGubun2.BSG2_매출 : sPrice = "saleprice"
            End Select

            Sql = ""
            ' Every request starts with a header line of tab-separated login ID, user code and two
            ' fixed codes, ended by vbCr, before the SQL text.
            Sql = Sql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr

            Sql = Sql & " SELECT m.code"
            If modMain.OPT_CUST_SAFEQNT = True Then Sql = Sql & ", cs.safe_qnt"
            ' Box and piece are returned as literal zeros so the grid has editable quantity cells
            ' in the same positions as the later column layout.
            Sql = Sql + ", 0 as boxqnt, 0 as piceqnt, m.name, m.norm,  d." & sPrice & ""
            If modMain.OPT_SHOW_INVN_REAL = True Then
                Sql = Sql + ", i.qnt"
            Else
                Sql = Sql + ", 0 as qnt"
            End If
            Sql = Sql + ", m.code2"
            Sql = Sql & " FROM ((product_m as m LEFT JOIN product_d as d ON m.code = d.pcode) " & _
                        " LEFT JOIN invn_real as i ON m.code = i.pcode) "

            If modMain.OPT_CusPro = "True" Then
                Sql = Sql & " LEFT JOIN custprodmatch as cp ON cp.pcode = m.code "
            End If

            ' With the search-only option and a blank search text, the INNER JOIN limits the list
            ' to products that have a safe-quantity entry for this customer. When text is typed,
            ' or the option is off, the LEFT JOIN keeps all products.
            If OPT_CUST_SAFEQNT Then
                If OPT_CUST_SAFEQNT_ONLY_SEARCH Then
                    If Trim(mFindText) <> "" Then
                        Sql = Sql & " LEFT JOIN custsafeqntmatch as cs ON (cs.pcode = m.code AND cs.ccode =  '" & mCCode & "')"
                    Else
                        Sql = Sql & " INNER JOIN custsafeqntmatch as cs ON (cs.pcode = m.code AND cs.ccode =  '" & mCCode & "')"
                    End If
                Else
                    Sql = Sql & " LEFT JOIN custsafeqntmatch as cs ON (cs.pcode = m.code AND cs.ccode =  '" & mCCode & "')"
                End If
            End If


            Sql = Sql & " WHERE 1=1 "
            ' These conditions test columns of the left-joined product_d and invn_real tables, so
            ' a product with no matching detail or inventory row for this office and house is
            ' dropped from the result.
            Sql = Sql & " AND d.ocode = " & g_nOcode

            Sql = Sql & " AND i.scode = " & mScode
            Sql = Sql & " AND i.ocode = " & g_nOcode

            Sql = Sql & " AND m.hidden = 0 "      '20100209

            ' Snapshot of the query holding only the base joins and filters. The serial fallback
            ' later adds a single product-code condition to it, skipping customer, class,
            ' location, initial-consonant and text filters.
            FindQue = Sql
            If modMain.OPT_CusPro = "True" Then
                Sql = Sql & " AND cp.ccode = '" & mCCode & "' "
                Sql = Sql & " AND cp.btype = " & mBSG
            End If

            ' Combo entries are built as code, space, name by Load_Gubun, so the first four
            ' characters are taken as the class code. An entry "0102 …" filters on '0102'. Index 0
            ' is the "전체" entry and adds no filter.
            If CmbGubun.SelectedIndex > 0 Then Sql = Sql & " AND m.classcode = '" & modMain.CnvSQLData(Strings.Left(CmbGubun.Text, 4)) & "'"

            If Me.txtLoadplace.Text.Trim <> "" Then   '20100209
                Sql = Sql & " AND d.loadplace LIKE '%" + modMain.CnvSQLData(Me.txtLoadplace.Text.Trim) + "%'"
            End If

            ' Maps the clicked initial consonant to a half-open range of syllables by comparing
            ' the whole name against two strings. For example, ㄱ keeps names from '가' up to but
            ' not including '나', so a name starting with '고' matches. ㅎ has no upper bound.
            Select Case sChoSung
                Case ""
                Case "ㄱ"
                    Sql = Sql & " AND m.name >= '가' AND m.name < '나' "
                Case "ㄴ"
                    Sql = Sql & " AND m.name >= '나' AND m.name < '다' "
                Case "ㄷ"
                    Sql = Sql & " AND m.name >= '다' AND m.name < '라' "
                Case "ㄹ"
                    Sql = Sql & " AND m.name >= '라' AND m.name < '마' "
                Case "ㅁ"
                    Sql = Sql & " AND m.name >= '마' AND m.name < '바' "
                Case "ㅂ"
                    Sql = Sql & " AND m.name >= '바' AND m.name < '사' "
                Case "ㅅ"
                    Sql = Sql & " AND m.name >= '사' AND m.name < '아' "
                Case "ㅇ"
                    Sql = Sql & " AND m.name >= '아' AND m.name < '자' "
                Case "ㅈ"
                    Sql = Sql & " AND m.name >= '자' AND m.name < '차' "
                Case "ㅊ"
                    Sql = Sql & " AND m.name >= '차' AND m.name < '카' "
                Case "ㅋ"
                    Sql = Sql & " AND m.name >= '카' AND m.name < '타' "
                Case "ㅌ"
                    Sql = Sql & " AND m.name >= '타' AND m.name < '파' "
                Case "ㅍ"
                    Sql = Sql & " AND m.name >= '파' AND m.name < '하' "
                Case "ㅎ"
                    Sql = Sql & " AND m.name >= '하' "
            End Select

            If Trim(mFindText) <> "" Then
                Sql = Sql & " AND ( "
                LikeString = ""

                ' Picks the match style. 0 is contains, 1 starts-with, 2 ends-with and 3 exact.
                ' For example, text abc with style 1 becomes LIKE 'abc%'.
                Select Case modMain.OPT_ProSelKind
                    Case 0
                        LikeString = "LiKE '%" & mFindText & "%'"

                    Case 1
                        LikeString = "LiKE '" & mFindText & "%'"

                    Case 2
                        LikeString = "LiKE '%" & mFindText & "'"

                    Case 3
                        LikeString = "= '" & mFindText & "'"
                End Select


                ' The searched fields come from a stored setting. 0 searches name, code, all six
                ' barcode columns, code2 and norm; 1 to 5 search one group each: name, code, the
                ' barcodes, code2 or norm.
                pFindStatus = Val(GetRegeditValue("FrmInput_CmbProdSel", "0"))
                If pFindStatus = 0 Then
                    Sql = Sql & " m.name " & LikeString
                    Sql = Sql & " OR m.code " & LikeString
                    Sql = Sql & " OR m.bcode " & LikeString
                    '----------------수정: 20130318 바코드 추가 사용
                    Sql = Sql & " OR m.bcode2 " & LikeString
                    Sql = Sql & " OR m.bcode3 " & LikeString
                    Sql = Sql & " OR m.bcode4 " & LikeString
                    Sql = Sql & " OR m.bcode5 " & LikeString
                    Sql = Sql & " OR m.bcode6 " & LikeString
                    '--------------------------------------------------------------------------
                    '----------------수정: 할인 바코드 추가 사용
                    Sql = Sql & " OR m.code2 " & LikeString
                    '--------------------------------------------------------------------------
                    Sql = Sql & " OR m.norm " & LikeString
                ElseIf pFindStatus = 1 Then
                    Sql = Sql & " m.name " & LikeString
                ElseIf pFindStatus = 2 Then
                    Sql = Sql & " m.code " & LikeString
                ElseIf pFindStatus = 3 Then
                    Sql = Sql & " m.bcode " & LikeString
                    '----------------수정: 20130318 바코드 추가 사용
                    Sql = Sql & " OR m.bcode2 " & LikeString
                    Sql = Sql & " OR m.bcode3 " & LikeString
                    Sql = Sql & " OR m.bcode4 " & LikeString
                    Sql = Sql & " OR m.bcode5 " & LikeString
                    Sql = Sql & " OR m.bcode6 " & LikeString
                    '--------------------------------------------------------------------------
                ElseIf pFindStatus = 4 Then
                    '----------------수정: 할인 바코드 추가 사용
                    Sql = Sql & " m.code2 " & LikeString
                    '--------------------------------------------------------------------------
                ElseIf pFindStatus = 5 Then
                    Sql = Sql & " m.norm " & LikeString
                End If

                Sql = Sql & ")"
            End If

            ' This stock filter and the set-only filter below are added after the text filter, so
            ' they narrow every kind of search.
            If modMain.OPT_InJego = "True" Then
                Sql = Sql & " AND i.qnt > 0 "
            End If
            If chkFindOnlySet.Checked AndAlso chkFindOnlySet.Enabled Then
                Sql = Sql & " AND m.bmanage = 2 "
            End If
            Sql = Sql + " ORDER BY"

            ' SortProd 0 orders by name, spec and code; 2 by code2; any other value, including the
            ' default 1, orders by code.
            pBorder = Val(GetOptionValue("SortProd", "1"))
            If pBorder = 0 Then
                Sql = Sql & " m.name, m.norm, m.code"
            ElseIf pBorder = 2 Then
                Sql = Sql & " m.code2"
            Else
                Sql = Sql & " m.code"
            End If

            ' PROD_LIMIT_IDX is the saved cmbLimit index. 1, 2 and 3 give 100, 200 and 500 rows,
            ' and any other value gives 50.
            pQry = GetOptionValue("PROD_LIMIT_IDX", "0")
            If pQry = "1" Then
                Sql = Sql & " LIMIT 100"
            ElseIf pQry = "2" Then
                Sql = Sql & " LIMIT 200"
            ElseIf pQry = "3" Then
                Sql = Sql & " LIMIT 500"
            Else
                Sql = Sql & " LIMIT 50"
            End If

            Buf = SendDataToServer(Sql)
            ' A response starting with "e" is treated as a server error and a bare "s" as an empty
            ' result. Otherwise the first character is a status mark before the row data.
            If Buf.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                nRetVal = 0
                GoTo EndProcess
            End If

            If Buf = "s" Then
                If OPT_PC_ProdSerial AndAlso g_eBSG <> enmBuySellGubun.BSG_주문 AndAlso mBSG = enmBuySellGubun2.BSG2_매출 Then
                    Sql = ""
                    Sql = Sql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
                    ' Looks up the most recent serial record whose serial equals the search text
                    ' and takes its product code, with the same request header as the main query.
                    Sql = Sql & " SELECT pcode FROM serial WHERE serial = '" & mFindText & "' ORDER BY code DESC LIMIT 0,1 "
                    Buf = SendDataToServer(Sql)
                    If Buf.StartsWith("e") Then
                        MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                        nRetVal = 0
                        GoTo EndProcess
                    End If

                    If Buf = "s" Then
                        nRetVal = 0
                        GoTo EndProcess
                    End If

                    If (Buf = "s" OrElse Buf.Substring(0, 1) = "e") Then
                        nRetVal = 0
                        GoTo EndProcess
                    End If

                    Try
                        ' Drops the status character so Buf holds just the product code; mSerialNo
                        ' records that this result came through a serial.
                        Buf = Buf.Substring(1)
                        mSerialNo = mFindText
                    Catch ex As Exception
                    End Try

                    ' Product-code condition added to the base snapshot. Its response is then laid
                    ' out with the same columns as a normal search, plus one extra serial column.
                    FindQue = FindQue & " AND d.pcode = '" & modMain.CnvSQLData(Buf.Trim) & "'"
                    Buf = SendDataToServer(FindQue)
                    If (Buf = "s" OrElse Buf.Substring(0, 1) = "e") Then
                        mSerialNo = ""
                        nRetVal = 0
                        GoTo EndProcess
                    End If

                    DataTable1.Columns.Add(New DataColumn("코드", GetType(System.String)))
                    If modMain.OPT_CUST_SAFEQNT = True Then   '20100517
                        DataTable1.Columns.Add(New DataColumn("적정", GetType(System.String)))
                    End If
                    DataTable1.Columns.Add(New DataColumn("박스", GetType(System.String)))
                    DataTable1.Columns.Add(New DataColumn("낱개", GetType(System.String)))
                    DataTable1.Columns.Add(New DataColumn("상품명", GetType(System.String)))
                    DataTable1.Columns.Add(New DataColumn("규격", GetType(System.String)))
                    DataTable1.Columns.Add(New DataColumn("단가", GetType(System.String)))
                    DataTable1.Columns.Add(New DataColumn("현재고", GetType(System.String)))
                    DataTable1.Columns.Add(New DataColumn("관리코드", GetType(System.String)))

                    '시리얼 매칭 테이블 추가 2019
                    If OPT_PC_ProdSerial AndAlso g_eBSG <> enmBuySellGubun.BSG_주문 AndAlso mBSG = enmBuySellGubun2.BSG2_매출 Then
                        DataTable1.Columns.Add(New DataColumn("시리얼코드", GetType(System.String)))
                        ' The trailing carriage return of the last row is removed and the serial
                        ' text is added as one more tab-ended field, so it lands in the extra
                        ' column of the final row.
                        If Strings.Right(Buf, 1) = vbCr Then
                            Buf = Strings.Left(Buf, Len(Buf) - 1)
                        End If

                        Buf = Buf & mSerialNo & vbTab
                    End If

                    ' Removes the leading status character before MakeDbGrid fills DataTable1 from
                    ' the row text. The column order added above must match the SELECT list,
                    ' including the optional safe-quantity column.
                    Buf = Buf.Substring(1)
                    MakeDbGrid(DGProduct, DataTable1, Buf)
                    CreateStylePro(DGProduct)
                    nRetVal = DataTable1.Rows.Count
                    GoTo EndProcess
                End If

                nRetVal = 0
                GoTo EndProcess
            End If


            DataTable1.Columns.Add(New DataColumn("코드", GetType(System.String)))
            If modMain.OPT_CUST_SAFEQNT = True Then   '20100517
                DataTable1.Columns.Add(New DataColumn("적정", GetType(System.String)))
            End If
            DataTable1.Columns.Add(New DataColumn("박스", GetType(System.String)))
            DataTable1.Columns.Add(New DataColumn("낱개", GetType(System.String)))
            DataTable1.Columns.Add(New DataColumn("상품명", GetType(System.String)))
            DataTable1.Columns.Add(New DataColumn("규격", GetType(System.String)))
            DataTable1.Columns.Add(New DataColumn("단가", GetType(System.String)))
            DataTable1.Columns.Add(New DataColumn("현재고", GetType(System.String)))
            DataTable1.Columns.Add(New DataColumn("관리코드", GetType(System.String)))

            Buf = Buf.Substring(1)
            MakeDbGrid(DGProduct, DataTable1, Buf)
            CreateStylePro(DGProduct)
            nRetVal = DataTable1.Rows.Count

        Catch ex As Exception
            ' Any exception is shown as a message and counted as no result; Finally restores the
            ' cursor on every path except the GoTo exits, which leave the Try block directly.
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")
            nRetVal = 0
        Finally
            Cursor.Current = Cursors.Default
        End Try

EndProcess:
        Refresh_Sheet = nRetVal
    End Function

    ''' <summary>
    ''' Builds the column styles for the "Product" table. Widths are read from
    ''' Insert_ProducSelect.txt by running index with a per-column default and scaled by g_dMulty; a
    ''' width of 0 hides a column.
    ''' </summary>
    Private Sub CreateStylePro(ByRef DG1 As System.Windows.Forms.DataGrid)
        Dim TableStyle1 As New System.Windows.Forms.DataGridTableStyle
        Dim TextCol0 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol1 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol2 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol3 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol4 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol5 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol6 As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCol7 As System.Windows.Forms.DataGridTextBoxColumn

        TableStyle1.MappingName = "Product"

        TextCol0 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol0.HeaderText = "코드"
        TextCol0.MappingName = "코드"
        ' The code column always has zero width, yet it stays at index 0, which RowSelect and the
        ' mouse handler rely on.
        TextCol0.Width = Int(0 * g_dMulty)
        TextCol0.NullText = ""

        Dim nIdx As Integer = 1

        Dim TextCol7A As DataGridTextBoxColumn = Nothing
        If OPT_CUST_SAFEQNT Then '20100517
            TextCol7A = New System.Windows.Forms.DataGridTextBoxColumn
            TextCol7A.HeaderText = "적정"
            TextCol7A.MappingName = "적정"
            TextCol7A.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 40) * g_dMulty)
            TextCol7A.NullText = ""
            nIdx += 1
        End If

        TextCol1 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol1.HeaderText = "박스"
        TextCol1.MappingName = "박스"
        ' In safe-quantity mode the box column is hidden, though it still takes its index slot so
        ' the later columns keep their positions.
        If OPT_CUST_SAFEQNT Then  '20100517
            TextCol1.Width = 0
        Else
            TextCol1.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 35) * g_dMulty)
        End If
        TextCol1.NullText = ""
        nIdx += 1

        TextCol2 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol2.HeaderText = "낱개"
        TextCol2.MappingName = "낱개"
        TextCol2.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 35) * g_dMulty)
        TextCol2.NullText = ""
        nIdx += 1

        TextCol3 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol3.HeaderText = "상품명"
        TextCol3.MappingName = "상품명"
        TextCol3.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 100) * g_dMulty)
        TextCol3.NullText = ""
        nIdx += 1

        TextCol6 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol6.HeaderText = "규격"
        TextCol6.MappingName = "규격"
        TextCol6.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 50) * g_dMulty)
        TextCol6.NullText = ""
        nIdx += 1

        TextCol4 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol4.HeaderText = "단가"
        TextCol4.MappingName = "단가"
        ' The price column is hidden for purchase lookups when the buy-price-hide option is on;
        ' the price value is still fetched and copied by RowSelect.
        If mBSG = enmBuySellGubun2.BSG2_매입 AndAlso modMain.OPT_BUYPRICEHIDE = True Then
            TextCol4.Width = 0
        Else
            TextCol4.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 50) * g_dMulty)
        End If
        TextCol4.NullText = ""
        nIdx += 1

        TextCol5 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol5.HeaderText = "현재고"
        TextCol5.MappingName = "현재고"
        If modMain.OPT_SHOW_INVN_REAL Then
            TextCol5.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 50) * g_dMulty)
        Else
            TextCol5.Width = 0
        End If
        TextCol5.NullText = ""
        nIdx += 1

        TextCol7 = New System.Windows.Forms.DataGridTextBoxColumn
        TextCol7.HeaderText = "관리코드"
        TextCol7.MappingName = "관리코드"
        TextCol7.Width = Int(GetRecentColWD1("Insert_ProducSelect.txt", "0" & nIdx.ToString, 60) * g_dMulty)
        TextCol7.NullText = ""

        ' Styles are added in the same order as the DataTable columns, so a style index equals the
        ' cell index used by RowSelect and the Closing handler.
        TableStyle1.GridColumnStyles.Add(TextCol0)
        If OPT_CUST_SAFEQNT Then '20100517
            TableStyle1.GridColumnStyles.Add(TextCol7A)
        End If
        TableStyle1.GridColumnStyles.Add(TextCol1)
        TableStyle1.GridColumnStyles.Add(TextCol2)
        TableStyle1.GridColumnStyles.Add(TextCol3)
        TableStyle1.GridColumnStyles.Add(TextCol6)
        TableStyle1.GridColumnStyles.Add(TextCol4)
        TableStyle1.GridColumnStyles.Add(TextCol5)
        TableStyle1.GridColumnStyles.Add(TextCol7)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(TableStyle1)

        ' The multi-save button only appears when at least one quantity column is visible; nothing
        ' here hides it again.
        If TextCol1.Width > 0 OrElse TextCol2.Width > 0 Then  '20100224
            BtnMultiSave.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid, then searches again with the stored FindData parameters and the current
    ''' combo and location filters, with no initial-consonant filter.
    ''' </summary>
    Private Sub BtnProSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnProSelect.Click

        Call Initial_Gride_Prod()
        Call Refresh_Sheet()

    End Sub

    Private Sub btnPclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPclose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Fills the class combo with level-2 classes as "code name" entries after a fixed "전체" entry.
    ''' On a server error only that entry remains.
    ''' </summary>
    Private Sub Load_Gubun()
        Dim irow As Integer
        Dim sDbData() As String
        Dim Buf As String
        Dim Sql As String

        Try
            CmbGubun.Items.Clear()
            CmbGubun.Items.Add("전체")

            Sql = ""
            Sql = Sql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            Sql = Sql & "SELECT code, name "
            Sql = Sql & " FROM pclass "
            Sql = Sql & " WHERE plevel = 2 "
            If modMain.OPT_CmbBunru = 0 Then
                Sql = Sql & " ORDER BY fullpath "
            Else
                Sql = Sql & " ORDER BY fullpath DESC "
            End If
            Sql = Sql & " LIMIT 500 "

            Buf = SendDataToServer(Sql)

            If Not (Buf.Substring(0, 1) = "e") Then
                Buf = Buf.Substring(1)
                sDbData = Buf.Split(Chr(13))
                ' The reply ends with a carriage return, so the last piece of the split is empty
                ' and is skipped.
                For irow = 0 To sDbData.Length - 2
                    CmbGubun.Items.Add(Replace(sDbData(irow), vbTab, " "))
                Next
            Else
                MyMsgBox("소분류 데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.", "")
            End If

            CmbGubun.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox("분류(소분류) 삽입 오류", "")
        End Try

    End Sub

    ''' <summary>
    ''' Either loads the class list from the server or offers only "전체", depending on the option. It
    ''' then restores the row-limit choice that Refresh_Sheet also reads.
    ''' </summary>
    Private Sub FrmProdFind_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load '20100517
        mSelCount = 0
        If modMain.OPT_LittleGroup = "True" Then
            Call Load_Gubun()
        Else
            CmbGubun.Items.Clear()
            CmbGubun.Items.Add("전체")
            CmbGubun.SelectedIndex = 0
        End If

        cmbLimit.SelectedIndex = CInt(GetOptionValue("PROD_LIMIT_IDX", "0"))
    End Sub


    ''' <summary>
    ''' Shared by the fourteen consonant buttons; each button's text is the consonant passed to
    ''' Refresh_Sheet's range filter.
    ''' </summary>
    Private Sub BtnStrPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStrPro09.Click, BtnStrPro08.Click, BtnStrPro07.Click, BtnStrPro06.Click, BtnStrPro05.Click, BtnStrPro14.Click, BtnStrPro13.Click, BtnStrPro12.Click, BtnStrPro11.Click, BtnStrPro10.Click, BtnStrPro04.Click, BtnStrPro03.Click, BtnStrPro02.Click, BtnStrPro01.Click


        Call Initial_Gride_Prod()
        Call Refresh_Sheet(DirectCast(sender, Button).Text)

    End Sub

    Private Sub Initial_Gride_Prod()
        Dim dataset As New DataSet
        Dim dt As New DataTable("Product")

        Call Load_Product_Reset(DGProduct, dataset, dt)
    End Sub

    ''' <summary>
    ''' Binds an empty table with the same columns as Refresh_Sheet, so the grid shows headers and
    ''' styles before or between searches. Any error leaves the grid as it was.
    ''' </summary>
    Private Sub Load_Product_Reset(ByRef DG1 As System.Windows.Forms.DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Dim dt1 As New DataTable("Product")
        Try
            dt1.Columns.Add(New DataColumn("코드", GetType(System.String)))
            If modMain.OPT_CUST_SAFEQNT = True Then  '20100517
                dt1.Columns.Add(New DataColumn("적정", GetType(System.String)))
            End If
            dt1.Columns.Add(New DataColumn("박스", GetType(System.String)))
            dt1.Columns.Add(New DataColumn("낱개", GetType(System.String)))
            dt1.Columns.Add(New DataColumn("상품명", GetType(System.String)))
            dt1.Columns.Add(New DataColumn("규격", GetType(System.String)))
            dt1.Columns.Add(New DataColumn("단가", GetType(System.String)))
            dt1.Columns.Add(New DataColumn("현재고", GetType(System.String)))
            dt1.Columns.Add(New DataColumn("관리코드", GetType(System.String)))

            dataset.Tables.Add(dt1)

            DG1.DataSource = dt1
            modDBGrid.DG_Degign(DG1)

            CreateStylePro(DG1)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Selects every row whose box or piece cell holds a nonzero number, then closes with OK. Val
    ''' turns blank or non-numeric text into 0, so such rows are skipped. If the 200-row limit is
    ''' reached the loop stops and the form stays open.
    ''' </summary>
    Private Sub BtnMultiSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMultiSave.Click
        Dim dtP As DataTable
        Dim nAdd As Integer = 0
        Dim nIdx As Integer

        If modMain.OPT_CUST_SAFEQNT Then nAdd = 1

        dtP = DGProduct.DataSource
        For nIdx = 0 To dtP.Rows.Count - 1
            If Val(DGProduct.Item(nIdx, 1 + nAdd)) <> 0 OrElse Val(DGProduct.Item(nIdx, 2 + nAdd)) <> 0 Then
                If RowSelect(nIdx) = False Then Exit Sub
            End If
        Next
        If mSelCount <= 0 Then
            MessageBox.Show("박스 또는 낱개에 수량을 입력후 다중처리 버튼을 눌러주세요.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' A cell click on the name column or any later one selects that row and closes with OK. A
    ''' click on the box or piece column instead opens the number pad and writes the entered value
    ''' into that cell.
    ''' </summary>
    Private Sub DGProduct_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGProduct.MouseUp
        Dim nAdd As Integer
        Dim iRow As Integer, iCol As Integer
        Dim sVal As String, sTo As String, sTitle As String

        Dim ht As System.Windows.Forms.DataGrid.HitTestInfo

        ht = DGProduct.HitTest(e.X, e.Y)
        If (ht.Type <> System.Windows.Forms.DataGrid.HitTestType.Cell) Then Exit Sub

        Try
            nAdd = 0
            If OPT_CUST_SAFEQNT Then nAdd = 1

            iRow = DGProduct.CurrentCell.RowNumber
            If iRow < 0 Then Exit Sub
            iCol = DGProduct.CurrentCell.ColumnNumber

            If iCol >= 3 + nAdd Then
                If RowSelect(iRow) = True Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            ElseIf iCol = 1 + nAdd OrElse iCol = 2 + nAdd Then
                sVal = ""
                sTo = DGProduct.Item(iRow, iCol).ToString

                If iCol = 1 + nAdd Then
                    sTitle = "박스 수량"
                Else
                    sTitle = "낱개 수량"
                End If

                Try
                    If GotNumberTextBox(sTitle, False, sVal, modMain.enmNumPadType.INPUT_TYPE_OTHER) = FrmNum.ResultActions.ActionNone Then Exit Sub
                Catch ex As Exception
                    MessageBox.Show(ex.Message, modMain.g_sProjectName)
                Finally
                    modMain.g_iNumPadInFocus = 0
                End Try
                ' The cell is only written when the pad returns a different value, so an unchanged
                ' entry leaves the grid untouched.
                If sTo = sVal Then
                    Exit Sub
                Else
                    DGProduct.Item(iRow, iCol) = sVal
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, modMain.g_sProjectName)
        End Try
    End Sub
    ''' <summary>
    ''' Skipped while the form is not yet visible, so setting the index in Load does not save or
    ''' query. Otherwise it saves the new limit index and searches again.
    ''' </summary>
    Private Sub cmbLimit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLimit.SelectedIndexChanged
        If Me.Visible = False Then Exit Sub
        If cmbLimit.SelectedIndex = GetOptionValue("PROD_LIMIT_IDX", "0") Then Exit Sub

        SetOptionValue("PROD_LIMIT_IDX", CType(cmbLimit.SelectedIndex, String))
        Call Refresh_Sheet()
    End Sub

    Private Sub btnTxtClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTxtClear.Click
        Me.txtLoadplace.Text = ""
        Me.txtLoadplace.Focus()
    End Sub

    Private Sub lnklblKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnklblKeyboard.Click
        ' Toggles the on-screen input panel.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Saves the width of every style after the code column, with keys numbered in the same order
    ''' CreateStylePro reads them; safe-quantity mode has one more column, so it saves eight widths
    ''' instead of seven.
    ''' </summary>
    Private Sub FrmProdFind_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If modMain.OPT_CUST_SAFEQNT Then
            SetColWD("Insert_ProducSelect.txt", "적정01=" & DGProduct.TableStyles(0).GridColumnStyles(1).Width, _
                             "박스02=" & DGProduct.TableStyles(0).GridColumnStyles(2).Width, _
                             "낱개03=" & DGProduct.TableStyles(0).GridColumnStyles(3).Width, _
                             "상품명04=" & DGProduct.TableStyles(0).GridColumnStyles(4).Width, _
                             "규격05=" & DGProduct.TableStyles(0).GridColumnStyles(5).Width, _
                             "단가06=" & DGProduct.TableStyles(0).GridColumnStyles(6).Width, _
                             "현재고07=" & DGProduct.TableStyles(0).GridColumnStyles(7).Width, _
                             "관리코드08=" & DGProduct.TableStyles(0).GridColumnStyles(8).Width)
        Else
            SetColWD("Insert_ProducSelect.txt", "박스01=" & DGProduct.TableStyles(0).GridColumnStyles(1).Width, _
                             "낱개02=" & DGProduct.TableStyles(0).GridColumnStyles(2).Width, _
                             "상품명03=" & DGProduct.TableStyles(0).GridColumnStyles(3).Width, _
                             "규격04=" & DGProduct.TableStyles(0).GridColumnStyles(4).Width, _
                             "단가05=" & DGProduct.TableStyles(0).GridColumnStyles(5).Width, _
                             "현재고06=" & DGProduct.TableStyles(0).GridColumnStyles(6).Width, _
                             "관리코드07=" & DGProduct.TableStyles(0).GridColumnStyles(7).Width)
        End If
    End Sub

    ''' <summary>
    ''' The set-only choice is only saved while the checkbox is enabled and the form is visible, so
    ''' the state restored in the constructor is not written back.
    ''' </summary>
    Private Sub chkFindOnlySet_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFindOnlySet.CheckStateChanged
        If Me.Visible = False Then Exit Sub
        If Me.chkFindOnlySet.Enabled = True Then
            SetOptionValue("세트상품만조회", CType(Me.chkFindOnlySet.CheckState, String))
        End If
    End Sub

    Public Sub New()
        MyBase.New

        'Windows Form 디자이너 지원에 필요합니다.
        Me.InitializeComponent()

        ' The set-only filter can only be used when both set options are on; otherwise the box
        ' stays disabled and Refresh_Sheet ignores its checked state.
        If modMain.OPT_PC_bProdSetUse = True AndAlso modMain.OPT_UseProdSetFind = "True" Then
            Me.chkFindOnlySet.Enabled = True
        End If
        Me.chkFindOnlySet.CheckState = CInt(Val(GetOptionValue("세트상품만조회", "0")))
    End Sub
End Class
