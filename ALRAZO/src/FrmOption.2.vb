' Keeps a set of text fields that all start empty, plus a fixed IP string and a log folder path
' built from APP_Path; the constructor builds the designer controls, and Dispose releases them.
Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.

    Dim STX As String = ""
    Dim 거래구분 As String = ""
    Dim 단말기번호 As String = ""
    Dim 업체정보 As String = ""
    Dim 전문번호 As String = ""
    Dim Status As String = ""
    Dim 송신일시 As String = ""
    Dim Message1 As String = ""
    Dim Message2 As String = ""
    Dim 대표자명 As String = ""
    Dim 가맹점명 As String = ""
    Dim 가맹점주소 As String = ""
    Dim 대리점전화번호 As String = ""
    Dim IP As String = "210.181.28.137"
    Dim CERTLOG_PATH As String = APP_Path & "\KSNet_DeviceCert_Log" 'DEVICE단말 인증로그 폴더

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer components are released only when disposing is True; otherwise they are
        ' skipped and only the base form's cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
