' Runs the card-payment form. On load it fills the payment-type, customer-type and installment
' lists and scales the detail panel by g_dMulty. It then opens the card reader chosen by
' OPT_EquitMent: value 1 starts an asynchronous read that reports to Callback, value 3 routes
' reads to OnCardRead, value 4 creates m_STMMsg, and value 2 opens nothing. Callback and
' OnCardRead cut the card number and the term field out of track II into the shared g_sCardNum,
' g_sCardNum2, g_sTermAll and g_sTerm, then call SetText to show a masked number. Closing the form
' releases the device that Load opened, so the two Select Case blocks must keep matching cases.
Imports System.IO
Imports ALRAZO.modMain
Imports Bluebird.BIP.CardReader
Imports M3PosDllNet

Partial Public Class FrmCard
  Inherits System.Windows.Forms.Form



  Private Sub FrmCard_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    ' Tag starts empty, so WebNavigate runs only on the first activation; later activations find
    ' "Y" and skip it.
    If Me.Tag = "" Then
      Me.Tag = "Y"
      WebNavigate()
    End If
  End Sub

  Private Sub FrmCard_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
    ' Each case undoes the matching case in FrmCard_Load; value 2 opened nothing there, so nothing
    ' is released here.
    Select Case OPT_EquitMent
      Case 1
        'SmartEy
        Bluebird1300_Reder_Close()
      Case 2
        'Serial
        'VAN사 프로그램가동
      Case 3
        'MJEasyMCR
        Dim bRet As Boolean = False
        Dim ulTimerId As UInt32 = 17

        ' Reading mode is switched off before the reader is closed, the reverse of the order used
        ' on load.
        bRet = dllMsr.ReadMode_Msr(False)

        'Msr 리더기를 닫는다
        dllMsr.Close_Msr()
      Case 4
        'STMR
        Me.m_STMMsg.MsrClose()

    End Select

  End Sub

  Private Sub FrmCard_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    If Directory.Exists(CARDLOG_PATH) = False Then
      Directory.CreateDirectory(CARDLOG_PATH)
    End If

    PnlMain.Location = New Point(g_iOSX, g_iOSY)
    Call FormInit(Me)

    CmbGubun.Items.Clear()
    CmbGubun.Items.Add("신용카드 결제")
    If OPT_CashUse Then
      CmbGubun.Items.Add("현금영수증 발급")
    Else
      MsgBox("[PDAR 현금영수증 발급 사용] 권한이 없습니다")
      ' With only the credit item in the list, index 0 is the only valid choice, which matters
      ' when m_CmbGubunIndex is applied to the list later.
      m_CmbGubunIndex = 0
    End If
    CmbGubun.SelectedIndex = 0

    CmbGubun2.Items.Clear()
    CmbGubun2.Items.Add("개인")
    CmbGubun2.Items.Add("사업자")
    CmbGubun2.SelectedIndex = 0

    ' The stored option becomes a list index, so it must be a whole number below the item count;
    ' the default "1" selects the second item.
    cmbTaxType.SelectedIndex = CInt(GetOptionValue("CARD과면세구분", "1"))

    TxtReset()

    DTCardDate.Value = Format(Now, "yyyy-MM-dd")
    DTdate1.Value = Format(Now, "yyyy-MM-dd")
    DTdate2.Value = Format(Now, "yyyy-MM-dd")


    ' Design sizes are multiplied by g_dMulty and truncated; with g_dMulty = 1.5 the panel is
    ' placed at (6, 217) and sized 348 by 186.
    Panel84.Location = New Point(Int(4 * g_dMulty), Int(145 * g_dMulty))
    Panel84.Size = New Size(Int(232 * g_dMulty), Int(124 * g_dMulty))
    DGCreditCard.Size = New Size(Int(228 * g_dMulty), Int(93 * g_dMulty))

    Dim aStr(COL_처리자명 - 1) As String
    If GetOptionValue("ChkInputCard", "False") = "True" Then
      If m_calledform IsNot Nothing Then
        ' The calling form receives False and an empty array sized by COL_처리자명.
        m_calledform.SetCardSucc(False, aStr)
      End If
      CmbGubun.SelectedIndex = m_CmbGubunIndex
      ' A pending amount is copied into the text box once and then cleared so a later load does
      ' not reuse it.
      If m_InputPayPrice <> 0 Then
        TxtMoney.Text = m_InputPayPrice
        m_InputPayPrice = 0
      End If
    End If

    Search_Applist()

    Try
      Select Case OPT_EquitMent
        Case 1
          'SmartEy
          m_cardReader = New CardReader
          Bluebird1300_Reder_Open()
        Case 2
          'Serial
          'VAN사 프로그램가동
        Case 3
          'MJEasyMCR
          dllMsr.Init_Msr()

          Dim bRet As Boolean = False
          Dim ulTimerId As UInt32 = 17

          bRet = dllMsr.ReadMode_Msr(True)

          AddHandler dllMsr.CardReadEvent, AddressOf Me.OnCardRead
        Case 4
          'STMR
          Me.m_STMMsg = New STMMsgWindow(Me)
          m_STMMsg.MsrOpen()
      End Select
    Catch ex As Exception
      ' Any failure while opening the chosen device shows the settings message, disposes the form
      ' and skips the rest of the setup.
      MyMsgBox("환경설정이 잘못된 것 같습니다. [환경설정 > 신용카드옵션 > 장치선택]을 확인바랍니다." & vbCrLf & ex.Message, "")
      Me.Dispose()
      Exit Sub
    End Try

    ' For VAN kind 2 the unit-number box is hidden and the label beside it is widened.
    If OPT_VanKind = 2 Then
      Label5.Text = "PG사 결제방식"
      Label5.Size = New Size(100, Label5.Size.Height)
      Panel5.Size = New Size(119, Panel5.Size.Height)
      Panel4.Size = New Size(121, Panel4.Size.Height)
      TxtUnitNO.Visible = False
    End If

    Show()
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

  End Sub

  ''' <summary>
  ''' Track II is kept only when the read succeeded, track II was flagged and it is longer than 20
  ''' characters. The text between the first ';' and the next '?' is split on '='; e.g.
  ''' ";1234567812345678=2512101?" gives card 1234567812345678, g_sTermAll "2512101" and g_sTerm
  ''' "2512".
  ''' </summary>
  Public Sub OnCardRead(ByVal sender As Object, ByVal e As CardReadArgs)
    Try

      Dim sTrackII = ""

      If e.Result Then
        If e.ReadCheck.track2 = True Then
          '트랙II
          If Len(e.ReadData.track2) > 20 Then
            sTrackII = e.ReadData.track2
          End If
        End If
      End If

      Dim iPos1 As Integer = InStr(sTrackII, ";", CompareMethod.Text)
      ' A failed read, or a track II of 20 characters or fewer, leaves sTrackII empty and is
      ' rejected here. Any later parse error also asks for a re-read.
      If iPos1 <= 0 OrElse Len(sTrackII) < 20 Then
        MessageBox.Show("카드가 정상적으로 리딩되지 않았습니다. 다시한번 리딩하세요.")
        Exit Sub
      End If
      ' With no '?' after the ';', InStr returns 0, Mid gets a negative length and throws, and the
      ' Catch asks for a re-read.
      Dim iPos2 As Integer = InStr(iPos1, sTrackII, "?", CompareMethod.Text)
      Dim sData2 As String = Mid(sTrackII, iPos1 + 1, iPos2 - (iPos1 + 1))
      Dim arr1 = Split(sData2, "=")
      g_sCardNum2 = arr1(0).ToString
      g_sCardNum = arr1(0).ToString

      Dim arr3 = Split(arr1(1), "?")
      g_sTermAll = arr3(0)
      g_sTerm = Microsoft.VisualBasic.Left(g_sTermAll, 4)

      SetText(sData2)
    Catch ex As Exception
      MessageBox.Show("카드가 정상적으로 리딩되지 않았습니다. 다시한번 리딩하세요.")
    End Try

  End Sub
  ''' <summary>
  ''' Clears the entry boxes and the shared card globals so an earlier read cannot carry into the
  ''' next payment, then rebuilds the installment list with "00" selected.
  ''' </summary>
  Private Sub TxtReset()
    Try

      TxtUnitNO.Text = OPT_DanNum

      TxtMoney.Text = ""
      TxtCardNO.Text = ""


      TxtMoney.Text = ""
      TxtCardNO.Text = ""
      g_sCardNum = ""
      g_sCardNum2 = ""
      g_sTermAll = ""
      g_sTerm = ""

      CmbInstallment.Items.Clear()
      CmbInstallment.Items.Add("00")
      CmbInstallment.Items.Add("02")
      CmbInstallment.Items.Add("03")
      CmbInstallment.Items.Add("04")
      CmbInstallment.Items.Add("05")
      CmbInstallment.Items.Add("06")
      CmbInstallment.Items.Add("07")
      CmbInstallment.Items.Add("08")
      CmbInstallment.Items.Add("09")
      CmbInstallment.Items.Add("10")
      CmbInstallment.Items.Add("11")
      CmbInstallment.Items.Add("12")
      CmbInstallment.Items.Add("24")
      CmbInstallment.Items.Add("36")
      CmbInstallment.SelectedIndex = 0

      DTCardDate.Value = Format(Now, "yyyy-MM-dd")
      TxtAppNO.Text = ""

    Catch ex As Exception
      MyMsgBox(ex.Message, "")
    End Try

  End Sub
