''' <summary>
''' Maidenhead locator system: fields A to R (20 by 10 degrees), squares 0 to 9 (2 by 1 degrees)
''' and subsquares A to X (5 by 2.5 minutes). South latitude and west longitude are negative.
''' </summary>
Public Class MaidenheadLocator

    Public Structure LatLong
        Dim Lat As Double
        Dim [Long] As Double
    End Structure

    ''' <summary>
    ''' Centre of a 2-, 4- or 6-character locator, read in either case.
    ''' </summary>
    Public Shared Function LocatorToLatLong(ByVal locator As String) As LatLong
        Dim loc As String = UCase(locator)
        If Not (loc Like "[A-R][A-R]" Or loc Like "[A-R][A-R]##" Or loc Like "[A-R][A-R]##[A-X][A-X]") Then
            Throw New ArgumentException("Not a Maidenhead locator: " & locator, "locator")
        End If
        Dim ll As LatLong
        Dim lonSize As Double = 20
        Dim latSize As Double = 10
        ll.Long = (Asc(loc(0)) - Asc("A")) * lonSize - 180
        ll.Lat = (Asc(loc(1)) - Asc("A")) * latSize - 90
        If loc.Length >= 4 Then
            lonSize = 2
            latSize = 1
            ll.Long += Val(loc(2)) * lonSize
            ll.Lat += Val(loc(3)) * latSize
        End If
        If loc.Length = 6 Then
            lonSize = 2 / 24
            latSize = 1 / 24
            ll.Long += (Asc(loc(4)) - Asc("A")) * lonSize
            ll.Lat += (Asc(loc(5)) - Asc("A")) * latSize
        End If
        ll.Long += lonSize / 2
        ll.Lat += latSize / 2
        Return ll
    End Function

    ''' <summary>
    ''' The 6-character locator of a point, subsquare in lower case (e.g. FN31pr).
    ''' </summary>
    Public Shared Function LatLongToLocator(ByVal ll As LatLong) As String
        Dim lon As Double = ll.Long + 180
        Dim lat As Double = ll.Lat + 90
        Dim loc As String = Chr(Asc("A") + Int(lon / 20)) & Chr(Asc("A") + Int(lat / 10))
        lon -= Int(lon / 20) * 20
        lat -= Int(lat / 10) * 10
        loc &= Int(lon / 2) & Int(lat)
        lon -= Int(lon / 2) * 2
        lat -= Int(lat)
        loc &= Chr(Asc("a") + Int(lon * 12)) & Chr(Asc("a") + Int(lat * 24))
        Return loc
    End Function
End Class
