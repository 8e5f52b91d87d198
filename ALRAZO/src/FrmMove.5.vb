' Saves stock moves of one product between an office and store pair, either into invn_move dated
' today or into invn_move_plan dated by the picker, depending on TBL_NAME set from the menu.
' btnStoreSave_Click or a pick in the product list leads to Save_Move, which checks the input,
' works out box and piece counts, and asks Move_Gubun whether a matching entry already exists.
' Move_Gubun must run before the request is built, because it fills g_pBoxQut, g_pPiceQut and
' g_pQut, which the request sends next to the new amounts. A set product is sent as one line per
' component, any other product as a single line. After a successful save the grid is reloaded, the
' inputs are cleared, a save panel is shown that Timer1 hides, and the last grid row is selected
' again.
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    Private Sub Save_Move()

        Dim pdealgubn As String
        Dim key As String
        Dim dBoxqnt, dPIceqnt, dAllqut As Double
        Dim pdanga As Double
        Dim rs As String ''결과
        Dim row() As String ''행
        Dim res As String
        Dim strsql As String
        Dim sdanga As Double
        Dim pdealdate As String
        Dim pdealcode As String
        Dim irow As Integer
        Dim pscode As String
        Dim pBoxSQ As String
        Dim dSetProductPQut As Integer
        Dim dProductDanga As Double
        Dim sProductCode As String
        Dim pPQut As Double
        Dim dcenterQut As Double
        Try
            ' Both the product name and the product code must be filled, so a product has to be
            ' picked first.
            If txtStorePro.Text = "" Or txtStoreProCode.Text = "" Then
                MyMsgBox("상품을 선택하세요.", "")
                Exit Sub
            End If
            ' Compares list positions, not values, so the two sides must be filled from lists in
            ' the same order for this to catch a move into the same store.
            If CmbCulOffice.SelectedIndex = CmbIpOffice.SelectedIndex AndAlso CmbCulStore.SelectedIndex = CmbIpStore.SelectedIndex Then
                MyMsgBox("같은 사업장의 같은 창고로는 이동 할 수 없습니다.", "")
                Exit Sub
            End If

            Dim ioCulOffice As Integer
            Dim ioCulStore As Integer
            Dim ioIpOffice As Integer
            Dim ioIpStore As Integer
            ' SelectedValue is read without a null check, so each of the four lists must have a
            ' selection or the catch below shows the error.
            ioCulOffice = CInt(CmbCulOffice.SelectedValue.ToString)
            ioCulStore = CInt(CmbCulStore.SelectedValue.ToString)
            ioIpOffice = CInt(CmbIpOffice.SelectedValue.ToString)
            ioIpStore = CInt(CmbIpStore.SelectedValue.ToString)


            If TBL_NAME = "invn_move" Then
                pdealdate = Format(Today(), "yyyy-MM-dd")
            Else
                ' The picker date is reformatted by DataFormatChange and cut to its first 10
                ' characters, so it has the same length as the yyyy-MM-dd form used for invn_move.
                pdealdate = Microsoft.VisualBasic.Left(DataFormatChange(DTPstore.Value.ToShortDateString()), 10)
            End If

            pdealcode = txtStoreProCode.Text

            ' The second argument 0 makes IntDanga read buyprice rather than saleprice.
            pdanga = IntDanga(pdealcode, 0)

            ' dProductDanga holds packqnt from product_m, the pieces per box, here and not a
            ' price. An empty reply gives 0 through Val.
            dProductDanga = Val(GetSQLScalaSvr("product_m", "packqnt", "code = '" & SqlStr(txtStoreProCode.Text) & "' "))
            If OPT_BoxAutoCalc = True Then
                If dProductDanga > 0 Then
                    ' Boxes are turned into pieces and then split back into whole boxes and
                    ' leftover pieces. With 14 pieces, 1 box and 12 per box, the total is 26,
                    ' which gives 2 boxes and 2 pieces.
                    dcenterQut = Val(txtStoreNum.Text) + (Val(TxtBoxQnt.Text) * dProductDanga)
                    dBoxqnt = (dcenterQut) \ (dProductDanga)
                    dPIceqnt = (dcenterQut) Mod (dProductDanga)
                Else
                    ' With no pack size the box entry is ignored, dBoxqnt stays 0 and only the
                    ' pieces count.
                    dPIceqnt = Val(txtStoreNum.Text)
                    dcenterQut = Val(txtStoreNum.Text)
                End If
            Else
                ' Without auto calculation the entered values are kept as they are, and only the
                ' total is derived: 3 boxes of 12 plus 5 pieces gives 41.
                dBoxqnt = Val(TxtBoxQnt.Text)
                dPIceqnt = Val(txtStoreNum.Text)
                dcenterQut = (dPIceqnt + dBoxqnt * dProductDanga)
            End If
            pdealgubn = "009" ''입고
            ' The number of prodset rows for this code; above zero the product is a set, and the
            ' count is also the number of component rows read below.
            dSetProductPQut = Val(GetSQLCountSvr("prodset", "pcode = '" & SqlStr(pdealcode) & "' "))

            ' A return of 1 means no matching entry exists, so a new one is made. A return of 0
            ' means the check failed, so the save stops. Otherwise the entry is updated and
            ' g_pBoxQut, g_pPiceQut and g_pQut hold its stored amounts.
            Dim iMoveGubun As Integer = Move_Gubun(ioCulOffice, ioCulStore, _
                    ioIpOffice, ioIpStore, pdealcode, pdealdate, g_sUsercode)
            If iMoveGubun = 0 Then Exit Sub
            If iMoveGubun = 1 Then
                pBoxSQ = "1"
            Else
                pBoxSQ = "2"
                ' A set product can only be saved as a new entry; an existing entry for a set
                ' stops the save here.
                If dSetProductPQut > 0 Then
                    Call MessageBox.Show("세트상품으로 수정하실 수 없습니다. 세트상품은 신규등록만 가능합니다.")
                    Exit Sub
                End If
            End If

            ''세트등록
            If dSetProductPQut > 0 Then
                '''세트 구성품목별 정보 찾기
                sProductCode = ""
                pscode = ""
                ' Components are read one at a time by seq, from 1 up to the count, so the seq
                ' values in prodset are taken to run without gaps from 1.
                For irow = 1 To dSetProductPQut
                    dProductDanga = 0
                    strsql = ""
                    ' The first line of each request holds the login ID, the user code and two
                    ' codes, separated by tabs; the query or the data follow after vbCr.
                    strsql = strsql & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr
                    strsql = strsql & "SELECT pscode, qnt, 1 "
                    strsql = strsql & " FROM prodset "
                    strsql = strsql & " WHERE pcode = '" & SqlStr(pdealcode) & "' " & _
                             " AND seq = " & irow

                    res = SendDataToServer(strsql)
                    ' A reply that starts with "e" is an error. Otherwise its first character is
                    ' dropped and the rest is split on tabs into pscode and qnt.
                    If Not res.Substring(0, 1) = "e" Then
                        res = res.Substring(1)
                        row = res.Split(vbTab)
                        sProductCode = row(0)
                        pPQut = Val(row(1))
                    Else
                        MyMsgBox("재고이동 자료 등록 오류", "")
                        ' When a component cannot be read, only that component is skipped and the
                        ' loop goes on with the next seq.
                        Continue For
                    End If
                    sdanga = IntDanga(sProductCode, 0)
                    ''등록로직
                    strsql = ""
                    strsql = strsql & g_sLogginID & vbTab & g_sUsercode & vbTab & pdealgubn & vbTab & "11" & vbCr
                    strsql = strsql & pBoxSQ & vbTab
                    strsql = strsql & ioCulOffice & vbTab
                    strsql = strsql & ioCulStore & vbTab
                    strsql = strsql & ioIpOffice & vbTab
                    strsql = strsql & ioIpStore & vbTab
                    strsql = strsql & sProductCode & vbTab
                    ' Each component line carries the set total times the component quantity: 3
                    ' sets of a component counted 2 per set give 6. Sets only reach this code as
                    ' new entries, so g_pQut is 0 here.
                    strsql = strsql & (dcenterQut * pPQut) & vbTab
                    strsql = strsql & (g_pQut * pPQut) & vbTab
                    strsql = strsql & g_sUsercode & vbTab
                    strsql = strsql & sdanga & vbTab
                    If TBL_NAME = "invn_move" Then
                        strsql = strsql & "0;1"
                    Else
                        strsql = strsql & "1;1"
                    End If
                    strsql = strsql & vbCr
                    rs = SendDataToServer(strsql)
                    If Not Trim(rs).StartsWith("e") Then
                        ' Builds a quoted, comma-separated list of the saved components, such as
                        ' 'A','B', for Refresh_Move. Components whose save failed are left out of
                        ' it.
                        If pscode = "" Then
                            pscode = "'" & sProductCode & "'"
                        Else
                            pscode = pscode & ",'" & sProductCode & "'"
                        End If
                    Else
                        MyMsgBox("재고이동 자료 등록 오류", "")
                    End If
                Next
                ' Runs after the loop even when some or all component lines failed; a failure only
                ' shows a message.
                Call Refresh_Move(pscode)
                Call ClearTxt()
                Call MesaageSave()
            Else
                strsql = ""
                strsql = strsql & g_sLogginID & vbTab & g_sUsercode & vbTab & pdealgubn & vbTab & "11" & vbCr
                ' Field order: new or update flag, source office and store, target office and
                ' store, product, new total, stored total, user, unit price, then a 0;1 or 1;1
                ' field chosen by the table.
                strsql = strsql & pBoxSQ & vbTab
                strsql = strsql & ioCulOffice & vbTab
                strsql = strsql & ioCulStore & vbTab
                strsql = strsql & ioIpOffice & vbTab
                strsql = strsql & ioIpStore & vbTab
                strsql = strsql & pdealcode & vbTab
                strsql = strsql & dcenterQut & vbTab
                strsql = strsql & g_pQut & vbTab
                strsql = strsql & g_sUsercode & vbTab
                strsql = strsql & pdanga & vbTab
                If TBL_NAME = "invn_move" Then
                    strsql = strsql & "0;1" & vbTab
                Else
                    strsql = strsql & "1;1" & vbTab
                End If

                ' Only single products send box and piece counts, each new value followed by the
                ' value stored now, which is 0 for a new entry.
                strsql = strsql & dBoxqnt & vbTab
                strsql = strsql & g_pBoxQut & vbTab
                strsql = strsql & dPIceqnt & vbTab
                strsql = strsql & g_pPiceQut & vbTab

                ' For an update, the key of the matching grid row is sent; otherwise, or when the
                ' grid has no such row, an empty field keeps the field count the same.
                If pBoxSQ = 2 Then
                    key = GetKeyByPCode(pdealcode)
                    If key <> "" Then
                        strsql = strsql & key & vbTab
                    Else
                        strsql = strsql & vbTab
                    End If
                Else
                    strsql = strsql & vbTab
                End If

                ' invn_move takes today's date and the plan table takes the picker date, the same
                ' rule that set pdealdate above.
                If TBL_NAME = "invn_move" Then
                    strsql = strsql & Format(Now(), "yyyy-MM-dd")
                Else
                    strsql = strsql & Microsoft.VisualBasic.Left(DataFormatChange(DTPstore.Value.ToShortDateString()), 10)
                End If
                strsql = strsql & vbCr

                rs = SendDataToServer(strsql)
                If Not Trim(rs).StartsWith("e") Then
                    Call Refresh_Move("")
                    Call ClearTxt()
                    Call MesaageSave()
                Else
                    MyMsgBox("재고이동 자료 등록 오류", "")
                End If
            End If
            ' Reselects the last grid row. The SKIP tag makes DGProductStore_CurrentCellChanged
            ' return at once while the selection changes.
            If m_RowCount > 0 Then
                DGStore.Tag = "SKIP"
                DGStore.CurrentRowIndex = m_RowCount - 1
                DGStore.Select(m_RowCount - 1)
                DGStore.Tag = ""
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub
    ''' <summary>
    ''' Searches the first m_RowCount grid rows for the product code and returns the COL_M코드 value
    ''' of the first match. It returns an empty string when the code is empty or not found.
    ''' </summary>
    Private Function GetKeyByPCode(ByVal _pcode As String) As String
        Dim nRow As Integer
        GetKeyByPCode = ""
        If _pcode = "" Then Exit Function
        For nRow = 0 To m_RowCount - 1
            If DGStore.Item(nRow, COL_M상품코드).ToString = _pcode Then
                GetKeyByPCode = DGStore.Item(nRow, COL_M코드).ToString
                Exit Function
            End If
        Next

    End Function
    Private Sub ClearTxt()
        txtStorePro.Text = ""
        txtStoreProCode.Text = ""

        ' The BasicNum option gives the default piece count, and it defaults to 1. A value of 11
        ' is shown as 1, and a value of 0 leaves the field empty.
        If Val(GetOptionValue("BasicNum", "1")) = 11 Then
            txtStoreNum.Text = 1
        Else
            txtStoreNum.Text = Val(GetOptionValue("BasicNum", "1"))
        End If


        If Val(txtStoreNum.Text) = 0 Then txtStoreNum.Text = ""

        ' The box count is reset to 0, so the next pick in DGProductStore_CurrentCellChanged moves
        ' focus to the piece field.
        TxtBoxQnt.Text = "0"
        txtStorePro.Focus()
    End Sub
    ''' <summary>
    ''' Reads buyprice when ibuysale is 0 and saleprice for any other value, from product_d for this
    ''' product and the office in g_nOcode. Any exception gives 0.
    ''' </summary>
    Private Function IntDanga(ByVal pcode As String, _
Optional ByVal ibuysale As Integer = 1) As Double
        Dim pdanga As Double
        Dim pfield As String
        If ibuysale = 0 Then pfield = "buyprice" Else pfield = "saleprice"

        Try
            pdanga = 0
            pdanga = Val(GetSQLScalaSvr("product_d", pfield, "pcode = '" & SqlStr(pcode) & "'  AND ocode = " & g_nOcode))
        Catch ex As Exception
            pdanga = 0
        End Try

        Return pdanga
    End Function
    Private Function SqlStr(ByVal value As String) As String
        ' Doubles each single quote so that a value keeps to its SQL string literal: O'Neil
        ' becomes O''Neil.
        Return Replace(value, "'", "''")
    End Function
    ''저장 메시지
    Private Sub MesaageSave()
        Try
            ' The panel position is scaled by g_dMulty: at 1.5 it lands at 75, 171. Timer1_Tick
            ' hides it after g_nTimerTime, and any error is ignored.
            PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlSave.Visible = True
            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns 1 when no entry matches this route, product, date and user, after setting the three
    ''' global amounts to 0. Returns 2 when at least one matches, after reading boxqnt, piceqnt and
    ''' qnt with the same filter. On an exception it shows the message and returns the Integer
    ''' default of 0.
    ''' </summary>
    Private Function Move_Gubun(ByVal iCulOffice As Integer, ByVal iCulStore As Integer, _
                            ByVal iIpOffice As Integer, ByVal iIpStore As Integer, _
                            ByVal pcode As String, ByVal pdate As String, _
                            ByVal g_sUsercode As String) As Integer

        Try
            Dim strWhere As String = ""
            ' Plan entries count only while arrive is 0, so a plan that has already arrived starts
            ' a new entry instead of being updated.
            If TBL_NAME = "invn_move_plan" Then
                strWhere = " AND arrive = 0 "
            End If
            If GetSQLCountSvr(TBL_NAME, "ocode_o = " & iCulOffice & " AND scode_o = " & iCulStore & _
                              " AND ocode_i = " & iIpOffice & " AND scode_i = " & iIpStore & _
                              " AND pcode = '" & SqlStr(pcode) & "' " & " AND dealdate = '" & pdate & "' " & _
                              " AND regucode = '" & SqlStr(g_sUsercode) & "' " & strWhere) = 0 Then
                Move_Gubun = 1
                g_pBoxQut = 0
                g_pPiceQut = 0
                g_pQut = 0
                Exit Function
            End If
            If GetSQLCountSvr(TBL_NAME, "ocode_o = " & iCulOffice & " AND scode_o = " & iCulStore & _
                                  " AND ocode_i = " & iIpOffice & " AND scode_i = " & iIpStore & _
                                  " AND pcode = '" & SqlStr(pcode) & "' " & " AND dealdate = '" & pdate & "' " & _
                                  " AND regucode = '" & SqlStr(g_sUsercode) & "' " & strWhere) > 0 Then
                Move_Gubun = 2
                g_pBoxQut = Val(GetSQLScalaSvr(TBL_NAME, "boxqnt", "ocode_o = " & iCulOffice & " AND scode_o = " & iCulStore & _
                                  " AND ocode_i = " & iIpOffice & " AND scode_i = " & iIpStore & _
                                  " AND pcode = '" & SqlStr(pcode) & "' " & " AND dealdate = '" & pdate & "' " & _
                                  " AND regucode = '" & SqlStr(g_sUsercode) & "' " & strWhere))
                g_pPiceQut = Val(GetSQLScalaSvr(TBL_NAME, "piceqnt", "ocode_o = " & iCulOffice & " AND scode_o = " & iCulStore & _
                                 " AND ocode_i = " & iIpOffice & " AND scode_i = " & iIpStore & _
                                 " AND pcode = '" & SqlStr(pcode) & "' " & " AND dealdate = '" & pdate & "' " & _
                                 " AND regucode = '" & SqlStr(g_sUsercode) & "' " & strWhere))
                g_pQut = Val(GetSQLScalaSvr(TBL_NAME, "qnt", "ocode_o = " & iCulOffice & " AND scode_o = " & iCulStore & _
                                 " AND ocode_i = " & iIpOffice & " AND scode_i = " & iIpStore & _
                                 " AND pcode = '" & SqlStr(pcode) & "' " & " AND dealdate = '" & pdate & "' " & _
                                 " AND regucode = '" & SqlStr(g_sUsercode) & "' " & strWhere))
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Function

    Private Sub btnStorePlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStorePlus.Click
        ' Val of an empty field is 0, so the first press gives 1; the minus button works the same
        ' way and can go below zero.
        txtStoreNum.Text = Val(txtStoreNum.Text) + 1
    End Sub

    ''' <summary>
    ''' Also handles PicSave.Click, so tapping the picture hides the panels before the timer fires.
    ''' It also hides PnlSelect.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick, PicSave.Click
        Try
            PnlSelect.Visible = False
            PnlSave.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Each press switches InputPanel1 on or off.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    ' 재고이동 (MenuItem4) works on invn_move dated today, 재고이동계획 (MenuItem5) on invn_move_plan
    ' dated by the picker; the grid is emptied until the next 조회.
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click, MenuItem5.Click
        TBL_NAME = IIf(sender Is MenuItem4, "invn_move", "invn_move_plan")
        Me.Text = CType(sender, MenuItem).Text
        ' Only the plan table uses the picker date, so the picker is disabled for invn_move, which
        ' always uses today.
        DTPstore.Enabled = (TBL_NAME = "invn_move_plan")
        m_RowCount = 0
        Initial_Gride_Main()
    End Sub

    ' 그리드저장: the column widths that CreateStyleMove reads back (FrmMove.txt, columns 01 to 11).
    Private Sub menuSaveGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSaveGrid.Click
        Dim wd(COL_M처리자) As String
        For i As Integer = 0 To COL_M처리자
            ' Each entry reads as W plus a two-digit column number and the width: a first column
            ' 60 wide gives W01=60.
            wd(i) = "W" & Format(i + 1, "00") & "=" & DGStore.TableStyles(0).GridColumnStyles(i).Width
        Next
        SetColWD("FrmMove.txt", wd)
    End Sub

    ' True until FrmMove_Load has filled the office and store lists, and while they are filled again.
    Private m_bStoreLoading As Boolean = True

    ' A chosen office is kept (Load_Storage_Store reads it back) and its stores are loaded again.
    Private Sub CmbCulOffice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCulOffice.SelectedIndexChanged, CmbIpOffice.SelectedIndexChanged
        If m_bStoreLoading Then Exit Sub
        SetRegeditValue("FrmMove_" & CType(sender, Control).Name, CType(sender, ComboBox).SelectedValue)
        ' The flag stays set while the store lists reload, so the store change events fired by the
        ' reload do not save values.
        m_bStoreLoading = True
        Load_Storage_Store()
        m_bStoreLoading = False
        ' If the reload left a store list without a selection, its first store is chosen, so
        ' Save_Move finds a SelectedValue.
        If CmbCulStore.SelectedIndex < 0 AndAlso CmbCulStore.Items.Count > 0 Then CmbCulStore.SelectedIndex = 0
        If CmbIpStore.SelectedIndex < 0 AndAlso CmbIpStore.Items.Count > 0 Then CmbIpStore.SelectedIndex = 0
    End Sub

    Private Sub CmbCulStore_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCulStore.SelectedIndexChanged, CmbIpStore.SelectedIndexChanged
        ' Keeps the chosen store unless the lists are being filled.
        If Not m_bStoreLoading Then SetRegeditValue("FrmMove_" & CType(sender, Control).Name, CType(sender, ComboBox).SelectedValue)
    End Sub

    ' Load_Product reads the search field from this key (shared with FrmInput).
    Private Sub CmbProdSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProdSel.SelectedIndexChanged
        SetRegeditValue("FrmInput_CmbProdSel", CmbProdSel.SelectedIndex)
    End Sub

    Private Sub txtStorePro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStorePro.KeyDown
        ' Enter in the product field runs the product search.
        If e.KeyCode = Keys.Enter Then btnStoreProSel_Click(sender, e)
    End Sub

    Private Sub txtStoreNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStoreNum.KeyDown, TxtBoxQnt.KeyDown
        ' Enter in either quantity field saves, with the same authority check as the save button.
        If e.KeyCode = Keys.Enter Then btnStoreSave_Click(sender, e)
    End Sub

    Private Sub btnStoreMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreMinus.Click
        txtStoreNum.Text = Val(txtStoreNum.Text) - 1
    End Sub

    Private Sub BtnTxtClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear3.Click
        txtStorePro.Text = ""
        txtStoreProCode.Text = ""
        txtStorePro.Focus()
    End Sub

    Private Sub btnStoreSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreSave.Click
        ' The wait cursor is shown only while Save_Move runs, after the authority check has
        ' passed.
        If CheckUserAuthority() = False Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Call Save_Move()
        Cursor.Current = Cursors.Default
    End Sub

    Private Function CheckUserAuthority() As Boolean
        CheckUserAuthority = True
        ' Each table is guarded by its own option flag. When the flag is off, the caller gets
        ' False and a message is shown.
        If TBL_NAME = "invn_move" Then
            If OPT_FRMSLIP_INVNMOVE = False Then
                CheckUserAuthority = False
                MyMsgBox("재고이동 메뉴를 사용 할 권한이 없습니다.", "")
            End If
        Else
            If OPT_FRMSLIP_INVNMOVE_PLAN = False Then
                CheckUserAuthority = False
                MyMsgBox("재고이동계획 메뉴를 사용 할 권한이 없습니다.", "")
            End If
        End If
    End Function

    Private Sub DGProductStore_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGProductStore.CurrentCellChanged
        Dim i_row As Integer

        Try
            ' Returns while Save_Move is reselecting a DGStore row, which sets the SKIP tag.
            If DGStore.Tag = "SKIP" Then Exit Sub
            pnlProductStore.Visible = False
            i_row = DGProductStore.CurrentCell.RowNumber
            ' Column 0 of the product list holds the code and column 1 the name.
            txtStoreProCode.Text = DGProductStore.Item(i_row, 0).ToString
            txtStorePro.Text = DGProductStore.Item(i_row, 1).ToString

            If txtStoreProCode.Text <> "" Then
                ' Focus goes to the box field when a box count of at least 1 is already entered,
                ' otherwise to the piece field.
                If Val(TxtBoxQnt.Text) >= 1 Then
                    TxtBoxQnt.Focus()
                    TxtBoxQnt.SelectAll()
                Else
                    txtStoreNum.Focus()
                    txtStoreNum.SelectAll()
                End If
            End If
            ' With auto save on, a pick saves at once, using whatever quantities are already
            ' entered.
            If ChkStoreAutSave.Checked Then Call Save_Move()
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub txtStoreNum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStoreNum.GotFocus
        Dim rtnValue As FrmNum.ResultActions = FrmNum.ResultActions.ActionNone
        Dim msg As String
        Dim bCheckDecimal As Boolean

        ' When g_iNumPadInFocus is 1, the number pad is not opened again; the flag is reset to 0
        ' at the end of the handler.
        If g_iNumPadInFocus = 1 Then Exit Sub

        msg = "수량(낱개) 입력"
        bCheckDecimal = False

        ' Opens the number pad for whole quantities. Any result other than ActionNone moves focus
        ' to DGStore, so the field does not gain focus again and reopen the pad.
        rtnValue = GotNumberTextBox(msg, bCheckDecimal, txtStoreNum, enmNumPadType.INPUT_TYPE_QTY)
        If rtnValue <> FrmNum.ResultActions.ActionNone Then
            DGStore.Focus()
        End If

        g_iNumPadInFocus = 0
    End Sub

    Private Sub TxtBoxQnt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        If GotNumberTextBox("수량(박스) 입력", False, TxtBoxQnt, enmNumPadType.INPUT_TYPE_QTY) <> FrmNum.ResultActions.ActionNone Then
            DGStore.Focus()
        End If
        g_iNumPadInFocus = 0
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        If CheckUserAuthority() = False Then Exit Sub
        Call Refresh_Move("")
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        PrintMove()
    End Sub

    Private Sub PrintMove()
        Dim gPrinter As Integer = 0
        ' Nothing is printed when the grid shows no rows.
        If DGStore.VisibleRowCount = 0 Then
            MyMsgBox("출력할 데이터가 없습니다.", "")
            Exit Sub
        End If
        ' The Printer option picks the print routine: 0 to 3 and 10 Bip1300, 4 and 5 AT970, 6, 7,
        ' 13 and 14 STM7100, 8 and 9 Woosim, 11 and 12 MC8800p, 15 to 18 STM7700. Any other value
        ' prints nothing.
        gPrinter = Val(GetOptionValue("Printer", 0))

        If gPrinter = 0 Then
            PrintMove_Bip1300()
        ElseIf gPrinter = 1 Then
            Call PrintMove_Bip1300()
        ElseIf gPrinter = 2 Then
            Call PrintMove_Bip1300()
        ElseIf gPrinter = 3 Then
            Call PrintMove_Bip1300()
        ElseIf gPrinter = 4 Then
            Call PrintMove_AT970()
        ElseIf gPrinter = 5 Then
            Call PrintMove_AT970()
        ElseIf gPrinter = 6 Then
            Call PrintMove_STM7100()
        ElseIf gPrinter = 7 Then
            Call PrintMove_STM7100()
        ElseIf gPrinter = 8 Then
            Call PrintMove_Woosim()
        ElseIf gPrinter = 9 Then
            Call PrintMove_Woosim()
        ElseIf gPrinter = 10 Then
            PrintMove_Bip1300()
        ElseIf gPrinter = 11 Then
            PrintMove_MC8800p()
        ElseIf gPrinter = 12 Then
            PrintMove_MC8800p()
        ElseIf gPrinter = 13 Then
            PrintMove_STM7100()
        ElseIf gPrinter = 14 Then
            PrintMove_STM7100()
        ElseIf gPrinter = 15 Then
            PrintMove_STM7700()
        ElseIf gPrinter = 16 Then
            PrintMove_STM7700()
        ElseIf gPrinter = 17 Then
            PrintMove_STM7700()
        ElseIf gPrinter = 18 Then
            PrintMove_STM7700()
        End If
    End Sub
End Class