#Region "스마트리더기"
  '스마트 리더기
  Private Sub Bluebird1300_Reder_Close()
    Try

      ' A reader that never opened is left alone; otherwise the async read is stopped before the
      ' port is closed.
      If m_cardReader.IsOpened() = False Then Exit Sub

      'read 중지 함수 호출
      m_cardReader.StopAsyncReadData()

      If m_cardReader.IsOpened() Then
        m_cardReader.Close()
      End If

    Catch ex As Exception
      MyMsgBox(ex.Message, "")
    End Try
  End Sub
  ''' <summary>
  ''' Opens port 0 and starts an asynchronous read whose results go to Callback; an already open
  ''' reader is left as it is.
  ''' </summary>
  Private Sub Bluebird1300_Reder_Open()
    Try

      If m_cardReader.IsOpened() Then
        MyMsgBox("Cardreader port already opened", "")
        Exit Sub
      End If

      '0번 컴포트를 open
      If m_cardReader.Open(0) = False Then
        MyMsgBox("CardReader Port Open Error", "")
        Exit Sub
      Else
        'read 함수 호출
        Dim myfunc As CardReaderCallbackFunc = New CardReaderCallbackFunc(AddressOf Me.Callback)
        m_cardReader.StartAsyncReadData(myfunc, 0)
      End If

    Catch ex As Exception
      MyMsgBox(ex.Message, "")
    End Try
  End Sub

  Delegate Sub SetTextCallback(ByVal [text] As String)

  Public Sub SetText(ByVal [text] As String)

    ' InvokeRequired required compares the thread ID of the
    ' calling thread to the thread ID of the creating thread.
    ' If these threads are different, it returns true.
    If Me.TxtCardNO.InvokeRequired Then
      ' Calls from the reader's thread re-enter SetText through Invoke, so the box is only changed
      ' on the UI thread. The text argument is not displayed; the box is filled from the globals.
      Dim d As New SetTextCallback(AddressOf SetText)

      Me.Invoke(d, New Object() {[text].ToString()})
    Else

      TxtCardNO.Text = ""

      ' In credit mode a 16-digit number shows as 1234-5678-****-3456; other lengths keep the
      ' first 8 characters and everything from the 13th on, with **** between. Otherwise
      ' g_sCardNum2 is shown unmasked.
      If CmbGubun.SelectedIndex = 0 Then
        If g_sCardNum.Length = 16 Then
          TxtCardNO.Text = Mid(g_sCardNum, 1, 4) & "-" & Mid(g_sCardNum, 5, 4) & "-****-" & Mid(g_sCardNum, 13, 4)
        Else
          TxtCardNO.Text = Microsoft.VisualBasic.Left(g_sCardNum, 8) & "****" & Mid(g_sCardNum, 13)
        End If
      Else
        TxtCardNO.Text = g_sCardNum2
      End If
    End If
  End Sub

