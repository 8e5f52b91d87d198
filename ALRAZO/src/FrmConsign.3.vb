' Handles line entry for a consignment form, from validation to a local grid and temp files.
' Consign_Save checks the inputs, splits set products into their components, and passes each line
' to Resave. Resave either merges the line into an existing one through IntProCheck or appends it
' to xDataTable. SaveLocalFileD and SaveLocalFileM then write the lines and the header to two XML
' files, which LoadLoclaFile reads back to restore an unfinished session. Server lookups send a
' tab-separated header line followed by SQL, and read a reply where a leading "e" means an error
' and a bare "s" means no rows. c_Storage is shared state across these methods, and the notice
' panels are hidden by Timer1.
Partial Public Class FrmConsign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the customer's con_sale value as an integer, read from the reply's first field. An
    ''' error reply and a bare "s" both show a message and end with the default 0, as does any
    ''' exception. For example, a status mark followed by "1" and a carriage return yields 1.
    ''' </summary>
    Private Function Consign_CustomerYn(ByVal sCcode As String) As Integer
        Try
            Dim sSendMsg As String
            Dim ssvrMsg As String
            Dim iRtn As Integer

            sSendMsg = ""

            ' Every request starts with a header line: login id, user code and the fixed fields
            ' "002" and "1", separated by tabs and ended by a carriage return. The SQL follows it,
            ' with single quotes in the code doubled so the value stays inside its literal.
            sSendMsg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr

            sSendMsg = sSendMsg & "SELECT con_sale "
            sSendMsg = sSendMsg & "  FROM customer "
            sSendMsg = sSendMsg & " WHERE code = '" & Replace(sCcode, "'", "''") & "' "
            ssvrMsg = SendDataToServer(sSendMsg)

            If ssvrMsg.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.")
                Return Nothing
            End If

            If ssvrMsg <> "s" Then
                ' Drops the leading status character; the trailing carriage return is stripped
                ' next so that Val sees only the value.
                ssvrMsg = ssvrMsg.Substring(1)

                If Microsoft.VisualBasic.Right(ssvrMsg, 1) = vbCr Then ssvrMsg = Microsoft.VisualBasic.Left(ssvrMsg, Len(ssvrMsg) - 1)

                iRtn = Val(ssvrMsg)
                Return iRtn
            Else
                MyMsgBox("등록된 거래처가 없습니다. ")
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Finds the first storehouse linked to the customer (limit 0,1 keeps one row) and stores its
    ''' code in c_Storage, which Resave and SaveLocalFileM use later. Returns True only when a row
    ''' came back. Return Nothing on an error reply yields False in a Boolean function, and a bare
    ''' "s" leaves c_Storage unchanged.
    ''' </summary>
    Private Function Consign_Storage(ByVal sCcode As String) As Boolean

        Dim IsRtn As Boolean = False

        Try
            Dim sSendMsg As String
            Dim ssvrMsg As String

            sSendMsg = ""

            sSendMsg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr

            sSendMsg = sSendMsg & "SELECT code "
            sSendMsg = sSendMsg & "  FROM storehouse "
            sSendMsg = sSendMsg & " WHERE ccode = '" & Replace(sCcode, "'", "''") & "' "
            sSendMsg = sSendMsg & " limit 0,1 "

            ssvrMsg = SendDataToServer(sSendMsg)

            If ssvrMsg.StartsWith("e") Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.")
                Return Nothing
            End If

            If ssvrMsg <> "s" Then
                ssvrMsg = ssvrMsg.Substring(1)

                If Microsoft.VisualBasic.Right(ssvrMsg, 1) = vbCr Then ssvrMsg = Microsoft.VisualBasic.Left(ssvrMsg, Len(ssvrMsg) - 1)

                c_Storage = Val(ssvrMsg)
                IsRtn = True
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message)
        End Try

        Return IsRtn
    End Function

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Consign_Save()
    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        ' With no visible row there is nothing to delete, so the confirmation is asked only once a
        ' row exists.
        If DGConsign.VisibleRowCount = 0 Then
            MyMsgBox("삭제 할 데이터가 없습니다.")
            Exit Sub
        End If

        If MyYesNoMsgBox("선택된 전표 자료를 정말로 삭제 하시겠습니까?", "삭제") = False Then Exit Sub

        If DGConsign.VisibleRowCount > 0 Then
            ' Deletes the row under the grid's current cell, shows the timed delete notice, and
            ' rewrites the line file so that a restored session no longer contains the row.
            xDataSet.Tables("Consign").Rows(DGConsign.CurrentCell.RowNumber).Delete()
            MessageDel()

            SaveLocalFileD()
        End If
    End Sub

    ' With the preview option on, the preview asks before Print_Start sends and prints.
    Private Sub BtnPnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPnt.Click
        If DGConsign.VisibleRowCount = 0 Then
            MyMsgBox("출력할 데이터가 없습니다.", "")
            Exit Sub
        End If
        If OPT_PrtVewUse = "True" Then Print_Preview1300_Box() Else Print_Start()
    End Sub

    ' 내역서: prints the lines as a statement, without sending them (see Print_Start).
    Private Sub BtnPnt2List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPnt2List.Click
        ' The flag is reset in Finally so that a failure while printing cannot leave later
        ' ordinary prints in statement mode.
        g_bListPrinting = True
        Try
            BtnPnt_Click(sender, e)
        Finally
            g_bListPrinting = False
        End Try
    End Sub
    ''' <summary>
    ''' Removes both temp files, header (M) and lines (D). LoadLoclaFile treats a missing header
    ''' file as nothing to restore.
    ''' </summary>
    Private Sub ClearLoclaFile()
        Dim sLocalFile As String

        sLocalFile = APP_Path & "\DBS\tmpConsignM.xml"

        If System.IO.File.Exists(sLocalFile) Then
            System.IO.File.Delete(sLocalFile)
        End If

        sLocalFile = APP_Path & "\DBS\tmpConsignD.xml"

        If System.IO.File.Exists(sLocalFile) Then
            System.IO.File.Delete(sLocalFile)
        End If
    End Sub
    ''' <summary>
    ''' Restores an unfinished entry from the files written by SaveLocalFileM and SaveLocalFileD.
    ''' Without the header file the line file is ignored. With the header present but the line file
    ''' missing, only the header fields come back.
    ''' </summary>
    Private Sub LoadLoclaFile()
        Dim sLocalFile As String

        sLocalFile = APP_Path & "\DBS\tmpConsignM.xml"

        If System.IO.File.Exists(sLocalFile) = False Then Exit Sub

        Dim _X As New System.Xml.XmlDocument
        Dim htM As New System.Collections.Hashtable()
        Dim oNode As System.Xml.XmlNode
        Dim typeList As System.Xml.XmlNodeList
        Dim typeName As String
        Dim typeVal As String
        Dim obj As Object

        ' XMLファイルを開く
        _X.Load(sLocalFile)

        typeList = _X.SelectNodes("/env")

        ' Each child of the env root becomes a name/text pair, and an empty element maps to an
        ' empty string. Hashtable.Add throws if an element name repeats.
        For Each oNode In typeList(0).ChildNodes
            typeName = oNode.Name()
            If oNode.ChildNodes.Count > 0 Then
                typeVal = oNode.ChildNodes(0).Value
            Else
                typeVal = ""
            End If

            htM.Add(typeName, typeVal)
        Next

        ' Hashtable.Item returns Nothing for a missing key, so each field is restored only if the
        ' file held it. The keys match the element names that SaveLocalFileM writes.
        obj = htM.Item("Type1")
        If obj Is Nothing = False Then Me.i_cbWhere.SelectedIndex = CInt(obj)

        obj = htM.Item("CCode")
        If obj Is Nothing = False Then Me.txtCcode.Text = obj.ToString

        obj = htM.Item("CName")
        If obj Is Nothing = False Then Me.txtCName.Text = obj.ToString

        obj = htM.Item("cStorage")
        If obj Is Nothing = False Then c_Storage = obj.ToString()


        sLocalFile = APP_Path & "\DBS\tmpConsignD.xml"

        If System.IO.File.Exists(sLocalFile) = False Then Exit Sub

        ' ReadXml adds the saved lines to xDataTable.
        xDataTable.ReadXml(sLocalFile)
    End Sub

    ''' <summary>
    ''' Rewrites the line file on every change. The header file is written only when the table holds
    ''' exactly one row, such as right after the first line is added. So the customer, direction and
    ''' storage in effect at that moment are what a restore brings back.
    ''' </summary>
    Private Sub SaveLocalFileD()
        Dim sLocalFile As String

        sLocalFile = APP_Path & "\DBS\tmpConsignD.xml"

        xDataTable.WriteXml(sLocalFile)
        If xDataTable.Rows.Count = 1 Then SaveLocalFileM()

    End Sub

    Private Sub SaveLocalFileM()
        Dim sLocalFile As String
        Dim _Xtext As System.Xml.XmlTextWriter

        sLocalFile = APP_Path & "\DBS\tmpConsignM.xml"

        ' Nothing as the encoding makes XmlTextWriter write UTF-8, and the file is overwritten
        ' each time.
        _Xtext = New System.Xml.XmlTextWriter(sLocalFile, Nothing)
        _Xtext.Formatting = System.Xml.Formatting.Indented
        _Xtext.WriteStartDocument()
        _Xtext.WriteStartElement("env")
        ' These element names must stay in step with the keys LoadLoclaFile looks up.
        _Xtext.WriteElementString("Type1", Me.i_cbWhere.SelectedIndex.ToString)
        _Xtext.WriteElementString("CCode", Me.txtCcode.Text)
        _Xtext.WriteElementString("CName", Me.txtCName.Text)
        _Xtext.WriteElementString("cStorage", c_Storage)
        _Xtext.WriteEndElement()
        _Xtext.WriteEndDocument()
        _Xtext.Flush()
        _Xtext.Close()

    End Sub

    Private Sub MessageDel()
        Try
            ' The position is scaled by g_dMulty, so at 2.0 the panel lands at (100, 228). Timer1
            ' hides it after g_nTimerTime milliseconds.
            PnlDel.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlDel.Visible = True

            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
            MyMsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the entry, adds one grid line (or one per component for a set product), then
    ''' resets the inputs. The checks stop at the first failure with a message. The quantity check
    ''' passes if either the box or the loose count is non-zero, e.g. 0 boxes and 3 pieces.
    ''' </summary>
    Private Sub Consign_Save()
        Try
            If Me.txtCcode.Text = "" Then
                MyMsgBox("먼저 거래처를 검색해 주십시요")
                Exit Sub
            End If

            If Me.txtPCode.Text = "" Then
                MyMsgBox("먼저 상품을 검색해 주십시요")
                Exit Sub
            End If

            If Me.TxtPrice.Text = "" Then
                MyMsgBox("금액을 입력하세요.")
                Exit Sub
            End If

            If Val(Me.txtQty.Text) = 0 And Val(Me.TxtBoxQnt.Text) = 0 Then
                MyMsgBox("수량을 정확히 입력하세요.")
                Exit Sub
            End If

            If xDataTable.Rows.Count > 100 Then
                MyMsgBox("한번에 처리 할 수 있는 내역은 100건 입니다. 현재 100건을 초과 하였습니다.")
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim iRtn As Integer
            Dim dBoxQnt As Double
            Dim dQnt As Double
            Dim sPCode As String = ""
            Dim sPName As String = ""
            Dim dSaleP As Double
            Dim dPrice As Double
            Dim sCCode As String = ""
            Dim sCName As String = ""
            Dim sPNorm As String = ""
            Dim sSendMsg As String
            Dim ssvrMsg As String
            Dim sRtn() As String

            dBoxQnt = Val(Me.TxtBoxQnt.Text)
            dQnt = Val(Me.txtQty.Text)
            sPCode = Me.txtPCode.Text
            sPName = Me.txtPName.Text
            dSaleP = Val(Me.TxtFee.Text)
            dPrice = Val(Me.TxtPrice.Text)
            sCCode = Me.txtCcode.Text
            sCName = Me.txtCName.Text
            sPNorm = Me.txtPNorm.Text

            ' For direction index 1 with no fee entered, the fee comes from this product's line in
            ' the customer's latest consignment header for the current office. A bare "s" reply
            ' becomes an empty string after Substring(1), and Val of that is 0. So the fee stays 0
            ' when no earlier line exists.
            If Me.i_cbWhere.SelectedIndex = 1 And dSaleP = 0 Then
                sSendMsg = ""

                sSendMsg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr

                sSendMsg = sSendMsg & "SELECT fee "
                sSendMsg = sSendMsg & " FROM consignment_d "
                sSendMsg = sSendMsg & " WHERE pcode = '" & Replace(sPCode, "'", "''") & "' " & " AND mcode = "
                sSendMsg = sSendMsg & " (select max(code) from consignment_m where ocode = " & g_nOcode & " and ccode = '" & Replace(sCCode, "'", "''") & "')"
                ssvrMsg = SendDataToServer(sSendMsg)

                If ssvrMsg.Substring(0, 1) <> "e" Then
                    ssvrMsg = ssvrMsg.Substring(1)
                    sRtn = ssvrMsg.Split(vbTab)
                    dSaleP = Val(sRtn(0))
                End If

            End If
            ' A product whose bManage is "2" is counted in prodset for components. Any other
            ' product takes the plain path with iRtn set to 0.
            If g_Product.GetData(sPCode, enmProductFields.bManage) = "2" Then
                iRtn = Val(GetSQLCountSvr("prodset", "pcode = '" & Replace(sPCode, "'", "''") & "'"))
            Else
                iRtn = 0
            End If

            If iRtn > 0 Then

                Dim iFor As Integer
                Dim dIOQnt As Double

                Dim sMPCodeR As String = ""
                Dim sMPNameR As String = ""
                Dim sMNormR As String = ""
                Dim dMPriceR As Double = 0
                Dim dIOQntR As Double = 0

                ' Components are fetched one at a time, by seq from 1 up to the count. Each
                ' becomes its own line, using the component's own price and the loose quantity
                ' multiplied by the component quantity. For example, 2 pieces of a set holding 3
                ' of a component add 6 of that component. The box count passes unchanged. An error
                ' reply stops the loop, and components already added stay in the table.
                For iFor = 1 To iRtn

                    dIOQnt = 0
                    sSendMsg = ""

                    sSendMsg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "3" & vbCr

                    sSendMsg = sSendMsg & "SELECT pscode, qnt, 1 "
                    sSendMsg = sSendMsg & " FROM prodset "
                    sSendMsg = sSendMsg & " WHERE pcode = '" & Replace(sPCode, "'", "''") & "' " & " AND seq = " & iFor
                    ssvrMsg = SendDataToServer(sSendMsg)

                    If ssvrMsg.Substring(0, 1) <> "e" Then
                        ssvrMsg = ssvrMsg.Substring(1)
                        sRtn = ssvrMsg.Split(vbTab)
                        sMPCodeR = sRtn(0)
                        dIOQntR = Val(sRtn(1))
                    Else
                        MyMsgBox("통신 상태가 좋지 못합니다.", "")
                        Exit For
                    End If

                    ' The name, price and norm come from the local product data, not from the
                    ' server reply.
                    sMPNameR = g_Product.GetData(sMPCodeR, enmProductFields.PName)
                    dMPriceR = Val(g_Product.GetData(sMPCodeR, enmProductFields.SalePrice))
                    sMNormR = g_Product.GetData(sMPCodeR, enmProductFields.PNorm)

                    Resave(dBoxQnt, dQnt * dIOQntR, sMPCodeR, sMPNameR, dSaleP, dMPriceR, sCCode, sCName, sMNormR, True)

                Next iFor
            Else

                Resave(dBoxQnt, dQnt, sPCode, sPName, dSaleP, dPrice, sCCode, sCName, sPNorm)

            End If

            cleartext(False, False)

            ' The grid's Tag reads "SKIP" only while the current row moves to the newest line, and
            ' is cleared straight after.
            Me.DGConsign.Tag = "SKIP"
            If xDataTable.Rows.Count > 0 Then DGConsign.CurrentRowIndex = xDataTable.Rows.Count - 1
            Me.DGConsign.Tag = ""

            Cursor.Current = Cursors.Default

            MesaageSave()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MyMsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line to xDataTable, or folds its quantities into an existing line through
    ''' IntProCheck. On both paths the line file is rewritten and the grid style is reapplied.
    ''' Declining the stock prompt skips both.
    ''' </summary>
    Private Sub Resave(ByVal dBoxQnt As Double, ByVal dQnt As Double, ByVal sPcode As String, ByVal sPname As String, ByVal dFee As Double, ByVal dPrice As Double, ByVal sCcode As String, ByVal sCname As String, ByVal sPnorm As String, Optional ByVal bSet As Boolean = False, Optional ByVal iProdSetType As Integer = 0)

        Dim dUQnt As Double
        Dim drow As DataRow
        Dim dInqnt As Double
        Dim iIF As Integer
        Dim iInco As Integer
        Dim iCount As Long
        Dim SetBup As String = "0"

        ' The storage number is the text before the first space of the selected item. "3 Main"
        ' gives InStr 2, Left gives "3 " and Val gives 3; an item with no space gives 0.
        iIF = InStr(cbStorage.SelectedItem, " ")
        iInco = Val(Microsoft.VisualBasic.Left(cbStorage.SelectedItem, iIF))
        If IntProCheck(sPcode, dBoxQnt, dQnt, sCcode) = False Then
            dUQnt = Val(g_Product.GetData(sPcode, enmProductFields.PackQnt))
            ' Total units are boxes times pack size plus loose pieces; 2 boxes of 12 and 5 pieces
            ' give 29.
            dInqnt = dBoxQnt * dUQnt + dQnt

            ' Direction 0 checks stock in the selected storage, and direction 1 checks it in
            ' c_Storage. If the count is below the needed units, answering No returns before the
            ' line is added or saved.
            If OPT_StockMsg = "True" Then
                If i_cbWhere.SelectedIndex = 0 Then
                    iCount = Val(GetSQLScalaSvr("invn_real", "qnt", "pcode = '" & Replace(sPcode, "'", "''") & "' AND scode = " & iInco & " AND ocode = " & g_nOcode))
                ElseIf i_cbWhere.SelectedIndex = 1 Then
                    iCount = Val(GetSQLScalaSvr("invn_real", "qnt", "pcode = '" & Replace(sPcode, "'", "''") & "' AND scode = " & c_Storage & " AND ocode = " & g_nOcode))
                End If

                If iCount < dInqnt Then
                    If MyYesNoMsgBox("재고가 부족합니다. 그래도 처리하시겠습니까?", "재고부족") = False Then
                        Exit Sub
                    End If
                End If
            End If


            Dim dTotAmt As Double

            ' The amount is rounded to OPT_PC_nWonDecNum decimal places.
            dTotAmt = RoundArith(dInqnt * dPrice, OPT_PC_nWonDecNum)

            drow = xDataTable.NewRow()

            drow(0) = sCname
            drow(1) = sPname
            drow(2) = sPnorm
            drow(3) = dBoxQnt
            drow(4) = dQnt
            drow(5) = dInqnt
            drow(6) = dPrice
            drow(7) = dFee

            ' Direction 0 puts the selected storage in column 9 and c_Storage in the COL_E입고창고코드
            ' column; direction 1 swaps the two. Column 8 and COL_M입고사업장 both hold the current
            ' office.
            If i_cbWhere.SelectedIndex = 0 Then
                drow(8) = g_nOcode
                drow(9) = iInco
                drow(COL_M입고사업장) = g_nOcode
                drow(COL_E입고창고코드) = c_Storage
            ElseIf i_cbWhere.SelectedIndex = 1 Then
                drow(8) = g_nOcode
                drow(9) = c_Storage
                drow(COL_M입고사업장) = g_nOcode
                drow(COL_E입고창고코드) = iInco
            End If

            drow(COL_E거래처코드) = sCcode
            drow(COL_E상품코드) = sPcode

            drow(COL_E처리일자) = Format(Today(), "yyyy-MM-dd")

            drow(COL_E합계액) = dTotAmt
            drow(COL_E비고) = Me.TxtBigo.Text
            ' COL_ETYPE records the direction, and any index other than 0 is stored as 1.
            If i_cbWhere.SelectedIndex = 0 Then
                drow(COL_ETYPE) = 0
            Else
                drow(COL_ETYPE) = 1
            End If

            xDataTable.Rows.Add(drow)

        End If

        SaveLocalFileD()

        CreateStyleConsign(DGConsign)

    End Sub

    ''' <summary>
    ''' Returns True when the product already has a line and the new quantities were added to it, so
    ''' that Resave skips the new row. When OPT_Accumulation is "False" it returns False at once, so
    ''' each entry gets its own line. Only the first matching row is updated.
    ''' </summary>
    Private Function IntProCheck(ByVal sPcode As String, ByVal iBoxqnt As Double, ByVal iQnt As Double, ByVal sCcode As String) As Boolean
        IntProCheck = False

        Dim sylComCode As String
        Dim iFor As Integer
        Dim iPackQnt As Integer

        If OPT_Accumulation = "False" Then Exit Function
        Try
            For iFor = 0 To xDataTable.Rows.Count - 1
                ' Cells are read through the grid, indexed by xDataTable's row numbers.
                sylComCode = DGConsign.Item(iFor, COL_E상품코드).ToString

                If sylComCode = sPcode Then
                    If iBoxqnt <> 0 Then
                        DGConsign.Item(iFor, 3) = Val(DGConsign.Item(iFor, 3)) + iBoxqnt
                    End If

                    If iQnt <> 0 Then
                        DGConsign.Item(iFor, 4) = Val(DGConsign.Item(iFor, 4)) + iQnt
                    End If

                    iPackQnt = Val(g_Product.GetData(sPcode, enmProductFields.PackQnt))
                    ' Units are recomputed from the new totals. For example, 1 box and 2 pieces
                    ' with pack size 10, plus 1 more box, become 2 boxes and 22 units. The amount
                    ' uses the row's existing price in column 6, rounded to 0 decimal places here.
                    DGConsign.Item(iFor, 5) = DGConsign.Item(iFor, 3) * iPackQnt + Val(DGConsign.Item(iFor, 4))
                    DGConsign.Item(iFor, COL_E합계액) = RoundArith(Val(DGConsign.Item(iFor, 5)) * Val(DGConsign.Item(iFor, 6)), 0)


                    IntProCheck = True
                    Exit For
                End If
            Next iFor
        Catch ex As Exception
            MyMsgBox(ex.Message)
            ' Any error gives False, so the caller adds a new line instead.
            IntProCheck = False
        End Try

    End Function

    ''' <summary>
    ''' Runs once per notice: it hides whichever panel is showing and disables itself until the next
    ''' notice starts it again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSave.Visible = False
            PnlDel.Visible = False
            PnlSelect.Visible = False

            Timer1.Enabled = False
        Catch ex As Exception
            MyMsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same placement and timing as MessageDel, but for the save notice.
    ''' </summary>
    Private Sub MesaageSave()
        Try
            PnlSave.Location = New Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
            PnlSave.Visible = True

            Timer1.Interval = g_nTimerTime
            Timer1.Enabled = True
        Catch ex As Exception
            MyMsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnKeyPad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKeyPad.Click
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub BtnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPlus.Click
        Try
            ' Val reads non-numeric text as 0, so a press on such text gives 1. The minus button
            ' has no lower limit and can go below zero.
            Me.txtQty.Text = Val(Me.txtQty.Text) + 1
        Catch ex As Exception
            MyMsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinus.Click
        Me.txtQty.Text = Val(Me.txtQty.Text) - 1
    End Sub

    Private Sub txtCName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCName.GotFocus
        ' Shows the soft keyboard for this text field only when the option is on.
        If OPT_KeyBoardView = "True" Then InputPanel1.Enabled = True
    End Sub

    Private Sub txtCName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCName.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnCustom_Click(sender, e)
        End If
    End Sub

    Private Sub txtPName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPName.GotFocus
        If OPT_KeyBoardView = "True" Then InputPanel1.Enabled = True
    End Sub

    Private Sub txtPName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPName.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnProduct_Click(sender, e)
        End If
    End Sub

    Private Sub TxtBigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBigo.GotFocus
        If OPT_KeyBoardView = "True" Then InputPanel1.Enabled = True
    End Sub

    Private Sub TxtBoxQnt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus

        ' When g_iNumPadInFocus is 1 the pad is not opened. After the pad returns, the value is
        ' set back to 0.
        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If
        NumObjectGotFocus("수량(박스) 입력", Me.TxtBoxQnt, enmNumPadType.INPUT_TYPE_QTY)
        g_iNumPadInFocus = 0
    End Sub

    Private Sub txtQty_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQty.GotFocus

        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If
        NumObjectGotFocus("수량(낱개) 입력", Me.txtQty, enmNumPadType.INPUT_TYPE_QTY)
        g_iNumPadInFocus = 0

    End Sub

    Private Sub txtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnSave_Click(sender, e)
        End If
    End Sub

    Private Sub txtQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub TxtPrice_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrice.GotFocus

        ' A read-only price field gets no number pad.
        If Me.TxtPrice.ReadOnly Then Exit Sub

        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If
        NumObjectGotFocus("단가 입력", Me.TxtPrice)
        g_iNumPadInFocus = 0
    End Sub

    Private Sub TxtPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrice.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub TxtFee_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFee.GotFocus

        If Me.TxtFee.ReadOnly Then Exit Sub

        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If
        NumObjectGotFocus("수수료 입력", Me.TxtFee)
        g_iNumPadInFocus = 0
    End Sub

    Private Sub TxtFee_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFee.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnSave_Click(sender, e)
        End If
    End Sub

    Private Sub TxtFee_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFee.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the number pad for the text box and acts on how it closed. Apply moves focus to the
    ''' grid. Save records the line at once and moves focus to the product name for the next entry.
    ''' None changes nothing here.
    ''' </summary>
    Private Sub NumObjectGotFocus(ByVal title As String, ByRef obj As TextBox, Optional ByVal input_type As enmNumPadType = enmNumPadType.INPUT_TYPE_OTHER)

        Select Case GotNumberTextBox(title, True, obj, input_type)
            Case FrmNum.ResultActions.ActionNone
                Exit Sub
            Case FrmNum.ResultActions.ActionApply
                DGConsign.Focus()
            Case FrmNum.ResultActions.ActionSave
                Consign_Save()
                Me.txtPName.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The cursor is restored in Finally. Exceptions from ConsignSendData are caught without a
    ''' message.
    ''' </summary>
    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            ConsignSendData(True)
        Catch ex As Exception
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
