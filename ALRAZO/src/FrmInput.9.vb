' Part of the entry form that builds a slip of product lines in a local data table shown in the
' DGTrade grid. Price lookups send a tab-separated header line and a SQL query through
' SendDataToServer; a reply starting with "e" is an error, a bare "s" is no result, and otherwise
' the first character is stripped before the fields are split. Resave either merges a product into
' an existing line through IntProCheck or builds a new row, using GetCalcVat and GetVATType for
' supply and VAT, then saves locally and restyles the grid. The price loaders leave m_dSpePrice,
' m_dDajungPrice and m_sSpeBigo set, and Resave reads them to decide the special-price flag and
' note. FindOrder and OrderSell_Save pull the detail lines of chosen orders and feed each one
' through Resave, then refresh the totals with IntTotal.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

Partial Public Class FrmInput
	Inherits System.Windows.Forms.Form
	
	'상세 출고
	Private Const COL_E특별단가적용 As Integer = 14
	''' <summary>
	''' Column indexes in a detail row: 14 holds the special-price flag "1" or "0" written by
	''' Resave, and 15 holds the special-price note.
	''' </summary>
	Private Const COL_E특별단가비고 As Integer = 15
	'입출고전표 시리얼관리용
	Private Const COL_E시리얼코드 As Integer = 21

	''' <summary>
	''' Returns True, and sets dPrice and m_dDajungPrice, only when the multi-price option is on, a
	''' server row exists and the final price is non-zero. Price type in field 4 is 0 for a fixed
	''' price, 1 for base plus amount, and 2 for a percentage of base. For example, base 1000 with
	''' amount 90 gives 90 for type 0, 1090 for type 1 and 900 for type 2.
	''' </summary>
	Private Function Load_SetMultyPrice(ByVal sPcode As String, ByVal sCcode As String, ByRef dPrice As Double) As Boolean
		Dim dBasePrice As Double
		Dim lPart As Long
		Dim bResult As Boolean

		Dim sResult As String
		Dim sSQL As String

		Dim ss() As String

		Dim lPseq As Long
		Dim dFinalPrice As Double
		Dim s As String

		Try
			bResult = False
			If OPT_UseMultyPrice = "False" Then GoTo Err_Exit
			'다중단가를 사용할경우
			'상품기본단가 얻기
			If OPT_PC_nDanBase = "0" Then
				dBasePrice = Val(g_Product.GetData(sPcode, enmProductFields.BuyPrice))
			ElseIf OPT_PC_nDanBase = "1" Then 
				dBasePrice = Val(g_Product.GetData(sPcode, enmProductFields.SalePrice))
			ElseIf OPT_PC_nDanBase = "2" Then 
				dBasePrice = Val(g_Product.GetData(sPcode, enmProductFields.BasePrice))
			End If
			'다중단가번호 얻기
			lPseq = Val(g_Customer.GetData(sCcode, enmCustomerFields.MultyPriceNo))
			' The part number depends on the slip kind: selection 0 takes 1 only when cbDate is on
			' its first item, selection 1 takes 0 and selection 2 takes 1. Any other index leaves
			' lPart at its default of 0.
			Select Case i_cbWhere.SelectedIndex
				Case 0
					If cbDate.SelectedIndex = 0 Then
						lPart = 1
					Else
						lPart = 0
					End If
				Case 1 : lPart = 0
					'매출전표
				Case 2 : lPart = 1
			End Select
			
			'다중단가 얻기
			s = ""
			' The header fields, then a CR, come before the SQL text. Every query in this file
			' uses this layout, and only the fourth field differs.
			s = s & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr
			sSQL = s & "SELECT pcode, part, pseq, price, pricetype "
			sSQL = sSQL & " FROM multy_price "
			sSQL = sSQL & " WHERE pcode = '" & Replace(sPcode, "'", "''") & "'"
			sSQL = sSQL & " AND part = " & lPart
			sSQL = sSQL & " AND pseq = " & lPseq
			sSQL = sSQL & " AND ocode = " & g_nOcode
			sResult = SendDataToServer(sSQL)
			' Only the first returned row is read. An empty reply makes Substring throw, which
			' lands in the Catch, shows the message and returns False.
			If sResult <> "s" AndAlso sResult.Substring(0, 1) <> "e" Then
				sResult = sResult.Substring(1)
				ss = sResult.Split(vbTab)
				If Val(ss(4)) = 0 Then
					dFinalPrice = Val(ss(3))
				ElseIf Val(ss(4)) = 1 Then 
					dFinalPrice = dBasePrice + Val(ss(3))
				ElseIf Val(ss(4)) = 2 Then 
					dFinalPrice = RoundArith(dBasePrice * (Val(ss(3)) / 100), 0)
				End If
				' With OPT_PC_nTypeWonIgnore set, fixed prices (type 0) skip rounding. Types 1 and
				' 2 are always passed to the rounding helper chosen by OPT_PC_nTypeWon, with
				' OPT_PC_nTypeWonRnd digits, and case 0 leaves the price as it is.
				If OPT_PC_nTypeWonIgnore = 0 OrElse ss(4) <> 0 Then
					Select Case OPT_PC_nTypeWon
						Case 0
						Case 1 '버림 (내림)
							dFinalPrice = RoundArith(dFinalPrice, OPT_PC_nTypeWonRnd)
						Case 2 '올림
							dFinalPrice = RoundRaiseArith(dFinalPrice, OPT_PC_nTypeWonRnd)
						Case 3 '반올림
							dFinalPrice = RoundDownArith(dFinalPrice, OPT_PC_nTypeWonRnd)
					End Select
				End If
				' A zero result exits with False and leaves dPrice and m_dDajungPrice untouched.
				If Val(dFinalPrice) = 0 Then GoTo Err_Exit
				dPrice = dFinalPrice
				m_dDajungPrice = dFinalPrice
				bResult = True
			End If
		Catch ex As Exception
			MyMsgBox("다중단가계산오류", "")
		End Try
