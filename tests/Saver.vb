''' <summary>
''' Runs the built PMachine.exe as a child process, as a user starts it, under the test's X
''' display or a two-screen one of its own, with MONO_IOMAP=all and ApplicationData in a
''' temporary folder of its own.
''' </summary>
Friend Class Saver
    Public ReadOnly ConfigHome As String = Path.Combine(Path.GetTempPath(), "pmachine-" & Path.GetRandomFileName())
    Public ReadOnly PresetsFolder As String = Path.Combine(ConfigHome, "P machine", "presets")
    Public ReadOnly SettingsFile As String = Path.Combine(ConfigHome, "P machine", "settings.set")
    Public Program As Process
    Public Display As String = Environment.GetEnvironmentVariable("DISPLAY")

    Public Sub Start(argument As String)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PMachine.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & argument) With {.UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("XDG_CONFIG_HOME") = ConfigHome
        info.EnvironmentVariables("DISPLAY") = Display
        Program = Process.Start(info)
    End Sub

    ''' <summary>
    ''' Waits until the full-screen scene is on the display, then lets it run for a while.
    ''' </summary>
    Public Sub WaitForScene()
        Dim giveUp As Date = Date.Now.AddSeconds(60)
        Do Until Xdotool("search --onlyvisible --name ^Form1$") <> ""
            Assert.False(Program.HasExited, "the program ended before it showed its scene")
            Assert.True(Date.Now < giveUp, "no scene after 60 s")
            Threading.Thread.Sleep(250)
        Loop
        Threading.Thread.Sleep(3000)
    End Sub

    ''' <summary>
    ''' Presses a key, as a user would to end the saver, and returns the exit code.
    ''' </summary>
    Public Function EndWithKey() As Integer
        For attempt As Integer = 1 To 30
            Xdotool("key q")
            If Program.WaitForExit(1000) Then Return Program.ExitCode
        Next
        Program.Kill()
        Throw New Xunit.Sdk.XunitException("the program did not end on a key")
    End Function

    ''' <summary>
    ''' Starts an X server of its own whose Xinerama shows two screens, and points the saver at it.
    ''' </summary>
    Public Function StartTwoScreenDisplay() As Process
        Dim server As Process = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 +xinerama -screen 0 1280x800x24 -screen 1 1024x768x24") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Display = ":" & server.StandardOutput.ReadLine()
        Return server
    End Function

    Public Function WindowCount() As Integer
        Return Xdotool("search --name " & Chr(34) & Chr(34)).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    ''' <summary>
    ''' Writes settings.set in the order Save_settings writes it.
    ''' </summary>
    Public Sub WriteSettings(tickMode As Integer, order As Integer, preset As Integer)
        Directory.CreateDirectory(PresetsFolder)
        File.WriteAllLines(SettingsFile, {tickMode, 0, order, FontFamily.GenericSansSerif.Name, 72, 0, preset}.Select(Function(v) v.ToString()))
    End Sub

    ''' <summary>
    ''' Puts a preset of the user's own, mine.ibc, beside empty files of the bundled names, sets
    ''' the saved index to the one before it in sequential order, runs the saver and returns a
    ''' screenshot of its scene. Its particles are squares in the "Greens" scheme, drawn opaque.
    ''' </summary>
    Public Function PlayOwnPreset(drawPoints As Boolean) As Bitmap
        Directory.CreateDirectory(PresetsFolder)
        For Each name As String In BundledPresets.Keys
            File.WriteAllText(Path.Combine(PresetsFolder, name), "")
        Next
        File.WriteAllText(Path.Combine(PresetsFolder, "mine.ibc"), OwnPreset(drawPoints))
        Dim files As List(Of String) = Directory.GetFiles(PresetsFolder).Select(Function(f) Path.GetFileName(f)).ToList()
        WriteSettings(1, 0, (files.IndexOf("mine.ibc") + files.Count - 1) Mod files.Count)
        Start("/s")
        WaitForScene()
        Dim shot As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        Using g As Graphics = Graphics.FromImage(shot)
            g.CopyFromScreen(0, 0, 0, 0, shot.Size)
        End Using
        Assert.Equal(0, EndWithKey())
        Return shot
    End Function

    Public Shared Function OwnPreset(drawPoints As Boolean) As String
        Return String.Join(vbLf, {"3000", "100000", "0", "200", "20000", "6", "4000", "20", "2", "1000000", "5", "0", "0", "8", "1",
            "False", "True", "False", "False", "True", "False", "False", "True", "False", drawPoints.ToString(), "False", "True",
            "80", "0", "960", "540", "100000"}) & vbLf
    End Function

    ''' <summary>
    ''' The bundled presets by file name, with the text of their resources.
    ''' </summary>
    Public Shared Function BundledPresets() As Dictionary(Of String, String)
        Dim resources As New Resources.ResourceManager("P_Machine.Resources", GetType(P_Machine.Form1).Assembly)
        Return resources.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True).Cast(Of Collections.DictionaryEntry)().
            ToDictionary(Function(entry) CStr(entry.Key).TrimStart("_"c) & ".ibc", Function(entry) CStr(entry.Value))
    End Function

    Public Shared Function Pixels(shot As Bitmap, test As Func(Of Color, Boolean)) As Integer
        Dim count As Integer = 0
        For y As Integer = 0 To shot.Height - 1
            For x As Integer = 0 To shot.Width - 1
                If test(shot.GetPixel(x, y)) Then count += 1
            Next
        Next
        Return count
    End Function

    ''' <summary>
    ''' Runs xdotool on the saver's display and returns what it prints.
    ''' </summary>
    Private Function Xdotool(arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("DISPLAY") = Display
        Dim tool As Process = Process.Start(info)
        Dim output As String = tool.StandardOutput.ReadToEnd()
        tool.WaitForExit()
        Return output
    End Function
End Class
