Imports System.IO

''' <summary>The terminal's local database (modDBFunc) and the options kept in it (modMain).</summary>
Public Class LocalDbTests
    Public Shared Sub FreshDb()
        ' Deleting the DBS folder recursively removes dbMain.sdf, so CreateDB starts with no
        ' database. Other test classes call this to reset the stored options.
        If Directory.Exists(APP_Path & "/DBS") Then Directory.Delete(APP_Path & "/DBS", True)
        Directory.CreateDirectory(APP_Path & "/DBS")
        Assert.True(CreateDB())
        Assert.True(CreateTable())
    End Sub

    <Fact>
    Public Sub CreatesDatabaseWithItsTables()
        FreshDb()
        Assert.True(File.Exists(APP_Path & "/DBS/dbMain.sdf"))
        Assert.True(ColumnExists("options", "detail"))
        Assert.True(ColumnExists("pdacard", "cardno"))
        Assert.False(ColumnExists("pdacard", "nosuchcolumn"))
        ' A second database over the first is refused, as SQL CE does.
        Assert.False(CreateDB())
    End Sub

    <Fact>
    Public Sub AddsAColumnOnlyOnce()
        FreshDb()
        ' The first add creates the column with default 1. The second finds the column present and
        ' returns False.
        Assert.True(AddColumn("pdacard", "cardPayType", "INT DEFAULT 1 NOT NULL"))
        Assert.False(AddColumn("pdacard", "cardPayType", "INT DEFAULT 1 NOT NULL"))
        Assert.True(ColumnExists("pdacard", "cardPayType"))
        ' The identity column still numbers new rows.
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (cardno) VALUES ('1234')"))
        Assert.True(SQLExcuteLocal("INSERT INTO pdacard (cardno) VALUES ('5678')"))
        Dim cn As System.Data.SqlServerCe.SqlCeConnection = Nothing
        Dim dr As System.Data.SqlServerCe.SqlCeDataReader = Nothing
        ' GetSQLReaderLocal fills cn and dr, and the caller closes both.
        GetSQLReaderLocal(cn, "SELECT code, cardPayType FROM pdacard ORDER BY code", dr)
        Assert.True(dr.Read())
        ' code numbers the rows 1 then 2, and the new column takes its default 1 for rows that did
        ' not set it.
        Assert.Equal("1", dr(0).ToString)
        Assert.Equal("1", dr(1).ToString)
        Assert.True(dr.Read())
        Assert.Equal("2", dr(0).ToString)
        dr.Close()
        cn.Close()
    End Sub

    <Fact>
    Public Sub OptionIsReadBackAsWritten()
        FreshDb()
        ' Before any write, the default passed in comes back. Values are read back as text
        ' whatever type was written.
        Assert.Equal("0", GetOptionValue("Printer", "0"))
        SetOptionValue("Printer", 4)
        Assert.Equal("4", GetOptionValue("Printer", "0"))
        SetOptionValue("Printer", 12)
        Assert.Equal("12", GetOptionValue("Printer", "0"))
    End Sub

    <Fact>
    Public Sub SavedOptionsReachTheirOptOnOptionCheck()
        FreshDb()
        ' The keys differ from the globals they feed: CmbPda feeds OPT_iPDAKind, SelectBoxUse
        ' feeds OPT_BoxUse, PrintTitle feeds OPT_PrtTitle, and SilsaQtyType 1 feeds
        ' OPT_isSilsaQtyAdd.
        SetOptionValue("CmbPda", 2)
        SetOptionValue("SelectBoxUse", True)
        SetOptionValue("PrintTitle", "거래명세표")
        SetOptionValue("SilsaQtyType", 1)
        Option_Check()
        Assert.Equal(2, OPT_iPDAKind)
        Assert.Equal("True", OPT_BoxUse)
        Assert.Equal("거래명세표", OPT_PrtTitle)
        Assert.True(OPT_isSilsaQtyAdd)
        ' After a fresh database, Option_Check gives the defaults: 0, "False", 영 수 증 and False.
        FreshDb()
        Option_Check()
        Assert.Equal(0, OPT_iPDAKind)
        Assert.Equal("False", OPT_BoxUse)
        Assert.Equal("영 수 증", OPT_PrtTitle)
        Assert.False(OPT_isSilsaQtyAdd)
    End Sub

    <Fact>
    Public Sub OptionWithoutDatabaseGivesItsDefault()
        If Directory.Exists(APP_Path & "/DBS") Then Directory.Delete(APP_Path & "/DBS", True)
        ' With no database the write is lost and the read returns the default, and neither call
        ' creates the file.
        SetOptionValue("CmbOS", 1)
        Assert.Equal("0", GetOptionValue("CmbOS", "0"))
        Assert.False(File.Exists(APP_Path & "/DBS/dbMain.sdf"))
    End Sub
End Class