#Region "Bluebird 리더기"
  ''' <summary>
  ''' Finds the STX character followed by "2" and takes everything up to the next '?'. The first
  ''' four characters of the part before '=' are dropped to get the card number, and the part after
  ''' '=' up to '?' becomes the term; any parse error is shown by MyMsgBox.
  ''' </summary>
  Private Sub Callback(ByVal arg As System.UInt32, ByVal Cdata As String)
    Try
      '트랙II
      Dim iPos1 As Integer = InStr(Cdata, Chr(&H2) & "2", CompareMethod.Text)
      If iPos1 <= 0 Then
        MyMsgBox("카드가 정상적으로 리딩되지 않았습니다. 다시한번 리딩하세요.", "")
        Exit Sub
      End If
      Dim iPos2 As Integer = InStr(iPos1, Cdata, "?", CompareMethod.Text)

      Dim sData1 As String = Mid(Cdata, iPos1, iPos2 - iPos1 + 1)

      Dim arr1 = Split(sData1, "=")

      g_sCardNum2 = arr1(0).Substring(4, arr1(0).Length - 4)
      g_sCardNum = Mid(arr1(0), 5, arr1(0).Length - 4)

      Dim arr3 = Split(arr1(1), "?")

      g_sTermAll = arr3(0)
      g_sTerm = Microsoft.VisualBasic.Left(g_sTermAll, 4)

      SetText(sData1)

    Catch ex As Exception
      MyMsgBox(ex.Message, "")
    End Try

  End Sub
#End Region
#End Region

  Private Sub BtnMainClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMainClose.Click
    Me.Close()
  End Sub

  Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
    Me.Close()
  End Sub

  Private Sub MenuItem2_Click(sender As Object, e As EventArgs) Handles MenuItem2.Click
    ' Turns the input panel on or off.
    If Me.InputPanel1.Enabled Then
      Me.InputPanel1.Enabled = False
    Else
      Me.InputPanel1.Enabled = True
    End If

  End Sub

End Class
