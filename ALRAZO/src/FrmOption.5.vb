' Handles the terminal-authentication part of the option form. CheckVANData builds a fixed-width
' request from the terminal and business numbers, sends it through RequestApproval2, and slices
' the reply into variables declared outside the method. ServerIPCheck can replace IP with the
' first line of a local text file after a confirmation prompt, so it must run before CheckVANData
' for that address to be used. The other handlers re-enable btnCert when either number changes or
' is reset, and switch between the VAN and PG panel layouts.
Imports System.Net.Sockets
Imports System.Text
Imports System.Runtime.InteropServices

Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form


   
    ''' <summary>
    ''' Returns True only when the reply status is O or P. An empty business number, a call result
    ''' of zero or less, any other status, or an exception all leave the result False.
    ''' </summary>
    Private Function CheckVANData() As Boolean
        ' The buffer holds 2048 bytes, but the parsing below reads only bytes 0 to 196.
        Dim rcvBuf(2047) As Byte
        CheckVANData = False


        Try
            Cursor.Current = Cursors.WaitCursor

            ' The folder is created first because its path bytes are passed to RequestApproval2.
            If System.IO.Directory.Exists(CERTLOG_PATH) = False Then
                System.IO.Directory.CreateDirectory(CERTLOG_PATH)
            End If

            Dim sBizNum As String = TxtOfficeCompNo.Text '사업번호

            ' With no business number the function returns False silently, without a message.
            If sBizNum <> "" Then ''사업자번호입력
                ' For a 10-digit business number the frame is 1+2+10+8+6+10+21+1+1 = 60
                ' characters: STX, DU, terminal number, spaces, zeros, the number without hyphens,
                ' spaces, ETX and CR. Other lengths shift the total.
                Dim Buf As String = ""
                Buf &= Chr(&H2)
                Buf &= "DU"
                ' Mid keeps at most 10 characters and PadRight fills the rest, so "12345" is sent
                ' as "12345" plus five spaces.
                Buf &= Mid(TxtDanNO.Text, 1, 10).PadRight(10)
                Buf &= " ".PadLeft(8)
                Buf &= "0".PadLeft(6, "0"c)
                Buf &= sBizNum.Replace("-", "")
                Buf &= " ".PadLeft(21)
                Buf &= Chr(&H3)
                Buf &= vbCr


                ' IP may already have been replaced by ServerIPCheck.
                Dim sIP() As Byte = System.Text.Encoding.ASCII.GetBytes(IP) '서버IP

                ' ASCII encoding turns any non-ASCII character typed into the boxes into '?' in
                ' the sent bytes.
                Dim temp2() As Byte = System.Text.Encoding.ASCII.GetBytes(Buf)

                Dim temp3() As Byte = System.Text.Encoding.ASCII.GetBytes(CERTLOG_PATH)


                '인증이 정상적으로 이루어 지지 않으면 0이하를 리턴한다..
                If RequestApproval2(temp3, sIP, 9531, 2, temp2, temp2.Length, rcvBuf, 30, 0) <= 0 Then

                    MsgBox("인증이 정상적으로 이루어 지지 않았습니다. 인터넷 연결 확인 후 재시도 하세요.")

                    Cursor.Current = Cursors.Default

                    Return False

                Else

                    ' Each field starts where the previous one ends, for example Status is the
                    ' single byte at 27, after the 6-byte field at 21. Each field is decoded with
                    ' code page 949 and trimmed of spaces.
                    STX = Encoding.GetEncoding(949).GetString(rcvBuf, 0, 1).Trim(" "c)
                    거래구분 = Encoding.GetEncoding(949).GetString(rcvBuf, 1, 2).Trim(" "c)
                    단말기번호 = Encoding.GetEncoding(949).GetString(rcvBuf, 3, 10).Trim(" "c)
                    업체정보 = Encoding.GetEncoding(949).GetString(rcvBuf, 13, 8).Trim(" "c)
                    전문번호 = Encoding.GetEncoding(949).GetString(rcvBuf, 21, 6).Trim(" "c)
                    Status = Encoding.GetEncoding(949).GetString(rcvBuf, 27, 1).Trim(" "c)
                    송신일시 = Encoding.GetEncoding(949).GetString(rcvBuf, 28, 12).Trim(" "c)
                    Message1 = Encoding.GetEncoding(949).GetString(rcvBuf, 40, 16).Trim(" "c)
                    Message2 = Encoding.GetEncoding(949).GetString(rcvBuf, 56, 16).Trim(" "c)
                    대표자명 = Encoding.GetEncoding(949).GetString(rcvBuf, 72, 10).Trim(" "c)
                    가맹점명 = Encoding.GetEncoding(949).GetString(rcvBuf, 82, 50).Trim(" "c)
                    가맹점주소 = Encoding.GetEncoding(949).GetString(rcvBuf, 132, 50).Trim(" "c)
                    대리점전화번호 = Encoding.GetEncoding(949).GetString(rcvBuf, 182, 15).Trim(" "c)

                    ' Any status other than O or P shows the reply's two message fields and keeps
                    ' the False result.
                    If Status = "O" Or Status = "P" Then

                        CheckVANData = True
                    Else
                        MessageBox.Show("인증실패 : " + Message1 + vbCrLf + Message2)
                    End If
                End If
            Else

                Cursor.Current = Cursors.Default

                ' Leaving here keeps the default False set at the start.
                Exit Function
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show("단말기인증 오류: " & ex.Message)
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The prompt defaults to No. The file's first line becomes IP only on Yes, and IP is unchanged
    ''' if the file is absent or the user declines. If the file is empty, ReadLine returns Nothing,
    ''' so IP becomes Nothing.
    ''' </summary>
    Private Sub ServerIPCheck()
        Try
            If IO.File.Exists(APP_Path + "\KSNET.txt") = True Then
                If MessageBox.Show("주의!!!" + vbCrLf + vbCrLf + "전송서버가 테스트서버 아이피 입니다." + vbCrLf + vbCrLf + "계속 진행하시겠습니까?", "테스트거래", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then


                    Dim strLine As String
                    Dim objReader As New System.IO.StreamReader(APP_Path + "\KSNET.txt")

                    strLine = objReader.ReadLine()
                    IP = strLine
                    objReader.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '사업장단위 사업자 번호를 가져오는 메소드
    Private Function GetOfficeCompSN() As String
        ' Returns "" unless the server reply starts with something other than "e". On success the
        ' first character is dropped, and the text before the first carriage return is returned.
        GetOfficeCompSN = ""  '사업자번호 
        Dim PosData() As String
        Dim retData As String
        '2012-10-18
        Dim LogindID As String = ""
        ' SQL(0) is still empty here, so the tab-separated header effectively starts with
        ' g_sLogginID and ends with "002", "2" and a carriage return, ahead of the query text.
        Dim SQL() As String = New String(4) {}
        SQL(0) = LogindID
        SQL(1) = g_sLogginID
        SQL(2) = Chr(9)
        SQL(3) = g_sUsercode
        SQL(4) = Chr(9) + "002" + Chr(9) + "2" + Chr(13)
        LogindID = String.Concat(SQL)

        LogindID += "SELECT compsn "
        LogindID += " FROM office "
        LogindID += " WHERE code = '" & g_nOcode & "' " '가맹점코드

        retData = SendDataToServer(LogindID)

        If retData.Substring(0, 1) = "e" Then
            MessageBox.Show("사업장 정보가 올바르지 않습니다.")
        Else
            retData = retData.Substring(1)
            PosData = retData.Split(Chr(13))

            GetOfficeCompSN = PosData(0) '사업자번호
        End If

    End Function

    ''' <summary>
    ''' Saves both values before clearing them. Clearing while the form is visible also fires the
    ''' TextChanged handlers, which enable btnCert as well.
    ''' </summary>
    Private Sub btnCertInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertInit.Click
        '옵션을 옵션테이블에 설정..

        SetOptionValue("DanNO", TxtDanNO.Text)

        SetOptionValue("OfficeCompNo", TxtOfficeCompNo.Text)

        ''단말기번호, 사업자번호 text박스 ""로 초기화
        TxtDanNO.Text = ""
        TxtOfficeCompNo.Text = ""


        '단말기 인증하는 버튼 enabled
        If btnCert.Enabled = False Then
            btnCert.Enabled = True
        End If


    End Sub


    Private Sub TxtDanNO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDanNO.TextChanged
        ' While the form is hidden, setting the text leaves btnCert unchanged.
        If Me.Visible = False Then
            Exit Sub
        End If

        '단말기 인증하는 버튼 enabled
        If btnCert.Enabled = False Then
            btnCert.Enabled = True
        End If

    End Sub

    Private Sub TxtOfficeCompNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOfficeCompNo.TextChanged
        If Me.Visible = False Then
            Exit Sub
        End If

        '단말기 인증하는 버튼 enabled
        If btnCert.Enabled = False Then
            btnCert.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' AutoCalc can only be checked while Use is checked, and unchecking Use also clears AutoCalc.
    ''' </summary>
    Private Sub ChkBoxUse_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBoxUse.CheckStateChanged

        If (ChkBoxUse.CheckState = System.Windows.Forms.CheckState.Checked) Then
            ChkBoxAutoCalc.Enabled = True
        Else
            ChkBoxAutoCalc.Enabled = False
            ChkBoxAutoCalc.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Index 1 shows the VAN panels. Index 2 shows the PG panels and loads the store and employee
    ''' names from the options. Any other index only moves lblBottom and leaves the panels as they
    ''' were.
    ''' </summary>
    Private Sub CmbCardKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCardKind.SelectedIndexChanged
        If CmbCardKind.SelectedIndex = 1 Then
            pnlPGMain.Visible = False
            pnlPGTitle.Visible = False
            pnlVanMain.Visible = True
            pnlVanTitle.Visible = True
            pnlEtcMain.Location = New Point(3, 302)
            pnlEtcTitle.Location = New Point(15, 296)
        ElseIf CmbCardKind.SelectedIndex = 2 Then
            pnlPGMain.Visible = True
            pnlPGTitle.Visible = True
            pnlVanMain.Visible = False
            pnlVanTitle.Visible = False

            ''pnlPGMain(PG 거래처 입력 패널)과 pnlVanMain(VAN단말인증 패널)의 위치교환
            pnlPGMain.Location = pnlVanMain.Location
            pnlPGTitle.Location = pnlVanTitle.Location
            '==================================================================

            pnlEtcMain.Location = New Point(3, 302)
            pnlEtcTitle.Location = New Point(15, 296)
            txtStoreName.Text = GetOptionValue("PGstoreName", "")
            txtEmployeeName.Text = GetOptionValue("PGemployeeName", "")
        End If
        lblBottom.Location = New Point(5, 481)

    End Sub
End Class
