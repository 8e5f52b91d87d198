Imports System.Windows.Forms
Imports System.Data.Common
Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Collects an employee ID and password, runs a chain of server and licence checks, authenticates
''' against the remote server and opens the main form. On first activation it asks a web licence
''' endpoint about this device and enables either the login button or the licence menu depending on
''' the reply. Load restores saved options, and SetProgramGu builds the global g_sLogginID that
''' heads every server request in the login path. Btnlogin_Click runs its checks in a fixed order,
''' sends the credential query and fills the user and office globals. PCoptSave then turns per-menu
''' permissions into OPT_ flags before FrmMain is created. Server requests are tab-separated headers
''' ending in a carriage return, and replies are tested on their first character.
''' </summary>
Public Class FrmLoginEmp
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Prefix chosen from the ProgramGu option; it is set only when no custom server is used, and
    ''' it is also sent in the compatibility request.
    ''' </summary>
    Private ProgramGu As String
    ''' <summary>
    ''' True when option CustomSvrUse is the string "True"; it makes login connect to CustomSvrIP
    ''' directly and skip the certification server checks.
    ''' </summary>
    Dim m_bCustomSvr As Boolean = False

    ''' <summary>
    ''' Activated fires every time the form regains focus; the empty Tag acts as a once-only flag,
    ''' so the web licence check runs on the first activation only.
    ''' </summary>
    Private Sub FrmLoginEmp_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.Tag = "" Then
            Me.Tag = "Y"
            WebNavigate()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: SetProgramGu must set g_sLogginID before any login request, and the combo
    ''' indexes must be restored before Edit_OS_Desin applies them.
    ''' </summary>
    Private Sub FrmLoginEmp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call modMain.FormInit(Me)

        SetProgramGu()

        ' The saved string option is converted to an index; Edit_OS_Desin writes the same values
        ' back and copies them into the globals.
        CmbOS.SelectedIndex = GetOptionValue("CmbOS", "0")
        CmbPicel.SelectedIndex = GetOptionValue("CmbPicel", "0")
        ' Called directly because both SelectedIndexChanged handlers return early while the form
        ' is not yet visible, so the offsets would otherwise never be applied at startup.
        Call Edit_OS_Desin()

        Me.labVer.Text = modMain.g_sVersion
        Me.txtUserID.Text = GetOptionValue("UserLogin", "")
        ' Only a stored value of exactly "1" checks the box; a missing option falls back to "0".
        chkSave.Checked = CBool(IIf(GetOptionValue("UserSave", "0") = "1", True, False))
        If chkSave.Checked = True Then
            ' The saved password is restored only when saving is enabled.
            txtUserPass.Text = GetOptionValue("UserPasswd", "")
        End If
        txtUserID.Focus()

        ' The selectors start hidden; MenuItem10_Click toggles them back into view.
        Me.CmbPicel.Visible = False
        Me.CmbOS.Visible = False
    End Sub

    Private Sub SetProgramGu()
        ' The option is compared as text, so only "True" enables the custom server.
        m_bCustomSvr = (GetOptionValue("CustomSvrUse", "False") = "True")
        If m_bCustomSvr Then
            ' With a custom server the login ID is fixed and ProgramGu keeps its previous value.
            g_sLogginID = "jegocs_elvevan"
        Else
            Dim ProGu As Integer
            ' Val maps the option to a prefix: 0 or an empty value gives "jegocs_", 1 gives
            ' "makecs_", and any other number such as 2 or 5 gives "makeprocs_".
            ProGu = Val(GetOptionValue("ProgramGu", 0))
            If ProGu = 0 Then
                ProgramGu = "jegocs_"
            ElseIf ProGu = 1 Then
                ProgramGu = "makecs_"
            Else
                ProgramGu = "makeprocs_"
            End If

            Dim strLoginid As String
            strLoginid = GetOptionValue("Login", "")
            ' For example, option Login "abc" with ProgramGu 0 yields "jegocs_abc"; its first six
            ' characters later select the minimum database version in Btnlogin_Click.
            g_sLogginID = ProgramGu + strLoginid
        End If
    End Sub

    ''' <summary>
    ''' Copies both combo selections into globals and persists them, then maps the resolution index
    ''' to a panel offset and a scale multiplier.
    ''' </summary>
    Private Sub Edit_OS_Desin()
        g_iOS = CmbOS.SelectedIndex
        SetOptionValue("CmbOS", CmbOS.SelectedIndex)

        g_iPicel = CmbPicel.SelectedIndex
        SetOptionValue("CmbPicel", CmbPicel.SelectedIndex)

        ' An index outside 0 to 3, such as -1 when nothing is selected, matches no case and leaves
        ' the previous offsets and multiplier unchanged.
        Select Case g_iPicel
            Case 0
                g_iOSX = 0
                g_iOSY = 0
                g_dMulty = 1

            Case 1
                g_iOSX = 0
                g_iOSY = -27
                g_dMulty = 1

            Case 2
                g_iOSX = 0
                g_iOSY = -54
                g_dMulty = 2

            Case 3
                g_iOSX = 0
                g_iOSY = -67
                g_dMulty = 2.5
        End Select

        ' For example, resolution index 2 moves pnlUser to (0, -54) and sets the multiplier to 2.
        pnlUser.Location = New Point(g_iOSX, g_iOSY)
    End Sub

    Private Sub CmbOS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbOS.SelectedIndexChanged
        ' Skips persisting while Load is still assigning SelectedIndex before the form is shown.
        If Not Me.Visible Then Exit Sub

        Call Edit_OS_Desin()
    End Sub

    Private Sub CmbPicel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPicel.SelectedIndexChanged
        If Not Me.Visible Then Exit Sub

        Call Edit_OS_Desin()
    End Sub

    ''' <summary>
    ''' Every early Exit Sub inside the Try still runs Finally, which hides the progress bar and
    ''' resets it to zero before the user can retry.
    ''' </summary>
    Private Sub Btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlogin.Click
        Dim rnd As Random = New Random

        ' Two blank lines followed by a marker separate each login attempt in the card payment
        ' log.
        CardPaymentLogWriteBlankLine()
        CardPaymentLogWriteBlankLine()
        CardPaymentLogWrite("LoginBtnClick")

        ' ID 확인
        If Len(Trim(Me.txtUserID.Text)) = 0 Then
            Call modMain.MyMsgBox("사원 ID를 입력해 주십시요.", "")
            Me.txtUserID.Focus()
            Exit Sub
        End If

        ' SelectedIndex -1 means no OS has been chosen.
        If CmbOS.SelectedIndex = -1 Then
            Call modMain.MyMsgBox("사용 OS를 선택해 주십시요.", "")
            CmbOS.Focus()
            Exit Sub
        End If

        If CmbPicel.SelectedIndex = -1 Then
            Call modMain.MyMsgBox("해상도를 선택해 주십시요.", "")
            CmbPicel.Focus()
            Exit Sub
        End If

        Try
            Cursor.Current = Cursors.WaitCursor
            Me.ProgressBarLogin.Visible = True
            ' Both paths add up to exactly 19: custom server 2, or certification server 1 plus 1,
            ' then 1 after the version check, 1 after the query, 1 after parsing, 12 inside
            ' PCoptSave and 2 before FrmMain opens.
            ProgressBarLogin.Maximum = 19

            '접속서버 IP 구하기
            Dim SIp As String
            If m_bCustomSvr Then
                ' IPAddress.Parse throws on malformed text; the Catch turns that into Nothing, so
                ' the check below can show the bad value to the user.
                SIp = GetOptionValue("CustomSvrIP", "")
                Try
                    g_SockIp = Net.IPAddress.Parse(SIp)
                Catch
                    g_SockIp = Nothing
                End Try
                If g_SockIp Is Nothing Then
                    MsgBox("자체서버 IP형식이 잘못되었습니다." + vbCrLf + SIp)
                    Exit Sub
                End If
                ProgressBarLogin.Value = ProgressBarLogin.Value + 2
            Else
                ' This Parse is not wrapped, so a malformed address throws into the outer Catch
                ' and produces the generic failure message.
                g_SockIp = Net.IPAddress.Parse(modMain.g_sCertServerIP)

                If g_SockIp Is Nothing Then
                    MsgBox("인증서버 IP 체크 오류, 인터넷 연결을 확인 후 재시도 하세요.")
                    Exit Sub
                End If
                ProgressBarLogin.Value = ProgressBarLogin.Value + 1

                ' The checks run in order: internet reachability, service status, then expiry;
                ' EndDay_Check also replaces g_SockIp with the address the server returns.
                If Not modMain.Internet_TEST() Then
                    Call modMain.MyMsgBox("인터넷 상태 불량!!! 확인 후 재시도 하세요.", "")
                    Exit Sub
                End If

                If Not CheckAppActive() Then
                    Call modMain.MyMsgBox("고객님의 데이터베이스가 현재 특별점검 중입니다." & vbCrLf & vbCrLf & "자세한 사항은 1500-0000으로 문의하여 주시기 바랍니다.", "")
                    Exit Sub
                End If

                If Not EndDay_Check() Then
                    Call modMain.MyMsgBox("만료기간이 지났습니다. 만료기간 확인 후 재 접속 하세요.", "")
                    Exit Sub
                End If

                ' Both values are fetched after g_SockIp has been replaced by EndDay_Check.
                g_UserIp = LoginUserIP()
                g_dbversion = LoginDbVersion()

                ProgressBarLogin.Value = ProgressBarLogin.Value + 1
            End If

            Dim sPrefix As String
            ' The first six characters choose the minimum server database version: "jegocs" needs
            ' 156, "makecs" 148, and "makepr" (from "makeprocs_") 83; any other prefix is
            ' rejected.
            sPrefix = Microsoft.VisualBasic.Left(modTransServer.g_sLogginID, 6)
            If sPrefix = "jegocs" Then
                ' Val turns an empty or non-numeric scalar into 0, which falls below every minimum
                ' and blocks login.
                If Val(GetSQLScalaSvr("dbversion", "ver", "dbid =  'main'")) < 156 Then
                    Call modMain.MyMsgBox("천년경영C/S PC용 버젼이 최신버젼이 아닙니다. PC용 프로그램을 업그레이드 후 이용 바랍니다", "")
                    Exit Sub
                End If
            ElseIf sPrefix = "makecs" Then
                If Val(GetSQLScalaSvr("dbversion", "ver", "dbid =  'main'")) < 148 Then
                    Call modMain.MyMsgBox("제조경영C/S PC용 버젼이 최신버젼이 아닙니다. PC용 프로그램을 업그레이드 후 이용 바랍니다", "")
                    Exit Sub
                End If
            ElseIf sPrefix = "makepr" Then
                If Val(GetSQLScalaSvr("dbversion", "ver", "dbid =  'main'")) < 83 Then
                    Call modMain.MyMsgBox("제조경영ProC/S PC용 버젼이 최신버젼이 아닙니다. PC용 프로그램을 업그레이드 후 이용 바랍니다", "")
                    Exit Sub
                End If
            Else
                Call modMain.MyMsgBox("비정상적인 로그인 입니다.", "")
                Exit Sub
            End If

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            '로그인 체크
            Dim sData As String
            Dim sSQL As String
            ' Header fields are the login ID, an empty user code, command "002" and "10", followed
            ' by a carriage return and then the SQL text.
            sSQL = g_sLogginID & vbTab & vbTab & "002" & vbTab & "10" & vbCr

            '20070712 사용자회사명 입력
            sSQL += " SELECT l.code ,l.ocode ,l.name ,l.hpno "
            sSQL += " ,o.compname ,o.ceoname, o.addr1, o.addr2, o.telno1, o.compsn"

            sSQL += " FROM local_user as l, office as o"
            sSQL += " WHERE o.code = l.ocode "
            ' The ID and password are both uppercased and passed through CnvSQLData before they
            ' are placed in the query.
            sSQL += " AND l.loginid ='" & modMain.CnvSQLData(UCase(Me.txtUserID.Text)) & "' "
            sSQL += " AND l.loginpwd ='" & modMain.CnvSQLData(UCase(Me.txtUserPass.Text)) & "' "

            '20080411 미니샵때문에 수정.
            sSQL += " AND l.pdause = 1 "

            ' A reply starting with "e" is an error, a bare "s" means no matching row, and
            ' otherwise "s" is followed by rows split by carriage returns and columns split by
            ' tabs.
            sData = modTransServer.SendDataToServer(sSQL)
            ProgressBarLogin.Value = ProgressBarLogin.Value + 1
            ' An empty reply makes Substring throw, which the outer Catch reports as a generic
            ' login failure.
            If sData.Substring(0, 1) = "e" Then
                Call modMain.MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                Exit Sub

            ElseIf sData <> "s" Then
                ' Removes the leading status character and one trailing carriage return, so the
                ' split yields no empty last row.
                sData = sData.Substring(1) ' 's'제거
                If Microsoft.VisualBasic.Right(sData, 1) = vbCr Then
                    sData = Microsoft.VisualBasic.Left(sData, Len(sData) - 1)
                End If

                Dim tmp_array(), tmp_data() As String
                Dim i As Integer
                tmp_array = sData.Split(vbCr)
                ' When several rows match, each pass overwrites the globals, so the values of the
                ' last row remain.
                For i = 0 To tmp_array.Length - 1
                    tmp_data = tmp_array(i).Split(vbTab)

                    ' Each row must have at least ten columns; a shorter row throws an index error
                    ' that the outer Catch handles.
                    g_sUsercode = IIf(IsDBNull(tmp_data(0)), "", tmp_data(0))
                    ' Val converts the office code column to a number.
                    g_nOcode = Val(IIf(IsDBNull(tmp_data(1)), "1", tmp_data(1)))
                    g_sUsername = IIf(IsDBNull(tmp_data(2)), "", tmp_data(2))
                    g_sUserhp = IIf(IsDBNull(tmp_data(3)), "", tmp_data(3))
                    g_sOname = IIf(IsDBNull(tmp_data(4)), "", tmp_data(4))

                    ' 사원명 회사명 전역변수에 저장.
                    gg_sOUernm = g_sUsername                                       '사원명
                    gg_sOComnm = IIf(IsDBNull(tmp_data(4)), "", tmp_data(4))    ' 회사명 

                    gg_sOCeonm = IIf(IsDBNull(tmp_data(5)), "", tmp_data(5))    '대표자명 
                    gg_sOAddr1 = IIf(IsDBNull(tmp_data(6)), "", tmp_data(6))    '주소1
                    gg_sOAddr2 = IIf(IsDBNull(tmp_data(7)), "", tmp_data(7))    '주소2
                    gg_sOTelno1 = IIf(IsDBNull(tmp_data(8)), "", tmp_data(8))    '전화
                    gg_sOCompno = IIf(IsDBNull(tmp_data(9)), "", tmp_data(9))    '사업번호
                Next i
            Else
                '로그인 실패
                Call modMain.MyMsgBox("ID와 암호가 일치하지 않습니다.", "")
                Exit Sub
            End If

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            '로그인 성공.
            If Trim(g_sUsercode) <> "e" Then
                Cursor.Current = Cursors.WaitCursor
                g_sUserId = Me.txtUserID.Text
                SetOptionValue("UserLogin", g_sUserId)
                If chkSave.Checked = True Then
                    SetOptionValue("UserPasswd", Me.txtUserPass.Text)
                Else
                    SetOptionValue("UserPasswd", "")
                End If
                ' Must run after g_sUsercode is filled, because GetUserAuthority looks up
                ' privileges by that code; it also advances the progress bar twelve times.
                Call PCoptSave()

                'main 뺌. 옵션 읽는 구조로 변경.
                Call GetSvrOptions()

                ProgressBarLogin.Value = ProgressBarLogin.Value + 1

                ' A date mismatch only shows a warning and does not stop the login.
                Call CheckLocalServerTime()

                Cursor.Current = Cursors.Default
                ' FrmMain is created and shown before this form closes with DialogResult OK.
                gFrmMain = New FrmMain
                gFrmMain.Show()
                ProgressBarLogin.Value = ProgressBarLogin.Value + 1

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Call modMain.MyMsgBox("아이디나 패스워드가 잘못 되었습니다. 확인 후 재시도 하세요.", "")
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call modMain.MyMsgBox("로그인에 실패 하였습니다.", "")
        Finally
            Cursor.Current = Cursors.Default
            Me.ProgressBarLogin.Visible = False
            ProgressBarLogin.Value = 0
        End Try
    End Sub

    ''' <summary>
    ''' Sends command "555" with the running assembly version and ProgramGu, and when the reply
    ''' starts with "s" reads the new version and memo from fields 1 and 2 of the first record.
    ''' </summary>
    Private Function CheckCompatibility() As Boolean
        Dim sAp As String
        Dim sSQL As String
        Dim sData As String
        Dim rec_array() As String
        Dim col_array() As String
        Dim sNewVer As String
        Dim sMemo As String

        sAp = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString

        sSQL = ""
        sSQL += g_sLogginID & vbTab & vbTab & "555" & vbTab & "1" & vbTab & sAp & vbTab & ProgramGu & vbCr

        sData = modTransServer.SendDataToServer(sSQL)
        If Microsoft.VisualBasic.Left(sData, 1) = "s" Then
            rec_array = sData.Split(vbCr)
            col_array = rec_array(0).Split(vbTab)
            sNewVer = col_array(1)
            sMemo = col_array(2)
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the reply, with carriage returns removed, is exactly "True"; an empty
    ''' reply, any other text or an exception gives False.
    ''' </summary>
    Private Function CheckAppActive() As Boolean
        Dim sSQL As String
        Dim sData As String

        Try
            CheckAppActive = False

            sSQL = ""
            sSQL += g_sLogginID & vbTab & g_sUsercode & vbTab & "666" & vbTab & "1" & vbCr
            sData = modTransServer.SendDataToServer(sSQL)

            If sData = "" Then
            ElseIf sData.Replace(vbCr, "") = "True" Then
                CheckAppActive = True
            End If
        Catch ex As Exception
            CheckAppActive = False
        End Try
    End Function

    ''' <summary>
    ''' Asks the server for its current date and compares it with the device's local date from
    ''' GetLocalTime.
    ''' </summary>
    Private Sub CheckLocalServerTime()
        Dim sData As String
        Dim sSql As String

        ' Uses command "002" with a row limit of 1; the reply format matches the login query.
        sSql = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr
        sSql += "SELECT DATE_FORMAT(NOW(), '%Y-%m-%d') AS svrtime"

        sData = modTransServer.SendDataToServer(sSql)
        If sData <> "s" Then
            sData = sData.Substring(1) ' 's'제거
            If Microsoft.VisualBasic.Right(sData, 1) = vbCr Then
                sData = Microsoft.VisualBasic.Left(sData, Len(sData) - 1)
            End If

            Dim sLocalTime As String
            Dim CurTime As SYSTEMTIME
            CurTime = New SYSTEMTIME()

            modMain.GetLocalTime(CurTime)
            ' Month and day are joined without leading zeros; CDate still parses the result, so
            ' only the calendar day is compared.
            sLocalTime = CurTime.wYear & "-" & CurTime.wMonth & "-" & CurTime.wDay

            ' DateDiff in days is non-zero only when the two calendar dates differ; a time-of-day
            ' difference within the same day passes.
            If DateDiff("d", CDate(sData), CDate(sLocalTime)) <> 0 Then
                MessageBox.Show("PDA와 서버의 일자가 다릅니다!!" & vbCrLf & vbCrLf & "PDA 일자: " & sLocalTime & vbCrLf & "서버 일자: " & sData)
            End If
        End If
    End Sub

    Private Sub UpGradeVer_Check()
    End Sub

    ''' <summary>
    ''' The visibility guard stops Load from overwriting the option while it restores the checkbox
    ''' state.
    ''' </summary>
    Private Sub chkSave_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSave.CheckStateChanged
        If Not Me.Visible Then Exit Sub

        Call modMain.SetOptionValue("UserSave", CStr(IIf(chkSave.Checked = True, "1", "0")))
    End Sub


    ''' <summary>
    ''' Returns -1 when the menu name has no row in app_menu (Val yields 0), 1 when the user has
    ''' exactly one priv_menu row for it, and 0 otherwise, including two or more rows.
    ''' </summary>
    Private Function GetUserAuthority(ByVal mnuName As String) As Integer
        Dim Menuid As Integer
        Dim sWhere As String

        Menuid = Val(GetSQLScalaSvr("app_menu", "menuid", "menuname =  '" & mnuName & "'"))
        If Menuid = 0 Then
            Return -1
        Else
            sWhere = "menuid = " & Menuid & " AND ucode = '" & g_sUsercode & "'"

            If GetSQLCountSvr("priv_menu", sWhere) = 1 Then
                Return 1
            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' User code "00" skips every lookup, so each flag keeps its starting value. How a missing menu
    ''' (-1) is treated differs per flag: some grant it, some deny it.
    ''' </summary>
    Private Sub PCoptSave()
        Try
            Dim retVal As Boolean

            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("BUYPRICEHIDE")
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If

            ' For user "00" retVal is never assigned before this point, so it keeps the Boolean
            ' default False.
            OPT_BUYPRICEHIDE = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("PDA_TRADEDEL")
                    ' A menu that is not defined (-1) still allows deleting trades.
                    Case -1 : retVal = True
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If
            OPT_TRADEDEL = retVal

            retVal = True
            If g_sUsercode <> "00" Then
                ' Only an explicit grant (1) allows buying; both -1 and 0 deny.
                If GetUserAuthority("PDA_TRADE_BUY") <> 1 Then
                    retVal = False
                End If
            End If
            OPT_TRADE_BUY = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("PDA_TRADE_PRICE_EDIT")
                    Case -1 : retVal = True
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If
            OPT_TRADE_PRICE_EDIT = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            '옵션에서 사원권한으로 교체.
            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("FRMSLIP_INVNMOVE")
                    ' From here the starting value True only matters for user "00"; other users
                    ' are denied when the menu is undefined.
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If

            OPT_FRMSLIP_INVNMOVE = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("FRMSLIP_INVNMOVE_PLAN")
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If

            OPT_FRMSLIP_INVNMOVE_PLAN = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("CUSTCHARGE")
                    ' Customer charge is allowed when the menu is undefined or granted.
                    Case -1 : retVal = True
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If

            OPT_CUSTCHARGE = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("PDA_BASE_PROD_EDIT")
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If

            OPT_BASE_PROD_EDIT = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("PDA_BASE_CUST_EDIT")
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If
            OPT_BASE_CUST_EDIT = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("FRMRPT_INVNCHK")
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If
            OPT_FRMRPT_INVNCHK = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("AllOfficeStockView")
                    Case -1 : retVal = False
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If

            OPT_AllOfficeStockView = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                Select Case GetUserAuthority("PDA_CASH_USE")
                    ' Cash use is allowed unless permission is explicitly 0.
                    Case -1 : retVal = True
                    Case 1 : retVal = True
                    Case 0 : retVal = False
                End Select
            End If
            OPT_CashUse = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                ' Only an explicit 0 hides real inventory; -1 and 1 both allow it.
                If GetUserAuthority("PDA_SHOW_INVN_REAL") = 0 Then
                    retVal = False
                End If
            End If
            OPT_SHOW_INVN_REAL = retVal


            ' This flag starts False, so user "00" is also denied, and others need an explicit
            ' grant.
            retVal = False
            If g_sUsercode <> "00" Then
                If GetUserAuthority("PDA_INVN_MOVE_OSTORE_FIX") = 1 Then
                    retVal = True
                End If
            End If
            OPT_INVN_MOVE_OSTRE_FIX = retVal

            ProgressBarLogin.Value = ProgressBarLogin.Value + 1

            retVal = True
            If g_sUsercode <> "00" Then
                ' Each of the remaining flags is denied only by an explicit 0 from
                ' GetUserAuthority.
                If GetUserAuthority("FRMSLIP_ORD_S") = 0 Then
                    retVal = False
                End If
            End If

            OPT_ORD_SALE_INSERT = retVal

            retVal = True
            If g_sUsercode <> "00" Then
                If GetUserAuthority("FRMSLIP_ORD_B") = 0 Then
                    retVal = False
                End If
            End If
            OPT_ORD_BUY_INSERT = retVal

            retVal = True
            If g_sUsercode <> "00" Then
                If GetUserAuthority("CUST_SAVE") = 0 Then
                    retVal = False
                End If
            End If
            OPT_CUST_INSERT_EDIT = retVal

            retVal = True
            If g_sUsercode <> "00" Then
                If GetUserAuthority("FRMPROD_ADMIN") = 0 Then
                    retVal = False
                End If
            End If
            OPT_PROD_ADMIN = retVal

            retVal = True

            If g_sUsercode <> "00" Then
                If GetUserAuthority("FRMSLIP_SALE_B") = 0 Then
                    retVal = False
                End If
            End If
            OPT_SLIP_SALE_BASE = retVal

        Catch ex As Exception
            ' Rethrows so that Btnlogin_Click's Catch reports the failure and its Finally resets
            ' the progress bar.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sends command "999"; a reply starting with "s" has tabs and carriage returns removed and is
    ''' parsed as the data server address, which replaces g_SockIp.
    ''' </summary>
    Private Function EndDay_Check() As Boolean
        EndDay_Check = False
        Try
            Dim sData As String
            Dim sSQL As String

            sSQL = ""
            sSQL += g_sLogginID & vbTab & vbTab & "999" & vbTab & "1" & vbCr
            sData = modTransServer.SendDataToServer(sSQL)
            If Microsoft.VisualBasic.Left(sData, 1) = "s" Then
                g_SockIp = Net.IPAddress.Parse(Replace(Replace(sData.Substring(1), vbTab, ""), vbCr, ""))
                EndDay_Check = True
            Else
                EndDay_Check = False
                ' A failure clears the stored ServerIP option.
                modMain.SetOptionValue("ServerIP", "")
            End If
        Catch ex As Exception
            ' A malformed address or a send failure clears g_SockIp and reports the subscription
            ' as expired.
            g_SockIp = Nothing
            EndDay_Check = False
        End Try
    End Function

    ''' <summary>
    ''' Sends command "888" and returns the raw reply unchanged, with no status character or
    ''' carriage return removed; it returns "" on an exception.
    ''' </summary>
    Private Function LoginUserIP() As String
        Try
            Dim sData As String
            Dim sSQL As String
            Dim IPADDR As String

            sSQL = ""
            sSQL += g_sLogginID & vbTab & vbTab & "888" & vbTab & "1" & vbCr
            sData = modTransServer.SendDataToServer(sSQL)
            IPADDR = sData
            LoginUserIP = IPADDR

        Catch ex As Exception
            LoginUserIP = ""
        End Try
    End Function

    Private Function LoginDbVersion() As Integer
        Try
            Dim CurVer As Integer

            ' Val makes an empty or non-numeric version 0; any exception also returns 0.
            CurVer = Val(GetSQLScalaSvr("dbversion", "ver", "dbid = 'main'"))
            LoginDbVersion = CurVer

        Catch ex As Exception
            Return 0
        End Try

    End Function

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Toggles the on-screen input panel on and off.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim frm As FrmAppInfo
        frm = New FrmAppInfo()
        frm.ShowDialog()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If Not MyYesNoMsgBox("최신버전으로 재설치 하시겠습니까?", "재설치") Then
            Exit Sub
        End If

        Dim frm As FrmAppUpdate
        frm = New FrmAppUpdate()
        ' The login form closes only when the update dialog reports OK.
        If frm.ShowDialog() = DialogResult.OK Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every file directly under APP_Path\DBS (subfolders are not
    ''' touched) and exits; any error is shown and the app keeps running.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            Dim i As Integer
            If MyYesNoMsgBox("데이터를 초기화 합니다." & vbCrLf & "최초 설치 상태로 돌아갑니다. " & vbCrLf & "정말 초기화 하시겠습니까? ", "데이타 초기화") Then
                Dim arrstr() As String
                arrstr = System.IO.Directory.GetFiles(APP_Path & "\DBS")
                For i = 0 To arrstr.Length - 1
                    File.Delete(arrstr(i).ToString)
                Next

                MyMsgBox("삭제가 완료되었습니다. 프로그램을 다시 시작하세요.", "")
                Application.Exit()
            End If
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim frm As FrmLoginComp
        frm = New FrmLoginComp()
        ' The company login dialog can change the stored options, so the prefix and g_sLogginID
        ' are rebuilt after it returns OK.
        If frm.ShowDialog() = DialogResult.OK Then
            SetProgramGu()
        End If
    End Sub

    Private Sub BtnIntConn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnIntConn.Click
        modMain.InternetConn(False)
    End Sub

    ''' <summary>
    ''' Entries are separated by ";". For example, "a=1;ret=2;x=3" with key "ret" gives startPos 4,
    ''' endPos 9, startIdx 8 and count 1, so it returns "2"; a missing key returns "".
    ''' </summary>
    Private Function GetParmData(ByVal sParam As String, ByVal sKey As String) As String
        Dim startPos As Integer
        Dim endPos As Integer
        Dim startIdx As Integer
        Dim nCount As Integer

        startPos = sParam.IndexOf(sKey & "=")
        If startPos = -1 Then
            Return ""
        End If

        endPos = sParam.IndexOf(";", startPos + 1)
        If endPos = -1 Then
            endPos = sParam.Length
        End If

        startIdx = startPos + sKey.Length + 1
        nCount = endPos - startIdx
        Return sParam.Substring(startIdx, nCount)
    End Function

    Private Sub WebNavigate()
        Dim param As String

        param = ""
        ' The device ID and the app code "081" identify this installation to the licence service.
        param += "parm_user_mac=" + DeviceManager.GetDeviceID
        param += "&parm_app_code=081"

        Dim url As String
        url = "http://license.example/html/ProgramRegist/loginProcess.php?"
        url = url + param
        Dim request As System.Net.HttpWebRequest
        request = System.Net.WebRequest.Create(url)

        Dim response As System.Net.HttpWebResponse
        Try
            ' If the request fails, login is enabled anyway and the licence reply is not checked.
            response = request.GetResponse
        Catch ex As Exception
            Me.Btnlogin.Enabled = True
            Return
        End Try

        Dim mySr As StreamReader = New StreamReader(response.GetResponseStream())
        Dim content As String = mySr.ReadToEnd

        Dim returnVal As String
        mySr.Close()
        response.Close()
        returnVal = GetParmData(content, "ret")
        ' Only a "ret" value of "2" enables login; any other value, including a missing key, shows
        ' the licence prompt and enables the licence menu.
        Select Case returnVal
            Case "2"
                Me.Btnlogin.Enabled = True
            Case Else
                MessageBox.Show("정품인증 후 [로그인] 가능합니다." + vbCrLf + vbCrLf + "문의: 1500-0000", "정품인증 요청")
                Me.mnuLicense.Enabled = True
        End Select
    End Sub

    Private Sub mnuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicense.Click
        ' The default button is No, so an accidental confirm does not start registration.
        If MessageBox.Show("정말 정품인증 처리를 진행하시겠습니까?", "정품인증", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Dim frm As FrmAppRegist
        frm = New FrmAppRegist()
        frm.AppCode = "081"
        ' Registration uses the same app code "081" as WebNavigate.
        frm.ShowDialog()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        MessageBox.Show("장치ID: " + DeviceManager.GetDeviceID)
    End Sub

    ''' <summary>
    ''' Shows or hides both the OS and resolution selectors together.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If Not Me.CmbPicel.Visible Then
            Me.CmbPicel.Visible = True
            Me.CmbOS.Visible = True
        Else
            Me.CmbPicel.Visible = False
            Me.CmbOS.Visible = False
        End If
    End Sub
End Class
