''' <summary>
''' Copies the main form's icon, prefixes the caption with the project name and shows the version
''' string; OK just closes the dialog.
''' </summary>
Public Class FrmAppInfo

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Close()
    End Sub

    Private Sub FrmAppInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = FrmMain.Icon
        Text = g_sProjectName & " - " & Text
        labVer2.Text = g_sVersion
    End Sub

End Class
