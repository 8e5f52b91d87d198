Imports System.IO
Imports System.Reflection

''' <summary>
''' The login screen (FrmLogin), where the program starts. Its single-instance check keeps CoreDll's
''' mutex for the life of the process, so this process loads the screen once (Screen) and the tests
''' work on that copy. Application.Exit, which the screen calls to end the program, reaches the open
''' screen as a FormClosing of reason ApplicationExitCall: Screen counts it and stays open.
''' </summary>
Public Class FrmLoginTests
    Implements IClassFixture(Of FrmLoginTests.Screen)

    ''' <summary>
    ''' xUnit builds this fixture once before the first test of the class and disposes it after the
    ''' last. Each test's constructor receives the same instance, so Form, AfterLoad and Exits carry
    ''' over from one test to the next.
    ''' </summary>
    Public Class Screen
        Implements IDisposable
        ''' <summary>
        ''' Created inside Ui.Run, and most changes the tests make to its controls go through Ui.Run
        ''' too, so they run on the thread that owns the form.
        ''' </summary>
        Public ReadOnly Form As FrmLogin
        ''' <summary>
        ''' Captured immediately after Show, before any test can touch the options or the controls.
        ''' The eight slots, in order, are: OS combo text, layout combo text, user panel visibility
        ''' with its location, both version labels, the two user fields and g_sLogginID.
        ''' </summary>
        Public ReadOnly AfterLoad As String()
        ''' <summary>
        ''' Incremented by OnClosing and never reset. Tests read it before an action and expect it
        ''' exactly one higher afterwards.
        ''' </summary>
        Public Exits As Integer

        Public Sub New()
            ' A terminal signed in before: member tester of 제조경영CS, user KIM (password saved), layout WM 480*640.
            Behind.Login()
            For Each o As String() In {({"Login", "tester"}), ({"ProgramGu", "1"}), ({"CmbOS", "1"}), ({"CmbPicel", "2"}), ({"UserLogin", "KIM"}), ({"UserSave", "1"}), ({"UserPasswd", "pw"})}
                ' Each pair is an option name and its value. The expected AfterLoad values in the
                ' first test are what the screen shows for exactly this set.
                SetOptionValue(o(0), o(1))
            Next
            ' Cleared so that the last slot of AfterLoad can only hold a value the load itself
            ' produced. Here that value is built from the saved Login option.
            g_sLogginID = ""
            Form = Ui.Run(Function()
                              Dim f As New FrmLogin
                              ' Attached before Show, so an Application.Exit raised during the
                              ' load is already counted and cancelled.
                              AddHandler f.FormClosing, AddressOf OnClosing
                              f.Show()
                              Return f
                          End Function)
            AfterLoad = Ui.Run(Function() New String() {Form.CmbOS.Text, Form.CmbPicel.Text, Form.pnlUser.Visible & " " & Form.pnlUser.Location.ToString,
                                                        Form.labVer.Text, Form.labVer2.Text, Form.txtUserID.Text, Form.txtUserPass.Text, g_sLogginID})
        End Sub

        Private Sub OnClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
            ' Closes with any other reason, such as the Close in Dispose, pass through untouched
            ' and really close the form.
            If e.CloseReason <> CloseReason.ApplicationExitCall Then Return
            Exits += 1
            ' Cancelling keeps the shared form alive. Later tests therefore still find it open
            ' after one of them makes the screen end the program.
            e.Cancel = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Ui.Run(Sub()
                       ' Detached first, so that nothing this form does after the fixture ends is
                       ' counted or cancelled any more.
                       RemoveHandler Form.FormClosing, AddressOf OnClosing
                       Form.Close()
                   End Sub)
            ' Puts the layout globals that the screen's load and layout changes set back to 0, and
            ' the multiplier back to 1. Later test classes in the same process then start from
            ' these values.
            g_iOS = 0 : g_iPicel = 0 : g_iOSX = 0 : g_iOSY = 0 : g_dMulty = 1
        End Sub
    End Class

    Private ReadOnly s As Screen
    ''' <summary>
    ''' A shortcut for s.Form; both fields point at the same objects in every test.
    ''' </summary>
    Private ReadOnly f As FrmLogin

    Public Sub New(ByVal screen As Screen)
        s = screen
        f = screen.Form
        ' xUnit creates a new FrmLoginTests for every test while the Screen stays shared, so this
        ' reset runs once at the start of each test.
        Ui.Reset()
    End Sub

    Private Sub Click(ByVal c As Button)
        ' PerformClick runs inside Ui.Run, so the button's Click handler executes on the form's
        ' thread as a real click would.
        Ui.Run(Sub() c.PerformClick())
    End Sub

    Private Sub Click(ByVal m As MenuItem)
        Ui.Run(Sub() m.PerformClick())
    End Sub

    ''' <summary>A login step that Btnlogin_Click runs after the expiry check, called as it calls it.</summary>
    Private Sub LoginStep(ByVal name As String)
        ' The step must be a non-public instance method of FrmLogin with no parameters, because
        ' Invoke passes Nothing as its arguments. An exception thrown inside the step arrives
        ' wrapped in a TargetInvocationException.
        Ui.Run(Sub() GetType(FrmLogin).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing))
    End Sub

    <Fact>
    Public Sub StartReadsTheSavedLoginAndLayoutAndSavesALayoutChange()
        ' The login id slot shows the prefix the screen picks for ProgramGu 1 (makecs_) joined to
        ' the saved Login value. The member sign-in test shows the makeprocs_ prefix that
        ' ProgramGu 2 gives instead.
        Assert.Equal(New String() {"WM", "480*640", "True {X=0,Y=-54}", g_sVersion, g_sVersion, "KIM", "pw", "makecs_tester"}, s.AfterLoad)
        Behind.Login()
        ' Setting SelectedIndex raises the combo's change handler, which saves the index as the
        ' CmbPicel option and recomputes the scale and the panel position. Index 3 gives a
        ' multiplier of 2.5 and moves the user panel from Y=-54 to Y=-67.
        Ui.Run(Sub() f.CmbPicel.SelectedIndex = 3)
        Assert.Equal("3", GetOptionValue("CmbPicel", ""))
        Assert.Equal(2.5, g_dMulty)
        Assert.Equal(New Point(0, -67), f.pnlUser.Location)
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDatabaseAndLoadsTheOptionsFile()
        ' A fresh program folder started as start.sh starts it, in a process of its own (its own mutex).
        Dim dir As String = Path.Combine(Path.GetTempPath(), "alrazo-start-" & Guid.NewGuid().ToString("N"))
        ' The program's assembly is copied with its .config into an empty folder. That folder has
        ' no DBS directory, so starting there must create the local database.
        Dim exe As String = GetType(FrmLogin).Assembly.Location
        Directory.CreateDirectory(Path.Combine(dir, "Options"))
        File.Copy(exe, Path.Combine(dir, "ALRAZO.exe"))
        File.Copy(exe & ".config", Path.Combine(dir, "ALRAZO.exe.config"))
        ' Each line is name|value. The expected result shows both lines arriving as rows of the
        ' options table.
        File.WriteAllLines(Path.Combine(dir, "Options", "Options.txt"), {"BcodeServerIP|" & Behind.Host, "Printer|4"})
        ' The working directory is the copied folder, so the relative paths the program uses
        ' resolve inside it.
        Dim psi As New ProcessStartInfo("mono", "ALRAZO.exe") With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardError = True}
        ' TMPDIR keeps the child's temporary files inside the folder that is deleted at the end.
        ' MONO_PATH lets mono resolve the assemblies that sit next to the original build output.
        psi.EnvironmentVariables("TMPDIR") = dir
        psi.EnvironmentVariables("MONO_PATH") = Path.GetDirectoryName(exe)
        Dim p As Process = Process.Start(psi)
        Try
            Dim options As String = ""
            ' Polls up to 150 times at 200 ms, about 30 seconds in all. The database file can
            ' exist before the options are copied into it, so the loop stops only once the Printer
            ' row is readable.
            For i As Integer = 1 To 150
                If File.Exists(dir & "/DBS/dbMain.sdf") Then
                    ' Rows are sorted by code and joined as code=detail with single spaces. The
                    ' two options therefore give exactly "BcodeServerIP=<host> Printer=4".
                    options = LocalScalar(dir, "SELECT group_concat(code || '=' || detail, ' ') FROM (SELECT * FROM options ORDER BY code)")
                    If options.Contains("Printer") Then Exit For
                End If
                Threading.Thread.Sleep(200)
            Next
            Assert.Equal("BcodeServerIP=" & Behind.Host & " Printer=4", options)
            ' A newly created database also has an empty pdacard table.
            Assert.Equal("0", LocalScalar(dir, "SELECT COUNT(*) FROM pdacard"))
        Finally
            ' Kill runs whatever the assertions found. WaitForExit lets the child release its
            ' files before the folder is deleted.
            p.Kill()
            p.WaitForExit()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>
    ''' Never throws: a file that cannot yet be opened or queried returns the exception's message.
    ''' The polling loop then keeps going, and a failed assertion shows the reason.
    ''' </summary>
    Private Shared Function LocalScalar(ByVal dir As String, ByVal sql As String) As String
        Try
            Using cn As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & dir & "/DBS/dbMain.sdf")
                cn.Open()
                Return CStr(New System.Data.SqlServerCe.SqlCeCommand(sql, cn).ExecuteScalar())
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    <Fact>
    Public Sub SecondCopyIsRefusedAndEndsTheProgram()
        Behind.Login()
        Dim exits As Integer = s.Exits
        ' A second FrmLogin in this process finds the single-instance mutex already held by the
        ' shared screen. It shows the refusal message and calls Application.Exit, which the
        ' fixture counts on the shared form.
        Dim second As FrmLogin = Ui.Run(Function()
                                            Dim f2 As New FrmLogin
                                            f2.Show()
                                            Return f2
                                        End Function)
        ' Only the fixture's handler counts exits, so the refused copy must raise the count by
        ' exactly one.
        Ui.Run(Sub() second.Close())
        Assert.True(Ui.MessageShown("이미 프로그램 실행중입니다."))
        Assert.Equal(exits + 1, s.Exits)
    End Sub

    <Fact>
    Public Sub MemberSignInSavesTheMemberAndShowsTheUserPanel()
        Behind.Login()
        Behind.Clear("member")
        Behind.Sql("INSERT INTO member (Mid, Mpassword) VALUES ('kim2', 'pw2')")
        ' Cleared so that the host assertion below can only pass if this sign-in set g_SockIp.
        g_SockIp = Nothing
        Ui.Run(Sub()
                   f.pnlUser.Visible = False
                   ' Index 2 is saved as ProgramGu "2" and gives the makeprocs_ prefix expected in
                   ' g_sLogginID.
                   f.CmbProdGubun.SelectedIndex = 2
                   f.txtID.Text = "kim2"
                   f.txtPass.Text = "pw2"
               End Sub)
        Click(f.BtnloginSel)
        Assert.Empty(Ui.Messages)
        Assert.Equal(Behind.Host, g_SockIp.ToString)   ' from cs_dbip.txt
        Assert.True(f.pnlUser.Visible)
        Assert.Equal("makeprocs_kim2", g_sLogginID)
        Assert.Equal("kim2", GetOptionValue("Login", ""))
        Assert.Equal("2", GetOptionValue("ProgramGu", ""))
    End Sub

    <Fact>
    Public Sub MemberSignInRefusesAnEmptyIdAndAWrongMember()
        Behind.Login()
        Behind.Clear("member")
        Behind.Sql("INSERT INTO member (Mid, Mpassword) VALUES ('kim2', 'pw2')")
        Ui.Run(Sub()
                   f.pnlUser.Visible = False
                   ' A single space is refused like an empty box, so the id is trimmed before the
                   ' check.
                   f.txtID.Text = " "
               End Sub)
        Click(f.BtnloginSel)
        Assert.True(Ui.MessageShown("아이디를 입력해 주십시요"))
        Ui.Run(Sub()
                   f.txtID.Text = "kim2"
                   f.txtPass.Text = "wrong"
               End Sub)
        Click(f.BtnloginSel)
        Assert.True(Ui.MessageShown("회원인증에 실패하였습니다."))
        Assert.False(f.pnlUser.Visible)
        ' After a refused member the Login option keeps its empty value and the user panel stays
        ' hidden.
        Assert.Equal("", GetOptionValue("Login", ""))
    End Sub

    <Fact>
    Public Sub UserLoginIsRefusedByTheExpiryCheck()
        Behind.Login()
        Ui.Run(Sub()
                   ' Btnlogin is the login of the user panel, so the panel is shown as it would be
                   ' after a member sign-in.
                   f.pnlUser.Visible = True
                   f.txtUserID.Text = ""
               End Sub)
        Click(f.Btnlogin)
        Assert.True(Ui.MessageShown("회원아이디를 입력해 주십시요"))
        Ui.Run(Sub()
                   f.txtUserID.Text = "KIM"
                   f.txtUserPass.Text = "pw"
               End Sub)
        Click(f.Btnlogin)
        Assert.True(Ui.MessageShown("만료기간이 지났습니다."))
        Assert.True(f.Visible)
        Assert.False(f.ProgressBarLogin.Visible)
        ' each try starts the progress bar again: more tries than its maximum give the same answer
        For i As Integer = 1 To 80
            Click(f.Btnlogin)
        Next
        ' Neither the generic failure message nor FrmMain appears after 80 more tries, so every
        ' try stops at the expiry check.
        Assert.False(Ui.MessageShown("로그인에 실패 하였습니다."))
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(x) TypeOf x Is FrmMain)
    End Sub

    <Fact>
    Public Sub BehindTheExpiryCheckLoginReadsVersionsUserAndPrivilegesAndOpensMain()
        ' User code 02 matches the priv_menu rows for menus 1 and 2 and the local_user row
        ' inserted below.
        Behind.Login("02")
        Behind.Clear("dbversion", "app_menu", "priv_menu", "local_user", "office")
        Behind.Sql("INSERT INTO dbversion (dbid, ver) VALUES ('main', 64), ('pda', 2);" &
                   "INSERT INTO app_menu (menuid, menuname) VALUES (1, 'BUYPRICEHIDE'), (2, 'PDA_TRADEDEL'), (3, 'FRMSLIP_INVNMOVE'), (4, 'FRMSLIP_INVNMOVE_PLAN'), (5, 'CUSTCHARGE');" &
                   "INSERT INTO priv_menu (menuid, ucode) VALUES (1, '02'), (2, '02'), (4, '01');" &
                   "INSERT INTO office (code, compname, compsn) VALUES (1, '본사상사', '123-45-67890');" &
                   "INSERT INTO local_user (code, ocode, name, loginid, loginpwd, pdause) VALUES ('02', 1, '김영업', 'KIM', 'PW', 1)")
        ' 008: the server's handheld version (2) is newer than this program's
        LoginStep("UpGradeVer_Check")
        Assert.True(Ui.MessageShown("PDA 프로그램이 업그레이드 되었습니다."))
        ' the ERP version and the user of the login query
        Assert.Equal("64", ModDBFuncSVR.GetSQLScalaSvr("dbversion", "ver", "dbid =  'main' "))
        ' Rows joins columns with tabs. The four empty fields after the company name are ceoname,
        ' addr1, addr2 and telno1, and the one after the name is hpno, none of which the row sets.
        Assert.Equal(New String() {"02" & vbTab & "1" & vbTab & "김영업" & vbTab & vbTab & "본사상사" & vbTab & vbTab & vbTab & vbTab & vbTab & "123-45-67890"},
                     Behind.Rows("SELECT l.code ,l.ocode ,l.name ,l.hpno ,o.compname ,o.ceoname, o.addr1, o.addr2, o.telno1, o.compsn FROM local_user as l, office as o" &
                                 " WHERE o.code = l.ocode AND l.loginid ='KIM' AND l.loginpwd ='PW' AND l.pdause = 1"))
        ' For user 02 the flags come out True for exactly the menus priv_menu grants to 02 (1 and
        ' 2). Menu 4 belongs to 01 and stays False.
        LoginStep("PCoptSave")
        Assert.Equal(New Boolean() {True, True, False, False, False}, {OPT_BUYPRICEHIDE, OPT_TRADEDEL, OPT_FRMSLIP_INVNMOVE, OPT_FRMSLIP_INVNMOVE_PLAN, OPT_CUSTCHARGE})
        ' user 00 (the administrator) gets every privilege
        g_sUsercode = "00"
        LoginStep("PCoptSave")
        ' The result for 00 is the exact inverse of the result for 02.
        Assert.Equal(New Boolean() {False, False, True, True, True}, {OPT_BUYPRICEHIDE, OPT_TRADEDEL, OPT_FRMSLIP_INVNMOVE, OPT_FRMSLIP_INVNMOVE_PLAN, OPT_CUSTCHARGE})
        ' Opened directly, as Btnlogin_Click would do after these steps, and closed again so later
        ' tests do not see it.
        Dim main As FrmMain = Ui.Run(Function()
                                         Dim m As New FrmMain
                                         m.Show()
                                         Return m
                                     End Function)
        Assert.True(main.Visible)
        Ui.Run(Sub() main.Close())
    End Sub

    <Fact>
    Public Sub ProductInfoShowsItsPanelUntilOk()
        Click(f.MenuItem4)
        Assert.True(f.PnlImpo.Visible)
        ' The panel is placed at the layout offsets the screen computed, g_iOSX and g_iOSY.
        Assert.Equal(New Point(g_iOSX, g_iOSY), f.PnlImpo.Location)
        Click(f.BtnOK)
        Assert.False(f.PnlImpo.Visible)
    End Sub

    <Fact>
    Public Sub ReinstallDownloadsTheCabIntoTheProgramFolder()
        Dim cab As String = APP_Path & "/ALRAZO.CAB"
        ' Deleted first, so the bytes checked below can only come from this click's download.
        File.Delete(cab)
        ' Starting the Windows CE installer is the device's part: here Process.Start of the .CAB fails.
        Dim failure As Exception = Record.Exception(Sub() Click(f.MenuItem5))
        Try
            ' Only the first four bytes, the file's signature, are compared, so the check does not
            ' depend on the rest of the download.
            Assert.Equal(New Byte() {&H4D, &H53, &H43, &H46}, File.ReadAllBytes(cab).Take(4).ToArray())
            Assert.True(f.pnlUpgrade.Visible)
            Assert.IsType(Of ComponentModel.Win32Exception)(failure.InnerException)
        Finally
            ' Hiding the panel and deleting the file leave the shared screen and the program
            ' folder as the other tests expect them.
            Ui.Run(Sub() f.pnlUpgrade.Visible = False)
            File.Delete(cab)
        End Try
    End Sub

    <Fact>
    Public Sub DataResetAsksThenDeletesTheLocalDatabaseAndEndsTheProgram()
        Behind.Login()
        Dim exits As Integer = s.Exits
        ' With No the database file must survive. With Yes every file in DBS is gone, the
        ' completion message shows, and exactly one exit is counted.
        Ui.YesNoAnswer = DialogResult.No
        Click(f.MenuItem2)
        Assert.True(File.Exists(APP_Path & "/DBS/dbMain.sdf"))
        Ui.YesNoAnswer = DialogResult.Yes
        Click(f.MenuItem2)
        Assert.Empty(Directory.GetFiles(APP_Path & "/DBS"))
        Assert.True(Ui.MessageShown("삭제가 완료되었습니다."))
        Assert.Equal(exits + 1, s.Exits)
    End Sub

    <Fact>
    Public Sub KeyboardTogglesTheInputPanel()
        ' The starting state is read rather than assumed, because the panel is shared with earlier
        ' tests. Two clicks must restore it.
        Dim before As Boolean = f.InputPanel1.Enabled
        Click(f.MenuItem3)
        Assert.Equal(Not before, f.InputPanel1.Enabled)
        Click(f.MenuItem3)
        Assert.Equal(before, f.InputPanel1.Enabled)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Dim exits As Integer = s.Exits
        ' The menu's exit reaches the fixture as one ApplicationExitCall close, which is cancelled
        ' so the screen stays open.
        Click(f.MenuItem6)
        Assert.Equal(exits + 1, s.Exits)
    End Sub

    <Fact>
    Public Sub InternetButtonsReportTheConnection()
        Behind.Login()
        Click(f.BtnConn2)   ' PdaConnection: pdaconn.txt through the proxy
        Assert.True(Ui.MessageShown("인터넷 연결 성공"))
        ' Reset so the second check cannot be answered by the first success message.
        Ui.Reset()
        Ui.Run(Sub() f.pnlUser.Visible = True)
        Click(f.BtnConn1)   ' InternetConn: this machine's connection state
        ' The expected message follows g_bInternet, so the check holds whether or not this machine
        ' is online.
        Assert.True(Ui.MessageShown(If(g_bInternet, "인터넷 연결 성공", "인터넷 연결 실패")))
    End Sub
End Class
