Imports Microsoft.WindowsCE.Forms

''' <summary>
''' STM 카드리더(MSR_DLL.dll)가 메시지를 보내는 창. CardOpen 에 이 창의 핸들을 주면 리더가
''' WM_CARD_TRACK_n_RECEIVE / WM_CARD_ERROR_READ 를 보내고, 그 메시지로 FrmCard 가 트랙을 읽는다.
''' </summary>
Public Class STMMsgWindow
    Inherits MessageWindow

    Private Const CARDREADER_OK As Integer = 2000

    Private m_frmCard As FrmCard

    Public Sub New(ByVal frm As FrmCard)
        m_frmCard = frm
    End Sub

    Public Sub MsrOpen()
        Dim nRet As Integer = modSTMCardReader.CardOpen(Me.Hwnd)
        If nRet <> CARDREADER_OK Then Throw New Exception("STM CardReader Open Error (" & nRet & ")")
    End Sub

    Public Sub MsrClose()
        modSTMCardReader.CardClose()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Microsoft.WindowsCE.Forms.Message)
        Select Case m.Msg
            Case modSTMCardReader.WM_CARD_TRACK_1_RECEIVE
                m_frmCard.GetFirstTrack()
            Case modSTMCardReader.WM_CARD_TRACK_2_RECEIVE
                m_frmCard.GetSecondTrack()
            Case modSTMCardReader.WM_CARD_TRACK_3_RECEIVE
                m_frmCard.GetThirdTrack()
            Case modSTMCardReader.WM_CARD_ERROR_READ
                m_frmCard.GetReadError()
        End Select
        MyBase.WndProc(m)
    End Sub
End Class
