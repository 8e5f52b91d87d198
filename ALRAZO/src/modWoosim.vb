Imports System.Runtime.InteropServices
Module ModWoosim
    ''' <summary>
    ''' Shared P/Invoke entry points into Porti_IrDA.dll, each bound by its member name. A missing
    ''' DLL or export only shows up when that member is first called. ClosePrinter and Close_Printer
    ''' bind to two different exports.
    ''' </summary>
    Public Class WoosimPrt
        '	int InitPrinter (char *sPortName, int BaudRate, BOOL Protocol)
        <DllImport("Porti_IrDA.dll")> Public Shared Function InitPrinter(ByVal sPortName As String, ByVal BaudRate As Integer, ByVal Protocol As Boolean) As Integer
        End Function

        'int ControlCommand(byte *Cmd, int Length)
        <DllImport("Porti_IrDA.dll")> Public Shared Function ControlCommand(ByVal Cmd() As Byte, ByVal Length As Integer) As Integer
        End Function

        '	int SaveSpool(char *strData, int FontValue, BOOL Emphasis)
        <DllImport("Porti_IrDA.dll")> Public Shared Function SaveSpool(ByVal strData As String, ByVal FontValue As Integer, ByVal Emphasis As Boolean) As Integer
        End Function

        '	int PrintSpool(BOOL Delete_Spool)
        <DllImport("Porti_IrDA.dll")> Public Shared Function PrintSpool(ByVal Delete_Spool As Boolean) As Integer
        End Function

        '	void CardRead(BOOL Track2)
        <DllImport("Porti_IrDA.dll")> Public Shared Sub CardRead(ByVal Track2 As Boolean)
        End Sub

        '	void CardCancel()
        <DllImport("Porti_IrDA.dll")> Public Shared Sub CardCancel()
        End Sub

        '	BOOL ClosePrinter()
        <DllImport("Porti_IrDA.dll")> Public Shared Function ClosePrinter() As Boolean
        End Function
        '	BOOL Close_Printer()
        Public Declare Function Close_Printer Lib "Porti_IrDA.dll" () As Boolean
    End Class
End Module
