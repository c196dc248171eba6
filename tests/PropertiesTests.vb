''' <summary>
''' Edit > Properties: OK saves the settings only once every check has passed.
''' </summary>
Public Class PropertiesTests

    <Theory>
    <InlineData("BufferSize")>
    <InlineData("HotSpot_sel")>
    Sub OKWithAnEmptyNumberBoxSaysWhyAndSavesNothing(box As String)
        My.Settings.TrafficPattern = 0
        My.Settings.buffersize = 4
        Dim dialog As New Properties()
        dialog.Show()
        dialog.Controls.Find(box, True).Single().Text = ""
        Assert.Equal(1, MessageBoxesShownBy(Sub() dialog.OK.PerformClick()))
        Assert.True(dialog.Visible)
        Assert.Equal(4, My.Settings.buffersize)
        dialog.Close()
    End Sub
End Class
