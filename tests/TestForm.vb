<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's own window, started once for all tests as the program starts it: the address
''' 127.0.0.1 is saved first, in a settings folder of the tests' own, and the default instance
''' of FormMain is shown.
''' </summary>
Module TestForm
    Private _Form As FormMain

    Public ReadOnly Property Form As FormMain
        Get
            If _Form Is Nothing Then
                Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
                Ping.Address = "127.0.0.1"
                Settings.SaveSettings()
                Ping.Address = "google.com"
                _Form = Global.TurboPING.My.MyProject.Forms.FormMain
                _Form.Show()
                Pump(100)
            End If
            Return _Form
        End Get
    End Property

    ''' <summary>Runs the message loop, and so the ping timer, for the given time.</summary>
    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Raises an event as Windows Forms does, through its protected On... method.</summary>
    Public Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub
End Module
