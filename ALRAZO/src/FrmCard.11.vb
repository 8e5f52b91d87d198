' Records card transaction data on a server and checks card and amount input before a payment.
' Insert_vanindata masks the card number and sends command 504 with the request-side fields.
' Insert_vanOutdata sends command 505 with the response-side fields. Both build a header line from
' the globals g_sLogginID and g_sUsercode and a record line starting with g_nOcode, then pass the
' text to SendDataToServer. PG_Validation reads g_sCardNum, g_sTermAll and TxtMoney.
Option Strict Off
Option Explicit On

Partial Public Class FrmCard
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take the default values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum RECEIPT_TYPE
        CUSTOMER
        STORE
        CARD_COMPANY
    End Enum


    ''' <summary>
    ''' Sends a header line (login ID, user code, "504", "12") ending in a carriage return, then one
    ''' tab-separated record line; the masked card number fills two fields.
    ''' </summary>
    Private Sub Insert_vanindata(ByVal oCdoe As Long, ByVal fcode As String, ByVal cashcard As String, ByVal sno As String, ByVal danno As String, ByVal cardgu As String, ByVal cardno As String, ByVal yearmon As String, ByVal price As Double, ByVal allot As String, ByVal agreeno As String, ByVal agreedate As String, ByVal dealdate As String, ByVal dealtime As String, ByVal vat As Double)
        Dim responsedata As String

        Dim command As String = "504"
        Dim dealername As String

        ' The handler name is danno plus the "Login" option value, cut to COL_처리자명 characters.
        dealername = danno & GetOptionValue("Login", "")
        If dealername.Length > COL_처리자명 Then
            dealername = dealername.Substring(0, COL_처리자명)
        End If

        If cashcard = "0" Or cashcard = "1" Then
            ' A 16-character number such as "1234567812345678" becomes "1234-5678-****-5678".
            If cardno.Length = 16 Then
                cardno = Mid(cardno, 1, 4) & "-" & Mid(cardno, 5, 4) & "-" & "****" & "-" & Mid(cardno, 13, 4)
            Else
                ' Keeps the first 8 characters, adds "****", then appends from the 13th character
                ' on, so "123456789012345" becomes "12345678****345".
                cardno = Strings.Left(cardno, 8) & "****" & Mid(cardno, 13, cardno.Length - 12)
            End If
        Else
            '카드번호 가공
            cardno = cardno.Replace("-", "")

            ' After dash removal, only lengths COL_코드 and COL_처리자명 are masked; any other length is
            ' sent unmasked.
            If cardno.Length = COL_코드 Then
                '비씨 BC 번호형태
                cardno = Mid(cardno, 1, 3) & "****" & Mid(cardno, 8, 4)
            ElseIf cardno.Length = COL_처리자명 Then
                '비씨 KB 번호형태
                cardno = Mid(cardno, 1, 3) & "****" & Mid(cardno, 7, 4)
            End If
        End If

        responsedata = ""
        responsedata = responsedata + g_sLogginID & vbTab & g_sUsercode & vbTab & command & vbTab & "12" & vbCr

        responsedata = responsedata & g_nOcode & vbTab
        responsedata = responsedata + fcode & vbTab
        responsedata = responsedata + cashcard & vbTab
        responsedata = responsedata + cardno & vbTab
        responsedata = responsedata + dealername & vbTab

        responsedata = responsedata + cardgu & vbTab
        responsedata = responsedata + cardno & vbTab
        responsedata = responsedata + yearmon & vbTab
        ' The & operator turns the Double into text using the current culture's number format.
        responsedata = responsedata & price & vbTab
        responsedata = responsedata + allot & vbTab
        responsedata = responsedata + agreeno & vbTab
        responsedata = responsedata + agreedate & vbTab
        responsedata = responsedata + dealdate & vbTab
        responsedata = responsedata + dealtime & vbTab
        responsedata = responsedata & vat & vbCr

        Dim sResult As String = SendDataToServer(responsedata)

        If Trim(sResult).StartsWith("e") Then
        Else
            'insert오류 발생
        End If

    End Sub

    ''' <summary>
    ''' Same header layout with command "505"; unino is written before agreeno, the reverse of the
    ''' parameter order, so keep the field order the server reads.
    ''' </summary>
    Private Sub Insert_vanOutdata(ByVal oCdoe As Long, ByVal fcode As String, ByVal response As String, ByVal buycom As String, ByVal buyiino As String, ByVal agreedate As String, ByVal agreeweek As String, ByVal agreeno As String, ByVal unino As String, ByVal outcom As String, ByVal memno As String, ByVal memcom As String, ByVal account As String, ByVal tradeno As String, ByVal dealdate As String, ByVal dealtime As String)
        Dim responsedata As String
        Dim command As String = "505"

        responsedata = ""
        responsedata = responsedata + g_sLogginID & vbTab & g_sUsercode & vbTab & command & vbTab & "12" & vbCr

        responsedata = responsedata & g_nOcode & vbTab
        responsedata = responsedata + fcode & vbTab
        responsedata = responsedata + response & vbTab
        responsedata = responsedata + buycom & vbTab
        responsedata = responsedata + buyiino & vbTab

        responsedata = responsedata + agreedate & vbTab
        responsedata = responsedata + agreeweek & vbTab
        responsedata = responsedata + unino & vbTab
        responsedata = responsedata + agreeno & vbTab
        responsedata = responsedata + outcom & vbTab

        responsedata = responsedata + memno & vbTab
        responsedata = responsedata + memcom & vbTab
        responsedata = responsedata + account & vbTab
        responsedata = responsedata + tradeno & vbTab
        responsedata = responsedata + dealdate & vbTab

        ' The last field ends the record with a carriage return instead of a tab.
        responsedata = responsedata + dealtime & vbCr

        Dim sResult As String = SendDataToServer(responsedata)

        If Trim(sResult).StartsWith("e") Then
        Else
            'insert오류 발생
        End If
    End Sub


    ''' <summary>
    ''' Runs the checks in order, shows a message and returns False at the first failure, and
    ''' returns True only when all pass.
    ''' </summary>
    Private Function PG_Validation() As Boolean

        ' The card number must be 15 or 16 characters long.
        If g_sCardNum.Length < 15 Or g_sCardNum.Length > 16 Then
            MyMsgBox("카드가 정상적으로" & vbCrLf & "읽혀지지 않았습니다." & vbCrLf & "카드 읽기를 재시도 하세요.", "")

            PG_Validation = False
            Exit Function
        End If

        If g_sTermAll.Length = 0 Then
            MyMsgBox("카드가 정상적으로" & vbCrLf & "읽혀지지 않았습니다." & vbCrLf & "카드 읽기를 재시도 하세요.", "")

            PG_Validation = False
            Exit Function
        End If

        ' Val reads only the leading numeric part, so empty or non-numeric text gives 0 and this
        ' message.
        If Val(TxtMoney.Text) = 0 Then
            MyMsgBox("금액을 입력하세요.", "")

            PG_Validation = False
            Exit Function
        End If

        ' Amounts up to 1000 are rejected, including negatives; 1001 passes.
        If Val(TxtMoney.Text) <= 1000 Then
            MyMsgBox("1000원 이하의 금액은 처리 할수 없습니다.", "")

            PG_Validation = False
            Exit Function
        End If

        PG_Validation = True

    End Function

End Class
