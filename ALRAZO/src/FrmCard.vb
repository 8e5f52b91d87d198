' Declares the designer-side part of a Windows Forms card-payment form: its controls, string
' fields for the pieces of an approval reply, column indexes for a result grid, and two native
' entry points. RequestApproval2 sends a request byte buffer to a host address and port and writes
' the reply into a caller-supplied buffer. KSNET_SIGN_MAKE2 takes a bitmap file path and an output
' buffer. Every native argument crosses as a byte array or integer, so strings must be encoded
' into bytes before either call.
Imports Bluebird.BIP.CardReader
Imports System.Runtime.InteropServices
Imports ALRAZO.modMain
Imports ALRAZO.modCapture

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCard
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtNum01 As System.Windows.Forms.TextBox
    Friend WithEvents BtnCancle2 As System.Windows.Forms.Button
    Friend WithEvents BtnSave2 As System.Windows.Forms.Button
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chkESignUse As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents BtnIntConn As System.Windows.Forms.Button

    ''' <summary>
    ''' These reply fields start as empty strings rather than Nothing, so string operations on them
    ''' need no null check before a reply is stored.
    ''' </summary>
    Dim STX As String = ""
    Dim 거래구분 As String = ""
    Dim 단말기번호 As String = ""
    Dim 업체정보 As String = ""
    Dim 전문번호 As String = ""
    Dim Status As String = ""
    Dim 거래일시 As String = ""
    Dim Message1 As String = ""
    Dim Message2 As String = ""
    Dim 승인번호 As String = ""
    Dim 카드종류명 As String = ""
    Dim 발급사코드 As String = ""
    Dim 매입사명 As String = ""
    Dim 매입사코드 As String = ""
    Dim 가맹점번호 As String = ""
    Dim WorkingIdx As String = ""
    Dim WorkingKey As String = ""
    Dim 전송구분 As String = ""
    Dim Notice As String = ""
    Dim 사용자정보 As String = ""
    Dim 보안등급 As String = ""
    Dim 발생포인트 As String = ""
    Dim 가용포인트 As String = ""
    Dim 누적포인트 As String = ""

    ''' <summary>
    ''' Zero-based grid column positions, consecutive from 0 to 11, so the twelfth column, COL_코드,
    ''' is index 11.
    ''' </summary>
    Private Const COL_구분 As Integer = 0
    Private Const COL_승인일자 As Integer = 1
    Private Const COL_승인번호 As Integer = 2
    Private Const COL_금액 As Integer = 3
    Private Const COL_할부기간 As Integer = 4
    Private Const COL_카드번호 As Integer = 5
    Private Const COL_유효기간 As Integer = 6
    Private Const COL_카드종류 As Integer = 7
    Private Const COL_매입사명 As Integer = 8
    Private Const COL_가맹점번호 As Integer = 9
    Private Const COL_처리자명 As Integer = 10
    Private Const COL_코드 As Integer = 11

    Dim m_cColor_192244255 As System.Drawing.Color = System.Drawing.Color.FromArgb(192, 224, 255)
    Dim m_cColor_255192255 As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 192, 255)
    Dim m_calledform As FrmInputPayIn
    Dim m_InputPayPrice As Double
    Dim m_CmbGubunIndex As Integer
    Dim danno As String = "p_"   '단말기 번호
    ''' <summary>
    ''' A field initializer is evaluated once when the form instance is created, so changing
    ''' APP_Path afterwards does not move this log folder.
    ''' </summary>
    Dim CARDLOG_PATH As String = APP_Path & "\KSNet_Log"
    Dim m_cardReader As CardReader
    Public m_STMMsg As STMMsgWindow

    Dim IP As String = "203.0.113.10"
    Public g_sCardNum As String = ""
    Public g_sCardNum2 As String = ""
    Public g_sTermAll As String = ""
    Public g_sTerm As String = ""
    Public g_sTermAll_PGType As String = ""
    Dim m_bRePrint As Boolean = True

    ''' <summary>
    ''' The native side writes its reply into RecvMsg, so the caller must allocate that array before
    ''' the call; the Integer result is the native return code.
    ''' </summary>
    <DllImport("EVC_SIGN_ADSL.dll", EntryPoint:="RequestApproval2")> _
    Public Shared Function RequestApproval2(ByVal WorkingDir() As Byte, ByVal P_Addr() As Byte, ByVal P_Port As Integer, ByVal Media As Integer, ByVal RequestMsg() As Byte, ByVal RequestLen As Integer, ByVal RecvMsg() As Byte, ByVal ReadTimeOut As Integer, ByVal ConnectOption As Integer) As Integer
    End Function

    <DllImport("EVCKSNetSignBMPX.dll", EntryPoint:="KSNET_SIGN_MAKE2")> _
    Public Shared Function KSNET_SIGN_MAKE2(ByVal bmp_filepath() As Byte, ByVal bmpchange() As Byte) As Integer
    End Function

    ''' <summary>
    ''' The constructor only builds the controls, so m_cardReader, m_STMMsg and m_calledform stay
    ''' Nothing until they are assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing when the designer created no container-owned objects.
        ' disposing is False on the finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
