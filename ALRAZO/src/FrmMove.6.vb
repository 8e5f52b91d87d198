' Prints a stock-move slip from the DGStore grid, with one routine for each printer interface. All
' four routines work the same way: a centred title chosen by TBL_NAME, an info block read from
' grid row 0, a detail line for each of rows 0 to m_RowCount - 1 with name/spec and quantity, then
' an item count and OPT_PrtBlank blank lines. PrintMove_MC8800p and PrintMove_STM7100 lay the slip
' out 42 columns wide, and the Woosim and STM7700 routines use 32 columns. Each routine has its
' own call order: open or init, then format and print, then close. PrintMove_MC8800p is the
' exception, because it sends each line as soon as it is spooled, while the Woosim routine holds
' everything until a single PrintSpool call. Any exception ends up in a message box; the Woosim
' and STM catches also try to close the printer.
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the slip on the MC8800p layout, 42 columns wide, sending each line as soon as it is
    ''' spooled. Any exception ends the slip at that point with a message, and lines already sent
    ''' stay on paper.
    ''' </summary>
    Private Sub PrintMove_MC8800p()
        Dim dQty As Double
        Dim strGoods_Name As String
        Dim strGoods_Format As String
        Dim nLineFeed As Integer

        ' iRow is never assigned before the header block, so it is 0 there; it is then reused as
        ' the detail loop counter.
        Dim iRow As Long
        Dim isBoldPrt As Boolean
        Try
            ' isBoldPrt goes to every Save_Spool_Printer call below, so the option affects the
            ' title, the rules and the rows alike.
            If OPT_PrtBold = "True" Then
                isBoldPrt = True
            Else
                isBoldPrt = False
            End If

            ' TBL_NAME only picks the title text; the rest of the slip is identical for both
            ' tables.
            If TBL_NAME = "invn_move_plan" Then
                dllPrinter.SetJustification_Printer(Align.Center)
                ' The text has no format placeholders, so String.Format returns it unchanged. The
                ' number that reaches the printer is Save_Spool_Printer's second argument: 3 for
                ' the title, 2 for section headings and 0 for all other lines.
                dllPrinter.Save_Spool_Printer(String.Format("재고 이동 계획" & vbCrLf, 3), 3, isBoldPrt)
                dllPrinter.Print_Spool_Printer(True)
            Else
                dllPrinter.SetJustification_Printer(Align.Center)
                dllPrinter.Save_Spool_Printer(String.Format("재고 이동 내역" & vbCrLf, 3), 3, isBoldPrt)
                dllPrinter.Print_Spool_Printer(True)
            End If
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)

            ' Alignment is restated before each line. The centred headings sit between
            ' left-aligned rules, so each switch back to Left keeps the rules and fields at the
            ' margin.
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Center)
            dllPrinter.Save_Spool_Printer(String.Format("정    보" & vbCrLf, 2), 2, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(Align.Left)
            ' iRow is still 0 here, so every header field comes from the first grid row. The grid
            ' must hold at least one row, or this read fails and the Catch stops the slip
            ' after the headings.
            dllPrinter.Save_Spool_Printer("출사업장: " & DGStore.Item(iRow, 6).ToString & vbCrLf, 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer("출고창고: " & DGStore.Item(iRow, 7).ToString & vbCrLf, 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer("입사업장: " & DGStore.Item(iRow, 8).ToString & vbCrLf, 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer("입고창고: " & DGStore.Item(iRow, 9).ToString & vbCrLf, 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer("처리일자: " & DGStore.Item(iRow, 0).ToString & vbCrLf, 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer("처 리 자: " & DGStore.Item(iRow, COL_M처리자).ToString & vbCrLf, 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Center)
            dllPrinter.Save_Spool_Printer(String.Format("내    역" & vbCrLf, 2), 2, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            ' The quantity label sits at the right so that it lines up over the 5-character
            ' quantity field of the detail lines.
            dllPrinter.Save_Spool_Printer(String.Format(" 상품명/규격                        수량  " & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)


            ' With m_RowCount at 0 the loop body never runs, but the header above has already read
            ' row 0.
            For iRow = 0 To m_RowCount - 1
                strGoods_Name = DGStore.Item(iRow, 1).ToString
                strGoods_Format = DGStore.Item(iRow, 2).ToString
                ' Val reads only the leading number, so "12.5" gives 12.5, "1,234" stops at the
                ' comma and gives 1, and non-numeric text gives 0.
                dQty = Val(DGStore.Item(iRow, 5))

                dllPrinter.SetJustification_Printer(Align.Left)
                dllPrinter.Save_Spool_Printer(" " & HLeft(strGoods_Name & "/" & strGoods_Format, 35, False) & " " & Format(dQty, "#,##0.###").PadLeft(5) & vbCrLf, 0, isBoldPrt)
                dllPrinter.Print_Spool_Printer(True)
            Next

            dllPrinter.SetJustification_Printer(Align.Left)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(Align.Left)
            ' This counts grid rows, not units: rows with quantities 5 and 3 print "2 개".
            dllPrinter.Save_Spool_Printer(String.Format("품목수량 : " & m_RowCount & " 개" & vbCrLf, 0), 0, isBoldPrt)
            dllPrinter.Print_Spool_Printer(True)

            ' The loop runs from 0 to OPT_PrtBlank inclusive, so a setting of 3 feeds four blank
            ' lines.
            For nLineFeed = 0 To OPT_PrtBlank
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, isBoldPrt)
                dllPrinter.Print_Spool_Printer(True)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Spools the whole 32-column slip first and only then sends it with one PrintSpool call, so an
    ''' exception before that point prints nothing.
    ''' </summary>
    Private Sub PrintMove_Woosim()
        Dim sBaudNum As Integer
        Dim strPort As String = ""
        Dim irow As Long
        Dim bProtcol As Boolean
        Dim rtnSpool As Integer
        Dim i As Integer
        Dim bCmd(2) As Byte
        Dim sPortNum As String = ""

        Dim sGoods_Name, sFormat As String
        Dim dQty As Double

        Try
            Dim strPortNum As String
            ' Option values "0" to "9" map to COM1 to COM10, "10" maps to BSP2, and the default
            ' "1" gives COM2. Any other value leaves sPortNum as an empty string.
            strPortNum = GetOptionValue("SetPort", "1").ToString
            Select Case strPortNum
                Case "0"
                    sPortNum = "COM1:"
                Case "1"
                    sPortNum = "COM2:"
                Case "2"
                    sPortNum = "COM3:"
                Case "3"
                    sPortNum = "COM4:"
                Case "4"
                    sPortNum = "COM5:"
                Case "5"
                    sPortNum = "COM6:"
                Case "6"
                    sPortNum = "COM7:"
                Case "7"
                    sPortNum = "COM8:"
                Case "8"
                    sPortNum = "COM9:"
                Case "9"
                    sPortNum = "COM10:"
                Case "10"
                    sPortNum = "BSP2:"
            End Select

            Dim strBaudRate As String
            ' The default "0" gives 9600. A value outside "0" to "4" leaves sBaudNum at 0.
            strBaudRate = GetOptionValue("BaudRate", "0").ToString
            Select Case strBaudRate
                Case "0"
                    sBaudNum = 9600
                Case "1"
                    sBaudNum = 19200
                Case "2"
                    sBaudNum = 38400
                Case "3"
                    sBaudNum = 57600
                Case "4"
                    sBaudNum = 115200
            End Select

            '0 : Parity None Data 8 Stop 1 
            Dim strProtcol As String = GetOptionValue("SetProtcol", "0").ToString
            ' Any value other than "0" or "1" leaves bProtcol at its default of False, the same as
            ' "1".
            Select Case strProtcol
                Case "0"
                    bProtcol = True
                Case "1"
                    bProtcol = False
            End Select

            ' InitPrinter has to come before any ControlCommand or SaveSpool call. Its return is
            ' replaced by the next SaveSpool result without being checked.
            rtnSpool = WoosimPrt.InitPrinter(sPortNum, sBaudNum, bProtcol)

            '줄간격초기화_24
            bCmd(0) = 27
            bCmd(1) = 32
            bCmd(2) = 0
            ' The count 3 matches the bCmd array, whose bounds of 0 to 2 hold three bytes.
            WoosimPrt.ControlCommand(bCmd, 3)

            If TBL_NAME = "invn_move_plan" Then
                ' CBool(True) and CBool(False) are just the literals. Here, as in the other
                ' routines, the middle number is 3 for the title and 2 for section headings.
                rtnSpool = WoosimPrt.SaveSpool(" 재고 이동 계획" & Chr(10), 3, CBool(True))
            Else
                rtnSpool = WoosimPrt.SaveSpool(" 재고 이동 내역" & Chr(10), 3, CBool(True))
            End If

            rtnSpool = WoosimPrt.SaveSpool(Chr(10), 0, CBool(False))

            ' Only this routine prints an issue timestamp, formatted with a four-digit year and a
            ' 24-hour clock.
            rtnSpool = WoosimPrt.SaveSpool("발행일시: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(10), 0, CBool(False))

            ' The rules are 32 characters wide, and lines end in Chr(10) instead of vbCrLf.
            rtnSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, CBool(True))
            rtnSpool = WoosimPrt.SaveSpool("     정 보" & Chr(10), 2, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, CBool(True))

            ' irow is still 0 here, so, as in PrintMove_MC8800p, the info block comes from the
            ' first grid row.
            rtnSpool = WoosimPrt.SaveSpool("출사업장: " & DGStore.Item(irow, 6).ToString & Chr(10), 0, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("출고창고: " & DGStore.Item(irow, 7).ToString & Chr(10), 0, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("입사업장: " & DGStore.Item(irow, 8).ToString & Chr(10), 0, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("입고창고: " & DGStore.Item(irow, 9).ToString & Chr(10), 0, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("처리일자: " & DGStore.Item(irow, 0).ToString & Chr(10), 0, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("처 리 자: " & DGStore.Item(irow, COL_M처리자).ToString & Chr(10), 0, CBool(False))

            rtnSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, CBool(True))
            rtnSpool = WoosimPrt.SaveSpool("     내 역" & Chr(10), 2, CBool(False))
            rtnSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, CBool(True))
            rtnSpool = WoosimPrt.SaveSpool("상품명/규격                 수량" & Chr(10), 0, CBool(True))
            rtnSpool = WoosimPrt.SaveSpool("--------------------------------" & Chr(10), 0, CBool(False))

            For irow = 0 To m_RowCount - 1

                sGoods_Name = DGStore.Item(irow, 1).ToString
                sFormat = DGStore.Item(irow, 2).ToString

                dQty = Val(DGStore.Item(irow, 5))

                ' 1 + 25 + 1 + 5 = 32 columns, matching the rules. A longer formatted quantity
                ' widens the line because PadLeft does not cut.
                rtnSpool = WoosimPrt.SaveSpool(" " & HLeft(sGoods_Name & "/" & sFormat, 25, False) & " " & Format(dQty, "#,##0.###").PadLeft(5) & Chr(10), 0, CBool(False))

            Next

            rtnSpool = WoosimPrt.SaveSpool("================================" & Chr(10), 0, CBool(True))
            rtnSpool = WoosimPrt.SaveSpool("품목수량 : " & m_RowCount & " 개" & Chr(10), 0, CBool(True))

            ' The loop runs from 1, so a setting of 3 gives three line feeds, and 0, a negative
            ' value or non-numeric text gives none.
            For i = 1 To CInt(Val(OPT_PrtBlank))
                rtnSpool = WoosimPrt.SaveSpool(Chr(10), 0, CBool(False))
            Next

            ' The spool is sent only here. The byte count shown is rtnSpool, which at this point
            ' holds the return of the last SaveSpool call.
            If WoosimPrt.PrintSpool(True) > 0 Then
                MessageBox.Show("출력 데이터 전송" & rtnSpool.ToString & "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                ' Exit Sub here bypasses ClosePrinter below, so the port is closed first.
                WoosimPrt.ClosePrinter()
                Exit Sub
            End If

            Dim rtnMsg As String = ""
            ' On the success path the port opened by InitPrinter is closed here.
            If WoosimPrt.ClosePrinter = True Then
                rtnMsg = "Close success"
            Else
                rtnMsg = "Close failure"
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The nested Try keeps a failing ClosePrinter from raising a second exception out of
            ' the Catch.
            Try
                WoosimPrt.ClosePrinter()
            Catch
            End Try
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Drives PrinterControl directly on a 32-column layout. Each PrinterPrint call prints at once
    ''' with whatever font, size, alignment and bold were set last.
    ''' </summary>
    Private Sub PrintMove_STM7700()
        Dim dQty As Double
        Dim strGoods_Name As String
        Dim strGoods_Format As String

        Dim rtnState As Integer
        Dim iRow As Long
        Dim bBold As Long
        Try
            If OPT_PrtBold = "True" Then
                ' bBold is added to 2000 further down, so PrinterSetBold gets 2002 when the option
                ' is on and 2000 when it is off.
                bBold = 2
            Else
                bBold = 0
            End If

            ' PrinterOpen has to come before all the settings and prints below, and every exit
            ' path closes the printer again.
            PrinterControl.PrinterOpen()

            'Printer : Font Setting
            PrinterControl.PrinterSetFontLang(2013)

            'Printer : BarCode Setting
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            ' The title is printed with its own font, size and alignment values, and the next
            ' three lines set them back before the body.
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2003)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            If TBL_NAME = "invn_move_plan" Then
                PrinterControl.PrinterPrint("재고이동계획" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("재고이동내역" & vbCrLf)
            End If

            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            ' One line feed leaves a blank line under the title.
            PrinterControl.PrinterLineFeed(1)


            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            ' Bold is set only here and before the second info rule. It is never set back, so it
            ' covers everything from this rule to the end of the slip.
            PrinterControl.PrinterSetBold(2000 + bBold)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' The section heading uses a different first size value and centred alignment; the
            ' next lines restore both before the rule.
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("정      보" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' iRow is still 0, so the info block comes from the first grid row, and the grid must
            ' hold at least one row.
            PrinterControl.PrinterPrint("출사업장: " & DGStore.Item(iRow, 6).ToString & vbCrLf)
            PrinterControl.PrinterPrint("출고창고: " & DGStore.Item(iRow, 7).ToString & vbCrLf)
            PrinterControl.PrinterPrint("입사업장: " & DGStore.Item(iRow, 8).ToString & vbCrLf)
            PrinterControl.PrinterPrint("입고창고: " & DGStore.Item(iRow, 9).ToString & vbCrLf)
            PrinterControl.PrinterPrint("처리일자: " & DGStore.Item(iRow, 0).ToString & vbCrLf)
            PrinterControl.PrinterPrint("처 리 자: " & DGStore.Item(iRow, COL_M처리자).ToString & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bBold)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내      역" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' The heading is 32 characters wide so that the quantity label sits over the
            ' 5-character quantity field.
            PrinterControl.PrinterPrint(" 상품명/규격              수량  " & vbCrLf)
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            For iRow = 0 To m_RowCount - 1
                strGoods_Name = DGStore.Item(iRow, 1).ToString
                strGoods_Format = DGStore.Item(iRow, 2).ToString
                dQty = Val(DGStore.Item(iRow, 5))

                ' 1 + 25 + 1 + 5 = 32 columns, the width of the rules on this layout.
                PrinterControl.PrinterPrint(" " & HLeft(strGoods_Name & "/" & strGoods_Format, 25, False) & " " & Format(dQty, "#,##0.###").PadLeft(5) & vbCrLf)
            Next

            PrinterControl.PrinterPrint("================================" & vbCrLf)
            ' This counts rows, not the sum of quantities.
            PrinterControl.PrinterPrint("품목수량 : " & m_RowCount & " 개" & vbCrLf)
            PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank)))                       '출력물 후 빈줄 찍기
            ' rtnState is tested against the specific codes below; any value not listed takes the
            ' plain close branch.
            rtnState = PrinterControl.PrinterWaitComplete
            ' An exception earlier in the routine skips this line; the Catch then sets 2012.
            PrinterControl.PrinterSetFontLang(2012)
            ' PrinterClose runs for every state; 1017 and 1018 also show a message.
            If rtnState = 999 Then
                PrinterControl.PrinterClose()
            ElseIf rtnState = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf rtnState = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Try
                ' The language is set back here because the normal-path reset was skipped, and the
                ' inner Try swallows any error from the reset or the close.
                PrinterControl.PrinterSetFontLang(2012)
                PrinterControl.PrinterClose()
            Catch
            End Try
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Has the same flow as PrintMove_STM7700, but on the 42-column layout and without the
    ''' font-language calls at the start and end.
    ''' </summary>
    Private Sub PrintMove_STM7100()
        Dim dQty As Double
        Dim strGoods_Name As String
        Dim strGoods_Format As String

        Dim rtnState As Integer
        Dim iRow As Long

        Dim bBold As Long

        Try
            If OPT_PrtBold = "True" Then
                bBold = 2
            Else
                bBold = 0
            End If

            ' PrinterOpen comes first, and PrinterClose is reached on every path below, including
            ' the Catch.
            PrinterControl.PrinterOpen()

            'Printer : BarCode Setting
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            ' Unlike PrintMove_STM7700, the title here uses the same font values as the body, and
            ' only the size and alignment differ.
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            PrinterControl.PrinterSetFontSize(2004, 2005)
            PrinterControl.PrinterSetAlign(2101)
            If TBL_NAME = "invn_move_plan" Then
                PrinterControl.PrinterPrint("재고 이동 계획" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("재고 이동 내역" & vbCrLf)
            End If

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)

            PrinterControl.PrinterLineFeed(1)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            ' Bold is 2000 + bBold (2000 or 2002) and stays in effect through the end of the slip.
            PrinterControl.PrinterSetBold(2000 + bBold)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("정  보" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            ' iRow is still 0 here, so the info block comes from grid row 0.
            PrinterControl.PrinterPrint("출사업장: " & DGStore.Item(iRow, 6).ToString & vbCrLf)
            PrinterControl.PrinterPrint("출고창고: " & DGStore.Item(iRow, 7).ToString & vbCrLf)
            PrinterControl.PrinterPrint("입사업장: " & DGStore.Item(iRow, 8).ToString & vbCrLf)
            PrinterControl.PrinterPrint("입고창고: " & DGStore.Item(iRow, 9).ToString & vbCrLf)
            PrinterControl.PrinterPrint("처리일자: " & DGStore.Item(iRow, 0).ToString & vbCrLf)
            PrinterControl.PrinterPrint("처 리 자: " & DGStore.Item(iRow, COL_M처리자).ToString & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bBold)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내  역" & vbCrLf)
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            ' The heading is 42 characters wide so that the quantity label lines up over the
            ' 5-character quantity field.
            PrinterControl.PrinterPrint(" 상품명/규격                        수량  " & vbCrLf)
            PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)

            For iRow = 0 To m_RowCount - 1
                strGoods_Name = DGStore.Item(iRow, 1).ToString
                strGoods_Format = DGStore.Item(iRow, 2).ToString
                dQty = Val(DGStore.Item(iRow, 5))
                ' 1 + 35 + 1 + 5 = 42, matching the 42-character rules. As in the other routines,
                ' a longer formatted quantity widens the line.
                PrinterControl.PrinterPrint(" " & HLeft(strGoods_Name & "/" & strGoods_Format, 35, False) & " " & Format(dQty, "#,##0.###").PadLeft(5) & vbCrLf)
            Next

            PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            ' The printed count is the number of grid rows, not the total quantity.
            PrinterControl.PrinterPrint("품목수량 : " & m_RowCount & " 개" & vbCrLf)
            PrinterControl.PrinterLineFeed(CInt(Val(OPT_PrtBlank)))                       '출력물 후 빈줄 찍기
            ' Every state value leads to PrinterClose; only 1017 and 1018 also show a message.
            rtnState = PrinterControl.PrinterWaitComplete
            ' PrinterClose runs for every state; 1017 and 1018 also show a message.
            If rtnState = 999 Then
                PrinterControl.PrinterClose()
            ElseIf rtnState = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf rtnState = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Try
                ' The inner Try keeps a failed close from throwing out of the Catch.
                PrinterControl.PrinterClose()
            Catch
            End Try
        Finally

        End Try
    End Sub
End Class
