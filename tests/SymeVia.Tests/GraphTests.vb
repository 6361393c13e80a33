''' <summary>The latency graph, on screen and for the web page.</summary>
Public Class GraphTests

    Private Shared Function Middle(ByVal Image As Bitmap, ByVal X As Integer) As Integer
        Return Image.GetPixel(X, Image.Height \ 2).ToArgb()
    End Function

    <Theory>
    <InlineData("Bar")>
    <InlineData("Line")>
    Public Sub TheSelectedHostIsGraphedOnScreenAndForTheWeb(ByVal GraphType As String)
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  SetSetting(Settings, "graphtype", GraphType)
                                  SetSetting(Settings, "webmonitorgraph", "true")
                                  AddXml(Settings, ClientXml("Up", "127.0.0.1"))
                                  AddXml(Settings, ClientXml("Down", "down.invalid"))
                              End Sub)
                 RowClicked(Forms.Main.DG, RowIndex("Down"))
                 Tick(3)
                 ' The newest samples sit at the right edge: the offline host's in the offline colour.
                 Dim Red As Integer = Color.FromArgb(255, 0, 0).ToArgb()
                 For Each Image As Bitmap In {Forms.Main.GraphPanelBMP, Forms.Main.WebMonitorBMP}
                     Assert.Equal({Color.Black.ToArgb(), Red}, {Middle(Image, 40), Middle(Image, Image.Width - 1)})
                 Next
                 Assert.Equal(Forms.Main.GraphPanel.Size, Forms.Main.GraphPanelBMP.Size)
                 Assert.Equal(100, Forms.Main.WebMonitorBMP.Height)
                 Dim Replaced As Bitmap() = {Forms.Main.GraphPanelBMP, Forms.Main.WebMonitorBMP}
                 RowClicked(Forms.Main.DG, RowIndex("Up"))
                 Assert.NotEqual(Red, Middle(Forms.Main.GraphPanelBMP, Forms.Main.GraphPanelBMP.Width - 1))
                 ' The images a redraw replaces are released: a released one has no size.
                 Assert.All(Replaced, Sub(Image) Assert.ThrowsAny(Of ArgumentException)(Function() Image.Width))
             End Sub)
    End Sub

End Class
