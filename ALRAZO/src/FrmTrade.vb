' Declares the controls of a Windows CE Windows Forms screen: date range pickers, code and name
' text boxes, a combo box, a data grid, check boxes, action buttons, a menu, a timer and the soft
' input panel. The constructor builds these controls through InitializeComponent, and Dispose
' releases them together with the components container. Named constants fix the grid's column
' positions, and a few fields hold counts and strings for the life of the form instance.
Imports System.Runtime.InteropServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTrade
    Inherits System.Windows.Forms.Form

#Region " Windows Form 디자이너에서 생성한 코드 "

    Public Sub New()
        ' The Form base must be constructed before InitializeComponent adds child controls to it.
        MyBase.New()

        '이 호출은 Windows Form 디자이너에 필요합니다.
        InitializeComponent()

    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer, where the
        ' managed objects they own may already have been finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs even when components is Nothing, so the form's own handle and child
        ' controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The main menu is not declared WithEvents, but its menu items are, so their Click events can
    ''' be bound with Handles clauses.
    ''' </summary>
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents BtnCls As System.Windows.Forms.Button
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents DGTradeSearch As System.Windows.Forms.DataGrid
    Friend WithEvents BtnTxtClear2 As System.Windows.Forms.Button
    Friend WithEvents txtCCode As System.Windows.Forms.TextBox
    Friend WithEvents btnCSearch As System.Windows.Forms.Button
    Friend WithEvents txtCName As System.Windows.Forms.TextBox
    Friend WithEvents CmbGubun As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents DTdate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents DTdate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlSelect As System.Windows.Forms.Panel
    Friend WithEvents PicSelect As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so handlers can touch controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' InputPanel is the Windows CE soft keyboard component. Its Enabled state and EnabledChanged
    ''' event let the form react when the keyboard covers part of the screen.
    ''' </summary>
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents BtnChk As System.Windows.Forms.Button
    Friend WithEvents BtnPrint As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents ChkAll As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents chkOrderClsCode As System.Windows.Forms.CheckBox

#End Region

    ''' <summary>
    ''' These are fixed column indexes into the grid's rows. Any code that reads or writes cells
    ''' must use the same positions as the table bound to the grid. Index 18 has no name here.
    ''' </summary>
    Private Const COL_선택 As Integer = 0
    Private Const COL_거래일자 As Integer = 1
    Private Const COL_상품코드 As Integer = 2
    Private Const COL_상품명 As Integer = 3
    Private Const COL_규격 As Integer = 4
    Private Const COL_박스 As Integer = 5
    Private Const COL_낱개 As Integer = 6
    Private Const COL_총수량 As Integer = 7
    Private Const COL_단가 As Integer = 8
    Private Const COL_공급가액 As Integer = 9
    Private Const COL_부가세 As Integer = 10
    Private Const COL_할인 As Integer = 11
    Private Const COL_합계 As Integer = 12
    Private Const COL_바코드 As Integer = 13
    Private Const COL_거래처코드 As Integer = 14
    Private Const COL_사업장코드 As Integer = 15
    Private Const COL_창고코드 As Integer = 16
    Private Const COL_거래번호 As Integer = 17
    Private Const COL_적재위치 As Integer = 19
    Private Const COL_거래시간 As Integer = 20
    ''' <summary>
    ''' Form-level fields keep their values between event handlers for as long as this form instance
    ''' exists.
    ''' </summary>
    Private m_RowCount As Integer
    Private m_OfficeCount As Integer
    Private m_toOCode As String
    Private m_toOCCode As String
    Private m_toOCName As String
End Class
