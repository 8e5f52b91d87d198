Imports System.Net
Imports System.IO
Public Class FrmAppUpdate
    Const BUFFERSIZE As Integer = 1024
    Const OFFSET As Integer = 0

    ''' <summary>
    ''' Lets the Activated handler run the download only once, since Activated fires every time the
    ''' form regains focus.
    ''' </summary>
    Dim m_bFirstActived As Boolean = False

    Private Sub FrmAppUpdate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If m_bFirstActived Then Exit Sub

        m_bFirstActived = True


        DownLoad("http://vendor.example/download/ALRAZO.CAB")

        ' DownLoad sets g_bInternet to True only when its loop ends without an exception; then the
        ' saved CAB is launched and the form closes with OK, while on failure it stays open after
        ' the message box.
        If g_bInternet Then

            Threading.Thread.Sleep(500)
            System.Diagnostics.Process.Start(APP_Path & "\ALRAZO.CAB", "")
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' Streams the URL into ALRAZO.CAB under APP_Path in reads of up to 1024 bytes, updating the
    ''' label and progress bar, and reports success through g_bInternet.
    ''' </summary>
    Private Function DownLoad(ByVal sDownUrl As String) As Integer

        Dim Buffer(BUFFERSIZE) As Byte
        Dim Size As Integer
        Dim DownStream As Stream
        Dim Request As WebRequest
        Dim Response As WebResponse
        Dim FileLength As Long
        Dim FileHandle As FileStream
        Dim SumDownSize As Long
        Dim Percent As Integer

        g_bInternet = False

        Try
            'Request 생성 및 URL 지정
            Request = WebRequest.Create(sDownUrl)
            'Response에 응답
            Response = Request.GetResponse()
            '파일의 총 길이 획득
            FileLength = Response.ContentLength
            '다운로드하는 파일로부터 읽어들이기 위해 Stream 생성
            DownStream = Response.GetResponseStream()
            'DownLoad할 폴더를 지정하여 파일을 오픈         
            FileHandle = New FileStream(APP_Path & "\ALRAZO.CAB", FileMode.Create)

            While True
                '스트림에서 데이터 읽음
                Size = DownStream.Read(Buffer, OFFSET, BUFFERSIZE)
                ' A set g_IsStopDownload ends the loop the same way as end of stream does, so
                ' g_bInternet still becomes True after a stop.
                If Size > 0 And g_IsStopDownload = False Then
                    '파일에 Size만큼 씀
                    FileHandle.Write(Buffer, OFFSET, Size)
                    'SumDownSize에 Size만큼 더해준다
                    SumDownSize = SumDownSize + Size
                    ' The ratio is rounded to two decimals and then scaled: 512 of 1024 bytes
                    ' gives 0.5, formatted ".50", so Percent is 50; with an unknown length
                    ' (ContentLength -1) Percent stays 0.
                    If FileLength > 0 Then Percent = CType(Format(SumDownSize / FileLength, "#.00"), Double) * 100
                    lblTitle.Text = SumDownSize.ToString & "/" & FileLength.ToString
                    'PorgressBar의 값 갱신
                    progBar.Value = Percent
                    ' DoEvents lets the label and progress bar repaint while this synchronous loop
                    ' blocks the UI thread.
                    Application.DoEvents()
                Else
                    FileHandle.Close()
                    DownStream.Close()
                    Response.Close()
                    System.Threading.Thread.Sleep(50)
                    Exit While
                End If
            End While
            g_bInternet = True

        Catch ex As System.Exception
            MyMsgBox("인터넷 연결을 확인 후 재시도 하세요.", "인터넷 연결오류")

            g_bInternet = False
        Finally
            If FileHandle IsNot Nothing Then FileHandle.Close()
            If DownStream IsNot Nothing Then DownStream.Close()
            If Response IsNot Nothing Then Response.Close()
        End Try


    End Function

End Class
