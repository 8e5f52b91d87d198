Public Class FrmCopyData_Date
    ' 선택한 매입내역을 다른 사업장으로 출고할 일자를 고른다. [확인] OK, [취소]/닫기 Cancel.

    Private Sub FrmCopyData_Date_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormInit(Me)
        Me.DateTimePicker.Value = Today
    End Sub

End Class
