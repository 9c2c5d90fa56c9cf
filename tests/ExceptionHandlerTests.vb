''' <summary>
''' Makes DataAccess fail on a table that does not exist, then checks both the error dialog and the
''' fallback result. ReadAndClose copies the dialog's message and stack trace into fields before
''' clicking Button1. Because of that, the test body can assert on them after the modal call
''' returns.
''' </summary>
Public Class ExceptionHandlerTests
    Implements IDisposable

    Private ReadOnly database As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly data As New DataAccess
    Private message As String = ""
    Private trace As String = ""

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(database)
    End Sub

    Private Sub ReadAndClose(dialog As ExceptionHandler)
        message = dialog.msg2.Text
        trace = dialog.TextBox1.Text
        dialog.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub FailingQueryIsShownAndAnEmptyTableReturned()
        data.CreateDatabase(database)
        Dim table As DataTable = Nothing
        Answering(Of ExceptionHandler)(AddressOf ReadAndClose, Sub() table = data.GetDataTable("SELECT * FROM nolog", database, "nolog"))
        Assert.Contains("no such table", message)
        Assert.Contains("GetDataTable", trace)
        ' A failed query yields an empty table, not Nothing.
        Assert.Equal(0, table.Rows.Count)
    End Sub

    <Fact>
    Public Sub FailingStatementIsShownAndZeroReturned()
        data.CreateDatabase(database)
        ' Starts at -1, so the zero asserted below proves the call returned a value.
        Dim changed As Integer = -1
        Answering(Of ExceptionHandler)(AddressOf ReadAndClose, Sub() changed = data.ExecuteNonQuery("DELETE FROM nolog", database))
        Assert.Contains("no such table", message)
        Assert.NotEqual("", trace)
        Assert.Equal(0, changed)
    End Sub
End Class
