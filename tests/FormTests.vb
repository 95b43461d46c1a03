''' <summary>
''' Drives the one shared FormMain from TestForm, raising events through its protected On... methods
''' and pumping the message loop so the ping timer ticks. Tests run one at a time on real state, so
''' each puts back the address, interval, zoom or size that later tests rely on.
''' </summary>
Public Class FormTests
    Private Const WM_KEYDOWN As Integer = &H100

    <Fact>
    Public Sub StartShowsTheSavedAddress()
        Assert.Equal("127.0.0.1", Form.TextBoxAddress.Text)
        Assert.Equal("127.0.0.1", Ping.Address)
    End Sub

    <Fact>
    Public Sub EachTickRecordsAPingAndDrawsItsText()
        Dim Before As Integer = Ping.PingTimes.Count
        Pump(500)
        Assert.InRange(Ping.PingTimes.Count, Before + 2, Before + 60)
        ' A loopback reply should take well under 100 ms; an unanswered ping would record the 1000
        ' ms timeout.
        Assert.InRange(Ping.PingTimes.Last, 0, 100)
        Assert.Same(Graph.GraphBitmap, Form.GraphBox.Image)
        ' The address, the ms and the p/s are drawn in green at the top left.
        Dim Green As Integer = 0
        For X = 0 To 60
            For Y = 0 To 36
                ' Counts top-left pixels with green above 40; more than 20 is taken as drawn text.
                If Graph.GraphBitmap.GetPixel(X, Y).G > 40 Then Green += 1
            Next
        Next
        Assert.True(Green > 20)
    End Sub

    <Fact>
    Public Sub IntervalBoxSetsTheTimerInterval()
        Form.PingSpeedControl.Value = 40
        Assert.Equal(40, Form.PingTimer.Interval)
        Form.PingSpeedControl.Value = 10
    End Sub

    <Fact>
    Public Sub PingsPerPixelBoxZoomsTheHistory()
        Ping.PingTimes.AddRange({5, 5, 5})
        Form.NumericUpDownWidth.Value = 2
        Dim Points = Graph.GetPoints()
        ' The width is reset before the assert so a failure still leaves it at 1; with 2 pings per
        ' pixel the last two points are 1 / 2 = 0.5 px apart.
        Form.NumericUpDownWidth.Value = 1
        Assert.Equal(0.5F, Points(Points.Length - 1).X - Points(Points.Length - 2).X)
    End Sub

    <Fact>
    Public Sub NewAddressIsTestedWhenTheBoxIsLeft()
        ' An unresolvable name and an empty one both fail: the box turns red, the address is kept
        ' and the timer stops.
        For Each Bad In {"nosuchhost.invalid", ""}
            Form.TextBoxAddress.Text = Bad
            Raise(Form.TextBoxAddress, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(Color.Red, Form.TextBoxAddress.BackColor)
            Assert.Equal("127.0.0.1", Ping.Address)
            Assert.False(Form.PingTimer.Enabled)
        Next
        For Each Good In {"127.0.0.1", "127.0.0.2", "127.0.0.1"}
            Form.TextBoxAddress.Text = Good
            Raise(Form.TextBoxAddress, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(Color.White, Form.TextBoxAddress.BackColor)
            Assert.Equal(Good, Ping.Address)
            Assert.True(Form.PingTimer.Enabled)
        Next
    End Sub

    ''' <summary>
    ''' Where the client area, and so the graph, is on the screen by the window's own frame sizes: a
    ''' border on the left, right and bottom, and the title bar above. (Under X the window manager
    ''' draws the real frame, which need not match these.)
    ''' </summary>
    Private Function ClientOrigin() As Point
        ' Half the spare width is one side border (Width 300 with client width 284 gives 8); the
        ' client top then comes from the bottom edge, so the title bar is never measured.
        Dim Border As Integer = (Form.Width - Form.ClientSize.Width) \ 2
        Return New Point(Form.Left + Border, Form.Bottom - Border - Form.ClientSize.Height)
    End Function

    <Fact>
    Public Sub ClickOnTheGraphTogglesFrameAndControlsWithTheGraphInPlace()
        Dim GraphAt As Point = ClientOrigin()
        Raise(Form.GraphBox, "OnClick", EventArgs.Empty)
        Assert.Equal(FormBorderStyle.None, Form.FormBorderStyle)
        Assert.False(Form.PanelPingChannelControl.Visible)
        ' The same screen point without the frame means the window itself moved by the frame's
        ' size.
        Assert.Equal(GraphAt, ClientOrigin())
        Raise(Form.GraphBox, "OnClick", EventArgs.Empty)
        Assert.Equal(FormBorderStyle.Sizable, Form.FormBorderStyle)
        Assert.True(Form.PanelPingChannelControl.Visible)
        Assert.Equal(GraphAt, ClientOrigin())
    End Sub

    <Fact>
    Public Sub ArrowKeyDownMovesTheWindow()
        Dim Left As Integer = Form.Left
        Dim Top As Integer = Form.Top
        ' The filter only watches: the key still goes on to the focused control.
        Assert.False(Application.FilterMessage(Message.Create(Form.TextBoxAddress.Handle, WM_KEYDOWN, New IntPtr(Keys.Right), IntPtr.Zero)))
        Application.FilterMessage(Message.Create(Form.TextBoxAddress.Handle, WM_KEYDOWN, New IntPtr(Keys.Up), IntPtr.Zero))
        ' One pixel per arrow key: Right adds 1 to Left, Up takes 1 from Top.
        Assert.Equal(Left + 1, Form.Left)
        Assert.Equal(Top - 1, Form.Top)
    End Sub

    <Fact>
    Public Sub ResizeEndRebuildsTheGraphAtTheNewSize()
        Form.Width += 40
        ' The bitmap is rebuilt by the resize-end handler, raised by hand after the width changes.
        Raise(Form, "OnResizeEnd", EventArgs.Empty)
        Assert.Equal(Form.GraphBox.DisplayRectangle.Size, Graph.GraphBitmap.Size)
        Form.Width -= 40
        Raise(Form, "OnResizeEnd", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheAddressForTheNextStart()
        Ping.Address = "127.0.0.2"
        Raise(Form, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
        Ping.Address = "127.0.0.1"
        Settings.LoadSettings()
        Assert.Equal("127.0.0.2", Ping.Address)
        Ping.Address = "127.0.0.1"
        Settings.SaveSettings()
    End Sub
End Class
