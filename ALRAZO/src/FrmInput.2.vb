' Holds the form's state fields and a constructor that, once the designer controls are built,
' swaps the two date text boxes for date pickers in the same places.
Imports System.Data.SqlTypes
Imports System.Data.SqlServerCe

Imports System.Data
Imports System.Threading
Imports System.Net.Sockets
Imports Microsoft.Win32

Imports M3PosEngineNet

Partial Public Class FrmInput
    Inherits System.Windows.Forms.Form

    Private xDataSet As DataSet = New DataSet
    Private xDataTable As DataTable = New DataTable("Trader")
    Private m_bReSend As Boolean = False
    Private m_ordno As String = ""
    Private m_oldOrdCnt As Long = 0
    Private m_bAutoSend As Boolean = False
    Private m_bGetFocused As Boolean = False
    Private m_bIsSpecialPrice As Boolean = False
    Private m_bIsCheckingAuth As Boolean = False
    Private m_CurrentIndex As Integer = 0
    Private m_AddMaxCount As Integer = 200
    Private m_sOldPrice As String = ""

#Region " Windows Form 디자이너에서 생성한 코드 "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        '초기화

        m_picker1 = New DateTimePicker
        ' Runs after InitializeComponent, which must first create txtODate; the picker copies its
        ' location and size so it fills the same spot.
        m_picker1.Location = txtODate.Location
        m_picker1.Size = txtODate.Size
        ' The picker is added before the text box is removed, because after removal the text box
        ' no longer has a parent to reach.
        txtODate.Parent.Controls.Add(m_picker1)
        txtODate.Parent.Controls.Remove(txtODate)

        m_picker2 = New DateTimePicker
        m_picker2.Location = txtPDate.Location
        m_picker2.Size = txtPDate.Size
        txtPDate.Parent.Controls.Add(m_picker2)
        txtPDate.Parent.Controls.Remove(txtPDate)

    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub



#End Region

End Class
