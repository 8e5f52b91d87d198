' Drives the trade-entry form: switching between order, buy and sale modes, deleting checked slip
' lines, checking the customer's credit limit, and sending the slip while checking the server's
' result. A mode change empties the loaded rows and sets g_eBSG and m_sTblnm, and these values
' later steer LimitBalnCheck and Refresh_Trader. BtnSend_Click runs LimitBalnCheck first, then
' calls InputSendData. Refresh_Trader compares the server's line count with the local one and sets
' m_bSendSuccess and m_bReSend. On a mismatch it removes the local rows the server already holds,
' so a resend carries only the rest.
Imports System.Data

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

#Region "속성 변수 선언"
#End Region

#Region "콤보박스 선택변경"
    Private Sub i_cbWhere_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_cbWhere.SelectedIndexChanged

        ' Clear empties every table in the owning DataSet, xDataTable included, so the grid starts
        ' empty in the new mode; a table without a DataSet is left as it is.
        If Not xDataTable.DataSet Is Nothing Then
            xDataTable.DataSet.Clear()
        End If

        ' A new mode starts a fresh slip, so an order number or a pending resend flag left by an
        ' earlier Refresh_Trader mismatch must not carry over.
        m_ordno = ""
        m_bReSend = False

        ' Index 1 (buy) masks price and total when OPT_BUYPRICEHIDE is set. Index 0 (order) masks
        ' them only when cbDate is also on index 1. Every other combination writes an empty
        ' PasswordChar.
        If i_cbWhere.SelectedIndex = 1 Then
            If OPT_BUYPRICEHIDE Then
                TxtPrice.PasswordChar = "*"c
                TxtTotal.PasswordChar = "*"c
            End If
        ElseIf i_cbWhere.SelectedIndex = 0 Then
            If cbDate.SelectedIndex = 1 Then
                If OPT_BUYPRICEHIDE Then
                    TxtPrice.PasswordChar = "*"c
                    TxtTotal.PasswordChar = "*"c
                Else
                    TxtPrice.PasswordChar = ""
                    TxtTotal.PasswordChar = ""
                End If
            Else
                TxtPrice.PasswordChar = ""
                TxtTotal.PasswordChar = ""
            End If
        Else
            TxtPrice.PasswordChar = ""
            TxtTotal.PasswordChar = ""
        End If

        ' Layout defaults are reset here; each case below then overrides the sizes it needs.
        Call cleartext(True, False)
        pnlJego.Visible = False
        pnlBottom.Top = 249
        pnlBottom.Height = 21

        Select Case i_cbWhere.SelectedIndex
            Case 0
                PnlTrade.BackColor = Color.FromArgb(255, 255, 192) '연노랑
                pnlBottom.BackColor = Color.FromArgb(255, 255, 192) '연노랑
                g_eBSG = enmBuySellGubun.BSG_주문
                m_sTblnm = "sale"
                btnPrice.Visible = False
                cbDate.Visible = True
                dtPDate.Visible = True
                m_picker1.Visible = True
                m_picker2.Visible = False
                cbStorage.Visible = False
                TxtDC.Visible() = False
                LabDC.Visible() = False
                LabDCGubun.Visible() = False
                MenuItem8.Enabled = False
                labelBigo.Visible = False
                CmbBigo.Visible = False
                DGTrade.Top = 144
                DGTrade.Height = 104
                BtnBig.Top = 144
                BtnChk.Top = 144
                txtCName.Focus()

                ' The stock panel appears only when both the saved option and OPT_SHOW_INVN_REAL
                ' allow it. With the box sum shown, the grid shrinks from 104 to 90, so it ends at
                ' 234 instead of 248. The bottom panel then moves up from 249 to 236 and grows
                ' from 21 to 33.
                If GetOptionValue("SaleJegoView", "False") = "True" And OPT_SHOW_INVN_REAL Then
                    pnlJego.Visible = True
                    If m_bBoxPicSum = True And m_bBoxHidden = False Then
                        pnlBottom.Top = 236
                        DGTrade.Height = 90
                        pnlBottom.Height = 33
                    End If
                End If


            Case 1
                PnlTrade.BackColor = Color.FromArgb(247, 219, 215) '연분홍
                pnlBottom.BackColor = Color.FromArgb(247, 219, 215) '연분홍
                g_eBSG = enmBuySellGubun.BSG_매입
                m_sTblnm = "buy"
                btnPrice.Text = "출금"
                btnPrice.Visible = True
                cbDate.Visible = False
                dtPDate.Visible = False
                m_picker1.Visible = False
                m_picker2.Visible = False
                cbStorage.Visible = True
                TxtDC.Visible() = True
                LabDC.Visible() = True
                LabDCGubun.Visible() = True
                MenuItem8.Enabled = False
                labelBigo.Visible = False
                CmbBigo.Visible = False
                DGTrade.Top = 144
                DGTrade.Height = 104
                BtnBig.Top = 144
                BtnChk.Top = 144
                txtCName.Focus()
            Case 2
                PnlTrade.BackColor = Color.FromArgb(199, 230, 199) '연녹색
                pnlBottom.BackColor = Color.FromArgb(199, 230, 199) '연녹색
                g_eBSG = enmBuySellGubun.BSG_매출
                m_sTblnm = "sale"
                btnPrice.Text = "입금"
                btnPrice.Visible = True
                cbDate.Visible = False
                dtPDate.Visible = False
                m_picker1.Visible = False
                m_picker2.Visible = False
                cbStorage.Visible = True
                TxtDC.Visible() = True
                LabDC.Visible() = True
                LabDCGubun.Visible() = True
                If GetOptionValue("SaleJegoView", "False") = "True" And OPT_SHOW_INVN_REAL Then
                    pnlJego.Visible = True

                    If m_bBoxPicSum = True And m_bBoxHidden = False Then
                        pnlBottom.Height = 33
                    End If

                End If
                MenuItem8.Enabled = True
                ' The disposal-note combo appears only when this server option holds that exact
                ' value. The grid then starts at 168 instead of 144 and gets shorter: 168+65=233
                ' stays above a panel at 236, and 168+80=248 stays above one at 249.
                If GetOptValSvr("폐기등록관리", "0") = "6342" Then
                    labelBigo.Visible = True
                    CmbBigo.Visible = True
                    DGTrade.Top = 168

                    If GetOptionValue("SaleJegoView", "False") = "True" And OPT_SHOW_INVN_REAL And m_bBoxHidden = False And m_bBoxPicSum = True Then
                        pnlBottom.Top = 236
                        DGTrade.Height = 65
                    Else
                        pnlBottom.Top = 249
                        DGTrade.Height = 80
                    End If
                    BtnBig.Top = 168
                    BtnChk.Top = 168
                Else
                    labelBigo.Visible = False
                    CmbBigo.Visible = False
                    DGTrade.Top = 144
                    If GetOptionValue("SaleJegoView", "False") = "True" And OPT_SHOW_INVN_REAL And m_bBoxHidden = False And m_bBoxPicSum = True Then
                        pnlBottom.Top = 236
                        DGTrade.Height = 90
                    Else
                        DGTrade.Height = 104
                    End If

                    BtnBig.Top = 144
                    BtnChk.Top = 144
                End If

                txtCName.Focus()

        End Select

    End Sub
