' String helpers that measure and cut text by its byte count in the system default encoding,
' remove or insert thousands separators, and test whether one string occurs in another.
Imports System.Text

Module ModString
    ''' <summary>
    ''' Builds a string exactly intLen bytes wide, counting each character as 1 byte or 2. Short
    ''' input is padded with spaces, and a two-byte character that overshoots the width is swapped
    ''' for a space. Where 가 takes two bytes, "가나" with intLen 3 reaches 4 bytes in the loop and
    ''' ends as "가" plus a space.
    ''' </summary>
    Public Function HLeft(ByVal myString As String, ByVal intLen As Integer, Optional ByVal bLastTrim As Boolean = False) As String
        Dim sTemp As String = ""
        Dim sChar As String
        Dim i As Integer = 1
        Dim j As Integer = 0

        Do While i <= intLen
            j = j + 1
            If Mid(myString, j, 1) = vbNullString Then
                i = i + 1
                sTemp = sTemp & " "
            Else
                sChar = Mid(myString, j, 1)

                If System.Text.Encoding.Default.GetByteCount(sChar) = 1 Then
                    i = i + 1
                Else
                    i = i + 2
                End If

                sTemp = sTemp & sChar
            End If
        Loop

        If System.Text.Encoding.Default.GetByteCount(sTemp) > intLen Then
            sTemp = Left(sTemp, Len(sTemp) - 1) & " "
        End If

        Return sTemp
    End Function

    Public Function CurrenceNum(ByVal svalue As String) As String
        Dim rtn As String = ""
        rtn = Replace(svalue, ",", "")
        Return rtn
    End Function

    Public Function ContainStr(ByVal sString1 As String, ByVal sString2 As String) As Boolean
        ContainStr = (sString1 <> Replace(sString1, sString2, ""))
    End Function

    Public Function MFormat(ByVal strText As String) As String
        Dim myString As String
        Dim count As UInteger = 3
        Dim myVal As Boolean = False

        Try
            If Val(strText) < 0 Then
                strText = Replace(strText, "-", "")
                myVal = True
            End If

            ' Reversing lets a comma go in after every 3 digits counted from the right. "1234567"
            ' reversed gets commas at 3 and 7, then reverses back to "1,234,567". A minus sign is
            ' removed before this and put back in front.
            myString = StrReverse(strText)

            While count < myString.Length
                myString = myString.Insert(count, ",")
                count += 4
            End While

            If myVal = True Then
                Return StrReverse(myString).Insert(0, "-")
            Else
                Return StrReverse(myString)
            End If

        Catch ex As Exception
            Return strText
        End Try
    End Function

    Public Function hLen(ByVal myString As String) As Integer
        Return System.Text.Encoding.Default.GetByteCount(myString)
    End Function
End Module
