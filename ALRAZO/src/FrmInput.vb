' Declares the controls and per-instance state of a Windows CE data-entry form, alongside the
' System.Data.SqlServerCe import. The controls include an InputPanel, a main menu, combo boxes,
' text boxes, a DataGrid, buttons, panels with pictures and a timer. The form also holds price
' fields, flags, fixed column indexes and a reference to a FrmProdFind form.
Imports System.Data.SqlServerCe
Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control here is declared WithEvents, so a method of this class can attach to its
    ''' events with a Handles clause rather than AddHandler, and re-assigning the field moves those
    ''' handlers to the new control.
    ''' </summary>
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents i_cbWhere As System.Windows.Forms.ComboBox
    Friend WithEvents txtPDate As System.Windows.Forms.TextBox
    Friend WithEvents txtODate As System.Windows.Forms.TextBox
    Friend WithEvents cbDate As System.Windows.Forms.ComboBox
    Friend WithEvents lblWhere As System.Windows.Forms.Label
    Friend WithEvents DGTrade As System.Windows.Forms.DataGrid
    Friend WithEvents cbStorage As System.Windows.Forms.ComboBox
    Friend WithEvents txtCcode As System.Windows.Forms.TextBox
    Friend WithEvents txtCName As System.Windows.Forms.TextBox
    Friend WithEvents lblCname As System.Windows.Forms.Label
    Friend WithEvents txtPCode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPNorm As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabDan As System.Windows.Forms.Label
    Friend WithEvents BtnMinus As System.Windows.Forms.Button
    Friend WithEvents BtnPlus As System.Windows.Forms.Button
    Friend WithEvents BtnSend As System.Windows.Forms.Button
    Friend WithEvents BtnPnt As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnCls As System.Windows.Forms.Button
    Friend WithEvents BtnTxtClear5 As System.Windows.Forms.Button
    Friend WithEvents BtnTxtClear4 As System.Windows.Forms.Button
    Friend WithEvents BtnProduct As System.Windows.Forms.Button
    Friend WithEvents BtnCustom As System.Windows.Forms.Button
    Friend WithEvents dtPDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PnlDel As System.Windows.Forms.Panel
    Friend WithEvents PicDel As System.Windows.Forms.PictureBox
    Friend WithEvents PnlSave As System.Windows.Forms.Panel
    Friend WithEvents PicSave As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BtnBig As System.Windows.Forms.Button
    Friend WithEvents TxtPrice As System.Windows.Forms.TextBox
    Friend WithEvents btnPrice As System.Windows.Forms.Button
    Friend WithEvents TxtDC As System.Windows.Forms.TextBox
    Friend WithEvents LabDC As System.Windows.Forms.Label
    Friend WithEvents TxtBoxQnt As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents PnlSelect As System.Windows.Forms.Panel
    Friend WithEvents PicSelect As System.Windows.Forms.PictureBox
    Friend WithEvents LabDCGubun As System.Windows.Forms.Label
    Friend WithEvents CmbCusSel As System.Windows.Forms.ComboBox
    Friend WithEvents CmbProdSel As System.Windows.Forms.ComboBox
    Friend WithEvents BtnChoSel02 As System.Windows.Forms.Button
    Friend WithEvents BtnChoSel01 As System.Windows.Forms.Button
    Friend WithEvents BtnPnt2List As System.Windows.Forms.Button
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents CmbBigo As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents labelBigo As System.Windows.Forms.Label
    Friend WithEvents BtnChk As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents TxtTotQty As System.Windows.Forms.TextBox
    Friend WithEvents pnlJego As System.Windows.Forms.Panel
    Friend WithEvents lblJego As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtTotPic As System.Windows.Forms.TextBox
    Friend WithEvents txtTotBox As System.Windows.Forms.TextBox
    Friend WithEvents PnlTrade As System.Windows.Forms.Panel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu

    ''' <summary>
    ''' A Dim at class level is Private, so m_sTblnm and m_RowCount are visible only inside this
    ''' class; the string starts as Nothing and the count as 0 until code sets them.
    ''' </summary>
    Dim m_sTblnm As String
    Dim m_RowCount As Integer ' 전체 View건수Indexes

    ''' <summary>
    ''' These two pickers are plain Private fields, not WithEvents, so no Handles clause can target
    ''' them; any event on them has to be wired with AddHandler. They start as Nothing.
    ''' </summary>
    Private m_picker1 As DateTimePicker
    Private m_picker2 As DateTimePicker

    ''' <summary>
    ''' The price values and m_sSpeBigo are instance state, so a value set in one event stays in
    ''' place for later events on the same form until overwritten; the Doubles start at 0.
    ''' </summary>
    Private m_dBasicPrice As Double
    Private m_dSpePrice As Double
    Private m_dDajungPrice As Double '조달다중단가
    Private m_sSpeBigo As String

    ''' <summary>
    ''' Starts as False and stays False until some code in the class sets it.
    ''' </summary>
    Private m_bSendSuccess As Boolean





    ''' <summary>
    ''' Ten fixed column positions, 0 through 9, with no gaps; COL_E단가 = 7, for example, addresses
    ''' the eighth column. Inserting or reordering a column means shifting every constant after it,
    ''' or reads will pick up the wrong cell.
    ''' </summary>
    Private Const COL_선택 = 0
    Private Const COL_E거래처명 = 1
    Private Const COL_E상품명 = 2
    Private Const COL_E규격 = 3
    Private Const COL_E박스수량 = 4
    Private Const COL_E낱개수량 = 5
    Private Const COL_E총수량 = 6
    Private Const COL_E단가 = 7
    ''' <summary>
    ''' Each of these last two names joins two terms but has a single index, so one column position
    ''' carries both names.
    ''' </summary>
    Private Const COL_E창고코드_주문일자 = 8
    Private Const COL_E처리일자_납품예정일자 = 9

    '--------------------------------------------
    '2013.07.25 추가 (조달거래) 
    Dim m_signNID As Integer '조달 거래 품목 리스트 NID
    ''' <summary>
    ''' Holds a FrmProdFind form and is Nothing until an instance is assigned, so it must be created
    ''' before any member of it is used.
    ''' </summary>
    Dim frm As FrmProdFind
    '--------------------------------------------
    Private m_y As Integer

    ''' <summary>
    ''' Starts as Nothing, not an empty string, until assigned.
    ''' </summary>
    Dim serialCode As String

    ''' <summary>
    ''' Both Boolean flags start as False, so their behaviour stays off until code sets them.
    ''' </summary>
    Private m_bBoxHidden As Boolean '박스 수량 숨김
    Private m_bBoxPicSum As Boolean '박스수량을 개별수량에 더해서 들어간다.

End Class
