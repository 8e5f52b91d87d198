''' <summary>
''' Small dialog that centers itself on the primary screen when loaded and focuses btnFocus; callers
''' set its text via SetLabelText, and btnOK closes it.
''' </summary>
Public Class FrmMessageBox

    Private Sub FrmMessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer
        Dim y As Integer
        ' "/" yields a Double, rounded when stored; a 1920-wide screen and 300-wide form give 810.
        x = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        y = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2

        Me.Location = New Point(x, y)


        btnFocus.Focus()
    End Sub

    Public Sub SetLabelText(ByVal _text As String)
        txtLabel.Text = _text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
