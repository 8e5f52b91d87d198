''' <summary>
''' The screens added to the program (FrmNum, FrmChoSung, FrmMisu, FrmInfo, FrmTradeInfo,
''' FrmCardReadingTest), each through the way the program opens it. FrmInputResult and FrmConTrade
''' are tested with FrmInput, FrmCopyData_Date with FrmTrade's slip copy.
''' </summary>
Public Class AddedScreensTests
    ''' <summary>Answers each number pad once, in order, with the given handlers; returns the pads shown.</summary>
    Private Shared Function AnswerPads(ByVal ParamArray answers() As Action(Of FrmNum)) As List(Of FrmNum)
        Dim pads As New List(Of FrmNum)
        ' The hook replaces any earlier Ui.OnModal handler and stays set after this returns; a
        ' form that is not a FrmNum gets False, the same answer an unexpected pad gets.
        Ui.OnModal = Function(f As Form)
                         Dim pad As FrmNum = TryCast(f, FrmNum)
                         If pad Is Nothing Then Return False
                         ' Each pad is answered only once, even if the hook is called again for
                         ' the same form; the handler is picked by the pad's position, so the
                         ' second pad opened runs answers(1).
                         If Not pads.Contains(pad) Then
                             pads.Add(pad)
                             If pads.Count <= answers.Length Then answers(pads.Count - 1)(pad)
                         End If
                         ' With three handlers, pads at positions 0 to 2 return True; a fourth pad
                         ' is recorded but not touched, and it returns False.
                         Return pads.IndexOf(pad) < answers.Length      ' a pad not expected is cancelled
                     End Function
        Return pads
    End Function

    Private Shared Function Rows(ByVal grid As DataGrid) As String()
        ' Each row's ItemArray is joined by TAB, so an empty cell leaves two tabs side by side, as
        ' in the 합계 rows expected below.
        Return Ui.Run(Function() CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(vbTab, r.ItemArray)).ToArray())
    End Function

    <Fact>
    Public Sub NumPadOpensForAFocusedBoxAndWritesItBack()
        Behind.Login()
        ' No code opens the pad directly; giving TxtUsePnt focus on the shown FrmPoint opens it.
        Dim pads = AnswerPads(Sub(pad)
                                  pad.Btn1.PerformClick()
                                  pad.Btn2.PerformClick()
                                  pad.BtnApply.PerformClick()
                              End Sub)
        Dim p As New FrmPoint
        Ui.Run(Sub()
                   p.Show()
                   p.TxtUsePnt.Focus()
               End Sub)
        ' Pumping lets the focus event open the pad and lets its answer come back before the boxes
        ' are read.
        Ui.Pump(500)
        Assert.NotEmpty(pads)
        Assert.Equal("12", Ui.Run(Function() p.TxtUsePnt.Text))
        ' The screen's total follows the written-back use, so 12 points used show as -12.
        Assert.Equal("-12", Ui.Run(Function() p.TxtTotalPnt.Text))
        Ui.Run(Sub() p.Close())
    End Sub

    <Fact>
    Public Sub NumPadKeepsItsRules()
        Behind.Login()
        ' Both the box and the value start at "5" so the test can show that the first key replaces
        ' the old value and that a cancel keeps it.
        Dim box As New TextBox With {.Text = "5"}
        Dim value As Object = "5"
        Dim otherKeys As String = ""
        AnswerPads(Sub(pad)
                       ' Quantity with decimals: the first key replaces the value, one point, sign toggles, 저장.
                       For Each key As Button In {pad.BtnDot, pad.Btn2, pad.Btn5, pad.BtnDot, pad.BtnMinus}
                           key.PerformClick()
                       Next
                       pad.BtnSave.PerformClick()
                   End Sub,
                   Sub(pad)
                       ' Other input without decimals: no point, no sign, no 저장; a leading zero is dropped.
                       otherKeys = String.Join(",", pad.BtnDot.Enabled, pad.BtnMinus.Enabled, pad.BtnSave.Visible)
                       ' 0 then 7 leaves "7", because a leading zero is dropped.
                       pad.Btn0.PerformClick()
                       pad.Btn7.PerformClick()
                       otherKeys &= "," & pad.TxtNum.Text
                       pad.BtnCancel.PerformClick()
                   End Sub,
                   Sub(pad)
                       pad.BtnClear.PerformClick()
                       pad.BtnApply.PerformClick()
                   End Sub)
        ' The three GotNumberTextBox calls open the three pads in this order. The last two calls
        ' share the value variable, so the third call starts from the "5" that the cancel kept.
        Assert.Equal(FrmNum.ResultActions.ActionSave, Ui.Run(Function() GotNumberTextBox("수량", True, box, enmNumPadType.INPUT_TYPE_QTY)))
        Assert.Equal("-0.25", box.Text)
        Assert.Equal(FrmNum.ResultActions.ActionNone, Ui.Run(Function() GotNumberTextBox("단가", False, value, enmNumPadType.INPUT_TYPE_OTHER)))
        Assert.Equal("False,False,False,7", otherKeys)
        Assert.Equal("5", value)
        Assert.Equal(FrmNum.ResultActions.ActionApply, Ui.Run(Function() GotNumberTextBox("단가", False, value, enmNumPadType.INPUT_TYPE_OTHER)))
        ' 적용 after 지움 writes "0" back.
        Assert.Equal("0", value)
    End Sub

    <Fact>
    Public Sub ChoSungGivesThePickedConsonantOrNothing()
        Behind.Login()
        ' The first dialog clicks BtnCho03 and is expected to give "ㄷ"; the second cancels and is
        ' expected to give "".
        Dim answers As New Queue(Of Action(Of FrmChoSung))({Sub(f) f.BtnCho03.PerformClick(), Sub(f) f.BtnCancel.PerformClick()})
        Ui.OnModal = Function(f As Form)
                         ' The Tag marks a dialog as answered, so a repeated hook call for the
                         ' same form does not take the next answer from the queue.
                         If TypeOf f Is FrmChoSung AndAlso answers.Count > 0 AndAlso f.Tag Is Nothing Then f.Tag = "answered" : answers.Dequeue()(f)
                         Return True
                     End Function
        ' Each pass opens a new FrmChoSung and reads Result after ShowDialog returns.
        For Each expected As String In {"ㄷ", ""}
            Dim picked As String = Ui.Run(Function()
                                              Dim iForm As New FrmChoSung
                                              iForm.ShowDialog()
                                              Return iForm.Result
                                          End Function)
            Assert.Equal(expected, picked)
        Next
    End Sub

    <Fact>
    Public Sub MisuListsThisOfficesCustomersThatOwe()
        Behind.Login()
        Behind.Clear("customer")
        ' C1 is this office's customer and owes 15000. C2 is office 2's, shared, and owes 2000. C3
        ' is office 2's, not shared, and owes 3000. C4 owes nothing. Only C1 and C2 are expected,
        ' with thousands separators.
        Behind.Sql("INSERT INTO customer (code, compname, ocode, custshare, curn_baln_sale) VALUES " &
                   "('C1', '가나상회', 1, 0, 15000), ('C2', '다라상사', 2, 1, 2000), ('C3', '마바상사', 2, 0, 3000), ('C4', '사아상회', 1, 0, 0)")
        Dim f As New FrmMisu
        Ui.Run(Sub() f.Show())
        Assert.Equal({"C1" & vbTab & "가나상회" & vbTab & "15,000", "C2" & vbTab & "다라상사" & vbTab & "2,000"}, Rows(f.DGMisu))
        Ui.Run(Sub()
                   f.TxtName.Text = "다라"
                   ' The name filter "다라" narrows the list to C2.
                   f.BtnSearch.PerformClick()
               End Sub)
        Assert.Equal({"C2" & vbTab & "다라상사" & vbTab & "2,000"}, Rows(f.DGMisu))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub InfoFindsCustomersAndProductsByNameOrCode()
        Behind.Login()
        Behind.Clear("customer", "product_m", "product_d")
        ' All three customers match "가나", but only C1 is expected; C2 (part '9') and C3 (hidden 1)
        ' are left out.
        Behind.Sql("INSERT INTO customer (code, compname, ocode, part, hidden, curn_baln_sale) VALUES " &
                   "('C1', '가나상회', 1, '2', 0, 500), ('C2', '가나마트', 1, '9', 0, 0), ('C3', '가나슈퍼', 1, '1', 1, 0);" &
                   "INSERT INTO product_m (code, name, norm) VALUES ('P1', '새우깡', '90g'), ('P2', '감자깡', '75g');" &
                   "INSERT INTO product_d (pcode, ocode, saleprice) VALUES ('P1', 1, 1200), ('P1', 2, 1300)")
        Dim f As New FrmInfo
        Ui.Run(Sub()
                   f.Show()
                   f.TxtFind.Text = "가나"
                   f.btnSearch.PerformClick()
               End Sub)
        Assert.Equal({"C1" & vbTab & "가나상회" & vbTab & "500"}, Rows(f.DGInfo))
        Ui.Run(Sub()
                   ' Index 1 searches products by code. P1 shows this office's sale price, 1200,
                   ' and not office 2's 1300.
                   f.CmbGubun.SelectedIndex = 1
                   f.TxtFind.Text = "P1"
                   f.btnSearch.PerformClick()
               End Sub)
        Assert.Equal({"P1" & vbTab & "새우깡" & vbTab & "90g" & vbTab & "1200"}, Rows(f.DGInfo))
        Ui.Run(Sub()
                   f.TxtFind.Text = "없는상품"
                   f.btnSearch.PerformClick()
               End Sub)
        ' An unmatched name empties the grid and shows the no-result message.
        Assert.Empty(Rows(f.DGInfo))
        Assert.True(Ui.MessageShown(g_sResultProNon))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub TradeInfoListsThisUsersSlipsOfTheDay()
        Behind.Login()
        Behind.Clear("customer", "sale", "buy")
        Dim today As String = Format(Now, "yyyy-MM-dd")
        ' Of the four sale rows, only the two that user 01 entered today are listed. The row of
        ' user 02 and the row of 2000-01-01 drop out, and the total row reads 2건 and 3,500 (2000 +
        ' 1500).
        Behind.Sql("INSERT INTO customer (code, compname, ocode) VALUES ('C1', '가나상회', 1);" &
                   "INSERT INTO sale (dealdate, ccode, pname, qnt, price, total, regucode) VALUES " &
                   "('" & today & "', 'C1', '새우깡', 2, 1000, 2000, '01'), ('" & today & "', 'C1', '감자깡', 1, 1500, 1500, '01')," &
                   "('" & today & "', 'C1', '양파링', 1, 900, 900, '02'), ('2000-01-01', 'C1', '꼬깔콘', 1, 800, 800, '01');" &
                   "INSERT INTO buy (dealdate, ccode, pname, qnt, price, total, regucode) VALUES ('" & today & "', 'C1', '새우깡', 3, 700, 2100, '01')")
        Dim f As New FrmTradeInfo
        Ui.Run(Sub()
                   f.Show()
                   f.btnSearch.PerformClick()
               End Sub)
        Assert.Equal({"가나상회" & vbTab & "새우깡" & vbTab & "2" & vbTab & "1000" & vbTab & "2000",
                      "가나상회" & vbTab & "감자깡" & vbTab & "1" & vbTab & "1500" & vbTab & "1500",
                      "합계" & vbTab & "2건" & vbTab & vbTab & vbTab & "3,500"}, Rows(f.DGTradeInfo))
        ' A user who may not see purchase prices sees the purchases without them.
        OPT_BUYPRICEHIDE = True
        ' OPT_BUYPRICEHIDE is a global. Finally resets it even if the search throws, so later
        ' tests never run with prices hidden.
        Try
            Ui.Run(Sub()
                       ' Index 1 lists purchases; the quantity 3 stays, while the price, line
                       ' total and sum show as ****.
                       f.CmbGubun.SelectedIndex = 1
                       f.btnSearch.PerformClick()
                   End Sub)
        Finally
            OPT_BUYPRICEHIDE = False
        End Try
        Assert.Equal({"가나상회" & vbTab & "새우깡" & vbTab & "3" & vbTab & "****" & vbTab & "****",
                      "합계" & vbTab & "1건" & vbTab & vbTab & vbTab & "****"}, Rows(f.DGTradeInfo))
        Ui.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub CardReadingTestShowsTheSwipedTrack()
        Behind.Login()
        SetOptionValue("CmbPda", 3)
        SetOptionValue("EquitMent", 3)
        Dim m As FrmMain = FrmMainTests.OpenMain()
        ' Each entry holds the track fed to the reader, the text the box should show and the
        ' message it should show. The short track leaves the box empty and asks for a retry.
        For Each swipe As String() In {New String() {"1234567890123456=2512101", "1234567890123456=2512101", "카드를 읽었습니다."},
                                       New String() {"1234=25", "", "신용카드가 정상적으로 읽히지 않았습니다. 다시한번 읽혀주세요"}}
            Environment.SetEnvironmentVariable("STUB_MSR_TRACK2", swipe(0))
            FrmMainTests.Click(m.MenuItem7)
            Ui.Pump(200)
            ' The variable is cleared once the screen has read it, so it does not carry into the
            ' next pass or into later tests.
            Environment.SetEnvironmentVariable("STUB_MSR_TRACK2", Nothing)
            ' Single demands exactly one open FrmCardReadingTest. Closing each one at the end of
            ' the pass keeps the second pass from finding two.
            Dim f As FrmCardReadingTest = FrmMainTests.Opened(Of FrmCardReadingTest)().Single()
            Assert.Equal(swipe(1), Ui.Run(Function() f.TxtTrack2.Text))
            Assert.Equal(swipe(2), Ui.Run(Function() f.LblMsg.Text))
            Ui.Run(Sub() f.BtnClose.PerformClick())
        Next
        FrmMainTests.CloseMain(m)
    End Sub
End Class