Err_Exit: 
		Load_SetMultyPrice = bResult
	End Function

	''' <summary>
	''' Looks up a special price for this product, customer and part (iBuySaleGubun). When it
	''' applies, the method writes it to dPrice and m_dSpePrice and returns True.
	''' </summary>
	Private Function Load_SetSpecialPrice(ByVal iBuySaleGubun As Integer, ByVal sPcode As String, ByVal sCcode As String, ByRef dPrice As Double) As Boolean
		Dim sSQL As String
		Dim s_value As String
		Dim ss() As String
		Dim sss() As String
		Dim cnt As Integer
		Dim bResult As Boolean
		
		
		sSQL = ""
		s_value = ""
		ss = Nothing
		sss = Nothing
		cnt = 0
		bResult = False
		
		Try
			If Val(OPT_PC_sSpcPriceUse) = 0 Then GoTo Err_Exit
			
			'특별단가를 사용할경우
			'특정단가 얻기
			
			sSQL = ""
			Dim s As String
			s = ""
			s = s & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & vbCr
			sSQL = s & "SELECT amount, pcode, edate, sdate, bigo "
			sSQL = sSQL & " FROM special_price "
			sSQL = sSQL & " WHERE pcode = '" & Replace(sPcode, "'", "''") & "' "
			sSQL = sSQL & " AND ccode = '" & Replace(sCcode, "'", "''") & "'"
			sSQL = sSQL & " AND part = " & iBuySaleGubun
			
			s_value = SendDataToServer(sSQL)
			' On an "e" reply, ss stays Nothing, but bResult is False, so the note lookup below
			' never indexes it.
			If s_value <> "s" Then
				If s_value.Substring(0, 1) <> "e" Then
					s_value = s_value.Substring(1)
					ss = s_value.Split(vbTab)
					' An empty end date (field 2) means the price never expires.
					If ss(2) = "" Then
						dPrice = Val(ss(0))
						m_dSpePrice = Val(ss(0))
						bResult = True
					Else
						' Compares the end date and today as yyyy-MM-dd text, which orders the
						' same way as the dates. A price whose end date is today still applies,
						' and one that ended yesterday does not.
						If ss(2) >= Format(Now, "yyyy-MM-dd") Then
							dPrice = Val(ss(0))
							m_dSpePrice = Val(ss(0))
							bResult = True
						Else
							bResult = False
						End If
					End If
				Else
					bResult = False
				End If
				
				' The note in field 4 is kept only when the price applied and OPT_PC_bSepBigo is
				' on. Resave later appends CmbBigo to it.
				If OPT_PC_bSepBigo = True Then
					If bResult Then
						m_sSpeBigo = ss(4).ToString
					End If
				End If
				
			End If
		Catch ex As Exception
			MyMsgBox(ex.Message, "")
		End Try
