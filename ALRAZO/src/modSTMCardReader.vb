Imports System.Runtime.InteropServices
Imports System.Text
''' <summary>
''' Shared entry points and status codes for MSR_DLL.dll. Nothing in this class is created per
''' instance.
''' </summary>
Public Class modSTMCardReader
    ''' <summary>
    ''' These selectors are not track numbers: track 1 is 4, track 2 is 2, track 3 is 3 and all
    ''' tracks is 1. Pass the constants, not a track index.
    ''' </summary>
    Public Const GET_TRK1 = 4
    Public Const GET_TRK2 = 2
    Public Const GET_TRK3 = 3
    Public Const GET_ALL = 1

    Private Const CARDREADER_DRIVER_VERSION = 101

    ''' <summary>
    ''' Driver results put success at 2000 rather than zero. These codes are Private, so code
    ''' outside this class cannot refer to them by name.
    ''' </summary>
    Private Const CARDREADER_OK = 2000
    Private Const CARDREADER_ERROR_POWERON = 2001
    Private Const CARDREADER_ERROR_POWEROFF = 2002
    Private Const CARDREADER_ERROR_SERIAL_OPEN = 2010
    Private Const CARDREADER_ERROR_SERIAL_CLOSE = 2011
    Private Const CARDREADER_ERROR_SERIAL_CLEAR = 2012
    Private Const CARDREADER_ERROR_SERIAL_DATA = 2013
    Private Const CARDREADER_ERROR_FILE_SETTING = 2014
    Private Const CARDREADER_ERROR_ALREADY_USED = 2015

    ' Simulation Reader
    Public Const WM_USER = &H400
    ''' <summary>
    ''' Message ids are offsets from WM_USER. Track 1 uses +258, after tracks 2 and 3 at +255 and
    ''' +256, so the ids do not follow track order.
    ''' </summary>
    Public Const WM_COMM_RXCHAR_MESSAGE = WM_USER + 253    'Comm용 User message Rx Data
    Public Const WM_COMM_RXCHAR_COMPLETE = WM_USER + 254   'Comm용 User message Rx Data
    Public Const WM_CARD_TRACK_1_RECEIVE = WM_USER + 258
    Public Const WM_CARD_TRACK_2_RECEIVE = WM_USER + 255
    Public Const WM_CARD_TRACK_3_RECEIVE = WM_USER + 256
    Public Const WM_CARD_ERROR_READ = WM_USER + 257

    ' Card Reader .dll function list

    'int _stdcall CardOpen(int HWND)

    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardOpen(ByVal HWND As IntPtr) As Integer
    End Function

    '	int _stdcall CardClose()
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardClose() As Integer
    End Function

    '	int _stdcall CardRead(int CardType, char *a_pData, int length)
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardRead(ByVal CardType As Integer, ByVal a_pData As StringBuilder, ByVal length As Integer) As Integer
    End Function

    ''' <summary>
    ''' The native side writes into the StringBuilder, so give it a capacity of at least length
    ''' before the call.
    ''' </summary>
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardReadString(ByVal CardType As Integer, ByVal a_tData As StringBuilder, ByVal length As Integer) As Integer
    End Function

    '	int _stdcall CardReadVB(int CardType)
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardReadVB(ByVal CardType As Integer) As Integer
    End Function

    '	int _stdcall CardRemoveTrkData()
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardRemoveTrkData() As Integer
    End Function

    '	int _stdcall CardSetBeep(BOOL bBeep)
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardSetBeep(ByVal bBeep As Boolean) As Integer
    End Function

    '	int _stdcall CardDataReady()
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardDataReady() As Integer
    End Function

    ' Microwave 추가 함수
    'int MSRMW_GetData(wchar * wchTrack1, wchar * wchTrack2, wchar * wchTrack3)
    <DllImport("MSR_DLL.dll", CharSet:=CharSet.Unicode)> _
    Public Shared Function MSRMW_GetData(ByVal wchTrack1 As StringBuilder, ByVal wchTrack2 As StringBuilder, ByVal wchTrack3 As StringBuilder) As Integer
    End Function

    '	int _stdcall CardTrackOnOff(BOOL bTrackOn1,BOOL bTrackOn2,BOOL bTrackOn3)
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardTrackOnOff(ByVal bTrackOn1 As Boolean, ByVal bTrackOn2 As Boolean, ByVal bTrackOn3 As Boolean) As Integer
    End Function

    ' [MW]
    '	int _stdcall CardSetHwnd(int HWND)
    <DllImport("MSR_DLL.dll")> _
    Public Shared Function CardSetHwnd(ByVal HWND As Integer) As Integer
    End Function
End Class
