''' <summary>
''' A form that keeps a Maidenhead grid square and a latitude/longitude pair in step. Leaving the
''' grid box converts it to coordinates, and leaving either coordinate box converts back once both
''' are numeric. The public fields carry values in and out: the caller sets them before showing the
''' form, config_Load copies them into the controls, and the handlers update them. dst records which
''' of three radio buttons was clicked (0, 1 or 2).
''' </summary>
Public Class config
    Public GridSquare As String = ""
    Public Latitude As Double = 0.0
    Public Longitude As Double = 0.0
    Public dst As Integer = 0

    Private Sub txtGridSquare_Leave(sender As Object, e As EventArgs) Handles txtGridSquare.Leave
        ' An empty box keeps the previous grid square and coordinates.
        If txtGridSquare.Text <> "" Then
            GridSquare = txtGridSquare.Text
            Compute_LatLon()
        End If
    End Sub
    Private Sub Compute_LatLon()
        Dim ll As MaidenheadLocator.LatLong
        ll = MaidenheadLocator.LocatorToLatLong(GridSquare)
        txtLatitude.Text = ll.Lat.ToString()
        txtLongitude.Text = ll.Long.ToString()
        Latitude = ll.Lat
        Longitude = ll.Long
    End Sub
    Private Sub Compute_Grid()
        Dim ll As MaidenheadLocator.LatLong
        ll.Lat = CDbl(txtLatitude.Text)
        ll.Long = CDbl(txtLongitude.Text)
        Latitude = ll.Lat
        Longitude = ll.Long
        GridSquare = MaidenheadLocator.LatLongToLocator(ll)
        txtGridSquare.Text = GridSquare
    End Sub

    Private Sub txtLatitude_Leave(sender As Object, e As EventArgs) Handles txtLatitude.Leave, txtLongitude.Leave
        ' Both boxes must be numeric, so editing one while the other is blank or text leaves the
        ' grid unchanged.
        If IsNumeric(txtLatitude.Text) And IsNumeric(txtLongitude.Text) Then Compute_Grid()
    End Sub

    Private Sub config_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtLatitude.Text = Latitude
        txtLongitude.Text = Longitude
        txtGridSquare.Text = GridSquare
        ' A dst value outside 0–2 leaves all three buttons unchecked.
        rbKM.Checked = (dst = 0)
        rbSM.Checked = (dst = 1)
        rbNM.Checked = (dst = 2)
    End Sub

    Private Sub rbKM_Click(sender As Object, e As EventArgs) Handles rbKM.Click
        dst = 0
    End Sub

    Private Sub rbSM_Click(sender As Object, e As EventArgs) Handles rbSM.Click
        dst = 1
    End Sub

    Private Sub rbNM_Click(sender As Object, e As EventArgs) Handles rbNM.Click
        dst = 2
    End Sub
End Class
