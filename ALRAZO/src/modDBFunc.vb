Imports System.Data.SqlServerCe
Imports System.Data

Module modDBFunc
    Private engine As SqlCeEngine
    ''' <summary>
    ''' Shared by GetSQLReaderLocal and SQLExcuteLocal, so the two must not run at the same time.
    ''' </summary>
    Private cmd As SqlCeCommand
    ''' <summary>
    ''' Built once when the module is first used, so APP_Path must be set before any call here.
    ''' </summary>
    Private connStr As String = "Data Source=" & APP_Path & "\DBS\dbMain.sdf"


    ''' <summary>
    ''' Opens a new connection and hands it back with the reader through the ByRef arguments; the
    ''' caller must dispose the reader and close the connection, as ColumnExists does. Any error is
    ''' swallowed, leaving sdr as the caller passed it, so callers test it for Nothing.
    ''' </summary>
    Public Sub GetSQLReaderLocal(ByRef conn As SqlCeConnection, ByVal ssql As String, ByRef sdr As SqlCeDataReader)
        Try
            conn = New SqlCeConnection(connStr)
            cmd = conn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = ssql
            If conn.State = ConnectionState.Closed Then conn.Open()
            sdr = cmd.ExecuteReader
        Catch ex As Exception
        Finally
            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Creates the database file; returns False on any failure, including when the file already
    ''' exists.
    ''' </summary>
    Public Function CreateDB() As Boolean
        Dim engine As SqlCeEngine
        Try
            CreateDB = True
            engine = New SqlCeEngine(connStr)
            engine.CreateDatabase()
        Catch ex As Exception
            CreateDB = False
        Finally
            If engine IsNot Nothing Then engine.Dispose()
            engine = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Creates options, then pdacard, stopping with False at the first statement that fails; an
    ''' exception here exits the application.
    ''' </summary>
    Public Function CreateTable() As Boolean
        Try
            CreateTable = False

            Dim sSql As String = "CREATE TABLE options("
            sSql += "code NVARCHAR(20) NOT NULL, "
            sSql += "detail NVARCHAR(40) NULL) "
            If SQLExcuteLocal(sSql) = False Then Exit Function

            sSql = "CREATE TABLE pdacard("
            ' identity(1,1) numbers rows from 1 upward, so inserts leave code out.
            sSql += "code        INT         NOT NULL identity(1,1),    "
            sSql += "gubun       INT DEFAULT 0 NOT NULL,                "
            sSql += "appdate     NVARCHAR(16) DEFAULT '' NOT NULL,      "
            sSql += "appno       NVARCHAR(10) DEFAULT '' NOT NULL,      "
            sSql += "appprice    FLOAT DEFAULT 0 NOT NULL,              "
            sSql += "install     NVARCHAR(2) DEFAULT '' NOT NULL,       "
            sSql += "cardno      NVARCHAR(30) DEFAULT '' NOT NULL,      "
            sSql += "affno       NVARCHAR(4) DEFAULT '' NOT NULL,       "
            sSql += "cardkind    NVARCHAR(30) DEFAULT '' NOT NULL,      "
            sSql += "cardoffname NVARCHAR(30) DEFAULT '' NOT NULL,      "
            sSql += "unitno      NVARCHAR(10) DEFAULT '' NOT NULL,      "
            sSql += "usercode    NVARCHAR(2) DEFAULT '' NOT NULL,       "
            sSql += "username    NVARCHAR(30) DEFAULT '' NOT NULL)      "
            If SQLExcuteLocal(sSql) = False Then Exit Function

            CreateTable = True
        Catch ex As Exception
            Application.Exit()
        End Try

    End Function
    ''' <summary>
    ''' Runs one statement on its own connection, closed in Finally; returns False if opening or
    ''' executing throws, with no detail of the error.
    ''' </summary>
    Public Function SQLExcuteLocal(ByVal ssql As String) As Boolean
        Dim sConn As SqlCeConnection = Nothing
        Try
            SQLExcuteLocal = True
            sConn = New SqlCeConnection(connStr)
            cmd = sConn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = ssql
            If sConn.State = ConnectionState.Closed Then sConn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
        Catch ex As Exception
            SQLExcuteLocal = False
        Finally
            sConn.Close()
        End Try
    End Function
    Private Sub DBTerminate(ByVal m_oConn As SqlCeConnection)
        CloseObj(m_oConn)
    End Sub

    ''' <summary>
    ''' Nothing and connections that are not open are left alone.
    ''' </summary>
    Private Sub CloseObj(ByVal obj As SqlCeConnection)
        If obj IsNot Nothing Then

            If obj.State = ConnectionState.Open Then
                obj.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks the column up in INFORMATION_SCHEMA.COLUMNS with quotes doubled; only the first row is
    ''' read, and no row or a failed query leaves the result False.
    ''' </summary>
    Public Function ColumnExists(ByVal tbName As String, ByVal columnName As String) As Boolean

        Dim sConn As SqlCeConnection = Nothing
        Dim dt As DataTable
        Dim sdr As SqlCeDataReader = Nothing

        dt = New DataTable(tbName)
        Dim sSql As String = ""

        sSql = ""
        sSql += " SELECT  1 AS Expr1 "
        sSql += " FROM INFORMATION_SCHEMA.COLUMNS "
        sSql += " WHERE  (TABLE_NAME = '" + Replace(tbName, "'", "''") + "') AND (COLUMN_NAME = '" + Replace(columnName, "'", "''") + "')"
        GetSQLReaderLocal(sConn, sSql, sdr)
        If sdr IsNot Nothing Then
            While sdr.Read
                If sdr.Item(0).ToString = "1" Then
                    ColumnExists = True
                Else
                    ColumnExists = False
                End If
                Exit While
            End While
        Else
            ColumnExists = False
        End If
        If sdr IsNot Nothing Then sdr.Dispose()
        DBTerminate(sConn)

    End Function
    ''' <summary>
    ''' addSql follows the column name in ALTER TABLE ... ADD, so it carries the type and
    ''' constraints; names go in unquoted. False means either that the column already existed or
    ''' that the statement failed.
    ''' </summary>
    Public Function AddColumn(ByVal tbName As String, ByVal columnName As String, ByVal addSql As String) As Boolean
        Dim strQuery As String = ""

        If Not ColumnExists(tbName, columnName) Then
            strQuery = strQuery & " ALTER TABLE " & tbName _
                & " ADD " & columnName & " " & addSql
            AddColumn = SQLExcuteLocal(strQuery)
        Else
            AddColumn = False
        End If

    End Function
End Module
