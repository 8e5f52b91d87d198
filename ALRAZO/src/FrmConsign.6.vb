Imports Bluebird.BIP.Printer

Partial Public Class FrmConsign
    Inherits System.Windows.Forms.Form

    'DataTable의 구조에 대해 정의함.

    Private Sub Blue_Print1300_2Line()
        Dim pIdx As Integer
        Dim NormPrice As Double ' 단가
        Dim RowTotal As Double ' 행합계
        Dim TotalMoney_01 As Double
        Dim TotalMoney_02 As Double
        Dim TotalMoney_03 As Double
        Dim Poutstanding_Balance As Double  ' As Double '당일 출고건에 대한 잔금
        Dim dBalance As Double

        Dim RCnt As Integer

        Dim rt As Integer

        Dim temp_qty As Double, temp_price As Double
        Dim Sum_qty As Double, Sum_saleqty As Double
        Dim sum_real_baln_money As Double

        Dim cms() As String

        Dim sMyOfficeName As String, sMyCompName As String, sMyCeoname As String
        Dim sMyAddr1 As String, sMyAddr2 As String, sMyTelNo1 As String, sMyCompSn As String
        Dim sCompCode As String, sCeoname As String, sAddr1 As String, sAddr2 As String, sTelno1 As String
        Dim pname As String
        Dim sh_code As String

        Dim m_bCancel As Boolean
        Dim Printer As New Printer
        Dim TmpStr As String = ""
        Dim TempStr As String = ""
        Dim byteArr(2) As Byte
        Dim PrnPitch As Long

        m_bCancel = False

        Try

            Dim s_enter As String = ""
            s_enter &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            s_enter &= " SELECT u.name, o.compname,  o.ceoname,  o.addr1,  o.addr2,  o.telno1, o.compsn "
            s_enter &= " FROM local_user AS u "
            s_enter &= " LEFT JOIN office AS o ON u.ocode = o.code "
            s_enter &= " WHERE u.code = '" & Replace(g_sUsercode, "'", "''") & "' "
            Dim response_stock As String = SendDataToServer(s_enter)

            ' The server reply begins with one status character, and "e" marks an error. The rest
            ' is tab-separated fields in SELECT order, so field 0 is the user name and the company
            ' fields start at index 1. An empty reply makes Substring throw, which lands in the
            ' Catch below.
            If Not response_stock.Substring(0, 1) = "e" Then
                response_stock = response_stock.Substring(1)

                cms = response_stock.Split(Chr(9))

                '담당자
                sMyOfficeName = g_sUsername
                sMyCompName = cms(1)
                sMyCeoname = cms(2)
                sMyAddr1 = cms(3)
                sMyAddr2 = cms(4)
                sMyTelNo1 = cms(5)
                sMyCompSn = cms(6)
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If


            s_enter = ""
            s_enter &= g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "7" & vbCr
            s_enter &= " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            s_enter &= " FROM customer "
            s_enter &= " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"
            s_enter &= " AND part <> 9 "

            response_stock = SendDataToServer(s_enter)

            If Not response_stock.Substring(0, 1) = "e" Then
                response_stock = response_stock.Substring(1)

                cms = response_stock.Split(Chr(9))

                '거래처
                sCompCode = cms(0)
                sCeoname = cms(1)
                sAddr1 = cms(2)
                sAddr2 = cms(3)
                sTelno1 = cms(4)
                ' Sale balance minus buy balance, e.g. curn_baln_sale 500,000 and curn_baln_buy
                ' 200,000 give 300,000.
                dBalance = Val(cms(6)) - Val(cms(5))
            Else
                MyMsgBox("통신 상태가 좋지 못합니다.", "")
                Exit Sub
            End If

            '20150526 추가됨
            If OPT_PrtBold = "True" Then
                ' PrnPitch goes as the second PrintText argument on most lines and is added to 8
                ' for the headings, so turning the option on raises each of those values by one.
                PrnPitch = 1
            Else
                PrnPitch = 0
            End If

            ' Finally runs on every exit from this Try, including the Exit Sub calls above, so
            ' WaitUntilPrintEnd and Close are always reached.
            If Not Printer.Open(0) Then
                '# Error #
                MyMsgBox("Open Error", "")
                Exit Sub
            End If

            Printer.SetDensity(4)
            Printer.SetLineSpacing(24)

            Printer.RegisterFontType(2)

            If OPT_PrtTitleVeiw = "True" Then
                ' List printing always prints a fixed title; otherwise the configured OPT_PrtTitle
                ' is used.
                Printer.PrintText(CStr(IIf(g_bListPrinting, "내 역 서", OPT_PrtTitle) + vbCrLf), 58)
            End If

            '전송누락발생!!! 추가시
            If g_bListPrinting = False Then
                ' The send-failure warning is printed only on slips, not on lists, and reads
                ' m_bSendSuccess as Refresh_Trader last left it.
                If Not m_bSendSuccess Then
                    Printer.PrintText("전송누락발생!!!" & vbCrLf, PrnPitch)
                End If
            End If


            Printer.PrintText(" " & vbCrLf, PrnPitch)

            If OPT_PrtDateVeiw = "True" Then
                Printer.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, PrnPitch)
            End If

            If OPT_PrtGongVeiw = "True" Then
                Printer.PrintText("================================" & vbCrLf, PrnPitch)

                Printer.PrintText("   공  급  자   " & vbCrLf, 8 + PrnPitch)

                Printer.PrintText("================================" & vbCrLf, PrnPitch)

                Printer.PrintText("공  급  자: " & sMyCompName & vbCrLf, PrnPitch)
                Printer.PrintText("사업자  NO: " & sMyCompSn & vbCrLf, PrnPitch)
                Printer.PrintText("대  표  자: " & sMyCeoname & vbCrLf, PrnPitch)
                Printer.PrintText("담  당  자: " & sMyOfficeName & vbCrLf, PrnPitch)
                Printer.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, PrnPitch)
                Printer.PrintText("주      소: " & sMyAddr1 & sMyAddr2 & vbCrLf, PrnPitch)
                Printer.PrintText("전화  번호: " & sMyTelNo1 & vbCrLf, PrnPitch)
            End If

            If OPT_PrtBatVeiw = "True" Then
                Printer.PrintText("================================" & vbCrLf, PrnPitch)

                Printer.PrintText("   공급받는자   " & vbCrLf, 8 + PrnPitch)
                Printer.PrintText("================================" & vbCrLf, PrnPitch)

                Printer.PrintText("공급받는자: " & sCompCode & vbCrLf, PrnPitch)
                Printer.PrintText("대  표  자: " & sCeoname & vbCrLf, PrnPitch)
                Printer.PrintText("주      소: " & sAddr1 & sAddr2 & vbCrLf, PrnPitch)
                Printer.PrintText("전화  번호: " & sTelno1 & vbCrLf, PrnPitch)

            End If


            Printer.PrintText(" " & vbCrLf, PrnPitch)


            Printer.PrintText("================================" & vbCrLf, PrnPitch)

            ' Index 0 prints the receiving heading; every other index prints the sales heading.
            If i_cbWhere.SelectedIndex = 0 Then
                Printer.PrintText("    입    고    " & vbCrLf, 8 + PrnPitch)
            Else
                Printer.PrintText("    판    매    " & vbCrLf, 8 + PrnPitch)
            End If

            Printer.PrintText("================================" & vbCrLf, PrnPitch)

            If OPT_PrtSale1 = "True" Then
                Printer.PrintText(" 상품명          수량      단가 " & vbCrLf, PrnPitch)
            End If

            If OPT_PrtSale2 = "True" Then
                Printer.PrintText("                           금액 " & vbCrLf, PrnPitch)
            End If
            Printer.PrintText("--------------------------------" & vbCrLf, PrnPitch)

            ' Every counter and total is zeroed here, before the row loop adds to them.
            RowTotal = 0 : TotalMoney_02 = 0
            TotalMoney_01 = 0
            TotalMoney_03 = 0
            RCnt = 0
            Sum_qty = 0
            sum_real_baln_money = 0
            Sum_saleqty = 0
            NormPrice = 0
            Poutstanding_Balance = 0

            ' The loop counts rows from xDataTable but reads the cells from DGConsign, so grid row
            ' pIdx must show table row pIdx.
            For pIdx = 0 To xDataTable.Rows.Count - 1

                ' Rows whose column-5 quantity is negative are skipped entirely. They are not
                ' printed, not counted in RCnt and not added to either total.
                If Val(DGConsign.Item(pIdx, 5)) >= 0 Then

                    temp_qty = Val(DGConsign.Item(pIdx, 5))
                    temp_price = Val(DGConsign.Item(pIdx, 6))
                    RowTotal = Val(DGConsign.Item(pIdx, COL_E합계액))

                    TotalMoney_01 += RowTotal
                    Sum_qty += Val(temp_qty)

                    ' The product name is fitted to the width held in COL_ETYPE, so the quantity
                    ' and price columns line up after it.
                    pname = HLeft(DGConsign.Item(pIdx, 1), COL_ETYPE, False)
                    If OPT_PrtNotNorm = "True" Then
                        sh_code = HLeft("", 19, False)
                    Else
                        sh_code = HLeft(DGConsign.Item(pIdx, 2), 19, False)
                    End If


                    If OPT_PrtSale1 = "True" Then
                        '20091110 OPT_ConPriceView 추가(입고확인 여부)
                        If OPT_ConPriceView = "True" Then
                            ' With OPT_ConPriceView on, only the name and quantity print, and the
                            ' price and amount stay hidden on every line. PadLeft(4) widens short
                            ' quantities but never cuts longer ones.
                            Printer.PrintText(pname & _
                                         Format(temp_qty, "").PadLeft(4) & vbCrLf, PrnPitch)
                        Else
                            Printer.PrintText(pname & _
                                           Format(temp_qty, "").PadLeft(4) & _
                                           Format(temp_price, "#,##0.###").PadLeft(COL_E입고창고코드) & vbCrLf, PrnPitch)
                        End If

                    End If

                    If OPT_PrtSale2 = "True" Then
                        '금액열...
                        If OPT_ConPriceView = "False" Then
                            ' The amount is right-aligned to 32 characters, the width of the
                            ' separator lines, e.g. 12345.5 prints as "12,345.5" at the right
                            ' edge.
                            Printer.PrintText(Format(RowTotal, "#,##0.###").PadLeft(32) & vbCrLf, PrnPitch)
                        End If
                    End If

                    If PrintDivLine_Opt = "True" Then
                        Printer.PrintText("--------------------------------" & vbCrLf, PrnPitch)
                    End If

                    RCnt += 1
                End If

            Next pIdx

            ' The count and total block prints only when at least one row passed the quantity
            ' filter. These lines always use 1 as the second argument, whatever PrnPitch is.
            If RCnt > 0 Then
                Printer.PrintText("--------------------------------" & vbCrLf, PrnPitch)
                If i_cbWhere.SelectedIndex = 0 Then
                    '20091110 OPT_ConPriceView 추가(입고확인 여부)
                    If OPT_ConPriceView = "True" Then
                        Printer.PrintText("입고합계(" & _
                                                      (RCnt.ToString).PadLeft(2) & "건):" & vbCrLf, 1)
                    Else
                        Printer.PrintText("입고합계(" & _
                                               (RCnt.ToString).PadLeft(2) & "건):" & _
                                               Format(TotalMoney_01, "#,##0.###").PadLeft(COL_ETYPE) & vbCrLf, 1)
                    End If
                Else
                    '20091110 OPT_ConPriceView 추가(입고확인 여부)
                    If OPT_ConPriceView = "True" Then
                        Printer.PrintText("판매합계(" & _
                                             (RCnt.ToString).PadLeft(2) & "건):" & vbCrLf, 1)
                    Else
                        Printer.PrintText("판매합계(" & _
                                                   (RCnt.ToString).PadLeft(2) & "건):" & _
                                                   Format(TotalMoney_01, "#,##0.###").PadLeft(COL_ETYPE) & vbCrLf, 1)
                    End If
                End If

                Printer.PrintText("================================" & vbCrLf, PrnPitch)

            End If

            ' RCnt is already printed above, so resetting it here changes no output.
            RCnt = 0
            If OPT_PrtTotalCnt = "True" Then
                ' The quantity total prints even when prices are hidden, because it holds only
                ' Sum_qty.
                Printer.PrintText("총수량합계: " & Format(Sum_qty, "#,##0.###").PadLeft(20) & vbCrLf, PrnPitch)
            End If


            If OPT_PrtTotalVeiw = "True" Then
                '###
                If OPT_ConPriceView = "False" Then
                    ' The grand total shows only when prices are not hidden; the separator under
                    ' it prints in both cases.
                    Printer.PrintText("합계: " & Format(Val(TotalMoney_01), "#,##0.###").PadLeft(COL_M입고사업장) & vbCrLf, 8)
                End If
                Printer.PrintText("--------------------------------" & vbCrLf, PrnPitch)
            End If

            ' The memo and signature area appear only on slips, never on list printouts.
            If g_bListPrinting = False Then
                If OPT_PrtBottMemo <> "" Then
                    Printer.PrintText("================================" & vbCrLf, PrnPitch)
                    Printer.PrintText(OPT_PrtBottMemo & vbCrLf, PrnPitch)
                End If

                If OPT_PrtSainVeiw = "True" Then
                    Printer.PrintText("================================" & vbCrLf, PrnPitch)
                    Printer.PrintText("" & vbCrLf, PrnPitch)
                    Printer.PrintText("서명 : " & vbCrLf, 8)
                    Printer.PrintText("" & vbCrLf, PrnPitch)
                    Printer.PrintText("================================" & vbCrLf, PrnPitch)
                End If
            End If


            ' The loop runs from 0 to the option value inclusive, so "3" feeds 4 blank lines. An
            ' empty or non-numeric option gives Val 0 and still feeds one line.
            For rt = 0 To Val(OPT_PrtBlank)
                Printer.PrintText(vbCrLf, 0)
            Next

        Catch ex As Exception
            ' Errors such as a short server reply or a missing field index end the printout here
            ' with a message.
            MyMsgBox(ex.Message, "")
        Finally

            Printer.WaitUntilPrintEnd()
            Printer.Close()

        End Try

    End Sub

    Private Sub Refresh_Trader(ByVal ccode As String, ByVal totalcount As Integer, ByVal totalmoney As Double)
        ' The result form gets the customer name and then loads the server's rows for this
        ' customer and count.
        Dim FormToLoad As New FrmInputResult

        FormToLoad.LabComp.Text = txtCName.Text

        ' Index 0 passes COL_M입고사업장 as the first argument and index 1 passes COL_E입고창고코드. Any
        ' other index skips the load, leaving m_RowCount at its previous value for the check
        ' below.
        If i_cbWhere.SelectedIndex = 0 Then
            m_RowCount = FormToLoad.Load_Search_Trader(COL_M입고사업장, ccode, totalcount, totalmoney, 0, 0)

        ElseIf i_cbWhere.SelectedIndex = 1 Then
            '출고내역
            m_RowCount = FormToLoad.Load_Search_Trader(COL_E입고창고코드, ccode, totalcount, totalmoney, 0, 0)
        End If


        Cursor.Current = Cursors.Default

        FormToLoad.ShowDialog()

        ' The server count is expected to be one more than the rows sent, e.g. 4 rows sent and 5
        ' server rows counts as success. The flag set here is what the print routine and
        ' ConsignSendData read.
        If totalcount = (m_RowCount - 1) Then
            m_bSendSuccess = True
        Else
            m_bSendSuccess = False
        End If

    End Sub


End Class
