' Closes the form when its close button is clicked; a second handler reuses that same close path.
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form


    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub


    Private Sub BtnClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Forwards to the first handler so both close paths behave identically.
        BtnClose_Click(sender, e)
    End Sub


End Class
