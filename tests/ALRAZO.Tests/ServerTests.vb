''' <summary>The program's server calls (ModDBFuncSVR, modTransServer) against the stand-in server.</summary>
Public Class ServerTests
    <Fact>
    Public Sub ScalarReadsTheFirstField()
        Behind.Login()
        Behind.Clear("customer")
        Behind.Sql("INSERT INTO customer (code, compname, ocode) VALUES ('C001', '가나상회', 1)")
        Assert.Equal("가나상회", GetSQLScalaSvr("customer", "compname", "code = 'C001'"))
        Assert.Equal("", GetSQLScalaSvr("customer", "compname", "code = 'NONE'"))
    End Sub
End Class