#End Region

#Region "종료 버튼"
    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Me.Close()
    End Sub
#End Region

#Region "전표등록 버튼"
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        ' Only the buy mode needs OPT_SLIP_SALE_BASE; the order and sale modes go straight to
        ' SellBuy_Save.
        If OPT_SLIP_SALE_BASE = False And i_cbWhere.SelectedIndex = 1 Then
            MsgBox("매입전표 등록 권한이 없습니다.")
            Exit Sub
        End If

        Call SellBuy_Save()

    End Sub
#End Region

#Region "▼ 전표 삭제 버튼 클릭한다 ▼"
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click

        '데이터가 없는지 확인한다
        If xDataTable.Rows.Count = 0 Then
            Call MyMsgBox("삭제 할 데이터가 없습니다.", "")
            Exit Sub
        End If

        '물어본다
        If MyYesNoMsgBox("선택된 전표 자료를 정말로 삭제 하시겠습니까?", "삭제") = False Then Exit Sub

        '체크된 행을 삭제 한다
        Dim kLoop As Integer

        ' Walks from the last row to the first, so rows that Delete drops from the collection do
        ' not shift the indices still to be visited. Grid row kLoop is read as table row kLoop,
        ' and column 0 holds the check mark.
        For kLoop = xDataTable.Rows.Count - 1 To 0 Step -1
            If DGTrade.Item(kLoop, 0) = "√" Then
                xDataSet.Tables("Trader").Rows(kLoop).Delete()
            End If
        Next

        ' After deletion, the totals are recounted from the remaining rows, a notice is shown and
        ' the local file is rewritten.
        Call IntTotal(xDataTable.Rows.Count)
        Call MessageDel()
        Call SaveLoclaFileD()

    End Sub

    Private Sub MessageDel()

        Try
            ' The notice position scales with g_dMulty; for example, a factor of 2.0 places it at
            ' (100, 228).
            PnlDel.Location = New System.Drawing.Point(CInt(Int(50 * g_dMulty)), CInt(Int(114 * g_dMulty)))
            Me.PnlDel.Visible = True
            Me.Timer1.Interval = g_nTimerTime
            Me.Timer1.Enabled = True
        Catch e As Exception
            Call MyMsgBox(e.Message, "")
        End Try

    End Sub
