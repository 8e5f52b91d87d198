Imports System.Data.SqlServerCe
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.IO
Imports ALRAZO.PayatAPI
Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form




    Private Function InputSendData(Optional ByVal bClear As Boolean = True) As Boolean

        Dim i As Integer
        Dim row As Integer
        Dim vielementChk As Boolean
        Dim temp As String
        Dim windorSend As String
        Dim CcodeColIdx As Integer
        Dim selTotalDesc As Integer
        Dim indexSend As Integer
        Dim sendIndex As Integer
        Dim selbaknam As Integer
        Dim totalLine As Integer
        Dim maganCol As Integer
        Dim totalAmount As Double


        Dim DBVersion As Integer
        Dim ProgramGu As Integer

        Dim bAni As Boolean

        Dim Sin_Code As String = ""
        Dim Sout_Code As String = ""

        ' CcodeColIdx, maganCol and selbaknam hold column constants; CcodeColIdx is also the
        ' number of rows per batch, maganCol the last column sent for order rows and selbaknam the
        ' last column sent for purchase and sale rows.
        CcodeColIdx = COL_E거래처코드
        maganCol = COL_E특별단가적용
        selbaknam = COL_E셋트상품셋트명처리

        vielementChk = False

        DBVersion = Val(GetSQLScalaSvr("dbversion", "ver", "dbid = 'main'"))
        ProgramGu = Val(GetOptionValue("ProgramGu", "0"))   '0 - 자재,소모품 출고권장, 1 - 단가,거래처 입력권장.
        bAni = False

        ' Exit Function here and at each early exit below returns False, the default return value,
        ' because Return bAni is only reached at the end.
        If PdaSendLocked() Then Exit Function
        ' m_bAutoSend is cleared on entry and only set again at the end, when the user accepts the
        ' resend offer.
        m_bAutoSend = False


        ' The combo index is one less than the matching enmBuySellGubun value, so subtracting 1
        ' from each member maps the selected entry onto g_eBSG; an index matching none leaves
        ' g_eBSG unchanged.
        Select Case i_cbWhere.SelectedIndex
            Case enmBuySellGubun.BSG_주문 - 1
                g_eBSG = enmBuySellGubun.BSG_주문
            Case enmBuySellGubun.BSG_매입 - 1
                g_eBSG = enmBuySellGubun.BSG_매입
            Case enmBuySellGubun.BSG_매출 - 1
                g_eBSG = enmBuySellGubun.BSG_매출
        End Select

        row = 0 '전송 횟수

        Try
            ' Both checks stop before anything is sent, so an empty grid or a failed connectivity
            ' test never produces a partial upload.
            If DGTrade.VisibleRowCount = 0 Then
                MyMsgBox("전송 데이타가 없습니다.", "")
                Exit Function
            End If
            If Not Internet_TEST() Then
                MyMsgBox("인터넷 상태 불량!!! 확인 후 재시도 하세요.", "")
                Exit Function
            End If

            ' Sin_Code heads the master request and Sout_Code each detail batch; order mode uses
            ' one pair, and purchase and sale share the other.
            Select Case i_cbWhere.SelectedIndex
                Case enmBuySellGubun.BSG_주문 - 1
                    Sin_Code = "104"
                    Sout_Code = "204"
                Case enmBuySellGubun.BSG_매입 - 1, enmBuySellGubun.BSG_매출 - 1
                    Sin_Code = "203"
                    Sout_Code = "303"
            End Select

            ' Rows split into indexSend full batches of CcodeColIdx rows plus selTotalDesc
            ' leftover rows; with a batch size of 10 and 23 rows, the batches cover rows 0-9 and
            ' 10-19, and the remainder covers rows 20-22.
            totalLine = xDataTable.Rows.Count
            indexSend = totalLine \ CcodeColIdx
            selTotalDesc = totalLine Mod CcodeColIdx

            ' For purchase and sale, the server's current row count for this trading partner and
            ' user is fetched before sending, so the same query afterwards yields the number of
            ' rows this upload added; single quotes in the values are doubled.
            If i_cbWhere.SelectedIndex <> enmBuySellGubun.BSG_주문 - 1 Then
                m_oldOrdCnt = 0
                windorSend = g_sLogginID & vbTab & vbTab & "002" & vbTab & "1" & vbCr
                windorSend += " SELECT  ifnull(COUNT(*), 0) AS cnt"
                If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_매입 - 1 Then
                    windorSend += " FROM buy as s, product_m as p"
                Else
                    windorSend += " FROM sale as s, product_m as p"
                End If
                windorSend += " WHERE s.ccode = '" & Replace(DGTrade.Item(0, COL_E거래처코드).ToString, "'", "''") & "'"
                windorSend += " AND s.pcode = p.code "
                windorSend += " AND s.regucode = '" & Replace(g_sUsercode, "'", "''") & "'"
                windorSend += " ORDER BY s.code DESC"

                ' A reply starting with "e" is an error; otherwise the first character is dropped
                ' and the first tab-separated field is the count.
                temp = SendDataToServer(windorSend)
                If temp.Substring(0, 1) <> "e" Then
                    temp = temp.Substring(1)
                    Dim getTR() As String = temp.Split(vbTab)
                    m_oldOrdCnt = getTR(0).ToString
                Else
                    MyMsgBox("통신 상태가 좋지 못합니다.", "")
                    Exit Function
                End If
            End If


            ' In order mode with no order number yet, row 0's columns 1 through maganCol go out as
            ' the master record; the trimmed reply must parse to a positive number and becomes
            ' m_ordno, and a non-numeric reply throws into the Catch, returning False.
            If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_주문 - 1 AndAlso m_ordno = "" Then
                windorSend = g_sLogginID


                windorSend += vbTab & g_sUsercode
                windorSend += vbTab & Sin_Code
                ' The last header field is g_eBSG minus 1, the same number as the combo index.
                windorSend += vbTab & CType(g_eBSG - 1, String)
                windorSend += vbCr
                For i = 1 To maganCol
                    If i <> maganCol Then windorSend += DGTrade.Item(0, i).ToString & vbTab Else windorSend += DGTrade.Item(0, i).ToString
                Next

                temp = SendDataToServer(windorSend)
                temp = Trim(temp)
                If temp.StartsWith("e") Then
                    bAni = False
                    MyMsgBox("전송도중에 실패하였습니다.", "전송실패!!!")
                    Exit Function
                End If
                If CLng(temp) <= 0 Then
                    bAni = False
                    MyMsgBox("마스터 기록에 실패 하였습니다.", "기록실패!!!")
                    Exit Function
                End If
                m_ordno = temp
            ElseIf i_cbWhere.SelectedIndex <> enmBuySellGubun.BSG_주문 - 1 AndAlso m_ordno = "" Then
                windorSend = g_sLogginID

                windorSend += vbTab & g_sUsercode
                windorSend += vbTab & Sin_Code
                windorSend += vbTab & CType(g_eBSG - 1, String)

                windorSend += vbCr

                For i = 1 To selbaknam
                    If i <> selbaknam Then
                        windorSend += DGTrade.Item(0, i).ToString & vbTab
                    Else
                        windorSend += DGTrade.Item(0, i).ToString & vbTab & m_ordno & vbTab & m_signNID.ToString
                        windorSend += vbTab & DGTrade.Item(0, COL_E시리얼코드).ToString
                    End If
                Next
                temp = SendDataToServer(windorSend)
                ' An empty reply leaves m_ordno empty and a non-error reply becomes m_ordno;
                ' either way vielementChk marks row 0 as already sent so the batch loops skip it,
                ' while it stays False when m_ordno was already set on entry, so row 0 then goes
                ' out with the batches.
                If temp = Nothing OrElse temp = "" Then
                    m_ordno = ""
                    vielementChk = True
                ElseIf temp <> "" AndAlso temp.Substring(0, 1) <> "e" Then
                    m_ordno = temp
                    vielementChk = True
                ElseIf temp.Substring(0, 1) = "e" Then
                    bAni = False
                    MyMsgBox("전송도중에 실패하였습니다.", "전송실패!!!")
                    Exit Function
                End If
            End If
            Dim sendCount As Integer = 0
            ' Each full batch gets a fresh header with Sout_Code; sendCount counts the rows
            ' actually added so a batch that ends up empty is not sent.
            For sendIndex = 1 To indexSend
                sendCount = 0

                If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_주문 - 1 Then
                    windorSend = g_sLogginID

                    windorSend += vbTab & g_sUsercode
                    windorSend += vbTab & Sout_Code
                    windorSend += vbTab & CType(g_eBSG - 1, String)

                    windorSend += vbCr

                    ' Order rows carry columns 1 through maganCol plus m_ordno; rows are separated
                    ' by carriage returns and the batch's last row gets none.
                    For row = (sendIndex - 1) * CcodeColIdx To sendIndex * CcodeColIdx - 1
                        sendCount += 1
                        For i = 1 To maganCol
                            If i <> maganCol Then
                                windorSend += DGTrade.Item(row, i).ToString & vbTab
                            ElseIf row <> sendIndex * CcodeColIdx - 1 Then
                                windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno & vbCr
                            Else
                                windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno
                            End If
                        Next
                    Next
                Else
                    windorSend = g_sLogginID

                    windorSend += vbTab & g_sUsercode
                    windorSend += vbTab & Sout_Code
                    windorSend += vbTab & CType(g_eBSG - 1, String)

                    windorSend += vbCr
                    ' Purchase and sale rows carry columns 1 through selbaknam, then m_ordno,
                    ' m_signNID and the serial code column, each followed by a carriage return; a
                    ' first batch holding only a skipped row 0 keeps sendCount at 0 and is not
                    ' sent.
                    For row = (sendIndex - 1) * CcodeColIdx To sendIndex * CcodeColIdx - 1
                        If row = 0 AndAlso vielementChk <> False Then Continue For
                        sendCount += 1
                        For i = 1 To selbaknam
                            If i <> selbaknam Then
                                windorSend += DGTrade.Item(row, i).ToString & vbTab
                            Else
                                If row <> sendIndex * CcodeColIdx Then
                                    windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno & vbTab & m_signNID.ToString
                                    windorSend += vbTab & DGTrade.Item(row, COL_E시리얼코드).ToString
                                    windorSend += vbCr
                                Else '마지막 한줄은 마지막 구조체 행에서 일어난다
                                    windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno & vbTab & m_signNID.ToString
                                End If
                            End If
                        Next
                    Next
                End If
                ' A reply starting with "e" aborts the whole upload with earlier batches already
                ' on the server, and an empty reply makes Substring throw into the Catch; a
                ' one-second pause separates consecutive full batches.
                If sendCount > 0 Then
                    temp = SendDataToServer(windorSend)

                    temp = Trim(temp)
                    If temp.Substring(0, 1) = "e" Then
                        bAni = False
                        MyMsgBox("전송도중에 실패하였습니다.", "전송실패!!!")
                        Exit Function
                    End If
                    Threading.Thread.Sleep(1000)
                End If
            Next
            ' The leftover rows, from indexSend * CcodeColIdx to the last row, go out as one final
            ' batch built the same way; with 23 rows and a batch size of 10 that is rows 20
            ' through 22, and no pause follows it.
            If selTotalDesc > 0 Then
                sendCount = 0

                If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_주문 - 1 Then
                    windorSend = g_sLogginID

                    windorSend += vbTab & g_sUsercode
                    windorSend += vbTab & Sout_Code
                    windorSend += vbTab & CType(g_eBSG - 1, String)

                    windorSend += vbCr

                    For row = indexSend * CcodeColIdx To indexSend * CcodeColIdx + selTotalDesc - 1
                        sendCount += 1
                        For i = 1 To maganCol
                            If i <> maganCol Then
                                windorSend += DGTrade.Item(row, i).ToString & vbTab
                            ElseIf row <> indexSend * CcodeColIdx + selTotalDesc - 1 Then
                                windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno & vbCr
                            Else
                                windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno
                            End If
                        Next
                    Next
                Else
                    windorSend = g_sLogginID

                    windorSend += vbTab & g_sUsercode
                    windorSend += vbTab & Sout_Code
                    windorSend += vbTab & CType(g_eBSG - 1, String)

                    windorSend += vbCr
                    For row = indexSend * CcodeColIdx To indexSend * CcodeColIdx + selTotalDesc - 1
                        If row = 0 AndAlso vielementChk <> False Then Continue For
                        sendCount += 1
                        For i = 1 To selbaknam
                            If i <> selbaknam Then
                                windorSend += DGTrade.Item(row, i).ToString & vbTab
                            Else
                                If row <> indexSend * CcodeColIdx + selTotalDesc Then
                                    windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno & vbTab & m_signNID.ToString
                                    windorSend += vbTab & DGTrade.Item(row, COL_E시리얼코드).ToString
                                    windorSend += vbCr
                                Else
                                    windorSend += DGTrade.Item(row, i).ToString & vbTab & m_ordno & vbTab & m_signNID.ToString
                                End If
                            End If
                        Next
                    Next
                End If
                If sendCount > 0 Then
                    temp = SendDataToServer(windorSend)

                    temp = Trim(temp)
                    If temp.Substring(0, 1) = "e" Then
                        bAni = False
                        MyMsgBox("전송도중에 실패하였습니다.", "전송실패!!!")
                        Exit Function
                    End If

                End If
            End If
            ' Reaching here means every batch was accepted, so a failed shop sync or an error
            ' reply to the follow-up count still returns True; only an exception thrown later
            ' turns the result back to False.
            bAni = True
            ' When all option conditions hold and the login ID has the tested prefix, one HTTP
            ' request per grid row passes that row's product code with host, user, database and
            ' OCODE values; the user field is the login ID with the prefix removed, and the first
            ' failed request shows a message and stops the loop.
            If bAni = True And OPT_UseMjMall = "1020" And OPT_ProdChangeRealtime = "1" And OPT_StockChageRealtime = "1" And g_sLogginID.StartsWith("jegocs") Then
                Dim pcode As String
                For index = 0 To xDataTable.Rows.Count - 1
                    pcode = DGTrade.Item(index, COL_E상품코드).ToString
                    Dim parameters As String = ""
                    parameters += "host=" & g_UserIp
                    parameters += "&user=" & g_sLogginID.Replace("jegocs_", "")
                    parameters += "&pwd=" & "YOUR_PASSWORD"
                    parameters += "&dbname=" & g_sLogginID
                    parameters += "&pcode=" & pcode
                    parameters += "&ocode=" & g_nOcode
                    DirectCast(WebRequest.Create("http://www.shop-sync.example/html/shopsync.php?" & parameters), HttpWebRequest).Method = "POST"

                    Dim objRequest As HttpWebRequest = _
                                WebRequest.Create("http://www.shop-sync.example/html/shopsync.php?" & parameters)
                    Dim objResponse As HttpWebResponse

                    Try
                        objResponse = objRequest.GetResponse()
                    Catch ex As Exception
                        MyMsgBox("쇼핑몰 동기화에 실패하였습니다.", "")
                        Exit For
                    End Try

                    ' The reader and the response are closed on each pass before the next row's
                    ' request is made.
                    Dim sr As New StreamReader(objResponse.GetResponseStream())
                    Dim strResult As String = sr.ReadToEnd()
                    sr.Close()
                    objResponse.Close()
                Next
            End If
            '*********************================================******************************
            '************************* SYNCC END ************************************
            '*********************================================******************************
            ClearLoclaFile()
            ' The local file is cleared and serialCode reset as soon as the server holds the data,
            ' before trader totals are refreshed.
            serialCode = ""
            ' The pre-upload count query is repeated and m_oldOrdCnt becomes the difference, so 40
            ' rows before and 45 after leave 5; an error reply jumps to end1, skipping the refresh
            ' and local-file handling while still returning True.
            If i_cbWhere.SelectedIndex <> enmBuySellGubun.BSG_주문 - 1 Then
                windorSend = g_sLogginID & vbTab & vbTab & "002" & vbTab & "1" & vbCr
                windorSend += " SELECT  ifnull(COUNT(*), 0) AS cnt"
                If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_매입 - 1 Then
                    windorSend += " FROM buy as s, product_m as p"
                Else
                    windorSend += " FROM sale as s, product_m as p"
                End If
                windorSend += " WHERE s.ccode = '" & Replace(DGTrade.Item(0, COL_E거래처코드).ToString, "'", "''") & "'"
                windorSend += " AND s.pcode = p.code "
                windorSend += " AND s.regucode = '" & Replace(g_sUsercode, "'", "''") & "'"
                windorSend += " ORDER BY s.code DESC"

                temp = SendDataToServer(windorSend)
                If temp.Substring(0, 1) <> "e" Then
                    temp = temp.Substring(1)
                    Dim getTR() As String = temp.Split(vbTab)
                    m_oldOrdCnt = CLng(getTR(0).ToString) - m_oldOrdCnt
                Else
                    MyMsgBox("통신 상태가 좋지 못합니다.", "")
                    GoTo end1
                End If
            End If
            ' In order mode the total is recomputed as column 6 times column 7 summed over all
            ' rows and m_ordno is passed; otherwise the displayed total with thousands separators
            ' stripped and the new-row count are passed.
            If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_주문 - 1 Then
                For sumRow As Long = 0 To xDataTable.Rows.Count - 1
                    totalAmount += Val(DGTrade.Item(sumRow, 6).ToString) * Val(DGTrade.Item(sumRow, 7).ToString)
                Next
                Refresh_Trader(txtCcode.Text, totalLine, totalAmount, cbDate.SelectedIndex, m_ordno)
            Else
                Refresh_Trader(txtCcode.Text, totalLine, Val(Replace(TxtTotal.Text, ",", "")), cbDate.SelectedIndex, m_oldOrdCnt)
            End If

            ' IntTotal runs only when xDataTable still holds rows.
            If xDataTable.Rows.Count <> 0 Then IntTotal(xDataTable.Rows.Count)
            ' m_bSendSuccess, read here but not set in this method, decides whether the local file
            ' is saved for a retry or cleared, whether cleartext runs, and whether the user is
            ' offered a resend, where answering Yes sets m_bAutoSend.
            If m_bSendSuccess = False Then
                SaveLoclaFileD()
            Else
                ClearLoclaFile()
            End If
            If m_bSendSuccess = True Then Call cleartext(bClear, True)
            If Not m_bSendSuccess Then
                If DialogResult.Yes = MessageBox.Show("전송 데이터에 누락분이 발생 하였습니다. 다시 남은 항목들을 다시 전송 하시겠습니까?", "재전송", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then
                    m_bAutoSend = True
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as a non-numeric master reply or an empty reply reaching
            ' Substring, ends with a message and False.
            bAni = False
            MyMsgBox(ex.Message, "")
        End Try
end1:
        Return bAni
    End Function

    ''' <summary>
    ''' The print button refuses an empty grid and stops when LimitBalnCheck fails; with the preview
    ''' option on, four printer types open preview routines and the other listed types go to
    ''' Print_Start, while an unlisted type does nothing, and with the option off Print_Start always
    ''' runs.
    ''' </summary>
    Private Sub BtnPnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPnt.Click
        Try
            If DGTrade.VisibleRowCount = 0 Then
                MyMsgBox("출력할 데이터가 없습니다.", "")
                Exit Sub
            End If
            If LimitBalnCheck() = False Then Exit Sub


            ' OPT_PrtVewUse is text, so the preview path runs only when it equals "True".
            If OPT_PrtVewUse = "True" Then
                Dim nRtn As Integer = 0
                nRtn = GetOptionValue("Printer", 0)

                If nRtn = enmPrinterTYpe.PT_BLUEPINT Then
                    Print_Preview1300()
                ElseIf nRtn = enmPrinterTYpe.PT_BLUEPINT1300_BIG Then
                    Print_Preview1300_Big()
                ElseIf nRtn = enmPrinterTYpe.PT_BLUEPINT1300_BOX Then
                    Print_Preview1300_Box()
                ElseIf nRtn = enmPrinterTYpe.PT_BLUEPINT1300_2LINE Then
                    Print_Preview1300_DoubleLine()
                ElseIf nRtn = enmPrinterTYpe.PT_EXCELL Then       'AT9700
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_OUT_EXCELL Then     'AT9700출력
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_STARMIC Then       'STM-7100
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_OUT_STARMIC Then   'STM-7100
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_WOOSIN Then        'BIXOLON SPRINTER 우성전자
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_OUT_WOOSIN Then    '출력금지
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_SIMUL_BLUE Then
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_SIMUL_BLUE_REC1300 Then
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_SIMUL_MC8800P Then
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_SIMUL_MC8800P_OUT Then
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_SIMUL_STM Then
                    Print_Start()
                ElseIf nRtn = enmPrinterTYpe.PT_SIMUL_OUT_STM OrElse nRtn = enmPrinterTYpe.PT_SIMUL_SERIES OrElse nRtn = enmPrinterTYpe.PT_SIMUL_SERIES_Box OrElse nRtn = enmPrinterTYpe.PT_SIMUL_SERIES_2LINE Then
                    Print_Start()
                End If
            Else
                Print_Start()
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub Print_Tem()


    End Sub


    ''' <summary>
    ''' Outside order mode and list printing, the data is uploaded through InputSendData before
    ''' printing and nothing is printed if the upload fails; the printer type option then picks the
    ''' routine, which runs once per copy, and the form is cleared afterwards in the same modes.
    ''' </summary>
    Private Sub Print_Start()
        Dim nPrinter As Integer
        Dim i As Integer
        Dim nNumOfPage As Integer

        Try
            ' m_signNID is reset so InputSendData appends 0 unless a signature is uploaded below.
            m_signNID = 0
            ' Signing and uploading happen only outside order mode and when g_bListPrinting is
            ' False; list printing skips both and prints directly.
            If g_eBSG <> enmBuySellGubun.BSG_주문 And g_bListPrinting = False Then
                '----------------------------------------= Ist 추가 2012.4.12 =------------------------------------------------------
                If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_매출 - 1 AndAlso OPT_bSIGN_IMG = True AndAlso OPT_PrtPDASign = True Then
                    ' In sale mode with both signature options on, a sign pad is shown: Abort
                    ' continues without a signature, OK requires the \Sign.bmp file and a positive
                    ' id from UpLoadSign, and any other result cancels printing.
                    Call CardPaymentLogWrite("new FrmSignPad()")
                    Dim SingPad As FrmSignPad = New FrmSignPad
                    SingPad.ShowSkipButton(True)
                    SingPad.lblAmount.Text = TxtTotal.Text
                    Select Case SingPad.ShowDialog()
                        Case Windows.Forms.DialogResult.Abort
                        Case Windows.Forms.DialogResult.OK
                            If File.Exists("\Sign.bmp") = False Then
                                MsgBox("전자서명이 제대로 저장되지 않았습니다. 다시 서명해주십시요.")
                                Exit Sub
                            Else
                                m_signNID = UpLoadSign()

                            End If
                            ' A non-positive id stops here, before the upload, so nothing is sent
                            ' when the chosen signature could not be stored.
                            If m_signNID <= 0 Then Exit Sub
                        Case Else
                            Exit Sub
                    End Select
                End If
                '----------------------------------------= end =------------------------------------------------------


                Cursor.Current = Cursors.WaitCursor

                '2004. 04. 23 수정.

                If InputSendData(False) = False Then Cursor.Current = Cursors.Default : Exit Sub
            End If

            ' Copies come from PrintPageNum2 for list printing and OPT_PrtPiece otherwise; Val
            ' turns a non-numeric value into 0, which makes every loop below run zero times.
            nPrinter = Val(GetOptionValue("Printer", 0))
            If g_bListPrinting = True Then
                nNumOfPage = Val(GetOptionValue("PrintPageNum2", "1"))
            Else
                nNumOfPage = Val(OPT_PrtPiece)
            End If
            ' Each printer type maps to one routine; several simulated types reuse routines of
            ' other types, and PT_SIMUL_BLUE prints the receipt routine in purchase mode and the
            ' large layout otherwise.
            If nPrinter = enmPrinterTYpe.PT_BLUEPINT Then
                For i = 1 To nNumOfPage
                    Blue_print()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_BLUEPINT1300_BIG Then

                For i = 1 To nNumOfPage
                    Blue_Print1300_Big()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_BLUEPINT1300_BOX Then

                For i = 1 To nNumOfPage
                    Blue_Print1300_Box()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_BLUEPINT1300_2LINE Then

                For i = 1 To nNumOfPage
                    Blue_Print1300_2Line()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_EXCELL Then       'AT9700

                For i = 1 To nNumOfPage
                    Prt_AT970()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_OUT_EXCELL Then     'AT9700출력

                For i = 1 To nNumOfPage
                    Prt_AT970_Out()
                Next

            ElseIf nPrinter = enmPrinterTYpe.PT_STARMIC Then       'STM-7100

                For i = 1 To nNumOfPage
                    Prt_STM7100()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_OUT_STARMIC Then   'STM-7100

                For i = 1 To nNumOfPage
                    Prt_STM7100_Out()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_WOOSIN Then        'BIXOLON SPRINTER 우성전자


                For i = 1 To nNumOfPage
                    Prt_WooSim()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_OUT_WOOSIN Then    '출력금지


                For i = 1 To nNumOfPage
                    Prt_WooSim_Out()
                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_BLUE Then
                For i = 1 To nNumOfPage

                    If i_cbWhere.SelectedIndex = enmBuySellGubun.BSG_매입 - 1 Then
                        Blue_prt1300_rec()
                    Else
                        Blue_Print1300_Big()
                    End If

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_BLUE_REC1300 Then
                For i = 1 To nNumOfPage

                    Prt_MC8800p()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_MC8800P Then
                For i = 1 To nNumOfPage

                    Prt_MC8800p_Out()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_MC8800P_OUT Then
                For i = 1 To nNumOfPage

                    Prt_STM7100()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_STM Then
                For i = 1 To nNumOfPage

                    Prt_STM7100_Out()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_OUT_STM Then
                For i = 1 To nNumOfPage

                    Prt_STM_Series()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_SERIES Then
                For i = 1 To nNumOfPage

                    Prt_STM_Series_Big()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_SERIES_Box Then
                For i = 1 To nNumOfPage

                    Prt_STM_Series_Box()

                Next
            ElseIf nPrinter = enmPrinterTYpe.PT_SIMUL_SERIES_2LINE Then
                For i = 1 To nNumOfPage

                    Prt_STM_Series_2Line()

                Next
            End If

            ' InputSendData was called with False, so its own cleartext call received False; here
            ' the form is cleared with True once printing is done.
            If g_eBSG <> enmBuySellGubun.BSG_주문 And g_bListPrinting = False Then Call cleartext(True, True)
            ' Exit Sub still runs the Finally block, which restores the default cursor on every
            ' path, including exceptions.
            Exit Sub

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


End Class