Err_Exit: 
		Load_SetSpecialPrice = bResult
	End Function

	''' <summary>
	''' Adds one product line to xDataTable. When IntProCheck has already merged the product into an
	''' existing line, it only saves locally and restyles the grid.
	''' </summary>
	Private Sub Resave(ByVal dBoxQnt As Double, ByVal dQnt As Double, ByVal sPcode As String, _
					   ByVal sPname As String, ByVal dDC As Double, ByVal dPrice As Double, _
					   ByVal sCcode As String, ByVal sCname As String, ByVal sPnorm As String, _
					   Optional ByVal bSet As Boolean = False, _
					   Optional ByVal iProdSetType As Integer = 0)

		Dim TotDc As Double
		Dim dPackQnt As Double
		Dim pQnt As Double
		Dim nSCode As Integer
		Dim Dr As DataRow
		Dim TotTax As Double
		Dim VatPrice As Double
		Dim cQnt As Double
		Dim SpecialF As String
		Dim sPcodebarCode As String
		Dim SpePriceSave As Boolean
		
		SpecialF = "0"
		m_CurrentIndex = 0
		
		Dim Pos As Integer
		' The storage code is the number before the first space of the combo text. For example, "3
		' Main" gives Left "3 ", and Val returns 3. Text with no space gives Pos 0 and code 0.
		Pos = InStr(CStr(cbStorage.SelectedItem), " ", CompareMethod.Binary)
		nSCode = Val(Microsoft.VisualBasic.Left(CStr(cbStorage.SelectedItem), Pos))
		
		' The jump skips the row building but still reaches the local save and restyle at
		' ForNextDetail.
		If IntProCheck(sPcode, dBoxQnt, dQnt, sCcode) Then GoTo ForNextDetail
		
		dPackQnt = Val(g_Product.GetData(sPcode, enmProductFields.PackQnt))
		sPcodebarCode = g_Product.GetData(sPcode, enmProductFields.bcode)
		' Total pieces are boxes times pack size plus loose pieces. For example, 2 boxes of 12
		' plus 5 pieces gives 29.
		pQnt = dBoxQnt * dPackQnt + dQnt
		' Discount total by option pair. Kind 0 with mode 0 takes dDC as the whole discount. Kind
		' 0 with another mode takes TxtDC as a rate on price times quantity, so price 1000, 29
		' pieces and 10 give 2900. Kind 1 with mode 0 multiplies dDC per piece. Kind 1 with
		' another mode takes the rate per piece. Other kinds leave 0.
		If OPT_DCKind = 0 Then 'dc율
			If SelectDCGubun_Opt = 0 Then 'dc율
				TotDc = dDC
			Else 'dc금액
				TotDc = RoundArith(dPrice * pQnt * (RoundArith(Val(TxtDC.Text), 0) / 100), OPT_PC_nWonDecNum)
			End If
		ElseIf OPT_DCKind = 1 Then 'dc금액
			If SelectDCGubun_Opt = 0 Then 'dc금액
				TotDc = pQnt * dDC
			Else 'dc율
				TotDc = RoundArith(pQnt * (dPrice * (RoundArith(Val(TxtDC.Text), 0) / 100)), OPT_PC_nWonDecNum)
			End If
		End If
		
		Dim lRetQty As Long
		' The stock check runs only for selection 2 with the option on and a positive quantity.
		' Declining the prompt leaves Resave before anything is added or saved.
		If i_cbWhere.SelectedIndex = 2 Then
			If OPT_StockMsg = "True" AndAlso pQnt > 0 Then
				lRetQty = Val(GetSQLScalaSvr("invn_real", "qnt", "pcode = '" & Replace(sPcode, "'", "''") & "' AND scode = " & nSCode & " AND ocode = " & g_nOcode))
				If lRetQty < pQnt Then
					If Not (MyYesNoMsgBox("재고가 부족합니다. 그래도 처리하시겠습니까?", "재고부족")) Then Exit Sub
				End If
			End If
		End If
		
		' The reference price is m_dSpePrice if non-zero, else m_dDajungPrice if non-zero, else
		' m_dBasicPrice. A price that differs from the reference raises the flag, but an
		' m_sOldPrice equal to the reference clears it again. Set items never get the flag.
		If OPT_MakeSPrice = "True" Then
			If bSet = False Then
				SpePriceSave = 0
				If m_dSpePrice <> 0 Then
					If dPrice <> m_dSpePrice Then
						SpePriceSave = 1
					End If
					
					If m_sOldPrice <> "" Then
						If CDbl(m_sOldPrice) = m_dSpePrice Then
							SpePriceSave = 0
						End If
					End If
				Else
					If m_dDajungPrice <> 0 Then
						If dPrice <> m_dDajungPrice Then
							SpePriceSave = 1
						End If
						
						If m_sOldPrice <> "" Then
							If CDbl(m_sOldPrice) = m_dDajungPrice Then
								SpePriceSave = 0
							End If
						End If
					Else
						If dPrice <> m_dBasicPrice Then
							SpePriceSave = 1
						End If
						
						If m_sOldPrice <> "" Then
							If CDbl(m_sOldPrice) = m_dBasicPrice Then
								SpePriceSave = 0
							End If
						End If
					End If
				End If
				
				If OPT_ChkNoSprice = "True" Then
					If dPrice = 0 Then
						SpePriceSave = 0
					End If
				End If
				
				If SpePriceSave Then
					If OPT_SpriceMsg = "True" Then
						If MyYesNoMsgBox("특별 단가로 지정 하시겠습니까?", "특별단가") Then
							SpecialF = "1"
						End If
					Else
						SpecialF = "1"
					End If
				End If
			End If
		End If
		
		' Total is supply plus VAT minus discount. For example, VAT type 1 on 11000 gives supply
		' 10000 and VAT 1000, and a discount of 500 leaves 10500.
		GetCalcVat(sCcode, sPcode, pQnt, dPrice, cQnt, VatPrice)
		TotTax = cQnt + VatPrice - TotDc
		Dr = xDataTable.NewRow
		Dr.Item(0) = ""
		Dr.Item(1) = sCname
		Dr.Item(2) = sPname
		Dr.Item(3) = sPnorm
		Dr.Item(4) = dBoxQnt
		Dr.Item(5) = dQnt
		Dr.Item(6) = pQnt
		Dr.Item(7) = dPrice
		' Columns 8 and 9 mean different things by slip kind. Selection 0 stores today and
		' dtPDate; the others store the storage code and today.
		If i_cbWhere.SelectedIndex = 0 Then
			Dr.Item(8) = Format(Today, "yyyy-MM-dd")
			Dr.Item(9) = Format(dtPDate.Value, "yyyy-MM-dd")
		Else
			Dr.Item(8) = nSCode.ToString()
			Dr.Item(9) = Format(Today, "yyyy-MM-dd")
		End If
		Dr.Item(COL_E거래처코드) = sCcode
		Dr.Item(COL_E상품코드) = sPcode
		' This column serves two uses. In selection 0 it holds "1" for an order slip and "0"
		' otherwise; in other selections it holds the discount amount, which IntProCheck adds to
		' and subtracts from the total.
		If i_cbWhere.SelectedIndex = 0 Then
			If g_eOrder = enmSuBalGubun.SBG_수주 Then '수주전표일 경우 1 반품전표의 경우 0
				Dr.Item(COL_E할일액_수발주구분) = "1"
			Else
				Dr.Item(COL_E할일액_수발주구분) = "0"
			End If
		Else
			Dr.Item(COL_E할일액_수발주구분) = TotDc
		End If
		Dr.Item(COL_E바코드) = sPcodebarCode
		Dr.Item(COL_E특별단가적용) = SpecialF
		'특별단가 비고
		If i_cbWhere.SelectedIndex = 2 Then
			' The special note and the CmbBigo text are joined with "/". CRs are then removed and
			' trailing spaces trimmed before the note is stored.
			If m_sSpeBigo <> "" And CmbBigo.Text <> "" Then
				m_sSpeBigo = m_sSpeBigo & "/" & CmbBigo.Text
			ElseIf m_sSpeBigo = "" And CmbBigo.Text <> "" Then
				m_sSpeBigo = CmbBigo.Text
			End If
		End If

		Dr.Item(COL_E특별단가비고) = RTrim(Replace(m_sSpeBigo, vbCr, ""))

		Dr.Item(COL_E셋트상품셋트명처리) = iProdSetType
		Dr.Item(COL_E합계액) = TotTax
		Dr.Item(COL_E공급가액) = cQnt
		Dr.Item(COL_E부가세) = VatPrice
		'메모
		If i_cbWhere.SelectedIndex = 2 Then
			Dr.Item(COL_E비고) = CmbBigo.Text
		End If
		'입출고전표 시리얼관리용
		Dr.Item(COL_E시리얼코드) = serialCode
		xDataTable.Rows.Add(Dr)
		' m_CurrentIndex points at the new last row. On the merge path it is the merged row, and
		' it is reset to 0 at the start.
		m_CurrentIndex = xDataTable.Rows.Count - 1
		
