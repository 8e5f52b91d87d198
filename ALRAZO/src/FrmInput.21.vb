' Looks up customers and products for an order and slip entry form, prices each picked product and
' applies any discount. FindCustomer checks order rights, confirms and clears the entered lines,
' then fills the customer fields. FindProduct fills the input boxes, chooses a price label (basic,
' special, event or multi), runs InsertDC for customer discounts and can fill the main supplier or
' save at once through SellBuy_Save. cbDate switches between sales order and purchase order,
' wiping entered lines and masking prices as needed. These routines share the form's text boxes,
' xDataTable, m_ordno, m_bReSend, the reused product finder in frm and the number-pad flag
' g_iNumPadInFocus.
Imports System.Security
Imports System.Security.Permissions
Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

#Region "DataGrid Column"
#End Region

    '상품선택

    Private Sub FindCustomer(ByVal sFindText As String, ByVal sChoSung As String)
        Dim frmCust As FrmCustFind
        Dim eType As enmBuySellGubun2

        ' A new finder is built on every call and disposed at the end, unlike the product finder,
        ' which is kept in frm and reused.
        frmCust = New FrmCustFind

        ' Rights are checked only in order mode (index 0). With neither right the lookup stops;
        ' otherwise the right that matches cbDate (0 sales order, 1 purchase order) must be set.
        If i_cbWhere.SelectedIndex = 0 Then
            If OPT_ORD_BUY_INSERT = False And OPT_ORD_SALE_INSERT = False Then
                '권한설정
                MyMsgBox("수주/발주 등록 권한이 없습니다.", "")
                Exit Sub
            ElseIf OPT_ORD_SALE_INSERT = False And cbDate.SelectedIndex = 0 Then
                MyMsgBox("수주(매출주문)등록 권한이 없습니다.", "")
                Exit Sub
            ElseIf OPT_ORD_BUY_INSERT = False And cbDate.SelectedIndex = 1 Then
                MyMsgBox("발주(매입주문)등록 권한이 없습니다.", "")
                Exit Sub
            End If
        End If

        ' Changing the customer wipes the entered lines, so any existing row needs a yes/no
        ' confirmation; answering no leaves everything untouched.
        If Not xDataTable.Rows.Count = 0 Then
            '데이타가 있을때 물어보기
            If MyYesNoMsgBox("거래처 변경시 입력된 내역이 모두 사라집니다." & vbCrLf & vbCrLf _
                      & "정말, 변경하시겠습니까?", "주의") = False Then
                Exit Sub
            End If
        End If
        ' Trade direction passed to the finder: in order mode it follows cbDate, index 1 searches
        ' as a purchase and index 2 as a sale. FindProduct repeats this same mapping.
        If i_cbWhere.SelectedIndex = 0 Then
            If cbDate.SelectedIndex = 0 Then        '수주 - 매출주문 / 출고입력
                eType = enmBuySellGubun2.BSG2_매출
            Else
                '발주 - 매입주문 / 입고입력
                eType = enmBuySellGubun2.BSG2_매입
            End If
        ElseIf i_cbWhere.SelectedIndex = 1 Then
            eType = enmBuySellGubun2.BSG2_매입
        ElseIf i_cbWhere.SelectedIndex = 2 Then
            eType = enmBuySellGubun2.BSG2_매출
        End If
        '2009년 08월 05일 with, GDI+ 오류 해결하기 위해서
        If Not xDataTable.DataSet Is Nothing Then
            xDataTable.DataSet.Clear()
        End If
        TxtTotal.Text = ""
        TxtTotQty.Text = ""
        m_ordno = ""
        m_bReSend = False

        ' The dialog is shown only when FindData returns more than 1; otherwise the DialogResult
        ' checked below is whatever FindData left on the finder.
        If frmCust.FindData(sFindText, eType, sChoSung) > 1 Then frmCust.ShowDialog()

        ' Cancel clears both customer fields and refocuses the name box. OK copies the selection
        ' and moves focus to the product name so entry continues with a product.
        If Not frmCust.DialogResult = System.Windows.Forms.DialogResult.OK Then
            txtCcode.Text = ""
            txtCName.Text = ""
            txtCName.Focus()
        Else
            txtCcode.Text = frmCust.SelData.CustCode
            txtCName.Text = frmCust.SelData.CustName
            txtPName.Focus()
        End If
        frmCust.Dispose()
    End Sub
    ''' <summary>
    ''' Without OPT_SLIP_SALE_BASE, the lookup is refused only in purchase-entry mode (index 1);
    ''' other modes go on to FindCustomer with the typed name as search text.
    ''' </summary>
    Private Sub BtnCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCustom.Click
        '거래처 선택 팝업
        If OPT_SLIP_SALE_BASE = False Then
            '권한설정
            If i_cbWhere.SelectedIndex = 1 Then
                MsgBox("매입전표 등록 권한이 없습니다.")
                Exit Sub
            End If
        End If

        FindCustomer(txtCName.Text, "") '거래처 찾기
    End Sub

    Private Sub FindProduct(ByVal sFindText As String, ByVal sChoSung As String)
        '상품선택
        Dim eType As enmBuySellGubun2
        Dim i_WareHouse As Integer
        Dim sSpecialYN As Integer
        Dim i As Integer

        ' The warehouse number is the leading text of the selected storage item up to its first
        ' space. For example "3 Main" gives Left(..., 2) = "3 ", and Val yields 3.
        i_WareHouse = Val(Microsoft.VisualBasic.Left(Me.cbStorage.SelectedItem, InStr(Me.cbStorage.SelectedItem, " ")))

        If i_cbWhere.SelectedIndex = 0 Then
            If cbDate.SelectedIndex = 0 Then        '수주 - 매출주문 / 출고입력
                eType = enmBuySellGubun2.BSG2_매출
            Else
                '발주 - 매입주문 / 입고입력
                eType = enmBuySellGubun2.BSG2_매입
            End If
        ElseIf i_cbWhere.SelectedIndex = 1 Then
            eType = enmBuySellGubun2.BSG2_매입
        ElseIf i_cbWhere.SelectedIndex = 2 Then
            eType = enmBuySellGubun2.BSG2_매출
        End If

        ' frm is a form-level field kept across calls, so the product finder is built once and
        ' reused; serialCode is read from it after each lookup.
        If frm Is Nothing Then
            frm = New FrmProdFind
        End If
        If frm.FindData(sFindText, eType, i_WareHouse, sChoSung, txtCcode.Text) > 1 Then
            frm.ShowDialog()
        End If
        serialCode = frm.mSerialNo


        If Not frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            txtPCode.Text = ""
            txtPName.Text = ""
            TxtPrice.Text = ""
            txtPName.Focus()
        Else
            ' A single selection fills the boxes for the user to finish. With several selections
            ' (else branch), each one is loaded into the boxes and saved in turn.
            If frm.SelCount = 1 Then
                ' With duplicate checking on, FindRow looks for the code in xDataTable. A result
                ' above -1 means the product is already entered, and answering no clears the
                ' product fields and stops.
                If OPT_SelectCheckProduct = "True" Then
                    i = FindRow(xDataTable, frm.SelData(0).Code)
                    If i > -1 Then
                        If MyYesNoMsgBox("이미 저장된 상품입니다. 계속 진행하시겠습니까?", "저장 상품 확인") = False Then
                            txtPCode.Text = "" : txtPName.Text = "" : TxtPrice.Text = ""
                            txtPName.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                ' Box-barcode handling runs only when search text was typed. GetBarCodeSearch
                ' returning 1 sets boxes to 0; returning 2 sets one box and zero pieces.
                If Not sFindText = "" Then
                    If OPT_BoxUse = "True" Then
                        Select Case g_Product.GetBarCodeSearch(frm.SelData(0).Code, sFindText)
                            Case 1
                                TxtBoxQnt.Text = "0"
                            Case 2
                                TxtBoxQnt.Text = "1"
                                txtQty.Text = "0"
                        End Select
                    End If
                End If
                txtPCode.Text = frm.SelData(0).Code
                txtPName.Text = frm.SelData(0).Name
                txtPNorm.Text = frm.SelData(0).Spec

                ' The displayed price goes through RoundArith with OPT_PC_nPriDecNum, while
                ' m_dBasicPrice below keeps the Val of the unprocessed price.
                TxtPrice.Text = RoundArith(frm.SelData(0).Price, OPT_PC_nPriDecNum)

                '2010.03.05&16 수정
                If Not (frm.SelData(0).QntEa = 0 And frm.SelData(0).QntBox = 0) Then
                    TxtBoxQnt.Text = frm.SelData(0).QntBox
                    txtQty.Text = frm.SelData(0).QntEa
                End If
                PrintJego(frm.SelData(0).Code, frm.SelData(0).QntJego, "")

                ' Label choice: Load_SpecialPrice returning 1 means special and 2 means event. Any
                ' other value falls back to Load_MultyPrice, where True means multi; otherwise the
                ' label stays basic.
                m_dBasicPrice = Val(frm.SelData(0).Price)    '기본단가
                LabDan.Text = "기본"
                sSpecialYN = Load_SpecialPrice(eType)

                If sSpecialYN = 1 Then       '특별을 추가 .. 2011-02-23
                    LabDan.Text = "특별"
                ElseIf sSpecialYN = 2 Then    '행사가를 추가 .. 2011-03-03
                    LabDan.Text = "행사"
                Else
                    If Load_MultyPrice() Then
                        LabDan.Text = "다중"
                    End If
                End If

                ' Special and event prices jump past InsertDC, so no customer discount is added on
                ' top of them; basic and multi prices go through it.
                If LabDan.Text = "특별" Then GoTo aaa
                If LabDan.Text = "행사" Then GoTo aaa

                '2011-02-23 ..수정
                InsertDC(txtCcode.Text, txtPCode.Text)
