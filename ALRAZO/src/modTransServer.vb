' Exchanges text with servers over TCP in two ways. SendDataToServer blocks: it reuses the
' module's TcpClient, ends each request with byte 3 (ETX), and reads until a chunk ends with that
' byte. GetTransDate2 connects a new client on PORT_NUM2, posts an asynchronous read and returns.
' DoRead then appends each chunk to ReturnData, reposts the read into readBuffer and answers
' through SendData. A zero-byte read or an error sets ReturnInt to 1.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.Encoding
Imports System.Math
Imports System.threading
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Windows.Forms


Public Class StateObject
    ' 클라이언트 소켓입니다.
    Public workSocket As Socket = Nothing
    ' 수신 버퍼 크기입니다.
    Public Const BufferSize As Integer = 256
    ' 수신 버퍼입니다.
    Public buffer(BufferSize - 1) As Byte
    ' 수신한 데이터를 누적할 MemoryStream입니다.
    Public memStream As New System.IO.MemoryStream
End Class
   

Module modTransServer

    Public g_sLogginID As String
    Public g_sUsercode As String
    Public g_sUserId As String
    Public g_sUsername As String
    Public g_sUserhp As String

    Public g_nOcode As Long
    Public g_sOname As String
    Public g_lColcount As Long

    Public g_scCode As String
    Public g_scName As String
    Public g_spCode As String
    Public g_spName As String
    Public g_bParent As Boolean
    Public Const g_sCustNonMsg As String = "먼저 거래처를 검색해 주십시요"
    Public Const g_sProNonMsg As String = "먼저 상품을 검색해 주십시요"
    Public Const g_sResultCustNon As String = "검색된 거래처가 없습니다"
    Public Const g_sResultProNon As String = "검색된 상품이 없습니다"


    ''' <summary>
    ''' Its upper bound is READ_BUFFER_SIZE, so it holds 20482 bytes. Every read in the DoRead chain
    ''' fills this one buffer, and DoRead decodes it before posting the next read.
    ''' </summary>
    Private readBuffer(READ_BUFFER_SIZE) As Byte
    Private ReturnData As String
    Private ReturnInt As Integer

    ''' <summary>
    ''' Kept across SendDataToServer calls so that one connection is reused. It is replaced by a new
    ''' TcpClient whenever it must reconnect, because a closed TcpClient cannot connect again.
    ''' </summary>
    Private clientSocket As New System.Net.Sockets.TcpClient()
    Private tClient As TcpClient

    Private Const READ_BUFFER_SIZE As Integer = 20481
    Private Const PORT_NUM2 As Integer = 25031
    Public g_SockIp As IPAddress
    Public g_UserIp As String
    Public g_bSending As Boolean = False
    Public g_bListPrinting As Boolean = False
    Public g_dbversion As Integer

    ''' <summary>
    ''' Returns the reply without its ETX, or text starting with "e" on failure. After a receive
    ''' timeout it returns "".
    ''' </summary>
    Public Function SendDataToServer(ByVal SendMsg As String) As String
        Dim PortNum As Integer = 50004

        Dim serverEP As IPEndPoint
        serverEP = New IPEndPoint(g_SockIp, PortNum)

        g_bSending = True

        Dim SendBuffer As Byte()
        SendDataToServer = ""
        Dim nRcvBytes As Integer = 0

        ' Connect to server

        If clientSocket.Client.Connected = False Then
            Try
                clientSocket.Connect(serverEP)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf clientSocket.Client.RemoteEndPoint.ToString() <> serverEP.ToString() Then
            ' A client connected to another endpoint, compared as text, is dropped so the request
            ' goes to g_SockIp on port 50004.
            clientSocket.Close()
            clientSocket = New TcpClient()
            Try
                clientSocket.Connect(serverEP)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If


        ' Both connect attempts only show their error, so this check is what stops the write on
        ' an unconnected socket.
        If clientSocket.Client.Connected = False Then
            g_bSending = False
            Return "e서버접속 실패!"
        End If

        Dim ns As NetworkStream = clientSocket.GetStream()
        ' Byte 3 ends the request, as it ends the reply below. The text is encoded in the default
        ' code page.
        SendBuffer = Text.Encoding.Default.GetBytes(SendMsg + Chr(&H3))

        Try
            ns.Write(SendBuffer, 0, SendBuffer.Length)
            ns.Flush()
        Catch ex As Exception
            ' Unless InternetConn(True) returns False, a failed write rebuilds the client and
            ' sends the same bytes once more.
            If InternetConn(True) = False Then  ' 연결 실패시
                g_bSending = False
                Return "e서버접속 실패!"
            Else
                clientSocket.Close()
                clientSocket = New TcpClient()
                Try
                    clientSocket.Connect(serverEP)
                Catch ex2 As Exception
                End Try
                If clientSocket.Client.Connected = False Then  ' 연결 실패시
                    g_bSending = False
                    Return "e서버접속 실패!"
                Else
                    ns.Close()
                    ns = clientSocket.GetStream()
                    ns.Write(SendBuffer, 0, SendBuffer.Length)
                    ns.Flush()

                End If
            End If

        End Try

        Try
            ' Read messages from server

            Dim rBuff As Byte()
            Dim nReadBytes As Integer
            Dim ReceiveMessage As String

            Dim nRcvCnt As Integer

            Dim receivedBytes As System.IO.MemoryStream

            rBuff = New Byte(1023) {}
            receivedBytes = New System.IO.MemoryStream
            ReceiveMessage = ""
            nRcvCnt = 0

            If ns.CanRead = False Then
                MsgBox("Sorry.  You cannot read from this NetworkStream.")

                Exit Try
            Else
                ' if you read 0 bytes, you are at the end of the
                ' NetworkStream.
                Do
                    nReadBytes = ns.Read(rBuff, 0, rBuff.Length)
                    If nReadBytes > 0 Then
                        receivedBytes.Write(rBuff, 0, nReadBytes)

                        ' Only the last byte of each chunk is tested. Any chunk that does not end
                        ' in byte 3 resets the idle counter.
                        If rBuff(nReadBytes - 1) = 3 Then
                            Exit Do
                        Else
                            nRcvCnt = 0
                        End If
                    Else
                        ' Each zero-byte read waits 100 ms. After 100 in a row, about 10 seconds,
                        ' the byte count is shown and the reply stays empty.
                        If nRcvCnt = 100 Then
                            MessageBox.Show("Receive Timeout(10sec)" & Chr(13) & Chr(10) & "Recv Bytes: " & receivedBytes.Length.ToString())
                            Exit Try
                        Else
                            System.Threading.Thread.Sleep(100)
                        End If

                        nRcvCnt = nRcvCnt + 1
                    End If
                Loop

                If receivedBytes.Length > 0 Then
                    ' Drops the last byte, which is the ETX that ended the loop; "OK" plus byte 3
                    ' gives "OK".
                    ReceiveMessage = Encoding.Default.GetString(receivedBytes.ToArray, 0, CInt(receivedBytes.Length - 1))
                Else
                    ReceiveMessage = ""
                End If

                SendDataToServer = ReceiveMessage
            End If
        Catch excp As Exception
            SendDataToServer = "e" + excp.Message

            MessageBox.Show(excp.Message, "소켓전송")
        Finally

            g_bSending = False

            ' When OPT_chkCDMACnn is "True", each call that reaches this point records its time,
            ' whether or not it succeeded.
            If OPT_chkCDMACnn = "True" Then
                g_dtLastServerChk = Now
            End If

        End Try


    End Function

    Public Sub MyuseKByte(ByVal sMsg As String)


        ' Adds the byte count in thousands: a 250-byte message adds 0.25.
        g_dTransData = g_dTransData + Val(hLen(sMsg)) * 0.001

    End Sub

    ''' <summary>
    ''' Does not wait for the reply: the reply builds up in ReturnData, and ReturnInt becomes 1 when
    ''' the read chain stops. Both are reset first.
    ''' </summary>
    Public Function GetTransDate2(ByVal sendMsg As String) As String
        Try
            GetTransDate2 = ""
            ReturnData = ""
            ReturnInt = 0

            Dim serverEP As IPEndPoint
            serverEP = New IPEndPoint(IPAddress.Parse(GetOptionValue("BcodeServerIP", "192.168.55.100")), PORT_NUM2)
            tClient = New TcpClient()

            tClient.Connect(serverEP)

            ' The read is posted before the request is written, with tClient as the state that
            ' DoRead reads from.
            tClient.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, tClient)
            SendData(sendMsg)

        Catch ex As Exception
            GetTransDate2 = ReturnData = ""
        Finally

        End Try
    End Function

    Private Sub SendData(ByVal data As String)
        Try
            Dim clientData As Byte() = Nothing
            Dim clientStream As Stream = Nothing

            clientStream = tClient.GetStream
            ' Sent without an ETX, unlike SendDataToServer; errors are ignored.
            clientData = Encoding.Default.GetBytes(data.ToCharArray)

            clientStream.Write(clientData, 0, clientData.Length)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs once per received chunk: it appends the chunk to ReturnData, posts the next read into
    ''' the same readBuffer, then sends "000". A zero-byte read or an exception sets ReturnInt to 1
    ''' and posts no further read. A reply on a client that a later call replaced is dropped.
    ''' </summary>
    Private Sub DoRead(ByVal Result As IAsyncResult)
        Try
            ' EndRead uses the client stored with this read, so a read on a replaced client still
            ' completes.
            Dim RecvSize As Integer = DirectCast(Result.AsyncState, TcpClient).GetStream.EndRead(Result)
            If Result.AsyncState IsNot tClient Then Return

            If RecvSize < 1 Then
                ReturnInt = 1
                Return
            End If

            ReturnData = ReturnData + Encoding.Default.GetString(readBuffer, 0, RecvSize)
            tClient.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, tClient)

            SendData("000")

        Catch ex As Exception
            ReturnInt = 1
        End Try
    End Sub
End Module
