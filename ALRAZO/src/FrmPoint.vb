''' <summary>
''' A point-editing form where the user enters saved points, used points or a saving rate, and the
''' total box is kept equal to old plus saved minus used. Focusing an input box opens number entry
''' through GotNumberTextBox, and any result other than ActionNone triggers recomputation of the
''' dependent boxes. Save copies the saved and used values into g_dSavePoint and g_dUsePoint before
''' closing, while Close leaves them unchanged.
''' </summary>
Public Class FrmPoint

    Private Sub FrmPoint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The position scales with g_dMulty, and Int truncates, so a g_dMulty of 1.5 gives (30,
        ' 75).
        Me.Location = New System.Drawing.Point(CInt(Int(20 * g_dMulty)), CInt(Int(50 * g_dMulty)))
    End Sub

    '// 닫기
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    '// 저장
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' Val reads only the leading numeric part, so empty or non-numeric text becomes 0.
        g_dSavePoint = Val(TxtSavePnt.Text)
        g_dUsePoint = Val(TxtUsePnt.Text)
        Me.Close()
    End Sub


    Private Sub TxtSavePnt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavePnt.GotFocus
        ' A value of 1 skips the handler so a nested focus event opens no second entry, and
        ' Finally resets the flag to 0 even when an error occurs.
        If g_iNumPadInFocus = 1 Then Exit Sub
        Try

            If GotNumberTextBox("적립포인트 입력", False, TxtSavePnt, enmNumPadType.INPUT_TYPE_OTHER) <> FrmNum.ResultActions.ActionNone Then
                ' For example, old 100, saved 20 and used 50 gives a total of 70.
                TxtTotalPnt.Text = CStr(Val(TxtOldPnt.Text) + Val(TxtSavePnt.Text) - Val(TxtUsePnt.Text))
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            g_iNumPadInFocus = 0
        End Try
    End Sub


    Private Sub TxtUsePnt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUsePnt.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        Try

            If GotNumberTextBox("사용포인트 입력", False, TxtUsePnt, enmNumPadType.INPUT_TYPE_OTHER) <> FrmNum.ResultActions.ActionNone Then
                TxtTotalPnt.Text = CStr(Val(TxtOldPnt.Text) + Val(TxtSavePnt.Text) - Val(TxtUsePnt.Text))
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            g_iNumPadInFocus = 0
        End Try
    End Sub


    Private Sub TxtPointPecent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPointPecent.GotFocus
        If g_iNumPadInFocus = 1 Then Exit Sub
        Try

            If GotNumberTextBox("적립율 입력", False, TxtPointPecent, enmNumPadType.INPUT_TYPE_OTHER) <> FrmNum.ResultActions.ActionNone Then
                ' Saved points are g_dRecepMoney times the rate over 100, rounded by RoundArith to
                ' 0 digits; for example, 12345 at 1 gives 123.45 before rounding.
                TxtSavePnt.Text = CStr(RoundArith(g_dRecepMoney * (Val(TxtPointPecent.Text) / 100), 0))
                TxtTotalPnt.Text = CStr(Val(TxtOldPnt.Text) + Val(TxtSavePnt.Text) - Val(TxtUsePnt.Text))
            End If


        Catch exc As Exception
            MessageBox.Show(exc.Message)

        Finally
            g_iNumPadInFocus = 0
        End Try
    End Sub

    Private Sub BtnCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCal.Click
        ' Repeats the rate calculation so the user can recompute after g_dRecepMoney or a box has
        ' changed without reopening number entry.
        TxtSavePnt.Text = CStr(RoundArith(g_dRecepMoney * (Val(TxtPointPecent.Text) / 100), 0))
        TxtTotalPnt.Text = CStr(Val(TxtOldPnt.Text) + Val(TxtSavePnt.Text) - Val(TxtUsePnt.Text))
    End Sub
End Class
