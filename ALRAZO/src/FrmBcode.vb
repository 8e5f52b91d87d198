''' <summary>
''' Text entered in TxtBcode goes to GetTransDate2 when Enter is pressed or BtnSend is clicked, and
''' the box is then cleared for the next entry. Failures are passed to MyMsgBox, and focus returns
''' to the box either way. Two menu items close the form and turn InputPanel1 on or off.
''' </summary>
Public Class FrmBcode

    Private Sub FrmBcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormInit(Me)
        TxtBcode.Focus()
        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SendBcode()
        Try
            ' Input that is empty or only spaces is skipped, and the box is left as it is.
            If Trim(TxtBcode.Text) = "" Then Exit Sub
            Call GetTransDate2(TxtBcode.Text)
            ' The box is cleared only after GetTransDate2 returns, so text that fails stays for
            ' another try.
            TxtBcode.Text = ""
        Catch ex As System.Exception
            Call MyMsgBox(ex.Message, "")
        Finally
            TxtBcode.Focus()
        End Try
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        Call SendBcode()
    End Sub

    Private Sub TxtBcode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBcode.KeyPress
        ' Chr(13) is the carriage return sent by the Enter key. The thread waits 500 ms before
        ' sending, which blocks the form for that time.
        If e.KeyChar = Chr(13) Then
            Threading.Thread.Sleep(500)
            Call SendBcode()
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

End Class
