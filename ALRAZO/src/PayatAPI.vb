Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' PayAt 웹 결제(PG) 클라이언트. SetURL_PAY / setURL_CANCEL_PAY / setURL_CASH_RECEIPT 로 요청을 만들고
''' SEND_URL 로 보낸다. 주소는 옵션 "PayAtURL" + 요청종류(pay, cancel_pay, cash_receipt,
''' cancel_cash_receipt), 가맹점/직원 아이디는 환경설정의 PGstoreName / PGemployeeName.
''' 응답은 "키=값" 을 줄바꿈이나 & 로 나열한 글이며 result=0000 이면 승인, 그 밖은 거절(message).
''' </summary>
Public Class PayatAPI

    ''' <summary>
    ''' SEND_URL clears this first, so it only ever holds the pairs of the last reply.
    ''' </summary>
    Public keyValue As New Dictionary(Of String, String)
    Public message_ERROR As String = ""

    ''' <summary>
    ''' SetRequest sets both fields and SEND_URL reads them, so one of the three SetURL methods must
    ''' run before each send.
    ''' </summary>
    Private m_sURL As String = ""
    Private m_sParam As String = ""

    Public Sub SetURL_PAY(ByVal ePayType As PaymentType, ByVal sCardNo As String, ByVal sTermAll As String, ByVal dAmount As Double, ByVal dVat As Double, ByVal dService As Double, ByVal sInstall As String)
        ' sTermAll 은 트랙2 의 '=' 뒤: 앞 4자리가 유효기간 YYMM
        SetRequest(ePayType, Param("card_no", sCardNo) & Param("expire", Left(sTermAll, 4)) & AmountParams(dAmount, dVat, dService) & Param("install", sInstall))
    End Sub

    Public Sub setURL_CANCEL_PAY(ByVal ePayType As PaymentType, ByVal sOrderNo As String)
        SetRequest(ePayType, Param("order_no", sOrderNo))
    End Sub

    Public Sub setURL_CASH_RECEIPT(ByVal ePayType As PaymentType, ByVal dAmount As Double, ByVal dVat As Double, ByVal dService As Double, ByVal sIDNo As String, ByVal sCashType As String)
        SetRequest(ePayType, Param("id_no", sIDNo) & Param("cash_type", sCashType) & AmountParams(dAmount, dVat, dService))
    End Sub

    ''' <summary>요청을 보내고 응답을 keyValue 에 담는다. 승인이면 True, 아니면 message_ERROR 에 사유.</summary>
    Public Function SEND_URL() As Boolean
        keyValue.Clear()
        message_ERROR = ""
        Try
            Dim req As HttpWebRequest = CType(WebRequest.Create(m_sURL), HttpWebRequest)
            ' ASCII is enough because every value passes through Uri.EscapeDataString and every
            ' name is a plain ASCII literal.
            Dim bBody() As Byte = Encoding.ASCII.GetBytes(m_sParam)
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            req.ContentLength = bBody.Length
            Using oStream As Stream = req.GetRequestStream()
                oStream.Write(bBody, 0, bBody.Length)
            End Using

            Dim sReply As String
            Using res As WebResponse = req.GetResponse()
                Using sr As New StreamReader(res.GetResponseStream(), Encoding.Default)
                    sReply = sr.ReadToEnd()
                End Using
            End Using

            ' Pairs may be separated by &, CR or LF, and empty pieces are dropped. For example,
            ' result=0000, a line break, then message=OK gives two entries.
            For Each sPair As String In sReply.Split(New Char() {"&"c, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Dim nPos As Integer = sPair.IndexOf("=")
                ' Only the first = splits, so a value may itself contain =. A piece with no key is
                ' skipped, and a repeated key keeps its last value.
                If nPos > 0 Then keyValue(sPair.Substring(0, nPos).Trim()) = sPair.Substring(nPos + 1).Trim()
            Next
        Catch ex As Exception
            ' Any failure ends here with the exception text, before the result check. This
            ' includes an HTTP error status, which GetResponse raises as an exception.
            message_ERROR = ex.Message
            Return False
        End Try

        If keyValue.ContainsKey("result") AndAlso keyValue("result") = "0000" Then Return True
        ' The message field is preferred over the raw result code. If neither came back, the
        ' reason stays empty and False is still returned.
        If keyValue.ContainsKey("message") Then
            message_ERROR = keyValue("message")
        ElseIf keyValue.ContainsKey("result") Then
            message_ERROR = keyValue("result")
        End If
        Return False
    End Function

    Private Sub SetRequest(ByVal ePayType As PaymentType, ByVal sParams As String)
        ' The lowercased enum member name becomes the last path segment after the base address.
        m_sURL = GetOptionValue("PayAtURL", "http://pay.payat.example/api/") & ePayType.ToString().ToLower()
        ' store_id has no leading & while every Param call adds one. The body therefore reads
        ' store_id=..&employee_id=.. followed by the request fields.
        m_sParam = "store_id=" & Uri.EscapeDataString(GetOptionValue("PGstoreName", "")) & Param("employee_id", GetOptionValue("PGemployeeName", "")) & sParams
    End Sub

    Private Function AmountParams(ByVal dAmount As Double, ByVal dVat As Double, ByVal dService As Double) As String
        ' CStr writes the numbers without grouping, so 10000 is sent as 10000.
        Return Param("amount", CStr(dAmount)) & Param("vat", CStr(dVat)) & Param("service_charge", CStr(dService))
    End Function

    Private Function Param(ByVal sName As String, ByVal sValue As String) As String
        ' Only the value is escaped. Names are sent as given and must stay URL-safe.
        Return "&" & sName & "=" & Uri.EscapeDataString(sValue)
    End Function
End Class
