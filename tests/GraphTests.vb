Public Class GraphTests
    <Fact>
    Public Sub DrawingFollowsTheHistoryModeWhenWideAndTheFadingModeWhenNarrow()
        Dim Size As Size = Form.ClientSize
        Try
            ' Wide: the history line, 35 ms drawn 35 px up from the bottom at the right edge.
            Ping.PingTimes.AddRange(Enumerable.Repeat(35L, 10))
            Graph.Draw()
            Dim Line As Color = Graph.GraphBitmap.GetPixel(Graph.Dimensions.Width - 5, Graph.Dimensions.Height - 35)
            Assert.True(Line.R > 100 AndAlso Line.B < Line.R \ 2, Line.ToString())

            ' Narrow: the newest time as a line across, with the red alert once it reaches the height.
            Form.ClientSize = New Size(180, Size.Height)
            Raise(Form, "OnResizeEnd", EventArgs.Empty)
            Ping.PingTimes.Add(Graph.Dimensions.Height - 1)
            Graph.Draw()
            Assert.Equal(Color.FromArgb(0, 0, 0).ToArgb(), Graph.GraphBitmap.GetPixel(90, 40).ToArgb())
            Assert.True(Graph.GraphBitmap.GetPixel(90, 1).GetBrightness() > 0.5)
            Ping.PingTimes.Add(Graph.Dimensions.Height)
            Graph.Draw()
            Dim Alert As Color = Graph.GraphBitmap.GetPixel(90, 40)
            Assert.True(Alert.R > 100 AndAlso Alert.G < 20, Alert.ToString())
        Finally
            Form.ClientSize = Size
            Raise(Form, "OnResizeEnd", EventArgs.Empty)
        End Try
    End Sub
End Class
