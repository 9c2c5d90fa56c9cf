''' <summary>
''' A caller of the library: fills the Setup dialog, shows it and prints what it reads back on
''' Accept; then writes a contact to a log database through DataAccess and prints the rows.
''' </summary>
Module Example
    <STAThread>
    Sub Main(args As String())
        Dim setup As New config With {.GridSquare = "FN31PR", .Latitude = 41.729, .Longitude = -72.708, .dst = 1}
        If setup.ShowDialog() = DialogResult.OK Then
            Console.WriteLine("Grid square {0}, latitude {1}, longitude {2}, distance unit {3}",
                              setup.GridSquare, setup.Latitude, setup.Longitude, {"KM", "SM", "NM"}(setup.dst))
        End If

        Dim database As String = If(args.Length > 0, args(0), "example.db")
        Dim data As New DataAccess
        If Not IO.File.Exists(database) Then
            data.CreateDatabase(database)
            data.CreateNewTable("fieldday", database)
        End If
        Dim rec As New DataAccess.tLogRec With {._date = Format(Now, "yyyy-MM-dd"), ._time = Format(Now, "HH:mm"),
                                                ._call = "W1AW", ._mode = "CW", ._name = "O'Neil", ._qth = "CT", ._points = 2}
        data.logAddRecord(rec, "fieldday", database)
        For Each row As DataRow In data.GetDataTable("SELECT * FROM fieldday", database, "fieldday").Rows
            Console.WriteLine(String.Join(" | ", row.ItemArray))
        Next
    End Sub
End Module
