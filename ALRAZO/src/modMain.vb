Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' 프로그램 전역 변수와 공통 함수. 옵션(OPT_*)은 modMain.2.vb, 숫자 패드는 modMain.3.vb 에 있다.
''' </summary>
Partial Module modMain

#Region "공통변수 "
    ''' <summary>
    ''' This is computed once when the module initializes. The option database, column-width files,
    ''' card log and downloaded CAB all live relative to this folder.
    ''' </summary>
    Public APP_Path As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

    Public Const g_sProjectName As String = "ALRAZO"
    Public Const g_sVersion As String = "Ver. 1.0.0"
    ' 서버(008)가 알려주는 PDA 프로그램 버젼과 비교하는 이 프로그램의 버젼
    Public Const g_sDBUpGradeVer As Long = 1

    Public g_sCertServerIP As String = ""
    Public g_sGrpID As String = ""
    Public g_bInternet As Boolean = False
    Public g_bCardLicensed As Boolean = False
    Public g_iConfigPDACase As Integer = 0

    ' 화면 해상도 (FrmLogin 에서 설정)
    Public g_iOS As Integer = 0
    ''' <summary>
    ''' g_dMulty scales the 240 x 320 base screen in FormInit and divides column widths in SetColWD.
    ''' </summary>
    Public g_iPicel As Integer = 0
    Public g_iOSX As Integer = 0
    Public g_iOSY As Integer = 0
    Public g_dMulty As Double = 1

    ''' <summary>
    ''' GotNumberTextBox sets this to 1 while the pad is open, and callers reset it to 0 afterward.
    ''' </summary>
    Public g_iNumPadInFocus As Integer = 0
    Public g_nTimerTime As Integer = 1000       ' 저장 메시지 표시 시간(ms)
    Public g_nMaxLine As Integer = 100          ' 목록 최대 줄수
    Public g_iCardPrtTime As Integer = 1000     ' 카드영수증 매수 사이 대기(ms)

    ''' <summary>
    ''' This starts at program start time. Internet_TEST updates it only when it actually queries
    ''' the server.
    ''' </summary>
    Public g_dtLastServerChk As Date = Now
    Public g_dTransData As Double = 0

    Public g_eBSG As enmBuySellGubun = enmBuySellGubun.BSG_매출
    Public g_eOrder As enmSuBalGubun = enmSuBalGubun.SBG_수주
    Public g_sCusTomCode As String = ""

    ' 포인트
    Public g_dCurnpoint As Double = 0
    Public g_dRecepMoney As Double = 0
    Public g_dSavePoint As Double = 0
    Public g_dUsePoint As Double = 0

    ' 사업장 정보 (로그인시 설정, 영수증 출력용)
    Public gg_sOUernm As String = ""
    Public gg_sOComnm As String = ""
    Public gg_sOCeonm As String = ""
    Public gg_sOAddr1 As String = ""
    Public gg_sOAddr2 As String = ""
    Public gg_sOTelno1 As String = ""
    Public gg_sOCompno As String = ""

    ' 장치
    Public g_iAT970Speed As Integer = 0
    Public g_iAT970Strobe1 As Integer = 0
    Public g_iAT970Strobe2 As Integer = 0
    Public print As PrinterDLL_Net.Printer
    Public dllPrinter As M3PosDllNet.M3PosPrinterNet
    Public dllMsr As M3PosDllNet.M3PosMsrNet
    ''' <summary>
    ''' This is created here because InternetConn calls Connect on it without a null check.
    ''' </summary>
    Public CDMACnn As New ConnectionManager.ConnectionManager

    ' VB6 키 코드 (Keys.Tab, Keys.Return)
    Public Const vbKeyTab As Integer = 9
    Public Const vbKeyReturn As Integer = 13

    Public gFrmMain As FrmMain
    ''' <summary>
    ''' GetSvrOptions fills this table, and SvrOpt and GetOptValSvr read it. Keys are server option
    ''' names and values are the raw text.
    ''' </summary>
    Public gSvrCfg As New Hashtable
    ''' <summary>
    ''' Each shared instance holds its own per-code cache for the whole time the module's fields are
    ''' alive.
    ''' </summary>
    Public g_Product As New ProductData
    Public g_Customer As New CustomerData
#End Region

