''' <summary>The main menu (FrmMain), opened as FrmLogin.Btnlogin_Click does after the login.</summary>
Public Class FrmMainTests
    ''' <summary>
    ''' Server options come as name, value pairs, so the count must be even. The options table is
    ''' emptied first, so only these pairs exist, and Pump(100) lets the load finish before the
    ''' caller inspects the form.
    ''' </summary>
    Friend Shared Function OpenMain(ByVal ParamArray serverOptions() As String) As FrmMain
        Behind.Clear("options")
        For i As Integer = 0 To serverOptions.Length - 1 Step 2
            Behind.Sql("INSERT INTO options (optname, optvalue) VALUES ('" & serverOptions(i) & "', '" & serverOptions(i + 1) & "')")
        Next
        Dim m As FrmMain = Ui.Run(Function()
                                      Dim f As New FrmMain
                                      f.Show()
                                      Return f
                                  End Function)
        Ui.Pump(100)
        Return m
    End Function

    ''' <summary>종료 without asking: FrmMain closes its device and ends the program's forms.</summary>
    Friend Shared Sub CloseMain(ByVal m As FrmMain)
        Ui.Run(Sub() m.Close())
        Ui.Pump(100)
    End Sub

    ''' <summary>A menu item's or a tile's click, as the user gives it.</summary>
    Friend Shared Sub Click(ByVal item As Object)
        Ui.Run(Sub()
                   If TypeOf item Is MenuItem Then
                       CType(item, MenuItem).PerformClick()
                   Else
                       ' Controls other than menu items have no public PerformClick, so the
                       ' protected Control.OnClick is invoked through reflection. It raises Click
                       ' as a tap would, and being looked up on Control it works for the
                       ' PictureBox tiles as well.
                       GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(item, {EventArgs.Empty})
                   End If
               End Sub)
        ' The pump lets any screen opened by the click finish loading before the caller counts
        ' open forms.
        Ui.Pump(100)
    End Sub

    Friend Shared Function Opened(Of T As Form)() As T()
        ' Counts every open form of type T, visible or not.
        Return Ui.Run(Function() Application.OpenForms.OfType(Of T)().ToArray())
    End Function

    ''' <summary>The AT970 printer with its card reader (CmbPda 2), card payments set up for it.</summary>
    Friend Shared Sub UseAT970()
        ' These four options are the device and the card settings the card menu checks before
        ' opening FrmCard. With CardKind 1 they let it open without the store and employee ids.
        SetOptionValue("CmbPda", 2)
        SetOptionValue("CardKind", 1)
        SetOptionValue("EquitMent", 2)
        SetOptionValue("DanNO", "1234567")
    End Sub

    ''' <summary>Swipes a card on the open AT970: its stand-in reads the file STUB_MSR_SWIPE names.</summary>
    Friend Shared Sub Swipe(ByVal track2 As String)
        ' The track text is written to that file, and the 500 ms pump gives the open form's
        ' reading time to pick it up.
        IO.File.WriteAllText(Environment.GetEnvironmentVariable("STUB_MSR_SWIPE"), track2)
        Ui.Pump(500)
    End Sub

    <Fact>
    Public Sub LoadShowsTheLoginSetsUpMenusStoreAndDevice()
        Behind.Login()
        Behind.Clear("local_user", "storehouse", "office_store")
        ' User 01 has scode 5, and the office lists stores 3 and 5. Store 5 is second in that
        ' list, which is why OPT_MyStore is 2 and MyStoreCode is saved as "5".
        Behind.Sql("INSERT INTO local_user (code, ocode, name, scode) VALUES ('01', 1, '홍길동', 5);" &
                   "INSERT INTO storehouse (code, name) VALUES (3, '본창고'), (5, '차량창고');" &
                   "INSERT INTO office_store (ocode, scode) VALUES (1, 3), (1, 5)")
        ' With CmbPda 3 and chkCDMACnn True, the load is expected to open the printer port and
        ' enable Timer1, both checked below.
        SetOptionValue("CmbPda", 3)
        SetOptionValue("chkCDMACnn", "True")
        ' The codes 7607 and 8907 enable MenuItem19 and MenuItem20. The fixed-store value 1 makes
        ' the load save the user's own store.
        Dim m As FrmMain = OpenMain("PDA자동주문", "7607", "PDA핸드스캐너", "8907", "사용자기본창고고정", "1")
        Ui.Run(Sub()
                   Assert.Equal(g_sVersion, m.labVer3.Text)
                   Assert.Equal("홍길동", m.TxtUser.Text)
                   Assert.Equal("본사", m.TxtConTime.Text)
                   ' Only the last two characters of the host are shown, behind a masked prefix.
                   Assert.Equal("xxx.xxx.xxx." & Behind.Host.Substring(Behind.Host.Length - 2), m.TxtLoginTime.Text)
                   Assert.True(m.MenuItem19.Enabled)
                   Assert.True(m.MenuItem20.Enabled)
                   Assert.True(m.Timer1.Enabled)
               End Sub)
        Assert.Equal("5", GetOptionValue("MyStoreCode", ""))
        Assert.Equal(2, OPT_MyStore)        ' the store's place in the list, read back by Option_Check
        Assert.Equal(3, OPT_iPDAKind)
        Assert.NotEqual(IntPtr.Zero, dllPrinter.GetPortHandle_Printer())
        ' The load also adds the cardPayType column to the local pdacard table.
        Assert.True(ColumnExists("pdacard", "cardPayType"))
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub MenusAndStoreFollowOnlyTheExactServerCodes()
        Behind.Login("00")
        SetOptionValue("MyStoreCode", 9)
        ' 76070 and 8906 each differ from an enabling code by one character, so only exact
        ' matching keeps both menus off.
        Dim m As FrmMain = OpenMain("PDA자동주문", "76070", "PDA핸드스캐너", "8906", "사용자기본창고고정", "1")
        Ui.Run(Sub()
                   Assert.False(m.MenuItem19.Enabled)
                   Assert.False(m.MenuItem20.Enabled)
               End Sub)
        ' User 00 never gets a fixed store.
        Assert.Equal("9", GetOptionValue("MyStoreCode", ""))
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub EachMenuAndTileOpensItsScreenOnce()
        Behind.Login()
        Behind.Clear("office")
        Behind.Sql("INSERT INTO office (code, compname) VALUES (1, '본사')")
        UseAT970()
        Dim m As FrmMain = OpenMain("PDA자동주문", "7607", "PDA핸드스캐너", "8907")
        Dim items(,) As Object = {
            {m.MenuItem5, GetType(FrmInfo)}, {m.MenuItem6, GetType(FrmInput)}, {m.MenuItem19, GetType(FrmOrderManage)},
            {m.MenuItem18, GetType(FrmOrder)}, {m.MenuItem10, GetType(FrmTrade)}, {m.MenuItem16, GetType(FrmRecDetail)},
            {m.MenuItem12, GetType(FrmSilsa)}, {m.MenuItem15, GetType(FrmMove)}, {m.MenuItem17, GetType(FrmInvnReal)},
            {m.MenuItem22, GetType(FrmMisu)}, {m.MenuItem14, GetType(FrmCard)}, {m.MenuItem20, GetType(FrmBcode)},
            {m.MenuItem8, GetType(FrmOption)}, {m.MenuItem7, GetType(FrmCardReadingTest)},
            {m.PictureBox2, GetType(FrmInfo)}, {m.PictureBox1, GetType(FrmInput)}, {m.PictureBox3, GetType(FrmTrade)},
            {m.PictureBox4, GetType(FrmMove)}, {m.PictureBox5, GetType(FrmSilsa)}, {m.PictureBox6, GetType(FrmOption)}}
        ' Each click must leave exactly one visible form of its type. Closing it and pumping
        ' before the next click matters because six screens appear twice in the table, once as a
        ' menu item and once as a tile.
        For i As Integer = 0 To items.GetLength(0) - 1
            Dim screen As Type = items(i, 1)
            Click(items(i, 0))
            Dim shown As Form() = Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType() Is screen AndAlso f.Visible).ToArray())
            Assert.True(shown.Length = 1, screen.Name & " open: " & shown.Length)
            Ui.Run(Sub() shown(0).Close())
            Ui.Pump(50)
        Next
        ' An open screen is brought to the front instead of opened again; closing it frees its place.
        Click(m.MenuItem5)
        ' The tile for the same screen finds FrmInfo already open and does not open a second one.
        Click(m.PictureBox2)
        Dim first As FrmInfo() = Opened(Of FrmInfo)()
        Assert.Equal(1, first.Length)
        Ui.Run(Sub() first(0).Close())
        Click(m.MenuItem5)
        Dim again As FrmInfo() = Opened(Of FrmInfo)()
        Assert.Equal(1, again.Length)
        ' NotSame shows that the place freed by closing was filled by a new FrmInfo.
        Assert.NotSame(first(0), again(0))
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub ScreensAreRefusedWithoutTheirRights()
        Behind.Login()
        Dim m As FrmMain = OpenMain()
        Try
            ' Both rights are process-wide, so they are turned off only for these two clicks and
            ' set back to True in Finally.
            OPT_FRMRPT_INVNCHK = False
            OPT_SHOW_INVN_REAL = False
            Click(m.PictureBox5)
            Click(m.MenuItem17)
            Assert.True(Ui.MessageShown("재고실사 메뉴를 사용 할 권한이 없습니다."))
            Assert.True(Ui.MessageShown("재고현황을 열람할 권한이 없습니다."))
            Assert.Empty(Opened(Of FrmSilsa)())
            Assert.Empty(Opened(Of FrmInvnReal)())
        Finally
            OPT_FRMRPT_INVNCHK = True
            OPT_SHOW_INVN_REAL = True
        End Try
        ' The card screen waits for each card option in turn: the message, then the option that answers it.
        Dim steps(,) As String = {{"결제구분을 먼저 선택하세요", "CardKind", "1"},
                                  {"장치를 먼저 선택하세요", "EquitMent", "2"},
                                  {"단말기 번호를 먼저 등록하세요", "CardKind", "3"},
                                  {"카드결제방식을 선택하세요", "CardKind", "2"},
                                  {"가맹점아이디/직원아이디를 먼저 입력하세요", "PGstoreName", "store"}}
        ' Each round clicks with the options set so far, expects that round's message and no
        ' FrmCard, then sets the option that answers it. CardKind goes 1, then 3, then 2 across
        ' the rounds, and each value lets a later check be reached.
        For i As Integer = 0 To steps.GetLength(0) - 1
            Ui.Reset()
            Click(m.MenuItem14)
            Assert.True(Ui.MessageShown(steps(i, 0)), steps(i, 0))
            Assert.Empty(Opened(Of FrmCard)())
            SetOptionValue(steps(i, 1), steps(i, 2))
        Next
        ' With the employee id also set, every check passes and exactly one FrmCard opens.
        SetOptionValue("PGemployeeName", "emp")
        Click(m.MenuItem14)
        Assert.Single(Opened(Of FrmCard)())
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub SwipeIsReadOnlyWhenWholeAndOnlyForTheCardScreen()
        Behind.Login()
        UseAT970()
        Dim m As FrmMain = OpenMain()
        ' No card screen: the swipe is dropped.
        Swipe("1234")
        Assert.False(Ui.MessageShown("신용카드가 정상적으로 읽히지 않았습니다"))
        Click(m.MenuItem14)
        Dim card As FrmCard = Opened(Of FrmCard)().Single()
        ' This track has "=" but is short, the next is long but lacks "=". Both are refused and
        ' the card number stays empty.
        Swipe("1234567890=25")
        Assert.True(Ui.MessageShown("신용카드가 정상적으로 읽히지 않았습니다"))
        Assert.Equal("", Ui.Run(Function() card.TxtCardNO.Text))
        ' nor is a long one without "="
        Ui.Reset()
        Swipe("12345678901234567")
        Assert.True(Ui.MessageShown("신용카드가 정상적으로 읽히지 않았습니다"))
        Assert.Equal("", Ui.Run(Function() card.TxtCardNO.Text))
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub TestPrintPrintsItsThreeLines()
        Behind.Login()
        UseAT970()
        Dim m As FrmMain = OpenMain()
        Dim file As String = Behind.NewPrintFile()
        Click(m.MenuItem21)
        ' Output is split on LF and any trailing CR is dropped, so the count holds for either line
        ' ending. Exactly three lines must equal the test text.
        Assert.Equal(3, Behind.Printed(file).Split(vbLf).Count(Function(l) l.TrimEnd(vbCr) = "데모소프트 AT970 TEST Prt"))
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub KeyboardTogglesTheInputPanel()
        Behind.Login()
        Dim m As FrmMain = OpenMain()
        ' Enabled is read through Ui.Run, like the writes the clicks make.
        Dim before As Boolean = Ui.Run(Function() m.InputPanel1.Enabled)
        Click(m.MenuItem3)
        Assert.NotEqual(before, Ui.Run(Function() m.InputPanel1.Enabled))
        Click(m.MenuItem3)
        Assert.Equal(before, Ui.Run(Function() m.InputPanel1.Enabled))
        CloseMain(m)
    End Sub

    <Fact>
    Public Sub ExitAsksThenClosesTheDeviceAndEnds()
        Behind.Login()
        SetOptionValue("CmbPda", 3)
        Dim m As FrmMain = OpenMain()
        ' FrmInfo is opened first, so the last check can show that ending the program closes the
        ' other screens as well.
        Click(m.MenuItem5)
        Ui.YesNoAnswer = DialogResult.No
        ' With No the question appears and the form stays visible. With Yes the form is disposed
        ' and the printer port handle goes back to zero.
        Click(m.MenuItem4)
        Assert.True(Ui.MessageShown("프로그램을 종료 하시겠습니까?"))
        Assert.True(Ui.Run(Function() m.Visible))
        Ui.YesNoAnswer = DialogResult.Yes
        Click(m.MenuItem4)
        Assert.True(Ui.Run(Function() m.IsDisposed))
        Assert.Equal(IntPtr.Zero, dllPrinter.GetPortHandle_Printer())
        ' The program ends: its other screens are gone too.
        Assert.Empty(Opened(Of FrmInfo)())
    End Sub

    <Fact>
    Public Sub TimerChecksTheServerAtMostEvery20sAndNotDuringATransfer()
        Behind.Login()
        SetOptionValue("chkCDMACnn", "True")
        Dim m As FrmMain = OpenMain()
        ' A 20 ms interval gives several ticks within each 200 ms pump.
        Ui.Run(Sub() m.Timer1.Interval = 20)
        ' 19 seconds ago is under the 20-second limit, so the ticks leave the timestamp unchanged.
        Dim recent As Date = Now.AddSeconds(-19)
        g_dtLastServerChk = recent
        Ui.Pump(200)
        Assert.Equal(recent, g_dtLastServerChk)
        ' 21 seconds ago is past the limit, but while g_bSending is True no check may run.
        Dim old As Date = Now.AddSeconds(-21)
        g_dtLastServerChk = old
        Try
            g_bSending = True
            Ui.Pump(200)
            Assert.Equal(old, g_dtLastServerChk)
        Finally
            g_bSending = False
        End Try
        ' Once sending ends, the next tick checks the server and stamps the time, which is later
        ' than old plus 20 seconds, that is, close to now.
        Ui.Pump(200)
        Assert.True(g_dtLastServerChk > old.AddSeconds(20))
        CloseMain(m)
    End Sub
End Class
