Imports System.Net.NetworkInformation

''' <summary>
''' 단말기 장치 ID (정품인증 페이지의 parm_user_mac). 이 기계의 고정된 값: 루프백이 아닌 네트워크
''' 카드의 MAC 주소(16진수 12자리) 가운데 가장 작은 것. 카드가 없으면 컴퓨터 이름.
''' </summary>
Public Class DeviceManager
    Public Shared Function GetDeviceID() As String
        Dim sID As String = ""
        For Each oNic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If oNic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
            Dim sMac As String = oNic.GetPhysicalAddress().ToString()
            If sMac.Trim("0"c) = "" Then Continue For
            If sID = "" OrElse String.CompareOrdinal(sMac, sID) < 0 Then sID = sMac
        Next
        If sID = "" Then sID = Environment.MachineName
        Return sID
    End Function
End Class