#End Region

    Private Function LimitBalnCheck() As Boolean
        Dim preBaln, limitBaln, curBaln As Double

        ' The result stays True unless the server reply is an error or the new total would exceed
        ' a non-zero limit.
        LimitBalnCheck = True
        Dim sRet As String
        Dim sSQL As String
        Dim split As String()
        sSQL = "SELECT limitbaln, curn_baln_buy, curn_baln_sale FROM customer"
        ' Single quotes are doubled so the code stays inside the SQL string literal.
        sSQL = sSQL & " WHERE code = '" & txtCcode.Text.Replace("'", "''") & "'"
        sRet = GetSQLReaderSvr(sSQL)

        ' The reply's first character is a status flag, with "e" meaning failure; the remaining
        ' text holds the tab-separated columns.
        If sRet.Substring(0, 1) <> "e" Then
            sRet = sRet.Substring(1)
            ' No row (no customer chosen yet) reads as limit 0: nothing to check.
            split = (sRet & vbTab & vbTab).Split(ControlChars.Tab)
            limitBaln = Val(split(0)) 'limitbaln

            ' Sale mode, and received orders (수주) in other modes, compare against the sale
            ' balance; buy mode and every other case use the buy balance.
            If g_eBSG = enmBuySellGubun.BSG_매출 Then
                curBaln = Val(split(2)) 'curn_baln_sale
            ElseIf g_eBSG = enmBuySellGubun.BSG_매입 Then
                curBaln = Val(split(1)) 'curn_baln_buy
            ElseIf g_eOrder = enmSuBalGubun.SBG_수주 Then
                curBaln = Val(split(2)) 'curn_baln_sale
            Else
                curBaln = Val(split(1)) 'curn_baln_buy
            End If
        Else
            '에러 처리
            Call MyMsgBox("통신 상태가 좋지 못합니다.", "")
            LimitBalnCheck = False
            Exit Function
        End If

        ' Headroom is the limit minus the current balance minus this slip's total. For example, a
        ' limit of 1,000,000, a balance of 700,000 and a total of "350,000" give -50,000, so entry
        ' is blocked. A limit of 0 never blocks.
        preBaln = limitBaln - curBaln - Val(Replace(TxtTotal.Text, ",", ""))

        If preBaln < 0 And Val(limitBaln) <> 0 Then
            MsgBox(txtCName.Text & "의 한도(" & limitBaln.ToString & ")가 초과되어 더 이상 자료를 입력할 수 없습니다.")
            LimitBalnCheck = False
            Exit Function
        End If

    End Function

#Region "즉시전송 한다 (체크 확인 창 )"
    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click

        If LimitBalnCheck() = False Then Exit Sub '한도체크

        Try
            Cursor.Current = Cursors.WaitCursor
            ' InputSendData always runs at least once, and the loop repeats while m_bAutoSend is
            ' True after a call. Any exception ends the send without a message, and Finally still
            ' restores the cursor.
            Do
                Call InputSendData(True)
            Loop While m_bAutoSend
        Catch ex As Exception
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

#Region "▼ [전표등록확인 창] 호출(중간) ▼"

    Private Sub Refresh_Trader(ByVal ccode As String, ByVal totalcount As Integer, ByVal totalmoney As Double, ByVal [type] As Integer, ByVal ordno As Long)
        ' With this option set, the send counts as successful without showing or checking the
        ' server's result.
        If OPT_bSkipSendResult Then
            m_bSendSuccess = True
            m_bReSend = False
            Exit Sub
        End If
        '서버에서 받아 온 NewSerialCode외 몇가지 값을 처리해줘야 한다.(아래)
        Dim frmResult As FrmInputResult
        frmResult = New FrmInputResult
        frmResult.LabComp.Text = txtCName.Text '상호명

        '서버에서 읽어온 갯 수 = sale_account + buy_account 합친 값에 해당
        m_RowCount = frmResult.Load_Search_Trader(g_eBSG, ccode, totalcount, totalmoney, [type], ordno)

        Cursor.Current = Cursors.Default '커서모양
        frmResult.ShowDialog() '전표내역 보여 준다
        ' The server count holds one row more than the local line count, so 5 local lines match a
        ' server count of 6. Any other count marks the send as failed and flags a resend.
        If totalcount = m_RowCount - 1 Then
            m_bSendSuccess = True
            m_bReSend = False
        Else
            MessageBox.Show("서버와 PDA상의 건수가 다릅니다." & vbNewLine & vbNewLine & _
                "서버건수:" & CStr(m_RowCount - 1) & _
                vbNewLine & "PDA건수:" & CStr(totalcount))
            m_bSendSuccess = False
            m_bReSend = True
            Dim xlist As New List(Of Integer)

            ' For each server result, the first local row not yet claimed whose column 2 equals
            ' the result's Name and whose column 6 value equals its Count is recorded. xlist keeps
            ' one local row from matching two results.
            For j As Integer = 0 To frmResult.m_resultList.Count - 1
                For k As Integer = 0 To xDataTable.Rows.Count - 1
                    With frmResult.m_resultList(j)
                        If Not xlist.Contains(k) AndAlso .Name = xDataTable.Rows(k).ItemArray(2).ToString Then
                            If Val(frmResult.m_resultList(j).Count) = Val(xDataTable.Rows(k).ItemArray(6)) Then
                                xlist.Add(k)
                                Exit For
                            End If
                        End If
                    End With
                Next
            Next
            ' Sorting and removing from the highest index keeps earlier removals from shifting
            ' later indices. Only rows the server lacks remain for the resend.
            xlist.Sort()
            For k As Integer = xlist.Count - 1 To 0 Step -1
                xDataTable.Rows.RemoveAt(xlist.Item(k))
            Next
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        frmResult.Dispose()
    End Sub

#End Region

#End Region

End Class
