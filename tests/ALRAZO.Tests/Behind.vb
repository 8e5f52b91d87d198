Imports System.IO

''' <summary>
''' Starts a test behind the login, as the program runs on after FrmLogin.Btnlogin_Click's licence
''' check: the globals that the login sets, the stand-in server's rows (written through the
''' program's own transfer path), the local database, and the files the device stand-ins write.
''' </summary>
Public NotInheritable Class Behind
    Public Shared ReadOnly Host As String = If(Environment.GetEnvironmentVariable("STUB_HOST"), "127.0.0.1")

    Private Sub New()
    End Sub

    ''' <summary>What a successful login of user 01 of office 1 leaves, with a fresh local database.</summary>
    Public Shared Sub Login(Optional ByVal usercode As String = "01")
        Ui.Reset()
        g_SockIp = Net.IPAddress.Parse(Host)
        g_sLogginID = "jegocs_test"
        g_sUsercode = usercode
        g_nOcode = 1
        g_sUserId = "TEST"
        g_sUsername = "홍길동"
        g_sOname = "본사"
        gg_sOUernm = g_sUsername
        gg_sOComnm = "본사상사"
        gg_sOCeonm = "김대표"
        gg_sOAddr1 = "서울시 중구"
        gg_sOAddr2 = "1번지"
        gg_sOTelno1 = "02-123-4567"
        gg_sOCompno = "123-45-67890"
        gSvrCfg.Clear()
        g_Product = New ProductData
        g_Customer = New CustomerData
        g_iNumPadInFocus = 0
        LocalDbTests.FreshDb()
        SetOptionValue("BcodeServerIP", Host)
    End Sub

    ''' <summary>
    ''' Runs statements on the stand-in ERP database (command 005) and returns the reply, on the UI
    ''' thread, so that they never share the program's one connection with a transfer of its own.
    ''' </summary>
    Public Shared Function Sql(ByVal statements As String) As String
        Dim reply As String = Ui.Run(Function() SendDataToServer(g_sLogginID & vbTab & g_sUsercode & vbTab & "005" & vbTab & "1" & vbCr & statements))
        If reply.StartsWith("e") Then Throw New Exception(reply)
        Return reply
    End Function

    ''' <summary>The rows of a query, each row's fields joined by TAB.</summary>
    Public Shared Function Rows(ByVal query As String) As String()
        Dim reply As String = Sql(query)
        If reply = "s" Then Return New String() {}
        Return GetReaderLines(reply)
    End Function

    Public Shared Sub Clear(ByVal ParamArray tables() As String)
        Sql(String.Join(";", tables.Select(Function(t) "DELETE FROM " & t)))
    End Sub

    ''' <summary>Points the printer stand-ins at a new empty file and returns its path.</summary>
    Public Shared Function NewPrintFile() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "alrazo-print-" & Guid.NewGuid().ToString("N") & ".txt")
        Environment.SetEnvironmentVariable("STUB_PRINT_FILE", file)
        Return file
    End Function

    Public Shared Function Printed(ByVal file As String) As String
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file, Text.Encoding.UTF8), "")
    End Function
End Class
