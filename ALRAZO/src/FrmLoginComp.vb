Imports ALRAZO.modMain
Imports ALRAZO.modTransServer
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Sockets
Imports bbpdaapi


''' <summary>
''' Login form offering two ways in: a credential check against an HTTPS page, or a direct
''' connection to a typed server IP after a TCP probe on port 50004. Both paths turn the product
''' combo index into a prefix in ProgramGu. They then set the globals g_sLogginID and g_SockIp, save
''' the choices with SetOptionValue, and close with DialogResult OK. Load restores those saved
''' options, so what one login writes shapes the next form's initial state.
''' </summary>
Public Class FrmLoginComp

    ''' <summary>
    ''' Prefix chosen from the product combo; both login handlers set it just before building
    ''' g_sLogginID.
    ''' </summary>
    Private ProgramGu As String

    Private Sub FrmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Resetting to None means the form reports OK only when a login handler explicitly
            ' sets it.
            DialogResult = DialogResult.None
            FormInit(Me)
            ' Moves the server panel to the left edge and keeps its vertical position.
            pnlSvrInfo.Location = New Point(0, pnlSvrInfo.Top)
            ' The panel is shown only when the saved option is exactly "True"; the default "False"
            ' keeps it hidden.
            If GetOptionValue("CustomSvrUse", "False") = "True" Then
                MenuItem4.Checked = True
                pnlSvrInfo.Visible = MenuItem4.Checked
            End If
            txtHost.Text = GetOptionValue("CustomSvrIP", "")

            ' A saved value that is not numeric, or is outside the combo's range (e.g. "5" with
            ' three items), throws. The Catch then shows the message and the version and ID fields
            ' stay unfilled.
            CmbProdGubun.SelectedIndex = CInt(GetOptionValue("ProgramGu", "0"))
            labVer.Text = g_sVersion
            txtID.Text = GetOptionValue("Login", "")

            txtID.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            txtID.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Accepts a server certificate only when the framework reports problem code 0.
    ''' </summary>
    Public Class MyPolicy
        Implements ICertificatePolicy
        Function CheckValidationResult(ByVal srvPoint As System.Net.ServicePoint, _
        ByVal cert As X509Certificate, _
        ByVal request As WebRequest, _
        ByVal certificateProblem As Integer) As Boolean _
        Implements ICertificatePolicy.CheckValidationResult
            Return certificateProblem = 0
        End Function
    End Class

    ''' <summary>
    ''' Sends the escaped ID and password in a GET query after installing MyPolicy process-wide. It
    ''' returns True only when the whole response body is "111".
    ''' </summary>
    Private Function CheckPwd(ByVal sID As String, ByVal sPwd As String) As Boolean
        Dim bResult As Boolean = False
        Try
            Dim sHttpReq As String
            ' EscapeDataString keeps reserved characters out of the query, e.g. "a b&c" becomes
            ' "a%20b%26c".
            sHttpReq = "https://login.example/html/loginProcessCS.php?id=" & Uri.EscapeDataString(sID) & "&pwd=" & Uri.EscapeDataString(sPwd)
            Dim req As HttpWebRequest = DirectCast(WebRequest.Create(sHttpReq), HttpWebRequest)
            ServicePointManager.CertificatePolicy = New MyPolicy
            Dim po As ICertificatePolicy
            po = New MyPolicy
            ServicePointManager.CertificatePolicy = po
            req.Credentials = New NetworkCredential(sID, sPwd)

            Dim reqs As HttpWebRequest = DirectCast(WebRequest.Create(sHttpReq), HttpWebRequest)
            Dim res As HttpWebResponse

            Try
                res = DirectCast(reqs.GetResponse, HttpWebResponse)
            Catch ex As Exception
                ' Any request failure returns the initial False without a message.
                Exit Function
            End Try
            Dim stream As New System.IO.StreamReader(res.GetResponseStream())
            Dim st As String = stream.ReadToEnd
            stream.Close()
            res.Close()

            ' The comparison is exact, so a body of "111" plus a trailing newline counts as a
            ' failure.
            Select Case st
                Case "111" : bResult = True
                Case Else : bResult = False
            End Select

        Catch e As Exception
            MessageBox.Show(e.Message.ToString)
        End Try
        Return bResult
    End Function


    Private Sub BtnloginSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnloginSel.Click
        If Trim(txtID.Text) = "" Then
            MyMsgBox("ID를 입력해 주십시요.", "")
            txtID.Focus()
            Exit Sub

        ElseIf CmbProdGubun.SelectedIndex = -1 Then
            MyMsgBox("사용제품을 선택해 주십시요.", "")
            CmbProdGubun.Focus()
            Exit Sub
        End If

        ' The ID is lowercased before checking and saving, so "User1" is stored as "user1".
        txtID.Text = LCase(txtID.Text)

        Dim nIdHeader As Integer

        Try
            ' An unparsable certificate-server address throws here and is reported by the outer
            ' Catch.
            g_SockIp = IPAddress.Parse(g_sCertServerIP)
            If g_SockIp Is Nothing Then
                MsgBox("인증서버 IP 체크 오류, 인터넷 연결을 확인 후 재시도 하세요.")
                Return
            End If

            ' nIdHeader equals the combo index and is saved, so Load can reselect it; index 1
            ' gives "makecs_".
            Select Case Val(CmbProdGubun.SelectedIndex)
                Case 0 : ProgramGu = "jegocs_" : nIdHeader = 0
                Case 1 : ProgramGu = "makecs_" : nIdHeader = 1
                Case 2 : ProgramGu = "makeprocs_" : nIdHeader = 2
            End Select

            If CheckPwd(txtID.Text, txtPass.Text) = True Then
                ' For example, product 0 with ID "user1" gives "jegocs_user1".
                g_sLogginID = ProgramGu & txtID.Text
                SetOptionValue("Login", txtID.Text)
                SetOptionValue("ProgramGu", CStr(nIdHeader))
                ' A credential login clears the custom-server flag, so the next Load hides the
                ' server panel.
                SetOptionValue("CustomSvrUse", "False")

                DialogResult = vbOK
                Me.Close()
            Else
                MyMsgBox("회원인증에 실패하였습니다.", "")
                SetOptionValue("ServerIP", "")
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If MyYesNoMsgBox("최신버전으로 재설치 하시겠습니까?", "재설치") = False Then
            Exit Sub
        End If
        Dim f As FrmAppUpdate
        f = New FrmAppUpdate
        ' The login form closes only when the update form returns OK.
        If f.ShowDialog() = vbOK Then
            Me.Close()
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim m_Form As FrmAppInfo
        m_Form = New FrmAppInfo


        m_Form.ShowDialog()

    End Sub

    Private Sub BtnIntConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIntConn.Click
        InternetConn(False)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Only toggles visibility; the flag is saved later, by a successful login through either
        ' path.
        MenuItem4.Checked = Not MenuItem4.Checked
        pnlSvrInfo.Visible = MenuItem4.Checked

    End Sub

    Private Sub btnConnectSvr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectSvr.Click
        Dim nIdHeader As Integer

        If CmbProdGubun.SelectedIndex = -1 Then
            MyMsgBox("사용제품을 선택해 주십시요.", "")
            CmbProdGubun.Focus()
            Exit Sub
        ElseIf Trim(txtHost.Text) = "" Then
            MyMsgBox("서버IP를 입력해 주십시요.", "")
            txtHost.Focus()
            Exit Sub
        End If

        Dim svrip As IPAddress = Nothing
        Try
            ' A FormatException leaves svrip as Nothing, which the next check turns into a
            ' message.
            svrip = IPAddress.Parse(txtHost.Text)
        Catch ex As FormatException
        End Try
        If svrip Is Nothing Then
            MsgBox("IP 입력형식이 잘못되었습니다.")
            Exit Sub
        End If

        ' Reaching the server at port 50004 is required before any settings are saved.
        If ConnTest(svrip, 50004) = False Then
            MessageBox.Show("서버접속에 실패했습니다.")
            Exit Sub
        End If

        Select Case Val(CmbProdGubun.SelectedIndex)
            Case 0 : ProgramGu = "jegocs_" : nIdHeader = 0
            Case 1 : ProgramGu = "makecs_" : nIdHeader = 1
            Case 2 : ProgramGu = "makeprocs_" : nIdHeader = 2
        End Select

        g_SockIp = svrip

        ' The prefix already ends in "_", so product 2 gives "makeprocs__gaon".
        g_sLogginID = ProgramGu & "_gaon"
        SetOptionValue("ProgramGu", CStr(nIdHeader))
        SetOptionValue("CustomSvrUse", "True")
        SetOptionValue("CustomSvrIP", txtHost.Text)

        Me.DialogResult = vbOK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Connects synchronously and returns the socket's Connected state. Any exception is shown and
    ''' yields False. Finally closes the client, so the probe connection is never kept.
    ''' </summary>
    Private Function ConnTest(ByVal SvrIP As IPAddress, ByVal iPort As Integer) As Boolean
        Dim client As New TcpClient()
        ConnTest = False
        Try
            Dim svr As New IPEndPoint(SvrIP, iPort)
            client.Connect(svr)
            ConnTest = client.Client.Connected
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            client.Close()
        End Try
    End Function

End Class
