''' <summary>
''' Checks DataAccess against a real database file in a temporary folder of its own. xUnit builds a
''' fresh instance for each test, so every test gets a new folder, and Dispose deletes it with
''' everything written there. NewLog and AddContact prepare the fieldday log that most tests use,
''' HeldOpen looks for a handle left open on the file, and dialogs raised by DataAccess are answered
''' through Answering and ClickButton.
''' </summary>
Public Class DataAccessTests
    Implements IDisposable

    ''' <summary>
    ''' GetRandomFileName gives each instance its own directory, which exists as soon as the
    ''' instance is built.
    ''' </summary>
    Private ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private ReadOnly database As String = IO.Path.Combine(folder, "contest.db")
    Private ReadOnly data As New DataAccess

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(folder, True)
    End Sub

    Private Sub NewLog()
        data.CreateDatabase(database)
        data.CreateNewTable("fieldday", database)
    End Sub

    Private Sub AddContact(callsign As String, name As String)
        Dim rec As New DataAccess.tLogRec With {._date = "2026-06-27", ._time = "18:05", ._call = callsign, ._mode = "CW",
                                                ._name = name, ._qth = "CT", ._points = 2}
        data.logAddRecord(rec, "fieldday", database)
    End Sub

    ''' <summary>
    ''' Each entry of /proc/self/fd is a symbolic link to an open file; readlink writes its target
    ''' into the buffer and returns the length, or -1 on failure, with no terminating null.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function readlink(path As String, buffer As Byte(), size As Integer) As Integer
    End Function

    ''' <summary>Whether this process still has the database file open.</summary>
    Private Function HeldOpen() As Boolean
        ' One buffer serves every descriptor and only the returned length is decoded; Math.Max
        ' turns -1 into an empty string, which cannot equal the database path. This works only
        ' where /proc exists, as on Linux.
        Dim buffer(4095) As Byte
        Return IO.Directory.GetFileSystemEntries("/proc/self/fd").Any(
            Function(fd) Text.Encoding.UTF8.GetString(buffer, 0, Math.Max(readlink(fd, buffer, buffer.Length), 0)) = database)
    End Function

    <Fact>
    Public Sub NewLogIsCreatedWithItsColumns()
        NewLog()
        Assert.Contains("fieldday", data.TableNames(database))
        Assert.Equal({"_date", "_time", "_call", "_tenten", "_vp", "_epc", "_p070", "_mode", "_name", "_qth",
                      "_mycounty", "_uscounty", "_points", "pkey"}, data.GetColumnNames("fieldday", database))
    End Sub

    <Fact>
    Public Sub ContactIsWrittenReadAndChanged()
        NewLog()
        AddContact("W1AW", "O'Neil")
        ' Writing a contact must leave no open handle on the file.
        Assert.False(HeldOpen())
        Dim table = data.GetDataTable("SELECT * FROM fieldday", database, "fieldday")
        Assert.Equal("fieldday", table.TableName)
        ' The apostrophe in O'Neil must survive the write and the read unchanged.
        Assert.Equal("O'Neil", table.Rows(0)("_name"))
        Assert.Equal(2L, table.Rows(0)("_points"))
        Assert.Equal(1, data.ExecuteNonQuery("UPDATE fieldday SET _points=3 WHERE _call='W1AW'", database))
        ' ExecuteScalar is expected to give text: "3" here, and "" on the next line, where no row
        ' matches.
        Assert.Equal("3", data.ExecuteScalar("SELECT _points FROM fieldday", database))
        Assert.Equal("", data.ExecuteScalar("SELECT _tenten FROM fieldday WHERE _call='K1ABC'", database))
        Assert.False(HeldOpen())
    End Sub

    <Fact>
    Public Sub ClearTableDeletesOnlyWhenConfirmed()
        NewLog()
        AddContact("W1AW", "Hiram")
        ' ClearTable asks before deleting; answering No must keep the one contact, and Yes must
        ' empty the table without dropping it.
        Answering(Of Form)(Sub(f) ClickButton(f, "No"), Sub() data.ClearTable("fieldday", database))
        Assert.Equal("1", data.ExecuteScalar("SELECT count(*) FROM fieldday", database))
        Answering(Of Form)(Sub(f) ClickButton(f, "Yes"), Sub() data.ClearTable("fieldday", database))
        Assert.Equal("0", data.ExecuteScalar("SELECT count(*) FROM fieldday", database))
        Assert.Contains("fieldday", data.TableNames(database))
    End Sub

    <Fact>
    Public Sub ConfigListsLogsAndContestManagers()
        Dim before = Environment.CurrentDirectory
        ' The config calls take no database path, so the test works inside the temp folder and
        ' restores the old directory in Finally.
        Environment.CurrentDirectory = folder
        Try
            data.ConfigCreate()
            data.ConfigAddRecord("fieldday")
            Assert.Equal({"fieldday"}, data.GetTables())
            Assert.Empty(data.GetProcessedTables())
            Assert.True(data.TableExists("fieldday"))
            Assert.False(data.TableExists("sweepstakes"))

            ' Updating a log moves it from GetTables to GetProcessedTables.
            data.ConfigUpdateRecord("fieldday")
            Assert.Empty(data.GetTables())
            Assert.Equal({"fieldday"}, data.GetProcessedTables())

            data.ExecuteNonQuery("INSERT INTO contest (name, email) VALUES('Field Day', 'fd@example.org')", "config")
            Assert.Equal("fd@example.org", data.ContestManager("Field Day"))
            Assert.Equal("", data.ContestManager("Sweepstakes"))
        Finally
            Environment.CurrentDirectory = before
        End Try
    End Sub
End Class
