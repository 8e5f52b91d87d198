Imports System.Data.SqlServerCe
Imports Microsoft.Win32

Partial Module modMain
    ' modMain 의 옵션 부분: OPT_* 전역, 로컬 옵션 테이블(options) 읽기/쓰기, 서버(PC) 환경설정, 레지스트리.

#Region "옵션 전역변수"
    '--- 영수증 출력 옵션 (FrmOption 프린트 패널, 값은 "True"/"False")
    Public OPT_iPDAKind As Integer                  'CmbPda: 0 선택안함 1 BlueBird 2 AT970 3 M3 MC-8800p 4 STM-7700
    ''' <summary>
    ''' Option_Check overwrites all of these string flags on each call. The initializers only hold
    ''' until that first call, and they match the defaults it passes, so a missing option row gives
    ''' the same value as never loading.
    ''' </summary>
    Public OPT_PrintMemo As String = "False"        'PrintMemoBottom: 내역서에 하단메모 출력
    Public OPT_PrtVewUse As String = "False"        'PrintPreviewUse: 영수증 미리보기
    Public OPT_PrtBold As String = "False"          'PrintFont: 폰트 진하게
    Public OPT_PrtNotNorm As String = "False"       'ChkNorm: 규격 인쇄 안함
    Public PrintDivLine_Opt As String = "False"     'PrintDivLine: 판매내역 구분선
    Public OPT_PrtBottMemo As String = ""           'PrintMemo: 하단 메모
    Public OPT_PrtTitle As String = "영 수 증"      'PrintTitle
    Public OPT_PrtDesc As String = "False"          'PrintDesc: 내역 역순 인쇄
    Public OPT_PrtPDASign As Boolean                'PrintPDASign: 출력시 전자서명
    ''' <summary>
    ''' These two are numbers kept as text. Option_Check parses them with OptInt and converts them
    ''' back, so a stored non-numeric value such as "x" becomes "7" and "1" here.
    ''' </summary>
    Public OPT_PrtBlank As String = "7"             'PrintBlank: 출력후 빈줄수
    Public OPT_PrtPiece As String = "1"             'PrintPageNum: 인쇄 장수
    Public OPT_PrtTitleVeiw As String = "True"
    Public OPT_PrtDateVeiw As String = "True"
    Public OPT_PrtGongVeiw As String = "True"
    Public OPT_PrtBatVeiw As String = "True"
    Public OPT_PrtSale1 As String = "True"
    Public OPT_PrtSale2 As String = "True"
    Public OPT_PrtSale3 As String = "True"
    Public OPT_PrtTotalCnt As String = "False"
    Public OPT_PrtTotalVeiw As String = "True"
    Public OPT_PrtPointVeiw As String = "False"
    Public OPT_PrtToipVeiw As String = "True"
    Public OPT_PrtOldMisuVeiw As String = "True"
    Public OPT_PrtNowMisuVeiw As String = "True"
    Public OPT_PrtOffsetMisuVeiw As String = "True"
    Public OPT_PrtSainVeiw As String = "True"
    Public SelectGongOfficeCode_Opt As Integer      'GongOfficeCode: 공급자 사업장코드 (0 소속사업장)

    '--- 매입/매출 옵션
    Public OPT_DCKind As Integer                    'DCKind: 0 dc율 1 dc금액
    Public SelectDCGubun_Opt As Integer             'DCGubun: 할인기준
    ''' <summary>
    ''' GetUserStoreIndex also counts from 1 and returns 0 when the store is not in the list, so its
    ''' result can be stored here directly.
    ''' </summary>
    Public OPT_MyStore As Integer                   'MyStore: 기본창고 (1부터, 0도 첫 창고)
    Public OPT_SelectStartSave As String = "False"
    Public OPT_SelectCheckProduct As String = "False"
    Public OPT_ChkStartNum As String = "False"
    Public OPT_StockMsg As String = "False"
    Public OPT_SpriceMsg As String = "False"
    Public OPT_UseMultyPrice As String = "False"
    Public OPT_ChargeCustomer As String = "False"
    Public OPT_BoxUse As String = "False"
    Public OPT_BoxAutoCalc As Boolean
    Public OPT_JuBuy As String = "False"
    Public OPT_Accumulation As String = "False"     'SelectAddQnt: 수량 누적
    Public OPT_LittleGroup As String = "False"      'SelectProBunru: 상품 소분류 사용
    Public OPT_CusPro As String = "False"
    Public OPT_CusDC As String = "False"            'ChkCusDC: 거래처별/소분류별 할인
    ''' <summary>
    ''' This flag has no option row of its own. Option_Check copies OPT_CusDC into it, so after each
    ''' call both hold the same "True"/"False" text.
    ''' </summary>
    Public OPT_PClassDC As String = "False"         'ChkCusDC 의 소분류별 부분
    Public OPT_SPCusDC As String = "False"
    Public OPT_CusFix As String = "False"
    Public OPT_UseProdSetFind As String = "False"
    Public OPT_InJego As String = "False"
    Public OPT_MakeSPrice As String = "False"       'SelectSPPrice: PDA 처리단가 특별단가로 지정
    Public OPT_ChkNoSprice As String = "False"
    Public OPT_CusSelKind As Integer
    Public OPT_ProSelKind As Integer
    Public OPT_CmbBunru As Integer
    Public OPT_ReturnSelKind As Integer
    ''' <summary>
    ''' True only when SilsaQtyType parses to exactly 1. A value of 0, 2 or any other number gives
    ''' False.
    ''' </summary>
    Public OPT_isSilsaQtyAdd As Boolean             'SilsaQtyType: 0 수정 1 누적

    '--- 기타 옵션
    Public OPT_KeyBoardView As String = "False"
    Public OPT_KeyNumView As Boolean = True         'KeyNumView: 숫자판 사용 (끄면 입력칸에 바로 입력)
    Public OPT_KeyNumEnterSave As Boolean           'KeyNumEnterSave: 숫자판 엔터키시 자동 저장
    Public OPT_chkCDMACnn As String = "False"
    ''' <summary>
    ''' Option_Check clamps the stored index to 0..3 and computes (30 + 10 * index) * 1000. For
    ''' example, 2 gives 50000 ms, -5 gives 30000 and 9 gives 60000. A missing row uses index 3,
    ''' which gives 60000 and matches this initializer.
    ''' </summary>
    Public OPT_CDMACnn_Interval As Integer = 60000  'CDMACnn_Interval: 0..3 = 30..60초 (ms)
    Public OPT_chkCDMACnnOmnia As String = "False"
    Public OPT_ConPriceView As String = "False"
    Public OPT_bSkipSendResult As Boolean           'chkAutoReTrnas: 자료전송 결과 확인 생략

    '--- 신용카드 옵션
    Public OPT_VanKind As Integer                   'CardKind: 1 VAN(KSNET) 2 PG
    Public OPT_EquitMent As Integer                 'EquitMent: 장치선택
    Public OPT_DanNum As String = ""                'DanNO: 단말기번호
    Public OPT_CardPrtMemo As String = ""
    ''' <summary>
    ''' The three card receipt counts default to 1, 1 and 0 both here and in Option_Check, so with
    ''' no stored rows only the customer and store copies are counted.
    ''' </summary>
    Public OPT_CardPrtPice_Customer As Integer = 1
    Public OPT_CardPrtPice_Store As Integer = 1
    Public OPT_CardPrtPice_CardCompany As Integer

    '--- 서버(PC 프로그램) 환경설정
    Public OPT_PC_bSepBigo As Boolean               'FrmMain 이 직접 설정
    ''' <summary>
    ''' Option_Value normalizes this through CInt(Val(...)). A server value of "2" stays "2", an
    ''' empty server value becomes "0", and a missing name gives "1".
    ''' </summary>
    Public OPT_PC_nDanBase As String = "1"          '다중단가 기준: 0 매입가 1 매출가 2 기본가
    Public OPT_PC_nTypeWon As Integer               '원단위: 0 없음 1 반올림 2 올림 3 내림
    Public OPT_PC_nTypeWonRnd As Integer
    Public OPT_PC_nTypeWonIgnore As Integer
    Public OPT_PC_nWonDecNum As Integer
    Public OPT_PC_nPriDecNum As Integer
    Public OPT_PC_iDCType As Integer                '0 원화
    Public OPT_PC_bEventPrice As Boolean
    Public OPT_PC_sSpcPriceUse As String = "1"
    Public OPT_PC_bProdSetUse As Boolean
    Public OPT_PC_g_iProdSetType As Integer
    Public OPT_PC_sPointUse As String = "False"
    Public OPT_PC_dPointPcnt As Double
    Public OPT_PC_dPointPcntCard As Double
    Public OPT_PC_sBonusUse As String = "False"
    Public OPT_PC_ProdSerial As Boolean
    Public OPT_CUST_SAFEQNT As Boolean
    Public OPT_CUST_SAFEQNT_ONLY_SEARCH As Boolean
    Public OPT_bSIGN_IMG As Boolean
    Public OPT_bCopyData As Boolean
    ''' <summary>
    ''' Option_Value copies these three from the server text unchanged. The numeric options above go
    ''' through Val instead.
    ''' </summary>
    Public OPT_UseMjMall As String = "0"            '"1020" 이면 MJ몰 연동
    Public OPT_ProdChangeRealtime As String = "0"
    Public OPT_StockChageRealtime As String = "0"
    Public OPT_hillstest As Boolean                 'FrmMain 이 직접 설정

    '--- 사원 권한 (로그인 화면이 설정, 이 판의 FrmLogin 이 보지 않는 것은 허용 상태로 둔다)
    Public OPT_BUYPRICEHIDE As Boolean
    Public OPT_TRADEDEL As Boolean
    Public OPT_TRADE_BUY As Boolean = True
    Public OPT_TRADE_PRICE_EDIT As Boolean = True
    Public OPT_FRMSLIP_INVNMOVE As Boolean = True
    Public OPT_FRMSLIP_INVNMOVE_PLAN As Boolean = True
    Public OPT_CUSTCHARGE As Boolean = True
    Public OPT_BASE_PROD_EDIT As Boolean = True
    Public OPT_BASE_CUST_EDIT As Boolean = True
    Public OPT_FRMRPT_INVNCHK As Boolean = True
    Public OPT_AllOfficeStockView As Boolean = True
    Public OPT_CashUse As Boolean = True
    Public OPT_SHOW_INVN_REAL As Boolean = True
    Public OPT_INVN_MOVE_OSTRE_FIX As Boolean
    Public OPT_ORD_SALE_INSERT As Boolean = True
    Public OPT_ORD_BUY_INSERT As Boolean = True
    Public OPT_CUST_INSERT_EDIT As Boolean = True
    Public OPT_PROD_ADMIN As Boolean = True
    Public OPT_SLIP_SALE_BASE As Boolean = True

    ''' <summary>
    ''' GetSvrOptions sets this to False on entry and to True only after gSvrCfg is refilled.
    ''' Option_Value uses it both to fetch lazily and to skip applying anything after a failed
    ''' fetch.
    ''' </summary>
    Private m_bSvrOptLoaded As Boolean
    ''' <summary>
    ''' This path is relative to HKEY_CURRENT_USER. The read path only opens the key, while the
    ''' write path creates it when absent.
    ''' </summary>
    Private Const REG_KEY As String = "Software\ALRAZO"
#End Region

#Region "로컬 옵션 테이블"
    ''' <summary>
    ''' The connection string is rebuilt from APP_Path on each call. Each option function opens and
    ''' disposes its own connection to the DBS\dbMain.sdf file beside the executable.
    ''' </summary>
    Private Function OptConnStr() As String
        Return "Data Source=" & APP_Path & "\DBS\dbMain.sdf"
    End Function

    ' 옵션값 읽기. DB/테이블이 없거나 값이 없으면 기본값.
    Public Function GetOptionValue(ByVal code As String, ByVal defaultValue As Object) As String
        ' Every exception inside is caught. A missing database file, a missing options table or an
        ' open failure all end in the default, so the caller cannot tell a failure from a stored
        ' value that equals the default.
        Try
            Using conn As New SqlCeConnection(OptConnStr())
                conn.Open()
                Dim cmd As New SqlCeCommand("SELECT detail FROM options WHERE code = @code", conn)
                cmd.Parameters.AddWithValue("@code", code)
                Dim o As Object = cmd.ExecuteScalar()
                ' A NULL detail counts as absent and falls through to the default. A stored empty
                ' string is returned as "", not as the default.
                If o IsNot Nothing AndAlso Not IsDBNull(o) Then Return o.ToString
            End Using
        Catch ex As Exception
        End Try
        Return CStr(defaultValue)
    End Function

    ' 옵션값 저장 (있으면 수정, 없으면 추가). Boolean 은 "True"/"False" 로 저장된다.
    Public Sub SetOptionValue(ByVal code As String, ByVal value As Object)
        ' This is an update-then-insert. The UPDATE changes every row with this code, and the
        ' INSERT runs only when the UPDATE touched no row. Exceptions are swallowed, so the caller
        ' gets no signal that nothing was written.
        Try
            Using conn As New SqlCeConnection(OptConnStr())
                conn.Open()
                Dim cmd As New SqlCeCommand("UPDATE options SET detail = @detail WHERE code = @code", conn)
                cmd.Parameters.AddWithValue("@detail", CStr(value))
                cmd.Parameters.AddWithValue("@code", code)
                If cmd.ExecuteNonQuery() = 0 Then
                    ' The insert uses a fresh command on the same open connection, so both
                    ' parameters must be added again.
                    cmd = New SqlCeCommand("INSERT INTO options (code, detail) VALUES (@code, @detail)", conn)
                    cmd.Parameters.AddWithValue("@code", code)
                    cmd.Parameters.AddWithValue("@detail", CStr(value))
                    cmd.ExecuteNonQuery()
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ' options 테이블 전체 (같은 코드가 여럿이면 GetOptionValue 처럼 첫 행)
    Private Function ReadLocalOptions() As Dictionary(Of String, String)
        ' The dictionary uses the default case-sensitive string comparer. Option_Check's keys must
        ' therefore match the stored codes exactly.
        Dim d As New Dictionary(Of String, String)
        Try
            Using conn As New SqlCeConnection(OptConnStr())
                conn.Open()
                Dim dr As SqlCeDataReader = New SqlCeCommand("SELECT code, detail FROM options", conn).ExecuteReader()
                While dr.Read()
                    ' Rows with a NULL detail are skipped before the duplicate check. A later row
                    ' with the same code and a real value can therefore still be taken.
                    If Not IsDBNull(dr(1)) AndAlso Not d.ContainsKey(dr(0).ToString) Then d.Add(dr(0).ToString, dr(1).ToString)
                End While
                dr.Close()
            End Using
        Catch ex As Exception
        End Try
        ' On an exception this returns whatever was read before it, possibly nothing, so
        ' Option_Check then falls back to defaults for the unread options.
        Return d
    End Function

    ''' <summary>
    ''' Returns the stored text even when it is empty. Only a missing key yields def.
    ''' </summary>
    Private Function OptStr(ByVal d As Dictionary(Of String, String), ByVal key As String, ByVal def As String) As String
        Dim v As String = Nothing
        If d.TryGetValue(key, v) Then Return v
        Return def
    End Function

    ''' <summary>
    ''' Boolean.TryParse accepts "True"/"false" in any case. Numeric text is then true when
    ''' non-zero, so "1" is True and "0.0" is False. Anything else, including a missing key (read as
    ''' ""), gives def.
    ''' </summary>
    Private Function OptBool(ByVal d As Dictionary(Of String, String), ByVal key As String, ByVal def As Boolean) As Boolean
        Dim v As String = OptStr(d, key, "")
        Dim b As Boolean
        If Boolean.TryParse(v, b) Then Return b
        If IsNumeric(v) Then Return Val(v) <> 0
        Return def
    End Function

    ' 화면들이 = "True" / = "False" 로 비교하는 옵션
    Private Function OptTF(ByVal d As Dictionary(Of String, String), ByVal key As String, ByVal def As Boolean) As String
        ' OptTF turns the parsed Boolean back into "True" or "False". A stored "1" is therefore
        ' exposed as "True" to screens that compare text.
        Return CStr(OptBool(d, key, def))
    End Function

    ''' <summary>
    ''' Numeric text is passed through Val and CInt, which rounds to even: "2.5" gives 2 and "3.5"
    ''' gives 4. A value outside the Integer range makes CInt throw, and nothing in this function
    ''' catches it.
    ''' </summary>
    Private Function OptInt(ByVal d As Dictionary(Of String, String), ByVal key As String, ByVal def As Integer) As Integer
        Dim v As String = OptStr(d, key, "")
        If IsNumeric(v) Then Return CInt(Val(v))
        Return def
    End Function
