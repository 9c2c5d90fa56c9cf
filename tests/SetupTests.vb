''' <summary>
''' Drives the config dialog through Answering. ShowSetup shows it modally, and the answer lambda
''' works its controls, then clicks Button1 to accept or Button2 to cancel. The grid square and
''' coordinate checks read the config fields after Accept, while dst is read as each unit button is
''' clicked. TypeAndLeave moves the focus so that each text box raises its Leave handler.
''' </summary>
Public Class SetupTests

    Private Shared Function ShowSetup(setup As config, answer As Action(Of config)) As DialogResult
        Dim result As DialogResult
        ' T is inferred as config from answer, so the timer waits for this dialog type.
        Answering(answer, Sub() result = setup.ShowDialog())
        Return result
    End Function

    ''' <summary>Types text into a box and moves the focus on, which raises the box's Leave.</summary>
    Private Shared Sub TypeAndLeave(box As TextBox, text As String, nextBox As Control)
        ' Focusing the box first makes the later move to nextBox raise its Leave.
        box.Focus()
        box.Text = text
        nextBox.Focus()
    End Sub

    <Fact>
    Public Sub LoadCopiesTheCallersFieldsIntoTheControlsAndDismissCancels()
        Dim setup As New config With {.GridSquare = "FN31PR", .Latitude = 41.5, .Longitude = -72.5, .dst = 2}
        Dim seen As String = ""
        Dim result = ShowSetup(setup, Sub(f)
                                          seen = f.txtGridSquare.Text & " " & f.txtLatitude.Text & " " & f.txtLongitude.Text & " " &
                                                 f.rbKM.Checked & f.rbSM.Checked & f.rbNM.Checked
                                          f.Button2.PerformClick()
                                      End Sub)
        ' dst 2 checks the third unit button, rbNM.
        Assert.Equal("FN31PR 41.5 -72.5 FalseFalseTrue", seen)
        Assert.Equal(DialogResult.Cancel, result)
    End Sub

    <Fact>
    Public Sub GridSquareLeftFillsTheCoordinatesAndAnEmptyOneKeepsThem()
        Dim setup As New config
        Dim result = ShowSetup(setup, Sub(f)
                                          ' 41.729, -72.708 is the centre of the FN31pr subsquare.
                                          TypeAndLeave(f.txtGridSquare, "FN31pr", f.txtLatitude)
                                          Assert.Equal(41.729, CDbl(f.txtLatitude.Text), 3)
                                          Assert.Equal(-72.708, CDbl(f.txtLongitude.Text), 3)
                                          f.Button1.PerformClick()
                                      End Sub)
        Assert.Equal(DialogResult.OK, result)
        ' Compared in upper case, since the subsquare may come back in lower case.
        Assert.Equal("FN31PR", setup.GridSquare.ToUpper())
        Assert.Equal(41.729, setup.Latitude, 3)
        Assert.Equal(-72.708, setup.Longitude, 3)

        ' The same config is shown again, so Load starts from the accepted values; leaving an
        ' empty grid square must not clear them.
        ShowSetup(setup, Sub(f)
                             TypeAndLeave(f.txtGridSquare, "", f.txtLatitude)
                             f.Button1.PerformClick()
                         End Sub)
        Assert.Equal("FN31PR", setup.GridSquare.ToUpper())
        Assert.Equal(41.729, setup.Latitude, 3)
    End Sub

    <Fact>
    Public Sub CoordinatesLeftFillTheGridSquareUnlessOneIsNotNumeric()
        Dim setup As New config
        Dim grid As String = ""
        ShowSetup(setup, Sub(f)
                             TypeAndLeave(f.txtLatitude, "41.7147", f.txtLongitude)
                             TypeAndLeave(f.txtLongitude, "-72.7272", f.Button1)
                             grid = f.txtGridSquare.Text
                             ' A non-numeric latitude: the grid square read above and the accepted
                             ' latitude must both keep their earlier values.
                             TypeAndLeave(f.txtLatitude, "north", f.Button1)
                             f.Button1.PerformClick()
                         End Sub)
        Assert.Equal("FN31PR", grid.ToUpper())
        Assert.Equal("FN31PR", setup.GridSquare.ToUpper())
        Assert.Equal(41.7147, setup.Latitude)
        Assert.Equal(-72.7272, setup.Longitude)
    End Sub

    <Fact>
    Public Sub UnitButtonsSetDst()
        Dim setup As New config
        Dim seen As String = ""
        ShowSetup(setup, Sub(f)
                             ' dst is read after each click and before Accept: SM gives 1, NM 2,
                             ' KM 0, NM 2, hence "1202".
                             For Each unit In {f.rbSM, f.rbNM, f.rbKM, f.rbNM}
                                 unit.PerformClick()
                                 seen &= setup.dst
                             Next
                             f.Button1.PerformClick()
                         End Sub)
        Assert.Equal("1202", seen)
        Assert.Equal(2, setup.dst)
    End Sub
End Class
