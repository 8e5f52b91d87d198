''' <summary>
''' Collects the details of one bill note, checks that the number and face amount are filled in and
''' numeric, and sends an INSERT into billnote through SendDataToServer. The request is a
''' tab-separated header line ended by Chr(13), followed by the SQL text. m_billNo is shared state:
''' SetBillNo supplies it for Query_Data's lookup, a successful save overwrites it with the entered
''' number, and GetBillNo hands it back after the form closes.
''' </summary>
Public Class FrmInputBillInfo

    Private m_billNo As String

    Private Sub txtInprice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub FrmInputBillInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Format yields text such as "2024-05-01", which VB converts implicitly back to a Date for
        ' the pickers, so both dates start at today.
        dtpDate_issue.Value = Format(Today, "yyyy-MM-dd")
        dtpDate_expire.Value = Format(Today, "yyyy-MM-dd")

        cmbPublish_type.Items.Clear()
        cmbPublish_type.Items.Add("종이어음")
        cmbPublish_type.Items.Add("전자어음")
        cmbPublish_type.SelectedIndex = 0

        txtBillno.Focus()

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value fits inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub Query_Data()
        Dim sSendData As String
        Dim sResult As String

        sSendData = ""
        ' Header fields are login ID, user code, the request code and a count, ended by Chr(13);
        ' the SQL follows on the same string.
        sSendData = sSendData & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "5" & Chr(13)
        sSendData = sSendData & " SELECT code, amount, issuedate, expiredate, bkname, publisher, backsign, bigo, publish_type "
        sSendData = sSendData & "FROM billnote WHERE code = '" & SqlText(m_billNo) & "'"

        sResult = SendDataToServer(sSendData)

        ' A reply starting with "e" signals a transfer error; a bare "s" returns with the fields
        ' left unchanged.
        If (sResult.Substring(0, 1) = "e") Then
            MyMsgBox("전송데이타에 문제가 발생했습니다.", "")
            Exit Sub
        ElseIf sResult = "s" Then
            Exit Sub
        End If

        sResult = sResult.Substring(1)
        If Microsoft.VisualBasic.Right(sResult, 1) = Chr(13) Then
            sResult = Microsoft.VisualBasic.Left(sResult, Len(sResult) - 1)
        End If

        ' Records are split on Chr(13) and fields on tab; only the first record is read, in the
        ' SELECT column order.
        Dim aryRecords() As String = sResult.Split(Chr(13))
        Dim aryFields() As String = aryRecords(0).Split(Chr(9))

        txtBillno.Text = aryFields(0)
        txtAmount.Text = aryFields(1)
        dtpDate_issue.Value = aryFields(2)
        dtpDate_expire.Value = aryFields(3)
        txtBankName.Text = aryFields(4)
        txtPublisher.Text = aryFields(5)
        txtBackSign.Text = aryFields(6)
        txtBigo.Text = aryFields(7)
        ' Val turns a stored empty publish_type into 0, matching the save below that writes '' for
        ' index 0.
        cmbPublish_type.SelectedIndex = Val(aryFields(8))
        Exit Sub
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim sSendData As String
        Dim sResult As String

        If txtBillno.Text = "" Then
            System.Windows.Forms.MessageBox.Show("어음 번호는 필수입력 사항입니다.")
            Exit Sub
        End If

        If (txtAmount.Text = "") Then
            System.Windows.Forms.MessageBox.Show("액면가는 필수입력 사항입니다.")
            Exit Sub
        End If

        If Not IsNumeric(txtAmount.Text) Then
            System.Windows.Forms.MessageBox.Show("액면가는 숫자로 입력하십시오.")
            Exit Sub
        End If

        sSendData = ""
        sSendData = sSendData & g_sLogginID & vbTab & g_sUsercode & vbTab & "502" & vbTab & 1 & Chr(13)
        sSendData = sSendData & "INSERT INTO billnote (code, ocode, part, type, bkname, amount, publisher, issuedate, expiredate, ccode, dealdate, bigo, backsign, publish_type)"
        sSendData = sSendData & "VALUES ("
        sSendData = sSendData & "'" & SqlText(txtBillno.Text) & "'"
        sSendData = sSendData & ", " & g_nOcode
        sSendData = sSendData & ", 1"
        sSendData = sSendData & ", 1"
        sSendData = sSendData & ", '" & SqlText(txtBankName.Text) & "'"
        ' The amount is re-emitted with the invariant culture so the SQL always uses a period
        ' decimal separator, e.g. 1234.5.
        sSendData = sSendData & ", " & CDec(txtAmount.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        sSendData = sSendData & ", '" & SqlText(txtPublisher.Text) & "'"
        sSendData = sSendData & ", '" & dtpDate_issue.Text & "'"
        sSendData = sSendData & ", '" & dtpDate_expire.Text & "'"
        sSendData = sSendData & ", '" & g_sCusTomCode & "'"
        sSendData = sSendData & ", '" & Format(Today, "yyyy-MM-dd") & "'"
        sSendData = sSendData & ", '" & SqlText(txtBigo.Text) & "'"
        sSendData = sSendData & ", '" & SqlText(txtBackSign.Text) & "'"
        ' Index 0 is stored as an empty string and other indexes as their number, so index 1 is
        ' stored as 1.
        If cmbPublish_type.SelectedIndex = 0 Then
            sSendData = sSendData & ", ''"
        Else
            sSendData = sSendData & ", " & cmbPublish_type.SelectedIndex
        End If
        sSendData = sSendData & ")"

        sResult = SendDataToServer(sSendData)

        If (sResult.Substring(0, 1) = "e") Then
            MyMsgBox("저장에 실패했습니다", "")
            Exit Sub
        End If

        ' Stored before closing so the caller can read the saved number through GetBillNo.
        m_billNo = txtBillno.Text
        Me.Close()
    End Sub

    Private Sub BtnCancle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancle.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Call before Query_Data, which looks up the record by this code.
    ''' </summary>
    Public Sub SetBillNo(ByVal _billNo As String)
        m_billNo = _billNo
    End Sub

    Public Function GetBillNo()
        Return m_billNo
    End Function
End Class
