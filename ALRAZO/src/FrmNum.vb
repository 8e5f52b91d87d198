Public Class FrmNum

    ''' <summary>패드를 닫은 방법: 취소(ActionNone), [적용] 값만 넣기, [저장] 값을 넣고 그 줄을 저장.</summary>
    Public Enum ResultActions
        ActionNone = 0
        ActionApply = 1
        ActionSave = 2
    End Enum

    Private m_Result As ResultActions = ResultActions.ActionNone
    Private m_bDecimal As Boolean
    Private m_bNew As Boolean = True            '처음 누른 숫자는 기존 값을 지우고 새로 쓴다
    Private Const MAX_LEN As Integer = 12

    ''' <summary>
    ''' sValue 를 보여주며 패드를 띄운다. [적용]/[저장] 이면 입력한 값을 sValue 에 돌려준다 (빈 값은 "0").
    ''' 수량(INPUT_TYPE_QTY)만 음수(-)와 [저장]을 쓸 수 있고, 소수점은 bDecimal 일 때만 쓸 수 있다.
    ''' </summary>
    Friend Function ShowNumPad(ByVal sTitle As String, ByVal bDecimal As Boolean, ByVal padType As enmNumPadType, ByRef sValue As String) As ResultActions
        LblTitle.Text = sTitle
        TxtNum.Text = sValue
        m_bDecimal = bDecimal
        BtnDot.Enabled = bDecimal
        BtnMinus.Enabled = (padType = enmNumPadType.INPUT_TYPE_QTY)
        BtnSave.Visible = (padType = enmNumPadType.INPUT_TYPE_QTY)

        Me.ShowDialog()

        If m_Result <> ResultActions.ActionNone Then sValue = TxtNum.Text
        Return m_Result
    End Function

    Private Sub FrmNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormInit(Me)
    End Sub

    Private Sub AddKey(ByVal sKey As String)
        Dim s As String = TxtNum.Text

        If sKey = "-" Then
            If Not BtnMinus.Enabled Then Exit Sub
            s = If(s.StartsWith("-"), s.Substring(1), "-" & s)      '부호만 바꾼다
        Else
            If m_bNew Then s = ""
            If sKey = "." Then
                If Not m_bDecimal OrElse s.Contains(".") Then Exit Sub
                If s = "" OrElse s = "-" Then s &= "0"
            ElseIf s = "0" OrElse s = "-0" Then
                s = s.Substring(0, s.Length - 1)                    '앞자리 0 은 뺀다
            End If
            s &= sKey
        End If

        If s.Length > MAX_LEN Then Exit Sub
        m_bNew = False
        TxtNum.Text = s
    End Sub

    Private Sub Finish(ByVal eResult As ResultActions)
        Dim s As String = TxtNum.Text
        If s.EndsWith(".") Then s = s.Substring(0, s.Length - 1)
        If s = "" OrElse s = "-" Then s = "0"
        TxtNum.Text = s
        m_Result = eResult
        Me.Close()
    End Sub

    Private Sub BtnNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn0.Click, Btn1.Click, Btn2.Click, Btn3.Click, Btn4.Click, Btn5.Click, Btn6.Click, Btn7.Click, Btn8.Click, Btn9.Click, BtnDot.Click, BtnMinus.Click
        AddKey(CType(sender, Button).Text)
    End Sub

    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        If m_bNew OrElse TxtNum.Text = "" Then
            TxtNum.Text = ""
        Else
            TxtNum.Text = TxtNum.Text.Substring(0, TxtNum.Text.Length - 1)
        End If
        m_bNew = False
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        TxtNum.Text = ""
        m_bNew = False
    End Sub

    Private Sub BtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnApply.Click
        Finish(ResultActions.ActionApply)
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Finish(ResultActions.ActionSave)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        m_Result = ResultActions.ActionNone
        Me.Close()
    End Sub

    '단말기 자판: 숫자 . - 는 입력, BackSpace 는 지움, Enter 는 적용 (엔터키 자동 저장이면 [저장]이 있는 패드는 저장), Esc 는 취소
    Private Sub FrmNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case e.KeyChar
            Case "0"c To "9"c, "."c, "-"c
                AddKey(e.KeyChar)
            Case ChrW(8)
                BtnBack_Click(sender, e)
            Case ChrW(13)
                Finish(If(OPT_KeyNumEnterSave AndAlso BtnSave.Visible, ResultActions.ActionSave, ResultActions.ActionApply))
            Case ChrW(27)
                BtnCancel_Click(sender, e)
            Case Else
                Exit Sub
        End Select
        e.Handled = True
    End Sub

    '포커스를 가진 버튼이 Enter 를 먼저 가져가 누르지 않게, 단말기 자판의 Enter 는 위 FrmNum_KeyPress 로 보낸다
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData <> Keys.Enter Then Return MyBase.ProcessDialogKey(keyData)
        FrmNum_KeyPress(Me, New KeyPressEventArgs(ChrW(13)))
        Return True
    End Function

End Class
