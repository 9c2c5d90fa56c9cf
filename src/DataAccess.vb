' Reads and writes SQLite database files: every call opens a new connection from "Data Source="
' plus the given file path, runs one statement and closes it again. A file named "config" holds a
' config table, which lists log table names with a processed flag, and a contest table, which maps
' contest names to email addresses. Log tables have the columns of tLogRec plus an autoincrement
' pkey. Most failures appear in an ExceptionHandler dialog rather than reaching the caller, who
' then gets an empty table, 0 or an empty array. ConfigCreate must run before the config methods,
' and CreateNewTable before logAddRecord for that log.
Imports System.Data.SQLite

Public Class DataAccess

    ''' <summary>
    ''' One log row; each field has the same name as a column made by CreateNewTable, and every
    ''' field is text except _points.
    ''' </summary>
    Public Structure tLogRec
        Dim _date As String
        Dim _time As String
        Dim _call As String
        Dim _tenten As String
        Dim _vp As String
        Dim _epc As String
        Dim _p070 As String
        Dim _mode As String
        Dim _name As String
        Dim _qth As String
        Dim _mycounty As String
        Dim _uscounty As String
        Dim _points As Integer
    End Structure

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Hara
    ''' becomes O''Hara.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Loads every row of the query result into a new DataTable named logname. On any failure the
    ''' message and stack trace are shown, and the table, possibly empty and without columns, is
    ''' still returned.
    ''' </summary>
    Public Function GetDataTable(ByVal sql As String, ByVal database As String, ByVal logname As String) As DataTable

        Dim dt As New Data.DataTable()
        Dim dbConnection As SQLiteConnection = Nothing
        Dim dbCmd As Data.SQLite.SQLiteCommand = Nothing

        Try
            Dim connstring As String = "Data Source=" & database
            dbConnection = New SQLiteConnection(connstring)
            dbConnection.Open()
            dbCmd = New Data.SQLite.SQLiteCommand(dbConnection)

            dbCmd.CommandText = sql

            Dim reader As Data.SQLite.SQLiteDataReader = dbCmd.ExecuteReader()
            dt.Load(reader)
            dt.TableName = logname
            reader.Close()
            dbConnection.Close()

        Catch ex As Exception
            Dim emsg As New ExceptionHandler
            emsg.msg2.Text = ex.Message
            emsg.TextBox1.Text = ex.StackTrace
            emsg.ShowDialog()
        Finally
            ' On the failure path the Close inside Try was skipped, so the connection is released
            ' here.
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
            If dbConnection IsNot Nothing Then dbConnection.Close()

        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Open runs before the Try, so a connection failure reaches the caller; a failing statement is
    ''' shown and 0 is returned. values fill the statement's ? parameters in order.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal sql As String, ByVal database As String, ByVal ParamArray values() As Object) As Integer
        Dim ra As Integer
        Dim connstring As String = "Data Source=" & database
        Dim dbConnection As New SQLiteConnection(connstring)
        dbConnection.Open()
        Dim dbCmd As New Data.SQLite.SQLiteCommand(dbConnection)

        dbCmd.CommandText = sql
        For Each value In values
            dbCmd.Parameters.AddWithValue(Nothing, value)
        Next
        Try
            ra = dbCmd.ExecuteNonQuery

        Catch ex As Exception
            Dim emsg As New ExceptionHandler
            emsg.msg2.Text = ex.Message
            emsg.TextBox1.Text = ex.StackTrace
            emsg.ShowDialog()
        Finally
            dbCmd.Dispose()
            dbConnection.Close()

        End Try
        Return ra

    End Function

    ''' <summary>
    ''' Opening, running and any error all happen outside a Try, so failures reach the caller. A
    ''' NULL result or no row at all both become "", the same as a stored empty string.
    ''' </summary>
    Public Function ExecuteScalar(ByVal sql As String, ByVal database As String) As String
        Dim connstring As String = "Data Source=" & database
        Dim dbConnection As New SQLiteConnection(connstring)
        dbConnection.Open()
        Dim dbCmd As New Data.SQLite.SQLiteCommand(dbConnection)

        dbCmd.CommandText = sql
        Dim x As Object = dbCmd.ExecuteScalar
        dbCmd.Dispose()
        dbConnection.Close()
        If x IsNot Nothing AndAlso Not IsDBNull(x) Then
            Return x.ToString
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' The table name is joined in as given, while each text field is quoted through SqlText. The
    ''' column order in flds must match the order of the values appended below.
    ''' </summary>
    Public Sub logAddRecord(rec As tLogRec, logname As String, database As String)
        Dim flds As String = " (`_date`,`_time`,`_call`,`_tenten`,`_vp`,`_epc`,`_p070`,`_mode`,`_name`,`_qth`,`_mycounty`,`_uscounty`,`_points`)"
        Dim sql As String = "INSERT INTO " & logname & flds & " VALUES('"
        sql &= SqlText(rec._date) & "','"
        sql &= SqlText(rec._time) & "','"
        sql &= SqlText(rec._call) & "','"
        sql &= SqlText(rec._tenten) & "','"
        sql &= SqlText(rec._vp) & "','"
        sql &= SqlText(rec._epc) & "','"
        sql &= SqlText(rec._p070) & "','"
        sql &= SqlText(rec._mode) & "','"
        sql &= SqlText(rec._name) & "','"
        sql &= SqlText(rec._qth) & "','"
        sql &= SqlText(rec._mycounty) & "','"
        ' This literal closes the last quote with no following quote, because _points is written
        ' as a bare number.
        sql &= SqlText(rec._uscounty) & "',"
        ' Joining an Integer gives plain digits, e.g. 3 gives "...,3)". pkey is left out so
        ' AUTOINCREMENT supplies it.
        sql &= rec._points & ")"
        ' ExecuteNonQuery already reports statement errors itself; this catches what it lets
        ' through, such as a failure to open the file.
        Try
            ExecuteNonQuery(sql, database)
        Catch ex As Exception
            Dim emsg As New ExceptionHandler
            emsg.msg2.Text = ex.Message
            emsg.TextBox1.Text = ex.StackTrace
            emsg.ShowDialog()
        End Try

    End Sub
    ''' <summary>
    ''' "config" is a relative file path, so it resolves against the current directory. A new entry
    ''' starts with processed=0, so GetTables lists it until ConfigUpdateRecord runs.
    ''' </summary>
    Public Sub ConfigAddRecord(tablename As String)
        ExecuteNonQuery("INSERT INTO config (`tablename`,`processed`) VALUES(?,0)", "config", tablename)
    End Sub
    ''' <summary>
    ''' The file must exist before the two CREATE TABLE statements run against it.
    ''' </summary>
    Public Sub ConfigCreate()
        CreateDatabase("config")
        ExecuteNonQuery("CREATE TABLE config ([tablename] VARCHAR(30) NOT NULL, [processed] INTEGER DEFAULT 0 NOT NULL)", "config")
        ExecuteNonQuery("CREATE TABLE contest ([name] VARCHAR(30) NOT NULL, [email] VARCHAR(50) NOT NULL)", "config")
    End Sub
    ''' <summary>
    ''' Moves the name from GetTables to GetProcessedTables; every row holding that name is updated.
    ''' </summary>
    Public Sub ConfigUpdateRecord(tablename As String)
        ExecuteNonQuery("UPDATE config SET `processed`=1 WHERE `tablename`=?", "config", tablename)
    End Sub
    ''' <summary>
    ''' The square brackets let the log name contain spaces. Only the tenten, vp, epc, p070 and both
    ''' county columns accept NULL.
    ''' </summary>
    Public Sub CreateNewTable(ByVal logname As String, database As String)
        Dim sql As String
        sql = "CREATE TABLE [" & logname & "] (" &
               "[_date] VARCHAR(10)  NOT NULL," &
               "[_time] VARCHAR(5)  NOT NULL," &
               "[_call] VARCHAR(10)  NOT NULL," &
               "[_tenten] VARCHAR(5)  NULL," &
               "[_vp] VARCHAR(5)  NULL," &
               "[_epc] VARCHAR(5) NULL," &
               "[_p070] VARCHAR(5) NULL," &
               "[_mode] VARCHAR(10)  NOT NULL," &
               "[_name] VARCHAR(30)  NOT NULL," &
               "[_qth] VARCHAR(30)  NOT NULL," &
               "[_mycounty] VARCHAR(30) NULL," &
               "[_uscounty] VARCHAR(30) NULL," &
               "[_points] INTEGER DEFAULT 0 NOT NULL," &
               "[pkey] INTEGER  NOT NULL PRIMARY KEY AUTOINCREMENT" &
               ")"
        ExecuteNonQuery(sql, database)
        sql = "CREATE INDEX [" & logname & "_call] ON [" & logname & "]([Callsign]  ASC)"
    End Sub
    ''' <summary>
    ''' Only a Yes answer deletes anything; the rows go but the table and its columns stay.
    ''' </summary>
    Public Sub ClearTable(LogName As String, database As String)
        If MessageBox.Show("This action will delete all records in the table.  Are you sure?",
                           "Delete Records", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            Dim sql = "delete from " & LogName
            ExecuteNonQuery(sql, database)
        End If

    End Sub
    ''' <summary>
    ''' Returns the names still marked processed=0, in the order the query yields them; row(0) is
    ''' the tablename column.
    ''' </summary>
    Public Function GetTables() As String()
        Dim c As New List(Of String)
        Try
            Dim sql As String = "SELECT tablename FROM config where `processed`=0"
            ' GetDataTable reports its own failures and returns an empty table, so a missing
            ' config file gives an empty array here.
            Dim data As DataTable = GetDataTable(sql, "config", "config")
            Dim row As DataRow
            For Each row In data.Rows
                c.Add(row(0))
            Next
        Catch ex As Exception
            Dim emsg As New ExceptionHandler
            emsg.msg2.Text = ex.Message
            emsg.TextBox1.Text = ex.StackTrace
            emsg.TextBox1.Text += vbCrLf & vbCrLf & "If you are seeing this exception, you probably have not created a contest yet.  Select File | New adn create a new contest"
            emsg.ShowDialog()
        End Try
        Return c.ToArray
    End Function

    Public Function GetProcessedTables() As String()
        Dim c As New List(Of String)
        Try
            Dim sql As String = "SELECT tablename FROM config where `processed`=1"
            Dim data As DataTable = GetDataTable(sql, "config", "config")
            Dim row As DataRow
            For Each row In data.Rows
                c.Add(row(0))
            Next
        Catch ex As Exception
            Dim emsg As New ExceptionHandler
            emsg.msg2.Text = ex.Message
            emsg.TextBox1.Text = ex.StackTrace
            emsg.ShowDialog()
        End Try
        Return c.ToArray
    End Function

    ''' <summary>
    ''' Checks the config list, not the schema, so a table created without ConfigAddRecord counts as
    ''' missing.
    ''' </summary>
    Public Function TableExists(tb As String) As Boolean
        Dim sql As String = "SELECT tablename from config where `tablename`='" & SqlText(tb) & "'"
        Dim dt As DataTable = GetDataTable(sql, "config", "config")
        Return (dt.Rows.Count > 0)
    End Function
    Public Sub CreateDatabase(name As String)
        SQLiteConnection.CreateFile(name)
    End Sub


    Public Function TableNames(ByVal db_name As String) As String()
        Dim c As List(Of String) = New List(Of String)
        ' The result also includes SQLite's internal tables, such as sqlite_sequence, which
        ' appears once an AUTOINCREMENT table exists.
        Dim sql As String = "SELECT name FROM sqlite_master WHERE type='table'"
        Dim dt As DataTable = GetDataTable(sql, db_name, "tables")
        For Each row In dt.Rows
            c.Add(row.Item(0))
        Next
        Return c.ToArray
    End Function
    ''' <summary>
    ''' Returns the email of the first matching contest row, or "" when there is none.
    ''' </summary>
    Public Function ContestManager(Contest As String) As String
        Dim em As String = ""
        Dim sql = "select email from contest where `name`='" & SqlText(Contest) & "'"
        Dim data As DataTable = GetDataTable(sql, "config", "manager")
        If data.Rows.Count > 0 Then
            em = data.Rows(0)("email")
        End If
        Return em
    End Function
    Public Function GetColumnNames(TableName As String, database As String) As String()
        Dim c As List(Of String) = New List(Of String)
        ' table_info yields one row per column, with the column name in its "name" field; a table
        ' that does not exist yields no rows and so an empty array.
        Dim sql As String = "pragma table_info(" & TableName & ")"
        Dim dt As DataTable = GetDataTable(sql, database, TableName)
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                c.Add(row.Item("name"))
            Next
        End If
        Return c.ToArray
    End Function
End Class
