' Handles the sale/buy slip entry screen. Quantity and price edits re-run the discount lookup, and
' the search buttons pass a FrmChoSung result to FindCustomer or FindProduct. Lines are added
' through SellBuy_SaveTest and Resave into xDataTable, which backs DGTrade, and the slip is
' mirrored to two XML files so an unsent slip can be reloaded. Code that moves the grid itself
' sets DGTrade.Tag to "SKIP" so DGTrade_CurrentCellChanged ignores the move. m_y, set on
' mouse-down, gates DGTrade_Click. m_bGetFocused is shared by the two total boxes' focus handlers.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.IO
Imports System.Xml

Imports VB = Microsoft.VisualBasic

Partial Public Class FrmInput
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds name, count and money all as strings, so a caller must convert Count and Money before
    ''' doing arithmetic.
    ''' </summary>
    Public Structure stResult
        Public Name As String
        Public Count As String
        Public Money As String
    End Structure

    ''' <summary>
    ''' Serves both the unit quantity box and the box quantity box. When a special price applies and
    ''' OPT_SPCusDC is "False", the discount is kept as it is. Otherwise InsertDC runs only for
    ''' OPT_PC_iDCType 0, with no check for an empty product code or for the 특별/행사 labels, unlike
    ''' DCChanged.
    ''' </summary>
    Private Sub txtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged, TxtBoxQnt.TextChanged

        If m_bIsSpecialPrice = True Then
            If OPT_SPCusDC = "False" Then Exit Sub
        End If

        If (OPT_PC_iDCType = 0) Then
            InsertDC(txtCcode.Text, txtPCode.Text)
        End If
    End Sub

    Private Sub TxtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrice.TextChanged
        DCChanged()
    End Sub

    ''' <summary>
    ''' Re-runs InsertDC only for discount type 0, a chosen product, and a price label that is
    ''' neither 특별 nor 행사. The special-price guard is the same as in txtQty_TextChanged.
    ''' </summary>
    Private Sub DCChanged()

        If m_bIsSpecialPrice = True Then
            If OPT_SPCusDC = "False" Then Exit Sub
        End If

        If LabDan.Text <> "특별" AndAlso LabDan.Text <> "행사" AndAlso txtPCode.Text <> "" AndAlso OPT_PC_iDCType = 0 Then
            InsertDC(txtCcode.Text, txtPCode.Text)
        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        InternetConn(False)
    End Sub

    Private Sub CmbCusSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCusSel.SelectedIndexChanged

        ' Stores the chosen search mode index under a key named after the form and combo, so the
        ' choice is kept across sessions.
        SetRegeditValue("FrmInput_CmbCusSel", _
                        CmbCusSel.SelectedIndex)

    End Sub

    Private Sub CmbProdSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProdSel.SelectedIndexChanged

        SetRegeditValue("FrmInput_CmbProdSel", _
                        CmbProdSel.SelectedIndex)

    End Sub

    Private Sub BtnChoSel01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnChoSel01.Click

        ' The name box is cleared before the dialog opens, so FindCustomer receives that box's
        ' current text along with the dialog's Result.
        txtCName.Text = ""
        txtCName.Focus()

        Dim CusResult As New FrmChoSung
        CusResult.ShowDialog()

        ' An empty Result leaves the cleared name box and runs no search.
        If CusResult.Result = "" Then
            Exit Sub
        End If

        FindCustomer(txtCName.Text, CusResult.Result)

    End Sub

    Private Sub BtnChoSel02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnChoSel02.Click

        ' Products are searched only once a customer code is set, because later steps use txtCcode
        ' for pricing and discounts.
        If txtCcode.Text = "" Then
            MessageBox.Show("거래처를 먼저 선택해 주세요", g_sProjectName)
            Exit Sub
        End If

        txtPName.Text = "" : txtPName.Focus()

        Dim CusResult As New FrmChoSung
        CusResult.ShowDialog()

        If CusResult.Result = "" Then
            Exit Sub
        End If

        FindProduct(txtPName.Text, CusResult.Result)
    End Sub

    ''' <summary>
    ''' Returns -1 when the menu name has no numeric menuid in app_menu (Val gives 0), meaning no
    ''' permission is needed. It returns 1 when priv_menu has exactly one row for that menu and the
    ''' current user, and 0 otherwise. Two matching rows also give 0. Quotes in names are doubled
    ''' before they go into the SQL text.
    ''' </summary>
    Private Function GetUserAuthority(ByVal mnuName As String) As Integer
        Dim menuid As Integer = Val(GetSQLScalaSvr("app_menu", "menuid", "menuname =  '" & Replace(mnuName, "'", "''") & "'"))
        Dim lCount As Long

        If menuid = 0 Then
            Return -1 '인증이 필요하지 않은 메뉴
        End If

        lCount = GetSQLCountSvr("priv_menu", "menuid = " & menuid & " AND ucode = '" & Replace(g_sUsercode, "'", "''") & "'")

        If lCount = 1 Then
            Return 1
        Else
            Return 0
        End If

    End Function
    Private Sub BtnPnt2List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPnt2List.Click
        '내역서 인쇄
        Dim lAuth As Boolean = True


        ' User code "00" skips the lookup, and lAuth stays True. For any other user, both -1 and 1
        ' allow printing.
        If g_sUsercode <> "00" Then
            Select Case GetUserAuthority("PDA_PRINT_STATEMENT")
                Case -1
                    lAuth = True
                Case 1
                    lAuth = True
                Case 0
                    lAuth = False
            End Select
        End If

        If lAuth = False Then
            MyMsgBox("내역서를 출력할 권한이이 없습니다.", "")
            Exit Sub
        End If

        ' The shared print path in BtnPnt_Click runs with g_bListPrinting set to True. The flag is
        ' reset once that call returns.
        g_bListPrinting = True

        BtnPnt_Click(sender, e)

        g_bListPrinting = False

    End Sub

    ''' <summary>
    ''' Removes both the header and detail copies of the unsent slip. A missing file is skipped.
    ''' </summary>
    Private Sub ClearLoclaFile()
        Dim sFileName As String

        sFileName = APP_Path & "\DBS\tmpTradeM.xml"
        If File.Exists(sFileName) = True Then File.Delete(sFileName)

        sFileName = APP_Path & "\DBS\tmpTradeD.xml"
        If File.Exists(sFileName) = True Then File.Delete(sFileName)

    End Sub

    ''' <summary>
    ''' Restores an unsent slip. Each child of the /env root goes into hashM under its element name,
    ''' with the text of its first child node or "" when empty. A repeated element name makes
    ''' Hashtable.Add throw. Keys that are absent leave their controls unchanged. If the header file
    ''' is missing, the detail file is not read either.
    ''' </summary>
    Private Sub LoadLoclaFile()

        Dim xmldoc As XmlDocument
        Dim xmlnode As XmlNode
        Dim xmlNodelist As XmlNodeList
        Dim xmlenum As IEnumerator
        Dim sElemName As String, sElemValue As String
        Dim hashM As New Hashtable()
        Dim objVal As Object

        Dim sFileName As String

        '헤더 마스터 파일
        sFileName = APP_Path & "\DBS\tmpTradeM.xml"
        If File.Exists(sFileName) = False Then Exit Sub

        xmldoc = New XmlDocument()
        xmldoc.Load(sFileName)

        xmlNodelist = xmldoc.SelectNodes("/env")
        xmlenum = xmlNodelist.Item(0).ChildNodes.GetEnumerator()
        While (xmlenum.MoveNext())
            xmlnode = CType(xmlenum.Current, XmlNode)
            sElemName = xmlnode.Name
            If xmlnode.ChildNodes.Count > 0 Then
                sElemValue = xmlnode.ChildNodes.Item(0).Value
            Else
                sElemValue = ""
            End If
            hashM.Add(sElemName, _
                      sElemValue)
        End While

        objVal = hashM("Type1")
        If Not objVal Is Nothing Then
            ' The stored text is the index written by SaveLoclaFileM, converted back to Integer.
            ' For example, "2" selects the third entry.
            Me.i_cbWhere.SelectedIndex = CType(objVal, Integer)
        End If
        objVal = hashM("Type2")
        If Not objVal Is Nothing Then
            Me.cbDate.SelectedIndex = CType(objVal, Integer)
        End If
        objVal = hashM("DealDate")
        If Not objVal Is Nothing Then
            ' DealDate was written with Date.ToString, so it is parsed back with the same culture
            ' rules.
            Me.dtPDate.Value = CType(objVal, Date)
        End If
        objVal = hashM("CCode")
        If Not objVal Is Nothing Then
            Me.txtCcode.Text = objVal.ToString
        End If
        objVal = hashM("CName")
        If Not objVal Is Nothing Then
            Me.txtCName.Text = objVal.ToString
        End If
        objVal = hashM("ordno")
        If Not objVal Is Nothing Then
            m_ordno = objVal.ToString
        End If

        '헤더 디테일 파일
        sFileName = APP_Path & "\DBS\tmpTradeD.xml"
        If File.Exists(sFileName) = False Then Exit Sub


        ' The grid moves onto the first line read, which is no tap on a line.
        DGTrade.Tag = "SKIP"
        xDataTable.ReadXml(sFileName)
        DGTrade.Tag = ""

    End Sub

    ''' <summary>
    ''' Writes the slip header as six elements under env, with names matching the keys LoadLoclaFile
    ''' looks up. Renaming one on either side breaks the restore. The file is rewritten on every
    ''' call.
    ''' </summary>
    Private Sub SaveLoclaFileM()
        Dim sFileName As String
        Dim xmlW As XmlTextWriter

        sFileName = APP_Path & "\DBS\tmpTradeM.xml"
        xmlW = New XmlTextWriter(sFileName, Nothing)
        xmlW.Formatting = Formatting.Indented
        xmlW.WriteStartDocument()

        xmlW.WriteStartElement("env")
        xmlW.WriteElementString("Type1", Me.i_cbWhere.SelectedIndex.ToString)
        xmlW.WriteElementString("Type2", Me.cbDate.SelectedIndex.ToString)
        xmlW.WriteElementString("DealDate", Me.dtPDate.Value.ToString)
        xmlW.WriteElementString("CCode", Me.txtCcode.Text)
        xmlW.WriteElementString("CName", Me.txtCName.Text)
        xmlW.WriteElementString("ordno", m_ordno)
        xmlW.WriteEndElement()

        xmlW.WriteEndDocument()
        xmlW.Flush()
        xmlW.Close()

    End Sub

    ''' <summary>
    ''' Rewrites the whole detail table on every call. The header is written only when the table
    ''' holds exactly one row, so it reflects the customer and dates at the time the first line was
    ''' added.
    ''' </summary>
    Private Sub SaveLoclaFileD()

        Dim sFileName As String

        sFileName = APP_Path & "\DBS\tmpTradeD.xml"
        xDataTable.WriteXml(sFileName)

        If xDataTable.Rows.Count = 1 Then
            SaveLoclaFileM()
        End If


    End Sub
    ''' <summary>
    ''' Shows stock for sPCode in lblJego. When scode is given and fQnt is 0, the quantity is read
    ''' from invn_real for this ocode, scode and product. Otherwise the passed fQnt is shown as is,
    ''' for example "재고:12" for fQnt 12.
    ''' </summary>
    Private Sub PrintJego(ByVal sPCode As String, _
                            ByVal fQnt As Double, _
                             ByVal scode As String)

        Dim sSQL As String

        If Me.pnlJego.Visible = False Then Exit Sub
        ' lblJego.Tag keeps the last product shown, so selecting the same product again makes no
        ' new server query.
        If Me.lblJego.Tag = sPCode Then Exit Sub '이미 출력한 상품 경우 다시 조회 하지 않음

        If scode <> "" Then
            If fQnt = 0 Then '서버자료 조회
                sSQL = "select qnt from invn_real"
                sSQL = sSQL & " where ocode=" & g_nOcode
                sSQL = sSQL & " and scode=" & Val(scode)
                sSQL = sSQL & " and pcode='" & Replace(sPCode, "'", "''") & "'"

                ' Val turns a non-numeric reply into 0, so the label then reads "재고:0".
                fQnt = Val(GetSQLScalaSvr(sSQL))
            End If
        End If

        Me.lblJego.Text = "재고:" & fQnt.ToString
        Me.lblJego.Tag = sPCode

    End Sub
    ''' <summary>
    ''' Builds a deal list number: GetNextSEQFIXPart2 gives a sequence for sale.deallistno under
    ''' today's yyMMdd, and the user code is appended to it.
    ''' </summary>
    Private Function CreateNewDeallistNo(ByVal usercode As String) As String
        Dim nowdate As String
        Dim sOut As String
        nowdate = VB.Format(Now(), "yyMMdd")
        sOut = GetNextSEQFIXPart2("sale", "deallistno", COL_E거래처코드, nowdate, "")
        sOut = sOut & usercode
        Return sOut
    End Function

    ''' <summary>
    ''' Same scheme as CreateNewDeallistNo, but on the code column of the table passed in.
    ''' </summary>
    Private Function sSaleNo(ByVal usercode As String, ByVal TblName As String) As String
        Dim nowdate As String
        Dim sOut As String
        nowdate = VB.Format(Now(), "yyMMdd")
        sOut = GetNextSEQFIXPart2(TblName, "code", COL_E거래처코드, nowdate, "")
        sOut = sOut & usercode
        Return sOut
    End Function

    ''' <summary>
    ''' Returns True only when the customer bought this product in positive quantities within the
    ''' last 730 days. The reply is either "s", a string starting with "e" for an error, or a
    ''' one-character prefix followed by tab-separated fields whose first field is the sum.
    ''' </summary>
    Function GetOldOrderFind(ByVal sCode As String, ByVal pCode As String) As Boolean
        Dim sReturn As String
        Dim sSQL As String
        Dim saRet() As String
        Dim nCount As Integer = 0
        Dim sToday As String
        Dim sYear2_old As String
        '----------------------------------------------------
        Dim retDate As System.TimeSpan

        ' 730 days back from now gives a window with both ends inclusive, compared as yyyy-MM-dd
        ' strings so the text order matches the date order.
        retDate = System.TimeSpan.FromDays(730)

        sToday = Format(Now(), "yyyy-MM-dd")
        sYear2_old = Format(Now() - retDate, "yyyy-MM-dd")

        sSQL = ""
        sSQL = sSQL & "SELECT Sum(qnt)"
        sSQL = sSQL & " FROM sale"
        sSQL = sSQL & " WHERE ocode='" & g_nOcode.ToString & "'"
        sSQL = sSQL & " AND ccode='" & Replace(sCode, "'", "''") & "'"
        sSQL = sSQL & " AND pcode='" & Replace(pCode, "'", "''") & "'"
        sSQL = sSQL & " AND dealdate <='" & sToday & "'"
        sSQL = sSQL & " AND dealdate >='" & sYear2_old & "'"
        sSQL = sSQL & " AND qnt > 0"

        sReturn = GetSQLReaderSvr(sSQL)

        If sReturn = "s" Then
        ElseIf sReturn.Substring(0, 1) = "e" Then
        Else
            Dim qnt_master_Sum As Double = 0
            Try
                sReturn = sReturn.Substring(1)
                saRet = sReturn.Split(Chr(9))
                ' SUM over no rows gives an empty first field, which means no earlier sale.
                If saRet(0) = Nothing OrElse saRet(0).Trim.ToString = "" Then
                    GetOldOrderFind = False
                    Exit Function
                Else
                    qnt_master_Sum = CDbl(saRet(0))
                    If qnt_master_Sum > 0 Then
                        ' nCount doubles as a flag: -1 marks a positive sum. For example, a sum of
                        ' 5 sets it to -1, and a sum of 0 leaves it at 0.
                        nCount = CInt(-1)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & "DataCustomer.LoadData()")
            End Try

            ' With Option Strict Off, False compares as 0, so only a nCount left at 0 (no positive
            ' sum, or an exception) returns False.
            If nCount = False Then
                GetOldOrderFind = False
            Else
                GetOldOrderFind = True
            End If

            Exit Function
        End If

        GetOldOrderFind = False

        Exit Function

    End Function

    Private Sub CmbBigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbBigo.GotFocus
        ' The option is stored as text, so only the exact string "True" turns the input panel on.
        If OPT_KeyBoardView = "True" Then
            Me.InputPanel1.Enabled = True
           
        End If
    End Sub

    Private Sub TxtTotal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.GotFocus

        ' m_bGetFocused is shared with TxtTotQty_GotFocus, so neither handler opens a second
        ' message box while one is already showing.
        If m_bGetFocused Then Exit Sub
        m_bGetFocused = True

        Dim sMsg As String
        ' When OPT_SLIP_SALE_BASE is set, the total is masked as "****" instead of showing the
        ' amount.
        If OPT_SLIP_SALE_BASE Then
            sMsg = "****"
        Else
            sMsg = TxtTotal.Text
        End If

        MessageBox.Show("합계금액:" & sMsg)

        m_bGetFocused = False
    End Sub


    Private Sub TxtTotQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.GotFocus
        If m_bGetFocused Then Exit Sub
        m_bGetFocused = True

        MessageBox.Show("합계수량:" & TxtTotQty.Text)

        m_bGetFocused = False
    End Sub

    Private Sub BtnChk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnChk.Click
        If Me.xDataTable.Rows.Count = 0 Then Exit Sub

        Dim i As Integer

        ' Inverts each row's check mark on its own, so marked rows become unmarked and unmarked
        ' rows become marked.
        For i = 0 To Me.xDataTable.Rows.Count - 1
            If Me.DGTrade(i, 0).ToString = "√" Then
                Me.DGTrade(i, 0) = ""
            Else
                Me.DGTrade(i, 0) = "√"
            End If
        Next
    End Sub

    ' "B" stretches the grid up over the product entry rows (its bottom stays), "S" puts it back.
    Private Sub BtnBig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBig.Click
        Dim nBottom As Integer = DGTrade.Bottom
        If BtnBig.Text = "B" Then
            ' The normal Top is kept in BtnBig.Tag, which "S" needs to restore it. The two buttons
            ' then follow the grid's new top.
            BtnBig.Tag = DGTrade.Top
            DGTrade.Top = txtPName.Top
            BtnBig.Text = "S"
        Else
            DGTrade.Top = CInt(BtnBig.Tag)
            BtnBig.Text = "B"
        End If
        DGTrade.Height = nBottom - DGTrade.Top
        BtnBig.Top = DGTrade.Top
        BtnChk.Top = DGTrade.Top
    End Sub

    ' 입금 (sale page) / 출금 (buy page) for the chosen customer; the unsent slip's total is passed
    ' as the current sale.
    Private Sub btnPrice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrice.Click
        If txtCcode.Text = "" Then
            MyMsgBox("먼저 거래처를 검색해 주십시요", "")
            Exit Sub
        End If
        Dim payForm As New FrmInputPayIn
        ' Commas are removed from the shown total before it is passed. The last argument is 2 on
        ' the buy page and 1 otherwise.
        payForm.DataLoad(txtCcode.Text, txtCName.Text, Replace(TxtTotal.Text, ",", ""), IIf(g_eBSG = enmBuySellGubun.BSG_매입, 2, 1))
        payForm.ShowDialog()
    End Sub

    Private Sub DGTrade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGTrade.Click

        If Me.xDataTable.Rows.Count = 0 Then Exit Sub
        ' m_y is the Y of the last mouse-down on the grid. Clicks whose Y is below COL_E공급가액 are
        ' ignored.
        If m_y < COL_E공급가액 Then Exit Sub
        Dim nRow As Integer = Me.DGTrade.CurrentCell.RowNumber
        Dim nCol As Integer = Me.DGTrade.CurrentCell.ColumnNumber

        Try
            ' A real row toggles only that row's check mark. A row number of -1 toggles the rows
            ' from 0 to m_RowCount-2, so with m_RowCount 5 that is rows 0 to 3.
            If nRow > -1 Then
                Select Case nCol
                    Case 0 '체크
                        If Me.DGTrade(nRow, 0).ToString = "" Then
                            Me.DGTrade(nRow, 0) = "√"
                        Else
                            Me.DGTrade(nRow, 0) = ""
                        End If

                        Exit Sub
                End Select
            Else
                Select Case nCol
                    Case 0 '체크
                        For nRow = 0 To m_RowCount - 2
                            If Me.DGTrade(nRow, 0) = "√" Then
                                Me.DGTrade(nRow, 0) = ""
                            Else
                                Me.DGTrade(nRow, 0) = "√"
                            End If
                        Next
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ' A line the user taps brings its product back into the entry boxes at the line's price, so the
    ' next 저장 goes to that product (IntProCheck adds it into the line when quantities accumulate).
    ' The grid is not edited in place, and the code's own row moves are marked "SKIP".
    Private Sub DGTrade_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGTrade.CurrentCellChanged
        If Me.DGTrade.Tag = "SKIP" Then Exit Sub
        If Me.xDataTable.Rows.Count = 0 Then Exit Sub
        Dim nRow As Integer = Me.DGTrade.CurrentCell.RowNumber

        txtPCode.Text = Me.DGTrade(nRow, COL_E상품코드).ToString
        txtPName.Text = Me.DGTrade(nRow, COL_E상품명).ToString
        txtPNorm.Text = Me.DGTrade(nRow, COL_E규격).ToString
        ' Setting TxtPrice fires TxtPrice_TextChanged, so DCChanged may re-run InsertDC for the
        ' tapped product.
        TxtPrice.Text = Me.DGTrade(nRow, COL_E단가).ToString
    End Sub

    Private Sub DGTrade_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGTrade.MouseDown
        ' Kept for DGTrade_Click, which runs after this and reads the Y position.
        Me.m_y = e.Y
    End Sub

    ''' <summary>
    ''' Runs the add-line routine 200 times with the same inputs. Each run re-checks the inputs, and
    ''' runs stop adding once the table reaches m_AddMaxCount.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer

        For i = 1 To 200
            SellBuy_SaveTest()
        Next

    End Sub

    ''' <summary>
    ''' Adds the entered product as slip lines. It checks the inputs, applies the return rules, and
    ''' expands set products into their parts. Each line goes through Resave, then the totals are
    ''' refreshed and the last row is selected.
    ''' </summary>
    Private Sub SellBuy_SaveTest()

        Dim sCode As String

        Dim lProdSetCnt As Integer
        Dim nSaleDivision As Integer

        Dim sProdSetSale As String

        Dim bReturn As Boolean
        Dim fQnt As Double
        Dim fDC As Double
        Dim fPrice As Double
        Dim fnQnt As Double

        Dim sPCode As String
        Dim sPName As String
        Dim sCName As String
        Dim sPNorm As String
        Dim i As Integer
        Dim sProdName As String
        Dim sProdSalePrice As Double
        Dim sProdNorm As String
        Dim fSalePrice As Double '
        Dim fX As Double '
        Dim sSQL As String
        Dim sReturn As String

        Dim saRet() As String

        sPCode = "" : sPName = "" : sCode = "" : sCName = "" : sPNorm = "" : i = 0

        Try
            If txtCcode.Text = "" Then

                MyMsgBox("먼저 거래처를 검색해 주십시요", "")
                Exit Sub

            End If

            If txtPCode.Text = "" Then
                MyMsgBox("먼저 상품을 검색해 주십시요", "")
                Exit Sub
            End If

            If TxtPrice.Text = "" Then
                MyMsgBox("금액을 입력하세요.", "")
                Exit Sub
            End If

            ' Only a slip where both quantities are zero is refused, so negative quantities pass
            ' through to the return checks.
            If Val(txtQty.Text) = 0 And Val(TxtBoxQnt.Text) = 0 Then
                MyMsgBox("수량을 정확히 입력하세요.", "")
                Exit Sub
            End If

            ' The limit is checked before adding. A set can add several rows at once.
            If Me.xDataTable.Rows.Count >= m_AddMaxCount Then
                MyMsgBox("한번에 처리 할 수 있는 내역은 " & CStr(m_AddMaxCount) & "건 입니다. 현재 " & CStr(m_AddMaxCount) & "건을 초과 하였습니다.", "")
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            fnQnt = Val(Me.TxtBoxQnt.Text) '도 수량
            fQnt = Val(Me.txtQty.Text)
            sPCode = Me.txtPCode.Text
            sPName = Me.txtPName.Text
            fDC = Val(Me.TxtDC.Text)
            fPrice = Val(Me.TxtPrice.Text)
            sCode = Me.txtCcode.Text
            sCName = Me.txtCName.Text
            sPNorm = Me.txtPNorm.Text


            ' The history check runs when the page is at index 2 with a negative unit quantity, or
            ' when the box quantity is negative and OPT_ReturnSelKind is 0. Every other case jumps
            ' to Retry333. For example, index 2 with quantity -3 and kind 2 is checked, while
            ' index 0 with box quantity 1 is not.
            If Me.i_cbWhere.SelectedIndex = 2 AndAlso fQnt < 0 Then '반품인데
                '비매출 반품처리
            ElseIf fnQnt >= 0 OrElse OPT_ReturnSelKind <> 0 Then
                GoTo Retry333
            End If

            '이전판매 내역 존재하지 않고 예외처리 옵션 비매출반품인경우
            bReturn = False
            ' Only kinds 1 (ask the user) and 2 (refuse) act on a missing earlier sale. With kind
            ' 0 the result is ignored.
            bReturn = GetOldOrderFind(sCode, sPCode)

            If bReturn = False Then

                If OPT_ReturnSelKind = 1 Then
                    '비매출 반품처리
                    If DialogResult.No = MessageBox.Show("판매된 적이 없는 상품 입니다. 반품등록 하시겠습니까?", _
                                                          "비매출 반품", _
                                                          MessageBoxButtons.YesNo, _
                                                          MessageBoxIcon.Question, _
                                                          MessageBoxDefaultButton.Button1) Then
                        Cursor.Current = Cursors.Default
                        Return
                    End If

                ElseIf OPT_ReturnSelKind = 2 Then
                    MessageBox.Show("판매된 적이 없는 상품 입니다. 반품제한 설정으로 등록 할 수 없습니다.")
                    Cursor.Current = Cursors.Default
                    Return
                End If

            End If

