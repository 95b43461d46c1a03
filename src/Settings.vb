''' <summary>
''' Keeps Ping.Address across runs in one text file under the application data folder, read back
''' trimmed when it exists.
''' </summary>
Module Settings
    ' THE SAVED ADDRESS: <application data>/TurboPING/Address.txt, e.g. ~/.config/TurboPING/Address.txt
    Private Function SettingsFile() As String
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TurboPING", "Address.txt")
    End Function

    Public Sub LoadSettings()
        If IO.File.Exists(SettingsFile()) Then Ping.Address = IO.File.ReadAllText(SettingsFile()).Trim()
    End Sub

    Public Sub SaveSettings()
        ' WriteAllText needs the folder to exist; CreateDirectory makes it, or does nothing if it
        ' is already there.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(SettingsFile()))
        IO.File.WriteAllText(SettingsFile(), Ping.Address)
    End Sub
End Module