#Region "열거형 "
    ' 등록관리(FrmInput) 구분 콤보(주문/매입/매출) 순서 + 1
    Public Enum enmBuySellGubun
        BSG_주문 = 1
        BSG_매입 = 2
        BSG_매출 = 3
    End Enum

    Public Enum enmBuySellGubun2
        BSG2_매출 = 1
        BSG2_매입 = 2
    End Enum

    Public Enum enmSuBalGubun
        SBG_수주 = 1
        SBG_발주 = 2
    End Enum

    ' 환경설정 프린터 목록(m_cboCtrlSetPrinter)의 순서와 같다.
    Public Enum enmPrinterTYpe
        ''' <summary>
        ''' No explicit values are given, so each member's value is its zero-based position in the
        ''' printer list.
        ''' </summary>
        PT_BLUEPINT
        PT_BLUEPINT1300_BIG
        PT_BLUEPINT1300_BOX
        PT_BLUEPINT1300_2LINE
        PT_EXCELL
        PT_OUT_EXCELL
        PT_STARMIC
        PT_OUT_STARMIC
        PT_WOOSIN
        PT_OUT_WOOSIN
        PT_SIMUL_BLUE
        PT_SIMUL_BLUE_REC1300
        PT_SIMUL_MC8800P
        PT_SIMUL_MC8800P_OUT
        PT_SIMUL_STM
        PT_SIMUL_OUT_STM
        PT_SIMUL_SERIES
        PT_SIMUL_SERIES_Box
        PT_SIMUL_SERIES_2LINE
    End Enum

    ' 프린터 정렬 (ESC a n)
    Public Enum Align As Byte
        Left = 0
        Center = 1
        Right = 2
    End Enum
#End Region