Retry333:
            ' A bManage value of "2" marks a set product, and its parts are counted in prodset.
            ' Any other product counts as 0 parts.
            If g_Product.GetData(sPCode, enmProductFields.bManage) = "2" Then

                lProdSetCnt = Val(GetSQLCountSvr("prodset", "pcode = '" & Replace(sPCode, "'", "''") & "'")) '세트상품

            Else

                lProdSetCnt = 0

            End If


            If lProdSetCnt > 0 Then

                If OPT_PC_g_iProdSetType = 1 Then       '개체 ==============================================================================================

                    ' In set type 1, the set is saved as a single line under its own code and
                    ' price, and the type is passed on to Resave.
                    Resave(fnQnt, fQnt, sPCode, sPName, fDC, fPrice, sCode, sCName, sPNorm, False, OPT_PC_g_iProdSetType)

                Else                                    '세트 맵핑==========================================================================================

                    sProdSetSale = ""

                    ' Parts are fetched by seq 1 to lProdSetCnt, one server call each, so seq must
                    ' run without gaps. If a reply starts with "e", the error is shown and no
                    ' further parts are added.
                    For i = 1 To lProdSetCnt

                        ' Reset for each part, so a price found for one part never carries over to
                        ' the next.
                        fSalePrice = 0

                        sSQL = ""
                        ' The request starts with a tab-separated header line (login, user code
                        ' and two fixed fields) ended by vbCr, followed by the query.
                        sSQL = sSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr
                        sSQL = sSQL & "SELECT pscode, qnt, 1 "
                        sSQL = sSQL & " FROM prodset "
                        sSQL = sSQL & " WHERE pcode = '" & Replace(sPCode, "'", "''") & "'  AND seq = " & CStr(i)

                        sReturn = SendDataToServer(sSQL)


                        If sReturn.Substring(0, 1) = "e" Then
                            MyMsgBox(sReturn.Substring(1), "")
                            Exit For
                        Else

                            sReturn = sReturn.Substring(1)

                            saRet = sReturn.Split(Chr(9))

                            ' The reply fields are the part's product code and its quantity per
                            ' set.
                            sProdSetSale = saRet(0)

                            fX = Val(saRet(1))

                        End If

                        sProdName = g_Product.GetData(sProdSetSale, enmProductFields.PName)

                        ' Chooses the division used for the special-price lookup. Index 0 depends
                        ' on the date combo, index 1 gives 0, and index 2 gives 1. Any other index
                        ' keeps the value from the previous part.
                        Select Case Me.i_cbWhere.SelectedIndex
                            Case 0
                                If Me.cbDate.SelectedIndex = 0 Then
                                    nSaleDivision = 1
                                Else
                                    nSaleDivision = 0
                                End If
                            Case 1
                                nSaleDivision = 0
                            Case 2
                                nSaleDivision = 1
                        End Select

                        ' Price order for each part is the special price first, then the multi
                        ' price, then the product's SalePrice.
                        sProdSalePrice = Val(g_Product.GetData(sProdSetSale, enmProductFields.SalePrice))

                        If Load_SetSpecialPrice(nSaleDivision, sProdSetSale, sCode, fSalePrice) Then
                            sProdSalePrice = fSalePrice

                        ElseIf Load_SetMultyPrice(sProdSetSale, sCode, fSalePrice) Then
                            sProdSalePrice = fSalePrice

                        End If

                        sProdNorm = g_Product.GetData(sProdSetSale, enmProductFields.PNorm)

                        ' The part quantity is the entered quantity times the per-set count, for
                        ' example 2 sets × 3 = 6. The box quantity and discount are passed
                        ' unchanged, and True marks the line as a set part.
                        Resave(fnQnt, fQnt * fX, sProdSetSale, sProdName, fDC, sProdSalePrice, sCode, sCName, sProdNorm, True, 0)

                    Next

                End If

            Else

                Resave(fnQnt, fQnt, sPCode, sPName, fDC, fPrice, sCode, sCName, sPNorm, False, 0)

            End If

            IntTotal(xDataTable.Rows.Count)

            ' ==============================================================================================================================
            Me.DGTrade.Tag = "SKIP"
            '마지막 행 선택
            If Me.xDataTable.Rows.Count > 0 Then
                ' DGTrade.Tag stays "SKIP" during this move, so DGTrade_CurrentCellChanged does
                ' not copy the new last row back into the entry boxes.
                DGTrade.CurrentRowIndex = Me.xDataTable.Rows.Count - 1
            End If
            Me.DGTrade.Tag = ""
            ' ==============================================================================================================================

            Cursor.Current = Cursors.Default
            MesaageSave()
        Catch ex As Exception
            ' Any failure restores the cursor and shows the exception message instead of leaving
            ' the wait cursor on.
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message, "")

        End Try

    End Sub

End Class