aaa:
                ' IntJuBuy is skipped in sales-entry mode (index 2) and elsewhere runs only when
                ' OPT_JuBuy is on.
                If i_cbWhere.SelectedIndex = 2 Then GoTo bbb
                If OPT_JuBuy = "True" Then
                    IntJuBuy(frm.SelData(0).Code)
                End If
bbb:
                ' With OPT_SelectStartSave, the line is saved right after selection and focus
                ' handling is skipped. Otherwise, if OPT_ChkStartNum is on, focus goes to the box
                ' quantity, or to pieces when boxes are 0.
                If OPT_SelectStartSave = "True" Then
                    SellBuy_Save()
                    Exit Sub
                End If

                If OPT_ChkStartNum = "True" Then
                    If Val(TxtBoxQnt.Text) = 0 Then '박스수량이 없을때는 낱개수량으로 포커스이동
                        txtQty.Focus()
                    Else
                        TxtBoxQnt.Focus()
                    End If
                End If
            Else
                ' Each selected item goes through the same label and discount steps as a single
                ' pick, then SellBuy_Save stores it before the next item overwrites the boxes. The
                ' duplicate, barcode, RoundArith and supplier steps are not run here.
                For i = 0 To frm.SelCount - 1
                    TxtBoxQnt.Text = frm.SelData(i).QntBox
                    txtQty.Text = frm.SelData(i).QntEa
                    txtPCode.Text = frm.SelData(i).Code
                    txtPName.Text = frm.SelData(i).Name
                    txtPNorm.Text = frm.SelData(i).Spec
                    TxtPrice.Text = frm.SelData(i).Price
                    m_dBasicPrice = Val(frm.SelData(i).Price)    '기본단가
                    LabDan.Text = "기본"
                    sSpecialYN = Load_SpecialPrice(eType)

                    If sSpecialYN = 1 Then       '특별을 추가 .. 2011-02-23
                        LabDan.Text = "특별"
                    ElseIf sSpecialYN = 2 Then    '행사가를 추가 .. 2011-03-03
                        LabDan.Text = "행사"
                    Else
                        If Load_MultyPrice() Then
                            LabDan.Text = "다중"
                        End If
                    End If

                    If LabDan.Text = "특별" Then GoTo ccc
                    If LabDan.Text = "행사" Then GoTo ccc

                    '2011-02-23 ..수정
                    InsertDC(txtCcode.Text, txtPCode.Text)
