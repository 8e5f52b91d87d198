' Declares the controls of an options form as fields that can raise events: combo boxes, check
' boxes, text boxes, labels, panels, buttons and a horizontal scroll bar. It also exposes one
' native entry point, RequestApproval2, which sends a request byte buffer and writes its reply
' into a caller-supplied receive buffer. Option Strict Off applies to the whole partial class, so
' late-bound calls and implicit narrowing conversions compile anywhere in it. The control fields
' stay Nothing until instances are assigned to them.
Option Strict Off
Option Explicit On

Imports NDP.Van

Imports System.Math

Imports System.Runtime.InteropServices

Imports M3PosDllNet

Imports System.Data.SqlServerCe

Imports PrinterDLL_Net


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form

    'Form은 Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in this partial class subscribe through a Handles clause.
    ''' Assigning a new control to one of these fields moves those handlers to the new instance and
    ''' detaches them from the old one. Reading a property while the field is still Nothing throws a
    ''' NullReferenceException.
    ''' </summary>
    Private WithEvents CmbPrintNum2 As System.Windows.Forms.ComboBox
    Private WithEvents Label31 As System.Windows.Forms.Label
    Private WithEvents Panel32 As System.Windows.Forms.Panel
    Private WithEvents Label35 As System.Windows.Forms.Label
    Private WithEvents Panel30 As System.Windows.Forms.Panel
    Private WithEvents Panel31 As System.Windows.Forms.Panel
    Private WithEvents CmbBunru As System.Windows.Forms.ComboBox
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents CmbProLine As System.Windows.Forms.ComboBox
    Private WithEvents Label36 As System.Windows.Forms.Label
    Private WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Private WithEvents ChkNoSprice As System.Windows.Forms.CheckBox
    Private WithEvents cmbInterval1 As System.Windows.Forms.ComboBox
    Private WithEvents ChkInputCard As System.Windows.Forms.CheckBox
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Label37 As System.Windows.Forms.Label
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Panel11 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The system and user check box and text box fields are declared side by side. Nothing in this
    ''' declaration ties one to the other, so any link between them has to be made in code that
    ''' reads both.
    ''' </summary>
    Private WithEvents chkSysBigo1 As System.Windows.Forms.CheckBox
    Private WithEvents txtSysBigo1 As System.Windows.Forms.TextBox
    Private WithEvents txtUsrBigo3 As System.Windows.Forms.TextBox
    Private WithEvents chkUsrBigo3 As System.Windows.Forms.CheckBox
    Private WithEvents txtUsrBigo2 As System.Windows.Forms.TextBox
    Private WithEvents chkUsrBigo2 As System.Windows.Forms.CheckBox
    Private WithEvents txtUsrBigo1 As System.Windows.Forms.TextBox
    Private WithEvents chkUsrBigo1 As System.Windows.Forms.CheckBox
    Private WithEvents txtSysBigo2 As System.Windows.Forms.TextBox
    Private WithEvents chkSysBigo2 As System.Windows.Forms.CheckBox
    Private WithEvents ChkInputPrice As System.Windows.Forms.CheckBox
    Private WithEvents ChkConPriceView As System.Windows.Forms.CheckBox
    Private WithEvents ChkBoxhidden As System.Windows.Forms.CheckBox
    Private WithEvents chkDirectMysql As System.Windows.Forms.CheckBox
    Private WithEvents chkDesc As System.Windows.Forms.CheckBox
    Private WithEvents Label38 As System.Windows.Forms.Label
    Private WithEvents ChkPrtOffsetMisuVeiw As System.Windows.Forms.CheckBox
    Private WithEvents CmbReturnSelKind As System.Windows.Forms.ComboBox
    Private WithEvents Label39 As System.Windows.Forms.Label
    Private WithEvents chkPDASign As System.Windows.Forms.CheckBox
    Private WithEvents Label42 As System.Windows.Forms.Label
    Private WithEvents CmbPrtNO_CardCompany As System.Windows.Forms.ComboBox
    Private WithEvents Label44 As System.Windows.Forms.Label
    Private WithEvents Label40 As System.Windows.Forms.Label
    Private WithEvents CmbPrtNO_Store As System.Windows.Forms.ComboBox
    Private WithEvents Label41 As System.Windows.Forms.Label
    Private WithEvents chkSkipSendResult As System.Windows.Forms.CheckBox
    Private WithEvents Label45 As System.Windows.Forms.Label
    Private WithEvents ChkCurrentSalePrice As System.Windows.Forms.CheckBox
    Private WithEvents ChkSPCusDC As System.Windows.Forms.CheckBox
    Private WithEvents ChkUseProdSetFind As System.Windows.Forms.CheckBox
    Private WithEvents ChkPrintMemo As System.Windows.Forms.CheckBox
    Private WithEvents Label46 As System.Windows.Forms.Label
    Private WithEvents CmbQtyUpdateType As System.Windows.Forms.ComboBox
    Private WithEvents CmbOffice As System.Windows.Forms.ComboBox
    Private WithEvents Label47 As System.Windows.Forms.Label
    Private WithEvents pnlVanTitle As System.Windows.Forms.Panel
    Private WithEvents Label49 As System.Windows.Forms.Label
    Private WithEvents pnlVanMain As System.Windows.Forms.Panel
    Private WithEvents Panel49 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The two buttons are Private WithEvents fields, so only code inside this class can wire their
    ''' Click events or replace them.
    ''' </summary>
    Private WithEvents btnCertInit As System.Windows.Forms.Button
    Private WithEvents btnCert As System.Windows.Forms.Button
    Private WithEvents TxtOfficeCompNo As System.Windows.Forms.TextBox
    Private WithEvents Label50 As System.Windows.Forms.Label
    Private WithEvents TxtDanNO As System.Windows.Forms.TextBox
    Private WithEvents Label28 As System.Windows.Forms.Label
    Private WithEvents Label48 As System.Windows.Forms.Label
    Private WithEvents ChkEnterSave As System.Windows.Forms.CheckBox
    Private WithEvents chkCheckProd As System.Windows.Forms.CheckBox
    Private WithEvents ChkBoxAutoCalc As System.Windows.Forms.CheckBox
    Private WithEvents pnlPGTitle As System.Windows.Forms.Panel
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents pnlPGMain As System.Windows.Forms.Panel
    Private WithEvents Panel8 As System.Windows.Forms.Panel
    Private WithEvents txtEmployeeName As System.Windows.Forms.TextBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents txtStoreName As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label51 As System.Windows.Forms.Label
    Private WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' The horizontal scroll bar starts with the framework defaults: Minimum 0, Maximum 100 and
    ''' Value 0, unless other code sets them.
    ''' </summary>
    Private WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Private WithEvents chkBoxSumView As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The byte arrays are blittable, so the marshaler passes a pointer to the first element of
    ''' each. Native writes into RecvMsg are therefore visible to the caller after the call returns.
    ''' No string marshaling is applied: the caller must encode WorkingDir, P_Addr and RequestMsg
    ''' into bytes itself. RecvMsg must be allocated large enough for the reply, because no length
    ''' for it is passed. RequestLen tells the native side how many bytes of RequestMsg to use. The
    ''' Integer parameters and the Integer result cross the boundary as 32-bit values, and the
    ''' function body stays empty because the runtime binds it to the exported function.
    ''' </summary>
    <DllImport("EVC_SIGN_ADSL.dll", EntryPoint:="RequestApproval2")> _
    Public Shared Function RequestApproval2(ByVal WorkingDir As Byte(), ByVal P_Addr As Byte(), ByVal P_Port As Integer, ByVal Media As Integer, ByVal RequestMsg As Byte(), ByVal RequestLen As Integer, ByVal RecvMsg As Byte(), ByVal ReadTimeOut As Integer, ByVal ConnectOption As Integer) As Integer
    End Function

End Class
