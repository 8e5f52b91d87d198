' Declares the control fields of an inventory-movement form for Windows CE, together with two sets
' of grid column positions, a table name string, quantity fields and a row counter. The
' constructor calls InitializeComponent to create the controls. Dispose releases the designer's
' component container before handing off to the base form. Every WithEvents control field stays
' Nothing until the constructor has run InitializeComponent, so no handler or helper should touch
' a control earlier.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlSilsaMain As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents DGStore As System.Windows.Forms.DataGrid
    Friend WithEvents ChkStoreAutSave As System.Windows.Forms.CheckBox
    Friend WithEvents btnStoreSave As System.Windows.Forms.Button
    Friend WithEvents btnStoreMinus As System.Windows.Forms.Button
    Friend WithEvents btnStorePlus As System.Windows.Forms.Button
    Friend WithEvents txtStoreNum As System.Windows.Forms.TextBox
    Friend WithEvents txtStoreProCode As System.Windows.Forms.TextBox
    Friend WithEvents btnStoreProSel As System.Windows.Forms.Button
    Friend WithEvents txtStorePro As System.Windows.Forms.TextBox
    Friend WithEvents CmbCulOffice As System.Windows.Forms.ComboBox
    Friend WithEvents BtnTxtClear3 As System.Windows.Forms.Button
    Friend WithEvents LabStoreAutSave As System.Windows.Forms.Label
    Friend WithEvents CmbIpStore As System.Windows.Forms.ComboBox
    Friend WithEvents CmbIpOffice As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCulStore As System.Windows.Forms.ComboBox
    Friend WithEvents pnlProductStore As System.Windows.Forms.Panel
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents DGProductStore As System.Windows.Forms.DataGrid
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnPcloseStore As System.Windows.Forms.Button
    Friend WithEvents PnlSave As System.Windows.Forms.Panel
    Friend WithEvents PicSave As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' The soft input panel comes from the Windows CE forms library, so this form only builds
    ''' against that platform's framework.
    ''' </summary>
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents ChkAll As System.Windows.Forms.CheckBox
    Friend WithEvents BtnPrint As System.Windows.Forms.Button
    Friend WithEvents PnlSelect As System.Windows.Forms.Panel
    Friend WithEvents PicSelect As System.Windows.Forms.PictureBox
    Friend WithEvents TxtBoxQnt As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents CmbProdSel As System.Windows.Forms.ComboBox
    Friend WithEvents menuSaveGrid As System.Windows.Forms.MenuItem
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DTPstore As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' These five positions, 0 through 4, form one column layout. The COL_M group below starts
    ''' again at 0, so the same number names different columns in each layout, and a constant from
    ''' one group must not be used on the other's grid.
    ''' </summary>
    Private Const COL_코드 As Integer = 0
    Private Const COL_상품명 As Integer = 1
    Private Const COL_규격 As Integer = 2
    Private Const COL_매입단가 As Integer = 3
    Private Const COL_매출단가 As Integer = 4

    ''' <summary>
    ''' Thirteen positions, 0 through 12, for the second layout. Inserting or reordering a column
    ''' means renumbering every later constant so the indices stay consecutive and unique.
    ''' </summary>
    Private Const COL_M처리일자 As Integer = 0
    Private Const COL_M상품명 As Integer = 1
    Private Const COL_M규격 As Integer = 2
    Private Const COL_M박스 As Integer = 3
    Private Const COL_M낱개 As Integer = 4
    Private Const COL_M수량 As Integer = 5
    Private Const COL_M출사업장 As Integer = 6
    Private Const COL_M출창고 As Integer = 7
    Private Const COL_M입사업장 As Integer = 8
    Private Const COL_M입창고 As Integer = 9
    Private Const COL_M처리자 As Integer = 10
    Private Const COL_M코드 As Integer = 11
    Private Const COL_M상품코드 As Integer = 12

    ''' <summary>
    ''' This is an instance field, not a Const, so code in the class can reassign it. It starts as
    ''' "invn_move".
    ''' </summary>
    Private TBL_NAME As String = "invn_move"

    ''' <summary>
    ''' These Doubles have no initializer, so each starts at 0 for every new form instance.
    ''' </summary>
    Private g_pBoxQut As Double
    Private g_pPiceQut As Double
    Private g_pQut As Double

    ''' <summary>
    ''' Starts at 0, with the same per-instance lifetime as the quantity fields.
    ''' </summary>
    Private m_RowCount As Int32

    ''' <summary>
    ''' InitializeComponent has to run first, because it creates every control that the WithEvents
    ''' fields refer to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer created no container-owned components, and the
        ' check avoids a null dereference. Contained components are released only when disposing
        ' is True, meaning an explicit Dispose call rather than finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources and child controls are
        ' released even when components was Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
