' Looks up unit prices for the product and customer on the trade-entry form, clears the entry
' fields, and builds a text receipt preview for the current trade sheet. Load_SpecialPrice tries
' an event price through Load_EventPrice before the special_price table, while Load_MultyPrice
' prices from the customer's multi-price number. Each price path writes its result into TxtPrice
' and into its own field (m_dSpePrice or m_dDajungPrice), and cleartext zeroes those fields for
' the next entry. Every server call sends SQL text and gets back one string: a leading "e" is
' handled as an error, a lone "s" as no rows, and otherwise the first character is dropped and the
' rest is split on tabs, with fields read by their position in the SELECT list.
' Print_Preview1300_Box reads office and customer data, totals the DGTrade rows and prints through
' Print_Start only when the preview dialog returns OK.
Option Strict Off
Option Explicit On
Imports Bluebird.BIP.Printer
Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes into DGTrade that the receipt loop reads; two of them are also reused as
    ''' padding widths when the item lines are laid out.
    ''' </summary>
    Private Const COL_E거래처코드 As Integer = 10
    Private Const COL_E할일액_수발주구분 As Integer = 12
    Private Const COL_E합계액 As Integer = 17
    Private Const COL_E공급가액 As Integer = 18
    Private Const COL_E부가세 As Integer = 19
    Private Const COL_E비고 As Integer = 20


    '2010-11-15
    ''' <summary>
    ''' 이벤트 가격 찾기
    ''' </summary>
    Private Function Load_EventPrice(ByVal CCode As String, ByVal PCode As String, ByVal sDate As String) As Double
        Dim userdata As String
        Dim userarray() As String
        Dim test As String
        Dim init As Boolean
        Dim i As Integer
        Dim index As Integer
        Dim strSendData As String
        Dim sFlag As String
        Dim dPrice As Double


        ' Several of these locals are given starting values here but are not read again in this
        ' function.
        userdata = ""
        test = ""
        userarray = Nothing
        init = True
        i = 0
        index = 0
        dPrice = 0

        '우선순위 1, 거래처+이벤트일

        strSendData = ""
        ' First pass matches this customer's event price for the product, for a period whose
        ' sdate..edate range contains sDate; max(code) picks the highest-coded matching row when
        ' periods overlap.
        strSendData = strSendData & "SELECT price FROM event_price "
        strSendData = strSendData & "Where code = "
        strSendData = strSendData & " (select max(code) from event_price"
        strSendData = strSendData & " where ocode = " & g_nOcode
        strSendData = strSendData & " and pcode = '" & Replace(PCode, "'", "''") & "'"
        strSendData = strSendData & " and ccode = '" & Replace(CCode, "'", "''") & "' and sdate <= '" & Replace(sDate, "'", "''") & "'"
        strSendData = strSendData & " and edate >= '" & Replace(sDate, "'", "''") & "')"

        ' The reply's first character is a status flag that is split off below; the remaining text
        ' is the price, if any.
        userdata = GetSQLReaderSvr(strSendData)

        sFlag = userdata.Substring(0, 1)
        userdata = userdata.Substring(1, userdata.Length - 1)

        ' Falls back to a customer-independent event price (ccode = '') when the customer-specific
        ' query errors or finds nothing.
        If sFlag = "e" Or userdata = "" Then
            '우선순위 2, 거래처 없이
            strSendData = ""
            strSendData = strSendData & "SELECT price FROM event_price "
            strSendData = strSendData & "Where code = "
            strSendData = strSendData & " (select max(code) from event_price"
            strSendData = strSendData & " where ocode = " & g_nOcode
            strSendData = strSendData & " and pcode = '" & Replace(PCode, "'", "''") & "'"
            strSendData = strSendData & " and ccode = '' and sdate <= '" & Replace(sDate, "'", "''") & "'"
            strSendData = strSendData & " and edate >= '" & Replace(sDate, "'", "''") & "')"

            userdata = GetSQLReaderSvr(strSendData)

            sFlag = userdata.Substring(0, 1)
            userdata = userdata.Substring(1, userdata.Length - 1)
        End If

        '가격
        dPrice = Val(userdata)

        ' Val of an empty reply is 0, so callers treat any result that is not above 0 as "no event
        ' price".
        Return dPrice
    End Function


    '**********************************************************************************************************
    'SNo : 00000
    'Make : 2009-03-31
    '기능 : 특판가 확인
    ' - 검색후 해당되는 가격 리턴
    ' - 입력구분 iBuySaleGubun
    ' - 리턴값 int(미적용:0/적용가능:1/이벤트가격적용:2)
    '수정 : 2010-11-15 이벤트 가격 추가
    '**********************************************************************************************************
    Private Function Load_SpecialPrice( _
        ByVal iBuySaleGubun As Integer) _
    As Integer

        Dim userdata As String
        Dim userarray() As String
        Dim test As String
        Dim init As Boolean
        Dim i As Integer
        Dim index As Integer
        Dim strSendData As String
        Dim iRet As Integer

        userdata = ""
        test = ""
        userarray = Nothing
        init = True
        i = 0
        index = 0

        iRet = 0

        ' Cleared on every call, so the flag only stays True when this lookup sets it below.
        m_bIsSpecialPrice = False       '2016-08-30 특판가여부
        Try
            '2010-10-28 이벤트 가격 체크
            If Val(OPT_PC_bEventPrice) = True Then
                ' The event price is checked for today's client date and wins over any special
                ' price: a positive result ends the function early, and the Finally block still
                ' returns iRet = 2.
                Dim sPrice As Double
                Dim sToday As String
                sToday = Format(Today(), "yyyy-MM-dd")
                sPrice = Load_EventPrice(txtCcode.Text, txtPCode.Text, sToday)
                '이벤트 가격 존재시
                If sPrice > 0 Then
                    TxtPrice.Text = sPrice
                    m_dSpePrice = sPrice
                    iRet = 2        '이벤트가격적용
                    Exit Function
                End If
            End If

            ' With the special-price option off, the function returns 0 through Finally without
            ' querying.
            If Val(OPT_PC_sSpcPriceUse) = 0 Then Exit Function

            ' Columns come back as 0 amount, 1 pcode, 2 edate, 3 sdate, 4 bigo, 5 server date; the
            ' server's own date in yyyy-MM-dd form is used so the period check does not depend on
            ' the client clock.
            strSendData = "SELECT amount, pcode, edate, sdate, bigo, " & _
                            "DATE_FORMAT(NOW(), '%Y-%m-%d') AS svrtime " & _
                            " FROM special_price " & _
                            " WHERE pcode = '" & Replace(txtPCode.Text, "'", "''") & "' " & _
                            " AND ccode = '" & Replace(txtCcode.Text, "'", "''") & "'" & _
                            " AND part = " & iBuySaleGubun
            userdata = GetSQLReaderSvr(strSendData)

            ' No special price row (lone "s") or a server error both return 0 without touching the
            ' price box.
            If userdata = "s" Then
                Exit Function
            ElseIf userdata.Substring(0, 1) = "e" Then
                Exit Function
            Else
                userdata = userdata.Substring(1, userdata.Length - 1)

                ' Only field positions are used after the split, so a reply that holds more than
                ' one row is still read from its first fields.
                userarray = userdata.Split(vbTab)

                ' The dates are compared as yyyy-MM-dd strings, whose text order matches calendar
                ' order; a start date later than the server date means the special price has not
                ' begun, so it is not applied.
                If userarray(3) > Trim(userarray(5)) Then
                    iRet = 0
                ElseIf userarray(2) = "" Then           '특판 기간 없을경우 적용
                    m_bIsSpecialPrice = True            '2016-08-30 특판가여부
                    If Not TxtDC.Text = "" Then
                        TxtDC.Text = ""
                    End If
                    TxtPrice.Text = Val(userarray(0))
                    m_dSpePrice = Val(userarray(0))
                    iRet = 1
                ElseIf userarray(2) >= Trim(userarray(5)) Then
                    TxtPrice.Text = Val(userarray(0))
                    m_dSpePrice = Val(userarray(0))
                    DCChanged()
                    iRet = 1
                Else
                    iRet = 0
                End If

                ' The special price's memo is kept for later use only when the memo option is on
                ' and a special price was actually applied.
                If OPT_PC_bSepBigo AndAlso iRet = 1 Then
                    m_sSpeBigo = userarray(4).ToString()
                End If

            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' Assigning the result in Finally means every path, including early exits and caught
            ' exceptions, returns iRet.
            Load_SpecialPrice = iRet
        End Try

    End Function


    '**********************************************************************************************************
    'SNo : 00000
    'Make : 2010-04-01
    '기능 : 특판가 비고 확인
    ' - [입력구분] iBuySaleGubun
    ' - [리턴값] 비고
    '**********************************************************************************************************
    Private Function Load_SpecialPriceBigo( _
        ByVal sPcode As String, _
        ByVal sCcode As String, _
        ByVal iBuySaleGubun As Integer) _
    As String

        Dim userdata As String
        Dim userarray() As String
        Dim init As Boolean
        Dim i As Integer
        Dim index As Integer
        Dim strSendData As String
        Dim iRet As Integer
        Dim sBigo As String
        '----------------------------------------------------------------------------------------------------
        userarray = Nothing
        init = True
        i = 0
        index = 0
        sBigo = ""

        iRet = 0

        Try
            ' Runs the same special_price lookup as Load_SpecialPrice but for the given codes and
            ' reads only the bigo column; no date check is made, so a memo is returned even for an
            ' expired period.
            strSendData = "SELECT amount, pcode, edate, sdate, bigo " & _
                            " FROM special_price " & _
                            " WHERE pcode = '" & Replace(sPcode, "'", "''") & "' " & _
                            " AND ccode = '" & Replace(sCcode, "'", "''") & "'" & _
                            " AND part = " & iBuySaleGubun

            userdata = GetSQLReaderSvr(strSendData)

            ' No row or a server error leaves sBigo empty, and Finally returns "".
            If userdata = "s" Then
                Exit Function
            ElseIf userdata.Substring(0, 1) = "e" Then
                Exit Function
            Else
                userdata = userdata.Substring(1, userdata.Length - 1)

                userarray = userdata.Split(vbTab)

                ' bigo is the fifth column in the SELECT list, index 4 after the tab split.
                sBigo = userarray(4).ToString()
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            ' Any exception has already been shown to the user, and the caller still gets whatever
            ' memo was read, or "".
            Load_SpecialPriceBigo = sBigo
        End Try

    End Function

    ''' <summary>
    ''' Resets the product-entry fields after a line is added or a sheet is sent; allclear also
    ''' clears the customer and the grid data and moves focus to the customer name, otherwise focus
    ''' goes to the product name for the next item.
    ''' </summary>
    Private Sub cleartext(Optional ByVal allclear As Boolean = False, Optional ByVal bSend As Boolean = False)

        Try
            If allclear Then
                If bSend Then
                    ' When clearing after a send (bSend), the customer is kept unless the
                    ' fixed-customer option is exactly "False"; a plain full clear always drops
                    ' it.
                    If OPT_CusFix = "False" Then
                        txtCcode.Text = ""
                        txtCName.Text = ""
                    End If
                Else
                    txtCcode.Text = ""
                    txtCName.Text = ""
                End If
                ' The grid's bound DataSet is cleared only when one exists, so a form with no data
                ' loaded yet does not throw.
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
            m_ordno = ""
            m_bReSend = False

            ' The BasicNum option sets the default quantity: 0 leaves it blank, 11 puts in -1, and
            ' any other value is used as is (for example 1 gives quantity 1). It defaults to "1"
            ' when unset.
            If Val(GetOptionValue("BasicNum", "1")) = 0 Then
                txtQty.Text = ""
            Else
                If Val(GetOptionValue("BasicNum", "1")) = 11 Then
                    txtQty.Text = -1
                Else
                    txtQty.Text = Val(GetOptionValue("BasicNum", "1"))
                End If
                txtQty.SelectAll()
            End If

            TxtBoxQnt.Text = ""
            TxtPrice.Text = ""
            TxtDC.Text = ""
            TxtTotal.Text = ""
            TxtTotQty.Text = ""
            ' Zeroing the basic, special and multi-price fields and the memo keeps one item's
            ' looked-up prices from carrying over to the next product.
            m_dBasicPrice = 0
            m_dSpePrice = 0
            m_dDajungPrice = 0
            m_sSpeBigo = ""
            serialCode = ""
        Catch ex As Exception
            MyMsgBox("컨트롤 초기화 오류", "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a multi_price row was found and written to TxtPrice; with the option
    ''' off, no row, an error or an exception it returns False through Finally.
    ''' </summary>
    Private Function Load_MultyPrice() As Boolean

        Dim nBasicPrice        As Double
        Dim nPart              As Long
        Dim nPseq              As Long
        Dim bStat              As Boolean
        Dim nAmount            As Double
        Dim sSendData          As String
        Dim sRecvData          As String
        Dim sRaterray()        As String

        Try
            bStat = False

            If OPT_UseMultyPrice = "False" Then
                Exit Function
            End If

            ' OPT_PC_nDanBase picks which product price is the base for relative price types: "0"
            ' purchase, "1" sale, "2" base price; any other value leaves the base at 0.
            If OPT_PC_nDanBase = "0" Then
                nBasicPrice = Val(g_Product.GetData(txtPCode.Text, enmProductFields.BuyPrice))
            ElseIf OPT_PC_nDanBase = "1" Then
                nBasicPrice = Val(g_Product.GetData(txtPCode.Text, enmProductFields.SalePrice))
            ElseIf OPT_PC_nDanBase = "2" Then
                nBasicPrice = Val(g_Product.GetData(txtPCode.Text, enmProductFields.BasePrice))
            End If

            ' The customer's multi-price number selects the price row (pseq); Val turns a missing
            ' value into 0.
            nPseq = Val(g_Customer.GetData(txtCcode.Text, enmCustomerFields.MultyPriceNo))

            ' Direction for part: on the sheet view (index 0) cbDate index 0 gives 1 and anything
            ' else gives 0; inbound (1) gives 0 and outbound (2) gives 1. Other indexes leave part
            ' at 0.
            Select Case i_cbWhere.SelectedIndex
                Case 0 '시트
                    If cbDate.SelectedIndex = 0 Then '입금
                        nPart = 1
                    Else                                '출금
                        nPart = 0
                    End If
                Case 1 '입고
                    nPart = 0
                Case 2 '출고
                    nPart = 1
            End Select

            sSendData = ""
            ' The request starts with a login/user/command header line ended by vbCr before the
            ' SQL text, which is the form SendDataToServer is given throughout this file.
            sSendData = sSendData & g_sLogginID & vbTab & g_sUsercode & vbTab
            sSendData = sSendData & "002" & vbTab & "5" & vbCr

            sSendData = sSendData & "SELECT pcode, part, pseq, price, pricetype "
            sSendData = sSendData & " FROM multy_price "
            sSendData = sSendData & " WHERE pcode = '" & Replace(txtPCode.Text, "'", "''") & "'"
            sSendData = sSendData & " AND part = " & nPart
            sSendData = sSendData & " AND pseq = " & nPseq
            sSendData = sSendData & " AND ocode = " & g_nOcode

            ' Reply handling matches the other lookups: lone "s" is no row, a leading "e" is an
            ' error, and otherwise the status character is dropped.
            sRecvData = SendDataToServer(sSendData)

            If sRecvData = "s" Then
                Load_MultyPrice = False
                Exit Function
            ElseIf sRecvData.Substring(0, 1) = "e" Then
                Load_MultyPrice = False
                Exit Function
            Else
                sRecvData = sRecvData.Substring(1, sRecvData.Length - 1)
                sRaterray = sRecvData.Split(vbTab)

                ' pricetype decides how price is used. Type 0 is an absolute amount. Type 1 adds
                ' it to the base: base 10000, price -500 gives 9500. Type 2 is a percentage of the
                ' base: base 10000, price 90 gives 9000 after rounding to 0 decimal places. Any
                ' other type leaves nAmount at 0.
                If Val(sRaterray(4)) = 0 Then
                    nAmount = Val(sRaterray(3))
                ElseIf Val(sRaterray(4)) = 1 Then
                    nAmount = nBasicPrice + Val(sRaterray(3))
                ElseIf Val(sRaterray(4)) = 2 Then
                    nAmount = RoundArith(nBasicPrice * (Val(sRaterray(3)) / 100), 0)
                End If

                ' Won rounding runs unless the ignore option is set and the type is 0 (absolute).
                ' OPT_PC_nTypeWon 1, 2 and 3 select RoundArith, RoundRaiseArith and RoundDownArith
                ' with OPT_PC_nTypeWonRnd digits; any other value skips rounding.
                If OPT_PC_nTypeWonIgnore = 0 OrElse sRaterray(4) <> 0 Then
                    Select Case OPT_PC_nTypeWon
                        Case 1
                            nAmount = RoundArith(nAmount, OPT_PC_nTypeWonRnd)
                        Case 2
                            nAmount = RoundRaiseArith(nAmount, OPT_PC_nTypeWonRnd)
                        Case 3
                            nAmount = RoundDownArith(nAmount, OPT_PC_nTypeWonRnd)
                    End Select
                End If

                ' The price is kept in m_dDajungPrice as well, which cleartext resets to 0.
                TxtPrice.Text = nAmount
                m_dDajungPrice = nAmount
                bStat = True

            End If

        Catch ex As Exception
            MyMsgBox("다중단가계산오류", "")
        Finally
            Load_MultyPrice = bStat
        End Try

    End Function

    ''' <summary>
    ''' Builds a text receipt in FrmInputPreview: the issuing office block, the customer block, one
    ''' pair of lines per DGTrade row, then totals and the previous and current balance; printing
    ''' starts only if the dialog returns OK.
    ''' </summary>
    Private Sub Print_Preview1300_Box()
        Dim printDoc As New Printer
        Dim sBuySaleStr As String = ""  '입출금구분문자열
        Dim cgn As Double
        Dim cvat As Double
        Dim hutdo As Double             '전 미수액
        Dim hutdo2 As Double            '현 미수액
        Dim i As Integer
        Dim ArrayDat() As String
        Dim sXXX As Double
        '==========================================
        Dim itmname As String
        Dim ceoname As String
        Dim addr1 As String
        Dim addr2 As String
        Dim tel1 As String
        Dim getdat As String
        Dim CompNo As String            '사업자번호
        Dim serverComLineText As String
        '==========================================
        Dim TmpPrice As Double
        Dim sBigo As String
        '==========================================
        Dim uname As String             '담당자명
        Dim ListBuySale As String = ""
        Dim byteNences(2) As Byte
        Dim line As Boolean = False

        Dim li_cust_curbuy As Double             '입금된금액
        '==========================================

        Try

            ' Command "7" fetches the issuer details; the same header format is reused with
            ' command "8" for the customer query below.
            serverComLineText = ""
            serverComLineText = serverComLineText & g_sLogginID & vbTab & g_sUsercode & vbTab
            serverComLineText = serverComLineText & "002" & vbTab & "7" & vbCr

            ' With no office option set, the issuer is the logged-in user's own office; otherwise
            ' the office whose code is SelectGongOfficeCode_Opt is used, and the first column is
            ' the literal 1 so column positions stay the same.
            If SelectGongOfficeCode_Opt = 0 Then
                serverComLineText = serverComLineText & " SELECT u.name, o.compname, " & _
                                    " o.ceoname, " & _
                                    " o.addr1, " & _
                                    " o.addr2, " & _
                                    " o.telno1, o.compsn " & _
                                    " FROM local_user AS u " & _
                                    " LEFT JOIN office AS o ON u.ocode = o.code " & _
                                    " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Else
                serverComLineText = serverComLineText & " SELECT 1, compname, " & _
                                 "ceoname, " & _
                                 "addr1, " & _
                                 "addr2, " & _
                                 "telno1, compsn " & _
                                 " FROM office" & _
                                  " WHERE code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            getdat = SendDataToServer(serverComLineText)
            ' Only an "e" reply aborts here; the fields are then read by position (1 compname to 6
            ' compsn), and the person in charge always comes from g_sUsername, not from the query.
            If getdat.Substring(0, 1) <> "e" Then
                getdat = getdat.Substring(1, getdat.Length - 1)
                ArrayDat = getdat.Split(vbTab)
                uname = g_sUsername
                itmname = ArrayDat(1).ToString
                ceoname = ArrayDat(2).ToString
                addr1 = ArrayDat(3).ToString
                addr2 = ArrayDat(4).ToString
                tel1 = ArrayDat(5).ToString
                CompNo = ArrayDat(6).ToString       '2019-01-21
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            ' The preview is built line by line with AddLog, and the title is "내 역 서" when
            ' g_bListPrinting is set, otherwise OPT_PrtTitle.
            Dim FrmIPreview As New FrmInputPreview
            FrmIPreview.txtPreview.Text = ""

            FrmIPreview.AddLog("              " & IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle))
            FrmIPreview.AddLog(" ")
            FrmIPreview.AddLog("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"))

            ' For inbound (index 1) the office is the receiving side and is printed under 공급받는자,
            ' with the customer then under 공급자; for other modes the roles and headings are
            ' swapped.
            If i_cbWhere.SelectedIndex = 1 Then ' 입고
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog(Space(18) & "공급받는자")
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog("공급받는자: " & itmname)
                '사업자번호
                FrmIPreview.AddLog("사업자  NO: " & CompNo)
                FrmIPreview.AddLog("대  표  자: " & ceoname)
                FrmIPreview.AddLog("담  당  자: " & uname)
                FrmIPreview.AddLog("담당자  HP: " & g_sUserhp)
                FrmIPreview.AddLog("주      소: " & addr1 & addr2)
                FrmIPreview.AddLog("전화  번호: " & tel1)
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog(Space(19) & "공  급  자")
                FrmIPreview.AddLog("=======================")
            Else
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog(Space(19) & "공  급  자")
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog("공  급  자: " & itmname)
                '사업자번호
                FrmIPreview.AddLog("사업자  NO: " & CompNo)
                FrmIPreview.AddLog("대  표  자: " & ceoname)
                FrmIPreview.AddLog("담  당  자: " & uname)
                FrmIPreview.AddLog("담당자  HP: " & g_sUserhp)
                FrmIPreview.AddLog("주      소: " & addr1 & addr2)
                FrmIPreview.AddLog("전화  번호: " & tel1)
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog(Space(18) & "공급받는자")
                FrmIPreview.AddLog("=======================")
            End If

            ' The customer's two running balances and part come back as fields 5 (buy), 6 (sale)
            ' and 7 (part).
            serverComLineText = ""
            serverComLineText = serverComLineText & g_sLogginID & vbTab & g_sUsercode & vbTab
            serverComLineText = serverComLineText & "002" & vbTab & "8" & vbCr

            ' Adding "part' column at 20180112
            serverComLineText = serverComLineText & " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale " & _
                               " , part " & _
                               " FROM customer " & _
                                " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"


            ' A missing customer closes the unshown preview and stops; an "e" reply shows a
            ' communication message instead.
            getdat = SendDataToServer(serverComLineText)
            If getdat = "s" Then
                MyMsgBox("거래처 정보가 없습니다.", "")
                FrmIPreview.Dispose()
                Exit Sub
            ElseIf getdat.Substring(0, 1) <> "e" Then
                getdat = getdat.Substring(1, getdat.Length - 1)
                ArrayDat = getdat.Split(vbTab)
                itmname = ArrayDat(0)
                ceoname = ArrayDat(1)
                addr1 = ArrayDat(2)
                addr2 = ArrayDat(3)
                tel1 = ArrayDat(4)

                ' Under Option Strict Off the part text is converted to Integer here; text that
                ' cannot be converted throws and ends in the Catch message.
                Dim iPart As Integer = ArrayDat(7)

                ' When offset display is on and the customer's part is 2, the previous balance is
                ' the sale balance minus the buy balance. For example, sale 80,000 and buy 30,000
                ' give 50,000. Otherwise inbound uses the buy balance and other modes use the sale
                ' balance.
                If OPT_PrtOffsetMisuVeiw = "True" And iPart = 2 Then
                    hutdo = Val(ArrayDat(6)) - Val(ArrayDat(5))  '차액
                Else
                    If i_cbWhere.SelectedIndex = 1 Then
                        hutdo = Val(ArrayDat(5))  '매입
                    Else
                        hutdo = Val(ArrayDat(6))  '매출
                    End If
                End If
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            If i_cbWhere.SelectedIndex = 1 Then ' 입고
                FrmIPreview.AddLog("공  급  자: " & itmname)
            Else
                FrmIPreview.AddLog("공급받는자: " & itmname)
            End If

            FrmIPreview.AddLog("대  표  자: " & ceoname)
            FrmIPreview.AddLog("주      소: " & addr1 & addr2)
            FrmIPreview.AddLog("전화  번호: " & tel1)
            FrmIPreview.AddLog(" ")
            FrmIPreview.AddLog("=======================")
            '================================
            '입출금구분문자열
            '================================

            If i_cbWhere.SelectedIndex = 1 Then
                ' The section heading follows the same inbound check as the customer block: 매입 for
                ' inbound, 판매 otherwise.
                FrmIPreview.AddLog("                    매      입")
            Else
                FrmIPreview.AddLog("                    판      매")
            End If
            FrmIPreview.AddLog("=======================")
            FrmIPreview.AddLog("   상품명/규격           수량     단가   ")
            FrmIPreview.AddLog("-----------------------------------------")

            Dim dcprice As Double
            Dim n_total_amount As Double
            Dim n_total_buy As Double
            Dim n_total_sale As Double

            n_total_amount = 0
            dcprice = 0
            cgn = 0
            cvat = 0
            n_total_sale = 0
            n_total_buy = 0

            '2014-08-28
            If OPT_PrtDesc = "True" Then
                ' With OPT_PrtDesc "True" the rows are listed from last to first; otherwise they
                ' go from first to last.
                line = True
            End If

            Dim iCol As Integer
            Dim istart As Integer
            Dim iend As Integer
            Dim istep As Integer

            iCol = If(line, COL_E거래처코드, COL_E비고)
            ' For an empty grid the ascending range is 0 To -1 and the descending one is -1 To 0
            ' Step -1, so neither runs and all totals stay 0.
            istart = If(line, xDataTable.Rows.Count - 1, 0)
            iend = If(line, 0, xDataTable.Rows.Count - 1)
            istep = If(line, -1, 1)

            For i = istart To iend Step istep

                ' A quantity cell of "0" is replaced by "1" for sXXX.
                sXXX = IIf(Trim(DGTrade.Item(i, 6).ToString) = "0", "1", DGTrade.Item(i, 6).ToString)

                Dim outterAmt As Double                         '수금금액

                TmpPrice = Trim(DGTrade.Item(i, 7).ToString)
                outterAmt = Trim(DGTrade.Item(i, COL_E할일액_수발주구분).ToString)      '수금/수발주 금액

                ' Column 17 holds each row's total; a non-numeric cell counts as 0 through Val.
                n_total_amount = Val(DGTrade.Item(i, COL_E합계액))

                ' Positive row totals add to 정상매출액, while zero or negative ones (returns) add to
                ' 반품매출액; dcprice keeps the net of both.
                If n_total_amount > 0 Then
                    n_total_sale = n_total_sale + n_total_amount
                Else
                    n_total_buy = n_total_buy + n_total_amount
                End If

                dcprice = dcprice + n_total_amount
                cgn = cgn + Val(DGTrade.Item(i, COL_E공급가액))
                cvat = cvat + Val(DGTrade.Item(i, COL_E부가세))

                ' The first line of each item holds columns 2/3 padded by RPad to width COL_E거래처코드
                ' (10), with the unit price from column 7 after it.
                ListBuySale = RPad(DGTrade.Item(i, 2).ToString & "/" & DGTrade.Item(i, 3).ToString, COL_E거래처코드)

                ' The second line holds columns 4/5/6 padded to COL_E부가세 (19) characters, followed
                ' by the row total.
                sBigo = (DGTrade.Item(i, 4).ToString & "/" & DGTrade.Item(i, 5).ToString & "/" & DGTrade.Item(i, 6).ToString).PadRight(COL_E부가세)

                FrmIPreview.AddLog(ListBuySale & Space(31) & Format(TmpPrice, "#,##0.###"))
                FrmIPreview.AddLog(Format(sBigo, "") & Space(34) & Format(n_total_amount, "#,##0.###"))

            Next
            '===================

            FrmIPreview.AddLog("-----------------------------------------")
            ' The subtotal and the grand total are the same value, the net of every row total;
            ' 공급가액 and 부가세 are summed separately from columns 18 and 19.
            FrmIPreview.AddLog("소      계: " & Format(dcprice, "#,##0.###"))
            FrmIPreview.AddLog("=======================")
            ' 반품매출액 is shown with its sign, since it is the sum of the zero and negative row
            ' totals.
            FrmIPreview.AddLog("정상매출액: " & Format(n_total_sale, "#,##0.###"))
            FrmIPreview.AddLog("반품매출액: " & Format(n_total_buy, "#,##0.###"))
            FrmIPreview.AddLog("-----------------------")
            FrmIPreview.AddLog("공급가액: " & Format(cgn, "#,##0.###"))
            FrmIPreview.AddLog("부 가 세: " & Format(cvat, "#,##0.###"))
            FrmIPreview.AddLog("총합  계액: " & Format(dcprice, "#,##0.###"))
            ' The balance labels read 미불 (unpaid) for inbound and 미수 (receivable) otherwise, and
            ' the arithmetic is the same for both.
            If i_cbWhere.SelectedIndex = 1 Then
                FrmIPreview.AddLog("전  미불액: " & Format(hutdo, "#,##0.###"))
                ' New balance = previous balance (server, payments already netted) + this statement's total.
                hutdo2 = dcprice + hutdo - li_cust_curbuy
                FrmIPreview.AddLog("현  미불액: " & Format(hutdo2, "#,##0.###"))
            Else
                FrmIPreview.AddLog("전  미수액: " & Format(hutdo, "#,##0.###"))
                ' li_cust_curbuy is not assigned in this method and keeps its default of 0, so for
                ' example a previous balance of 50,000 plus a sheet net of 30,000 prints 80,000.
                hutdo2 = dcprice + hutdo - li_cust_curbuy
                FrmIPreview.AddLog("현  미수액: " & Format(hutdo2, "#,##0.###"))
            End If

            ' The bottom memo and its separator are printed only when the option has text.
            If OPT_PrtBottMemo <> "" Then
                FrmIPreview.AddLog("=======================")
                FrmIPreview.AddLog(OPT_PrtBottMemo)
            End If

            FrmIPreview.AddLog("=======================")
            FrmIPreview.AddLog(" ")
            FrmIPreview.AddLog("서명 : ")

            FrmIPreview.AddLog(" ")

            FrmIPreview.AddLog("=======================")

            ' Cancelling the preview prints nothing; either way the form is disposed afterwards.
            If FrmIPreview.ShowDialog() = DialogResult.OK Then
                Print_Start()
            End If
            FrmIPreview.Dispose()

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Sub
End Class
