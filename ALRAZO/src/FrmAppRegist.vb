Imports System.Net

Imports System.IO
Public Class FrmAppRegist

    ''' <summary>
    ''' App code sent in both server requests; it has to be set through AppCode before the form is
    ''' first activated, or it goes out as an empty value.
    ''' </summary>
    Dim m_sAppCode As String


    Private Sub FrmCardRegist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Tag starts empty and is set to "Y" here, so the two requests run only on the first
        ' activation and not each time the form regains focus.
        If Me.Tag = "" Then
            Me.Tag = "Y"
            WebNavigate1()
            WebNavigate2()
        End If
    End Sub

    Private Sub FrmCardRegist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Sends the device ID, app code and version (without its first five characters) to the install
    ''' page as a GET query; the reply body is read and then ignored.
    ''' </summary>
    Private Sub WebNavigate1()

        Dim sDevID As String
        sDevID = DeviceManager.GetDeviceID

        Dim sParmString As String
        sParmString = ""
        sParmString &= "parm_user_mac=" & sDevID
        sParmString &= "&parm_app_code=" & m_sAppCode
        sParmString &= "&parm_app_ver=" & g_sVersion.Substring(5)


        Dim sGetURL As String = "http://vendor.example/html/ProgramState/install.php?" & sParmString

        Dim res As HttpWebResponse = Nothing
        Dim stream As StreamReader = Nothing
        ' Only WebException is caught, so a network failure is silently ignored and WebNavigate2
        ' still runs; the Finally block closes the reader and response either way.
        Try
            Dim req As HttpWebRequest = HttpWebRequest.Create(sGetURL)
            res = req.GetResponse

            stream = New StreamReader(res.GetResponseStream)
            Dim result As String = stream.ReadToEnd
        Catch ex As WebException
        Finally
            If stream IsNot Nothing Then stream.Close()
            If res IsNot Nothing Then res.Close()
        End Try

    End Sub

    Private Sub WebNavigate2()
        Dim sParmString As String
        sParmString = ""
        sParmString &= "parm_user_mac=" & DeviceManager.GetDeviceID()
        sParmString &= "&parm_app_code=" & m_sAppCode
        sParmString &= "&parm_pc_name=PDA"
        sParmString &= "&parm_os_type=500"
        sParmString &= "&parm_screen_w=" & System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        sParmString &= "&parm_screen_h=" & System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height


        ' Loads the registration page in the Web1 browser, passing the device ID, app code, fixed
        ' PDA name and OS type, and the primary screen size.
        Web1.Navigate(New Uri("http://vendor.example/html/ProgramRegist/pda_rgst.php?" & sParmString))

    End Sub

    Public WriteOnly Property AppCode() As String
        Set(ByVal value As String)
            m_sAppCode = value
        End Set
    End Property
End Class