ForNextDetail: 
		SaveLoclaFileD()
		
		CreateStyleTrader(DGTrade)
	End Sub
	
	''' <summary>
	''' Splits quantity times price, rounded to OPT_PC_nWonDecNum, into supply and VAT. Type 1
	''' treats the total as including VAT, so 11000 gives 10000 and 1000. Type 2 adds 10%, so 10000
	''' gives VAT 1000. Other types, or an exception, leave both outputs as passed in.
	''' </summary>
	Public Sub GetCalcVat(ByVal cCode As String, ByVal pCode As String, ByVal qnt As Double, _
						  ByVal Price As Double, ByRef OutGong As Double, ByRef OutVAT As Double)
		
		Dim BeforeTotal As Double
		Dim VatType As Integer
		
		Try
			BeforeTotal = RoundArith(qnt * Price, OPT_PC_nWonDecNum)
			VatType = GetVATType(cCode, pCode)
			'pCode에 따라 부가세처리
			Select Case VatType
				Case 0 'VAT 0
					OutGong = BeforeTotal
					OutVAT = 0
				Case 1 ' VAT 별도 10% 아웃
					OutGong = RoundArith((BeforeTotal / 1.1), 0)
					OutVAT = BeforeTotal - OutGong
				Case 2 ' VAT 10%
					OutGong = BeforeTotal
					OutVAT = RoundArith((BeforeTotal * 0.1), 0)
				Case Else
			End Select
		Catch ex As Exception
		End Try
	End Sub
	
	''' <summary>
	''' A product with tax mode 0 gives type 0, except code "000000", which skips that test.
	''' Otherwise the customer's tax mode decides, and any error gives 0.
	''' </summary>
	Public Function GetVATType(ByVal CCode As String, ByVal pcode As String) As Integer
		Dim cVatFlag As Integer
		
		GetVATType = 0
		Try
			' 부가세 영세 0% , 과세 10% 적용(봉사료 적용)
			If pcode <> "000000" AndAlso Val(g_Product.GetData(pcode, enmProductFields.Taxmode)) = 0 Then
				GetVATType = 0
				Exit Function
			End If
			cVatFlag = CType(Val(g_Customer.GetData(CCode, enmCustomerFields.Taxmode)), Integer)
			
			GetVATType = cVatFlag
		Catch ex As Exception
			
			GetVATType = 0
		End Try
	End Function
	
	'이미 리스트에 물건이 존재하는 경우
	Private Function IntProCheck(ByVal sPcode As String, ByVal iBoxqnt As Double, ByVal iQnt As Double, ByVal sCcode As String) As Boolean
		
		Dim nPackQnt As Integer
		Dim Jcnt As Integer
		Dim Pcode As String
		Dim RsData As Boolean
		Dim dSupply As Double ' 부가세 처리
		Dim dSurtax As Double ' 부가세 처리
		
		RsData = False
		' With accumulation turned off, every entry becomes its own row.
		If OPT_Accumulation = "False" Then
			GoTo ForLopEnd
		End If
		Try
			' Loops over the table's row count but reads and writes DGTrade cells by the same
			' index, so grid rows must follow table order. Only the first matching product is
			' merged.
			For Jcnt = 0 To xDataTable.Rows.Count - 1
				Pcode = DGTrade.Item(Jcnt, COL_E상품코드).ToString
				If Pcode = sPcode Then
					' The TxtDC value is added to column 12 as typed, not converted from a rate. In
					' selection 0 the column holds the order or return flag and is left as it is.
					If Val(TxtDC.Text) <> 0 AndAlso i_cbWhere.SelectedIndex <> 0 Then
						DGTrade.Item(Jcnt, COL_E할일액_수발주구분) = Val(DGTrade.Item(Jcnt, COL_E할일액_수발주구분)) + Val(TxtDC.Text)
					End If
					If iBoxqnt <> 0 Then
						' Box and loose counts add separately, so 1 box plus 3 pieces added to 2
						' boxes and 5 pieces gives 3 boxes and 8 pieces.
						DGTrade.Item(Jcnt, 4) = Val(DGTrade.Item(Jcnt, 4)) + iBoxqnt
					End If
					
					If iQnt <> 0 Then
						DGTrade.Item(Jcnt, 5) = Val(DGTrade.Item(Jcnt, 5)) + iQnt
					End If
					'박스 계산
					nPackQnt = Val(g_Product.GetData(sPcode, enmProductFields.PackQnt))
					DGTrade.Item(Jcnt, 6) = DGTrade.Item(Jcnt, 4) * nPackQnt + Val(DGTrade.Item(Jcnt, 5))
					' VAT is recomputed with the price already in column 7 of the row, not with
					' any new price.
					GetCalcVat(sCcode, sPcode, Val(DGTrade.Item(Jcnt, 6)), Val(DGTrade.Item(Jcnt, 7)), dSupply, dSurtax)
					DGTrade.Item(Jcnt, COL_E공급가액) = dSupply.ToString
					DGTrade.Item(Jcnt, COL_E부가세) = dSurtax.ToString
					' Supply plus VAT is rounded to whole units, then the accumulated discount is
					' subtracted (outside selection 0).
					DGTrade.Item(Jcnt, COL_E합계액) = RoundArith(dSupply + dSurtax, 0) - IIf(i_cbWhere.SelectedIndex = 0, 0, Val(DGTrade.Item(Jcnt, COL_E할일액_수발주구분)))
					DGTrade.Item(Jcnt, COL_E시리얼코드) = DGTrade.Item(Jcnt, COL_E시리얼코드).ToString & "," & serialCode

					'합산 적용
					RsData = True
					m_CurrentIndex = Jcnt
					GoTo ForLopEnd
				End If
			Next 
		Catch exc As Exception
			MyMsgBox(exc.Message, "")
			' Setting 0 returns False, so after an error Resave adds a new row instead.
			RsData = 0
		End Try
ForLopEnd: 
		
		IntProCheck = RsData
	End Function
	
	'합  계
	Private Sub IntTotal(ByVal RowCount As Integer)
		Dim TotalPrice As Double
		Dim nBoxTot, nQntTot As Double
		Dim TotPic, TotBox As Double
		Dim TotalQnt As Double
		Dim i As Integer
		
		TotalQnt = 0
		TotalPrice = 0
		nBoxTot = 0
		nQntTot = 0
		TotBox = 0
		TotPic = 0
		
		' With no visible rows, all four totals show 0 and RowCount is ignored.
		If DGTrade.VisibleRowCount = 0 Then
			TxtTotal.Text = CStr(0)
			TxtTotQty.Text = "0"
			txtTotBox.Text = "0"
			txtTotPic.Text = "0"
			Exit Sub
		End If
		
		Try
			' Sums the first RowCount rows: totals, total pieces, boxes and loose pieces. Each is
			' shown with thousands separators and up to three decimals.
			For i = 0 To RowCount - 1
				TotalPrice = TotalPrice + Val(DGTrade.Item(i, COL_E합계액).ToString)
				TotalQnt = TotalQnt + Val(DGTrade.Item(i, 6).ToString)
				nBoxTot = nBoxTot + Val(DGTrade.Item(i, 4).ToString)
				nQntTot = nQntTot + Val(DGTrade.Item(i, 5).ToString)
			Next 
			TxtTotal.Text = Format(TotalPrice, "#,##0.###")
			TxtTotQty.Text = Format(TotalQnt, "#,##0.###")
			txtTotBox.Text = Format(nBoxTot, "#,##0.###")
			txtTotPic.Text = Format(nQntTot, "#,##0.###")
		Catch exc As Exception
			MyMsgBox(exc.Message, "")
		End Try
		
	End Sub
	
	Private Sub MesaageSave()
		Try
			' The position scales with g_dMulty, so a factor of 2 places the panel at (100, 228).
			PnlSave.Location = New System.Drawing.Point(Int(50 * g_dMulty), Int(114 * g_dMulty))
			PnlSave.Visible = True
			Timer1.Interval = g_nTimerTime
			Timer1.Enabled = True
		Catch ex As Exception
			MyMsgBox(ex.Message, "")
		End Try
	End Sub
	
	Private Sub FrmInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.Up Then
		End If
		If e.KeyCode = System.Windows.Forms.Keys.Down Then
		End If
		If e.KeyCode = System.Windows.Forms.Keys.Left Then
		End If
		If e.KeyCode = System.Windows.Forms.Keys.Right Then
		End If
		If e.KeyCode = System.Windows.Forms.Keys.Enter Then
		End If
	End Sub
	
	Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
		Me.Close()
	End Sub
	
	Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
		' Each click flips the input panel between enabled and disabled.
		If InputPanel1.Enabled Then
			InputPanel1.Enabled = False
		Else
			InputPanel1.Enabled = True
		End If
	End Sub
	Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
		FindOrder()
	End Sub
	''' <summary>
	''' An order can be loaded only for a chosen customer and an empty slip. The popup is disposed
	''' before the selected order numbers are saved.
	''' </summary>
	Private Sub FindOrder()
		Dim f As New FrmPopOrder
		'거래처 있는지 체크
		If txtCcode.Text = "" Then Exit Sub
		If xDataTable.Rows.Count > 0 Then
			MyMsgBox("저장된 데이터가 존재합니다.", "")
			Exit Sub
		End If
		f.SetCustomer(txtCName.Text, txtCcode.Text)
		f.ShowDialog()
		If f.DialogResult <> Windows.Forms.DialogResult.OK Then
			f.Dispose()
			Exit Sub
		End If
		Dim ordnos As Collection
		ordnos = f.SelData
		f.Dispose()
		If ordnos.Count > 0 Then
			OrderSell_Save(ordnos)
		End If
	End Sub
	
	Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
		Dim this As New FrmConsign
		this.ShowDialog()
	End Sub
	
	Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
		Dim BuyForm As New FrmConSilsa
		BuyForm.ShowDialog()
	End Sub
	
	Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
		Dim BuyForm As New FrmConTrade
		BuyForm.ShowDialog()
	End Sub
	
	'수주를 매출전표로 바로 저장
	Private Sub OrderSell_Save(ByVal ordnos As Collection)
		Dim Price As Double
		Dim sCcode As String
		Dim sCname As String
		Dim CurX As Integer
		Dim sPcode As String
		Dim sPname As String
		Dim sPnorm As String
		Dim dQnt As Double
		Dim myValue As Double
		Dim dDC As Double

		Dim ss() As String
		Dim s() As String
		Dim i As Integer

		Dim sSQL As String
		Dim sResult As String

		sCcode = ""
		sCname = ""
		sPcode = ""
		sPname = ""
		sPnorm = ""
		CurX = 0
		Try
			'거래처 있는지 체크
			If txtCcode.Text = "" Then
				MyMsgBox("먼저 거래처를 검색해 주십시요", "")
				Exit Sub
			End If
			' Counts only rows that exist before the import; the imported lines are not checked
			' against the limit.
			If xDataTable.Rows.Count > 100 Then
				MyMsgBox("한번에 처리 할 수 있는 내역은 100건 입니다. 현재 100건을 초과 하였습니다.", "")
				Exit Sub
			End If
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			sCcode = txtCcode.Text
			sCname = txtCName.Text
			
			' Order numbers are joined as "a, b, c" and placed unquoted in the IN list.
			Dim orderStr As String = String.Empty
			For Each o As Object In ordnos
				If orderStr.Length > 0 Then
					orderStr = orderStr & ", "
				End If
				orderStr = orderStr & o.ToString
			Next
			
			sSQL = ""
			Dim s2 As String
			s2 = ""
			s2 = s2 & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "19" & vbCr
			sSQL = s2 & "SELECT pcode, pname, pnorm, ordqnt, price "
			sSQL = sSQL & "  FROM ordbook_d "
			sSQL = sSQL & " WHERE deltype = 0 "
			sSQL = sSQL & "  AND ordno IN ( " & orderStr & " )"
			
			sResult = SendDataToServer(sSQL)
			If sResult.StartsWith("e") Then
				MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
				Exit Sub
			End If
			If sResult = "s" Then
				Exit Sub
			End If
			
			' Strips the status character and one trailing CR. Rows are then split on CR and
			' fields on tab, in the order pcode, pname, pnorm, ordqnt, price.
			sResult = sResult.Substring(1)
			If Microsoft.VisualBasic.Right(sResult, 1) = vbCr Then
				sResult = Microsoft.VisualBasic.Left(sResult, Len(sResult) - 1)
			End If
			ss = sResult.Split(vbCr)
			For i = 0 To ss.Length - 1
				s = ss(i).Split(vbTab)
				sPcode = s(0)
				sPname = s(1)
				sPnorm = s(2)
				dQnt = CDbl(s(3))
				Price = CDbl(s(4))

				' myValue and dDC stay at 0 here, so each order line enters as loose pieces at the
				' ordered price with no discount.
				Resave(myValue, dQnt, sPcode, sPname, dDC, Price, sCcode, sCname, sPnorm)

				cleartext(False, False)
			Next
			IntTotal(xDataTable.Rows.Count)
			' The grid's Tag is "SKIP" only while the current row moves to the last line, and it
			' is cleared right after.
			DGTrade.Tag = "SKIP"
			If xDataTable.Rows.Count > 0 Then
				DGTrade.CurrentRowIndex = xDataTable.Rows.Count - 1
			End If
			DGTrade.Tag = ""
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MesaageSave() '메세지
		Catch exc As Exception
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MyMsgBox(exc.Message, "")
		End Try
	End Sub
	
	
End Class
