' Designer-generated partial form class that holds the form's state: a DataSet and a DataTable
' named "Consign", two DateTimePicker references, price and note fields, a send-result flag, and
' fixed column indexes. The constructor builds the controls through InitializeComponent, and the
' Dispose override releases the components container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmConsign
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

#Region "변수기술"

    Dim xDataSet As New DataSet
    Dim xDataTable As New DataTable("Consign")

    Private m_sTblnm As String
    Private m_RowCount As Int32

    Private c_Storage As Integer

    Private m_picker1 As DateTimePicker
    Private m_picker2 As DateTimePicker

#End Region

    Private m_dBasicPrice As Double
    Private m_dSpePrice As Double
    Private m_dDajungPrice As Double
    Private m_sSpeBigo As String

    Private m_bSendSuccess As Boolean

    ''' <summary>
    ''' These column indexes run consecutively from 0 to 17 with no repeats, so each constant names
    ''' one distinct position.
    ''' </summary>
    Private Const COL_E거래처명 As Integer = 0
    Private Const COL_E상품명 As Integer = 1
    Private Const COL_E규격 As Integer = 2
    Private Const COL_E박스수량 As Integer = 3
    Private Const COL_E낱개수량 As Integer = 4
    Private Const COL_E총수량 As Integer = 5
    Private Const COL_E단가 As Integer = 6
    Private Const COL_E수수료 As Integer = 7
    Private Const COL_M출고사업장 As Integer = 8
    Private Const COL_E출고창고코드 As Integer = 9
    Private Const COL_M입고사업장 As Integer = 10
    Private Const COL_E입고창고코드 As Integer = 11
    Private Const COL_E거래처코드 As Integer = 12
    Private Const COL_E상품코드 As Integer = 13
    Private Const COL_E처리일자 As Integer = 14
    Private Const COL_E합계액 As Integer = 15
    Private Const COL_E비고 As Integer = 16
    Private Const COL_ETYPE As Integer = 17

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, because during finalization the
        ' managed objects it holds may already have been collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are released either way.
        MyBase.Dispose(disposing)
    End Sub

End Class
