Imports Bluebird.BIP.CardReader
Imports M3PosDllNet

Public Class FrmCardReadingTest
    ' 카드읽기 테스트: FrmCard 와 같은 장치(OPT_EquitMent, AT970 은 OPT_iPDAKind)로 카드를 읽어
    ' 트랙II 를 보여준다. 화면을 닫으면 리더기를 닫는다.
    Implements PrinterDLL_Net.IATPrint

    Private m_cardReader As CardReader          'Bluebird 스마트리더기
    Private m_STMWin As STMWindow               'STM 리더기가 메시지를 보내는 창

    ''' <summary>STM 리더기(MSR_DLL)의 트랙II 수신 메시지를 받아 읽은 값을 화면에 보낸다.</summary>
    Private Class STMWindow
        Inherits Microsoft.WindowsCE.Forms.MessageWindow
        ''' <summary>
        ''' Kept so WndProc can hand the read value to the form that created this window.
        ''' </summary>
        Private m_Owner As FrmCardReadingTest

        Public Sub New(ByVal owner As FrmCardReadingTest)
            m_Owner = owner
        End Sub

        Protected Overrides Sub WndProc(ByRef msg As Microsoft.WindowsCE.Forms.Message)
            ' Only the track II message is handled; the data is read into a 256-character buffer.
            ' The base WndProc runs for every message, including this one.
            If msg.Msg = modSTMCardReader.WM_CARD_TRACK_2_RECEIVE Then
                Dim sb As New System.Text.StringBuilder(256)
                modSTMCardReader.CardReadString(modSTMCardReader.GET_TRK2, sb, sb.Capacity)
                m_Owner.ShowTrack(sb.ToString)
            End If
            MyBase.WndProc(msg)
        End Sub
    End Class

    Private Sub FrmCardReadingTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormInit(Me)
        Try
            ' AT970 은 프린터 라이브러리가 ActivatedForm 의 GetMSRData 로 카드값을 준다.
            If OPT_iPDAKind = 2 AndAlso print IsNot Nothing Then print.ActivatedForm = Me

            ' When Open fails, async reading is never started, so Closed's IsOpened check skips
            ' stopping and closing this reader.
            Select Case OPT_EquitMent
                Case 1
                    'SmartEy
                    m_cardReader = New CardReader
                    If m_cardReader.Open(0) = False Then
                        LblMsg.Text = "CardReader Port Open Error"
                    Else
                        m_cardReader.StartAsyncReadData(New CardReaderCallbackFunc(AddressOf Me.Callback), 0)
                    End If
                Case 3
                    'MJEasyMCR
                    dllMsr.Init_Msr()
                    dllMsr.ReadMode_Msr(True)
                    AddHandler dllMsr.CardReadEvent, AddressOf Me.OnCardRead
                Case 4
                    'STMR (2000 = CARDREADER_OK)
                    m_STMWin = New STMWindow(Me)
                    If modSTMCardReader.CardOpen(m_STMWin.Hwnd) <> 2000 Then LblMsg.Text = "CardReader Port Open Error"
                Case Else
                    ' On AT970 no message is shown, because card data arrives through GetMSRData
                    ' instead of a reader opened here.
                    If OPT_iPDAKind <> 2 Then LblMsg.Text = "카드리더기가 없습니다. [환경설정 > 신용카드옵션 > 장치선택]을 확인바랍니다."
            End Select
        Catch ex As Exception
            LblMsg.Text = "환경설정이 잘못된 것 같습니다. [환경설정 > 신용카드옵션 > 장치선택]을 확인바랍니다." & vbCrLf & ex.Message
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FrmCardReadingTest_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            If OPT_iPDAKind = 2 AndAlso print IsNot Nothing Then
                ' 카드값을 다시 FrmMain(→FrmCard) 으로 보낸다.
                For Each frm As Form In Application.OpenForms
                    If TypeOf frm Is FrmMain Then print.ActivatedForm = frm
                Next
            End If
            Select Case OPT_EquitMent
                Case 1
                    If m_cardReader IsNot Nothing AndAlso m_cardReader.IsOpened() Then
                        m_cardReader.StopAsyncReadData()
                        m_cardReader.Close()
                    End If
                Case 3
                    If dllMsr IsNot Nothing Then
                        ' Teardown reverses Load: the handler is removed first, then read mode is
                        ' turned off and the reader closed.
                        RemoveHandler dllMsr.CardReadEvent, AddressOf Me.OnCardRead
                        dllMsr.ReadMode_Msr(False)
                        dllMsr.Close_Msr()
                    End If
                Case 4
                    If m_STMWin IsNot Nothing Then
                        modSTMCardReader.CardClose()
                        m_STMWin.Dispose()
                    End If
            End Select
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    ''' <summary>읽은 트랙II 를 보여준다 (시작 ';' 와 끝 '?' 는 뺀다). 다른 스레드에서 불러도 된다.</summary>
    Private Sub ShowTrack(ByVal sTrack As String)
        ' Calls from another thread re-queue themselves on the UI thread with BeginInvoke and
        ' return without waiting.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of String)(AddressOf ShowTrack), sTrack)
            Exit Sub
        End If
        ' Example: ";1234567812345678=2512?" is cut at '?', then trimmed and stripped of ';',
        ' giving "1234567812345678=2512". It has 21 characters, so it is shown.
        Dim iPos As Integer = sTrack.IndexOf("?"c)
        If iPos >= 0 Then sTrack = sTrack.Substring(0, iPos)
        sTrack = sTrack.Trim().TrimStart(";"c)
        ' FrmMain.GetMSRData 와 같이 16자 미만이면 읽기 실패로 본다.
        If sTrack.Length < 16 Then
            LblMsg.Text = "신용카드가 정상적으로 읽히지 않았습니다. 다시한번 읽혀주세요"
            TxtTrack2.Text = ""
        Else
            LblMsg.Text = "카드를 읽었습니다."
            TxtTrack2.Text = sTrack
        End If
    End Sub

    'AT970 MSR
    Private Sub GetMSRData(ByVal MSR1 As String, ByVal MSR2 As String, ByVal MSR3 As String, ByVal MSRJIS4 As String) Implements PrinterDLL_Net.IATPrint.GetMSRData
        ShowTrack(MSR2)
    End Sub

    'M3 MSR
    Private Sub OnCardRead(ByVal sender As Object, ByVal e As CardReadArgs)
        ' A failed read, or one without track II, is passed on as empty text, so ShowTrack shows
        ' the failure message.
        If e.Result AndAlso e.ReadCheck.track2 Then
            ShowTrack(e.ReadData.track2)
        Else
            ShowTrack("")
        End If
    End Sub

    'Bluebird 리더기: STX "2" 와 두 글자 뒤부터 '?' 까지가 트랙II (FrmCard.Callback 과 같다)
    Private Sub Callback(ByVal arg As System.UInt32, ByVal Cdata As String)
        ' Mid starts four characters after the match, skipping STX, "2" and the next two
        ' characters. A missing STX "2" pair reports a failed read.
        Dim iPos1 As Integer = InStr(Cdata, Chr(&H2) & "2", CompareMethod.Text)
        If iPos1 <= 0 Then
            ShowTrack("")
        Else
            ShowTrack(Mid(Cdata, iPos1 + 4))
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

End Class
