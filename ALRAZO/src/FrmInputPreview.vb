' Shows a text log: AddLog moves the caret to the end and appends each message with CR LF, and the
' button closes the form.
Option Strict On
Option Explicit On 

Imports PrinterDLL
Imports bbPos

Public Class FrmInputPreview

    Public Sub AddLog(ByVal sLog As String)
        txtPreview.SelectionStart = Len(txtPreview.Text)
        txtPreview.SelectedText = sLog & Chr(13) & Chr(10)
    End Sub

    Private Sub btnPreClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreClose1.Click
        Me.Close()
    End Sub

End Class
