Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 반품포함 양식 (nW 칸): 반품을 따로 모으지 않고 모든 품목을 입력 순서로 (상품명, 낱개, 단가)
    ''' (규격, 박스, 할인) (바코드, 총수량, 합계액) 세 줄씩 찍고, 금액이 양수인 줄은 정상매출액,
    ''' 나머지는 반품매출액으로 더한다. 반품별도 양식(Prt_AT970, Prt_MC8800p, Prt_STM7100)의 짝.
    ''' </summary>
    Private Sub SlipOut(ByVal info As SlipPrintInfo, ByVal nW As Integer, ByVal prt As SlipLine)
        ' A full-width rule of nW dashes, printed under the header, after the items, and
        ' optionally between items.
        Dim sDash As New String("-"c, nW)
        ' The name part of each item line leaves 13 columns: 3 for the quantity and 10 for the
        ' amount. For nW = 32 that gives 19 columns, and for nW = 42 it gives 29.
        Dim nName As Integer = nW - 13
        Dim dSale, dReturn, dQtyTot, dAmt As Double

        ' Index 1 of i_cbWhere prints the purchase heading. Every other index prints the sale
        ' heading.
        SlipHead(info, OPT_PrtTitle, IIf(i_cbWhere.SelectedIndex = 1, "매    입", "판    매"), nW, prt)
        ' Counting each Hangul syllable as two columns, each header line is exactly nW wide. For
        ' example, 6 + (nW - 19) + 13 = nW.
        If OPT_PrtSale1 = "True" Then prt("상품명" & Space(nW - 19) & "낱개     단가", SL_TEXT)
        If OPT_PrtSale2 = "True" Then prt("규격" & Space(nW - 17) & "박스     할인", SL_TEXT)
        If OPT_PrtSale3 = "True" Then prt("바코드" & Space(nW - 21) & "총수량   합계액", SL_TEXT)
        prt(sDash, SL_TEXT)

        ' Items are printed in table order. Return rows stay in place among the other items.
        For i As Integer = 0 To xDataTable.Rows.Count - 1
            ' Val turns a blank or non-numeric amount into 0.
            dAmt = Val(SlipCell(i, COL_E합계액))
            ' A zero amount falls into the return branch but adds nothing. For example, 12000,
            ' -3000 and 0 give dSale = 12000 and dReturn = -3000.
            If dAmt > 0 Then dSale += dAmt Else dReturn += dAmt
            ' Return quantities are added with their own sign, so they reduce the quantity total.
            dQtyTot += Val(SlipCell(i, 6))
            ' Indexes 2, 5 and 7 are 상품명, 낱개 and 단가 in the column order that Load_Trader creates.
            If OPT_PrtSale1 = "True" Then prt(HLeft(SlipCell(i, 2), nName, False) & SlipCell(i, 5).PadLeft(3) & SlipAmt(Val(SlipCell(i, 7))).PadLeft(10), SL_TEXT)
            ' With OPT_PrtNotNorm on, the spec text is blanked, but HLeft still pads the field, so
            ' box and discount stay aligned.
            If OPT_PrtSale2 = "True" Then prt(HLeft(IIf(OPT_PrtNotNorm = "True", "", SlipCell(i, 3)), nName, False) & SlipCell(i, 4).PadLeft(3) & SlipAmt(Val(SlipCell(i, COL_E할일액_수발주구분))).PadLeft(10), SL_TEXT)
            ' Reuses dAmt, so the printed amount is the same value that went into the totals.
            If OPT_PrtSale3 = "True" Then prt(HLeft(SlipCell(i, COL_E바코드), nName, False) & SlipCell(i, 6).PadLeft(3) & SlipAmt(dAmt).PadLeft(10), SL_TEXT)
            If PrintDivLine_Opt = "True" Then prt(sDash, SL_TEXT)
        Next

        prt(sDash, SL_TEXT)
        prt("정상매출액: " & SlipAmt(dSale).PadLeft(nW - 12), SL_TEXT)
        prt("반품매출액: " & SlipAmt(dReturn).PadLeft(nW - 12), SL_TEXT)
        If OPT_PrtTotalCnt = "True" Then prt("총수량합계: " & SlipAmt(dQtyTot).PadLeft(nW - 12), SL_TEXT)
        ' dReturn is never positive, so dSale - Abs(dReturn) equals dSale + dReturn. For example,
        ' 50000 and -8000 give 42000. Wide forms pad the big total to 15 columns, and the
        ' 32-column form pads it to 10.
        If OPT_PrtTotalVeiw = "True" Then prt("합계: " & SlipAmt(dSale - Math.Abs(dReturn)).PadLeft(IIf(nW > 32, 15, 10)), SL_BIG) : prt(sDash, SL_TEXT)
        ' The footer receives the net amount, sales plus returns.
        SlipFoot(info, dSale + dReturn, nW, prt)
    End Sub

    ''' <summary>AT970 반품포함 (32칸). Prt_AT970 과 같이 글 묶음(packet)으로 보낸다.</summary>
    Private Sub Prt_AT970_Out()
        Dim info As SlipPrintInfo
        Dim oText, oHead, oTitle As PrinterDLL_Net.Printer.TextOptions
        Dim nLines As Integer

        Try
            If Not LoadSlipPrintInfo(info) Then Exit Sub

            ' Three option sets build on each other. Plain text comes first, the head set adds
            ' emphasis and double width, and the title set adds double height on top of that.
            oText = Nothing
            oText.bFont_A_B = PrinterDLL_Net.Printer.PRNT_FONT.A_SPACE_13x24
            oText.nJustification = PrinterDLL_Net.Printer.PRNT_JUSTIFICATION.LEFT
            oText.nLineFeed_mm = PrinterDLL_Net.Printer.PRNT_LINE_FEED.NO_MORE
            oHead = oText
            oHead.bEmphasized = PrinterDLL_Net.Printer.PRNT_EMPHASIZE.EMPHASIZE_ON
            oHead.bDouble_Width = PrinterDLL_Net.Printer.PRNT_DOUBLE_WIDTH.DOUBLE_WIDTH_ON
            oTitle = oHead
            oTitle.bDouble_Height = PrinterDLL_Net.Printer.PRNT_DOUBLE_HEIGHT.DOUBLE_HEIGHT_ON

            ' The speed and strobe settings are applied before any packet is built.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)
            ' The plain set is the packet default, so SL_TEXT lines need no switch.
            print.PrnDef_TextPacketSetOptions(oText)

            SlipOut(info, 32, Sub(sText, nKind)
                                  If nKind = SL_TITLE Then
                                      print.PrnDef_TextPacketSetOptions(oTitle)
                                  ElseIf nKind <> SL_TEXT Then
                                      print.PrnDef_TextPacketSetOptions(oHead)
                                  End If
                                  print.PrnDef_TextPacketAddString(sText & vbNewLine)
                                  If nKind <> SL_TEXT Then print.PrnDef_TextPacketSetOptions(oText)
                                  ' Prt_AT970 처럼 중간중간 보낸다
                                  nLines += 1
                                  If nLines Mod 20 = 0 Then AT970SendPacket()
                              End Sub)

            ' The loop runs Val(OPT_PrtBlank) + 1 times. For example, "2" feeds three blank lines,
            ' and an empty option feeds one.
            For j As Integer = 0 To Val(OPT_PrtBlank)
                print.PrnDef_TextPacketAddString(vbNewLine)
            Next
            ' This final send flushes whatever lines remain since the last multiple of 20.
            AT970SendPacket()
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AT970SendPacket()
        print.PrnDef_TextPacketSend()
        ' Only results 1, 2 and 3 raise a message. Any other result returns silently.
        Select Case print.PrnDef_PrintAndWaitComplete(50)
            Case 1 : MyMsgBox("No Paper", "")
            Case 2 : MyMsgBox("Ack Timerout", "")
            Case 3 : MyMsgBox("Response TimeOut", "")
        End Select
    End Sub

    ''' <summary>M3 MC-8800p 반품포함 (42칸). Prt_MC8800p 와 같이 한 줄씩 스풀에 넣고 바로 찍는다.</summary>
    Private Sub Prt_MC8800p_Out()
        Dim info As SlipPrintInfo
        Dim bBold As Boolean = (OPT_PrtBold = "True")

        Try
            If Not LoadSlipPrintInfo(info) Then Exit Sub

            ' Each slip line is spooled and printed immediately by MC8800pLine, with no batching.
            SlipOut(info, 42, Sub(sText, nKind) MC8800pLine(sText, nKind, bBold))
            ' As in the AT970 path, this gives Val(OPT_PrtBlank) + 1 blank lines.
            For i As Integer = 0 To Val(OPT_PrtBlank)
                MC8800pLine("", SL_TEXT, bBold)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MC8800pLine(ByVal sText As String, ByVal nKind As Integer, ByVal bBold As Boolean)
        Dim nSize As Integer = 0
        ' The size is 3 for the title and 2 for head or big lines. Plain text keeps 0.
        If nKind = SL_TITLE Then
            nSize = 3
        ElseIf nKind <> SL_TEXT Then
            nSize = 2
        End If
        ' Only title and head lines use justification 1. Big-total and text lines use 0.
        dllPrinter.SetJustification_Printer(IIf(nKind = SL_TITLE OrElse nKind = SL_HEAD, 1, 0))
        dllPrinter.Save_Spool_Printer(sText & vbCrLf, nSize, bBold)
        dllPrinter.Print_Spool_Printer(True)
    End Sub

    ''' <summary>STM7100 반품포함 (42칸). Prt_STM7100 과 같은 PrinterControl 설정.</summary>
    Private Sub Prt_STM7100_Out()
        Dim info As SlipPrintInfo
        Dim nBold As Integer = IIf(OPT_PrtBold = "True", 2, 0)
        Dim nRslt As Integer
        Dim bPrinterOpen As Boolean = False

        Try
            If Not LoadSlipPrintInfo(info) Then Exit Sub

            PrinterControl.PrinterOpen()
            ' The flag is set only after PrinterOpen returns, so Finally closes only a printer
            ' that was opened.
            bPrinterOpen = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFontLang(2012)
            PrinterControl.PrinterSetBold(2000 + nBold)

            SlipOut(info, 42, Sub(sText, nKind)
                                  ' Title and head lines change size and alignment. Other non-text
                                  ' kinds change only size, and plain text changes nothing.
                                  Select Case nKind
                                      Case SL_TITLE
                                          PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                                          PrinterControl.PrinterSetFontSize(2004, 2005)
                                          PrinterControl.PrinterSetAlign(2101)
                                      Case SL_HEAD
                                          PrinterControl.PrinterSetFontSize(2004, 2000)
                                          PrinterControl.PrinterSetAlign(2101)
                                      Case SL_TEXT
                                      Case Else
                                          PrinterControl.PrinterSetFontSize(2004, 2000)
                                  End Select
                                  PrinterControl.PrinterPrint(sText & vbCrLf)
                                  If nKind <> SL_TEXT Then
                                      PrinterControl.PrinterSetFontSize(2000, 2000)
                                      PrinterControl.PrinterSetAlign(2100)
                                      PrinterControl.PrinterSetBold(2000 + nBold)
                                  End If
                              End Sub)

            ' Unlike the other two printers, this feeds exactly Val(OPT_PrtBlank) lines.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))
            nRslt = PrinterControl.PrinterWaitComplete()
            ' For results 999, 1017 and 1018 the printer is closed on the next line and the flag
            ' is cleared, so Finally does not close it again. For any other result, Finally does
            ' the close.
            bPrinterOpen = Not (nRslt = 999 Or nRslt = 1017 Or nRslt = 1018)
            If nRslt = 999 Or nRslt = 1017 Or nRslt = 1018 Then PrinterControl.PrinterClose()
            If nRslt = 1017 Then
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf nRslt = 1018 Then
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' This also runs when an exception occurs after PrinterOpen, so the port is released
            ' on that path too.
            If bPrinterOpen Then PrinterControl.PrinterClose()
        End Try
    End Sub

End Class
