Option Strict Off
Option Explicit On

Partial Public Class FrmMove
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Hides the product list panel that btnStoreProSel_Click shows when a search returns more than
	''' one product.
	''' </summary>
	Private Sub btnPcloseStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPcloseStore.Click
		Me.pnlProductStore.Visible = False  '상품찾기 판넬 숨기기
	End Sub

	''' <summary>
	''' Forwards to btnPcloseStore_Click so either close control hides the panel the same way.
	''' </summary>
	Private Sub btnPcloseStore2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		btnPcloseStore_Click(sender, e)
	End Sub

	''' <summary>
	''' Store and office combos are filled by Load_Storage_Store before m_bStoreLoading is cleared;
	''' then the search-field choices, the default quantity and an empty styled grid are set up.
	''' </summary>
	Private Sub FrmMove_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim vDataset As New DataSet
		Dim dt As New DataTable("Invn_move")

		Me.PnlSilsaMain.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
		Call FormInit(Me)
		Call Load_Storage_Store()
		m_bStoreLoading = False
		Me.CmbProdSel.Items.Clear() '상품검색 항목
		Me.CmbProdSel.Items.Add("전체")
		Me.CmbProdSel.Items.Add("상품명")
		Me.CmbProdSel.Items.Add("코드")
		Me.CmbProdSel.Items.Add("바코드")
		Me.CmbProdSel.Items.Add("관리코드")
		Me.CmbProdSel.Items.Add("규격")
		' The saved index uses the same key that Load_Product reads to choose its search columns,
		' and the six items here follow that method's cases 0 to 5.
		Me.CmbProdSel.SelectedIndex = Val(GetRegeditValue("FrmInput_CmbProdSel", "0")) '전체대상으로 설정

		' When the option is set, the outgoing office and store stay on the values
		' Load_Storage_Store restored from the saved settings.
		If OPT_INVN_MOVE_OSTRE_FIX = True Then  ' 창고고정 체크
			Me.CmbCulStore.Enabled = False
			Me.CmbCulOffice.Enabled = False
		Else
			Me.CmbCulStore.Enabled = True  '창고활성화
			Me.CmbCulOffice.Enabled = True '창고활성화
		End If
        ' A BasicNum of 11 gives a default quantity of 1; any other value is used as it stands, so
        ' "3" gives 3.
        If Val(GetOptionValue("BasicNum", "1")) = 11 Then  '박스체크
            Me.txtStoreNum.Text = 1
        Else
            Me.txtStoreNum.Text = Val(GetOptionValue("BasicNum", "1"))
        End If
		' A zero quantity, including a BasicNum that Val cannot read, leaves the field empty
		' instead of showing 0.
		If Val(Me.txtStoreNum.Text) = 0 Then Me.txtStoreNum.Text = ""
		GradeReset(Me.DGStore, vDataset, dt)
		Me.txtStorePro.Focus()
		Me.Show()
		System.Windows.Forms.Cursor.Current = Cursors.Default
		' Load_Move lists only today's rows for invn_move, so the date picker has no effect on
		' that table and is turned off.
		If TBL_NAME = "invn_move" Then
			Me.DTPstore.Enabled = False
		End If
	End Sub
	''' <summary>
	''' Binds an empty table with the eleven visible move columns and applies CreateStyleMove to it;
	''' the caller's table must be named "Invn_move" for the style to match. Any exception is
	''' ignored, so the grid may stay unstyled.
	''' </summary>
	Private Sub GradeReset(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
		Dim i As Integer

		Try

			'PT_USER	처리일자	날짜
			'PT_UNIT	사업장	사업장		0	사업장
			'PT_RECH	구분	전환/이동중  1/2	0	전환중/이동중
			'PT_PRO	상품명	상품명		0	상품명
			'PT_NORM	규격	규격		0	규격
			'PT_BAEK	박스	박스수량		0	박스수량
			'PT_NAET	낱개				낱개
			'PT_QTY	수량	박스*입수+낱개		0	수량
			'OFFI01	출사업장	출사업장		0	출사업장
			'STOR01	출창고	출사업장 		0	출창고
			'OFFI02	입사업장	입사업장		0	입사업장
			'STOR02	입창고	입사업장 		0	입창고
			'PT_EMGNAME	처리자	로그인ID


			dt.Columns.Add(New System.Data.DataColumn("처리일자", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("상품명", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("규격", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("박스", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("낱개", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("수량", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("출사업장", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("출창고", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("입사업장", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("입창고", GetType(String)))
			dt.Columns.Add(New System.Data.DataColumn("처리자", GetType(String)))
			DG1.DataSource = dt
			NoNewRow(dt)
			DG_Degign(DG1)
			Call CreateStyleMove(DG1)
			dt.Clear()

		Catch ex As Exception

		End Try

	End Sub
	''' <summary>
	''' Runs three server requests: the store list for the saved outgoing office, the store list for
	''' the saved incoming office, and the office list that both office combos share. Each reply
	''' starts with a status character, then holds rows ended by vbCr with tab-separated fields.
	''' </summary>
	Private Sub Load_Storage_Store()
		Dim bError As Boolean = False

		Dim CulOffice As New Dictionary(Of String, String)
		Dim CulStore As New Dictionary(Of String, String)
		Dim IpStore As New Dictionary(Of String, String)

		Dim nLen, codeNo As Integer
		Dim cultemp() As String
		Dim temp As Integer

		Dim sSendStr As String
		Dim sRecvStr As String

		Try

			sSendStr = ""
			sSendStr = sSendStr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
			sSendStr = sSendStr & "SELECT s.code, s.name FROM storehouse as s"
			' The store list follows the saved office setting rather than the office combo,
			' matching the office that the same setting selects further down.
			sSendStr = sSendStr & " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & GetRegeditValue("FrmMove_CmbCulOffice", "1") & ")"
            sSendStr = sSendStr & " WHERE s.code > 0 "
			sSendStr = sSendStr & " LIMIT 100"


			sRecvStr = SendDataToServer(sSendStr)

			' An empty reply makes Substring throw, which jumps to the Catch and also skips the
			' incoming store list.
			If Not sRecvStr.Substring(0, 1) = "e" Then
				sRecvStr = sRecvStr.Substring(1)

				Me.CmbCulStore.Items.Clear()
				cultemp = sRecvStr.Split(Chr(13))
				' The loop stops one short because the reply ends in vbCr: "1" tab "A" CR "2" tab
				' "B" CR splits into three parts and only the first two are read.
				For nLen = 0 To cultemp.Length - 2
					temp = InStr(cultemp(nLen), vbTab)
					' InStr is 1-based, so for "12", tab, "Main" it returns 3; Left keeps "12"
					' plus the tab and Val reads 12. The entry becomes key "12" with the text "12
					' Main". A line without a tab gets key "0", and a repeated code makes Add
					' throw into the Catch.
					codeNo = Val(Microsoft.VisualBasic.Left(cultemp(nLen), temp))
					CulStore.Add(CStr(codeNo), Replace(cultemp(nLen), Chr(9), " ").ToString)
				Next

				Me.CmbCulStore.DisplayMember = "Value"
				Me.CmbCulStore.ValueMember = "Key"
				' A BindingSource over the dictionary exposes its key-value pairs, which is what
				' the Key and Value member names refer to.
				Me.CmbCulStore.DataSource = New BindingSource(CulStore, Nothing)

				' A saved store of "0" falls back to "1"; the string is matched against the
				' dictionary keys.
				Me.CmbCulStore.SelectedValue = IIf(GetRegeditValue("FrmMove_CmbCulStore", "1") = "0", "1", GetRegeditValue("FrmMove_CmbCulStore", "1"))
			Else
				bError = True
			End If

			If bError = True Then
				Call MyMsgBox("창고데이터가 로드되지 못했습니다." & vbNewLine & " 종료후 다시 시작해 주십시요.", "")
				' Resetting the flag lets the incoming-store block below report only its own
				' failure.
				bError = False
			End If

			sSendStr = ""
			sSendStr = sSendStr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

			sSendStr = sSendStr & "SELECT s.code, s.name FROM storehouse as s"
			sSendStr = sSendStr & " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & GetRegeditValue("FrmMove_CmbIpOffice", "1") & ")"
            sSendStr = sSendStr & " WHERE s.code > 0 "
			sSendStr = sSendStr & " LIMIT 100"

			sRecvStr = SendDataToServer(sSendStr)

			If Not sRecvStr.Substring(0, 1) = "e" Then
				sRecvStr = sRecvStr.Substring(1)

				Me.CmbIpStore.Items.Clear()
				cultemp = sRecvStr.Split(Chr(13))
				For nLen = 0 To cultemp.Length - 2
					temp = InStr(cultemp(nLen), vbTab)
					codeNo = Val(Microsoft.VisualBasic.Left(cultemp(nLen), temp))
					IpStore.Add(CStr(codeNo), Replace(cultemp(nLen), Chr(9), " ").ToString)
				Next

				Me.CmbIpStore.DisplayMember = "Value"
				Me.CmbIpStore.ValueMember = "Key"
				Me.CmbIpStore.DataSource = New BindingSource(IpStore, Nothing)

                Me.CmbIpStore.SelectedValue = IIf(GetRegeditValue("FrmMove_CmbIpStore", "1") = "0", "1", GetRegeditValue("FrmMove_CmbIpStore", "1"))
			Else
				bError = True
			End If

			If bError = True Then
				Call MyMsgBox("창고데이터가 로드되지 못했습니다." & vbNewLine & " 종료후 다시 시작해 주십시요.", "")
			End If

		Catch ex As Exception
			Call MyMsgBox("창고데이터 로드 실패", "")
		End Try


		' A separate Try lets the office lists load even when a store request failed.
		Try
			sSendStr = ""
			sSendStr = sSendStr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
			sSendStr = sSendStr & "SELECT code, compname "
			sSendStr = sSendStr & " FROM office "
			sSendStr = sSendStr & " WHERE code > 0 "
			sSendStr = sSendStr & " LIMIT 100"
			sRecvStr = SendDataToServer(sSendStr)
			If Not sRecvStr.Substring(0, 1) = "e" Then
				sRecvStr = sRecvStr.Substring(1)

				Me.CmbCulOffice.Items.Clear()
				Me.CmbIpOffice.Items.Clear()
				cultemp = sRecvStr.Split(Chr(13))
				For nLen = 0 To cultemp.Length - 2
					temp = InStr(cultemp(nLen), vbTab)
					codeNo = Val(Microsoft.VisualBasic.Left(cultemp(nLen), temp))
					CulOffice.Add(CStr(codeNo), Replace(cultemp(nLen), Chr(9), " ").ToString)
				Next
				Me.CmbCulOffice.DisplayMember = "Value"
				Me.CmbCulOffice.ValueMember = "Key"
				Me.CmbIpOffice.DisplayMember = "Value"
				Me.CmbIpOffice.ValueMember = "Key"
				Me.CmbCulOffice.DataSource = New BindingSource(CulOffice, Nothing)
				' Each combo gets its own BindingSource over the same dictionary, so picking an
				' incoming office does not move the outgoing one.
				Me.CmbIpOffice.DataSource = New BindingSource(CulOffice, Nothing)

				''기본으로 셋팅
				Me.CmbCulOffice.SelectedValue = GetRegeditValue("FrmMove_CmbCulOffice", "1")
				Me.CmbIpOffice.SelectedValue = GetRegeditValue("FrmMove_CmbIpOffice", "1")

			Else
				Call MyMsgBox("사업장 데이터가 로드되지 못했습니다." & vbNewLine & " 종료후 다시 시작해 주십시요.", "")
				Exit Sub

			End If
		Catch ex As Exception
			Call MyMsgBox("사업장 데이터 로드 실패", "")
		End Try

	End Sub

	''' <summary>
	''' Uses Load_Product's count: more than one match opens the pick panel, none shows a message,
	''' and exactly one is applied at once.
	''' </summary>
	Private Sub btnStoreProSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoreProSel.Click
		Dim nResult As Integer
		Dim sSql As String

		nResult = Load_Product(Me.DGProductStore, Me.txtStorePro.Text)
		If nResult > 1 Then
			'상품 검색결과가 2건이상 존재할 경우 자동검색창이 열려지며 상품선택시 바로 상품이 적용됩니다.
			Me.pnlProductStore.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
			Me.pnlProductStore.Visible = True   '상품찾기 판넬 보이기
		ElseIf nResult = 0 Then
			Call MyMsgBox("검색된 상품이 없습니다", "")
			Exit Sub
		ElseIf DGProductStore.Item(0, 0).ToString = "" Then
			Call MyMsgBox("먼저 상품을 검색해 주십시요", "")
			Me.txtStorePro.Text = ""
			Me.txtStorePro.Focus()
			Exit Sub
		Else
			If Trim(Me.txtStorePro.Text) <> "" Then
                ' This check reads the raw search text, so it must run before the field is
                ' overwritten with the product name. A match in bcode, bcode4, bcode5 or bcode6
                ' sets 0 boxes and 1 piece; a match only in bcode2 or bcode3 sets 1 box and 0
                ' pieces.
                If OPT_BoxUse = "True" Then
                    sSql = "bcode = '" & Me.txtStorePro.Text & "'"
                    sSql = sSql & " OR bcode4 = '" & Me.txtStorePro.Text & "'"
                    sSql = sSql & " OR bcode5 = '" & Me.txtStorePro.Text & "'"
                    sSql = sSql & " OR bcode6 = '" & Me.txtStorePro.Text & "'"
                    If Val(GetSQLCountSvr("product_m", sSql)) > 0 Then
                        Me.TxtBoxQnt.Text = "0"
                        Me.txtStoreNum.Text = "1"
                    Else
                        sSql = "bcode2 = '" & Me.txtStorePro.Text & "'"
                        sSql = sSql & " OR bcode3 = '" & Me.txtStorePro.Text & "'"
                        If Val(GetSQLCountSvr("product_m", sSql)) > 0 Then
                            Me.TxtBoxQnt.Text = "1"
                            Me.txtStoreNum.Text = "0"
                        End If
                    End If
                End If
			End If
			' The hidden code column of the single result becomes txtStoreProCode, which
			' Refresh_Move passes to Load_Move as the product filter.
			Me.txtStoreProCode.Text = DGProductStore.Item(0, 0).ToString   '코드
			Me.txtStorePro.Text = DGProductStore.Item(0, 1).ToString   '상품명

			If ChkStoreAutSave.Checked = True Then
				System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
				Save_Move()
				System.Windows.Forms.Cursor.Current = Cursors.Default
			End If

		End If
	End Sub
	''' <summary>
	''' Queries code, name, spec and prices of non-hidden products for office g_nOcode, at most 200,
	''' into a table named "Product" through MakeDbGrid. Returns the row count, or 0 for a search
	''' text with a quote, an error reply, a bare "s" reply or an exception.
	''' </summary>
	Private Function Load_Product(ByRef DG1 As DataGrid, ByRef sproduct As String) As Integer
		Dim dt As New DataTable("Product")
		Dim TMPresult, temp, wherestr As String
		If sproduct.IndexOf("'") >= 0 Then
			Call MyMsgBox("검색어에 작은 따옴표(')를 사용할 수 없습니다.", "")
			Return 0
		End If
		' Starting at 0 makes a bare "s" reply, which skips both branches below, return 0.
		Load_Product = 0
		Try

			temp = ""
			temp = temp & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr
			temp = temp & " SELECT m.code, m.name, m.norm"
			' With prices hidden, a literal "*" keeps the column count the same for MakeDbGrid.
			If OPT_BUYPRICEHIDE = True Then
				temp = temp & ", '*' AS buyprice"
			Else
				temp = temp & ", d.buyprice"
			End If
			temp = temp & ", d.saleprice"
			temp = temp & " FROM product_m as m LEFT JOIN product_d as d ON m.code = d.pcode "
			' Filtering on d.ocode drops products that have no product_d row for this office,
			' since their joined columns are NULL.
			temp = temp & " WHERE d.ocode = " & g_nOcode
            temp = temp & " AND m.hidden = 0 "


			If Trim(sproduct) <> "" Then
                temp = temp & " AND ( "
				wherestr = ""
				' Kinds 0 to 3 mean contains, starts with, ends with and equals; "abc" with kind 1
				' becomes LIKE 'abc%'.
				Select Case OPT_ProSelKind
					Case 0 : wherestr = "LiKE '%" + sproduct + "%'"
					Case 1 : wherestr = "LiKE '" + sproduct + "%'"
					Case 2 : wherestr = "LiKE '%" + sproduct + "'"
					Case 3 : wherestr = "= '" + sproduct + "'"
				End Select
				' The column choice comes from the saved setting, not from the combo directly. The
				' OR-list sits in parentheses, so the office and hidden conditions still apply to
				' every match.
				Select Case Val(GetRegeditValue("FrmInput_CmbProdSel", "0"))
                    Case 0  '전체
                        temp = temp & " m.name " & wherestr
                        temp = temp & " OR m.code " & wherestr
                        temp = temp & " OR m.bcode " & wherestr
                        temp = temp & " OR m.bcode2 " & wherestr
                        temp = temp & " OR m.bcode3 " & wherestr
                        temp = temp & " OR m.bcode4 " & wherestr
                        temp = temp & " OR m.bcode5 " & wherestr
                        temp = temp & " OR m.bcode6 " & wherestr
                        temp = temp & " OR m.code2 " & wherestr
                        temp = temp & " OR m.norm " & wherestr
                    Case 1  '상품명
                        temp = temp & " m.name " & wherestr
                    Case 2  '코드
                        temp = temp & " m.code " & wherestr
                    Case 3  '바코드
                        temp = temp & " m.bcode " & wherestr
                        temp = temp & " OR m.bcode2 " & wherestr
                        temp = temp & " OR m.bcode3 " & wherestr
                        temp = temp & " OR m.bcode4 " & wherestr
                        temp = temp & " OR m.bcode5 " & wherestr
                        temp = temp & " OR m.bcode6 " & wherestr
                    Case 4  '관리코드
                        temp = temp & " m.code2 " & wherestr
                    Case 5  '규격
                        temp = temp & " m.norm " & wherestr
                End Select
                temp = temp & ")"
            End If
            temp = temp & " LIMIT 200"
            '클라우드 전송
            TMPresult = SendDataToServer(temp)
            If TMPresult.Substring(0, 1) = "e" Then
                Call MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Return 0
            ElseIf Not TMPresult = "s" Then
                dt.Columns.Add(New System.Data.DataColumn("코드", GetType(String)))
                dt.Columns.Add(New System.Data.DataColumn("상품명", GetType(String)))
                dt.Columns.Add(New System.Data.DataColumn("규격", GetType(String)))
                dt.Columns.Add(New System.Data.DataColumn("매입단가", GetType(String)))
                dt.Columns.Add(New System.Data.DataColumn("매출단가", GetType(String)))
                TMPresult = TMPresult.Substring(1)
                Call MakeDbGrid(DG1, dt, TMPresult)
                '결과처리
                Call CreateStyleProduct(DG1)
                ' The count is the number of rows MakeDbGrid put into dt.
                Load_Product = dt.Rows.Count
                Exit Function
            End If
        Catch ex As Exception
            Call MyMsgBox("상품검색 그리드 표시 오류", "")
            Return 0
        End Try
    End Function
	''' <summary>
	''' The MappingName must equal the "Product" table name from Load_Product. The code column has
	''' width 0, so it is hidden but still readable through DGProductStore.Item(row, 0), and the buy
	''' price column also drops to 0 when prices are hidden.
	''' </summary>
	Private Sub CreateStyleProduct(ByRef DG1 As DataGrid)
		Dim TextCol0 As DataGridTextBoxColumn
		Dim TextCol1 As DataGridTextBoxColumn
		Dim TextCol2 As DataGridTextBoxColumn
		Dim TextCol3 As DataGridTextBoxColumn
		Dim TextCol4 As DataGridTextBoxColumn
		Dim TableStyle As New DataGridTableStyle
		TableStyle.MappingName = "Product"

		TextCol0 = New DataGridTextBoxColumn
		TextCol0.HeaderText = "코드"
		TextCol0.MappingName = "코드"
		TextCol0.Width = Int(0 * g_dMulty)
		TextCol0.NullText = ""

		TextCol1 = New DataGridTextBoxColumn
		TextCol1.HeaderText = "상품명"
		TextCol1.MappingName = "상품명"
		TextCol1.Width = Int(150 * g_dMulty)
		TextCol1.NullText = ""

		TextCol2 = New DataGridTextBoxColumn
		TextCol2.HeaderText = "규격"
		TextCol2.MappingName = "규격"
		TextCol2.Width = Int(60 * g_dMulty)
		TextCol2.NullText = ""

		TextCol3 = New DataGridTextBoxColumn
		TextCol3.HeaderText = "매입단가"
		TextCol3.MappingName = "매입단가"
		If OPT_BUYPRICEHIDE = True Then
			TextCol3.Width = 0
		Else
			TextCol3.Width = Int(60 * g_dMulty)
		End If
		TextCol3.NullText = ""

		TextCol4 = New DataGridTextBoxColumn
		TextCol4.HeaderText = "매출단가"
		TextCol4.MappingName = "매출단가"
		TextCol4.Width = Int(60 * g_dMulty)
		TextCol4.NullText = ""

		TableStyle.GridColumnStyles.Add(TextCol0)
		TableStyle.GridColumnStyles.Add(TextCol1)
		TableStyle.GridColumnStyles.Add(TextCol2)
		TableStyle.GridColumnStyles.Add(TextCol3)
		TableStyle.GridColumnStyles.Add(TextCol4)
		DG1.TableStyles.Clear()
		DG1.TableStyles.Add(TableStyle)
	End Sub

	''' <summary>
	''' Without ChkAll, a product must be chosen first. An empty sPCodes falls back to
	''' txtStoreProCode, and the row count Load_Move returns is kept in m_RowCount.
	''' </summary>
	Private Sub Refresh_Move(Optional ByVal sPCodes As String = "")
		If ChkAll.Checked = False Then
			If txtStoreProCode.Text = "" Then
				Call MyMsgBox("상품을 먼저 검색하세요.", "")
				Exit Sub
			End If
		End If

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		If sPCodes = "" Then
			sPCodes = txtStoreProCode.Text
		End If
		m_RowCount = 0
		m_RowCount = Load_Move(Me.DGStore, sPCodes)
		System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	''' <summary>
	''' Puts back an empty styled move grid; Load_Move calls it first, so a reply with no rows
	''' leaves the grid empty rather than showing the previous list.
	''' </summary>
	Private Sub Initial_Gride_Main()
		Dim vDataset As New DataSet
		Dim dt As New DataTable("Invn_move")
		GradeReset(Me.DGStore, vDataset, dt)
	End Sub

End Class
