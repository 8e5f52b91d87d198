Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 재고이동 전표를 AT970 으로 32칸에 찍는다. 다른 PrintMove_ 양식과 같이 머리 정보는 그리드 첫 줄,
    ''' 품목은 m_RowCount 줄. 글 묶음(packet)을 한 번에 보낸다.
    ''' </summary>
    Private Sub PrintMove_AT970()
        ' Three style sets are built in layers: oText is the body style, oHead starts from it and
        ' turns on emphasis and double width for section headings, and oTitle starts from oHead
        ' and adds double height for the title line.
        Dim oText, oHead, oTitle As PrinterDLL_Net.Printer.TextOptions
        Dim iRow As Integer
        Dim nReturn As Integer

        Try
            oText = Nothing
            oText.bFont_A_B = PrinterDLL_Net.Printer.PRNT_FONT.A_SPACE_13x24
            ' Body text is emphasized only when the OPT_PrtBold setting is the string "True". Any
            ' other value, including empty, leaves body text plain.
            oText.bEmphasized = IIf(OPT_PrtBold = "True", PrinterDLL_Net.Printer.PRNT_EMPHASIZE.EMPHASIZE_ON, 0)
            oText.nJustification = PrinterDLL_Net.Printer.PRNT_JUSTIFICATION.LEFT
            oText.nLineFeed_mm = PrinterDLL_Net.Printer.PRNT_LINE_FEED.NO_MORE
            oHead = oText
            oHead.bEmphasized = PrinterDLL_Net.Printer.PRNT_EMPHASIZE.EMPHASIZE_ON
            oHead.bDouble_Width = PrinterDLL_Net.Printer.PRNT_DOUBLE_WIDTH.DOUBLE_WIDTH_ON
            oTitle = oHead
            oTitle.bDouble_Height = PrinterDLL_Net.Printer.PRNT_DOUBLE_HEIGHT.DOUBLE_HEIGHT_ON

            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            ' The style is switched before each string that needs a different look. The packet
            ' then returns to oText so that the blank line and the rules after the title print as
            ' body text.
            print.PrnDef_TextPacketSetOptions(oTitle)
            ' The move-plan table prints a plan title, and every other table prints a history
            ' title. The rest of the layout is the same for both.
            If TBL_NAME = "invn_move_plan" Then
                print.PrnDef_TextPacketAddString("재고 이동 계획" & vbNewLine)
            Else
                print.PrnDef_TextPacketAddString("재고 이동 내역" & vbNewLine)
            End If
            print.PrnDef_TextPacketSetOptions(oText)
            print.PrnDef_TextPacketAddString(vbNewLine)

            print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            print.PrnDef_TextPacketSetOptions(oHead)
            print.PrnDef_TextPacketAddString("    정    보" & vbNewLine)
            print.PrnDef_TextPacketSetOptions(oText)
            print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            ' All header fields come from grid row 0: columns 6 to 9 hold the out and in site and
            ' warehouse, column 0 holds the date and COL_M처리자 holds the handler. The grid must
            ' therefore have a row 0 before this runs.
            print.PrnDef_TextPacketAddString("출사업장: " & DGStore.Item(0, 6).ToString & vbNewLine)
            print.PrnDef_TextPacketAddString("출고창고: " & DGStore.Item(0, 7).ToString & vbNewLine)
            print.PrnDef_TextPacketAddString("입사업장: " & DGStore.Item(0, 8).ToString & vbNewLine)
            print.PrnDef_TextPacketAddString("입고창고: " & DGStore.Item(0, 9).ToString & vbNewLine)
            print.PrnDef_TextPacketAddString("처리일자: " & DGStore.Item(0, 0).ToString & vbNewLine)
            print.PrnDef_TextPacketAddString("처 리 자: " & DGStore.Item(0, COL_M처리자).ToString & vbNewLine)

            print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            print.PrnDef_TextPacketSetOptions(oHead)
            print.PrnDef_TextPacketAddString("    내    역" & vbNewLine)
            print.PrnDef_TextPacketSetOptions(oText)
            print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            print.PrnDef_TextPacketAddString(" 상품명/규격              수량  " & vbNewLine)
            print.PrnDef_TextPacketAddString("--------------------------------" & vbNewLine)

            ' 1 + 25 + 1 + 5 = 32칸
            For iRow = 0 To m_RowCount - 1
                ' The quantity in column 5 goes through Val, so non-numeric text prints as 0. It
                ' is then formatted with thousands separators and up to three decimals, and padded
                ' left to 5 characters: 12 gives "   12" and 2.5 gives "  2.5". PadLeft only pads,
                ' so "1,234.5" keeps all 7 characters.
                print.PrnDef_TextPacketAddString(" " & HLeft(DGStore.Item(iRow, 1).ToString & "/" & DGStore.Item(iRow, 2).ToString, 25, False) & " " & Format(Val(DGStore.Item(iRow, 5)), "#,##0.###").PadLeft(5) & vbNewLine)
            Next

            print.PrnDef_TextPacketAddString("================================" & vbNewLine)
            ' This prints m_RowCount, the number of item lines, not a sum of the quantities.
            print.PrnDef_TextPacketAddString("품목수량 : " & m_RowCount & " 개" & vbNewLine)
            ' OPT_PrtBlank sets how many empty lines are fed at the end. An empty or non-numeric
            ' value gives Val 0, so no line is added.
            For iRow = 1 To CInt(Val(OPT_PrtBlank))
                print.PrnDef_TextPacketAddString(vbNewLine)
            Next

            ' Nothing reaches the printer until this send, because every line above was only added
            ' to the packet.
            print.PrnDef_TextPacketSend()
            ' Return codes 1, 2 and 3 each show their own message. Any other code is taken as a
            ' finished print and shows nothing.
            nReturn = print.PrnDef_PrintAndWaitComplete(50)
            If nReturn = 1 Then
                MyMsgBox("No Paper", "")
            ElseIf nReturn = 2 Then
                MyMsgBox("Ack Timerout", "")
            ElseIf nReturn = 3 Then
                MyMsgBox("Response TimeOut", "")
            End If
        Catch ex As Exception
            ' Any exception raised while building or sending the packet is reported to the user as
            ' its message text.
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>재고이동 전표를 Blue Bird 1300 으로 32칸에 찍는다.</summary>
    Private Sub PrintMove_Bip1300()
        ' Unlike the AT970 path, this printer is written to line by line, with a style value
        ' passed on each PrintText call.
        Dim bp As New Bluebird.BIP.Printer.Printer
        Dim nBold As Long = IIf(OPT_PrtBold = "True", 1, 0)
        Dim iRow As Integer

        Try
            ' Exit Sub inside the Try still runs the Finally block, so WaitUntilPrintEnd and Close
            ' are also called after a failed Open.
            If Not bp.Open(0) Then
                MyMsgBox("Open Error", "")
                Exit Sub
            End If
            ' Density, line spacing and font type are set once, before any text is sent.
            bp.SetDensity(4)
            bp.SetLineSpacing(24)
            bp.RegisterFontType(2)

            If TBL_NAME = "invn_move_plan" Then
                bp.PrintText("재고 이동 계획" & vbCrLf, 58)
            Else
                bp.PrintText("재고 이동 내역" & vbCrLf, 58)
            End If
            bp.PrintText(vbCrLf, nBold)

            bp.PrintText("================================" & vbCrLf, nBold)
            bp.PrintText("   정    보" & vbCrLf, 8 + nBold)
            bp.PrintText("================================" & vbCrLf, nBold)
            bp.PrintText("출사업장: " & DGStore.Item(0, 6).ToString & vbCrLf, nBold)
            bp.PrintText("출고창고: " & DGStore.Item(0, 7).ToString & vbCrLf, nBold)
            bp.PrintText("입사업장: " & DGStore.Item(0, 8).ToString & vbCrLf, nBold)
            bp.PrintText("입고창고: " & DGStore.Item(0, 9).ToString & vbCrLf, nBold)
            bp.PrintText("처리일자: " & DGStore.Item(0, 0).ToString & vbCrLf, nBold)
            bp.PrintText("처 리 자: " & DGStore.Item(0, COL_M처리자).ToString & vbCrLf, nBold)

            bp.PrintText("================================" & vbCrLf, nBold)
            bp.PrintText("   내    역" & vbCrLf, 8 + nBold)
            bp.PrintText("================================" & vbCrLf, nBold)
            bp.PrintText(" 상품명/규격              수량  " & vbCrLf, nBold)
            bp.PrintText("--------------------------------" & vbCrLf, nBold)

            For iRow = 0 To m_RowCount - 1
                ' Each line has the same 1 + 25 + 1 + 5 layout as the AT970 version: it reads the
                ' same grid columns and uses the same HLeft width and PadLeft.
                bp.PrintText(" " & HLeft(DGStore.Item(iRow, 1).ToString & "/" & DGStore.Item(iRow, 2).ToString, 25, False) & " " & Format(Val(DGStore.Item(iRow, 5)), "#,##0.###").PadLeft(5) & vbCrLf, nBold)
            Next

            bp.PrintText("================================" & vbCrLf, nBold)
            bp.PrintText("품목수량 : " & m_RowCount & " 개" & vbCrLf, nBold)
            For iRow = 1 To CInt(Val(OPT_PrtBlank))
                ' Blank feed lines are passed 0, so they never carry the bold setting.
                bp.PrintText(vbCrLf, 0)
            Next
        Catch ex As Exception
        Finally
            ' This runs after success, after an exception and after the early exit, so the printer
            ' is always closed. Exceptions caught here show no message.
            bp.WaitUntilPrintEnd()
            bp.Close()
        End Try
    End Sub

End Class
