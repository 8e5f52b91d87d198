Option Strict OFF
Option Explicit On 
Imports System.Windows.Forms
Imports System.Drawing.Color
Partial Public Class FrmTrade
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Builds one request from a single grid row and reports whether the server accepted it. The
	''' first line, ended by vbCr, is the header: login ID, user code, request code "025" and "1".
	''' The payload follows, tab-separated, with no tab after the last field. The result is True
	''' only when the reply's first character is "s". Any exception while building, sending or
	''' reading the reply gives False.
	''' </summary>
	Private Function DeleteList(ByVal iDRow As Integer) As Boolean
		Dim bRtn As Boolean
		Dim pNo As String
		Dim i As Integer, j As Integer
		Dim strCCode As String
		Dim strSCode As String
		Dim RecvData As String
		Dim Send_MSg As String
		Dim fRecPay As Double, fAmount As Double
		bRtn = False
		' Columns are read through the COL_ constants and the literal indexes 2 and 7. Val turns
		' non-numeric text into 0, so the amounts and the two numeric codes i and j fall back to 0
		' instead of failing.
		pNo = DGTradeSearch.Item(iDRow, COL_거래번호)
		fRecPay = Val(DGTradeSearch.Item(iDRow, 7))
		fAmount = Val(DGTradeSearch.Item(iDRow, COL_합계))
		strCCode = DGTradeSearch.Item(iDRow, COL_거래처코드)
		strSCode = DGTradeSearch.Item(iDRow, 2)
		i = Val(DGTradeSearch.Item(iDRow, COL_사업장코드))
		j = Val(DGTradeSearch.Item(iDRow, COL_창고코드))

		Try
			Send_MSg = ""
			Send_MSg = Send_MSg & g_sLogginID & vbTab & g_sUsercode & vbTab & "025" & vbTab & "1" & vbCr

			Send_MSg = Send_MSg & g_eBSG & vbTab
			Send_MSg = Send_MSg & pNo & vbTab
			Send_MSg = Send_MSg & CStr(fRecPay) & vbTab
			Send_MSg = Send_MSg & CStr(fAmount) & vbTab
			Send_MSg = Send_MSg & strCCode & vbTab
			Send_MSg = Send_MSg & strSCode & vbTab
			Send_MSg = Send_MSg & CStr(i) & vbTab
			Send_MSg = Send_MSg & CStr(j)
			RecvData = SendDataToServer(Send_MSg)

			' Only the first character of the reply decides the outcome; the rest of the reply is
			' ignored.
			If RecvData.Substring(0, 1) = "s" Then
				bRtn = True
			Else
				bRtn = False
			End If
		Catch ex As Exception
			bRtn = False
			' The failure only goes to debug output, so the caller gets False and the user sees no
			' message from here.
			System.Diagnostics.Debug.Print(Err.Description)
		End Try
		DeleteList = bRtn
	End Function

	Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
		' The array has COL_적재위치 slots, numbered 0 to COL_적재위치 - 1, so every COL_ constant used as
		' an index below must stay under that bound. Entry n pairs a fixed key with the width of
		' table-style column n + 1, because style column 0 is skipped. For example, entry 0 gets
		' "A01=" plus the width of column 1.
		Dim stRtn(COL_적재위치 - 1) As String
		stRtn(0) = "A01=" & DGTradeSearch.TableStyles(0).GridColumnStyles(0+1).Width
		stRtn(1) = "B02=" & DGTradeSearch.TableStyles(0).GridColumnStyles(1+1).Width
		stRtn(2) = "C03=" & DGTradeSearch.TableStyles(0).GridColumnStyles(2+1).Width
		stRtn(3) = "D04=" & DGTradeSearch.TableStyles(0).GridColumnStyles(3+1).Width
		stRtn(4) = "E05=" & DGTradeSearch.TableStyles(0).GridColumnStyles(4+1).Width
		stRtn(5) = "F06=" & DGTradeSearch.TableStyles(0).GridColumnStyles(5+1).Width
		stRtn(6) = "G07=" & DGTradeSearch.TableStyles(0).GridColumnStyles(6+1).Width
		stRtn(7) = "H08=" & DGTradeSearch.TableStyles(0).GridColumnStyles(7+1).Width
		stRtn(8) = "I09=" & DGTradeSearch.TableStyles(0).GridColumnStyles(8+1).Width
		stRtn(9) = "J10=" & DGTradeSearch.TableStyles(0).GridColumnStyles(9+1).Width
		stRtn(COL_부가세) = "K11=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_부가세+1).Width
		stRtn(COL_할인) = "L12=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_할인+1).Width
		stRtn(COL_합계) = "M13=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_합계+1).Width
		stRtn(COL_바코드) = "N14=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_바코드+1).Width
		stRtn(COL_거래처코드) = "O15=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_거래처코드+1).Width
		stRtn(COL_사업장코드) = "P16=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_사업장코드+1).Width
		stRtn(COL_창고코드) = "Q17=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_창고코드+1).Width
		stRtn(COL_거래번호) = "R18=" & DGTradeSearch.TableStyles(0).GridColumnStyles(COL_거래번호+1).Width
		' The key=width pairs are stored under the name "FrmTrade_Search.txt" through SetColWD.
		SetColWD("FrmTrade_Search.txt", stRtn)
	End Sub

	Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
		CopyData()
	End Sub

	''' <summary>
	''' Sends each checked line to the linked office as a new slip. First it counts the checked
	''' rows, then checks the office count, then asks for a date in FrmCopyData_Date. It refuses
	''' months at or before the BoltUpDate option and asks for confirmation. After that, each
	''' checked row is sent: a charge query, then GetLinkOCode to find the target office, then
	''' request "501" with the row's values. Successes are counted, and the grid is reloaded at the
	''' end.
	''' </summary>
	Private Sub CopyData()
		Dim i As Integer, checkCnt As Integer, RowCnt As Integer
		Dim rCCodeQtyBarcode As String
        Dim stRtn() As String
		Dim rPrice As Double, rSPrice As Double, rQty As Double, rDCRate As Double
		Dim rVATax As Double, rTPrice As Double, rRecpay As Double
		Dim rSCode, rOCode, rDecSort, rDecLvl, rGCode As String
        Dim rCCodeDate As String
        Dim rNote As String
        Dim rSlipNum As String
		Dim fm As FrmCopyData_Date
		Dim Send_Msg As String
		Dim RecvData As String
		Dim rScode_ As String

		i = 0 : checkCnt = 0
		' The check mark "√" lives in column 0. The count covers only rows 0 to m_RowCount - 2.
		For RowCnt = 0 To m_RowCount - 2
			If DGTradeSearch.Item(RowCnt, 0) = "√" Then
				checkCnt = checkCnt + 1
			End If
		Next

		If checkCnt = 0 Then
			MyMsgBox("사업장 출고 할 내역을 선택 하세요.", "")
			Exit Sub
		End If

		If m_OfficeCount <= 1 Then
			MyMsgBox("사업장의 갯수가 부족합니다.", "")
			Exit Sub
		End If

		fm = New FrmCopyData_Date
		If fm.ShowDialog() = DialogResult.Cancel Then
			Exit Sub
		End If
		' The one chosen day gives two strings: rCCodeDate in yyyy-MM-dd form as the slip date,
		' and rNote in yyMMdd form, sent later as a separate field.
		rCCodeDate = fm.DateTimePicker.Value.ToString("yyyy-MM-dd")
		rNote = fm.DateTimePicker.Value.ToString("yyMMdd")

		' Both sides are six-digit yyyyMM strings, so the string comparison follows month order. A
		' month equal to the stored value is also refused.
		If fm.DateTimePicker.Value.ToString("yyyyMM") <= GetOptValSvr("BoltUpDate", "000000") Then
			System.Windows.Forms.MessageBox.Show("마감된 월이기 때문에 전표를 변경,등록 및 삭제할 수 없습니다." & vbCrLf & "처리를 위해선 [마감해제]를 해야 합니다.")
			Exit Sub
		End If

		' Button2 makes No the default, so pressing Enter cancels the copy.
		If MessageBox.Show("선택하신 [" & checkCnt & "] 건의 매입내역을 [" & rCCodeDate & "] 일자로 사업장 출고 하시겠습니까?", _
				"사업장 출고", _
				MessageBoxButtons.YesNo, _
				MessageBoxIcon.Question, _
				MessageBoxDefaultButton.Button2) = DialogResult.No Then
			Exit Sub
		End If

		Cursor.Current = Cursors.WaitCursor
		' RowCnt now counts the rows the server accepted, for the closing message.
		RowCnt = 0
		Try
			For i = 0 To m_RowCount - 2
				If DGTradeSearch.Item(i, 0) = "√" Then
	                ' The COL_거래처코드 value is used as the customer code in every query below.
	                ' rPrice and rSPrice both take column 8. Column 9 goes to rVATax, COL_부가세 to
	                ' rTPrice and COL_합계 to rRecpay, in the order the 501 message expects.
	                rCCodeQtyBarcode = DGTradeSearch.Item(i, COL_거래처코드)
					' VB names ignore case, so rScode is the rSCode declared above. rScode_ is a
					' separate variable and holds the customer's charge value.
					rScode = DGTradeSearch.Item(i, 2)
	                rSlipNum = DGTradeSearch.Item(i, COL_거래번호)
					rQty = Val(DGTradeSearch.Item(i, 7))
					rPrice = Val(DGTradeSearch.Item(i, 8))
					rSPrice = Val(DGTradeSearch.Item(i, 8))
					rDCRate = Val(DGTradeSearch.Item(i, COL_할인))
					rVATax = Val(DGTradeSearch.Item(i, 9))
	                rTPrice = Val(DGTradeSearch.Item(i, COL_부가세))
	                rRecpay = Val(DGTradeSearch.Item(i, COL_합계))
					rOCode = DGTradeSearch.Item(i, COL_사업장코드) 'omanager.code
					rGCode = DGTradeSearch.Item(i, COL_창고코드)
					rDecSort = DGTradeSearch.Item(i, 3)
					rDecLvl = DGTradeSearch.Item(i, 4)

					'사업장별로 단가 선택방식
					Send_Msg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
					' Single quotes are doubled so the code stays inside the SQL literal. The
					' reply is a status character followed by tab-separated fields; the trimmed
					' first field becomes rScode_.
					Send_Msg = Send_Msg & " SELECT charge FROM customer WHERE code = '" & Replace(rCCodeQtyBarcode, "'", "''") & "'"
					RecvData = SendDataToServer(Send_Msg)
					' A reply starting with "e" skips the row silently, and the row is not counted
					' as done.
					If RecvData.Substring(0, 1) <> "e" Then
						RecvData = RecvData.Substring(1)
						stRtn = RecvData.Split(Chr(9))
						rScode_ = stRtn(0)
						rScode_ = rScode_.Trim()

	                    If m_OfficeCount > 1 Then
	                        ' GetLinkOCode fills the form fields m_toOCode, m_toOCCode and
	                        ' m_toOCName by reference. When it fails it shows its own message box,
	                        ' so each failing row produces one box and is skipped.
	                        If Not GetLinkOCode(rCCodeQtyBarcode, m_toOCode, m_toOCCode, m_toOCName) Then Continue For

	                        ' The field order is target office, its purchase-customer code,
	                        ' warehouse, product code, the two row values, quantity, price, VAT,
	                        ' total, discount, payment, date, charge, user, source slip number,
	                        ' note and "0". The bonus is the last field, with no tab after it.
	                        Send_Msg = g_sLogginID & vbTab & g_sUsercode & vbTab & "501" & vbTab & "2" & vbCr
	                        Send_Msg = Send_Msg & m_toOCode & vbTab
	                        Send_Msg = Send_Msg & m_toOCCode & vbTab
	                        Send_Msg = Send_Msg & CStr(rGCode) & vbTab
	                        Send_Msg = Send_Msg & rScode & vbTab
	                        Send_Msg = Send_Msg & rDecSort & vbTab
	                        Send_Msg = Send_Msg & rDecLvl & vbTab
	                        Send_Msg = Send_Msg & CStr(rQty) & vbTab
	                        Send_Msg = Send_Msg & CStr(rSPrice) & vbTab
	                        Send_Msg = Send_Msg & CStr(rVATax) & vbTab
	                        Send_Msg = Send_Msg & CStr(rTPrice) & vbTab
	                        Send_Msg = Send_Msg & CStr(rDCRate) & vbTab
	                        Send_Msg = Send_Msg & CStr(rRecpay) & vbTab
	                        Send_Msg = Send_Msg & rCCodeDate & vbTab
	                        Send_Msg = Send_Msg & rScode_ & vbTab
	                        Send_Msg = Send_Msg & g_sUsercode & vbTab
	                        Send_Msg = Send_Msg & rSlipNum & vbTab
	                        Send_Msg = Send_Msg & rNote & vbTab
	                        Send_Msg = Send_Msg & "0" & vbTab

	                        ' The option is compared as the text "True". With any other value the
	                        ' bonus field is "0".
	                        If OPT_PC_sBonusUse = "True" Then
	                            Send_Msg = Send_Msg & CStr(GetMultyBonus(rCCodeQtyBarcode, rScode, rSPrice))
	                        Else
	                            Send_Msg = Send_Msg & "0"
	                        End If

	                        RecvData = SendDataToServer(Send_Msg)

	                        ' Only a reply whose first character is not "e" counts as completed.
	                        If RecvData.Substring(0, 1) = "e" Then
	                            Continue For
	                        Else
	                            RowCnt = RowCnt + 1
	                        End If
	                    End If

						' There is a 100 ms pause after each row that reaches this point. Rows
						' left through Continue For move on without waiting.
						System.Threading.Thread.Sleep(100)
					End If
				End If
			Next
			Cursor.Current = Cursors.Default
			' For example, 5 checked rows with 2 skipped give "5건 중 3건 이 완료 되었습니다".
			MessageBox.Show(checkCnt & "건 중 " & RowCnt & "건 이 완료 되었습니다")

			Exit Sub
		Catch ex As Exception
			System.Diagnostics.Debug.Print(Err.Description)
			MyMsgBox(ex.Message, "")
			Exit Sub
		Finally
			' Finally also runs after the Exit Sub in Try or Catch, so the grid is reloaded for
			' txtCCode.Text whether the copy succeeded or failed. The early exits before Try do
			' not reload it.
			Cursor.Current = Cursors.Default
			Refresh_Trader(txtCCode.Text)
		End Try
	End Sub

	''' <summary>
	''' Asks the server for the number of office rows and returns Val of the first reply field. An
	''' "e" reply shows a message and returns 0.
	''' </summary>
	Public Function GetOfficeCount() As Integer
		Dim RecvData As String
		Dim stRtn() As String
		Dim Send_Msg As String
		GetOfficeCount = 0

		Send_Msg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr

		Send_Msg = Send_Msg & "SELECT COUNT(*) FROM office"
		RecvData = SendDataToServer(Send_Msg)
		If RecvData.Substring(0, 1) <> "e" Then
			RecvData = RecvData.Substring(1)
			stRtn = RecvData.Split(Chr(9))
			If stRtn.Length > 0 Then
				GetOfficeCount = Val(stRtn(0))
			End If
		Else
			MyMsgBox("통신 상태가 좋지 못합니다.", "")
			Cursor.Current = Cursors.Default
			Exit Function
		End If
	End Function

    '사업장의 사업장-거래처 설정으로부터 대상사업장을 얻고,
    '대상사업장과 본사업장 사이의 사업장-거래처 설정으로부터 대상사업장의 매입처 코드와 이름을 얻는다
    Public Function GetLinkOCode(ByVal sCCode As String, ByRef nToOCode As Integer, _
                                ByRef rCCode As String, ByRef rCName As String) As Boolean
        ' Looks up the link in two steps. The first query finds the target office linked from this
        ' office (g_nOcode) for this customer, whose part is 2 or 0. The second finds the reverse
        ' link from that office back to this one, whose customer part is 2 or 1, and returns its
        ' code and name. The function returns True only when the second query succeeds. If the
        ' second query fails, a warning is shown and nToOCode is reset to 0. If the first fails,
        ' rCCode and rCName are left unchanged.
        Dim RecvData As String
        Dim stRtn() As String
        Dim Send_Msg As String
        Dim sWarning As String

        Send_Msg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr
        Send_Msg = Send_Msg & " SELECT l.ocode_to"
        Send_Msg = Send_Msg & " FROM ocustlink AS l"
        Send_Msg = Send_Msg & " INNER JOIN customer AS c ON l.ccode = c.code"
        Send_Msg = Send_Msg & " WHERE l.ocode_from = " & g_nOcode & " AND l.ccode = '" & Replace(sCCode, "'", "''") & "'"
        Send_Msg = Send_Msg & " AND (c.part = 2 OR c.part = 0)"

        GetLinkOCode = False

        RecvData = SendDataToServer(Send_Msg)

        If RecvData.Substring(0, 1) <> "e" Then
            RecvData = RecvData.Substring(1)
            stRtn = RecvData.Split(Chr(9))

            ' Only the first field of the first reply is used as the target office number.
            nToOCode = Val(stRtn(0))

            Send_Msg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
            Send_Msg = Send_Msg & "SELECT k.ccode, c.compname FROM ocustlink AS k, customer AS c"
            Send_Msg = Send_Msg & " WHERE c.code = k.ccode"
            Send_Msg = Send_Msg & " AND ocode_from = " & nToOCode
            Send_Msg = Send_Msg & " AND ocode_to = " & g_nOcode
            Send_Msg = Send_Msg & " AND (c.part = 2 OR c.part = 1)"

            RecvData = SendDataToServer(Send_Msg)

            If RecvData.Substring(0, 1) <> "e" Then
                RecvData = RecvData.Substring(1)
                stRtn = RecvData.Split(Chr(9))
                ' Only the first two fields of the reply are used, as code and name.
                rCCode = stRtn(0)
                rCName = stRtn(1)

                GetLinkOCode = True
            Else
                sWarning = ""
                sWarning = sWarning & "상대 사업장에 사업장-거래처연결 설정이 되어 있지 않거나," & vbCrLf & vbCrLf
                sWarning = sWarning & "매입처, 매출처의 관계가 상반되게 설정이 되어 있지 않아서," & vbCrLf & vbCrLf
                sWarning = sWarning & "사업장 입출고를 사용할 수 없습니다."
                MessageBox.Show(sWarning)

                nToOCode = 0
            End If
        Else
            MyMsgBox("통신 상태가 좋지 못합니다.", "")
            Cursor.Current = Cursors.Default
        End If
    End Function

    '****************************************************************************************
    '* GetMultyBonus 함수
    '* 인수: CCode - 거래처 코드
    '*       PCode - 제품 코드
    '*       fPrice - 단가
    '* 용도: 다중 보너스를 계산한다
    '* 구현코드:
    '*   1. SQL을 실행하여 해당 거래처에 설정된 보너스 품목에 대한 정보(단가, 단가유형)를 가져온다
    '*   2. if (단가유형 == 0) then 보너스 = 단가
    '*   3. if (단가유형 == 1) then 보너스 = 입력 단가 + 추가 단가
    '*   4. if (단가유형 == 2) then 보너스 = 입력 단가 * 단가 / 100
    '****************************************************************************************
    Public Function GetMultyBonus(ByVal CCode As String, ByVal PCode As String, ByVal fPrice As Double) As Double
        ' The price type is matched as the text "0", "1" or "2"; any other type leaves fBonus at
        ' 0. As a worked case, type 2 with a stored value of 10 and fPrice 1500 passes 150 to
        ' RoundArith with 2 decimals. Type 1 with 200 and fPrice 1500 gives 1700.
        Dim fBonus As Double
        Dim stRtn() As String
        Dim Send_Msg As String
        Dim RecvData As String

        GetMultyBonus = 0

        Send_Msg = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
        Send_Msg = Send_Msg & " SELECT m.price, m.pricetype"
        Send_Msg = Send_Msg & " FROM (multy_bonus AS m INNER JOIN bouns_list AS l ON l.code = m.pseq)"
        Send_Msg = Send_Msg & " INNER JOIN customer AS c ON c.bonuscode = l.code"
        Send_Msg = Send_Msg & " WHERE c.code = '" & Replace(CCode, "'", "''") & "'"
        Send_Msg = Send_Msg & " AND m.pcode = '" & Replace(PCode, "'", "''") & "'"
        RecvData = SendDataToServer(Send_Msg)
        '참조 RecvData
        ' 보너스가격(줄이동탭구분자)단가유형
        ' 20200  1
        If RecvData.Substring(0, 1) <> "e" Then
            RecvData = RecvData.Substring(1)
            stRtn = RecvData.Split(Chr(9))
            Select Case stRtn(1)  '단가유형
                Case CStr(0) : fBonus = Val(stRtn(0))
                Case CStr(1) : fBonus = fPrice + Val(stRtn(0))
                Case CStr(2) : fBonus = RoundArith((fPrice * Val(stRtn(0))) / 100, 2)
            End Select
        Else
            fBonus = 0
        End If

        GetMultyBonus = fBonus
    End Function

    Private Sub chkOrderClsCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOrderClsCode.Click
        ' Ticking or clearing the box reloads the grid for the current customer code.
        Refresh_Trader(txtCCode.Text)
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click, MenuItem3.Click
        Me.Close()
    End Sub

    ' 기초관리 / 등록관리 / 처리내역: this screen closes and the chosen one opens, as FrmInput's menus do.
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim infoForm As New FrmInfo
        infoForm.Show()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim inputForm As New FrmInput
        inputForm.Show()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Close()
        Cursor.Current = Cursors.WaitCursor
        Dim tradeInfoForm As New FrmTradeInfo
        tradeInfoForm.Show()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Each click flips InputPanel1 between enabled and disabled.
        InputPanel1.Enabled = Not InputPanel1.Enabled
    End Sub

    Private Sub BtnTxtClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTxtClear2.Click
        txtCName.Text = ""
        txtCCode.Text = ""
        ' Focus returns to the name box so a new search can be typed at once.
        txtCName.Focus()
    End Sub

    ' 매입/매출 switch: the rows found for the other side go; 사업장출고 (MenuItem8) copies 매입 rows.
    Private Sub CmbGubun_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGubun.SelectedIndexChanged
        ' With m_RowCount at 0, the row loops elsewhere run zero times and DGTradeSearch_Click
        ' exits early. MenuItem8 is enabled only for index 0.
        m_RowCount = 0
        If DGTradeSearch.DataSource IsNot Nothing Then CType(DGTradeSearch.DataSource, DataTable).Clear()
        MenuItem8.Enabled = (CmbGubun.SelectedIndex = 0)
    End Sub

    ' Rows 0 to m_RowCount - 2 are lines; the last row is the total.
    Private Sub BtnChk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChk.Click
        ' Each line's mark is inverted on its own, so a partly checked grid flips rather than
        ' becoming all checked. With m_RowCount at 0 or 1 the loop does not run.
        For i As Integer = 0 To m_RowCount - 2
            DGTradeSearch(i, COL_선택) = IIf(DGTradeSearch(i, COL_선택).ToString = "√", "", "√")
        Next
    End Sub

    Private Sub DGTradeSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGTradeSearch.Click
        ' A toggle needs at least one line plus the total row. Only clicks in the COL_선택 column of
        ' a line row toggle the mark.
        If m_RowCount < 2 Then Exit Sub
        Dim nRow As Integer = DGTradeSearch.CurrentCell.RowNumber
        If DGTradeSearch.CurrentCell.ColumnNumber <> COL_선택 OrElse nRow < 0 OrElse nRow > m_RowCount - 2 Then Exit Sub
        DGTradeSearch(nRow, COL_선택) = IIf(DGTradeSearch(nRow, COL_선택).ToString = "√", "", "√")
    End Sub

    ' 영수증: the checked lines, in the layout of the chosen printer (FrmOption's printer list).
    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        Dim bChecked As Boolean = False
        For i As Integer = 0 To m_RowCount - 2
            If DGTradeSearch(i, COL_선택).ToString = "√" Then bChecked = True
        Next
        If Not bChecked Then
            MyMsgBox("출력할 내역을 선택 하세요.", "")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' The Printer option defaults to 0. Some numbers share one routine, and a number not
        ' listed prints nothing while still restoring the cursor.
        Select Case CInt(Val(GetOptionValue("Printer", 0)))
            Case 0 : Blue_print()
            Case 1, 10 : Blue_Print1300_Big()
            Case 2 : Blue_Print1300_Box()
            Case 3 : Blue_Print1300_Box_2Line()
            Case 4, 5 : Prt_AT970()
            Case 6, 13 : Prt_STM7100()
            Case 7, 14 : Prt_STM7100_Out()
            Case 8 : Prt_Woosim()
            Case 9 : Prt_Woosim_Out()
            Case 11 : Prt_MC8800p()
            Case 12 : Prt_MC8800p_Out()
            Case 15 : Prt_STM7700()
            Case 16 : Prt_STM7700_Big()
            Case 17 : Prt_STM7700_Box()
            Case 18 : Prt_STM7700_2Line()
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is one-shot: its first tick hides PnlSelect and stops the timer.
        PnlSelect.Visible = False
        Timer1.Enabled = False
    End Sub
End Class
