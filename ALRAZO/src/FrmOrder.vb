''' <summary>
''' Looks up order lines for one office on the server and shows them in a DataGrid. The search
''' filters by sales or purchase side, by an order-date or delivery-date range, by an optional
''' customer and by a set of delivery status codes. On load the office list is fetched and the grid
''' gets its empty 15-column schema and style. The search button then builds a tab/CR-framed SQL
''' request, sends it through SendDataToServer and turns each tab-separated reply row into a grid
''' row. Parent order lines and their child processing lines are told apart by seq and parentseq,
''' and a running remaining quantity carries from a parent into the child rows after it. The COL_
''' constants index both the reply fields and the grid table columns, so the SELECT list, the
''' DataTable schema and the column style must keep the same order.
''' </summary>
Public Class FrmOrder

#Region "Form Main Code"
    ''' <summary>
    ''' Positions shared by the reply fields and the grid table: indexes 0 to 14 are both a SELECT
    ''' column position and a DataTable column position, so reordering either side shifts every
    ''' value.
    ''' </summary>
    Private Const COL_주문일자 = 0
    Private Const COL_순번 = 1
    Private Const COL_납품예정일 = 2
    Private Const COL_거래처명 = 3
    Private Const COL_주문메모 = 4
    Private Const COL_상품명 = 5
    Private Const COL_규격 = 6
    Private Const COL_수량 = 7
    Private Const COL_단위 = 8
    Private Const COL_상태 = 9
    Private Const COL_단가 = 10
    Private Const COL_금액 = 11
    Private Const COL_처리일자 = 12
    Private Const COL_잔량 = 13
    Private Const COL_비고 = 14
    ''' <summary>
    ''' Index 15 exists only in the server reply (d.delqnt); the grid table has just 15 columns, 0
    ''' to 14, so this index is used on reply fields only.
    ''' </summary>
    Private Const COL_처리량 = 15
    ''' <summary>
    ''' Row count of the last search, set by RefreshGrade; it stays 0 when the reply was an error or
    ''' had no rows.
    ''' </summary>
    Private m_RowCount As Integer

    Private Sub FrmOrder_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        ' A fresh, empty table named "Order", so OrderReset can give the grid headers and style
        ' before any search runs.
        Dim DBDatas As New DataSet
        Dim DBTable As New DataTable("Order")

        ' Places the main panel at the shared screen offset.
        PnlMain.Location = New Point(g_iOSX, g_iOSY)

        Call FormInit(Me)
        Call Int_date()
        ' Fills CmbOffice and selects its first entry; Load_Search_Order later reads the office
        ' code back from that selected text.
        Call LoadOffice()
        Call OrderReset(DGMain, DBDatas, DBTable)

        ' CmbKind picks the date column that the range filters on: index 0 uses m.orddate, index 1
        ' uses m.deldate.
        CmbKind.Items.Clear()
        CmbKind.Items.Add("주문")
        CmbKind.Items.Add("납품")
        CmbKind.SelectedIndex = 0

        ' CmbGubun picks the side: index 0 searches sales customers and orders with m.part = 1,
        ' index 1 searches purchase customers and orders with m.part = 0.
        CmbGubun.Items.Clear()
        CmbGubun.Items.Add("수주내역확인")
        CmbGubun.Items.Add("발주내역확인")
        CmbGubun.SelectedIndex = 0

        ' 포커스 설정 : 거래처
        TxtCustom.Focus()
        ' Shows the form and returns the cursor to default once the loading work is done.
        Me.Show()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills CmbOffice with up to 50 offices whose code is above 0, each entry as "code name".
    ''' </summary>
    Private Sub LoadOffice()

        Dim sSendMsg As String
        Dim sRtnMsg As String
        Dim nCnt As Integer
        Dim resultSet() As String

        Try
            sSendMsg = ""
            ' Request framing: login ID, user code, "002" and a count, tab-separated, then a CR
            ' and the SQL text. The count equals the number of selected columns (2 here, 19 in the
            ' order search).
            sSendMsg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            sSendMsg = sSendMsg & "SELECT code, compname "
            sSendMsg = sSendMsg & " FROM office "
            sSendMsg = sSendMsg & " WHERE code > 0 "
            sSendMsg = sSendMsg & " LIMIT 50 "
            sRtnMsg = modTransServer.SendDataToServer(sSendMsg)

            ' A reply starting with "e" is an error; otherwise its first character is a status
            ' marker that is stripped before parsing.
            If sRtnMsg.Substring(0, 1) <> "e" Then

                sRtnMsg = sRtnMsg.Substring(1)
                CmbOffice.Items.Clear()
                resultSet = sRtnMsg.Split(vbCr)
                ' Rows end in CR, so Split leaves an empty last element that the loop stops short
                ' of. Each "code<TAB>compname" row becomes "code compname", e.g. "3 Main".
                For nCnt = 0 To resultSet.Length - 2
                    CmbOffice.Items.Add(Replace(resultSet(nCnt), vbTab, " "))
                Next

            Else
                Call MyMsgBox("사업장 데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.")
            End If

            ' Runs on both branches; if the combo has no items this assignment throws, and the
            ' Catch shows the load-failure message instead.
            CmbOffice.SelectedIndex = 0

        Catch ex As Exception
            Call MyMsgBox("사업장 데이터 로드 실패")
        End Try
    End Sub

    ''' <summary>
    ''' Both pickers show yyyy-MM-dd and start on today, so the default search range is a single
    ''' day.
    ''' </summary>
    Private Sub Int_date()
        '--------------------------------------------------------
        ' 기능 : DateTimePicker 컨트롤에 오늘 날짜를 출력
        ' 입력 : 
        ' 반환 : 
        '--------------------------------------------------------
        Dim dt_d As DateTime
        dt_d = System.DateTime.Now

        With Me.DTdate1
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "yyyy-MM-dd"
        End With

        With Me.DTdate2
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "yyyy-MM-dd"
        End With
        Me.DTdate1.Value = Format(Today, "yyyy-MM-dd")
        Me.DTdate2.Value = Format(Today, "yyyy-MM-dd")
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtnClose.Click
        '------------------------------------------------
        '기 능 : 프로그램 종료
        '입 력 : 
        '반 환 : 
        '------------------------------------------------
        Me.Close()
    End Sub

    Private Sub BtnTxtClear3_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtnTxtClear3.Click
        '---------------------------------------------------
        ' 기능 : 텍스트를 지운다
        ' 입력 : 
        ' 반환 : 
        '---------------------------------------------------
        TxtCustom.Text = ""
        TxtCusCode.Text = ""
        TxtCustom.Focus()
    End Sub

    ''' <summary>
    ''' Opens the customer lookup for the side chosen in CmbGubun and copies the chosen code and
    ''' name into the text boxes. Only TxtCusCode feeds the search filter; the name is for display.
    ''' </summary>
    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)
        '----------------------------------------------------------
        ' 기능: 거래처 조회
        ' 입력: sFindText : 찾을 문자열
        '      sChoSung : 초성
        ' 반환: 
        '----------------------------------------------------------
        Dim wForm As FrmCustFind
        Dim nCnt As Integer
        Dim BsGubun As enmBuySellGubun2

        wForm = New FrmCustFind

        ' Index 0 looks up sales customers and index 1 purchase customers, matching the side that
        ' Load_Search_Order searches.
        If CmbGubun.SelectedIndex = 0 Then
            BsGubun = enmBuySellGubun2.BSG2_매출
        ElseIf CmbGubun.SelectedIndex = 1 Then
            BsGubun = enmBuySellGubun2.BSG2_매입
        End If

        '자료수가 1건 초과시는 화면을 보여준다.
        nCnt = wForm.FindData(sFindText, BsGubun, sChoSung)
        ' The dialog opens only for more than one match; with zero or one match, the result
        ' checked below is whatever DialogResult the lookup form holds after FindData.
        If nCnt > 1 Then
            wForm.ShowDialog()
        End If

        If wForm.DialogResult = Windows.Forms.DialogResult.OK Then
            TxtCusCode.Text = wForm.SelData.CustCode
            TxtCustom.Text = wForm.SelData.CustName
        Else
            ' Any result other than OK clears both fields, so no stale customer code stays in the
            ' filter, and returns focus for a new entry.
            TxtCusCode.Text = ""
            TxtCustom.Text = ""
            TxtCustom.Focus()
        End If
        ' Disposed here because a form shown with ShowDialog is not disposed when it closes.
        wForm.Dispose()
    End Sub

    Private Sub BtnCusSelect_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtnCusSelect.Click
        '------------------------------------------------------
        '기 능 : 거래처 검색
        '입 력 :
        '반 환 :
        '------------------------------------------------------
        FindCustomer(TxtCustom.Text, "")
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtnSelect.Click
        '-----------------------------------------------------
        ' 기능 : 주문서 내역을 가져온다
        ' 입력 :
        ' 반환 :
        '-----------------------------------------------------
        RefreshGrade()
        ' Shows the notice panel after the grid is filled; Timer1_Tick hides it again.
        Call MessageSelect()
    End Sub

    ''' <summary>
    ''' Wraps the search in a wait cursor and records the returned row count; the cursor is reset
    ''' even when the search returned early.
    ''' </summary>
    Private Sub RefreshGrade()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.m_RowCount = 0

        Me.m_RowCount = Me.Load_Search_Order(DGMain)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds the order query from the form's filters, sends it and rebuilds the grid from the
    ''' reply. It returns the number of rows shown, or 0 for an error or empty reply. Rows go to
    ''' DG1, while the final reset always targets DGMain.
    ''' </summary>
    Private Function Load_Search_Order(ByRef DG1 As System.Windows.Forms.DataGrid) As Integer

        Dim ds As New DataSet
        Dim dr As DataRow
        Dim dt As New DataTable("Order")

        Dim sState As Boolean
        Dim dNJanRyang As Double
        Dim dSuRyang As Double
        dNJanRyang = 0

        Dim nStatus As Integer

        ' Sales side (index 0) maps to m.part = 1 and purchase side (index 1) to m.part = 0.
        If CmbGubun.SelectedIndex = 0 Then 'A
            nStatus = 1

        ElseIf CmbGubun.SelectedIndex = 1 Then 'P
            nStatus = 0

        End If

        '사업장 번호 
        Dim pos As Integer
        ' Office text is "code name". InStr gives the 1-based position of the first space, and Val
        ' reads the leading number. For example, "12 Main" gives pos = 3, Left returns "12 ", and
        ' mOcode = 12.
        pos = InStr(CmbOffice.SelectedItem, " ")
        Dim mOcode As Integer = Val(Strings.Left(CmbOffice.SelectedItem, pos))

        Dim sqlString As String
        Dim sBasedate As String = "m.orddate"

        Try

            sqlString = ""

            ' The header count 19 matches the 19 columns in the SELECT list below.
            sqlString = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "19" & vbCr
            sqlString = sqlString & "SELECT "
            sqlString = sqlString & "m.orddate, "                   ' s  주문일자 
            sqlString = sqlString & "m.ordno, "                     '    순번
            sqlString = sqlString & "m.deldate, "                   'O  납품예정일
            sqlString = sqlString & "c.compalias, "                  'O  거래처명
            sqlString = sqlString & "m.bigo As mbigo, "             '    주문메모
            sqlString = sqlString & "d.pname, "                     '    상품명
            sqlString = sqlString & "d.pnorm, "                     '    규격
            sqlString = sqlString & "d.ordqnt, "                    '    수량
            sqlString = sqlString & "p.unit, "                      '    단위
            sqlString = sqlString & "d.deltype, "                   '    상태
            sqlString = sqlString & "d.price, "                     '    단가
            ' Literals 11 and 13 are placeholders that keep later fields at their COL_ positions;
            ' the loop fills those grid columns with a computed amount and remaining quantity.
            sqlString = sqlString & "11, "                          '    금액
            sqlString = sqlString & "d.dealdate, "                  '    처리일자
            sqlString = sqlString & "13, "                          '    잔량
            sqlString = sqlString & "d.bigo AS dbigo, "             '    비고
            sqlString = sqlString & "d.delqnt, "                    '    처리량
            ' Fields 16 to 18 are not shown. Field 17 (seq) and field 18 (parentseq) decide
            ' whether a reply row is a parent line or a child line.
            sqlString = sqlString & "p.code AS pcode, "             'h   품목코드
            sqlString = sqlString & "d.seq, "                       'h   주문순번
            sqlString = sqlString & "d.parentseq "                  'h   주문순번
            sqlString = sqlString & " FROM ordbook_m AS m, ordbook_d AS d, customer AS c, product_m AS p "
            sqlString = sqlString & " WHERE m.ccode = c.code AND m.ordno = d.ordno AND d.pcode = p.code"

            sqlString = sqlString & " AND m.ocode = " & mOcode
            sqlString = sqlString & " AND m.part = " & nStatus
            ' AND binds tighter than OR, so the clause reads deldate = '' OR (base >= from AND
            ' base <= to). Orders with an empty delivery date therefore appear for every range.
            sqlString = sqlString & " AND (m.deldate = '' "

            If CmbKind.SelectedIndex = 0 Then
                sBasedate = "m.orddate"
            ElseIf CmbKind.SelectedIndex = 1 Then
                sBasedate = "m.deldate"
            End If

            ' Both dates pass through DataFormatChange before quoting, and the range includes both
            ' end days.
            sqlString = sqlString & " or " & sBasedate & " >= '" & DataFormatChange(DTdate1.Value.ToShortDateString) & "' "
            sqlString = sqlString & " AND " & sBasedate & " <= '" & DataFormatChange(DTdate2.Value.ToShortDateString) & "' "
            sqlString = sqlString & " )"


            ' cust code
            If Trim(TxtCusCode.Text) <> "" Then
                ' Single quotes are doubled so the customer code stays a single SQL string
                ' literal.
                sqlString = sqlString & " AND m.ccode = '" & Replace(TxtCusCode.Text, "'", "''") & "'"
            End If

            Dim str_Chkdata As String = ""

            ' Each checked box adds its deltype code: ChkMi 0, ChkHwan 1, ChkChu 2, ChkBo 3,
            ' ChkYhun 4, joined with commas. For example, ChkHwan and ChkBo give "1,3".
            If ChkMi.Checked = True Then
                str_Chkdata = "0"
            End If

            If ChkHwan.Checked = True Then
                If str_Chkdata = "" Then
                    str_Chkdata = "1"
                Else
                    str_Chkdata = str_Chkdata & ",1"
                End If
            End If

            If ChkChu.Checked = True Then
                If str_Chkdata = "" Then
                    str_Chkdata = "2"
                Else
                    str_Chkdata = str_Chkdata & ",2"
                End If

            End If

            If ChkBo.Checked = True Then
                If str_Chkdata = "" Then
                    str_Chkdata = "3"
                Else
                    str_Chkdata = str_Chkdata & ",3"
                End If

            End If

            If ChkYhun.Checked = True Then
                If str_Chkdata = "" Then
                    str_Chkdata = "4"
                Else
                    str_Chkdata = str_Chkdata & ",4"
                End If

            End If

            ' With no box checked, all five codes 0 to 4 are listed, so status does not narrow the
            ' search.
            If str_Chkdata = "" Then
                str_Chkdata = "0,1,2,3,4"
            End If

            sqlString = sqlString & " and d.deltype IN (" & str_Chkdata & ")"

            ' Sorting by order, then parentseq, then seq groups each parent line with its child
            ' lines. The running remaining quantity in the loop relies on a parent row arriving
            ' before its children. At most 50 rows return.
            sqlString = sqlString & " ORDER BY m.orddate, m.ordno, d.parentseq, d.seq"
            sqlString = sqlString & " LIMIT 50 "

            Dim sReqDatas As String
            sReqDatas = SendDataToServer(sqlString)

            ' An "e" reply shows a message and returns 0 without touching the grid.
            If sReqDatas.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.")
                Load_Search_Order = 0
                Exit Function
            End If

            ' A bare "s" reply means no rows. The table then stays without columns, and the reset
            ' below leaves a header-only grid.
            If sReqDatas <> "s" Then
                dt.Columns.Add(New DataColumn("주문일자", GetType(System.String)))
                dt.Columns.Add(New DataColumn("NO", GetType(System.String)))
                dt.Columns.Add(New DataColumn("납품예정일", GetType(System.String)))
                dt.Columns.Add(New DataColumn("거래처명", GetType(System.String)))
                dt.Columns.Add(New DataColumn("주문메모", GetType(System.String)))
                dt.Columns.Add(New DataColumn("상품명", GetType(System.String)))
                dt.Columns.Add(New DataColumn("규격", GetType(System.String)))
                dt.Columns.Add(New DataColumn("수량", GetType(System.String)))
                dt.Columns.Add(New DataColumn("단위", GetType(System.String)))
                dt.Columns.Add(New DataColumn("상태", GetType(System.String)))
                dt.Columns.Add(New DataColumn("단가", GetType(System.String)))
                dt.Columns.Add(New DataColumn("금액", GetType(System.String)))
                dt.Columns.Add(New DataColumn("처리일자", GetType(System.String)))
                dt.Columns.Add(New DataColumn("잔량", GetType(System.String)))
                dt.Columns.Add(New DataColumn("비고", GetType(System.String)))

                ' Drops the leading status character, then one trailing CR, so Split yields
                ' exactly one element per row.
                sReqDatas = sReqDatas.Substring(1)

                If Strings.Right(sReqDatas, 1) = vbCr Then
                    sReqDatas = Strings.Left(sReqDatas, Len(sReqDatas) - 1)
                End If

                Dim resultSet() As String = sReqDatas.Split(vbCr)
                Dim colData() As String
                Dim i As Integer

                For i = 0 To resultSet.Length - 1
                    colData = resultSet(i).Split(vbTab)
                    dr = dt.NewRow()
                    ' A row whose seq equals its parentseq, or whose parentseq is 0, is a parent
                    ' line and restarts the remaining quantity at its ordered quantity. Any other
                    ' row is a child line and subtracts its processed quantity (field 15) from the
                    ' carried remainder. Example: parent ordered 10, children processed 3 then 4,
                    ' so the remainder goes 10, 7, 3.
                    If colData(17) = colData(18) Or Val(colData(18)) = 0 Then
                        sState = False
                        dNJanRyang = Val(colData(7))
                    Else
                        sState = True
                        dNJanRyang = dNJanRyang - Val(colData(COL_처리량))
                    End If

                    dr(COL_주문일자) = IIf(IsDBNull(colData(0)), "", colData(0)) '0 주문일자
                    dr(COL_순번) = IIf(IsDBNull(colData(1)), "", colData(1)) '1 순번
                    dr(COL_납품예정일) = IIf(IsDBNull(colData(2)), "보관중", colData(2)) '2 납품예정일
                    dr(COL_거래처명) = IIf(IsDBNull(colData(3)), "", colData(3)) '3 거래처명
                    dr(COL_주문메모) = IIf(IsDBNull(colData(4)), "", colData(4)) '4 주문메모
                    dr(COL_상품명) = IIf(IsDBNull(colData(5)), "", colData(5)) '5 상품명
                    dr(COL_규격) = IIf(IsDBNull(colData(6)), "", colData(6)) '6 규격

                    ' Parent rows show the ordered quantity, child rows their processed quantity.
                    If sState Then
                        '7 수량
                        dSuRyang = Val(colData(COL_처리량))
                    Else
                        '7 수량
                        dSuRyang = Val(colData(7))
                    End If

                    dr(COL_수량) = dSuRyang.ToString
                    dr(COL_단위) = IIf(IsDBNull(colData(8)), "", colData(8)) '8 단위

                    ' Code 0 shows "주문". Code 1 shows "납품" on child rows and its state name on
                    ' parent rows. Other codes show their name, and on parent rows add ordered
                    ' minus processed: code 2 with 10 ordered and 4 processed gives "취소(6)".
                    If Val(colData(9)) <> 0 Then '9 상태 
                        Dim Del_State As String
                        If Val(colData(9)) = 1 Then
                            If sState Then
                                Del_State = "납품"
                            Else
                                Del_State = GetDelStateName(Val(colData(9)))
                            End If
                        Else
                            Del_State = GetDelStateName(Val(colData(9)))
                            If Not sState Then
                                Del_State = Del_State & "(" & (Val(colData(7)) - Val(colData(COL_처리량))) & ")"
                            End If
                        End If
                        dr(COL_상태) = Del_State
                    Else
                        dr(COL_상태) = "주문"
                    End If

                    dr(COL_단가) = Format(Val(IIf(IsDBNull(colData(COL_단가)), "", colData(COL_단가))), "#,##0.###")
                    ' Amount is unit price times field 7, formatted with thousands separators and
                    ' up to three decimals; e.g. 1500 times 3 gives "4,500".
                    dr(COL_금액) = Format(Val(colData(COL_단가)) * Val(colData(7)), "#,##0.###")
                    dr(COL_처리일자) = IIf(IsDBNull(colData(COL_처리일자)), "", colData(COL_처리일자))
                    ' Remaining is shown for child rows and for status-0 parents, where it is the
                    ' full ordered quantity; a parent with any other status shows 0.
                    If sState Or Val(colData(9)) = 0 Then
                        dr(COL_잔량) = dNJanRyang.ToString
                    Else
                        dr(COL_잔량) = "0"
                    End If
                    dr(COL_비고) = IIf(IsDBNull(colData(COL_비고)), "", colData(COL_비고))

                    dt.Rows.Add(dr)
                Next

                ' Binding a table named "Order" lets the "Order" table style from CreateStyleOrder
                ' apply.
                DG1.DataSource = dt
                Call DG_Degign(DG1)
                CreateStyleOrder(DG1)
                ' The rows actually added, at most 50 because of the LIMIT.
                Load_Search_Order = dt.Rows.Count
            End If

            ' Runs on both non-error paths. After a filled reply the table already has these
            ' columns, so the first Add in OrderReset throws, its empty Catch skips the rest, and
            ' the filled grid stays. After an "s" reply the columns are added fresh, bound and
            ' cleared, leaving headers only.
            Call OrderReset(DGMain, ds, dt)

        Catch ex As Exception
            Call MyMsgBox("주문내역 그리드 표시 오류")
        End Try

    End Function

    ''' <summary>
    ''' Maps a deltype code to its status label, and codes outside 0 to 4 give "오류". Callers pass a
    ''' Double from Val, which is converted to Integer on the call.
    ''' </summary>
    Private Function GetDelStateName(ByVal iCode As Integer) As String

        Dim Del_State As String

        Select Case iCode
            Case 0
                Del_State = "주문"
            Case 1
                Del_State = "완납"
            Case 2
                Del_State = "취소"
            Case 3
                Del_State = "보관"
            Case 4
                Del_State = "연기"
            Case Else
                Del_State = "오류"
        End Select

        GetDelStateName = Del_State
    End Function

    ''' <summary>
    ''' Gives dt the 15 string columns in COL_ order, binds it to the grid and applies the style.
    ''' Any exception, including a column name that already exists, is swallowed and ends the method
    ''' early.
    ''' </summary>
    Private Sub OrderReset(ByRef DG1 As System.Windows.Forms.DataGrid, ByRef dsOrder As DataSet, ByRef dt As DataTable)

        Try

            dt.Columns.Add(New DataColumn("주문일자", GetType(System.String)))
            dt.Columns.Add(New DataColumn("NO", GetType(System.String)))
            dt.Columns.Add(New DataColumn("납품예정일", GetType(System.String)))
            dt.Columns.Add(New DataColumn("거래처명", GetType(System.String)))
            dt.Columns.Add(New DataColumn("주문메모", GetType(System.String)))
            dt.Columns.Add(New DataColumn("상품명", GetType(System.String)))
            dt.Columns.Add(New DataColumn("규격", GetType(System.String)))
            dt.Columns.Add(New DataColumn("수량", GetType(System.String)))
            dt.Columns.Add(New DataColumn("단위", GetType(System.String)))
            dt.Columns.Add(New DataColumn("상태", GetType(System.String)))
            dt.Columns.Add(New DataColumn("단가", GetType(System.String)))
            dt.Columns.Add(New DataColumn("금액", GetType(System.String)))
            dt.Columns.Add(New DataColumn("처리일자", GetType(System.String)))
            dt.Columns.Add(New DataColumn("잔량", GetType(System.String)))
            dt.Columns.Add(New DataColumn("비고", GetType(System.String)))

            DG1.DataSource = dt
            Call DG_Degign(DG1)

            CreateStyleOrder(DG1)
            ' Clearing the rows keeps the schema, so the bound grid keeps its headers.
            dt.Clear()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds one table style whose column mapping names must equal the DataTable column names; the
    ''' add order below is the left-to-right display order.
    ''' </summary>
    Private Sub CreateStyleOrder(ByRef DG1 As System.Windows.Forms.DataGrid)

        Dim ts As New DataGridTableStyle
        ' Must equal the DataTable name "Order" used by both callers; with another name the grid
        ' would fall back to its default columns.
        ts.MappingName = "Order"
        Dim TextCol1 As New DataGridTextBoxColumn '주문일자:0
        TextCol1.HeaderText = "주문일자"
        TextCol1.MappingName = "주문일자"
        ' Widths are base sizes scaled by g_dMulty and truncated by Int; e.g. 70 at a factor of
        ' 1.5 gives 105.
        TextCol1.Width = Int(70 * g_dMulty)
        TextCol1.NullText = ""
        Dim TextCol2 As New DataGridTextBoxColumn '순번:1
        TextCol2.HeaderText = "NO"
        TextCol2.MappingName = "NO"
        TextCol2.Width = Int(22 * g_dMulty)
        TextCol2.NullText = ""
        Dim TextCol3 As New DataGridTextBoxColumn '납품예정일:2
        TextCol3.HeaderText = "납품예정일"
        TextCol3.MappingName = "납품예정일"
        TextCol3.Width = Int(70 * g_dMulty)
        TextCol3.NullText = ""
        Dim TextCol4 As New DataGridTextBoxColumn '거래처명:3 
        TextCol4.HeaderText = "거래처명"
        TextCol4.MappingName = "거래처명"
        TextCol4.Width = Int(70 * g_dMulty)
        TextCol4.NullText = ""
        Dim TextCol5 As New DataGridTextBoxColumn '주문메모:4
        TextCol5.HeaderText = "주문메모"
        TextCol5.MappingName = "주문메모"
        TextCol5.Width = Int(70 * g_dMulty)
        TextCol5.NullText = ""
        Dim TextCol6 As New DataGridTextBoxColumn '상품명:5
        TextCol6.HeaderText = "상품명"
        TextCol6.MappingName = "상품명"
        TextCol6.Width = Int(70 * g_dMulty)
        TextCol6.NullText = ""
        Dim TextCol7 As New DataGridTextBoxColumn '규격:6
        TextCol7.HeaderText = "규격"
        TextCol7.MappingName = "규격"
        TextCol7.Width = Int(40 * g_dMulty)
        TextCol7.NullText = ""
        Dim TextCol8 As New DataGridTextBoxColumn ' 수량:7
        TextCol8.HeaderText = "수량"
        TextCol8.MappingName = "수량"
        TextCol8.Width = Int(40 * g_dMulty)
        TextCol8.NullText = ""
        Dim TextCol9 As New DataGridTextBoxColumn ' 단위 :8
        TextCol9.HeaderText = "단위"
        TextCol9.MappingName = "단위"
        TextCol9.Width = Int(40 * g_dMulty)
        TextCol9.NullText = ""
        Dim TextCol10 As New DataGridTextBoxColumn ' 상태 :9
        TextCol10.HeaderText = "상태"
        TextCol10.MappingName = "상태"
        TextCol10.Width = Int(35 * g_dMulty)
        TextCol10.NullText = ""

        Dim TextCol11 As New DataGridTextBoxColumn ' 단가 :10
        TextCol11.HeaderText = "단가"
        TextCol11.MappingName = "단가"
        TextCol11.Width = Int(60 * g_dMulty)
        TextCol11.NullText = ""
        Dim TextCol12 As New DataGridTextBoxColumn ' 금액 :11
        TextCol12.HeaderText = "금액"
        TextCol12.MappingName = "금액"
        TextCol12.Width = Int(60 * g_dMulty)
        TextCol12.NullText = ""
        Dim TextCol13 As New DataGridTextBoxColumn '처리일자:12
        TextCol13.HeaderText = "처리일자"
        TextCol13.MappingName = "처리일자"
        TextCol13.Width = Int(70 * g_dMulty)
        TextCol13.NullText = ""
        Dim TextCol14 As New DataGridTextBoxColumn ' 잔량:13
        TextCol14.HeaderText = "잔량"
        TextCol14.MappingName = "잔량"
        TextCol14.Width = Int(40 * g_dMulty)
        TextCol14.NullText = ""
        Dim TextCol15 As New DataGridTextBoxColumn '비고:14
        TextCol15.HeaderText = "비고"
        TextCol15.MappingName = "비고"
        TextCol15.Width = Int(50 * g_dMulty)
        TextCol15.NullText = ""


        ts.GridColumnStyles.Add(TextCol1)
        ts.GridColumnStyles.Add(TextCol2)
        ts.GridColumnStyles.Add(TextCol3)
        ts.GridColumnStyles.Add(TextCol4)
        ts.GridColumnStyles.Add(TextCol5)
        ts.GridColumnStyles.Add(TextCol6)
        ts.GridColumnStyles.Add(TextCol7)
        ts.GridColumnStyles.Add(TextCol8)
        ts.GridColumnStyles.Add(TextCol9)
        ts.GridColumnStyles.Add(TextCol10)
        ts.GridColumnStyles.Add(TextCol11)
        ts.GridColumnStyles.Add(TextCol12)
        ts.GridColumnStyles.Add(TextCol13)
        ts.GridColumnStyles.Add(TextCol14)
        ts.GridColumnStyles.Add(TextCol15)

        ' Clearing first stops repeated calls from adding a second style with the same mapping
        ' name.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' Shows PnlSelect at a scaled position and starts Timer1. Timer1_Tick hides the panel and
    ''' stops the timer, so the notice stays up for g_nTimerTime milliseconds.
    ''' </summary>
    Private Sub MessageSelect()
        Try
            With PnlSelect
                .Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
                .Visible = True
            End With
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Forwards to BtnClose_Click, which closes the form.
    ''' </summary>
    Private Sub BtnClose2_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs)
        Call BtnClose_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Forwards to BtnSelect_Click, which runs the same search and shows the same notice.
    ''' </summary>
    Private Sub BtnSelect2_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs)
        Call BtnSelect_Click(sender, e)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Stopping the timer on the first tick makes the notice show once per search.
            PnlSelect.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception
            Call MyMsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem3.Click

        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem2.Click

        ' Each click flips the input panel between enabled and disabled.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If

    End Sub

    Private Sub CmbGubun_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CmbGubun.SelectedIndexChanged
        ' The customer lookup depends on the sales or purchase side, so a code picked under the
        ' other side is cleared.
        TxtCustom.Text = ""
        TxtCusCode.Text = ""
    End Sub

    Private Sub CmbOffice_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CmbOffice.SelectedIndexChanged
        ' Clears the customer whenever the office changes, including when LoadOffice selects the
        ' first entry.
        TxtCustom.Text = ""
        TxtCusCode.Text = ""
    End Sub

    Private Sub BtnBig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBig.Click
        ' The button text records the layout. "B" means normal, and a click enlarges the grid
        ' panel to top 28 and height 242. "S" restores top 141 and height 129. In both layouts the
        ' grid is 4 units shorter than its panel.
        If BtnBig.Text = "B" Then
            Panel30.Location = New Point(Int(4 * g_dMulty), Int(28 * g_dMulty))
            Panel30.Height = Int(242 * g_dMulty)
            DGMain.Height = Int(238 * g_dMulty)
            BtnBig.Text = "S"
        ElseIf BtnBig.Text = "S" Then
            Panel30.Location = New Point(Int(4 * g_dMulty), Int(141 * g_dMulty))
            Panel30.Height = Int(129 * g_dMulty)
            DGMain.Height = Int(125 * g_dMulty)
            BtnBig.Text = "B"
        End If
    End Sub
#End Region
End Class
