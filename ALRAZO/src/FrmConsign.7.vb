Partial Public Class FrmConsign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 위탁 전표를 서버로 보낸다: consignment_m 한 행(type 0 위탁입고, 1 위탁출고)과 품목마다
    ''' consignment_d 한 행, 그리고 출고창고(ocode_o, scode_o)에서 입고창고(ocode_i, scode_i)로
    ''' invn_real 재고 이동. 결과 화면(Refresh_Trader)이 보낸 건수와 맞으면 m_bSendSuccess 이고
    ''' 입력을 지운다(bClear 면 거래처까지). 서버가 오류를 돌려주면 임시파일을 남기고 False.
    ''' </summary>
    Private Function ConsignSendData(Optional ByVal bClear As Boolean = True) As Boolean
        Dim rows() As DataRow = xDataTable.Select()
        ' Every statement below goes out with this same header line in front of it.
        Dim sHead As String = g_sLogginID & vbTab & g_sUsercode & vbTab & "502" & vbTab & "1" & vbCr
        Dim sSQL As String
        Dim dTotal As Double
        Dim nMCode As Long

        ' The empty-data check comes before the lock and connection checks, so no server call is
        ' made without rows.
        If rows.Length = 0 Then
            MyMsgBox("전송 데이타가 없습니다.", "")
            Return False
        End If
        If PdaSendLocked() Then Return False
        If Not Internet_TEST() Then
            MyMsgBox("인터넷 상태 불량!!! 확인 후 재시도 하세요.", "")
            Return False
        End If

        ' The total is summed before any insert, so the master amount and the later count/amount
        ' check use the same figure.
        For Each dr As DataRow In rows
            dTotal += Val(dr(COL_E합계액).ToString)
        Next

        Try
            sSQL = "INSERT INTO consignment_m (ocode, ccode, dealdate, type, amount, bigo, regucode) VALUES ("
            ' Deal date and type are read from the first row only, so all rows are taken to share
            ' them.
            sSQL &= g_nOcode & ", '" & Replace(txtCcode.Text, "'", "''") & "', '" & rows(0)(COL_E처리일자).ToString & "', " & Val(rows(0)(COL_ETYPE).ToString)
            sSQL &= ", " & SqlNum(dTotal) & ", '', '" & Replace(g_sUsercode, "'", "''") & "')"
            If SendDataToServer(sHead & sSQL).StartsWith("e") Then GoTo L_Fail

            ' The new master code is found as the highest code for this office, customer and user.
            ' A reply of empty or 0 gives a code of 0 or less and fails the send.
            nMCode = Val(GetSQLScalaSvr("consignment_m", "MAX(code)", "ocode = " & g_nOcode & " AND ccode = '" & Replace(txtCcode.Text, "'", "''") & "' AND regucode = '" & Replace(g_sUsercode, "'", "''") & "'"))
            If nMCode <= 0 Then GoTo L_Fail

            ' For each row, the detail insert goes first and then the two stock moves. Failure at
            ' any step jumps to L_Fail, and nothing already sent is undone here.
            For Each dr As DataRow In rows
                Dim sPCode As String = Replace(dr(COL_E상품코드).ToString, "'", "''")
                Dim dQty As Double = Val(dr(COL_E총수량).ToString)

                sSQL = "INSERT INTO consignment_d (mcode, pcode, pname, pnorm, boxqnt, piceqnt, qnt, price, fee, amount, ocode_o, scode_o, ocode_i, scode_i, bigo) VALUES ("
                sSQL &= nMCode & ", '" & sPCode & "', '" & Replace(dr(COL_E상품명).ToString, "'", "''") & "', '" & Replace(dr(COL_E규격).ToString, "'", "''") & "'"
                sSQL &= ", " & SqlNum(Val(dr(COL_E박스수량).ToString)) & ", " & SqlNum(Val(dr(COL_E낱개수량).ToString)) & ", " & SqlNum(dQty)
                sSQL &= ", " & SqlNum(Val(dr(COL_E단가).ToString)) & ", " & SqlNum(Val(dr(COL_E수수료).ToString)) & ", " & SqlNum(Val(dr(COL_E합계액).ToString))
                sSQL &= ", " & Val(dr(COL_M출고사업장).ToString) & ", " & Val(dr(COL_E출고창고코드).ToString)
                sSQL &= ", " & Val(dr(COL_M입고사업장).ToString) & ", " & Val(dr(COL_E입고창고코드).ToString)
                sSQL &= ", '" & Replace(dr(COL_E비고).ToString, "'", "''") & "')"
                If SendDataToServer(sHead & sSQL).StartsWith("e") Then GoTo L_Fail

                ' 재고 이동: 출고창고 -수량, 입고창고 +수량
                If SendDataToServer(sHead & StockMoveSQL(dr(COL_M출고사업장), dr(COL_E출고창고코드), sPCode, -dQty)).StartsWith("e") Then GoTo L_Fail
                If SendDataToServer(sHead & StockMoveSQL(dr(COL_M입고사업장), dr(COL_E입고창고코드), sPCode, dQty)).StartsWith("e") Then GoTo L_Fail
            Next
        Catch ex As Exception
            MyMsgBox(ex.Message, "")
            GoTo L_Fail
        End Try

        ' Refresh_Trader checks the server's count against rows.Length and sets m_bSendSuccess.
        ' True is returned even on a mismatch, with the rows kept in the local file.
        Refresh_Trader(txtCcode.Text, rows.Length, dTotal)
        If m_bSendSuccess Then
            ClearLoclaFile()
            cleartext(bClear, True)
        Else
            SaveLocalFileD()
        End If
        Return True

' Reached only by GoTo, from a server error reply, a missing master code or an exception.
L_Fail:
        MyMsgBox("전송도중에 실패하였습니다.", "전송실패!!!")
        SaveLocalFileD()
        Return False
    End Function

    Private Function StockMoveSQL(ByVal oOCode As Object, ByVal oSCode As Object, ByVal sPCode As String, ByVal dQty As Double) As String
        ' When a row already exists for this office, warehouse and product, its quantity changes
        ' by dQty, e.g. 10 with dQty -3 becomes 7. Otherwise a new row starts at dQty.
        Return "INSERT INTO invn_real (ocode, scode, pcode, qnt) VALUES (" & Val(oOCode.ToString) & ", " & Val(oSCode.ToString) & ", '" & sPCode & "', " & SqlNum(dQty) & ")" & _
               " ON DUPLICATE KEY UPDATE qnt = qnt + VALUES(qnt)"
    End Function

    Private Function SqlNum(ByVal dValue As Double) As String
        ' Invariant culture always writes "." as the decimal point, e.g. 1234.5 becomes "1234.5"
        ' whatever the device locale, so the SQL number parses on the server.
        Return dValue.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
