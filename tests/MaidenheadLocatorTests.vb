''' <summary>
''' Checks both conversions of MaidenheadLocator against known squares, and checks that malformed
''' locators are rejected.
''' </summary>
Public Class MaidenheadLocatorTests

    ''' <summary>
    ''' JJ is field 9 each way: 9*20-180+10 = 10 longitude and 9*10-90+5 = 5 latitude. JJ00 narrows
    ''' to a 2 by 1 degree square, giving 1 and 0.5.
    ''' </summary>
    <Theory>
    <InlineData("FN31pr", 41.729, -72.708)>
    <InlineData("fn31PR", 41.729, -72.708)>
    <InlineData("JJ00", 0.5, 1.0)>
    <InlineData("JJ", 5.0, 10.0)>
    Public Sub LocatorGivesTheCentreOfItsSquare(locator As String, lat As Double, lon As Double)
        Dim ll = MaidenheadLocator.LocatorToLatLong(locator)
        Assert.Equal(lat, ll.Lat, 3)
        Assert.Equal(lon, ll.Long, 3)
    End Sub

    ''' <summary>
    ''' Cases: wrong length, field letter past R, subsquare letter past X.
    ''' </summary>
    <Theory>
    <InlineData("FN3")>
    <InlineData("SN31")>
    <InlineData("FN31py")>
    Public Sub UnreadableLocatorRaisesArgumentException(locator As String)
        Assert.Throws(Of ArgumentException)(Sub() MaidenheadLocator.LocatorToLatLong(locator))
    End Sub

    <Theory>
    <InlineData(41.7147, -72.7272, "FN31pr")>
    Public Sub PointGivesItsSixCharacterLocator(lat As Double, lon As Double, locator As String)
        Dim ll As MaidenheadLocator.LatLong
        ll.Lat = lat
        ll.Long = lon
        Assert.Equal(locator, MaidenheadLocator.LatLongToLocator(ll), ignoreCase:=True)
    End Sub
End Class
