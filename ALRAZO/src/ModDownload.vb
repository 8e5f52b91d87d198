''' <summary>
''' Checks whether the device can reach the internet, and reports whether it can as a Boolean and
''' through the shared g_bInternet flag. When g_iConfigPDACase is 2, PdaConnection polls the Windows
''' connection state through wininet. It redials the modem through ConnectInternetRAS after each
''' failed check. Otherwise it sends web requests to two URLs in turn, pausing 5 seconds between
''' failed attempts. Both paths give up with an error message once 30 seconds have passed since the
''' first attempt.
''' </summary>
Module ModDownLoad

    Public g_IsStopDownload As Boolean = False
    ''' <summary>
    ''' Passed as the last argument of the RAS dial call in ConnectInternetRAS, and kept at module
    ''' level so the value outlives that call.
    ''' </summary>
    Public g_RasConn As Integer = 0

#Region "인터넷 연결 확인 API"

    ''' <summary>
    ''' Bit values matching the wininet INTERNET_CONNECTION_* flags that InternetGetConnectedState
    ''' writes into lpdwFlags.
    ''' </summary>
    Private Enum ConnectionStates
        Modem = &H1
        LAN = &H2
        Proxy = &H4
        RasInstalled = &H10
        Offline = &H20
        Configured = &H40
    End Enum

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" ( _
                    ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean

    ''' <summary>
    ''' Returns the API's success value, copies the raw flag bits into p_lngFlags and writes a short
    ''' description into p_return_str. When connected, LAN is tested before Modem and Proxy, so
    ''' flags 0x3 report "LAN connection.". If none of those three bits is set, p_return_str keeps
    ''' the caller's value.
    ''' </summary>
    Public Function Get_InternetConnectedState( _
                ByRef p_lngFlags As Long, _
                Optional ByRef p_return_str As String = "") As Boolean

        Dim lngFlags As Long = 0, blnReturn As Boolean = False
        ' The API writes a 32-bit DWORD, so it gets an Integer, and the value is widened back into
        ' the Long afterwards.
        Dim lngResult As Integer = lngFlags
        Dim intReturn As Boolean = InternetGetConnectedState(lngResult, 0)
        lngFlags = lngResult

        If intReturn Then
            If (lngFlags And ConnectionStates.LAN) <> 0 Then
                p_return_str = "LAN connection."

            ElseIf (lngFlags And ConnectionStates.Modem) <> 0 Then
                p_return_str = "Modem connection."

            ElseIf (lngFlags And ConnectionStates.Proxy) <> 0 Then
                p_return_str = "Proxy connection."
            End If

            blnReturn = True

        Else
            p_return_str = "Not connected."
            blnReturn = False
        End If

        p_lngFlags = lngFlags
        Return blnReturn
    End Function

#End Region

    Private Const BUFFERSIZE As Integer = 1024
    Private Const OFFSET As Integer = 0

    ''' <summary>
    ''' Dials only when g_iConfigPDACase is 2, and swallows any exception. A failed dial therefore
    ''' shows up only as the next connection check failing.
    ''' </summary>
    Private Sub ConnectInternetRAS()

        Try
            Select Case g_iConfigPDACase
                Case 2

                    'Code from Header Modem Initialization Settings
                    '    Share RAS Connection

                    Call MJRasDial.MJRas.MJRasDialConnect( _
                                            "sktelecom", _
                                            "1501", _
                                            "sktelecom", _
                                            "", _
                                            "Telit HSDPA Modem on COM3:", _
                                            3, _
                                            g_RasConn)
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a connection is confirmed. Both timeout paths leave through Exit
    ''' Function without assigning the function name, so they return False.
    ''' </summary>
    Public Function PdaConnection( _
                    ByVal sDownUrl As String, _
                    ByVal sDownUrl2 As String) As Boolean

        Dim currentTick As Integer
        Dim requestConn As System.Net.WebRequest = Nothing
        Dim responseConn As System.Net.WebResponse = Nothing
        Dim bReturn As Boolean = False
        Dim Tick, CurrentTime As Integer
        Dim nCount As Integer = 0

        ' Cleared first so that every early exit leaves the shared flag False.
        g_bInternet = False

