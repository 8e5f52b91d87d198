Imports bbpdaapi.KSNetModule
Imports System.Data.SqlServerCe
Imports System.IO
Imports Microsoft.WindowsCE.Forms
Imports System.Reflection
''' <summary>
''' Login form for the handheld client. On load it blocks a second instance through a named mutex,
''' restores the saved display layout, creates or reuses the local database, and reloads options
''' from a text file. It then shows either the member ID step or the user login panel. Login runs in
''' two steps: BtnloginSel_Click checks the member and records the product prefix, then
''' Btnlogin_Click checks expiry and versions, authenticates the user, fills global user and company
''' fields, and opens FrmMain. Every server request goes through SendDataToServer as a tab-separated
''' header line ended by a carriage return, then SQL text. ProgramGu and g_sLogginID carry the
''' prefix between the steps, and g_iOSX/g_iOSY position every panel.
''' </summary>
Public Class FrmLogin
    Dim ds As DataSet
    ''' <summary>
    ''' Product prefix ("jegocs_", "makecs_" or "makeprocs_") chosen by index 0, 1 or other. It is
    ''' prepended to the ID to form g_sLogginID, whose first six characters Btnlogin_Click branches
    ''' on.
    ''' </summary>
    Dim ProgramGu As String
    Private Declare Function GetLastError Lib "CoreDll.Dll" () As Integer
    ''' <summary>
    ''' Error code GetLastError reports when CreateMutex opened an existing named mutex instead of
    ''' creating a new one.
    ''' </summary>
    Private Const ERROR_ALREADY_EXISTS As Integer = 183
    ''' <summary>
    ''' CreateMutexW returns a nonzero handle both when it creates the mutex and when it opens an
    ''' existing one, so only GetLastError tells the two apart.
    ''' </summary>
    Private Declare Function CreateMutex Lib "CoreDll.Dll" Alias "CreateMutexW" (ByVal lpMutexAttributes As IntPtr, ByVal InitialOwner As Boolean, ByVal MutexName As String) As Integer
    Public Declare Function RequestApproval Lib "KSNET_com_lib_for_PDA.dll" (ByVal P_Addr() As Byte, ByVal P_Port As Integer, ByVal RequestMsg() As Byte, ByVal RecvMsg() As Byte, ByVal ReadTimeOut As Integer, ByVal ConnectOption As Integer, ByVal Ack_flag As Integer) As Integer
    Private assb As System.Reflection.Assembly  ' 어셈블리
    ''' <summary>
    ''' Runs the default instance of this form as the main window, so closing it ends the message
    ''' loop and the application.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(My.Forms.FrmLogin)
    End Sub


    Public Sub New()
        MyBase.New()
        '
        'Windows Form 디자이너 지원에 필요합니다.
        '
        InitializeComponent()
        '
        'InitializeComponent() 호출 뒤에 생성자 코드를 추가합니다.
        '
    End Sub

    ' 화면 해상도 변경
    Private Sub Edit_OS_Desin()
        ' Saves both combo indexes to the globals and the option store so they come back on the
        ' next start, then derives the panel offset and scale from the resolution index. For
        ' example, index 2 gives offset (0, -54) and g_dMulty 2. An index outside 0–3, such as -1
        ' while the combo is empty, matches no case and keeps the previous offset and scale.
        g_iOS = Me.CmbOS.SelectedIndex
        SetOptionValue("CmbOS", Me.CmbOS.SelectedIndex)
        g_iPicel = Me.CmbPicel.SelectedIndex
        SetOptionValue("CmbPicel", Me.CmbPicel.SelectedIndex)

        ' Only the resolution index drives the layout; the OS index is stored but does not change
        ' any value here.
        Select Case g_iPicel
            Case 0 '  WINDOWS CE 240 X 320
                g_iOSX = 0
                g_iOSY = 0
                g_dMulty = 1
            Case 1 '  POCKETPC 240 X 320
                g_iOSX = 0
                g_iOSY = -27
                g_dMulty = 1
            Case 2 '  WINDOWS MOBILE 480 X 640
                g_iOSX = 0
                g_iOSY = -54
                g_dMulty = 2
            Case 3 '  WINDOWS MOBILE 480 X 800 
                g_iOSX = 0
                g_iOSY = -67
                g_dMulty = 2.5
        End Select

        ' Load_UserLogin repeats this positioning, so the panel lands at the same offset whichever
        ' path shows it.
        Me.pnlUser.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
    End Sub
    ' 로드시 옵션정보 호출 및 로그인절차
    Private Sub FrmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays empty unless the database already exists, so a first run always ends on the member
        ' ID field.
        Dim UserCode As String = ""

        Dim X As Integer
        Dim Flag As Boolean = False
        Dim i As Integer
        Try

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ''확인용 코드 ::  중복 실행 방지 쿼림
            Dim sName As String
            Dim HaveMutex As Boolean = False
            ' The assembly name is used as the mutex name, so every launch of the same executable
            ' contends for one name.
            sName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

            ' The returned handle is neither stored nor released in this form, so the named mutex
            ' exists while this process runs and later launches find it.
            If CreateMutex(IntPtr.Zero, True, sName) <> 0 Then
                If GetLastError() = ERROR_ALREADY_EXISTS Then
                    HaveMutex = True
                End If
            End If

            If HaveMutex = True Then
                '' ** 두번째 실행되는 인스턴스에 대한 처리
                MessageBox.Show("이미 프로그램 실행중입니다.")
                Application.Exit()
            End If
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            i = Val(GetOptionValue("CmbPicel", "0"))
            X = Val(GetOptionValue("CmbOS", "0"))

            '천년경영, 제조경영
            Me.CmbProdGubun.Items.Clear()
            Me.CmbProdGubun.Items.Add("천년경영CS")
            Me.CmbProdGubun.Items.Add("제조경영CS")
            Me.CmbProdGubun.Items.Add("제조경영ProCS")
            ' The entry order matches indexes 0, 1 and 2, which BtnloginSel_Click and
            ' Load_UserLogin map to the product prefixes.
            Me.CmbProdGubun.SelectedIndex = 0


            Me.CmbOS.Items.Clear()
            Me.CmbOS.Items.Add("CE")
            Me.CmbOS.Items.Add("WM")
            Me.CmbOS.Items.Add("PPC")
            ' This raises CmbOS_SelectedIndexChanged while CmbPicel is still empty. Edit_OS_Desin
            ' then stores -1 for it and its Select Case matches nothing, and the fill below
            ' overwrites that.
            Me.CmbOS.SelectedIndex = X

            Me.CmbPicel.Items.Clear()
            Me.CmbPicel.Items.Add("240*320 CE")
            Me.CmbPicel.Items.Add("240*320")
            Me.CmbPicel.Items.Add("480*640")
            Me.CmbPicel.Items.Add("480*800")
            Me.CmbPicel.SelectedIndex = i
            ' Called explicitly after both combos are filled, so the offsets reflect the saved
            ' resolution.
            Edit_OS_Desin()

            FormInit(Me)
            Me.labVer.Text = g_sVersion.ToString
            Me.labVer2.Text = g_sVersion.ToString


            ' An existing database means an earlier session, and its stored "Login" ID decides
            ' whether to skip to the user panel. Otherwise the DBS folder, database and tables are
            ' created first, so later option reads and writes have a store.
            If System.IO.File.Exists(APP_Path + "\DBS\dbMain.sdf") = True Then
                UserCode = GetOptionValue("Login", "")
            Else
                System.IO.Directory.CreateDirectory(APP_Path + "\DBS")
                CreateDB()
                CreateTable()
            End If

            'Option.txt 파일이 존재하면 DB업데이트 해준다
            ReOptions()

            If UserCode = "" Then
                Me.txtID.Focus()
                Exit Sub
            Else
                ' Load_UserLogin sets ProgramGu from the saved option, so g_sLogginID has to be
                ' built after this call and not before.
                Load_UserLogin()    '로그인 패널 표시
                g_sLogginID = ProgramGu + UserCode
            End If

        Catch ex As Exception
            ' Any error during loading only returns focus to the ID field, and the form stays
            ' open.
            Me.txtID.Focus()
        End Try


    End Sub
    ''' <summary>
    ''' Downloads a small text file over HTTP, removes an XML declaration from it, and returns the
    ''' rest as the server address string that callers pass to IPAddress.Parse. Errors from
    ''' GetResponse occur before the Try block and propagate to the caller's own handler; only the
    ''' string step is guarded here.
    ''' </summary>
    Private Function GetInjungServerIP() As String
        Dim myHttp As System.Net.HttpWebRequest = TryCast(System.Net.WebRequest.Create("http://www.erpvendor.example/download/cs_dbip.txt"), System.Net.HttpWebRequest)
        Dim myStream As System.IO.StreamReader
        Dim myLine As String
        Dim retStr As String
        myStream = New System.IO.StreamReader(myHttp.GetResponse().GetResponseStream)
        myLine = myStream.ReadToEnd
        myStream.Close()
        retStr = ""

        Try
            ' Only this exact declaration text is removed; any other characters around the address
            ' stay in the returned string.
            myLine = myLine.Replace("<?xml version=""1.0"" encoding=""utf-8""?>", String.Empty)
            retStr = myLine.ToString
        Catch ex As Exception
            retStr = ""
            MsgBox("인증서버 IP 체크 오류")
        End Try

        Return retStr
    End Function
    '
    Private Sub ReOptions()

        ' Replaces the whole options table with the lines of Options.txt, read as "code|detail"
        ' pairs. A missing file leaves the table untouched. The DELETE runs first, so a failure
        ' partway through leaves only the rows inserted before it.
        Dim cn As SqlCeConnection = Nothing
        Dim rownum As Long
        Dim dr As SqlCeDataReader = Nothing
        Dim SQLStr As String
        Try


            'Options.txt 파일을 이용한 옵션업데이트
            If System.IO.File.Exists(APP_Path + "\Options\Options.txt") = False Then
                Exit Sub
            End If

            SQLStr = ""
            SQLStr = SQLStr + " DELETE FROM options "
            If SQLExcuteLocal(SQLStr) = False Then
                Exit Sub
            End If

            Dim objReader As StreamReader = New StreamReader(APP_Path + "\Options\Options.txt")
            Dim RowText As String
            Dim RowList() As String

            rownum = 1
            Do
                RowText = objReader.ReadLine()
                ' Reading stops at the first empty line or at end of file, because ReadLine then
                ' returns Nothing, which VB compares as equal to "".
                If RowText = "" Then
                    Exit Do
                Else
                    ' Only the first two fields are used, so "A|B|C" stores A and B. A line
                    ' without "|" has a single element, so RowList(1) throws and the Catch shows
                    ' the message.
                    RowList = Split(RowText, "|")

                    SQLStr = ""
                    SQLStr = SQLStr + " INSERT INTO options (code, detail) "
                    SQLStr = SQLStr + " VALUES ( "
                    ' Single quotes are doubled so each value stays inside its SQL string literal.
                    SQLStr = SQLStr + " '" + Replace(RowList(0).ToString, "'", "''") + "', "
                    SQLStr = SQLStr + " '" + Replace(RowList(1).ToString, "'", "''") + "' "
                    SQLStr = SQLStr + ")"
                    If SQLExcuteLocal(SQLStr) = False Then
                        MyMsgBox("저장에 실패했습니다", "")
                        Exit Sub
                    End If

                    objReader.Peek()
                    rownum += 1
                End If
            Loop
            objReader.Close()

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try

    End Sub
    ''' <summary>
    ''' Shows the second-step panel at the current layout offset and fills in the saved user ID. It
    ''' also fills the saved password when "remember" is on. It derives ProgramGu from the stored
    ''' "ProgramGu" index: 0 gives "jegocs_", 1 gives "makecs_", and any other value gives
    ''' "makeprocs_".
    ''' </summary>
    Private Sub Load_UserLogin()

        Me.pnlUser.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        Me.pnlUser.Visible = True

        Dim i As Integer
        i = Val(GetOptionValue("ProgramGu", 0))

        Me.txtUserID.Text = GetOptionValue("UserLogin", "")
        ' Assigning Checked fires chkSave_CheckStateChanged, which writes the same UserSave value
        ' back.
        Me.chkSave.Checked = IIf(GetOptionValue("UserSave", "0") = "1", True, False)
        If i = 0 Then  'jegocs
            ProgramGu = "jegocs_"
        ElseIf i = 1 Then  'makecs
            ProgramGu = "makecs_"
        Else
            ProgramGu = "makeprocs_"
        End If

        If Me.chkSave.Checked = True Then Me.txtUserPass.Text = GetOptionValue("UserPasswd", "")
        Me.txtUserID.Focus()
    End Sub
    ''' <summary>
    ''' Sends an UPDATE of local_user.pdakey for the given code through the server and returns True
    ''' only when the reply is exactly "s". The header uses g_sLogginID and g_sUsercode, so the call
    ''' depends on Btnlogin_Click having set them.
    ''' </summary>
    Function Userkey_Update(ByVal code As String, ByVal key As String) As Boolean
        Dim sendStr As String
        Dim sendStr2 As String

        sendStr = ""

        '##사용자 등록 확인
        sendStr = sendStr + "" + g_sLogginID + vbTab + g_sUsercode + vbTab + "005" + vbTab & 1 & vbCr
        sendStr = sendStr + "UPDATE local_user SET "
        sendStr = sendStr + "pdakey = '" + Replace(key, "'", "''") + "' "
        sendStr = sendStr + "WHERE code = '" + Replace(code, "'", "''") + "'"

        sendStr2 = SendDataToServer(sendStr)

        If sendStr2 = "s" Then
            Userkey_Update = True
        Else
            Userkey_Update = False
        End If
    End Function
    ' ID PW 저장 옵션
    Private Sub chkSave_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSave.CheckStateChanged
        ' Stores the "remember" choice as "1" or "0" for Load_UserLogin to read on the next start.
        SetOptionValue("UserSave", IIf(Me.chkSave.Checked = True, "1", "0"))
    End Sub

    ' 초기 로그인 버튼
    ' 로그인 체크 (서버에 아이디 패스워드 확인)
    Private Sub BtnloginSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnloginSel.Click
        Dim Option_i As Integer
        Dim sendStr As String
        Try
            ' Only the ID is required; an empty password is still sent.
            If Len(Trim(Me.txtID.Text)) = 0 Then
                MyMsgBox("아이디를 입력해 주십시요", "")
                Exit Sub
            End If
            ' The server address is resolved again on each attempt and kept in the shared
            ' g_SockIp. A malformed reply makes Parse throw, and the Catch below reports it.
            g_SockIp = System.Net.IPAddress.Parse(GetInjungServerIP())
            If g_SockIp Is Nothing Then
                MsgBox("인증서버 IP 체크 오류, 인터넷 연결을 확인 후 재시도 하세요.")
                Exit Sub
            End If

            ' Only indexes 0–2 assign values; any other index keeps the earlier ProgramGu and
            ' leaves Option_i at 0.
            Select Case Val(Me.CmbProdGubun.SelectedIndex)
                Case 0  'jegocs
                    ProgramGu = "jegocs_"
                    Option_i = 0
                Case 1  'makecs
                    ProgramGu = "makecs_"
                    Option_i = 1
                Case 2  'makeprocs
                    ProgramGu = "makeprocs_"
                    Option_i = 2
            End Select

            ' Request "001" with count "1". The two tabs in a row leave the user-code field empty,
            ' because no user code is known yet.
            sendStr = ProgramGu + Me.txtID.Text + vbTab + vbTab + "001" + vbTab + "1" + vbCr

            sendStr = sendStr + " SELECT count(*) as cnt FROM member "
            sendStr = sendStr + " WHERE Mid ='" + Replace(Me.txtID.Text, "'", "''") + "' AND Mpassword = '" + Replace(Me.txtPass.Text, "'", "''") + "' "

            ' Only the first character of the reply is checked, and "s" counts as success. An
            ' empty reply makes Substring throw, which the Catch reports.
            If SendDataToServer(sendStr).Substring(0, 1) = "s" Then
                ' Saving Login and ProgramGu lets FrmLogin_Load go straight to the user panel on
                ' the next start.
                g_sLogginID = ProgramGu + Me.txtID.Text
                SetOptionValue("Login", Me.txtID.Text)
                SetOptionValue("ProgramGu", Option_i)
                Load_UserLogin()    '로그인 패널 표시
            Else
                MyMsgBox("회원인증에 실패하였습니다.", "")
            End If

        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try
    End Sub
    ' 두번째 로그인 버튼
    Private Sub Btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlogin.Click
        ' Second login step. It resolves the address, checks expiry, shows a version notice,
        ' checks the server database version for the product, authenticates the user, copies the
        ' result into globals, saves credentials and loads permissions, then opens FrmMain. The
        ' Finally block runs after every early exit or error, hiding and resetting the progress
        ' bar.
        Dim sendArr() As String
        Dim rn As System.Random
        rn = New System.Random
        Try
            Try
                Cursor.Current = Cursors.WaitCursor
                ProgressBarLogin.Visible = True
                ProgressBarLogin.Maximum = 79

                If Len(Trim(Me.txtUserID.Text)) = 0 Then
                    MyMsgBox("회원아이디를 입력해 주십시요", "")
                    Exit Sub
                End If
                g_SockIp = System.Net.IPAddress.Parse(GetInjungServerIP())
                If g_SockIp Is Nothing Then
                    MsgBox("인증서버 IP 체크 오류, 인터넷 연결을 확인 후 재시도 하세요.")
                    Exit Sub
                End If
                ProgressBarLogin.Value += 1

                ' Runs after the address lookup because it sends through g_SockIp. On success it
                ' replaces g_SockIp with the address the server returns, and every later request
                ' in this method uses that address.
                If EndDay_Check() = False Then
                    MyMsgBox("만료기간이 지났습니다. 만료기간 확인 후 재 접속 하세요.", "")
                    Exit Sub
                End If
                ProgressBarLogin.Value += 1
                ' PDA 프로그램 최신버젼 확인

                Call UpGradeVer_Check()
                ProgressBarLogin.Value += 1

                ' Branches on the first six characters of g_sLogginID, so "makeprocs_..." yields
                ' "makepr". Each product needs a server dbversion for dbid 'main' of at least 64,
                ' 60 or 5. A lower value, or a non-numeric one (Val gives 0), stops login.
                If Microsoft.VisualBasic.Left(g_sLogginID, 6) = "jegocs" Then
                    If Val(ModDBFuncSVR.GetSQLScalaSvr("dbversion", "ver", "dbid =  'main' ")) < 64 Then
                        MyMsgBox("천년경영C/S PC용 버젼이 최신버젼이 아닙니다. PC용 프로그램을 업그레이드 후 이용 바랍니다", "")
                        Exit Sub
                    End If
                ElseIf Microsoft.VisualBasic.Left(g_sLogginID, 6) = "makecs" Then
                    If Val(ModDBFuncSVR.GetSQLScalaSvr("dbversion", "ver", "dbid =  'main' ")) < 60 Then
                        MyMsgBox("제조경영C/S PC용 버젼이 최신버젼이 아닙니다. PC용 프로그램을 업그레이드 후 이용 바랍니다", "")
                        Exit Sub
                    End If
                ElseIf Microsoft.VisualBasic.Left(g_sLogginID, 6) = "makepr" Then
                    If Val(ModDBFuncSVR.GetSQLScalaSvr("dbversion", "ver", "dbid =  'main' ")) < 5 Then
                        MyMsgBox("제조경영ProC/S PC용 버젼이 최신버젼이 아닙니다. PC용 프로그램을 업그레이드 후 이용 바랍니다", "")
                        Exit Sub
                    End If
                Else
                    MyMsgBox("비정상적인 로그인 입니다.", "")
                    Exit Sub
                End If
                ProgressBarLogin.Value += 1
                ' 회원 인증 쥐기

                Dim sendstr As String

                ' Request "002" with count "10", matching the ten columns selected below.
                sendstr = g_sLogginID + vbTab + vbTab + "002" + vbTab + "10" + vbCr

                sendstr = sendstr & " SELECT l.code ,l.ocode ,l.name ,l.hpno "
                sendstr += " ,o.compname ,o.ceoname, o.addr1, o.addr2, o.telno1, o.compsn"
                sendstr += " FROM local_user as l, office as o"
                sendstr += " WHERE o.code = l.ocode "
                ' ID and password are upper-cased before the comparison, and only users with
                ' pdause = 1 can match.
                sendstr = sendstr + " AND l.loginid ='" + Replace(UCase(Me.txtUserID.Text), "'", "''") + "' "
                sendstr = sendstr + " AND l.loginpwd ='" + Replace(UCase(Me.txtUserPass.Text), "'", "''") + "' "
                ' AND l.pdause = 1 추가
                sendstr += " AND l.pdause = 1 "


                sendstr = SendDataToServer(sendstr)
                ProgressBarLogin.Value += 1

                ' Three reply forms are handled: a leading "e" for a transfer error, a bare "s"
                ' for no matching row, and otherwise "s" followed by rows.
                If sendstr.Substring(0, 1) = "e" Then
                    MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                    Exit Sub
                ElseIf sendstr = "s" Then
                    MyMsgBox("아이디나 패스워드가 잘못 되었습니다. 확인 후 재시도 하세요.", "")
                    Exit Sub
                Else
                    Dim rs As String()
                    ' 인증성공
                    sendstr = sendstr.Substring(1)
                    If Microsoft.VisualBasic.Right(sendstr, 1) = vbCr Then
                        sendstr = Microsoft.VisualBasic.Left(sendstr, Len(sendstr) - 1)
                    End If
                    sendArr = sendstr.Split(Chr(Keys.Enter))

                    For i As Integer = 0 To sendArr.Length - 1

                        rs = sendArr(i).Split(Chr(Keys.Tab))

                        ' Split yields strings, so each IIf takes the rs value. A row with fewer
                        ' than ten columns throws, and the outer Catch reports a failed login.
                        ' With several rows, the values from the last row remain.
                        g_sUsercode = IIf(IsDBNull(rs(0)) = True, "", rs(0))
                        g_nOcode = Val(IIf(IsDBNull(rs(1)) = True, "1", rs(1)))
                        g_sUsername = IIf(IsDBNull(rs(2)) = True, "", rs(2))
                        g_sUserhp = IIf(IsDBNull(rs(3)) = True, "", rs(3))
                        g_sOname = IIf(IsDBNull(rs(4)) = True, "", rs(4))
                        ' The gg_ fields hold copies of the user and company values for use
                        ' outside this form.
                        gg_sOUernm = g_sUsername
                        gg_sOComnm = IIf(IsDBNull(rs(4)) = True, "", rs(4))   '회사명
                        gg_sOCeonm = IIf(IsDBNull(rs(5)) = True, "", rs(5))   '대표명
                        gg_sOAddr1 = IIf(IsDBNull(rs(6)) = True, "", rs(6))   '회사주소
                        gg_sOAddr2 = IIf(IsDBNull(rs(7)) = True, "", rs(7))
                        gg_sOTelno1 = IIf(IsDBNull(rs(8)) = True, "", rs(8))  '회사일반전화
                        gg_sOCompno = IIf(IsDBNull(rs(9)) = True, "", rs(9))  '사업자번호

                    Next
                End If
                ProgressBarLogin.Value += 1

                ' A user code of "e" is still treated as a failed login.
                If Trim(g_sUsercode) <> "e" Then

                    Cursor.Current = Cursors.WaitCursor

                    g_sUserId = Me.txtUserID.Text
                    SetOptionValue("UserLogin", g_sUserId)
                    ' The password is stored only while "remember" is on; otherwise it is cleared,
                    ' so the next start leaves the field empty.
                    If chkSave.Checked = True Then
                        SetOptionValue("UserPasswd", Me.txtUserPass.Text)
                    Else
                        SetOptionValue("UserPasswd", "")
                    End If
                    ProgressBarLogin.Value += 1

                    '새앱 방식 추가
                    Call PCoptSave()

                    ProgressBarLogin.Value += 1
                    ' FrmMain is shown non-modally, and this form stays open beneath it.
                    Dim objFrmMain As New FrmMain
                    objFrmMain.Show()
                Else
                    MyMsgBox("아이디나 패스워드가 잘못 되었습니다. 확인 후 재시도 하세요.", "")
                    Exit Sub
                End If

            Catch ex As Exception
                Cursor.Current = Cursors.Default

                MyMsgBox("로그인에 실패 하였습니다.", "")
                Exit Sub
            End Try
        Finally
            Cursor.Current = Cursors.Default
            ProgressBarLogin.Visible = False
            ProgressBarLogin.Value = 0
        End Try

    End Sub
    Private Function EndDay_Check() As Boolean
        ' 만료 날짜 체크
        Dim sendstr As String
        Dim rcvstr As String
        EndDay_Check = False
        Try
            sendstr = ""
            sendstr += g_sLogginID + vbTab + vbTab + "999" + vbTab + "1" + vbCr

            rcvstr = SendDataToServer(sendstr)
            If Microsoft.VisualBasic.Left(rcvstr, 1) = "s" Then
                g_SockIp = System.Net.IPAddress.Parse(Replace(Replace(rcvstr.Substring(1), vbTab, ""), vbCr, ""))
                EndDay_Check = True
            Else
                EndDay_Check = False
            End If

        Catch ex As Exception
            g_SockIp = Nothing
            EndDay_Check = False
        End Try

    End Function


    ' PC 옵션 값
    Private Sub PCoptSave()
        ' 매입단가 숨기기
        Dim menuid_buypricehide As Integer
        Dim menuid_TradeDEL As Integer
        Dim menuid_FRMSLIP_INVNMOVE As Integer
        Dim menuid_FRMSLIP_INVNMOVE_plan As Integer
        Dim menuid_Custcharge As Integer
        Try

            ' All five flags follow one pattern. The menuid is looked up in app_menu by menuname,
            ' and the flag is True only when priv_menu holds exactly one row for that menuid and
            ' user. User code "00" skips the lookups: BUYPRICEHIDE and TRADEDEL become False, and
            ' the other three become True.
            If g_sUsercode <> "00" Then
                ' A menuname with no row gives Val 0, so menuid 0 is what the priv_menu count then
                ' checks.
                menuid_buypricehide = Val(ModDBFuncSVR.GetSQLScalaSvr("app_menu", "menuid", "menuname =  'BUYPRICEHIDE' "))
                If ModDBFuncSVR.GetSQLCountSVR("priv_menu", "menuid = " & menuid_buypricehide & " AND ucode = '" & Replace(g_sUsercode, "'", "''") & "' ") = 1 Then
                    OPT_BUYPRICEHIDE = True
                Else
                    OPT_BUYPRICEHIDE = False
                End If
            Else
                OPT_BUYPRICEHIDE = False
            End If
            ProgressBarLogin.Value += 1

            If g_sUsercode <> "00" Then
                menuid_TradeDEL = Val(ModDBFuncSVR.GetSQLScalaSvr("app_menu", "menuid", "menuname =  'PDA_TRADEDEL' "))
                If ModDBFuncSVR.GetSQLCountSVR("priv_menu", "menuid = " & menuid_TradeDEL & " AND ucode = '" & Replace(g_sUsercode, "'", "''") & "' ") = 1 Then
                    OPT_TRADEDEL = True
                Else
                    OPT_TRADEDEL = False
                End If
            Else
                OPT_TRADEDEL = False
            End If
            ProgressBarLogin.Value += 1

            If g_sUsercode <> "00" Then
                menuid_FRMSLIP_INVNMOVE = Val(ModDBFuncSVR.GetSQLScalaSvr("app_menu", "menuid", "menuname =  'FRMSLIP_INVNMOVE' "))
                If ModDBFuncSVR.GetSQLCountSVR("priv_menu", "menuid = " & menuid_FRMSLIP_INVNMOVE & " AND ucode = '" & Replace(g_sUsercode, "'", "''") & "' ") = 1 Then
                    OPT_FRMSLIP_INVNMOVE = True
                Else
                    OPT_FRMSLIP_INVNMOVE = False
                End If
            Else
                OPT_FRMSLIP_INVNMOVE = True
            End If
            ProgressBarLogin.Value += 1

            If g_sUsercode <> "00" Then
                menuid_FRMSLIP_INVNMOVE_plan = Val(ModDBFuncSVR.GetSQLScalaSvr("app_menu", "menuid", "menuname =  'FRMSLIP_INVNMOVE_PLAN' "))
                If ModDBFuncSVR.GetSQLCountSVR("priv_menu", "menuid = " & menuid_FRMSLIP_INVNMOVE_plan & " AND ucode = '" & Replace(g_sUsercode, "'", "''") & "' ") = 1 Then
                    OPT_FRMSLIP_INVNMOVE_PLAN = True
                Else
                    OPT_FRMSLIP_INVNMOVE_PLAN = False
                End If
            Else
                OPT_FRMSLIP_INVNMOVE_PLAN = True
            End If
            ProgressBarLogin.Value += 1

            If g_sUsercode <> "00" Then
                menuid_Custcharge = Val(ModDBFuncSVR.GetSQLScalaSvr("app_menu", "menuid", "menuname =  'CUSTCHARGE' "))
                If ModDBFuncSVR.GetSQLCountSVR("priv_menu", "menuid = " & menuid_Custcharge & " AND ucode = '" & Replace(g_sUsercode, "'", "''") & "' ") = 1 Then
                    OPT_CUSTCHARGE = True
                Else
                    OPT_CUSTCHARGE = False
                End If
            Else
                OPT_CUSTCHARGE = True
            End If
            ProgressBarLogin.Value += 1

        Catch ex As Exception
            ' Rethrows to Btnlogin_Click, which stops the login and shows its failure message.
            Throw
        End Try

    End Sub

    ' PDA DB 버젼 체크
    Private Sub UpGradeVer_Check()
        Dim SQLstr As String
        Dim rcvStr As String
        Dim rn As System.Random
        Dim sDBVER As Long
        rn = New System.Random
        ' PDA 프로그램 최신버젼 확인
        SQLstr = g_sLogginID + vbTab + vbTab + "008" + vbTab + "5" + vbCr

        ' Request "008" with count "5". The reply, with CRs removed, is read by Val and compared
        ' with g_sDBUpGradeVer. Any difference, higher or lower, shows the reinstall notice; an
        ' error reply such as "e..." reads as 0.
        rcvStr = SendDataToServer(SQLstr)
        sDBVER = Val(Replace(rcvStr, vbCr, ""))
        If sDBVER <> g_sDBUpGradeVer Then
            MyMsgBox("PDA 프로그램이 업그레이드 되었습니다. '메뉴>>최신버젼 재설치' 메뉴를 이용하여 최신버젼을 설치하세요.", "")
        End If

    End Sub
    ' 제품정보 패널(Me.PnlImpo.Visible = False) 체크
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' Closes the product info panel opened by MenuItem4_Click.
        Me.PnlImpo.Visible = False
    End Sub
    ' 재설치
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        ' Asks first, then shows the upgrade panel and downloads the CAB into the application
        ' folder. The installer is started only when g_bInternet is True after the download.
        If MyYesNoMsgBox("최신버젼으로 재설치 하시겠습니까?", "재설치") = False Then
            Exit Sub
        End If

        Me.pnlUpgrade.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        Me.pnlUpgrade.Visible = True

        Call DownLoad("http://www.erpvendor.example/download/ALRAZO.CAB")
        If g_bInternet = True Then
            ' Waits half a second before launching the CAB, then closes this form, which ends the
            ' application because it is the main form.
            System.Threading.Thread.Sleep(500)
            System.Diagnostics.Process.Start(APP_Path + "\ALRAZO.CAB", "")
            Me.Close()
        End If
    End Sub
    ' 제품정보 팝업
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Uses the same layout offset as the other panels so it lines up with the selected
        ' resolution.
        Me.PnlImpo.Location = New System.Drawing.Point(g_iOSX, g_iOSY)
        Me.PnlImpo.Visible = True
    End Sub
    ' 폰종류 선택
    Private Sub CmbOS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbOS.SelectedIndexChanged
        ' Both combos share Edit_OS_Desin, so a change to either one saves both indexes and
        ' repositions the login panel.
        Edit_OS_Desin()
    End Sub

    Private Sub CmbPicel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPicel.SelectedIndexChanged
        Edit_OS_Desin()
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim i As Integer
        Dim DBFiles() As String
        Try
            ' 데이터 초기화
            ' 로그인 정보
            ' 회원 정보
            ' 회사 정보
            ' db 전부 삭제
            If MyYesNoMsgBox("데이터를 초기화 합니다." + vbCrLf + "최초 설치 상태로 돌아갑니다. " + vbCrLf + "정말 초기화 하시겠습니까? ", "데이타 초기화") = True Then
                ' Deletes every file directly in DBS, including dbMain.sdf, so the next start
                ' takes the create path in FrmLogin_Load. Subfolders are not touched.
                DBFiles = System.IO.Directory.GetFiles(APP_Path + "\DBS")

                For i = 0 To DBFiles.Length - 1
                    File.Delete(DBFiles(i).ToString)
                Next
                MyMsgBox("삭제가 완료되었습니다. 프로그램을 다시 시작하세요.", "")

                Application.Exit()

            End If
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
        End Try


    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Toggles the soft input panel on and off.
        If InputPanel1.Enabled Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Application.Exit()
    End Sub

    Private Sub BtnConn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConn1.Click
        InternetConn()
    End Sub
    '-- 인터넷 연결버튼
    Private Sub BtnConn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConn2.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Both arguments are the same URL. Success is reported only when g_bInternet is True
            ' afterwards, and any exception shows the failure message.
            PdaConnection("http://www.erpvendor.example/download/pdaconn.txt", "http://www.erpvendor.example/download/pdaconn.txt")

            Cursor.Current = Cursors.Default
            If g_bInternet = True Then
                MsgBox("인터넷 연결 성공")
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("인터넷 연결 실패")
        End Try
    End Sub

End Class
