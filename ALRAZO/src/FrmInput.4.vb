Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This fills the customer code and name boxes. txtCcode.Text is later sent with the uploaded
    ''' signature.
    ''' </summary>
    Public Sub InitForm(ByVal code As String, ByVal name As String)
        txtCcode.Text = code
        txtCName.Text = name
    End Sub

    Private Sub FrmInput_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        SetOptionValue("inputopenpage", CStr(i_cbWhere.SelectedIndex)) ' 입력화면에서 나갈때 마지막 입력구분값을 설정한다
    End Sub

    ' 입력화면 로드
    Private Sub FrmSale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PnlTrade.Location = New Point(g_iOSX, g_iOSY)

            FormInit(Me)

            dtPDate.Value = Format(Now, "yyyy-MM-dd")

            ' 0 means discounts are entered in won. Any other value means percent.
            If SelectDCGubun_Opt = 0 Then
                LabDCGubun.Text = "원"
            Else
                LabDCGubun.Text = "%"
            End If

            m_bBoxPicSum = False
            ' Hiding boxes removes the box label and box quantity box and renames the quantity
            ' label. It also shifts pnlJego and TxtTotQty left to fill the gap. m_bBoxHidden
            ' records this mode.
            If CBool(GetOptionValue("ChkBoxhidden", "False")) = True Then '박스숨김을 위해 추가함.2012.08.22.
                Me.Label24.Visible = False
                Me.TxtBoxQnt.Visible = False
                Me.Label4.Text = "수량"

                Me.pnlJego.Left = 155
                Me.TxtTotQty.Left = 110

                m_bBoxHidden = True

            Else
                ' With box and piece totals shown, the layout is not shifted. Otherwise the same
                ' left shift used for hidden boxes is applied.
                If CBool(GetOptionValue("chkBoxSumView", "False")) = True Then '박스낱개숨김을 위해 추가함.2012.09.03.
                    Me.txtTotBox.Visible = True
                    Me.txtTotPic.Visible = True

                    m_bBoxPicSum = True
                Else
                    Me.pnlJego.Left = 155
                    Me.TxtTotQty.Left = 110
                End If

                m_bBoxHidden = False

            End If
            cbDate.Items.Clear()
            cbDate.Items.Add("수주")
            cbDate.Items.Add("발주")
            ' The registry value goes through Val, so a missing or non-numeric entry selects 0.
            cbDate.SelectedIndex = CInt(Val(GetRegeditValue("FrmInput_cbDate", "0")))

            CmbCusSel.Items.Clear()
            CmbCusSel.Items.Add("전체")
            CmbCusSel.Items.Add("상호명")
            CmbCusSel.Items.Add("약칭")
            CmbCusSel.Items.Add("코드")
            CmbCusSel.Items.Add("관리코드")
            CmbCusSel.SelectedIndex = CInt(Val(GetRegeditValue("FrmInput_CmbCusSel", "0")))

            CmbProdSel.Items.Clear()
            CmbProdSel.Items.Add("전체")
            CmbProdSel.Items.Add("상품명")
            CmbProdSel.Items.Add("코드")
            CmbProdSel.Items.Add("바코드")
            CmbProdSel.Items.Add("관리코드")
            CmbProdSel.Items.Add("규격")
            CmbProdSel.SelectedIndex = CInt(Val(GetRegeditValue("FrmInput_CmbProdSel", "0")))

            ' Item 0 is always the empty remark. The remaining items depend on which options are
            ' on, so a remark's index is not fixed. For example, with only chkUsrBigo1 on, its
            ' text is item 1.
            CmbBigo.Items.Clear()
            CmbBigo.Items.Add("")
            If CBool(GetOptionValue("chkSysBigo1", "True")) = True Then
                CmbBigo.Items.Add("(폐기)")
            End If
            If CBool(GetOptionValue("chkSysBigo2", "True")) = True Then
                CmbBigo.Items.Add("(교환)")
            End If
            If CBool(GetOptionValue("chkUsrBigo1", "False")) = True Then
                CmbBigo.Items.Add(GetOptionValue("txtUsrBigo1", ""))
            End If
            If CBool(GetOptionValue("chkUsrBigo2", "False")) = True Then
                CmbBigo.Items.Add(GetOptionValue("txtUsrBigo2", ""))
            End If
            If CBool(GetOptionValue("chkUsrBigo3", "False")) = True Then
                CmbBigo.Items.Add(GetOptionValue("txtUsrBigo3", ""))
            End If
            CmbBigo.SelectedIndex = 0

            i_cbWhere.SelectedIndex = CInt(Val(GetOptionValue("inputopenpage", "2"))) ' 거래입력화면 초기 open 구분값을 수정

            ' Load_Storage fills cbStorage and selects index 0. OPT_MyStore is 1-based: 3 selects
            ' index 2, and 0 keeps the first item. A value above the item count leaves index 0.
            Load_Storage()
            If OPT_MyStore = 0 AndAlso cbStorage.Items.Count > 0 Then
                cbStorage.SelectedIndex = OPT_MyStore
            ElseIf OPT_MyStore > 0 AndAlso OPT_MyStore <= cbStorage.Items.Count Then
                cbStorage.SelectedIndex = OPT_MyStore - 1
            End If

            ' Every user except code "00" gets a locked storage combo when the server option
            ' equals "1".
            If g_sUsercode <> "00" And GetOptValSvr("사용자기본창고고정", "0") = "1" Then   '사용자 기본값 창고고정기능
                cbStorage.Enabled = False
            Else
                cbStorage.Enabled = True
            End If

            ' 2013-10-28 위탁관리
            If GetOptValSvr("위탁관리", "0") = "1384" Then
                Me.MenuItem9.Enabled = True
                Me.MenuItem10.Enabled = True
                Me.MenuItem11.Enabled = True
            End If

            ' With price editing off, both the unit price and the discount become read-only.
            If OPT_TRADE_PRICE_EDIT = False Then
                TxtPrice.ReadOnly = True
                TxtDC.ReadOnly = True
            End If
            txtCName.Focus()

            ' The columns are created here, before LoadLoclaFile and the row loop below work with
            ' the table's rows.
            Load_Trader(DGTrade, xDataSet, xDataTable)
            ' BasicNum 0 leaves the quantity blank, 11 starts it at -1, and any other value is
            ' used directly. For example, "5" gives 5, and a missing option gives 1.
            If Val(GetOptionValue("BasicNum", "1")) = 0 Then '수량초기값세팅
                txtQty.Text = ""
            ElseIf Val(GetOptionValue("BasicNum", "1")) = 11 Then
                txtQty.Text = -1
            Else
                txtQty.Text = Val(GetOptionValue("BasicNum", "1"))
            End If

            LoadLoclaFile()

            If xDataTable.Rows.Count > 0 Then

                ' This runs only when rows are already present. It passes the row count to
                ' IntTotal and blanks column 0, the "S" column, for every row.
                Call IntTotal(xDataTable.Rows.Count)

                For i As Integer = 0 To xDataTable.Rows.Count - 1
                    DGTrade(i, 0) = ""
                Next
            End If

            Cursor.Current = Cursors.Default

            ' The server value has a floor of 200. For example, a missing, empty or 150 value
            ' becomes 200, while 500 stays 500.
            m_AddMaxCount = Val(GetSQLScalaSvr("options", "optvalue", "optname = 'PDA_ADDMAX'"))
            If m_AddMaxCount < 200 Then m_AddMaxCount = 200


        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub Load_Trader(ByRef DG1 As DataGrid, ByRef dataset As DataSet, ByRef dt As DataTable)
        Try

            ' All columns are strings. Positions matter: SlipOut reads columns 2 to 7 by index, so
            ' the order must not change.
            dt.Columns.Add(New DataColumn("S", GetType(String)))
            dt.Columns.Add(New DataColumn("거래처명", GetType(String)))
            dt.Columns.Add(New DataColumn("상품명", GetType(String)))
            dt.Columns.Add(New DataColumn("규격", GetType(String)))
            dt.Columns.Add(New DataColumn("박스", GetType(String)))
            dt.Columns.Add(New DataColumn("낱개", GetType(String)))
            dt.Columns.Add(New DataColumn("총수량", GetType(String)))
            dt.Columns.Add(New DataColumn("단가", GetType(String)))
            dt.Columns.Add(New DataColumn("창고", GetType(String)))
            dt.Columns.Add(New DataColumn("일자", GetType(String)))
            dt.Columns.Add(New DataColumn("거래처코드", GetType(String)))
            dt.Columns.Add(New DataColumn("상품코드", GetType(String)))
            dt.Columns.Add(New DataColumn("수발주구분", GetType(String)))
            dt.Columns.Add(New DataColumn("바코드", GetType(String)))
            dt.Columns.Add(New DataColumn("특별단가지정", GetType(String)))
            dt.Columns.Add(New DataColumn("특별단가비고", GetType(String)))
            dt.Columns.Add(New DataColumn("셋트상품셋트명처리", GetType(String)))
            dt.Columns.Add(New DataColumn("합계액", GetType(String)))
            dt.Columns.Add(New DataColumn("공급가액", GetType(String)))
            dt.Columns.Add(New DataColumn("부가세", GetType(String)))
            dt.Columns.Add(New DataColumn("비고", GetType(String)))
            dt.Columns.Add(New DataColumn("시리얼코드", GetType(String)))

            dataset.Tables.Add(dt)
            DG1.DataSource = dt
            NoNewRow(dt)
            DG_Degign(DG1)

            ' The column styles are attached after the table is bound, and CreateStyleTrader
            ' replaces any existing styles.
            CreateStyleTrader(DG1)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub CreateStyleTrader(ByRef DG1 As DataGrid)
        Dim ds As New DataGridTableStyle

        ' A DataGrid applies a table style only to a bound table whose TableName matches "Trader".
        ds.MappingName = "Trader"

        Dim SEQ01 As New DataGridTextBoxColumn
        Dim BOX01 As New DataGridTextBoxColumn
        Dim CNAME01 As New DataGridTextBoxColumn
        Dim BigoCol As New DataGridTextBoxColumn
        Dim WhanaCol As New DataGridTextBoxColumn
        Dim MspecCol As New DataGridTextBoxColumn
        Dim NaeCol As New DataGridTextBoxColumn
        Dim TotQtyCol As New DataGridTextBoxColumn
        Dim PRICECol01 As New DataGridTextBoxColumn
        Dim PLOCCol As New DataGridTextBoxColumn
        Dim PDATECol As New DataGridTextBoxColumn
        Dim CUSCDCol As New DataGridTextBoxColumn
        Dim PRODCDCol As New DataGridTextBoxColumn
        Dim cbKubumCol As New DataGridTextBoxColumn
        Dim PBARCKBCol As New DataGridTextBoxColumn
        Dim txtDcLockCol As New DataGridTextBoxColumn
        Dim txtDcBigoCol As New DataGridTextBoxColumn
        Dim GBoxCol As New DataGridTextBoxColumn
        Dim SumAmtCol As New DataGridTextBoxColumn
        Dim SaleAmtCol As New DataGridTextBoxColumn
        Dim TaxAmtCol As New DataGridTextBoxColumn
        Dim SerialCol As New DataGridTextBoxColumn

        With SEQ01
            .HeaderText = "S"
            .MappingName = "S"
            ' The selection column has a fixed width of 12 scaled by g_dMulty. It is not read from
            ' the saved widths.
            .Width = Int(12 * g_dMulty)
            .NullText = ""
        End With

        With CNAME01
            .HeaderText = "거래처명"
            .MappingName = "거래처명"
            ' The customer name column always has width 0, so it is always hidden.
            .Width = Int(0 * g_dMulty)
            .NullText = ""
        End With

        With WhanaCol
            .HeaderText = "상품명"
            .MappingName = "상품명"
            ' Widths come from GetRecentColWD1 with a key per column and a default, then are
            ' scaled by g_dMulty. Columns whose default is 0 stay hidden unless a saved width
            ' exists.
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "01", 70) * g_dMulty)
            .NullText = ""
        End With

        With MspecCol
            .HeaderText = "규격"
            .MappingName = "규격"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "02", 50) * g_dMulty)
            .NullText = ""
        End With

        With BOX01
            .HeaderText = "박스"
            .MappingName = "박스"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "03", 35) * g_dMulty)
            .NullText = ""
        End With

        With NaeCol
            .HeaderText = "낱개"
            .MappingName = "낱개"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "04", 35) * g_dMulty)
            .NullText = ""
        End With

        With TotQtyCol
            .HeaderText = "총수량"
            .MappingName = "총수량"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "05", 45) * g_dMulty)
            .NullText = ""
        End With

        With PRICECol01
            .HeaderText = "단가"
            .MappingName = "단가"
            If i_cbWhere.SelectedIndex = 1 Then '출고입력에서 옵션이 체크되어 있으면 단가를 숨김
                '출고할때 Price 안보기
                If OPT_BUYPRICEHIDE = True Then
                    .Width = 0
                End If
            ElseIf i_cbWhere.SelectedIndex = 0 Then
                ' In mode 0, only the 발주 date type together with OPT_BUYPRICEHIDE hides the price.
                ' Every other case uses the saved width, which defaults to 60.
                If cbDate.SelectedIndex = 1 Then '출고입력에서 옵션이 체크되어 있으면 단가를 숨김
                    '출고할때 Price 안보기
                    If OPT_BUYPRICEHIDE = True Then
                        .Width = 0
                    Else
                        .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "06", 60) * g_dMulty)
                    End If
                Else
                    .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "06", 60) * g_dMulty)
                End If
            Else
                .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "06", 60) * g_dMulty)
            End If

            .NullText = ""
        End With


        With PLOCCol
            .HeaderText = "창고"
            .MappingName = "창고"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "07", 0) * g_dMulty)
            .NullText = ""
        End With

        With PDATECol
            .HeaderText = "일자"
            .MappingName = "일자"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "08", 0) * g_dMulty)
            .NullText = ""
        End With

        With CUSCDCol
            .HeaderText = "거래처코드"
            .MappingName = "거래처코드"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "09", 0) * g_dMulty)
            .NullText = ""
        End With

        With PRODCDCol
            .HeaderText = "상품코드"
            .MappingName = "상품코드"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "10", 0) * g_dMulty)
            .NullText = ""
        End With

        With cbKubumCol
            .HeaderText = "수발주구분"
            .MappingName = "수발주구분"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "11", 0) * g_dMulty)
            .NullText = ""
        End With

        With PBARCKBCol
            .HeaderText = "바코드"
            .MappingName = "바코드"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "12", 0) * g_dMulty)
            .NullText = ""
        End With

        With txtDcLockCol
            .HeaderText = "특별단가지정"
            .MappingName = "특별단가지정"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "13", 0) * g_dMulty)
            .NullText = ""
        End With

        With txtDcBigoCol
            .HeaderText = "특별단가비고"
            .MappingName = "특별단가비고"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "14", 0) * g_dMulty)
            .NullText = ""
        End With

        With GBoxCol
            .HeaderText = "셋트상품셋트명처리"
            .MappingName = "셋트상품셋트명처리"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "15", 0) * g_dMulty)
            .NullText = ""
        End With

        With SumAmtCol
            .HeaderText = "합계액"
            .MappingName = "합계액"
            ' The amount column is hidden under the same conditions as the price. Its default
            ' width is 0, so it shows only with a saved width.
            If i_cbWhere.SelectedIndex = 1 Then '출고입력에서 옵션이 체크되어 있으면 단가를 숨김
                '출고할때 Price 안보기
                If OPT_BUYPRICEHIDE = True Then
                    .Width = 0
                End If
            ElseIf i_cbWhere.SelectedIndex = 0 Then
                If cbDate.SelectedIndex = 1 Then '출고입력에서 옵션이 체크되어 있으면 단가를 숨김
                    '출고할때 Price 안보기
                    If OPT_BUYPRICEHIDE = True Then
                        .Width = 0
                    Else
                        .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "16", 0) * g_dMulty)
                    End If
                Else
                    .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "16", 0) * g_dMulty)
                End If
            Else
                .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "16", 0) * g_dMulty)
            End If


            .NullText = ""
        End With


        With SaleAmtCol
            .HeaderText = "공급가액"
            .MappingName = "공급가액"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "17", 0) * g_dMulty)
            .NullText = ""
        End With

        With TaxAmtCol
            .HeaderText = "부가세"
            .MappingName = "부가세"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "18", 0) * g_dMulty)
            .NullText = ""
        End With

        With BigoCol
            .HeaderText = "비고"
            .MappingName = "비고"
            ' Only when the server option equals "6342" does the remark column get a default width
            ' of 50. Otherwise it is hidden by default.
            If GetOptValSvr("폐기등록관리", "0") = "6342" Then
                .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "19", 50) * g_dMulty)
            Else
                .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "19", 0) * g_dMulty)
            End If
            .NullText = ""
        End With

        With SerialCol
            .HeaderText = "시리얼코드"
            .MappingName = "시리얼코드"
            .Width = Int(GetRecentColWD1("FrmInput_Select.txt", "20", 0) * g_dMulty)
            .NullText = ""
        End With

        ' The order of the styles sets the on-screen column order. It mirrors the table order
        ' built in Load_Trader.
        ds.GridColumnStyles.Add(SEQ01)
        ds.GridColumnStyles.Add(CNAME01)
        ds.GridColumnStyles.Add(WhanaCol)
        ds.GridColumnStyles.Add(MspecCol)
        ds.GridColumnStyles.Add(BOX01)
        ds.GridColumnStyles.Add(NaeCol)
        ds.GridColumnStyles.Add(TotQtyCol)
        ds.GridColumnStyles.Add(PRICECol01)
        ds.GridColumnStyles.Add(PLOCCol)
        ds.GridColumnStyles.Add(PDATECol)
        ds.GridColumnStyles.Add(CUSCDCol)
        ds.GridColumnStyles.Add(PRODCDCol)
        ds.GridColumnStyles.Add(cbKubumCol)
        ds.GridColumnStyles.Add(PBARCKBCol)
        ds.GridColumnStyles.Add(txtDcLockCol)
        ds.GridColumnStyles.Add(txtDcBigoCol)
        ds.GridColumnStyles.Add(GBoxCol)
        ds.GridColumnStyles.Add(SumAmtCol)
        ds.GridColumnStyles.Add(SaleAmtCol)
        ds.GridColumnStyles.Add(TaxAmtCol)
        ds.GridColumnStyles.Add(BigoCol)
        ds.GridColumnStyles.Add(SerialCol)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ds)

    End Sub

    Private Sub Load_Storage()
        Dim SendData As String
        Dim ResendData() As String
        Dim currentResult As String
        Dim i As Integer

        Try
            ' 로그인조사
            SendData = ""
            ' The request header is tab-separated: login ID, user code, "002", "2", followed by a
            ' CR. The SQL text follows it.
            SendData = SendData & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

            SendData = SendData & "SELECT s.code, s.name FROM storehouse as s"
            ' Only storehouses linked to this office through office_store are returned.
            SendData = SendData & " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & g_nOcode & ")"

            currentResult = SendDataToServer(SendData)

            ' A reply starting with "e" is an error. Any other reply has its first character
            ' dropped before parsing. An empty reply throws in Substring and ends in the catch
            ' message.
            If currentResult.Substring(0, 1) <> "e" Then
                currentResult = currentResult.Substring(1)

                cbStorage.Items.Clear()
                ' Rows end with CR, so the last split element is empty and the loop stops at
                ' Length - 2. Tabs become spaces. For example, "01\tMain\r02\tSub\r" yields "01
                ' Main" and "02 Sub".
                ResendData = currentResult.Split(vbCr)
                For i = 0 To ResendData.Length - 2
                    cbStorage.Items.Add(Replace(ResendData(i), vbTab, " "))
                Next

            Else
                MyMsgBox("창고데이타가 로드되지 못했습니다." & vbCrLf & " 종료후 다시 시작해 주십시요.", "")
            End If
            ' This also runs after an error reply. Items left from an earlier load stay in place
            ' and get index 0.
            If cbStorage.Items.Count > 0 Then cbStorage.SelectedIndex = 0
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

End Class
