' Runs a consignment entry form. On load it restores the saved search modes, the inbound or
' outbound mode and the default quantity, fills the warehouse list from the server and builds an
' 18-column grid bound to xDataTable. A customer is accepted only after passing the
' consignment-customer and consignment-warehouse checks. A product lookup is then scoped by a
' warehouse code, taken from the selected warehouse when inbound or from c_Storage when outbound.
' Changing the mode or the customer clears the grid data and the inputs through cleartext, and the
' choices are saved so the next Load reopens the same way.
Option Explicit On
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Partial Public Class FrmConsign
    Inherits System.Windows.Forms.Form

    Private Sub FrmConsign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            CmbCusSel.Items.Clear()
            CmbCusSel.Items.Add("전체")
            CmbCusSel.Items.Add("상호명")
            CmbCusSel.Items.Add("약칭")
            CmbCusSel.Items.Add("코드")
            CmbCusSel.Items.Add("관리코드")
            ' The saved index is read back with a default of "0" and converted with Val. A stored
            ' value outside 0–4 makes the SelectedIndex assignment throw, and the Catch below then
            ' skips the rest of the setup.
            CmbCusSel.SelectedIndex = Val(GetRegeditValue("FrmConsign_CmbCusSel", "0"))

            CmbProdSel.Items.Clear()
            CmbProdSel.Items.Add("전체")
            CmbProdSel.Items.Add("상품명")
            CmbProdSel.Items.Add("코드")
            CmbProdSel.Items.Add("바코드")
            CmbProdSel.Items.Add("관리코드")
            CmbProdSel.Items.Add("규격")
            ' Same restore as the customer combo, with valid indexes 0–5. Setting the index raises
            ' CmbProdSel_SelectedIndexChanged, which writes the same value back.
            CmbProdSel.SelectedIndex = Val(GetRegeditValue("FrmConsign_CmbProdSel", "0"))


            ' If the restored value differs from the current index, i_cbWhere_SelectedIndexChanged
            ' runs here. That is before Load_Consign has attached xDataTable to a DataSet, which
            ' is why the handler checks DataSet for Nothing.
            i_cbWhere.SelectedIndex = Val(GetOptionValue("Consignopenpage", 1))

            '출고창고 설정
            Load_Storage()

            ' OPT_MyStore is 1-based, with 0 meaning the first entry. For example, 3 with five
            ' warehouses selects index 2. A value larger than the list keeps the index 0 that
            ' Load_Storage already chose.
            If OPT_MyStore = 0 AndAlso cbStorage.Items.Count > 0 Then
                cbStorage.SelectedIndex = OPT_MyStore
            ElseIf OPT_MyStore > 0 AndAlso OPT_MyStore <= cbStorage.Items.Count Then
                cbStorage.SelectedIndex = OPT_MyStore - 1
            End If

            ' Without price-edit permission, the price can only come from the product lookup in
            ' FindProduct.
            If OPT_TRADE_PRICE_EDIT = False Then
                TxtPrice.ReadOnly = True
            End If


            txtCName.Focus()

            'dg 디자인
            Load_Consign(DGConsign, xDataSet, xDataTable)

            ' BasicNum 0 leaves the quantity blank, 11 puts -1, and any other value is copied. For
            ' example, 5 gives "5". cleartext repeats this same mapping.
            If Val(GetOptionValue("BasicNum", 1)) = 0 Then
                txtQty.Text = ""
            ElseIf Val(GetOptionValue("BasicNum", 1)) = 11 Then 'otion에서 수량 1로 설정하는번호 변경시킴 2015-09-01
                txtQty.Text = -1
            Else
                txtQty.Text = Val(GetOptionValue("BasicNum", 1))
            End If


            LoadLoclaFile()

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Sub

    Private Sub FrmConsign_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Saves the inbound/outbound choice so that the Consignopenpage read in Load reopens the
        ' form in the same mode.
        SetOptionValue("Consignopenpage", i_cbWhere.SelectedIndex)
    End Sub

    Private Sub FrmConsign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Up Then


        ElseIf e.KeyCode = Keys.Down Then

        ElseIf e.KeyCode = Keys.Left Then

        ElseIf e.KeyCode = Keys.Right Then


        ElseIf e.KeyCode = COL_E상품코드 Then


        End If

    End Sub

    '---------------------------
    '위탁 DG 디자인
    '---------------------------
    Private Sub Load_Consign(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        ' Each call adds the 18 columns to dt again. A second call on the same table would hit a
        ' duplicate column name, and the empty Catch would silently swallow it, so this must run
        ' once per table.
        Try

            dt.Columns.Add(New DataColumn("거래처명", GetType(String)))
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("박스", GetType(String)))
            dt.Columns.Add(New DataColumn("낱개", GetType(String)))
            dt.Columns.Add(New DataColumn("총수량", GetType(String)))
            dt.Columns.Add(New DataColumn("단가", GetType(String)))
            dt.Columns.Add(New DataColumn("수수료", GetType(String)))
            dt.Columns.Add(New DataColumn("출고사업장", GetType(String)))
            dt.Columns.Add(New DataColumn("출고창고코드", GetType(String)))
            dt.Columns.Add(New DataColumn("입고사업장", GetType(String)))
            dt.Columns.Add(New DataColumn("입고창고코드", GetType(String)))
            dt.Columns.Add(New DataColumn("거래처코드", GetType(String)))
            dt.Columns.Add(New DataColumn("상품코드", GetType(String)))
            dt.Columns.Add(New DataColumn("처리일자", GetType(String)))
            dt.Columns.Add(New DataColumn("합계액", GetType(String)))
            dt.Columns.Add(New DataColumn("비고", GetType(String)))
            dt.Columns.Add(New DataColumn("TYPE", GetType(String)))

            ' The table must belong to the DataSet before binding, because the form's clear
            ' routines empty the grid through xDataTable.DataSet.Clear().
            dataset.Tables.Add(dt)
            DG1.DataSource = dt
            NoNewRow(dt)

            DG_Degign(DG1)
            ' Column styles are applied last, after the grid is bound and designed, so they
            ' replace any styles set earlier.
            CreateStyleConsign(DG1)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreateStyleConsign(ByRef DG1 As System.Windows.Forms.DataGrid)

        Dim cs1 As New System.Windows.Forms.DataGridTableStyle
        Dim col1, col2, col3, col4, col5, col6, col7, col8, col9, col10 As System.Windows.Forms.DataGridTextBoxColumn
        Dim col11, col12, col13, col16, col17, col18, col19, col20 As System.Windows.Forms.DataGridTextBoxColumn

        ' A DataGrid uses a table style only when its MappingName equals the bound table's
        ' TableName, so the bound table must be named "Consign" for these widths and headers to
        ' apply.
        cs1.MappingName = "Consign"

        col1 = New System.Windows.Forms.DataGridTextBoxColumn
        With col1
            .HeaderText = "거래처명"
            .MappingName = "거래처명"
            ' Widths are scaled by g_dMulty and truncated by Int, so 70 × 1.5 gives 105. A width
            ' of 0 keeps a column in the data but hides it, as here for the customer name and
            ' later for the codes, date and type.
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        col8 = New System.Windows.Forms.DataGridTextBoxColumn
        With col8
            .HeaderText = "상품명"
            .MappingName = "상품명"
            .Width = Int(70 * g_dMulty)
            .NullText = ""
        End With

        col9 = New System.Windows.Forms.DataGridTextBoxColumn
        With col9
            .HeaderText = "규격"
            .MappingName = "규격"
            .Width = Int(50 * g_dMulty)
            .NullText = ""
        End With

        col2 = New System.Windows.Forms.DataGridTextBoxColumn
        With col2
            .HeaderText = "박스"
            .MappingName = "박스"
            .Width = Int(35 * g_dMulty)
            .NullText = ""
        End With

        col7 = New System.Windows.Forms.DataGridTextBoxColumn
        With col7
            .HeaderText = "낱개"
            .MappingName = "낱개"
            .Width = Int(35 * g_dMulty)
            .NullText = ""
        End With

        col13 = New System.Windows.Forms.DataGridTextBoxColumn
        With col13
            .HeaderText = "총수량"
            .MappingName = "총수량"
            .Width = Int(45 * g_dMulty)
            .NullText = ""
        End With

        col10 = New System.Windows.Forms.DataGridTextBoxColumn
        With col10
            .HeaderText = "단가"
            .MappingName = "단가"
            .Width = Int(60 * g_dMulty)
            .NullText = ""
        End With

        col3 = New System.Windows.Forms.DataGridTextBoxColumn
        With col3
            .HeaderText = "수수료"
            .MappingName = "수수료"
            .Width = Int(40 * g_dMulty)
            .NullText = ""
        End With

        col5 = New System.Windows.Forms.DataGridTextBoxColumn
        With col5
            .HeaderText = "출고사업장"
            .MappingName = "출고사업장"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        col16 = New System.Windows.Forms.DataGridTextBoxColumn
        With col16
            .HeaderText = "출고창고코드"
            .MappingName = "출고창고코드"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        col4 = New System.Windows.Forms.DataGridTextBoxColumn
        With col4
            .HeaderText = "입고사업장"
            .MappingName = "입고사업장"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        col17 = New System.Windows.Forms.DataGridTextBoxColumn
        With col17
            .HeaderText = "입고창고코드"
            .MappingName = "입고창고코드"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        col11 = New System.Windows.Forms.DataGridTextBoxColumn
        With col11
            .HeaderText = "거래처코드"
            .MappingName = "거래처코드"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With


        col18 = New System.Windows.Forms.DataGridTextBoxColumn
        With col18
            .HeaderText = "상품코드"
            .MappingName = "상품코드"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        col20 = New System.Windows.Forms.DataGridTextBoxColumn
        With col20
            .HeaderText = "처리일자"
            .MappingName = "처리일자"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With
        col6 = New System.Windows.Forms.DataGridTextBoxColumn
        With col6
            .HeaderText = "합계액"
            .MappingName = "합계액"
            .Width = Int(50 * g_dMulty)
            .NullText = ""
        End With
        col12 = New System.Windows.Forms.DataGridTextBoxColumn
        With col12
            .HeaderText = "비고"
            .MappingName = "비고"
            .Width = Int(50 * g_dMulty)
            .NullText = ""
        End With
        col19 = New System.Windows.Forms.DataGridTextBoxColumn
        With col19
            .HeaderText = "Type"
            .MappingName = "Type"
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        ' The grid shows columns in the order they are added here, not in the order of the col
        ' variable numbers. The visible order is product, spec, box, piece, total, price and fee,
        ' with the amount and note added after the hidden code columns.
        cs1.GridColumnStyles.Add(col1)
        cs1.GridColumnStyles.Add(col8)
        cs1.GridColumnStyles.Add(col9)
        cs1.GridColumnStyles.Add(col2)
        cs1.GridColumnStyles.Add(col7)
        cs1.GridColumnStyles.Add(col13)
        cs1.GridColumnStyles.Add(col10)
        cs1.GridColumnStyles.Add(col3)

        cs1.GridColumnStyles.Add(col5)
        cs1.GridColumnStyles.Add(col16)
        cs1.GridColumnStyles.Add(col4)
        cs1.GridColumnStyles.Add(col17)
        cs1.GridColumnStyles.Add(col11)
        cs1.GridColumnStyles.Add(col18)
        cs1.GridColumnStyles.Add(col20)
        cs1.GridColumnStyles.Add(col6)
        cs1.GridColumnStyles.Add(col12)
        cs1.GridColumnStyles.Add(col19)

        ' Clearing first ensures the grid keeps only this one style.
        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(cs1)


    End Sub
    Private Sub Load_Storage()

        Try
            Dim i As Integer
            Dim sendstring As String = ""
            Dim rest As String

            sendstring = ""
            ' The request has a tab-separated header ending in vbCr, which carries the login ID,
            ' the user code and two fixed fields, followed by the SQL text. The query returns code
            ' and name for the warehouses linked to office g_nOcode.
            sendstring = sendstring & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            sendstring = sendstring & "SELECT s.code, s.name FROM storehouse as s"
            sendstring = sendstring & " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & g_nOcode & ")"

            rest = SendDataToServer(sendstring)

            ' A reply starting with "e" is an error. Any other reply has a one-character prefix
            ' stripped before its rows are parsed. An empty reply makes Substring throw, and the
            ' Catch shows that message.
            If rest.Substring(0, 1) <> "e" Then

                rest = rest.Substring(1)
                ' -- errno이라면 파싱하지 않음

                cbStorage.Items.Clear()

                Dim aryData() As String = rest.Split(vbCrLf)
                ' The loop stops at Length - 2, which skips the last element: the piece left after
                ' the final row terminator.
                For i = 0 To aryData.Length - 2
                    ' Each item becomes "code name", with the tab replaced by a space. FindProduct
                    ' relies on this form, reading the code as the text before the first space.
                    cbStorage.Items.Add(Replace(aryData(i), vbTab, " "))
                Next
            Else
                MyMsgBox("창고데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.", "")
            End If

            ' If the list is empty, nothing is selected.
            If cbStorage.Items.Count > 0 Then cbStorage.SelectedIndex = 0

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub
    Private Sub btnCclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    Private Sub i_cbWhere_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles i_cbWhere.SelectedIndexChanged

        ' DataSet is Nothing while Load is still running, before Load_Consign attaches the table.
        If Not xDataTable.DataSet Is Nothing Then
            xDataTable.DataSet.Clear()
        End If

        ' Switching direction discards entered rows and resets the customer, because items entered
        ' for one direction cannot carry over to the other.
        cleartext(True)

        Select Case i_cbWhere.SelectedIndex
            ' Index 0 is inbound and index 1 is outbound. FindProduct uses the same indexes to
            ' choose its warehouse source.
            Case 0
                Me.Text = "위탁입고등록"

            Case 1
                Me.Text = "위탁출고등록"
        End Select

    End Sub


    ''' <summary>
    ''' The default call clears only the product inputs and moves focus to the product name. With
    ''' allclear it also clears the customer, the grid data and c_Storage. Adding bSend keeps the
    ''' customer unless OPT_CusFix is the string "False".
    ''' </summary>
    Private Sub cleartext(Optional ByVal allclear As Boolean = False, Optional ByVal bSend As Boolean = False)
        Try


            If allclear Then
                If bSend = True Then '전송되면 0
                    ' OPT_CusFix is compared as text, so any value other than exactly "False"
                    ' keeps the customer after a send.
                    If OPT_CusFix = "False" Then
                        txtCcode.Text = ""
                        txtCName.Text = ""
                        ' Resetting c_Storage matters because FindProduct reads it as the
                        ' warehouse code when outbound.
                        c_Storage = Nothing
                    End If
                Else
                    txtCcode.Text = ""
                    txtCName.Text = ""
                    c_Storage = Nothing
                End If
                If Not xDataTable.DataSet Is Nothing Then
                    xDataTable.DataSet.Clear()
                End If
                txtCName.Focus()
            Else
                txtPName.Focus()
            End If

            txtPCode.Text = ""
            txtPName.Text = ""
            txtPNorm.Text = ""


            If Val(GetOptionValue("BasicNum", 1)) = 0 Then
                txtQty.Text = ""
            Else
                If Val(GetOptionValue("BasicNum", 1)) = 11 Then 'otion에서 수량 1로 설정하는번호 변경시킴 2015-09-01
                    txtQty.Text = -1
                Else
                    txtQty.Text = Val(GetOptionValue("BasicNum", 1))
                End If
                ' Selecting the prefilled quantity lets the next keystroke replace it. With
                ' BasicNum 0 the field is already blank, so nothing is selected.
                txtQty.SelectAll()
            End If
            TxtBoxQnt.Text = ""
            TxtPrice.Text = ""
            TxtFee.Text = ""
            TxtBigo.Text = ""

        Catch ex As Exception
            MyMsgBox("컨트롤 초기화 오류", "")
        End Try
    End Sub

    Private Sub CmbCusSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCusSel.SelectedIndexChanged
        ' Stores the search mode so that Load restores it through GetRegeditValue.
        SetRegeditValue("FrmConsign_CmbCusSel", CmbCusSel.SelectedIndex)
    End Sub
    Private Sub CmbProdSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProdSel.SelectedIndexChanged
        SetRegeditValue("FrmConsign_CmbProdSel", CmbProdSel.SelectedIndex)
    End Sub
    Private Sub BtnTxtClear4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear4.Click

        ' Confirmation is asked only when the grid already holds rows. Declining leaves the
        ' customer fields unchanged.
        If Me.xDataTable.Rows.Count > 0 Then
            If MyYesNoMsgBox("거래처 변경시 입력된 내역이 모두 사라집니다." & vbCrLf & vbCrLf & "정말, 변경하시겠습니까?", "주의") = False Then Exit Sub

        End If

        txtCName.Text = ""
        txtCcode.Text = ""
        txtCName.Focus()
    End Sub

    Private Sub BtnTxtClear5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear5.Click
        txtPName.Text = ""
        txtPCode.Text = ""
        txtPName.Focus()
    End Sub

    Private Sub BtnCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCustom.Click
        FindCustomer(txtCName.Text, "")
    End Sub
    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)

        ' The lookup mode is fixed to BSG2_매출 for both customer and product searches.
        Dim bs As enmBuySellGubun2
        Dim frm As New FrmCustFind

        ' Declining here exits before the grid data is touched.
        If Me.xDataTable.Rows.Count > 0 Then
            If MyYesNoMsgBox("거래처 변경시 입력된 내역이 모두 사라집니다." & vbCrLf & vbCrLf & "정말, 변경하시겠습니까?", "주의") = False Then Exit Sub
        End If
        bs = enmBuySellGubun2.BSG2_매출

        If Not xDataTable.DataSet Is Nothing Then
            ' The grid data is cleared before the search runs, so the entered rows are gone even
            ' if the search is then cancelled.
            xDataTable.DataSet.Clear()
        End If

        ' FindData returns the match count, and the picker dialog is shown only for two or more
        ' matches. Otherwise the result rests on the DialogResult the find form holds after
        ' FindData.
        If frm.FindData(sFindText, bs, sChoSung) > 1 Then
            frm.ShowDialog()
        End If

        If frm.DialogResult <> Windows.Forms.DialogResult.OK Then
            txtCcode.Text = ""
            txtCName.Text = ""
            txtCName.Focus()
        Else
            txtCcode.Text = frm.SelData.CustCode
            txtCName.Text = frm.SelData.CustName


            ' A customer is kept only if Consign_CustomerYn returns exactly 1 and Consign_Storage
            ' returns True. Failing either check clears both customer fields.
            If Consign_CustomerYn(txtCcode.Text) <> 1 Then
                MyMsgBox("위탁계약처가 아닙니다.", "")
                txtCcode.Text = ""
                txtCName.Text = ""
                txtCName.Focus()

            Else
                If Consign_Storage(txtCcode.Text) = False Then
                    MyMsgBox("등록된 위탁창고가 없습니다.", "")
                    txtCcode.Text = ""
                    txtCName.Text = ""
                    txtCName.Focus()
                Else
                    txtPName.Focus()
                End If
            End If

        End If

        ' The find form is disposed on every path that reaches this line.
        frm.Dispose()
    End Sub

    Private Sub BtnChoSel01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click
        txtCName.Text = ""
        txtCName.Focus()
        Dim frm As New FrmChoSung
        frm.ShowDialog()
        ' An empty Result means no initial consonant was chosen, so no search runs. Otherwise the
        ' customer field is already blank and the search uses the consonant alone.
        If frm.Result = "" Then
            Return
        End If
        FindCustomer(txtCName.Text, frm.Result)

    End Sub

    Private Sub BtnChoSel02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChoSel02.Click
        ' A product search requires a customer code, because the customer code is passed into
        ' FindData.
        If txtCcode.Text = "" Then
            MessageBox.Show("거래처를 먼저 선택해 주세요", g_sProjectName)
            Return
        End If
        txtPName.Text = ""
        txtPName.Focus()
        Dim frm As New FrmChoSung
        frm.ShowDialog()
        If frm.Result = "" Then
            Return
        End If
        FindProduct(txtPName.Text, frm.Result)
    End Sub

    Private Sub BtnProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnProduct.Click
        If txtCcode.Text = "" Then
            MyMsgBox("거래처를 먼저 선택해 주세요", "")
            Return
        End If
        FindProduct(txtPName.Text, "")
    End Sub
    Private Sub FindProduct(ByVal sFindText As String, ByVal sChoSung As String)

        Dim bs As enmBuySellGubun2
        Dim frm As New FrmProdFind

        Dim iStorageCode As Integer

        If i_cbWhere.SelectedIndex = 0 Then '입고이면
            ' When inbound, the code is read from the "code name" text built by Load_Storage. For
            ' "12 Main", InStr gives 3, Left gives "12 " and Val yields 12. With no space, InStr
            ' returns 0, Left returns "" and the code becomes 0.
            iStorageCode = Val(Microsoft.VisualBasic.Strings.Left(cbStorage.SelectedItem, InStr(cbStorage.SelectedItem, " ")))
        Else
            ' When outbound, the warehouse comes from c_Storage, which cleartext resets whenever
            ' the customer is cleared.
            iStorageCode = c_Storage '담당창고
        End If


        bs = enmBuySellGubun2.BSG2_매출

        If frm.FindData(sFindText, bs, iStorageCode, sChoSung, txtCcode.Text) > 1 Then
            frm.ShowDialog()
        End If
        ' A cancelled or empty search clears the product fields and the price.
        If frm.DialogResult <> Windows.Forms.DialogResult.OK Then
            txtPCode.Text = ""
            txtPName.Text = ""
            TxtPrice.Text = ""
            txtPName.Focus()
        ElseIf frm.SelCount = 1 Then
            ' The barcode check runs only when the search used typed text and OPT_BoxUse is the
            ' string "True". A result of 1 sets the box count to 0, 2 sets the box count to 1 and
            ' the quantity to 0, and any other result changes nothing.
            If sFindText <> "" Then
                If OPT_BoxUse = "True" Then '통합재고 사용 함으로 설정했을경우 

                    Select Case g_Product.GetBarCodeSearch(frm.SelData(0).Code, sFindText)
                        Case 1
                            TxtBoxQnt.Text = "0"
                        Case 2
                            TxtBoxQnt.Text = "1"
                            txtQty.Text = "0"
                        Case Else

                    End Select

                End If
            End If
            txtPCode.Text = frm.SelData(0).Code
            txtPName.Text = frm.SelData(0).Name
            txtPNorm.Text = frm.SelData(0).Spec

            TxtPrice.Text = frm.SelData(0).Price

            ' With OPT_ChkStartNum set, focus goes to the box field when a box count was filled
            ' in, and otherwise to the quantity field.
            If OPT_ChkStartNum = "True" Then

                If Val(TxtBoxQnt.Text) = 0 Then
                    txtQty.Focus()
                Else
                    TxtBoxQnt.Focus()
                End If
            End If

        Else
            ' Each pass overwrites the same text boxes, so after the loop they hold the last
            ' selected product's box count, quantity, code, name, spec and price. A SelCount of 0
            ' leaves them untouched.
            For i As Integer = 0 To frm.SelCount - 1
                TxtBoxQnt.Text = frm.SelData(i).QntBox
                txtQty.Text = frm.SelData(i).QntEa
                txtPCode.Text = frm.SelData(i).Code
                txtPName.Text = frm.SelData(i).Name
                txtPNorm.Text = frm.SelData(i).Spec
                TxtPrice.Text = frm.SelData(i).Price
            Next


        End If

    End Sub

End Class
