Partial Module modMain
    ' modMain 의 숫자 패드 부분: 입력칸(TextBox) 또는 문자열 값을 FrmNum 으로 입력받는다.

    ''' <summary>숫자 패드 종류. 수량은 음수(-)와 [저장]을 쓸 수 있다.</summary>
    Public Enum enmNumPadType
        INPUT_TYPE_QTY = 1
        INPUT_TYPE_OTHER = 2
    End Enum

    ''' <summary>
    ''' 숫자 패드를 띄워 값을 입력받는다. obj 가 TextBox 이면 그 Text 를, 문자열이면 그 값을 고친다
    ''' (ActionNone 이면 그대로 둔다). 패드가 떠 있는 동안 g_iNumPadInFocus 는 1 이며, 호출한 곳이
    ''' 돌아온 뒤 0 으로 되돌린다 (패드가 닫히며 입력칸이 다시 포커스를 받아도 패드가 다시 뜨지 않게).
    ''' 숫자판 사용(OPT_KeyNumView)이 꺼져 있으면 입력칸은 패드 없이 바로 입력받는다 (ActionNone).
    ''' </summary>
    Public Function GotNumberTextBox(ByVal title As String, ByVal bDecimal As Boolean, ByRef obj As Object, ByVal padType As enmNumPadType) As FrmNum.ResultActions
        Dim txt As TextBox = TryCast(obj, TextBox)
        Dim sValue As String = If(txt IsNot Nothing, txt.Text, If(obj Is Nothing, "", CStr(obj)))
        Dim rtn As FrmNum.ResultActions

        If Not OPT_KeyNumView AndAlso txt IsNot Nothing Then Return FrmNum.ResultActions.ActionNone
        g_iNumPadInFocus = 1
        Using frm As New FrmNum
            rtn = frm.ShowNumPad(title, bDecimal, padType, sValue)
        End Using

        If rtn <> FrmNum.ResultActions.ActionNone Then
            If txt Is Nothing Then
                obj = sValue
            Else
                txt.Text = sValue
            End If
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' 입력칸에 포커스가 오면 숫자 패드로 값을 받는다 (소수 허용, 다른 화면의 같은 이름 함수처럼).
    ''' 패드의 [저장]은 입력칸의 Enter 와 같이 화면의 저장 버튼(BtnSave)을 누른다.
    ''' </summary>
    Public Function NumObjectGotFocus(ByVal title As String, ByRef obj As TextBox, Optional ByVal padType As enmNumPadType = enmNumPadType.INPUT_TYPE_OTHER) As FrmNum.ResultActions
        Dim rtn As FrmNum.ResultActions = GotNumberTextBox(title, True, obj, padType)
        If rtn = FrmNum.ResultActions.ActionSave AndAlso obj.FindForm IsNot Nothing Then
            Dim found As Control() = obj.FindForm.Controls.Find("BtnSave", True)
            If found.Length > 0 AndAlso TypeOf found(0) Is Button Then CType(found(0), Button).PerformClick()
        End If
        Return rtn
    End Function

End Module
