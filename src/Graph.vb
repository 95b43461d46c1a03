' Keeps an off-screen bitmap sized to GraphBox and redraws it from Ping.PingTimes on each call to
' Draw. GetPoints turns the newest pings into points and also sets AvgPing, which Draw then
' prints. A graph wider than 200 pixels is cleared and drawn as a line graph with a grid. Narrower
' graphs keep their old content under a faint fill and draw only the latest ping as a horizontal
' line. UpdateDimensions has to run before Draw, and again after every resize.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Module Graph

#Region "Setup Properties Drawing"
    Public Dimensions As Rectangle
    Private _GraphBitmap As Bitmap
    Private _Graphics As Graphics
    Private Points() As PointF
    Private AvgY As Single
    Private AvgPing As Single
    Private TotalPingTime As TimeSpan
    Private PingsPerSecond As Double
    Private PingsString As String

    '============= GRAPH APPEARANCE =============
    Public PingsPerPixel As Integer = 1 ' THIS WILL CONTROL HOW MANY PIXELS WIDE EACH PING IS
    '============================================
    Private Sub CalculateDimensions()
        ' PINGTIMES IN STORED LIST FAR EXCEED THE WIDTH OF THE GRAPH, WHICH ALLOWS FOR ZOOMING IN
    End Sub
#End Region

#Region "Loading"
    Public Sub UpdateDimensions()
        Dimensions = FormMain.GraphBox.DisplayRectangle
        ' The Graphics object is disposed before the bitmap it draws on, and both are then
        ' replaced at the new size.
        If _Graphics IsNot Nothing Then _Graphics.Dispose()
        If _GraphBitmap IsNot Nothing Then _GraphBitmap.Dispose()
        _GraphBitmap = New Bitmap(Dimensions.Width, Dimensions.Height, Imaging.PixelFormat.Format32bppRgb)
        _Graphics = Graphics.FromImage(_GraphBitmap)
        _Graphics.CompositingMode = CompositingMode.SourceOver
        _Graphics.SmoothingMode = SmoothingMode.HighQuality
        _Graphics.CompositingQuality = CompositingQuality.AssumeLinear
        _Graphics.PixelOffsetMode = PixelOffsetMode.None
    End Sub
#End Region

#Region "Drawing"

#Region "Prepare Graphic"

    '============= GRAPH APPEARANCE =============
    Private BGColor As Color = Color.FromArgb(127, 0, 0, 0)
    ''' <summary>
    ''' In fading mode this alpha-15 fill is laid over the previous frame on each tick, so older
    ''' lines darken gradually instead of being cleared.
    ''' </summary>
    Private BGSlowFade As Color = Color.FromArgb(15, 0, 0, 0)
    Private BGSlowFadeBrush As New SolidBrush(BGSlowFade)
    ''' <summary>
    ''' Used when the latest point has Y of 0 or less, meaning the ping in ms reached the graph
    ''' height; for example, a height of 100 with a ping of 120 gives Y of -20.
    ''' </summary>
    Private BGSlowFadeAlert As Color = Color.FromArgb(127, 255, 0, 0)
    Private BGSlowFadeAlertBrush As New SolidBrush(BGSlowFadeAlert)
    '=========== GENERAL TEXT APPEARANCE ===========
    Private PingFont As New Font("Consolas", 9)
    Private PingBrush As New SolidBrush(Color.FromArgb(255, 15, 95, 0))
    '============= GRAPH LINE APPEARANCE =============
    Private GraphPen As New Pen(New SolidBrush(Color.FromArgb(255, 255, 190, 50)), 1)
    Private AvgPen As New Pen(New SolidBrush(Color.FromArgb(255, 255, 255, 0)), 2)
    Private CurrentPen As New Pen(New SolidBrush(Color.FromArgb(255, 255, 255, 255)), 1)
    Private GridPen As New Pen(New SolidBrush(Color.FromArgb(31, 255, 255, 255)), 1)
    '================================================
    Public Sub Draw()
        Points = GetPoints()
        ' DrawLines needs at least two points, so a single ping draws only the text.
        If Points.Length > 1 Then
            If Dimensions.Width > 200 Then DrawModeGraph()
            If Dimensions.Width <= 200 Then DrawModeFading()
        End If
        TotalPingTime = Now - Ping.PingStarted
        ' Pings per second is the ping count divided by the seconds since Ping.PingStarted; for
        ' example, 50 pings over 25 s prints "2.0000 p/s".
        PingsPerSecond = Ping.PingTimes.Count / TotalPingTime.TotalSeconds
        PingsString = PingsPerSecond.ToString("0.0000") & " p/s"
        _Graphics.DrawString(Ping.Address, PingFont, PingBrush, New PointF(1, 0))
        _Graphics.DrawString(AvgPing.ToString("0.00") & " ms", PingFont, PingBrush, New PointF(1, 13))
        _Graphics.DrawString(PingsString, PingFont, PingBrush, New PointF(1, 25))
    End Sub
#End Region

    Public Sub DrawModeGraph()
        SetQuality(True)
        _Graphics.Clear(BGColor)
        _Graphics.DrawLines(GraphPen, Points)
        DrawGrid()
    End Sub

#Region "UltraFading Mode"
    Public Sub DrawModeFading()
        SetQuality(False)
        ' There is no Clear here, so earlier lines remain beneath the translucent fill.
        If Points.Last.Y > 0 Then _Graphics.FillRectangle(BGSlowFadeBrush, Dimensions) Else _Graphics.FillRectangle(BGSlowFadeAlertBrush, Dimensions)
        _Graphics.DrawLine(CurrentPen, 0, Points.Last.Y, Dimensions.Width - 1, Points.Last.Y)
    End Sub