#Region "메시지, 화면 "
    Public Sub MyMsgBox(ByVal sMsg As String, Optional ByVal sTitle As String = "")
        ' An empty title falls back to the program name.
        MessageBox.Show(sMsg, IIf(sTitle = "", g_sProjectName, sTitle))
    End Sub

    Public Function MyYesNoMsgBox(ByVal sMsg As String, Optional ByVal sTitle As String = "") As Boolean
        ' Returns True only when Yes is chosen. Yes is also the default button.
        Return MessageBox.Show(sMsg, IIf(sTitle = "", g_sProjectName, sTitle), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' 단말기 화면 크기(240 x 320, g_dMulty 배)로 폼을 맞추고, 아직 (0,0)에 있는 패널을
    ''' 해상도 보정 위치(g_iOSX, g_iOSY)로 옮긴다.
    ''' </summary>
    Public Sub FormInit(ByVal frm As Form)
        ' Int truncates the scaled size: g_dMulty 1.5 gives 360 x 480 and 2 gives 480 x 640.
        frm.Location = New Point(0, 0)
        frm.ClientSize = New Size(Int(240 * g_dMulty), Int(320 * g_dMulty))
        For Each ctl As Control In frm.Controls
            ' Only direct children of the form are visited. A panel inside another container, or
            ' one designed at a non-zero position, is left where it is.
            If TypeOf ctl Is Panel AndAlso ctl.Location = Point.Empty Then
                ctl.Location = New Point(g_iOSX, g_iOSY)
            End If
        Next
    End Sub
#End Region

#Region "문자, 날짜 "
    ''' <summary>화면의 날짜 문자열을 서버 날짜 형식(yyyy-MM-dd)으로 바꾼다.</summary>
    Public Function DataFormatChange(ByVal sDate As String) As String
        ' CDate parses with the current culture and throws on text it cannot read. This function
        ' does not catch that.
        Return Format(CDate(sDate), "yyyy-MM-dd")
    End Function

    Public Function CnvSQLData(ByVal sData As String) As String
        ' Doubles each single quote for use inside an SQL literal: a'b becomes a''b.
        Return Replace(sData, "'", "''")
    End Function

    ''' <summary>오른쪽을 공백으로 채워 nLen 바이트(한글 2바이트)로 만든다. 긴 문자열은 그대로 둔다.</summary>
    Public Function RPad(ByVal sText As String, ByVal nLen As Integer) As String
        ' The pad count is nLen minus hLen(sText), floored at zero by Math.Max. Text already at or
        ' past nLen comes back unchanged.
        Return sText & Space(Math.Max(0, nLen - hLen(sText)))
    End Function

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    ''' <summary>
    ''' The structure is filled from Now rather than a native call. wDayOfWeek follows DayOfWeek,
    ''' where Sunday is 0.
    ''' </summary>
    Public Sub GetLocalTime(ByRef st As SYSTEMTIME)
        Dim d As Date = Now
        st.wYear = d.Year : st.wMonth = d.Month : st.wDayOfWeek = d.DayOfWeek : st.wDay = d.Day
        st.wHour = d.Hour : st.wMinute = d.Minute : st.wSecond = d.Second : st.wMilliseconds = d.Millisecond
    End Sub
#End Region

#Region "그리드 컬럼폭 "
    ''' <summary>"이름nn=폭" 줄들을 APP_Path 의 파일에 저장한다. 폭은 g_dMulty 로 나눈 값.</summary>
    Public Sub SetColWD(ByVal sFile As String, ByVal ParamArray sItems() As String)
        ' The file is overwritten, not appended. Items that are Nothing or lack "=" are skipped.
        ' Widths are divided by g_dMulty and truncated, so "Col01=150" at g_dMulty 1.5 is saved as
        ' "Col01=100".
        Try
            Using sw As New StreamWriter(APP_Path & "\" & sFile, False)
                For Each sItem As String In sItems
                    If sItem Is Nothing OrElse sItem.IndexOf("=") < 0 Then Continue For
                    Dim pos As Integer = sItem.IndexOf("=")
                    sw.WriteLine(sItem.Substring(0, pos) & "=" & Int(Val(sItem.Substring(pos + 1)) / g_dMulty))
                Next
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>SetColWD 가 저장한 파일에서 이름 끝 두자리가 sNo 인 폭을 읽는다. 없으면 nDefault.</summary>
    Public Function GetRecentColWD1(ByVal sFile As String, ByVal sNo As String, ByVal nDefault As Integer) As Integer
        ' A line matches when the two characters before "=" equal sNo, so "Col01=100" with sNo
        ' "01" returns 100. The first matching line with a positive width wins. The stored,
        ' already divided width is returned without multiplying by g_dMulty.
        Try
            If Not File.Exists(APP_Path & "\" & sFile) Then Return nDefault
            For Each sLine As String In File.ReadAllLines(APP_Path & "\" & sFile)
                Dim pos As Integer = sLine.IndexOf("=")
                If pos >= 2 AndAlso sLine.Substring(pos - 2, 2) = sNo AndAlso Val(sLine.Substring(pos + 1)) > 0 Then
                    Return CInt(Val(sLine.Substring(pos + 1)))
                End If
            Next
        Catch ex As Exception
        End Try
        Return nDefault
    End Function
#End Region

#Region "서버 "
    ''' <summary>
    ''' 서버 연결 확인. 인터넷 연결상태를 확인하고, 연결이 없으면 CDMA 연결을 시도한다.
    ''' bMsg 이면 결과를 보여준다.
    ''' </summary>
    Public Function InternetConn(Optional ByVal bMsg As Boolean = True) As Boolean
        ' The connection state is checked once. Only when it is down is a CDMA Connect tried, with
        ' its exceptions ignored, and then the state is checked again. g_bInternet always holds
        ' the final result.
        Dim sState As String = ""
        g_bInternet = Get_InternetConnectedState(0, sState)
        If Not g_bInternet Then
            Try
                CDMACnn.Connect()
            Catch ex As Exception
            End Try
            g_bInternet = Get_InternetConnectedState(0, sState)
        End If
        If bMsg Then
            If g_bInternet Then
                MyMsgBox("인터넷 연결 성공" & vbCrLf & sState, "")
            Else
                MyMsgBox("인터넷 연결 실패", "")
            End If
        End If
        Return g_bInternet
    End Function

    ''' <summary>서버가 응답하는지 확인한다. 확인한 시각을 g_dtLastServerChk 에 남긴다.</summary>
    Public Function Internet_TEST() As Boolean
        Dim sResult As String
        ' With no socket address the server is not queried and the check time is not updated. A
        ' reply counts as success only when it starts with "s".
        If g_SockIp Is Nothing Then Return False
        sResult = GetSQLReaderSvr("SELECT 1")
        g_dtLastServerChk = Now
        Return sResult <> "" AndAlso sResult.Substring(0, 1) = "s"
    End Function

    ''' <summary>sDownUrl 의 파일을 APP_Path\ALRAZO.CAB 로 받는다. 성공하면 g_bInternet = True.</summary>
    Public Sub DownLoad(ByVal sDownUrl As String)
        ' The flag is cleared first, so a failed download leaves g_bInternet False even if the
        ' connection was up before.
        g_bInternet = False
        Try
            Dim Response As System.Net.WebResponse = System.Net.WebRequest.Create(sDownUrl).GetResponse()
            ' FileMode.Create replaces any existing ALRAZO.CAB, so a failed copy can leave a
            ' partial file.
            Using DownStream As Stream = Response.GetResponseStream(), FileHandle As New FileStream(APP_Path & "\ALRAZO.CAB", FileMode.Create)
                DownStream.CopyTo(FileHandle)
            End Using
            Response.Close()
            g_bInternet = True
        Catch ex As Exception
            MyMsgBox("인터넷 연결을 확인 후 재시도 하세요.", "인터넷 연결오류")
        End Try
    End Sub

    ''' <summary>이번 달이 마감(BoltUpDate)되었으면 전송을 막는다.</summary>
    Public Function PdaSendLocked() As Boolean
        ' Both sides are six-digit year-month text, so string order equals date order. The current
        ' month is locked when it is equal to or earlier than the stored closing month.
        If Format(Now, "yyyyMM") <= GetOptValSvr("BoltUpDate", "000000") Then
            MessageBox.Show("마감된 월이기 때문에 전표를 변경,등록 및 삭제할 수 없습니다." & vbCrLf & "처리를 위해선 [마감해제]를 해야 합니다.")
            Return True
        End If
        Return False
    End Function

    ''' <summary>거래처 미수(매출, iBizMode 1) 또는 미불(매입) 잔액.</summary>
    Public Function GetCusMisu(ByVal sCCode As String, ByVal iBizMode As Integer) As Double
        ' iBizMode 1 selects the sales balance column, and any other value selects the purchase
        ' balance. Val turns a reply that does not start with a number into 0.
        Return Val(GetSQLScalaSvr("customer", IIf(iBizMode = 1, "curn_baln_sale", "curn_baln_buy"), "code = '" & Replace(sCCode, "'", "''") & "'"))
    End Function

    ''' <summary>거래처의 당일 매출(iBizMode 1) 또는 매입 합계.</summary>
    Public Function GetTodaySales(ByVal sCCode As String, ByVal iBizMode As Integer) As Double
        ' The sum is limited to the login office (g_nOcode) and today's date in the yyyy-MM-dd
        ' form used by the server.
        Return Val(GetSQLScalaSvr(IIf(iBizMode = 1, "sale", "buy"), "IFNULL(SUM(total), 0)", _
            "ccode = '" & Replace(sCCode, "'", "''") & "' AND dealdate = '" & Format(Now, "yyyy-MM-dd") & "' AND ocode = " & g_nOcode))
    End Function

    ''' <summary>사용자의 기본 창고 코드.</summary>
    Public Function GetUserStoreCode() As Integer
        Return Val(GetSQLScalaSvr("local_user", "scode", "code = '" & Replace(g_sUsercode, "'", "''") & "'"))
    End Function

    ''' <summary>
    ''' 창고 코드가 화면의 창고 목록(사업장 창고, Load_Storage 와 같은 조회)에서 몇 번째인지.
    ''' MyStore 옵션처럼 1부터 센다. 없으면 0.
    ''' </summary>
    Public Function GetUserStoreIndex(ByVal iStoreCode As Integer) As Integer
        Dim sResult As String = GetSQLReaderSvr("SELECT s.code, s.name FROM storehouse as s" & _
            " INNER JOIN office_store as r on (s.code = r.scode AND r.ocode = " & g_nOcode & ")")
        ' A bare "s" reply is treated like an error or an empty reply: the store is reported as
        ' not found.
        If sResult = "" OrElse sResult = "s" OrElse sResult.StartsWith("e") Then Return 0
        Dim sRows As String() = GetReaderLines(sResult)
        For i As Integer = 0 To sRows.Length - 1
            ' The first field of each row is compared numerically, and the position is returned
            ' counting from 1. For example, a match on the third row returns 3.
            If Val(sRows(i).Split(ControlChars.Tab)(0)) = iStoreCode Then Return i + 1
        Next
        Return 0
    End Function
#End Region

#Region "카드결제 로그 "
    Public Sub CardPaymentLogWrite(ByVal sMsg As String)
        Try
            ' Each message gets a timestamp prefix and is appended. Write failures are ignored so
            ' logging never interrupts a card payment.
            File.AppendAllText(APP_Path & "\CardPayment.log", Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & sMsg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub CardPaymentLogWriteBlankLine()
        Try
            File.AppendAllText(APP_Path & "\CardPayment.log", vbCrLf)
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Module

''' <summary>상품 기본정보 (product_m, 단가는 로그인 사업장의 product_d). 코드별로 한 번 읽어 둔다.</summary>
Public Class ProductData
    ''' <summary>
    ''' Only successful lookups are stored. An unknown product code is queried again on every call.
    ''' </summary>
    Private m_Rows As New Dictionary(Of String, String())

    Private Function GetRow(ByVal sPCode As String) As String()
        Dim row As String() = Nothing
        If m_Rows.TryGetValue(sPCode, row) Then Return row
        ' The LEFT JOIN keeps products that have no price row for this office, so the three price
        ' fields then come back empty. The column order here is what GetData indexes with
        ' enmProductFields.
        Dim sResult As String = GetSQLReaderSvr("SELECT m.name, m.norm, m.taxmode, m.packqnt, m.classcode, m.unit, m.bmanage, m.ccode, m.code2," & _
            " m.bcode, m.bcode2, m.bcode3, m.bcode4, m.bcode5, m.bcode6, d.buyprice, d.saleprice, d.baseprice" & _
            " FROM product_m as m LEFT JOIN product_d as d ON m.code = d.pcode AND d.ocode = " & g_nOcode & _
            " WHERE m.code = '" & Replace(sPCode, "'", "''") & "'")
        If sResult = "" OrElse sResult = "s" OrElse sResult.StartsWith("e") Then Return Nothing
        ' Only the first reply line is used, split on tabs into the cached row.
        row = GetReaderLines(sResult)(0).Split(ControlChars.Tab)
        m_Rows(sPCode) = row
        Return row
    End Function

    Public Function GetData(ByVal sPCode As String, ByVal eField As enmProductFields) As String
        Dim row As String() = GetRow(sPCode)
        ' A failed lookup or a field index past the row length both return "".
        If row Is Nothing OrElse eField >= row.Length Then Return ""
        Return row(eField)
    End Function

    ''' <summary>sText 가 상품의 낱개 바코드(bcode)면 1, 추가 바코드(bcode2~6)면 2(박스), 아니면 0.</summary>
    Public Function GetBarCodeSearch(ByVal sPCode As String, ByVal sText As String) As Integer
        Dim row As String() = GetRow(sPCode)
        If row Is Nothing OrElse sText = "" Then Return 0
        ' The single-unit barcode is checked before the extra ones, so a code in both places
        ' returns 1. The loop walks the integer values from bcode2 to bcode6 of enmProductFields.
        If row(enmProductFields.bcode) = sText Then Return 1
        For i As Integer = enmProductFields.bcode2 To enmProductFields.bcode6
            If row(i) = sText Then Return 2
        Next
        Return 0
    End Function
End Class

''' <summary>거래처 기본정보 (customer). 코드별로 한 번 읽어 둔다.</summary>
Public Class CustomerData
    ''' <summary>
    ''' As with products, only successful lookups are cached, and an unknown customer code is
    ''' queried again on each call.
    ''' </summary>
    Private m_Rows As New Dictionary(Of String, String())

    Public Function GetData(ByVal sCCode As String, ByVal eField As enmCustomerFields) As String
        Dim row As String() = Nothing
        If Not m_Rows.TryGetValue(sCCode, row) Then
            ' These six columns are the row that GetData indexes with enmCustomerFields.
            Dim sResult As String = GetSQLReaderSvr("SELECT compname, compalias, taxmode, bizpart, multypriceno, saledc FROM customer WHERE code = '" & Replace(sCCode, "'", "''") & "'")
            If sResult = "" OrElse sResult = "s" OrElse sResult.StartsWith("e") Then Return ""
            row = GetReaderLines(sResult)(0).Split(ControlChars.Tab)
            m_Rows(sCCode) = row
        End If
        ' A field index past the cached row returns "" rather than throwing.
        If eField >= row.Length Then Return ""
        Return row(eField)
    End Function
End Class