#End Region

#Region "옵션 적용"
    ' 로컬 옵션 테이블 → OPT_*. 환경설정 저장 직후(FrmOption)와 메인 로드시 호출.
    Public Sub Option_Check()
        ' The whole table is read once, and every option below is looked up in that dictionary
        ' rather than queried separately.
        Dim d As Dictionary(Of String, String) = ReadLocalOptions()

        '영수증 출력
        OPT_iPDAKind = OptInt(d, "CmbPda", 0)
        OPT_PrintMemo = OptTF(d, "PrintMemoBottom", False)
        OPT_PrtVewUse = OptTF(d, "PrintPreviewUse", False)
        OPT_PrtBold = OptTF(d, "PrintFont", False)
        OPT_PrtNotNorm = OptTF(d, "ChkNorm", False)
        PrintDivLine_Opt = OptTF(d, "PrintDivLine", False)
        OPT_PrtBottMemo = OptStr(d, "PrintMemo", "")
        OPT_PrtTitle = OptStr(d, "PrintTitle", "영 수 증")
        OPT_PrtDesc = OptTF(d, "PrintDesc", False)
        OPT_PrtPDASign = OptBool(d, "PrintPDASign", False)
        ' Stored as a number but exposed as text, so "abc" or a missing row both become "7".
        OPT_PrtBlank = CStr(OptInt(d, "PrintBlank", 7))
        OPT_PrtPiece = CStr(OptInt(d, "PrintPageNum", 1))
        OPT_PrtTitleVeiw = OptTF(d, "PrtTitleVeiw", True)
        OPT_PrtDateVeiw = OptTF(d, "PrtDateVeiw", True)
        OPT_PrtGongVeiw = OptTF(d, "PrtGongVeiw", True)
        OPT_PrtBatVeiw = OptTF(d, "PrtBatVeiw", True)
        OPT_PrtSale1 = OptTF(d, "ChkPrtSale1", True)
        OPT_PrtSale2 = OptTF(d, "ChkPrtSale2", True)
        OPT_PrtSale3 = OptTF(d, "ChkPrtSale3", True)
        OPT_PrtTotalCnt = OptTF(d, "PrtTotalCnt", False)
        OPT_PrtTotalVeiw = OptTF(d, "PrtTotalVeiw", True)
        OPT_PrtPointVeiw = OptTF(d, "PrtPointVeiw", False)
        OPT_PrtToipVeiw = OptTF(d, "PrtToipVeiw", True)
        OPT_PrtOldMisuVeiw = OptTF(d, "PrtOldMisuVeiw", True)
        OPT_PrtNowMisuVeiw = OptTF(d, "PrtNowMisuVeiw", True)
        OPT_PrtOffsetMisuVeiw = OptTF(d, "PrtOffsetMisuVeiw", True)
        OPT_PrtSainVeiw = OptTF(d, "PrtSainVeiw", True)
        SelectGongOfficeCode_Opt = OptInt(d, "GongOfficeCode", 0)

        '매입/매출
        OPT_DCKind = OptInt(d, "DCKind", 0)
        SelectDCGubun_Opt = OptInt(d, "DCGubun", 0)
        OPT_MyStore = OptInt(d, "MyStore", 0)
        OPT_SelectStartSave = OptTF(d, "SelectStartSave", False)
        OPT_SelectCheckProduct = OptTF(d, "CheckProduct", False)
        OPT_ChkStartNum = OptTF(d, "OPT_ChkStartNum", False)
        OPT_StockMsg = OptTF(d, "SelectStockMsg", False)
        OPT_SpriceMsg = OptTF(d, "ChkSpriceMsg", False)
        OPT_UseMultyPrice = OptTF(d, "UseMultyPrice", False)
        OPT_ChargeCustomer = OptTF(d, "ChargeCustomer", False)
        OPT_BoxUse = OptTF(d, "SelectBoxUse", False)
        OPT_BoxAutoCalc = OptBool(d, "SelectBoxAutoCalc", False)
        OPT_JuBuy = OptTF(d, "SelectJuBuy", False)
        OPT_Accumulation = OptTF(d, "SelectAddQnt", False)
        OPT_LittleGroup = OptTF(d, "SelectProBunru", False)
        OPT_CusPro = OptTF(d, "ChkCusPro", False)
        OPT_CusDC = OptTF(d, "ChkCusDC", False)
        ' ChkCusDC drives both discount flags. There is no separate stored option for the
        ' sub-class discount.
        OPT_PClassDC = OPT_CusDC
        OPT_SPCusDC = OptTF(d, "ChkSPCusDC", False)
        OPT_CusFix = OptTF(d, "ChkCusFix", False)
        OPT_UseProdSetFind = OptTF(d, "ChkUseProdSetFind", False)
        OPT_InJego = OptTF(d, "SelectInJego", False)
        OPT_MakeSPrice = OptTF(d, "SelectSPPrice", False)
        OPT_ChkNoSprice = OptTF(d, "ChkNoSprice", False)
        OPT_CusSelKind = OptInt(d, "CusSelKind", 0)
        OPT_ProSelKind = OptInt(d, "ProSelKind", 0)
        OPT_CmbBunru = OptInt(d, "CmbBunru", 0)
        OPT_ReturnSelKind = OptInt(d, "ReturnSelKind", 0)
        ' Only the value 1 selects accumulation. Every other number, or a missing row, means the
        ' quantity is replaced.
        OPT_isSilsaQtyAdd = (OptInt(d, "SilsaQtyType", 0) = 1)

        '기타
        OPT_KeyBoardView = OptTF(d, "KeyBoardView", False)
        OPT_KeyNumView = OptBool(d, "KeyNumView", True)
        OPT_KeyNumEnterSave = OptBool(d, "KeyNumEnterSave", False)
        OPT_chkCDMACnn = OptTF(d, "chkCDMACnn", False)
        ' Clamping to 0..3 keeps the interval between 30 and 60 seconds whatever is stored. For
        ' example, a stored "1" gives (30 + 10) * 1000 = 40000 ms.
        OPT_CDMACnn_Interval = (30 + 10 * Math.Min(Math.Max(OptInt(d, "CDMACnn_Interval", 3), 0), 3)) * 1000
        OPT_chkCDMACnnOmnia = OptTF(d, "chkCDMACnnOmnia", False)
        OPT_ConPriceView = OptTF(d, "ChkConPriceView", False)
        OPT_bSkipSendResult = OptBool(d, "chkAutoReTrnas", False)

        '신용카드
        OPT_VanKind = OptInt(d, "CardKind", 0)
        OPT_EquitMent = OptInt(d, "EquitMent", 0)
        OPT_DanNum = OptStr(d, "DanNO", "")
        OPT_CardPrtMemo = OptStr(d, "CardPrtMemo", "")
        OPT_CardPrtPice_Customer = OptInt(d, "CardPrtPice_Customer", 1)
        OPT_CardPrtPice_Store = OptInt(d, "CardPrtPice_Store", 1)
        ' The option code stored for this field is CardPrtPice_CardComp, not the full field name.
        OPT_CardPrtPice_CardCompany = OptInt(d, "CardPrtPice_CardComp", 0)
    End Sub

    ' 서버(PC 프로그램) 환경설정 전체를 한번에 읽어 gSvrCfg(GetOptValSvr 캐시)를 새로 채운다.
    Public Sub GetSvrOptions()
        ' The flag is cleared first, so any exit before the end leaves Option_Value treating the
        ' server options as not loaded and retrying next time.
        m_bSvrOptLoaded = False
        Try
            ' The request is tab-separated header fields, then a carriage return, then the SQL.
            ' The reply is read as a one-character status followed by rows separated by CR and
            ' fields separated by tab.
            Dim sResult As String = SendDataToServer(g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr & "SELECT optname, optvalue FROM options")
            ' An empty reply or one starting with "e" shows a message and returns before Clear, so
            ' the previous gSvrCfg contents survive.
            If sResult = "" OrElse sResult.StartsWith("e") Then
                MyMsgBox("서버에서 환경설정값을 읽어오는 중 오류가 발생했습니다.", "")
                Exit Sub
            End If
            gSvrCfg.Clear()
            ' Substring(1) drops the status character. For example, the reply "s" & "A" & Tab &
            ' "1" & Cr & "B" & Tab & "2" fills A→"1" and B→"2". Rows with fewer than two fields or
            ' an empty name are skipped, extra fields are ignored, and a repeated name keeps its
            ' last value.
            For Each sRow As String In sResult.Substring(1).Split(ControlChars.Cr)
                Dim f() As String = sRow.Split(ControlChars.Tab)
                If f.Length >= 2 AndAlso f(0) <> "" Then gSvrCfg(f(0)) = f(1)
            Next
            ' Reached only when the loop completes. An exception part-way through leaves gSvrCfg
            ' partly filled with the flag still False.
            m_bSvrOptLoaded = True
        Catch ex As Exception
        End Try
    End Sub

    ' 일괄로 읽은 서버 옵션 하나 (서버에 없는 이름은 기본값)
    Private Function SvrOpt(ByVal name As String, ByVal def As String) As String
        ' The lookup is a case-sensitive match against the Hashtable keys filled by GetSvrOptions.
        If gSvrCfg.ContainsKey(name) Then Return CStr(gSvrCfg(name))
        Return def
    End Function

    Private Function SvrOn(ByVal name As String) As Boolean
        ' Val reads leading digits, so "1" is on, while "0", a missing name or non-numeric text
        ' are off.
        Return Val(SvrOpt(name, "0")) <> 0
    End Function

    ' 서버(PC 프로그램) 환경설정 → OPT_PC_* 등. 메인 로드시 호출.
    Public Sub Option_Value()
        ' After the first successful load, later calls reuse gSvrCfg without contacting the
        ' server. Calling GetSvrOptions first forces a refresh.
        If Not m_bSvrOptLoaded Then GetSvrOptions()
        If Not m_bSvrOptLoaded Then Exit Sub '서버 옵션을 못 읽었으면 기존값 유지
        ' CInt(Val(...)) turns a value like " 2 " into "2". A non-numeric server value becomes
        ' "0", not the "1" default.
        OPT_PC_nDanBase = CStr(CInt(Val(SvrOpt("다중단가기준", "1"))))
        OPT_PC_nTypeWon = CInt(Val(SvrOpt("원단위처리", "0")))
        OPT_PC_nTypeWonRnd = CInt(Val(SvrOpt("원단위자리", "0")))
        OPT_PC_nTypeWonIgnore = CInt(Val(SvrOpt("원단위고정가제외", "0")))
        OPT_PC_nWonDecNum = CInt(Val(SvrOpt("금액소수점자리", "0")))
        OPT_PC_nPriDecNum = CInt(Val(SvrOpt("단가소수점자리", "0")))
        OPT_PC_iDCType = CInt(Val(SvrOpt("할인적용방식", "0")))
        OPT_PC_bEventPrice = SvrOn("행사단가사용")
        OPT_PC_sSpcPriceUse = CStr(CInt(Val(SvrOpt("특별단가사용", "1"))))
        OPT_PC_bProdSetUse = SvrOn("세트상품사용")
        OPT_PC_g_iProdSetType = CInt(Val(SvrOpt("세트상품처리방식", "0")))
        ' CStr of the Boolean gives "True" or "False", matching the string flags that screens
        ' compare as text.
        OPT_PC_sPointUse = CStr(SvrOn("포인트사용"))
        ' Rates are kept exactly as Val parses them, with no rounding. A non-numeric value gives
        ' 0.
        OPT_PC_dPointPcnt = Val(SvrOpt("포인트적립율", "0"))
        OPT_PC_dPointPcntCard = Val(SvrOpt("카드포인트적립율", "0"))
        OPT_PC_sBonusUse = CStr(SvrOn("보너스사용"))
        OPT_PC_ProdSerial = SvrOn("상품시리얼관리")
        OPT_CUST_SAFEQNT = SvrOn("거래처별적정재고")
        OPT_CUST_SAFEQNT_ONLY_SEARCH = SvrOn("거래처별적정재고만조회")
        OPT_bSIGN_IMG = SvrOn("PDA전자서명")
        OPT_bCopyData = SvrOn("PDA전표복사")
        OPT_UseMjMall = SvrOpt("MJ몰연동", "0")
        OPT_ProdChangeRealtime = SvrOpt("MJ몰상품실시간", "0")
        OPT_StockChageRealtime = SvrOpt("MJ몰재고실시간", "0")
    End Sub
#End Region

#Region "레지스트리 (HKEY_CURRENT_USER\Software\ALRAZO)"
    ''' <summary>
    ''' Any stored value type is returned through ToString. A missing key, a missing value or any
    ''' exception yields CStr(defaultValue).
    ''' </summary>
    Public Function GetRegeditValue(ByVal name As String, ByVal defaultValue As Object) As String
        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY)
                If key IsNot Nothing Then
                    Dim o As Object = key.GetValue(name)
                    If o IsNot Nothing Then Return o.ToString
                End If
            End Using
        Catch ex As Exception
        End Try
        Return CStr(defaultValue)
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key or creates it. Because of CStr, every value is written as a
    ''' string, and exceptions are swallowed.
    ''' </summary>
    Public Sub SetRegeditValue(ByVal name As String, ByVal value As Object)
        Try
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_KEY)
                key.SetValue(name, CStr(value))
            End Using
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Module
