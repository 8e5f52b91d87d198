''' <summary>
''' Shows fourteen consonant buttons and hands the chosen one back through Result. All the buttons
''' share one handler that copies the clicked button's caption, sets DialogResult to OK and closes
''' the form.
''' </summary>
Public Class FrmChoSung

    Private m_Result As String = ""

    ''' <summary>고른 초성(버튼 글자, 거래처/상품 검색의 초성 조건과 같은 ㄱ~ㅎ). 취소하면 "".</summary>
    Public ReadOnly Property Result() As String
        Get
            Return m_Result
        End Get
    End Property

    Private Sub FrmChoSung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormInit(Me)
    End Sub

    Private Sub BtnCho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCho01.Click, BtnCho02.Click, BtnCho03.Click, BtnCho04.Click, BtnCho05.Click, BtnCho06.Click, BtnCho07.Click, BtnCho08.Click, BtnCho09.Click, BtnCho10.Click, BtnCho11.Click, BtnCho12.Click, BtnCho13.Click, BtnCho14.Click
        m_Result = CType(sender, Button).Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Cancel leaves DialogResult unset and Result empty, and FrmConsign checks only for an
        ' empty Result before it skips its search.
        m_Result = ""
        Me.Close()
    End Sub

End Class