#End Region

    Public Sub DrawGrid()
        ' Rungs are 10 pixels apart, counted up from the bottom. With one pixel per millisecond on
        ' the Y scale, each rung marks 10 ms.
        For Rung As Integer = 0 To Dimensions.Height Step 10
            _Graphics.DrawLine(GridPen, 0, Dimensions.Height - Rung, Dimensions.Width - 1, Dimensions.Height - Rung)
        Next
    End Sub

#End Region

#Region "PerPixel Calculator"

    Public Function GetPoints() As PointF()
        Dim TotalPings As Integer = Ping.PingTimes.Count
        ' Takes a few pings more than the width needs. For example, a width of 300 at 2 pings per
        ' pixel uses up to 602 of the newest pings, or all of them if there are fewer.
        Dim WidthInPings As Integer = (Dimensions.Width * PingsPerPixel) + 2
        Dim NumberOfPingsToUse As Integer = IIf(TotalPings < WidthInPings, TotalPings, WidthInPings)
        Dim ReturnPoints(NumberOfPingsToUse - 1) As PointF

        Dim PingTime As Single = 0
        Dim PingTotal As Integer = 0

        ' To try and fit each point into the given width, see if more pings
        ' can be fed into each X coordinate to create a horizontal slope
        ' for intermediate points
        For iPx = 0 To NumberOfPingsToUse - 1
            ' Places the newest pings at the right edge, with each ping taking 1/PingsPerPixel of
            ' a pixel. With 602 pings, 2 per pixel and a width of 300, X runs from 0 to 300.5.
            ReturnPoints(iPx).X = Dimensions.Width - (NumberOfPingsToUse / PingsPerPixel) + (iPx / PingsPerPixel) + 1
            PingTime = Ping.PingTimes(Ping.PingTimes.Count - NumberOfPingsToUse + iPx)
            ' Y is one pixel per millisecond, measured from the bottom, so a higher ping is drawn
            ' higher up.
            ReturnPoints(iPx).Y = Dimensions.Height - PingTime
            PingTotal += PingTime
        Next

        ' The average covers only the pings that were plotted.
        AvgPing = PingTotal / NumberOfPingsToUse
        Return ReturnPoints
    End Function
#End Region

#Region "Averaging Code"

    Public NumAverages As Integer = 12 ' WHAT EXPONENT WOULD YOU LIKE TO USE FOR NUMBER OF AVERAGES
    ''' <summary>
    ''' Index k holds the window of the newest 2^(k+1) pings, from 2 up to 4096 when NumAverages is
    ''' 12.
    ''' </summary>
    Public PingTotals(NumAverages - 1) As Integer
    Public PingAverages(NumAverages - 1) As Single
    Public AveragesPoints(NumAverages - 1) As PointF

    Public Sub CalculateAverages()
        For i = 0 To NumAverages - 1
            PingTotals(i) = 0
        Next
        Dim BiggestAverage As Double = 2 ^ NumAverages - 1
        ' Caps the last index at 4095, so at most 4096 pings are read, or every ping when there
        ' are fewer.
        BiggestAverage = IIf(Ping.PingTimes.Count > BiggestAverage, BiggestAverage, Ping.PingTimes.Count - 1)

        Dim ThisPing As Integer

        For i As Integer = 0 To BiggestAverage
            ThisPing = Ping.PingTimes(Ping.PingTimes.Count - i - 1)
            For j = 1 To NumAverages
                ' The ping i places from the newest falls into every window larger than i; for
                ' example, i = 3 counts toward the windows of 4, 8 and so on.
                If i < (2 ^ j) Then
                    PingTotals(j - 1) += ThisPing
                End If
            Next
        Next

        Dim PowerOf2 As Integer
        Dim NumberToUse As Integer
        For pow = 1 To NumAverages
            PowerOf2 = 2 ^ pow
            ' A window larger than the history is divided by the actual count; for example, 5
            ' pings in the window of 8 are divided by 5.
            If PowerOf2 > Ping.PingTimes.Count Then
                NumberToUse = Ping.PingTimes.Count
            Else
                NumberToUse = PowerOf2
            End If
            PingAverages(pow - 1) = PingTotals(pow - 1) / NumberToUse
        Next
    End Sub

#End Region

#Region "Anti-Aliasing"
    Public Sub SetQuality(ByVal High As Boolean)
        If High = True Then
            ' SmoothingMode serves as the flag for both settings, so they change only when the
            ' mode actually switches.
            If _Graphics.SmoothingMode = SmoothingMode.None Then
                _Graphics.SmoothingMode = SmoothingMode.HighQuality
                _Graphics.CompositingQuality = CompositingQuality.HighQuality
            End If
        Else
            If Not _Graphics.SmoothingMode = SmoothingMode.None Then
                _Graphics.SmoothingMode = SmoothingMode.None
                _Graphics.CompositingQuality = CompositingQuality.HighSpeed
            End If
        End If
    End Sub
#End Region

    Public ReadOnly Property GraphBitmap() As Bitmap
        Get
            ' Returns the same bitmap that Draw keeps writing into, until UpdateDimensions
            ' replaces it.
            Return _GraphBitmap
        End Get
    End Property

End Module