ccc:
                    SellBuy_Save()
                Next

                'frmProdFind 클래스의 배열 마지막 데이타를 기준으로 함
                PrintJego(frm.SelData(frm.SelCount - 1).Code, frm.SelData(frm.SelCount - 1).QntJego, "")

            End If
        End If
    End Sub

    Private Sub BtnProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnProduct.Click
        '상품선택

        If txtCcode.Text = "" Then   '2011.01.28 임시 수정
            ' With no customer code, a product search may go ahead only in purchase modes (entry
            ' index 1, or order mode with cbDate 1) and only when OPT_JuBuy is on, where IntJuBuy
            ' can take the customer from the product. Every other case asks for a customer first.
            If i_cbWhere.SelectedIndex = 1 Then
                If OPT_JuBuy = "False" Then
                    MyMsgBox("거래처를 먼저 선택해 주세요", "")
                    Exit Sub
                End If
            ElseIf i_cbWhere.SelectedIndex = 0 And cbDate.SelectedIndex = 1 Then
                If OPT_JuBuy = "False" Then
                    MyMsgBox("거래처를 먼저 선택해 주세요", "")
                    Exit Sub
                End If
            Else
                MyMsgBox("거래처를 먼저 선택해 주세요", "")
                Exit Sub
            End If
        End If

        FindProduct(txtPName.Text, "")
    End Sub
    ''' <summary>
    ''' Returns the customer's sales discount percent. When that is 0 and OPT_PClassDC is on, it
    ''' falls back to the customer's rate for the product class. With OPT_CusDC off the result is 0
    ''' even if class discounts are enabled.
    ''' </summary>
    Private Function GetCustomerDCRate(ByVal ccode As String, ByVal pcode As String) As Double
        GetCustomerDCRate = 0

        GetCustomerDCRate = 0

        If Trim(ccode) = "" Then Exit Function '거래처가 없는 경우 할인율 없음

        If OPT_CusDC = "True" Then
            '거래처별할인율
            GetCustomerDCRate = Val(g_Customer.GetData(ccode, enmCustomerFields.SaleDC))
            If GetCustomerDCRate = 0 Then
                If OPT_PClassDC = "True" Then
                    GetCustomerDCRate = GetPCalssDC(ccode, pcode)  '거래처별상품군할인율
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Writes a discount for the line in the boxes to TxtDC, or folds it into TxtPrice. Returns
    ''' True only when a nonzero rate was applied without error.
    ''' </summary>
    Private Function InsertDC(ByVal ccode As String, ByVal pcode As String) As Boolean '할인율 적용
        '중요 수식  (낱개 + 박스수 * 팩수량) * 단가 * 할인율 = 할인금액

        Dim DiscountRate As Double
        Dim DiscountAmount As Double
        Dim dPackQnt As Double

        Dim sDate As String
        Dim nTaxMode As Integer
        Dim dQnt As Double

        InsertDC = False
        DiscountRate = 0

        If Trim(ccode) = "" Then Exit Function '거래처가 없는 경우 할인율 없음

        sDate = Format(Today, "yyyy-MM-dd")
        ' An event price for today (nonzero return) skips the customer rate, so DiscountRate stays
        ' 0 and the function exits below.
        If Load_EventPrice(txtCcode.Text, txtPCode.Text, sDate) = 0 Then
            '거래처 할인율 로딩
            DiscountRate = GetCustomerDCRate(ccode, pcode)
        End If

        ' A zero rate, from a blank customer, an event price or no discount, returns False and
        ' leaves the boxes untouched.
        If DiscountRate = 0 Then Exit Function

        '부가세포함여부 
        nTaxMode = Val(g_Customer.GetData(ccode, enmCustomerFields.Taxmode))

        dPackQnt = Val(g_Product.GetData(txtPCode.Text, enmProductFields.PackQnt))

        ' Total pieces = boxes × pack size + loose pieces; for example 2 boxes of 12 plus 3 pieces
        ' gives 27.
        dQnt = Val(TxtBoxQnt.Text) * dPackQnt + Val(txtQty.Text)
        ' Any exception in the calculation or box updates is shown to the user, and the function
        ' returns False.
        Try
            ' DCKind 0 discounts the whole line amount; any other value discounts a single unit
            ' price. Tax mode 2 adds 10% first: 27 pieces at 1000 with 5% gives 27000 × 1.1 × 0.05
            ' = 1485.
            If Val(GetOptionValue("DCKind", "0")) = 0 Then
                If nTaxMode = 2 Then        '부가세포함
                    DiscountAmount = Val(Val(dQnt * Val(TxtPrice.Text)) * 1.1) * (DiscountRate / 100)
                Else
                    DiscountAmount = Val(dQnt * Val(TxtPrice.Text)) * (DiscountRate / 100)
                End If
            Else
                If nTaxMode = 2 Then        '부가세포함
                    DiscountAmount = Val(Val(TxtPrice.Text) * 1.1) * (DiscountRate / 100)
                Else
                    DiscountAmount = (Val(TxtPrice.Text)) * (DiscountRate / 100)
                End If
            End If

            ' DC type 0 puts the discount in TxtDC: as an amount rounded to a whole number when
            ' SelectDCGubun_Opt is 0 (Decimal.Round rounds halves to even), otherwise as the rate
            ' itself. Other types lower the unit price instead, e.g. 1000 at 5% becomes 950; the
            ' old price is kept in m_sOldPrice and TxtDC is set to 0.
            If OPT_PC_iDCType = 0 Then        '원화
                If SelectDCGubun_Opt = 0 Then
                    TxtDC.Text = Val(Decimal.Round(CDec(DiscountAmount), 0)).ToString
                Else
                    TxtDC.Text = DiscountRate
                End If
            Else
                m_sOldPrice = TxtPrice.Text

                TxtPrice.Text = Val(TxtPrice.Text) - (Val(TxtPrice.Text) * (DiscountRate / 100))
                TxtDC.Text = 0
            End If
            Return True
        Catch ex As Exception
            InsertDC = False
            MyMsgBox(ex.Message, "")
        End Try
    End Function

    ''' <summary>
    ''' Reads the class discount from pclsdc for the customer and the product's class code taken
    ''' from g_Product. Apostrophes are doubled in both values, which sit inside quoted literals. A
    ''' blank customer or product code returns 0 without querying.
    ''' </summary>
    Private Function GetPCalssDC(ByVal ccode As String, ByVal pcode As String) As Double
        Dim sSQLStr As String
        GetPCalssDC = 0
        If Trim(ccode) = "" Then Exit Function
        If Trim(pcode) = "" Then Exit Function
        sSQLStr = "SELECT dcrate FROM pclsdc"

        sSQLStr = sSQLStr & " WHERE ccode = '" & Replace(ccode, "'", "''") & "'"
        '상품코드로 분류코드 알아내기
        sSQLStr = sSQLStr & " AND clscode = '" & Replace(g_Product.GetData(pcode, enmProductFields.ClassCode), "'", "''") & "'"

        GetPCalssDC = Val(GetSQLScalaSvr(sSQLStr))
    End Function

    ''' <summary>
    ''' Fills the customer from the product's main supplier (CCode in g_Product). It fills silently
    ''' when no customer is set, asks first when a different one is, and does nothing when the
    ''' product has no supplier. The lookup reads txtPCode, which the caller has just set to the
    ''' same code.
    ''' </summary>
    Private Sub IntJuBuy(ByVal sPcode As String)
        Dim ccode As String
        Dim cname As String

        Try
            ccode = g_Product.GetData(txtPCode.Text, enmProductFields.CCode)
            If ccode <> "" Then
                cname = g_Customer.GetData(ccode, enmCustomerFields.CompName)
                If txtCcode.Text = "" Then
                    txtCName.Text = cname.ToString
                    txtCcode.Text = ccode.ToString
                Else
                    If Not txtCcode.Text = ccode Then
                        If MyYesNoMsgBox("해당 제품은 주매입처가 다릅니다. 수정하시겠습니까?", "매입처") = True Then
                            txtCName.Text = cname.ToString
                            txtCcode.Text = ccode.ToString
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MyMsgBox("주매입처 삽입 오류", "")
        End Try
    End Sub


    ''' <summary>
    ''' The on-screen keyboard is enabled on focus only when OPT_KeyBoardView is on; the price and
    ''' piece boxes turn it off again on LostFocus.
    ''' </summary>
    Private Sub txtCName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCName.GotFocus
        If OPT_KeyBoardView = "True" Then
            InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the customer name box runs the same checks and lookup as the button, with the typed
    ''' name as search text.
    ''' </summary>
    Private Sub txtCName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCName.KeyDown

        Select Case e.KeyCode
            Case Keys.Return                                    '13
                BtnCustom_Click(sender, e)
        End Select

    End Sub

    Private Sub txtPName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPName.GotFocus
        If OPT_KeyBoardView = "True" Then
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub txtPName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPName.KeyDown

        Select Case e.KeyCode
            Case Keys.Return                                    '13
                BtnProduct_Click(sender, e)
        End Select

    End Sub

    ''' <summary>
    ''' m_bIsCheckingAuth blocks re-entry: this handler changes SelectedIndex when a right is
    ''' missing, which raises the event again. The nested call exits at once, so the reset below
    ''' does not run for that switch.
    ''' </summary>
    Private Sub cbDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDate.SelectedIndexChanged
        If m_bIsCheckingAuth Then Exit Sub

        ' While the form is hidden, the rights check is skipped and only the reset and mode setup
        ' run.
        If Me.Visible = False Then
            GoTo aa
        End If

        m_bIsCheckingAuth = True

        If cbDate.SelectedIndex = 0 Then
            ' Without the sales-order right, the handler switches to purchase order if that is
            ' allowed, otherwise to the index last saved in the registry (default 0).
            If Not OPT_ORD_SALE_INSERT Then
                MyMsgBox("수주(매출주문)등록 권한이 없습니다.", "")
                If OPT_ORD_BUY_INSERT Then
                    cbDate.SelectedIndex = 1
                Else
                    cbDate.SelectedIndex = Val(GetRegeditValue("FrmInput_cbDate", "0"))
                End If
                m_bIsCheckingAuth = False
                Exit Sub
            End If
        Else
            If Not OPT_ORD_BUY_INSERT Then
                MyMsgBox("발주(매입주문)등록 권한이 없습니다.", "")
                If OPT_ORD_SALE_INSERT Then
                    cbDate.SelectedIndex = 0
                Else
                    cbDate.SelectedIndex = Val(GetRegeditValue("FrmInput_cbDate", "0"))
                End If
                m_bIsCheckingAuth = False
                Exit Sub
            End If
        End If

        m_bIsCheckingAuth = False
aa:
        '이전에 선택해 놓은 정보 지우기
        If Not xDataTable.DataSet Is Nothing Then '2009년 08월 05일 with, GDI+ 오류 해결하기 위해서
            xDataTable.DataSet.Clear()
        End If
        '그리드 종류가 바뀌면 주문번호는 무조건 Empty
        m_ordno = ""
        m_bReSend = False

        ' Index 0 shows m_picker1 and records a sales order in g_eOrder; index 1 shows m_picker2
        ' and records a purchase order.
        If cbDate.SelectedIndex = 0 Then
            m_picker1.Visible = True
            m_picker2.Visible = False
            g_eOrder = enmSuBalGubun.SBG_수주
        Else
            m_picker1.Visible = False
            m_picker2.Visible = True
            g_eOrder = enmSuBalGubun.SBG_발주
        End If

        ' With OPT_BUYPRICEHIDE, price and total are masked with '*' in purchase modes. The
        ' purchase-entry branch only sets the mask; the other branches clear it when not hiding.
        If i_cbWhere.SelectedIndex = 1 Then '매입입력
            If OPT_BUYPRICEHIDE Then
                TxtPrice.PasswordChar = "*"
                TxtTotal.PasswordChar = "*"
            End If
        ElseIf i_cbWhere.SelectedIndex = 0 Then
            If cbDate.SelectedIndex = 1 Then    '수주 - 매입주문 / 입고입력 
                If OPT_BUYPRICEHIDE Then
                    TxtPrice.PasswordChar = "*"
                    TxtTotal.PasswordChar = "*"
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

        ' Saves the chosen mode to the registry, which the rights fallback above reads back.
        SetRegeditValue("FrmInput_cbDate", cbDate.SelectedIndex)

    End Sub

    ''' <summary>
    ''' While g_iNumPadInFocus is 1, focus arriving here opens no pad and the flag is left as is.
    ''' Otherwise the piece pad opens and the flag is set to 0 afterwards.
    ''' </summary>
    Private Sub txtQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        NumObjectGotFocus("수량(낱개) 입력", txtQty, enmNumPadType.INPUT_TYPE_QTY)
        g_iNumPadInFocus = 0
    End Sub

    Private Sub TxtBoxQnt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBoxQnt.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        NumObjectGotFocus("수량(박스) 입력", TxtBoxQnt, enmNumPadType.INPUT_TYPE_QTY)
        g_iNumPadInFocus = 0
    End Sub

    ' A read-only price or discount (no price-edit right) never opens the pad.
    Private Sub TxtPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrice.GotFocus, TxtDC.GotFocus
        Dim txt As TextBox = CType(sender, TextBox)
        If txt.ReadOnly OrElse g_iNumPadInFocus = 1 Then Exit Sub
        ' One handler serves both the price and discount boxes, so the prompt depends on which box
        ' raised the event.
        NumObjectGotFocus(IIf(txt Is TxtPrice, "단가 입력", "할인 입력"), txt)
        g_iNumPadInFocus = 0
    End Sub

    Private Sub TxtPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrice.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Val reads a blank or non-numeric box as 0, so the first press gives 1.
    ''' </summary>
    Private Sub BtnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPlus.Click
        Try
            txtQty.Text = Val(txtQty.Text) + 1

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub BtnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinus.Click
        txtQty.Text = Val(txtQty.Text) - 1
    End Sub

    ''' <summary>
    ''' The current form closes before the info form is created and shown, with the wait cursor set
    ''' in between.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim infoForm As FrmInfo
        Close()
        Cursor.Current = Cursors.WaitCursor
        infoForm = New FrmInfo
        infoForm.Show()

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim tradeInfoForm As FrmTradeInfo
        Close()
        Cursor.Current = Cursors.WaitCursor
        tradeInfoForm = New FrmTradeInfo
        tradeInfoForm.Show()

    End Sub

    ''' <summary>
    ''' Saves the grid column widths to FrmInput_Select.txt. Each entry pairs a fixed key (A01 to
    ''' T20) with one column style's width, and the COL_E constants act both as array slots and as
    ''' column positions.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        '컬럼위드저장
        Dim wd(COL_E비고 - 1) As String
        wd(0) = "A01=" & DGTrade.TableStyles(0).GridColumnStyles(2).Width
        wd(1) = "B02=" & DGTrade.TableStyles(0).GridColumnStyles(3).Width
        wd(2) = "C03=" & DGTrade.TableStyles(0).GridColumnStyles(4).Width
        wd(3) = "D04=" & DGTrade.TableStyles(0).GridColumnStyles(5).Width
        wd(4) = "E05=" & DGTrade.TableStyles(0).GridColumnStyles(6).Width
        wd(5) = "F06=" & DGTrade.TableStyles(0).GridColumnStyles(7).Width
        wd(6) = "G07=" & DGTrade.TableStyles(0).GridColumnStyles(8).Width
        wd(7) = "H08=" & DGTrade.TableStyles(0).GridColumnStyles(9).Width
        wd(8) = "I09=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E거래처코드).Width
        wd(9) = "J10=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E상품코드).Width
        wd(COL_E거래처코드) = "K11=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E할일액_수발주구분).Width
        wd(COL_E상품코드) = "L12=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E바코드).Width
        wd(COL_E할일액_수발주구분) = "M13=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E특별단가적용).Width
        wd(COL_E바코드) = "N14=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E특별단가비고).Width
        wd(COL_E특별단가적용) = "O15=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E셋트상품셋트명처리).Width
        wd(COL_E특별단가비고) = "P16=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E합계액).Width
        wd(COL_E셋트상품셋트명처리) = "Q17=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E공급가액).Width
        wd(COL_E합계액) = "R18=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E부가세).Width
        wd(COL_E공급가액) = "S19=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E비고).Width
        wd(COL_E부가세) = "T20=" & DGTrade.TableStyles(0).GridColumnStyles(COL_E시리얼코드).Width
        SetColWD("FrmInput_Select.txt", wd)        '요소 배열로 저장
    End Sub

    Private Sub txtQty_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.HandleCreated

    End Sub

    ''' <summary>
    ''' Enter in the piece quantity box saves the line through BtnSave_Click.
    ''' </summary>
    Private Sub txtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
        Select Case e.KeyCode
            Case Keys.Return                                    '13
                BtnSave_Click(sender, e)
        End Select
    End Sub


    Private Sub txtQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.LostFocus
        InputPanel1.Enabled = False

    End Sub

    ''' <summary>
    ''' One-shot timer: hides the save, delete and select notice panels and disables itself, so each
    ''' notice stays up for a single interval.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            PnlSave.Visible = False
            PnlDel.Visible = False
            PnlSelect.Visible = False
            Timer1.Enabled = False
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

End Class
