' Main menu screen of a handheld app. It opens the other screens from menu items and picture
' buttons, and it keeps one instance per screen through m_FormList, FindOpenedForm and OccurEvent.
' On load it reads server and local options to enable menus and flags, opens the printer or card
' reader that matches OPT_iPDAKind, and starts the connection-check timer. On close it releases
' that device and ends the application. It implements IATPrint so the printer library can pass
' swiped card tracks, which go to the visible FrmCard; for device kind 3 a nested MessageWindow
' forwards printer window messages to OnPrinterMessage.
Imports System.Data.SqlServerCe
Imports System.Threading
Imports Microsoft.WindowsCE.Forms
Imports PrinterDLL_Net
Imports PicturePad
Public Class FrmMain

    Implements PrinterDLL_Net.IATPrint

    ''' <summary>
    ''' Hidden message-only window whose handle is given to the kind 3 printer in SetMC8800pPrtOpen.
    ''' Messages it receives reach managed code here. SetOwnerForm must be called before any message
    ''' arrives, because WndProc dereferences msgform.
    ''' </summary>
    Public Class MsgWindow
        Inherits MessageWindow
        Dim msgform As FrmMain

        Public Sub SetOwnerForm(ByVal msgform As FrmMain)
            Me.msgform = msgform
        End Sub

        Protected Overrides Sub WndProc(ByRef msg As Microsoft.WindowsCE.Forms.Message)
            Select Case msg.Msg
                ' Only message id 1114 is forwarded, with WParam and LParam narrowed to Int32.
                ' Every message, forwarded or not, still goes to the base WndProc.
                Case 1114
                    msgform.OnPrinterMessage(msg.WParam.ToInt32(), msg.LParam.ToInt32())
            End Select
            MyBase.WndProc(msg)
        End Sub
    End Class ' end of MsgWindow class

    ''' <summary>
    ''' Created only in FrmMain_Load for device kind 3; it stays Nothing for every other kind.
    ''' </summary>
    Private MsgWin As MsgWindow

    ''' <summary>
    ''' Screens opened through the tracked menu paths. An entry is added before Show and removed by
    ''' OccurEvent when that form starts closing, so the list holds only forms that are still open.
    ''' </summary>
    Private m_FormList As List(Of Form) = New List(Of Form)

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        'InitializeComponent() 调用之后添加任何初始化

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If g_bSending Then Exit Sub

        ' A TimeSpan tick is 100 ns, so 200,000,000 ticks is 20 seconds. The connection test runs
        ' only when more than 20 seconds have passed since g_dtLastServerChk, and never while
        ' g_bSending is set.
        Dim timDiff As TimeSpan = Now.Subtract(g_dtLastServerChk)
        If timDiff.Ticks <= 200000000 Then Exit Sub
        Internet_TEST()

    End Sub

    ''' <summary>
    ''' Called by the printer library with the magnetic stripe tracks. Only track 2 is used, and
    ''' only while a FrmCard is on screen (the one the menus opened); swipes at any other time are
    ''' dropped before the beep.
    ''' </summary>
    Public Sub GetMSRData(ByVal MSR1 As String, ByVal MSR2 As String, ByVal MSR3 As String, ByVal MSRJIS4 As String) Implements PrinterDLL_Net.IATPrint.GetMSRData
        Dim arrMSR2(), srMSR2 As String
        Dim FrmCard As FrmCard = Nothing
        ' Any visible FrmCard qualifies. If several are visible, the last one in
        ' Application.OpenForms wins. FrmCard is not kept in m_FormList, so OpenForms is the only
        ' way to find it.
        For Each frm As Form In Application.OpenForms
            If TypeOf frm Is FrmCard AndAlso frm.Visible Then FrmCard = frm
        Next

        If FrmCard Is Nothing Then Exit Sub

        srMSR2 = MSR2
        Beep()
        ' A blank track, or one shorter than 16 characters after trimming, is rejected with a
        ' "card not read properly, swipe again" message, and no field of FrmCard is changed.
        If Trim(srMSR2) = "" Or Len(Trim(srMSR2)) < 16 Then
            MyMsgBox("신용카드가 정상적으로 읽히지 않았습니다. 다시한번 읽혀주세요", "")
            Exit Sub
        End If

        ' Track 2 is split at "=": the part before becomes the card number and the part after
        ' holds the term data. For "1234567890123456=2512999", g_sCardNum is "1234567890123456",
        ' g_sTermAll is "2512999" and g_sTerm is "2512". Any text after a second "=" is ignored.
        arrMSR2 = Split(srMSR2, "=")
        If UBound(arrMSR2) < 1 Then
            MyMsgBox("신용카드가 정상적으로 읽히지 않았습니다. 다시한번 읽혀주세요", "")
            Exit Sub
        End If

        FrmCard.g_sCardNum2 = arrMSR2(0).ToString
        FrmCard.g_sCardNum = arrMSR2(0).ToString
        FrmCard.g_sTermAll = arrMSR2(1).ToString
        FrmCard.g_sTerm = Microsoft.VisualBasic.Left(FrmCard.g_sTermAll, 4)
        FrmCard.SetText(FrmCard.g_sCardNum)

    End Sub

    ''' <summary>
    ''' Device kind 2 closes the printer object created in Load, and kind 3 closes both the printer
    ''' and the stripe reader; other kinds close nothing. Application.Exit is called on both the
    ''' normal and the exception path, so a device error on close still ends the program.
    ''' </summary>
    Private Sub FrmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try

            Cursor.Current = Cursors.WaitCursor

            Select Case OPT_iPDAKind
                Case 2
                    If print.Printer_Close() = False Then MyMsgBox("AT970 Print Close Error!!!", "")
                Case 3
                    dllPrinter.Close_Printer()
                    dllMsr.Close_Msr()
            End Select

            Cursor.Current = Cursors.Default

            Application.Exit()

        Catch ex As Exception
            Application.Exit()
        End Try

    End Sub


    Private Sub Options_back()
    End Sub

    Private Sub Refresh_Options()

    End Sub

    ''' <summary>
    ''' Fills DG1 from the local options table and returns the row count. It returns 0 when the
    ''' reader could not be opened (after showing a message) or when anything throws. The Finally
    ''' block closes the reader before its connection.
    ''' </summary>
    Private Function Load_Options(ByRef DG1 As DataGrid) As Integer
        Dim sSQL As String
        Dim sqlConnLocal As SqlCeConnection = Nothing
        Dim tbl As New DataTable("options")
        Dim sqlReader As SqlCeDataReader = Nothing
        Dim iRtn As Integer
        Try
            sSQL = ""
            sSQL = sSQL & "SELECT code, detail "
            sSQL = sSQL & " FROM options "
            GetSQLReaderLocal(sqlConnLocal, sSQL, sqlReader)
            If sqlReader Is Nothing = False Then
                ' The column names must match the "code" and "detail" mapping names in
                ' CreateStyleOptions, and the table name "options" must match the style's
                ' MappingName, or the grid falls back to its default layout.
                tbl.Columns.Add(New DataColumn("code", GetType(String)))
                tbl.Columns.Add(New DataColumn("detail", GetType(String)))
                MakeDbGrid_Local(DG1, tbl, sqlReader)
                CreateStyleOptions(DG1)
                iRtn = tbl.Rows.Count
            Else
                MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
                iRtn = 0
            End If
        Catch ex As Exception
            iRtn = 0
        Finally
            If sqlReader IsNot Nothing Then sqlReader.Close()
            If sqlConnLocal IsNot Nothing Then sqlConnLocal.Close()
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Builds a single table style with two text columns and replaces any existing styles on DG1.
    ''' Each width is 100 scaled by g_dMulty and truncated by Int; for example, g_dMulty 1.5 gives
    ''' 150 and 1.25 gives 125.
    ''' </summary>
    Private Sub CreateStyleOptions(ByRef DG1 As DataGrid)
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "options"
        Dim column1 As New DataGridTextBoxColumn
        column1.HeaderText = "code"
        column1.MappingName = "code"
        column1.Width = Int(100 * g_dMulty)
        column1.NullText = ""
        Dim column2 As New DataGridTextBoxColumn
        column2.HeaderText = "detail"
        column2.MappingName = "detail"
        column2.Width = Int(100 * g_dMulty)
        column2.NullText = ""

        ts1.GridColumnStyles.Add(column1)
        ts1.GridColumnStyles.Add(column2)

        DG1.TableStyles.Clear()
        DG1.TableStyles.Add(ts1)
    End Sub


    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Places the main panel at the global screen offset before FormInit adjusts the form.
            PnlMain.Location = New Point(g_iOSX, g_iOSY)
            FormInit(Me)

            Me.labVer3.Text = g_sVersion
            Me.TxtUser.Text = g_sUsername
            Me.TxtConTime.Text = g_sOname

            ' Only the last two characters of the socket address text are shown, after a fixed
            ' masked prefix.
            Me.TxtLoginTime.Text = "xxx.xxx.xxx." & Microsoft.VisualBasic.Right(g_SockIp.ToString, 2)

            ' Each of these menu items is enabled only when the server option holds its exact code
            ' value; the default "0" leaves it disabled. OPT_PC_bSepBigo follows the same pattern.
            If GetOptValSvr("PDA자동주문", "0") = "7607" Then
                MenuItem19.Enabled = True
            Else
                MenuItem19.Enabled = False
            End If

            If GetOptValSvr("PDA핸드스캐너", "0") = "8907" Then
                MenuItem20.Enabled = True
            Else
                MenuItem20.Enabled = False
            End If
            OPT_PC_bSepBigo = (GetOptValSvr("특별단가비고", "0") = "6529")

            ' For any user code other than "00", when the server says the user's store is fixed,
            ' that store's code and list index are written to local options. This happens before
            ' Option_Check and Option_Value run.
            If (g_sUsercode <> "00") And (GetOptValSvr("사용자기본창고고정", "0") = "1") Then
                Dim iStoreCode As Integer

                iStoreCode = GetUserStoreCode()
                SetOptionValue("MyStoreCode", iStoreCode)
                SetOptionValue("MyStore", GetUserStoreIndex(iStoreCode))
            End If

            Option_Check()
            Option_Value()

            ' Only kinds 2 and 3 open a device. MenuItem21 and FrmMain_Closed use `print`, which
            ' exists only after the kind 2 branch has run.
            Select Case OPT_iPDAKind
                Case 2
                    print = New Printer(Me)
                    ' The printer is powered on only if it reports as off. A failed open shows a
                    ' message but does not stop loading.
                    If print.PrnDef_PowerGet() = False Then
                        print.PrnDef_PowerSet(True)
                    End If
                    Dim Ret As Boolean = print.PrnDef_OpenEx
                    If Ret = False Then MyMsgBox("Open Fail", "")

                    print.ActivatedForm = Me
                Case 3
                    dllPrinter = New M3PosDllNet.M3PosPrinterNet
                    dllMsr = New M3PosDllNet.M3PosMsrNet
                    ' MsgWin must exist and know its owner before SetMC8800pPrtOpen, which reads
                    ' MsgWin.Hwnd.
                    Me.MsgWin = New MsgWindow()
                    Me.MsgWin.SetOwnerForm(Me)
                    SetMC8800pPrtOpen()

            End Select

            ' The option flags are compared as the strings "True". The timer interval is taken
            ' from options, and the label colour marks that the periodic check is on.
            If OPT_chkCDMACnn = "True" Then
                Timer1.Interval = OPT_CDMACnn_Interval
                Timer1.Enabled = True
                Labwww.ForeColor = System.Drawing.Color.RoyalBlue
            End If
            If OPT_chkCDMACnnOmnia = "True" Then
                CDMACnn.Connect()
            End If

            ''오픈전테스트 코드 조회 210902
            If g_sGrpID = "hillstest" Then
                ' The request is one header line (login id, user code, "002", "2", joined by tabs
                ' and ended by a carriage return) followed by the SQL text. A reply that does not
                ' start with "e" is treated as success and sets OPT_hillstest.
                Dim sSQL As String
                sSQL = ""
                sSQL = sSQL & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "2" & vbCr
                sSQL = sSQL & "SELECT hills_channel "
                sSQL = sSQL & "  FROM customer "
                sSQL = sSQL & " LIMIT 1 "
                Dim sRet As String
                sRet = SendDataToServer(sSQL)
                If sRet.Substring(0, 1) <> "e" Then
                    OPT_hillstest = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        ' This call is outside the Try, so it runs even when loading failed, and any exception it
        ' throws is not caught here.
        AddColumn("pdacard", "cardPayType", "INT DEFAULT 1 NOT NULL")
    End Sub

    ''' <summary>
    ''' Opens the kind 3 printer using the port and baud index from local options and the message
    ''' window handle. Whether printer notifications are delivered to that window is decided by the
    ''' library, not shown here; any that arrive are handled by MsgWindow.WndProc.
    ''' </summary>
    Private Sub SetMC8800pPrtOpen()
        Dim hWnd As IntPtr = Me.Handle
        Dim MsgHwnd As IntPtr = MsgWin.Hwnd

        Try
            Dim comPort As String = "COM7:"
            Dim baudRate As UInteger = CInt(57600)
            Dim savePort As String = GetOptionValue("SetPort", "1").ToString

            ' Index "0" to "9" maps to COM1 to COM10, and "10" maps to BSP2. The default option
            ' "1" gives COM2, and an index outside the list keeps COM7.
            Select Case savePort
                Case "0"
                    comPort = "COM1:"
                Case "1"
                    comPort = "COM2:"
                Case "2"
                    comPort = "COM3:"
                Case "3"
                    comPort = "COM4:"
                Case "4"
                    comPort = "COM5:"
                Case "5"
                    comPort = "COM6:"
                Case "6"
                    comPort = "COM7:"
                Case "7"
                    comPort = "COM8:"
                Case "8"
                    comPort = "COM9:"
                Case "9"
                    comPort = "COM10:"
                Case "10"
                    comPort = "BSP2:"
            End Select

            Dim savedBaud As String = GetOptionValue("BaudRate", "0").ToString

            ' Index "0" to "4" maps to 9600, 19200, 38400, 57600 and 115200. The default "0" gives
            ' 9600, and any other value keeps 57600.
            If (savedBaud = "0") Then
                baudRate = 9600
            ElseIf (savedBaud = "1") Then
                baudRate = 19200
            ElseIf (savedBaud = "2") Then
                baudRate = 38400
            ElseIf (savedBaud = "3") Then
                baudRate = 57600
            ElseIf (savedBaud = "4") Then
                baudRate = 115200
            End If

            ' On failure the library's own error text is shown. The form keeps running without a
            ' working printer.
            If (dllPrinter.Init_Printer(MsgHwnd, comPort, baudRate) = False) Then
                MsgBox(dllPrinter.Get_POSError_Printer, , Nothing)
            End If

            Return
        Catch ex As Exception
            MsgBox(ex.Message, , Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Receives the message id 1114 notifications forwarded by MsgWindow and returns 1 for every
    ''' call.
    ''' </summary>
    Public Function OnPrinterMessage(ByVal wParam As Integer, ByVal lParam As Integer) As Long

        Select Case wParam

            Case 1024
                If (lParam = 1) Then

                End If

        End Select

        Return 1

    End Function

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If MyYesNoMsgBox("프로그램을 종료 하시겠습니까?", "프로그램종료") = True Then
            Me.Close()
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Toggles the soft input panel on and off.
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each tracked menu path below follows one pattern. It builds a new instance first, because
    ''' FindOpenedForm matches by Name. If a form with that name is already open, that form is
    ''' activated and the new instance is dropped. Otherwise the new form is registered, hooked for
    ''' Closing and shown.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmInfo
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmInput
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmOption
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmTrade
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub


    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmSilsa
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub


    ''' <summary>
    ''' Checks card settings in order: a payment kind must be chosen, then a device. Kind 1 needs a
    ''' terminal number, kind 2 needs both the store and employee ids, and any other kind is
    ''' refused.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If Val(GetOptionValue("CardKind", "0")) = 0 Then
            MyMsgBox("환경설정에서 결제구분을 먼저 선택하세요", "")
            Exit Sub
        End If
        If Val(GetOptionValue("EquitMent", "0")) = 0 Then
            MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 장치를 먼저 선택하세요.", "")
            Exit Sub
        Else
            If Val(GetOptionValue("CardKind", "0")) = 1 Then
                If GetOptionValue("DanNO", "") = "" Then
                    MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 단말기 번호를 먼저 등록하세요.", "")
                    Exit Sub
                End If
            ElseIf Val(GetOptionValue("CardKind", "0")) = 2 Then
                If GetOptionValue("PGstoreName", "") = "" Or GetOptionValue("PGemployeeName", "") = "" Then
                    MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 가맹점아이디/직원아이디를 먼저 입력하세요.", "")
                    Exit Sub
                End If
            Else
                MyMsgBox("[환경설정 > 신용카드결제 옵션]에서 카드결제방식을 선택하세요.", "")
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ' FrmCard is not added to m_FormList, so each click opens another instance. GetMSRData
        ' locates it through Application.OpenForms instead.
        Dim newForm As New FrmCard
        newForm.Show()
    End Sub


    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmMove
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Cursor.Current = Cursors.WaitCursor
        ' The stock screen opens only when OPT_SHOW_INVN_REAL is set, and it is not tracked in
        ' m_FormList.
        If OPT_SHOW_INVN_REAL Then
            Dim newform As New FrmInvnReal
            newform.Show()
        Else
            MessageBox.Show("재고현황을 열람할 권한이 없습니다. PC에서 [PDAReal] 현재고 보기 설정을 참고하세요.")
        End If
    End Sub


    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmInfo
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    ''' <summary>
    ''' Each picture button swaps to its pressed image on MouseDown and back on MouseUp. The pairs
    ''' in ImageList1 are 0/1, 2/3, 4/5, 6/7, 8/9 and 10/11, normal then pressed.
    ''' </summary>
    Private Sub PictureBox2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        PictureBox2.Image = ImageList1.Images(1)
    End Sub

    Private Sub PictureBox2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp
        PictureBox2.Image = ImageList1.Images(0)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmInput
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    ''' <summary>
    ''' Compares Form.Name, not the instance, so a freshly built form matches an open one of the
    ''' same class as long as both carry the same Name. The first match is activated and True is
    ''' returned; an empty list returns False.
    ''' </summary>
    Private Function FindOpenedForm(ByVal form As Form) As Boolean
        Dim retVal As Boolean

        For Each theForm As Form In m_FormList
            If form.Name = theForm.Name Then
                retVal = True
                theForm.Activate()
                Return retVal
            End If
        Next

        retVal = False
        Return retVal
    End Function

    ''' <summary>
    ''' Runs when a tracked form starts closing. It unhooks itself and removes the form from
    ''' m_FormList, so the same screen can be opened again afterwards.
    ''' </summary>
    Private Sub OccurEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim theForm As Form = CType(sender, Form)
        RemoveHandler theForm.Closing, AddressOf OccurEvent
        m_FormList.Remove(theForm)
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        PictureBox1.Image = ImageList1.Images(3)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        PictureBox1.Image = ImageList1.Images(2)
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmTrade
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseDown
        PictureBox3.Image = ImageList1.Images(5)
    End Sub

    Private Sub PictureBox3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseUp
        PictureBox3.Image = ImageList1.Images(4)
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmMove
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseDown
        PictureBox4.Image = ImageList1.Images(7)

    End Sub


    Private Sub PictureBox4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseUp
        PictureBox4.Image = ImageList1.Images(6)

    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        If OPT_FRMRPT_INVNCHK = False Then MyMsgBox("재고실사 메뉴를 사용 할 권한이 없습니다.", "") : Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmSilsa
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox5_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseDown
        PictureBox5.Image = ImageList1.Images(9)
    End Sub

    Private Sub PictureBox5_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseUp
        PictureBox5.Image = ImageList1.Images(8)

    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmOption
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub PictureBox6_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseDown
        PictureBox6.Image = ImageList1.Images(11)

    End Sub

    Private Sub PictureBox6_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseUp
        PictureBox6.Image = ImageList1.Images(10)
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmOrder
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmOrderManage
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub


    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmBcode
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()

    End Sub

    ''' <summary>
    ''' FrmMisu is shown without tracking, so each click creates a new instance.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newform As New FrmMisu
        newform.Show()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click

        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmCardReadingTest
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()

    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New FrmRecDetail
        If FindOpenedForm(newForm) Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        m_FormList.Add(newForm)
        AddHandler newForm.Closing, AddressOf OccurEvent
        newForm.Show()
    End Sub

    Private Sub BtnIntConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIntConn.Click
        InternetConn(False)
    End Sub

    ''' <summary>
    ''' Test print for device kind 2. It relies on `print` having been created in FrmMain_Load.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Dim op0, op2, op3 As PrinterDLL_Net.Printer.TextOptions

        'Init op

        op0.bFont_A_B = 0
        op0.bEmphasized = 0
        op0.bDouble_Height = 0
        op0.bDouble_Width = 0
        op0.bUnderline = 0
        op0.nJustification = 0
        op0.nLineFeed_mm = 0

        op2.bFont_A_B = 0
        op2.bEmphasized = 0
        op2.bDouble_Height = 1
        op2.bDouble_Width = 1
        op2.bUnderline = 0
        op2.nJustification = 0
        op2.nLineFeed_mm = 0

        op3.bFont_A_B = 0
        op3.bEmphasized = 1
        op3.bDouble_Height = 0
        op3.bDouble_Width = 1
        op3.bUnderline = 0
        op3.nJustification = 0
        op3.nLineFeed_mm = 0

        ' Applies the speed and strobe values held in globals before any text is queued.
        print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

        ' Only op0 is applied, so all three lines print in the default size with no emphasis.
        print.PrnDef_TextPacketSetOptions(op0)

        print.PrnDef_TextPacketAddString("데모소프트 AT970 TEST Prt" & vbCrLf)
        print.PrnDef_TextPacketAddString("데모소프트 AT970 TEST Prt" & vbCrLf)
        print.PrnDef_TextPacketAddString("데모소프트 AT970 TEST Prt" & vbCrLf)

        ' Six extra line feeds are queued after the text, and nothing prints until TextPacketSend.
        print.PrnDef_TextPacketAddString(vbCrLf) : print.PrnDef_TextPacketAddString(vbCrLf)
        print.PrnDef_TextPacketAddString(vbCrLf) : print.PrnDef_TextPacketAddString(vbCrLf)
        print.PrnDef_TextPacketAddString(vbCrLf) : print.PrnDef_TextPacketAddString(vbCrLf)


        print.PrnDef_TextPacketSend()


        Dim errorCode As Integer

        ' Waits with an argument of 50. Return codes 1, 2 and 3 are shown as no paper, ack timeout
        ' and response timeout, and any other value shows nothing.
        errorCode = print.PrnDef_PrintAndWaitComplete(50)
        If 1 = errorCode Then
            MessageBox.Show("No Paper")
        ElseIf 2 = errorCode Then
            MessageBox.Show("Ack Timerout")
        ElseIf 3 = errorCode Then
            MessageBox.Show("Response TimeOut")
        End If


    End Sub
End Class
