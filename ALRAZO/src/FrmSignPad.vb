' Collects a signature on a pad control and reports the outcome through DialogResult: OK once the
' drawing is written to \Sign.bmp, Abort when skipped. Load deletes any earlier bitmap, so a file
' present after OK comes from this session.
Option Strict Off
Option Explicit On

Public Class FrmSignPad
    Private Sub FrmSignPad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DialogResult = Windows.Forms.DialogResult.None
        Me.Location = New System.Drawing.Point(23, 90)
        ' File.Delete raises no error when the file is absent.
        System.IO.File.Delete("\Sign.bmp")
        signature1.Clear(True)
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        signature1.Clear(True)
        ' Both buttons come back on the next pad click.
        BtnSave.Enabled = False
        BtnClear.Enabled = False
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        CardPaymentLogWrite("call signature1.SaveBmpImage()")
        Me.DialogResult = Windows.Forms.DialogResult.OK
        signature1.SaveBmpImage("\Sign.bmp")
        ' Clearing must follow the save, otherwise the bitmap would be blank.
        signature1.Clear(True)
        CardPaymentLogWrite("end signature1.SaveBmpImage()")
        Me.Close()
    End Sub

    Private Sub signature1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles signature1.Click
        BtnSave.Enabled = True
        BtnClear.Enabled = True
    End Sub

    Private Sub btnSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip.Click
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        signature1.Clear(True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the caller decide whether the Abort path is offered.
    ''' </summary>
    Public Sub ShowSkipButton(ByVal bShow As Boolean)
        btnSkip.Visible = bShow
    End Sub

    Private Sub FrmSignPad_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        CardPaymentLogWrite("close FrmSignPad")
    End Sub
End Class
