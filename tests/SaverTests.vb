''' <summary>
''' The screen saver's jobs, each run as a user runs it. One class, so that no two programs share
''' the display at once.
''' </summary>
Public Class SaverTests

    <Fact>
    Sub ScreenSaver_WritesPresetsAndEndsOnAKeySavingTheSettings()
        Dim saver As New Saver
        saver.Start("/s")
        saver.WaitForScene()
        Assert.Equal(20, Directory.GetFiles(saver.PresetsFolder).Length)
        Assert.Equal(0, saver.EndWithKey())
        Dim lines As String() = File.ReadAllLines(saver.SettingsFile)
        ' Tick mode, screen and order at their defaults, the 72-point clock font, and the first
        ' preset shown: reads steps on from the default index 1.
        Assert.Equal(7, lines.Length)
        Assert.Equal({"1", "0", "0"}, lines.Take(3))
        Assert.NotEmpty(lines(3))
        Assert.Equal({"72", "0", "2"}, lines.Skip(4))
    End Sub

    <Fact>
    Sub Preview_EndsAtOnce()
        Dim saver As New Saver
        saver.Start("/p")
        Assert.True(saver.Program.WaitForExit(30000))
        Assert.Equal(0, saver.Program.ExitCode)
        Assert.Empty(Directory.GetFiles(saver.PresetsFolder))
        Assert.False(File.Exists(saver.SettingsFile))
    End Sub

    <Fact>
    Sub SavedSettings_AreReadAtStartAndSavedAgain()
        Dim saver As New Saver
        saver.WriteSettings(3, 2, 4)
        saver.Start("/s")
        saver.WaitForScene()
        Assert.Equal(0, saver.EndWithKey())
        Dim lines As String() = File.ReadAllLines(saver.SettingsFile)
        ' Order 2 stays on the saved preset.
        Assert.Equal({"3", "2", "4"}, {lines(0), lines(2), lines(6)})
    End Sub

    <Fact>
    Sub SettingsForm_ChoicesSetForm1()
        Dim form As New P_Machine.Form2
        form.RadioButton3.Checked = True
        form.RadioButton6.Checked = True
        Assert.Equal(3, P_Machine.Form1.Fps3612)
        Assert.Equal(2, P_Machine.Form1.randm)
        ' Each choice has a group of its own: choosing the order leaves the tick rate alone.
        Assert.True(form.RadioButton3.Checked)
        Assert.False(form.RadioButton1.Checked)
        form.RadioButton5.Checked = True
        Assert.Equal(1, P_Machine.Form1.randm)
        Assert.False(form.RadioButton6.Checked)
    End Sub

    <Fact>
    Sub SecondScreen_ClockLabelsDoNotPileUp()
        Dim saver As New Saver
        Using server As Process = saver.StartTwoScreenDisplay()
            Try
                saver.Start("/s")
                saver.WaitForScene()
                Dim windows As Integer = saver.WindowCount()
                Threading.Thread.Sleep(5000)
                ' The clock's label is replaced every half second; each old one goes with its
                ' window.
                Assert.InRange(saver.WindowCount(), 1, windows + 2)
                Assert.Equal(0, saver.EndWithKey())
            Finally
                server.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Sub Particles_TheLastEmitterSpawnsAndFeelsTheForces()
        Dim form As New P_Machine.Form1
        form.Starter()
        form.Spawner()
        form.Apply_Forces()
        ' Emitters 0 to HScrollBar1.Value are built, and the loops reach the last one too.
        Dim last As P_Machine.Emitter = CType(Field("Emit").GetValue(form), P_Machine.Emitter())(form.HScrollBar1.Value)
        Assert.True(last.SpawnCount > 0)
        Assert.NotEqual(Numerics.Vector3.Zero, last.particles(0).Accelerate)
    End Sub

    <Fact>
    Sub DrawLine_ReachesItsEndUpAndLeft()
        Dim form As New P_Machine.Form1
        Dim pixels(99) As Integer
        Field("swidth").SetValue(form, 10)
        Field("size_array").SetValue(form, 100)
        Field("BigArray").SetValue(form, pixels)
        form.DrawLine(New Numerics.Vector3(8, 8, 10), New Numerics.Vector3(2, 2, 10), &HFFFFFF)
        ' The diagonal from (8, 8) to (2, 2) lights every pixel after its start.
        Assert.Equal({7, 6, 5, 4, 3, 2}, Enumerable.Range(0, 10).Where(Function(i) pixels(i * 11) <> 0).Reverse())
    End Sub

    <Fact>
    Sub Start_RewritesBundledPresetsAndPlaysTheUsersOwnInTurn()
        Dim saver As New Saver
        Dim shot As Bitmap = saver.PlayOwnPreset(drawPoints:=False)
        For Each preset As KeyValuePair(Of String, String) In Saver.BundledPresets()
            Assert.Equal(preset.Value, File.ReadAllText(Path.Combine(saver.PresetsFolder, preset.Key)))
        Next
        Assert.Equal(Saver.OwnPreset(False), File.ReadAllText(Path.Combine(saver.PresetsFolder, "mine.ibc")))
        Dim files As List(Of String) = Directory.GetFiles(saver.PresetsFolder).Select(Function(f) Path.GetFileName(f)).ToList()
        Assert.Equal(files.IndexOf("mine.ibc").ToString(), File.ReadAllLines(saver.SettingsFile)(6))
        ' The scene is the user's: green squares, and nothing in other colours.
        Assert.True(Saver.Pixels(shot, Function(c) c.G > 60) > 100)
        Assert.Equal(0, Saver.Pixels(shot, Function(c) c.R > 40 OrElse c.B > 40))
    End Sub

    <Fact>
    Sub DrawPoints_ShowsTheGravityPoints()
        Dim shot As Bitmap = New Saver().PlayOwnPreset(drawPoints:=True)
        ' Gravity points are white dots among the green particles.
        Assert.True(Saver.Pixels(shot, Function(c) c.R > 200 AndAlso c.G > 200 AndAlso c.B > 200) > 0)
    End Sub

    Private Shared Function Field(name As String) As Reflection.FieldInfo
        Return GetType(P_Machine.Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
    End Function
End Class
