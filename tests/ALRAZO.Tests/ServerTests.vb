''' <summary>The program's server calls (ModDBFuncSVR, modTransServer) against the stand-in server.</summary>
Public Class ServerTests
    <Fact>
    Public Sub ScalarReadsTheFirstField()
        Behind.Login()
        Behind.Clear("customer")
        Behind.Sql("INSERT INTO customer (code, compname, ocode) VALUES ('C001', '가나상회', 1)")
        Assert.Equal("가나상회", GetSQLScalaSvr("customer", "compname", "code = 'C001'"))
        ' Both the table/column/condition form and a full SELECT give the first field of the first
        ' row.
        Assert.Equal("가나상회", GetSQLScalaSvr("SELECT compname, code FROM customer WHERE code = 'C001'"))
        ' No matching row gives an empty string.
        Assert.Equal("", GetSQLScalaSvr("customer", "compname", "code = 'NONE'"))
    End Sub

    <Fact>
    Public Sub CountsAndReadsRows()
        Behind.Login()
        Behind.Clear("customer")
        Behind.Sql("INSERT INTO customer (code, compname, ocode) VALUES ('C001', '가나상회', 1), ('C002', '다라상사', 1), ('C003', '마바', 2)")
        ' Counts come back as Long, and no match gives 0.
        Assert.Equal(2L, GetSQLCountSvr("customer", "ocode = 1"))
        Assert.Equal(0L, GetSQLCountSvr("customer", "ocode = 9"))
        ' Each row comes back as one line, its fields separated by tabs.
        Assert.Equal({"C001" & vbTab & "가나상회", "C002" & vbTab & "다라상사"},
                     GetReaderLines(GetSQLReaderSvr("SELECT code, compname FROM customer WHERE ocode = 1 ORDER BY code")))
    End Sub

    <Fact>
    Public Sub ErrorReplyGivesNothing()
        Behind.Login()
        ' A query the database rejects gives a reply starting with "e". The scalar call turns such
        ' a reply into "" and the count into 0.
        Assert.StartsWith("e", GetSQLReaderSvr("SELECT nosuchcolumn FROM customer"))
        Assert.Equal("", GetSQLScalaSvr("customer", "nosuchcolumn"))
        Assert.Equal(0L, GetSQLCountSvr("nosuchtable"))
        ' a server address that nothing answers: the send ends with an error reply
        g_SockIp = Net.IPAddress.Parse("127.0.0.2")
        ' A send to an address nothing listens on returns this error reply.
        Assert.Equal("e서버접속 실패!", Ui.Run(Function() GetSQLReaderSvr("SELECT 1")))
        ' The sending flag is cleared after the failure, so later sends are not held up.
        Assert.False(g_bSending)
        Behind.Login()
        ' A good reply starts with "s"; its trailing carriage return is trimmed before comparing.
        Assert.Equal("s1", GetSQLReaderSvr("SELECT 1").TrimEnd(ControlChars.Cr))
    End Sub

    <Fact>
    Public Sub ServerOptionIsAskedOnce()
        Behind.Login()
        Behind.Clear("options")
        Behind.Sql("INSERT INTO options (optname, optvalue) VALUES ('위탁관리', '1384')")
        Assert.Equal("1384", GetOptValSvr("위탁관리", "0"))
        Assert.Equal("0", GetOptValSvr("폐기등록관리", "0"))
        Behind.Sql("UPDATE options SET optvalue = '0' WHERE optname = '위탁관리'; INSERT INTO options VALUES ('폐기등록관리', '1')")
        ' Once read, options are answered from gSvrCfg. The changed value and the newly inserted
        ' option stay unseen, including the missing option's default "0".
        Assert.Equal("1384", GetOptValSvr("위탁관리", "0"))
        Assert.Equal("0", GetOptValSvr("폐기등록관리", "0"))
        ' Clearing gSvrCfg makes the next reads go to the server again.
        gSvrCfg.Clear()
        Assert.Equal("0", GetOptValSvr("위탁관리", "0"))
        Assert.Equal("1", GetOptValSvr("폐기등록관리", "0"))
    End Sub

    <Fact>
    Public Sub ServerOptionsReachTheirOptAtOnce()
        Behind.Login()
        Behind.Clear("options")
        Behind.Sql("INSERT INTO options (optname, optvalue) VALUES ('원단위처리', '2'), ('PDA전자서명', '1'), ('PDA자동주문', '7607')")
        GetSvrOptions()
        ' Running Option_Value after GetSvrOptions carries the read values into the OPT variables,
        ' here 2 and True.
        Option_Value()
        Assert.Equal(2, OPT_PC_nTypeWon)
        Assert.True(OPT_bSIGN_IMG)
        Behind.Clear("options")
        ' GetOptValSvr still answers 7607 from what it already holds, even though the table is now
        ' empty.
        Assert.Equal("7607", GetOptValSvr("PDA자동주문", "0"))
        GetSvrOptions()
        Option_Value()
        ' GetSvrOptions with an empty table brings the OPT values back to 0 and False.
        Assert.Equal(0, OPT_PC_nTypeWon)
        Assert.False(OPT_bSIGN_IMG)
    End Sub

    <Fact>
    Public Sub NextSequenceNumberGoesOnInHexPast9999()
        Behind.Login()
        Behind.Clear("sale")
        ' With no row for the prefix, the counter starts at 0001.
        Assert.Equal("2412150001", GetNextSEQFIXPart2("sale", "deallistno", 10, "241215"))
        Behind.Sql("INSERT INTO sale (deallistno) VALUES ('241215001201'), ('241215000901'), ('241216999901')")
        ' Only the first 10 characters count, so 241215001201 gives 2412150012 and the next number
        ' is 0013. The value 241215000901 is lower and is passed over.
        Assert.Equal("2412150013", GetNextSEQFIXPart2("sale", "deallistno", 10, "241215"))
        ' After 9999 the four-character part goes on in hex, giving 999A; after 999F it gives
        ' 99A0.
        Assert.Equal("241216999A", GetNextSEQFIXPart2("sale", "deallistno", 10, "241216"))
        Behind.Sql("INSERT INTO sale (deallistno) VALUES ('241216999F01')")
        Assert.Equal("24121699A0", GetNextSEQFIXPart2("sale", "deallistno", 10, "241216"))
        ' a six-digit part counts on in decimal; a failed query gives no number
        Behind.Sql("INSERT INTO sale (deallistno) VALUES ('241217000123')")
        Assert.Equal("241217000124", GetNextSEQFIXPart2("sale", "deallistno", 12, "241217"))
        ' An unknown table makes the query fail.
        Assert.Equal("", GetNextSEQFIXPart2("nosuchtable", "deallistno", 10, "241217"))
    End Sub

    <Fact>
    Public Sub LicenceCheckRefuses()
        Behind.Login()
        ' A request passed straight to SendDataToServer, with fields separated by tabs and ended
        ' by a carriage return, gets an "e" reply.
        Assert.StartsWith("e", SendDataToServer(g_sLogginID & vbTab & vbTab & "999" & vbTab & "1" & vbCr))
    End Sub
End Class