#Region "인터넷 연결 체크"

        '###################################################################################
        '       ADSL / 스마트폰 / 켁스폰 / 버팔로 사용시에
        '###################################################################################
        Tick = Environment.TickCount

        If g_iConfigPDACase = 2 Then

            ' The loop condition is never true, so the loop ends only by Exit Do on success or
            ' Exit Function on timeout.
            Do Until (1 = 2)

                Cursor.Current = Cursors.WaitCursor

                CurrentTime = Environment.TickCount

                ' Elapsed milliseconds since Tick was taken before the loop. This branch has no
                ' sleep, so it re-checks and redials continuously until 30000 ms have passed.
                If (CurrentTime - Tick) >= 30000 Then
                    MessageBox.Show( _
                                "인터넷이 연결되지 않았습니다." & vbNewLine & _
                                "인터넷 연결을 확인 하시고 다시 시도해 주세요.", _
                                "인터넷 연결 오류", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error, _
                                MessageBoxDefaultButton.Button1)

                    bReturn = False
                    g_bInternet = False
                    Cursor.Current = Cursors.Default

                    Exit Function

                End If

                ' The literals receive the ByRef outputs, so the flags and text are discarded and
                ' only the Boolean result matters here.
                If Get_InternetConnectedState(0&, 0&) = True Then

                    Exit Do

                Else
                    Call ConnectInternetRAS()

                    bReturn = False
                    g_bInternet = False
                    Cursor.Current = Cursors.Default
                End If

            Loop

            bReturn = True
            g_bInternet = True
            Cursor.Current = Cursors.Default

        Else

            Do Until 1 = 2

                '연결 대기 커서

                Cursor.Current = Cursors.WaitCursor

                Try

                    nCount = nCount + 1
                    '인터넷 연결 요청

                    If (nCount Mod 2 = 1) Then
                        requestConn = System.Net.WebRequest.Create(sDownUrl)
                    Else
                        requestConn = System.Net.WebRequest.Create(sDownUrl2)
                    End If

                    responseConn = requestConn.GetResponse()

                Catch ex As Exception

                    ' An HTTP error response is still an open response, so it is closed to release
                    ' the connection before the retry.
                    If TypeOf ex Is System.Net.WebException AndAlso _
                       Not (CType(ex, System.Net.WebException).Response Is Nothing) Then
                        CType(ex, System.Net.WebException).Response.Close()
                    End If

                    currentTick = Environment.TickCount
                    ' The timeout is checked only after a failed request. With requests that fail
                    ' at once and 5 s sleeps, about seven attempts fit before 30 s is reached.
                    If (currentTick - Tick) >= 30000 Then

                        If Not (responseConn Is Nothing) Then
                            responseConn.Close()
                        End If

                        If Not (requestConn Is Nothing) Then
                            requestConn.Abort()
                        End If

                        bReturn = False
                        g_bInternet = False
                        Cursor.Current = Cursors.Default

                        MessageBox.Show( _
                                    "인터넷이 연결되지 않았습니다." & vbNewLine & _
                                    "인터넷 연결을 확인 하시고 다시 시도해 주세요.", _
                                    "인터넷 연결 오류", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error, _
                                    MessageBoxDefaultButton.Button1)

                        Exit Function

                    End If

                End Try

                ' Still Nothing means GetResponse threw on this attempt; a response means the
                ' server answered.
                If responseConn Is Nothing Then

                    '5초 간격으로 웹 서버 연결 요청

                    Threading.Thread.Sleep(5000)

                Else

                    Exit Do

                End If

                ' Reset here and set back to the wait cursor at the top of the next pass.
                Cursor.Current = Cursors.Default

            Loop

            '연결이 성공된 후

            If Not responseConn Is Nothing Then
                ' Only reachability is needed, so the response body is never read. The response is
                ' closed and the request aborted straight away.
                responseConn.Close()
            End If

            If Not requestConn Is Nothing Then
                requestConn.Abort()
            End If

            bReturn = True
            g_bInternet = True

            Cursor.Current = Cursors.Default

        End If
#End Region

        Return bReturn

    End Function

End Module
