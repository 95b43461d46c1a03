' Runs the main window of a ping monitor, where a timer repeatedly takes one ping measurement and
' then redraws the Graph bitmap into GraphBox. On load it measures the window frame, restores
' settings and sizes the graph, and on close it saves settings. Clicking the graph toggles between
' a framed window and a borderless one, moving the window so the graph stays in place on screen.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    '============= VAR STORE BORDER SIZE AFTER LOAD =============
    Private BorderWidth As Integer
    ''' <summary>
    ''' Both sizes are measured only once, at load, and SwitchFormState reuses them on every toggle.
    ''' </summary>
    Private TitleBarHeight As Integer

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.AddMessageFilter(New MyAppFilter(Me))
        BorderWidth = GetBorderWidth()
        TitleBarHeight = GetTitleHeight()

        ' Settings must load first because Ping.Address is read on the next line.
        Settings.LoadSettings()
        TextBoxAddress.Text = Ping.Address

        ' Creates the bitmap that PaintGraph draws into, so it has to run before the first paint.
        Graph.UpdateDimensions()
        PaintGraph()
    End Sub

    Public Sub FormMain_KeyDown(ByVal Shift As Boolean, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Holding Shift moves the window 10 pixels per key press instead of 1.
        Dim StepSize As Integer = IIf(Shift, 10, 1)
        Select Case e.KeyCode
            Case Keys.Left
                Me.Left -= StepSize
            Case Keys.Right
                Me.Left += StepSize
            Case Keys.Up
                Me.Top -= StepSize
            Case Keys.Down
                Me.Top += StepSize
        End Select
    End Sub

    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Settings.SaveSettings()
    End Sub

    Private Sub FormMain_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Graph.UpdateDimensions()
        PaintGraph()
    End Sub

    Private Sub PingTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingTimer.Tick
        ' The timer stays stopped while measuring and painting, so a slow ping cannot start
        ' overlapping ticks, and the next interval counts from the end of painting.
        PingTimer.Stop()
        Ping.Measure()
        PaintGraph()
        PingTimer.Start()
    End Sub

    Public Sub PaintGraph()
        Graph.Draw()
        GraphBox.Image = Graph.GraphBitmap
        GraphBox.Update()
    End Sub

#Region "GUI Control"

    Private Sub PingSpeedControl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingSpeedControl.ValueChanged
        Try
            ' Any exception, such as Timer rejecting an interval below 1, is swallowed, and the
            ' previous interval stays.
            PingTimer.Interval = Convert.ToInt32(PingSpeedControl.Value)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NumericUpDownWidth_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDownWidth.ValueChanged
        Graph.PingsPerPixel = Convert.ToInt32(NumericUpDownWidth.Value)
    End Sub

    Private Sub TextBoxAddress_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAddress.LostFocus
        Dim NewAddress As String = TextBoxAddress.Text
        ' An unchanged address skips the test while pinging goes on. If the test fails, the old
        ' address is kept and the timer is left stopped, so typing the old address back tests it.
        If Ping.Address = NewAddress AndAlso PingTimer.Enabled Then Return
        PingTimer.Stop()
        If Ping.Test(NewAddress) Then
            Ping.Address = NewAddress
            TextBoxAddress.BackColor = Color.White
            PingTimer.Start()
        Else
            TextBoxAddress.BackColor = Color.Red
        End If
    End Sub

    Private Sub GraphBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphBox.Click
        SwitchFormState()
    End Sub

#Region "Auxillary Code"
    Public Sub SwitchFormState()
        If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable Then
            ' Removing the frame shifts the window down by one border plus the title bar and right
            ' by one border, so the client area stays where it was; the other branch undoes this
            ' shift.
            Me.Top += (BorderWidth + TitleBarHeight)
            Me.Left += BorderWidth
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Else
            Me.Top -= (BorderWidth + TitleBarHeight)
            Me.Left -= BorderWidth
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        End If
        PanelPingChannelControl.Visible = Not PanelPingChannelControl.Visible
    End Sub

    Function GetBorderWidth() As Integer
        ' One border sits on each side, so half the width difference is one border; for example, a
        ' width of 316 with a client width of 300 gives 8.
        Return (Me.Width - Me.ClientSize.Width) / 2
    End Function

    Function GetTitleHeight() As Integer
        ' The height difference is the title bar plus the top and bottom borders; for example, 339
        ' minus a client height of 300 minus 2×8 gives 23.
        Return (Me.Height - Me.ClientSize.Height) - (2 * GetBorderWidth())
    End Function

#End Region

#End Region

End Class
