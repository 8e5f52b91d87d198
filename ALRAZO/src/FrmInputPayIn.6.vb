' Loads today's deposit or payment rows for one customer from the server, shows them in a grid and
' puts their sum in the total box. It also drives keypad entry of the amount, discount and
' discount rate, switches the payment-method controls, sends receipt printing to a printer routine
' and stores a card approval result. m_iBizMode chooses deposit wording when 1 and payment wording
' otherwise. The three focus handlers share g_iNumPadInFocus: they return at once while it is 1
' and clear it after the keypad closes.
Option Explicit On 

Imports System.Data.SqlServerCe
Imports System
Imports ConnectionManager
Imports PrinterDLL
Imports bbPos

Partial Public Class FrmInputPayIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled only by SetCardSucc, field by field from its array in index order 0 to 8.
    ''' </summary>
    Dim mCardR As cardStruct    '카드 정상 완료시 결과값

    ''' <summary>
    ''' Returns the number of grid rows, or 0 when the server reports an error, when the reply holds
    ''' no rows (the grid is left unchanged) or when an exception is caught. The total box is
    ''' written only when no exception occurs.
    ''' </summary>
    Private Function Load_receive(ByRef DG1 As DataGrid, ByVal ccode As String) As Integer

        Dim DR As DataRow

        Dim sqlStr As String

        Dim ReadData As String
        Dim Rowstr() As String
        Dim Collection() As String

        Dim Ra As Integer

        Dim DT As DataTable
        ' The table name follows the mode, Receive for 1 and Payment otherwise, matching the
        ' column captions added below.
        If m_iBizMode = 1 Then
            DT = New DataTable("Receive")
        Else
            DT = New DataTable("Payment")
        End If

        Dim total As Double

        Dim price3 As Double
        Dim price As Double

        Dim savept As Double
        Dim usept As Double

        price3 = 0
        price = 0
        total = 0
        savept = 0
        usept = 0

        ''-------------------------------------------------------
        '1. Send Data & Load Data
        ''-------------------------------------------------------

        Try

            ''Send Data.
            sqlStr = ""
            ' A tab-separated header line ended by vbCr goes before the SQL text: login ID, user
            ' code and two fixed protocol fields.
            sqlStr = sqlStr & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr

            ' Signature mode adds sign_nid and code at the end of the column list, so they arrive
            ' as Collection(7) and Collection(8) below.
            If OPT_bSIGN_IMG And m_iBizMode = 1 Then '입금
                sqlStr = sqlStr & " SELECT r.dealdate, r.ccode, r.amount, r.dc, r.type, r.savepoint, r.usepoint, r.sign_nid, r.code"
            Else
                sqlStr = sqlStr & " SELECT r.dealdate, r.ccode, r.amount, r.dc, r.type, r.savepoint, r.usepoint"
            End If
            sqlStr = sqlStr & " FROM " & m_sTblName & " as r "
            ' Single quotes in ccode are doubled so the customer code stays one string literal.
            sqlStr = sqlStr & " WHERE r.ccode = '" & Replace(ccode, "'", "''") & "' "
            ' Only rows dated today, in this office (g_nOcode), are fetched, ordered by code.
            sqlStr = sqlStr & " AND r.dealdate = '" & DataFormatChange(Format(Now(), "yyyy-MM-dd")) & "' "
            sqlStr = sqlStr & " AND r.ocode = " & g_nOcode
            sqlStr = sqlStr & " ORDER BY r.code"

            ReadData = SendDataToServer(sqlStr)

            'Error check.
            If ReadData.Substring(0, 1) = "e" Then
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Load_receive = 0
                Exit Function
            End If

            'Case of data is not null
            If (ReadData <> "s") Then

                ''Create Columns
                If m_iBizMode = 1 Then
                    DT.Columns.Add(New DataColumn("입금일자", GetType(String)))
                Else
                    DT.Columns.Add(New DataColumn("출금일자", GetType(String)))
                End If
                DT.Columns.Add(New DataColumn("거래처코드", GetType(String)))
                If m_iBizMode = 1 Then
                    DT.Columns.Add(New DataColumn("입금액", GetType(String)))
                Else
                    DT.Columns.Add(New DataColumn("출금액", GetType(String)))
                End If
                DT.Columns.Add(New DataColumn("할인액", GetType(String)))
                DT.Columns.Add(New DataColumn("결제방법", GetType(String)))
                DT.Columns.Add(New DataColumn("적립PT", GetType(String)))
                DT.Columns.Add(New DataColumn("사용PT", GetType(String)))
                If OPT_bSIGN_IMG And m_iBizMode = 1 Then '입금
                    DT.Columns.Add(New DataColumn("서명", GetType(String)))
                    DT.Columns.Add(New DataColumn("코드", GetType(String)))
                End If

                ' The status character is dropped and one trailing vbCr is cut, so Split does not
                ' give an empty last row.
                ReadData = ReadData.Substring(1)

                If Strings.Right(ReadData, 1) = vbCr Then
                    ReadData = Strings.Left(ReadData, Len(ReadData) - 1)
                End If

                ' Rows are separated by vbCr and fields by vbTab.
                Rowstr = ReadData.Split(vbCr)


                For Ra = 0 To Rowstr.Length - 1
                    Collection = Rowstr(Ra).Split(vbTab)
                    ' The first row with fewer than five fields ends the loop, and every row after
                    ' it is skipped too.
                    If Collection.Length < 5 Then
                        Exit For
                    End If
                    DR = DT.NewRow()
                    ' Val turns empty or non-numeric text into 0, so a blank amount counts as
                    ' zero.
                    price3 = Val(IIf(IsDBNull(Collection(2)), "", Collection(2)))
                    price = Val(IIf(IsDBNull(Collection(3)), "", Collection(3)))
                    savept = Val(IIf(IsDBNull(Collection(5)), "", Collection(5)))
                    usept = Val(IIf(IsDBNull(Collection(6)), "", Collection(6)))

                    DR(0) = IIf(IsDBNull(Collection(0)), "", Collection(0))
                    DR(1) = IIf(IsDBNull(Collection(1)), "", Collection(1))
                    ' Amounts get thousands separators and up to three decimals, e.g. 12345.5
                    ' becomes "12,345.5".
                    DR(2) = Format(price3, "#,##0.###")
                    DR(3) = Format(price, "#,##0.###")
                    DR(5) = Format(savept, "#,##0.###")
                    DR(6) = Format(usept, "#,##0.###")
                    ' Type code 1 is cash, 5 card, 6 bank book and 2 bill; any other code leaves
                    ' the method column blank.
                    Select Case Val(IIf(IsDBNull(Collection(4)), "", Collection(4)))
                        Case 1
                            DR(4) = "현금"
                        Case 5
                            DR(4) = "카드"
                        Case 6
                            DR(4) = "통장"
                        Case 2
                            DR(4) = "어음"
                        Case Else
                    End Select

                    If OPT_bSIGN_IMG And m_iBizMode = 1 Then '입금

                        '-------------------------------------------------------------------------------------------------------'------------------
                        '서명이 있는 경우 (sign_nid 값이 0보다 크면) 
                        '"서명체크박스"를 화면에 표시합니다....
                        '-------------------------------------------------------------------------------------------------------''------------------
                        If Val(Collection(7)) > 0 Then
                            DR(7) = "√"
                        Else
                            DR(7) = ""
                        End If
                        ' The row code is kept in the last column alongside the signature mark.
                        DR(8) = Collection(8).ToString

                    End If

                    ' Each row adds its amount, discount and used points, but not saved points:
                    ' 10,000 + 500 + 200 adds 10,700.
                    total = total + price3 + price + usept
                    DT.Rows.Add(DR)
                Next Ra

                ' The grid is bound to a new table on each call.
                DG1.DataSource = DT
                Load_receive = DT.Rows.Count

            End If

            txtTotalm.Text = Format(total, "#,##0.###")

        Catch ex As Exception

            ' The error shows only as a message; the return value stays 0 and the total box keeps
            ' its old text.
            If m_iBizMode = 1 Then '입금
                MyMsgBox("입금내역 그리드 표시 오류", "")
            Else
                MyMsgBox("출금내역 그리드 표시 오류", "")
            End If

        End Try
    End Function




    Private Sub txtInprice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInPrice.GotFocus

        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If

        If GotNumberTextBox("입금액 입력", False, txtInPrice, enmNumPadType.INPUT_TYPE_OTHER) <> FrmNum.ResultActions.ActionNone Then
            ' When the keypad returns an action, the save point is the amount times
            ' OPT_PC_dPointPcnt percent, rounded to whole units: 15,000 at 1.5 gives 225.
            g_dSavePoint = RoundArith((Val(txtInPrice.Text) * (OPT_PC_dPointPcnt / 100)), 0)
        End If

        g_iNumPadInFocus = 0

    End Sub

    Private Sub TxtIpDC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIpDC.GotFocus

        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If

        ' Only the keypad call matters here; its result is not used.
        If GotNumberTextBox("할인액 입력", False, TxtIpDC, enmNumPadType.INPUT_TYPE_OTHER) <> FrmNum.ResultActions.ActionNone Then
        End If

        g_iNumPadInFocus = 0

    End Sub

    Private Sub TxtIpDCP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIpDCP.GotFocus

        If g_iNumPadInFocus = 1 Then
            Exit Sub
        End If

        If GotNumberTextBox("할인율 입력", False, TxtIpDCP, enmNumPadType.INPUT_TYPE_OTHER) <> FrmNum.ResultActions.ActionNone Then
        End If

        g_iNumPadInFocus = 0

    End Sub

    Private Sub CmbCashType2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCashType2.SelectedIndexChanged
        ' Cash with option ChkInputCard set to "True" narrows the combo and shows CmbCash;
        ' otherwise the combo widens and CmbCash keeps its current visibility. Widths scale by
        ' g_dMulty, e.g. 52 at 1.5 gives 78.
        If CmbCashType2.SelectedIndex = 0 Then '현금
            If GetOptionValue("ChkInputCard", "False") = "True" Then
                CmbCashType2.Width = CInt(Int(52 * g_dMulty))
                CmbCash.Visible = True
            Else
                CmbCashType2.Width = CInt(Int(160 * g_dMulty))
            End If
            CmbCard2.Visible = False
            CmbBank.Visible = False
            btnBill.Visible = False
        ElseIf CmbCashType2.SelectedIndex = 1 Then '카드
            CmbCashType2.Width = CInt(Int(52 * g_dMulty))
            CmbCard2.Visible = True
            CmbBank.Visible = False
            CmbCash.Visible = False
            btnBill.Visible = False
        ElseIf CmbCashType2.SelectedIndex = 2 Then '통장
            CmbCashType2.Width = CInt(Int(52 * g_dMulty))
            CmbCard2.Visible = False
            CmbBank.Visible = True
            CmbCash.Visible = False
            btnBill.Visible = False
        ElseIf CmbCashType2.SelectedIndex = 3 Then '어음
            CmbCashType2.Width = CInt(Int(52 * g_dMulty))
            CmbCard2.Visible = False
            CmbBank.Visible = False
            CmbCash.Visible = False
            btnBill.Visible = True
        End If

    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click

        ' Each click flips InputPanel1 between enabled and disabled.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If

    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ' 영수증: the routine of the printer chosen in FrmOption's list (option Printer).
    Private Sub BtnReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReceipt.Click
        ' Val gives 0 for a missing or non-numeric option, and 0 or any unlisted code prints
        ' nothing.
        Select Case CInt(Val(GetOptionValue("Printer", 0)))
            Case 4, 5 : AT970_Rec()
            Case 6, 7, 13, 14 : STM7100_Rec()
            Case 8, 9 : Woosim_Rec()
            Case 11, 12 : MC8800p_Rec()
            Case 15 To 18 : STM7700_Rec()
        End Select
    End Sub

    Private Sub BtnIpDCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIpDCP.Click
        Dim dcp As Double

        Dim org_price As Double

        ' The current discount is added back first, so repeated presses do not compound: 9,000 +
        ' 1,000 = 10,000; at 15 percent the discount becomes 1,500 and the amount 8,500.
        org_price = Val(txtInPrice.Text) + Val(TxtIpDC.Text)
        dcp = Val(TxtIpDCP.Text)
        TxtIpDC.Text = CStr(RoundArith(CDbl(org_price * dcp / 100), 0))
        txtInPrice.Text = CStr(org_price - CDbl(Val(TxtIpDC.Text)))

    End Sub

    ''' <summary>
    ''' pCardR needs at least nine elements in mCardR's field order; element 3 must convert with
    ''' CDbl or an exception is raised.
    ''' </summary>
    Public Sub SetCardSucc(ByVal pCardCuss As Boolean, ByVal pCardR() As String)
        mCardSucc = pCardCuss
        mCardR.sGubun = pCardR(0)
        mCardR.sDate = pCardR(1)
        mCardR.sAppNum = pCardR(2)
        mCardR.dPrice = CDbl(pCardR(3))
        mCardR.sInst = pCardR(4)
        mCardR.sCardNum = pCardR(5)
        mCardR.sAffNum = pCardR(6)
        mCardR.sCardKind = pCardR(7)
        mCardR.sCoff = pCardR(8)
    End Sub

    Private Sub btnBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBill.Click
        Dim fibi As FrmInputBillInfo = New FrmInputBillInfo
        ' The dialog opens only while the button shows its default caption. After a bill number is
        ' entered, the caption becomes that number and later clicks open nothing. An empty number
        ' leaves the caption as it is.
        If btnBill.Text = "어음 등록" Then
            fibi.ShowDialog()
            Dim temp As String = ""
            temp = fibi.GetBillNo()
            If temp <> "" Then
                btnBill.Text = temp
            End If
        End If
        fibi.Dispose()
    End Sub

    ''' <summary>
    ''' Business party details used for both the supplier and the customer sides of rcptStruct.
    ''' </summary>
    Private Structure bizStruct
        Public CompNo As String
        Public ComNm As String
        Public CeoNm As String
        Public Addr1 As String
        Public Addr2 As String
        Public TelNo1 As String
        Public UerNm As String
    End Structure

    ''' <summary>
    ''' Field order matches the index order of SetCardSucc's array.
    ''' </summary>
    Private Structure cardStruct
        Public sGubun As String
        Public sDate As String
        Public sAppNum As String
        Public dPrice As Double
        Public sInst As String
        Public sCardNum As String
        Public sAffNum As String
        Public sCardKind As String
        Public sCoff As String
    End Structure

    Private Structure payStruct
        Public payDate As String
        Public payMoney As Double
        Public DC As Double
        Public payType As String
        Public savePT As Double
        Public usePT As Double
    End Structure

    ''' <summary>
    ''' Groups a receipt: the two parties, the payment rows, the totals and the previous and last
    ''' balances.
    ''' </summary>
    Private Structure rcptStruct
        Public bizSup As bizStruct
        Public bizDmd As bizStruct
        Public row() As payStruct
        Public total As Double
        Public dctotal As Double
        Public balnPre As Double
        Public balnLast As Double
    End Structure
End Class
