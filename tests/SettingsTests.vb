''' <summary>
''' Checks that LoadSettings leaves Ping.Address unchanged when no saved file exists, then restores
''' the variable and address.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub WithoutASavedAddressTheDefaultStays()
        Dim Folder As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Dim Address As String = Ping.Address
        ' On Unix, .NET takes the application data folder from XDG_CONFIG_HOME, so a random,
        ' never-created temp folder holds no settings file.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
        Try
            Ping.Address = "google.com"
            Settings.LoadSettings()
            Assert.Equal("google.com", Ping.Address)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
            Ping.Address = Address
        End Try
    End Sub
End Class
