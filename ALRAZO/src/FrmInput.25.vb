Imports System.IO

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FrmSignPad 가 저장한 전자서명(\Sign.bmp)을 서버 sign_img 테이블에 올리고 그 번호(nid)를
    ''' 돌려준다. 이 번호가 m_signNID 로 판매 라인과 함께 전송된다(sale.sign_nid). 실패하면 0.
    ''' </summary>
    Private Function UpLoadSign() As Integer
        Dim sSend As String
        Dim nNID As Integer

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim bImg() As Byte = File.ReadAllBytes("\Sign.bmp")

            ' 이미지는 16진수 글(X'..')로 SQL 에 싣는다
            sSend = g_sLogginID & vbTab & g_sUsercode & vbTab & "502" & vbTab & "1" & vbCr
            sSend &= "INSERT INTO sign_img (ccode, regucode, regdate, img) VALUES ("
            sSend &= "'" & EscapeSqlText(txtCcode.Text) & "', '" & EscapeSqlText(g_sUsercode) & "', '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "'"
            sSend &= ", X'" & BitConverter.ToString(bImg).Replace("-", "") & "')"
            If SendDataToServer(sSend).StartsWith("e") = False Then
                nNID = Val(GetSQLScalaSvr("sign_img", "MAX(nid)", "regucode = '" & EscapeSqlText(g_sUsercode) & "' AND ccode = '" & EscapeSqlText(txtCcode.Text) & "'"))
            End If
        Catch ex As Exception
            nNID = 0
        Finally
            Cursor.Current = Cursors.Default
        End Try

        If nNID <= 0 Then MyMsgBox("전자서명을 서버에 저장하지 못했습니다. 다시 시도하세요.", "")
        Return nNID
    End Function

End Class
