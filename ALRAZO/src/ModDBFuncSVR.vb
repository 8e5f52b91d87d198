Imports System.Windows.Forms

Module ModDBFuncSVR

#Region "공통변수 "

#End Region

#Region "공통함수 "
    ''' <summary>
    ''' Sends one request made of the login ID, user code and two fixed fields joined by tabs, then
    ''' a CR, then the SQL, and returns the raw reply. Callers here treat a leading "e" as failure
    ''' and a bare "s" as no rows; otherwise they drop the first character and split rows on CR and
    ''' fields on tab.
    ''' </summary>
    Public Function GetSQLReaderSvr(ByVal sSQL As String) As String
        Return SendDataToServer(g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr & sSQL)
    End Function
    Public Function GetSQLScalaSvr(ByVal sSQL As String) As String
        GetSQLScalaSvr = ""
        Try
            Dim sResult As String = GetSQLReaderSvr(sSQL)
            If sResult = "s" OrElse sResult.Substring(0, 1) = "e" Then
                Exit Function
            Else
                ' The result is the first field of the first row: in "s42\tX\r" the tab is at 3
                ' and Substring(1, 2) gives "42"; a one-column "s42\r" has no tab and gives "42"
                ' from the CR split.
                Dim pos As Integer = sResult.IndexOf(ControlChars.Tab)
                If pos = -1 Then
                    GetSQLScalaSvr = sResult.Substring(1).Split(ControlChars.Cr)(0)
                    Exit Function
                End If
                GetSQLScalaSvr = sResult.Substring(1, pos - 1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + sSQL, "GetSQLScalaSvr Error!")
        End Try

    End Function
    ''' <summary>
    ''' Table, field and condition go into the SQL unchanged, so literals in sWHERE must already be
    ''' quoted.
    ''' </summary>
    Public Function GetSQLScalaSvr(ByVal tblnm As String, ByVal fieldnm As String, Optional ByVal sWHERE As String = "") As String
        GetSQLScalaSvr = ""
        Dim ssql As String = "SELECT " + fieldnm + " FROM " + tblnm
        If sWHERE <> "" Then
            ssql += " WHERE " + sWHERE
        End If

        GetSQLScalaSvr = GetSQLScalaSvr(ssql)
    End Function
    Public Function GetSQLCountSvr(ByVal sTBL As String, Optional ByVal sWHERE As String = "") As Long
        Try
            Dim sResult As String
            Dim devPara As String = ""
            devPara = devPara & g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr
            devPara += "SELECT COUNT(*) as cnt FROM " + sTBL
            If sWHERE <> "" Then
                devPara += " WHERE " + sWHERE
            End If
            sResult = SendDataToServer(devPara)
            ' An error reply gives 0, and a bare "s" assigns nothing, leaving the Long default of
            ' 0.
            If sResult.Substring(0, 1) = "e" Then
                GetSQLCountSvr = 0
                Exit Function
            Else
                If sResult <> "s" Then
                    sResult = sResult.Substring(1)
                    Dim rows As String() = sResult.Split(ControlChars.Tab)
                    GetSQLCountSvr = CLng(Val(rows(0)))
                End If

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + sTBL & "," & sWHERE, "GetSQLCountSvr Error!")
            GetSQLCountSvr = 0
        End Try

    End Function
    ''' <summary>
    ''' Each name is read from the server once and kept in gSvrCfg; a failed read stores the
    ''' default, so that default is returned for the name from then on.
    ''' </summary>
    Public Function GetOptValSvr(ByVal OptTitle As String, ByVal defaultVal As String) As String
        Dim Obj As Object = gSvrCfg.Item(OptTitle)
        If Obj Is Nothing Then
            Dim sVal As String = GetRealSvrOption(OptTitle, defaultVal)
            GetOptValSvr = sVal
            gSvrCfg.Add(OptTitle, sVal)
        Else
            GetOptValSvr = Obj.ToString
        End If
    End Function
    Private Function GetRealSvrOption(ByVal OptTitle As String, ByVal defaultVal As String) As String
        Try
            Dim sResult As String
            Dim devPara As String = g_sLogginID & vbTab & g_sUsercode & vbTab & "002" & vbTab & "1" & vbCr
            devPara += "select optvalue"
            devPara += " from options"
            devPara += " where optname='" + Replace(OptTitle, "'", "''") + "'"
            sResult = SendDataToServer(devPara)
            If sResult.StartsWith("e") Then
                MyMsgBox("서버에서 환경설정값을 읽어오는 중 오류가 발생했습니다.", "")
                Return defaultVal
            Else
                If sResult = "s" Then Return defaultVal
                sResult = sResult.Substring(1)
            End If
            ' The value is the whole reply after the status character less one trailing CR: "s1\r"
            ' gives "1".
            If Microsoft.VisualBasic.Right(sResult, 1) = vbCr Then
                Return Left(sResult, Len(sResult) - 1)
            Else
                Return sResult
            End If
        Catch ex As Exception
            Return defaultVal
        End Try
    End Function

    ''' <summary>
    ''' Drops the status character and one trailing CR, then splits on CR: "sA\tB\rC\r" gives
    ''' {"A\tB", "C"}, and a bare "s" gives one empty line.
    ''' </summary>
    Public Function GetReaderLines(ByVal sRows As String) As String()
        sRows = sRows.Substring(1)
        If sRows.EndsWith(vbCr) Then
            Return Left(sRows, Len(sRows) - 1).Split(ControlChars.Cr)
        Else
            Return sRows.Split(ControlChars.Cr)
        End If
    End Function

    ''' <summary>
    ''' Returns the next code after the largest one that starts with sLeftFixText and is iFieldLen
    ''' characters long. The suffix counts in decimal up to 9999, then goes on in hexadecimal, and
    ''' is zero-padded to its length.
    ''' </summary>
    Public Function GetNextSEQFIXPart2(ByVal sTBL As String, ByVal sField As String, ByVal iFieldLen As Integer, ByVal sLeftFixText As String, Optional ByVal sWHERE As String = "") As String

        Dim sLastSEQNo As String = ""
        Dim sNewSEQNo As String = ""
        GetNextSEQFIXPart2 = ""

        Dim iBreakNo As Boolean
        Dim nCODE As Long

        Dim sLEFTPartValue As String
        Dim sHexStr As String
        Dim sLeftLen As String
        Dim sRightLen As String

        sLeftLen = CStr(Len(sLeftFixText))
        sRightLen = CStr(iFieldLen - CDbl(sLeftLen))

        Dim ssql As String = "SELECT MAX(" + sField + ") FROM " + sTBL

        ssql += " WHERE " + sField & " LIKE '" & Replace(sLeftFixText, "'", "''") & "%'"
        If sWHERE <> "" Then
            ssql += " AND " & sWHERE
        End If
        ' A failed query returns an empty code instead of starting the numbers again at 1.
        sLastSEQNo = GetSQLReaderSvr(ssql)
        If Not sLastSEQNo.StartsWith("s") Then Exit Function
        ' An empty first line, as from a bare "s", starts at 1: prefix "A" with length 5 gives
        ' "A0001".
        sLastSEQNo = GetReaderLines(sLastSEQNo)(0)

        If sLastSEQNo = "" Then

            sNewSEQNo = sLeftFixText & Format(1, "0".PadLeft(CInt(sRightLen), CChar("0")))
        Else

            sLEFTPartValue = Microsoft.VisualBasic.Right(Left(sLastSEQNo, iFieldLen), sRightLen)

            ' This compares strings, so a suffix such as "A000" sorts above "9999" and is read as
            ' hexadecimal.
            If sLEFTPartValue < "9999" Then
                iBreakNo = False
                ' A suffix that reads back the same as zero-padded decimal, like "0041", counts on
                ' in decimal to "0042"; any other is read as hexadecimal and switches to hex
                ' counting at 9999 or more.
                If Format(Val(sLEFTPartValue), "0".PadLeft(CInt(sRightLen), CChar("0"))) = sLEFTPartValue Then
                    nCODE = (Val(sLEFTPartValue))
                Else
                    nCODE = (Val("&h" & sLEFTPartValue & "&"))
                    If nCODE >= 9999 Then iBreakNo = True
                End If
            ElseIf sLEFTPartValue >= "9999" Then
                iBreakNo = True
                nCODE = (Val("&h" & sLEFTPartValue & "&"))
            End If

            nCODE = nCODE + 1

            If iBreakNo = True Then
                sHexStr = Hex(nCODE)
            Else
                sHexStr = CStr(nCODE)
            End If
            If Len(sHexStr) < sRightLen Then
                sHexStr = Format(0, "0".PadLeft(CInt(sRightLen - Len(sHexStr)), CChar("0"))) & sHexStr
            End If


            sNewSEQNo = sLeftFixText & sHexStr

        End If
        GetNextSEQFIXPart2 = sNewSEQNo
    End Function

#End Region

End Module
