' Runs a full-screen particle animation. At start it reads settings and a preset file into the
' form's controls, then builds emitters, gravity points and three wind vectors from those control
' values. On each Timer1 tick it rotates the scene, spawns particles, applies gravity, wind and
' drag, projects each particle into the integer pixel array BigArray, and copies that array into
' the bitmap shown in PictureBox1. Timer2 re-randomises the winds and the clock label's target
' point, and Timer3 moves that label on secondary screens and picks new spin targets.
' Display_config must size the canvas before reads and Starter build the scene from the controls.
Imports System.ComponentModel
Imports System.IO
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Design

Public Class Form1
    ''' <summary>
    ''' Set in Form1_Load to a folder under the user's ApplicationData folder; settings.set and the
    ''' presets subfolder live there.
    ''' </summary>
    Dim MFolder As String = Nothing
    Dim PresetsFolder As String
    ''' <summary>
    ''' Holds 61 emitter slots (indices 0 to 60); loops run 0 To HScrollBar1.Value inclusive, so
    ''' that scroll bar's value has to stay at or below 60.
    ''' </summary>
    ReadOnly Emit(60) As Emitter
    Dim Rng As New Random                    ' Random number generator
    ReadOnly maxGravPts As Integer = 50      ' max number of gravity points.
    ''' <summary>
    ''' Highest gravity point index in use, inclusive: loops run 0 To gravpoints, so a value of 4
    ''' means five active points.
    ''' </summary>
    Dim gravpoints As Integer = maxGravPts
    Dim bmp As Bitmap
    Dim rec As Rectangle
    Dim swidth, sheight As Integer           'canvas screen
    Dim screencenter As Numerics.Vector3      ' centre of screen as a point
    Dim size_array As Integer                 ' height*width of screen
    Dim BigArray() As Integer                 ' holds colour values for the bitmap (colour values are called "colour" because they take the form of an integer, once a pixel is "Put" on the array its colour is recorded in this array. So all bitmap pixels are referenced to the colours data in the array. 
    ''' <summary>
    ''' Distance from cam_focus past which particles are respawned and emitters or gravity points
    ''' are reset; it also caps drag in Draggy2. HScrollBar9 and preset files change it.
    ''' </summary>
    Dim Universe As Integer = 300000          'Size of the universe
    ReadOnly TimeStuff As New Stopwatch 'to measure time/frame
    ''' <summary>
    ''' Nu_set adds one per scene change and reloads a preset only when this reaches 2, so presets
    ''' change on every second scene swap.
    ''' </summary>
    Dim Loopcount As Integer = 0          ' during pause between presets, used to colour-cycle the screen between 2 preset loop passes
    Dim cam As Numerics.Vector3                  ' Camera point 
    ''' <summary>
    ''' Three wind strength vectors, indices 0 to 2, rebuilt by Make_Wind and added to every
    ''' particle, emitter and gravity point.
    ''' </summary>
    Dim blow(2) As Wind
    ''' <summary>
    ''' PR_angle is the yaw/pitch/roll applied to the whole scene per tick; Pr_a2 is the target it
    ''' eases toward in Rotate_Scene, and Nu_spin picks a new target.
    ''' </summary>
    Dim PR_angle, Pr_a2 As Numerics.Vector3
    ''' <summary>
    ''' Field initialisers run in declaration order, so gravpoints is still maxGravPts here and the
    ''' array gets 51 slots (0 to 50).
    ''' </summary>
    ReadOnly suck(gravpoints) As Gravity      ' Get the max number of gravity points required
    Dim cam_focus As Numerics.Vector3 = Numerics.Vector3.Zero
    Dim emitCount As Integer = 0               ' Total number of current or possibly emitting emitters
    ''' <summary>
    ''' Elements hold Doubles: a per-gravity-point spin rate on each axis, each in the range -0.0085
    ''' to 0.0085, set in EBuilder and used when CheckBox1 is on.
    ''' </summary>
    ReadOnly rotate(gravpoints, 2) As Object   ' For each gravity point x3 for each vector/angle (grav point mass will be constant but the path of travel across the screen will vary, rotating this way and that)
    ''' <summary>
    ''' Blend weight used by Pixel, 0 to 255: 0 writes the new colour fully, higher values keep more
    ''' of the colour already in BigArray.
    ''' </summary>
    Dim blendv As Integer
    Dim Tblend As Integer     ' value used to soften (fall out) movement as it rotates out of focus at the edges of the screen
    Public Shared preset_swap As Integer
    ''' <summary>
    ''' Timer1_Tick adds 1, 2 or 4 per tick; past 4200 + Tblend the scene fades out, and at 4500
    ''' Nu_set swaps the scene and resets this to 1.
    ''' </summary>
    Dim Timer1_Counter As Integer = 0 ' used to calculate if scene should be swapped at any given time
    Dim Pcount As Integer ' total number of particles being renedered in each frame
    Dim mouseP As Point    'used to store mouse pointer coords during swap/quit-check stage
    ''' <summary>
    ''' Starts at 999 ms so no particle trimming happens until Timer3 first sets the budget that
    ''' matches Fps3612.
    ''' </summary>
    Dim Framebudget As Double = 999 'Tick rate AKA animation speed of the forces but not necesarily screen damage speed
    Dim Frametime As Double         ' measures how long 1 frame step takes in milliseconds - this will vary depending on the display's current 3d scene
    ''' <summary>
    ''' One Form per screen; the slot at index primary is this form, the others are plain black
    ''' borderless forms.
    ''' </summary>
    Private display(Screen.AllScreens.Length - 1) As Form                'secondary screen
    Public Shared presetlist As New List(Of String)
    ''' <summary>
    ''' Preset choice mode used by reads: 0 steps to the next file, 1 picks a random file, any other
    ''' value reloads the same file.
    ''' </summary>
    Public Shared randm As Integer = 0
    ''' <summary>
    ''' Target position for tb; Timer3 moves tb one pixel per axis per tick toward it, and Timer2
    ''' picks a new target.
    ''' </summary>
    Dim tbpos As Point = New Point(1, 1)
    ''' <summary>
    ''' Flips between time and date text on secondary screens, but only when more than two screens
    ''' are present.
    ''' </summary>
    Dim tictoc As Boolean = False
    Dim configmode As Boolean = False
    ''' <summary>
    ''' Speed setting 1, 2 or 3: chooses a tick interval of 8, 17 or 33 ms, force multipliers of 1,
    ''' 2 or 4, and the matching Timer1_Counter step.
    ''' </summary>
    Public Shared Fps3612 As Integer = 1
    ''' <summary>
    ''' Index into Screen.AllScreens of the screen this form covers; Load_settings resets it to 0 if
    ''' that screen no longer exists.
    ''' </summary>
    Public Shared primary As Integer = 0
    Public Shared tb As New Label
    ''' <summary>
    ''' Settings Read from LOCALAPPLIC\P machine\settings.set (= String Array)
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' CreateDirectory also creates the parent "P machine" folder, so both exist before Filez
        ' and the settings code write into them.
        If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\P machine\presets") Then
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\P machine\presets")
        End If
        MFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\P machine"
        PresetsFolder = MFolder + "\presets"

        ' Arguments are matched by substring in this order: "c" selects config mode, "p" ends the
        ' program at once, and "s" runs the animation. Because "s" is tested last, an argument
        ' containing both "c" and "s" ends in run mode. With no argument at all, config mode is
        ' used.
        Dim ArguArray(10) As String
        ArguArray = Environment.GetCommandLineArgs
        If ArguArray.Length > 1 Then
            If InStr(ArguArray(1), "c") > 0 Then configmode = True
            If InStr(ArguArray(1), "p") > 0 Then End
            If InStr(ArguArray(1), "s") > 0 Then configmode = False
        Else
            configmode = True
        End If
        Array.Clear(ArguArray, 0, ArguArray.Length)
        ' In run mode the cursor is hidden. In config mode this form is disabled and not topmost
        ' so the settings form can be used over it.
        If configmode = False Then

            Cursor.Hide()
        Else
            Me.Enabled = False
            Me.TopMost = False
        End If

        ' Default presets are rewritten on every start, so edits to those twenty file names are
        ' lost, while any other files in the folder are kept.
        Filez()
        ' Without a settings file, defaults apply: fastest tick, first screen, sequential presets,
        ' and preset index 1.
        If File.Exists(MFolder + "\settings.set") Then
            Load_settings()
        Else
            Fps3612 = 1
            primary = 0
            randm = 0
            preset_swap = 1

        End If
        Try
            ' Every file in the presets folder becomes a preset, whatever its extension; reads
            ' opens them by index.
            presetlist = Directory.GetFiles(PresetsFolder).ToList
        Catch ex As Exception
            MsgBox("Could not find or create any preset files - Exiting!")
            End
        End Try

        ' Must come before reads and Starter, because it sets swidth, sheight, BigArray and
        ' screencenter, which EBuilder and the drawing code depend on.
        Display_config()
        CheckBox11.Enabled = CheckBox6.Checked
        PR_angle = New Numerics.Vector3(0.01, -0.01, 0.007)
        Pr_a2 = PR_angle

        Me.Show()
        ' reads loads a preset into the controls (and advances preset_swap); Starter then builds
        ' the scene from those control values.
        reads()
        Starter() ' Starts the program running.

        ' A font smaller than 24 points from the settings file is replaced with a 72-point
        ' sans-serif font.
        If Form1.tb.Font.Size < 24 Then tb.Font = New System.Drawing.Font(Drawing.FontFamily.GenericSansSerif, 72, FontStyle.Regular)

        ' Checking this raises CheckBox9_CheckedChanged, which enables all three timers; the
        ' animation starts here.
        CheckBox9.Checked = True
        ' The cursor is centred on the primary screen and recorded, so PictureBox1_MouseMove can
        ' measure later movement from this point.
        Cursor.Position = New Point(Screen.AllScreens(primary).Bounds.Left + swidth / 2, Screen.AllScreens(primary).Bounds.Top + sheight / 2)
        mouseP = Cursor.Position
    End Sub
    ''' <summary>
    ''' Each default preset is written from an embedded resource, overwriting any existing file with
    ''' the same name.
    ''' </summary>
    Private Sub Filez()  'method fills the LOCALAPPLIC\P machine\presets with default data files
        File.WriteAllText(PresetsFolder + "\Alpha.ibc", My.Resources.Alpha)
        File.WriteAllText(PresetsFolder + "\arrow_swarm.ibc", My.Resources.arrow_swarm)
        File.WriteAllText(PresetsFolder + "\Balls.ibc", My.Resources.Balls)
        File.WriteAllText(PresetsFolder + "\Blue_String.ibc", My.Resources.Blue_String)
        File.WriteAllText(PresetsFolder + "\darts.ibc", My.Resources.darts)
        File.WriteAllText(PresetsFolder + "\few.ibc", My.Resources.few)
        File.WriteAllText(PresetsFolder + "\Glow.ibc", My.Resources.Glow)
        File.WriteAllText(PresetsFolder + "\many_arrows.ibc", My.Resources.many_arrows)
        File.WriteAllText(PresetsFolder + "\screensaver.ibc", My.Resources.screensaver)
        File.WriteAllText(PresetsFolder + "\stripe.ibc", My.Resources.stripe)
        File.WriteAllText(PresetsFolder + "\tango.ibc", My.Resources.tango)
        File.WriteAllText(PresetsFolder + "\tracer.ibc", My.Resources.tracer)
        File.WriteAllText(PresetsFolder + "\twotone.ibc", My.Resources.twotone)
        File.WriteAllText(PresetsFolder + "\unsquared.ibc", My.Resources.unsquared)
        File.WriteAllText(PresetsFolder + "\Xswarm.ibc", My.Resources.Xswarm)
        File.WriteAllText(PresetsFolder + "\3d_Zoom.ibc", My.Resources._3d_Zoom)
        File.WriteAllText(PresetsFolder + "\arrows.ibc", My.Resources.arrows)
        File.WriteAllText(PresetsFolder + "\knot.ibc", My.Resources.knot)
        File.WriteAllText(PresetsFolder + "\aurora.ibc", My.Resources.aurora)
        File.WriteAllText(PresetsFolder + "\ghost.ibc", My.Resources.ghost)
    End Sub

    ''' <summary>
    ''' Reads settings.set line by line in the exact order Save_settings writes it: speed, screen,
    ''' preset mode, font name, size, style, preset index. Each line is converted implicitly, so a
    ''' missing or non-numeric line throws. Only the first character of the preset-mode line is
    ''' checked, and values other than 0, 1 or 2 leave randm unchanged.
    ''' </summary>
    Private Sub Load_settings()
        Form2.Activate()
        Dim reader As New StreamReader(MFolder + "\settings.set")
        Fps3612 = reader.ReadLine
        primary = reader.ReadLine
        If primary > Screen.AllScreens.Length - 1 Then primary = 0
        Dim grr As String
        grr = reader.ReadLine
        If Mid(grr, 1, 1) = "0" Then randm = 0
        If Mid(grr, 1, 1) = "1" Then randm = 1
        If Mid(grr, 1, 1) = "2" Then randm = 2
        Dim f As String
        Dim s As Integer
        Dim ff As Drawing.FontStyle
        f = reader.ReadLine
        s = reader.ReadLine
        ff = reader.ReadLine
        preset_swap = reader.ReadLine
        ' If the saved font cannot be built, it falls back to a 72-point sans-serif regular font.
        Try
            tb.Font = New System.Drawing.Font(f, s, ff)
        Catch ex As Exception
            tb.Font = New System.Drawing.Font(Drawing.FontFamily.GenericSansSerif, 72, FontStyle.Regular)
        End Try
        reader.Close()
        reader.Dispose()
        ' Mirrors the loaded values into the settings form's radio buttons so that form shows the
        ' current choice.
        If Fps3612 = 1 Then Form2.RadioButton1.Checked = True
        If Fps3612 = 2 Then Form2.RadioButton2.Checked = True
        If Fps3612 = 3 Then Form2.RadioButton3.Checked = True
        If randm = 0 Then
            Form2.RadioButton4.Checked = True
        End If
        If randm = 1 Then
            Form2.RadioButton5.Checked = True
        End If
        If randm = 2 Then
            Form2.RadioButton6.Checked = True
        End If

        Form2.RadioButton4.Update()
        Form2.RadioButton5.Update()
    End Sub
    ''' <summary>
    ''' Writes the seven values in the order Load_settings reads them back; changing either method's
    ''' order means changing both.
    ''' </summary>
    Private Sub Save_settings()
        Dim ccc As New StreamWriter(MFolder + "\settings.set")
        ccc.WriteLine(Fps3612)
        ccc.WriteLine(primary)
        ccc.WriteLine(randm)
        ccc.WriteLine(tb.Font.Name)
        ccc.WriteLine(tb.Font.Size)
        ccc.WriteLine(tb.Font.Style)
        ccc.WriteLine(preset_swap)
        ccc.Close()
        ccc.Dispose()
    End Sub


    ''' <summary>
    ''' Sizes and places one borderless black form per screen, using this form for the primary
    ''' screen. tb is placed at 20% of each display's size, so its final position comes from the
    ''' last screen in the list. The picture box and canvas are then sized to this form. For
    ''' example, on a 1920x1080 primary screen size_array is 2,073,600 and screencenter is (960,
    ''' 540, 400).
    ''' </summary>
    Sub Display_config()
        Dim max As Integer = Screen.AllScreens.Length - 1
        tb.ForeColor = Color.Gray
        For iscreens As Integer = 0 To max
            If iscreens = primary Then display(iscreens) = Me Else display(iscreens) = New Form
            display(iscreens).FormBorderStyle = FormBorderStyle.None
            display(iscreens).StartPosition = FormStartPosition.Manual
            display(iscreens).Size = Screen.AllScreens(iscreens).Bounds.Size
            display(iscreens).Location = Screen.AllScreens(iscreens).Bounds.Location
            display(iscreens).BackColor = Color.Black

            tb.Location = New Point(display(iscreens).Width * 0.2, display(iscreens).Height * 0.2)
            tbpos = tb.Location
            display(iscreens).Show()
        Next iscreens

        BackColor = Color.White
        PictureBox1.Top = 0
        PictureBox1.Left = 0
        PictureBox1.Height = Me.Height
        PictureBox1.Width = Me.Width
        swidth = PictureBox1.Width
        sheight = PictureBox1.Height
        ' 32bpp RGB matches BigArray's one Integer per pixel, so MakeBMP can copy the array
        ' straight into the bitmap bits.
        bmp = New Bitmap(swidth, sheight, Imaging.PixelFormat.Format32bppRgb)
        rec.Width = swidth
        rec.Height = sheight
        size_array = swidth * sheight
        Array.Resize(BigArray, size_array)
        Array.Clear(BigArray, 0, BigArray.Length - 1)
        ' Shifting right by one halves the size: 1920 >> 1 = 960.
        screencenter.X = swidth >> 1
        screencenter.Y = sheight >> 1
        screencenter.Z = 400
        BringToFront()
        TopMost = True
        PictureBox1.Focus()
        PictureBox1.Select()
    End Sub

#Region "Basic Program Layout"

    ''' <summary>
    ''' Rebuilds the whole scene from the current control values. It sets the tick interval, turns
    ''' off emitting on the old emitters, remakes the three winds, then the emitters, and then
    ''' gravity points 0 to gravpoints. The winds are made before EBuilder resets cam_focus, so
    ''' their Location comes from the previous focus. The gravity points come after EBuilder, so
    ''' they use the new focus.
    ''' </summary>
    Sub Starter()
        If Fps3612 = 3 Then
            Timer1.Interval = 33
        ElseIf Fps3612 = 2 Then
            Timer1.Interval = 17
        Else
            Timer1.Interval = 8
        End If
        ' Both counts are inclusive upper indices: a scroll bar value of 3 means four gravity
        ' points or four emitters.
        gravpoints = HScrollBar3.Value
        emitCount = HScrollBar1.Value
        Dim alive As Integer
        For alive = 0 To emitCount
            If Emit(alive).Emit = True Then Emit(alive).Emit = False
        Next

        For z As Integer = 0 To 2
            Make_Wind(z)
        Next z
        EBuilder()
        For h As Integer = 0 To gravpoints
            Make_Gravity(h)
        Next h
        Pcount = 0
    End Sub
  
    ''' <summary>
    ''' Resets the camera and focus to screen centre, with the focus depth taken from TrackBar3,
    ''' then builds every emitter from 0 to HScrollBar1.Value with a random self-spin. The ComboBox1
    ''' index becomes an emission type: index 0 gives 1, index 1 gives 2, index 2 gives 5 and index
    ''' 3 gives 4. Type 3 is never produced here.
    ''' </summary>
    Sub EBuilder()                                   ' Builds Emitters
        cam = screencenter
        cam_focus = screencenter
        cam_focus.Z = TrackBar3.Value
        Dim t, d, r As Double
        Dim type0 As Integer = ComboBox1.SelectedIndex + 1
        If type0 = 3 Then type0 = 5 ' "bodge" to stop the build emitters at a point with non built vertices
        ' Clears the first HScrollBar1.Value slots; the loop below then fills every slot from 0 to
        ' that value anyway.
        Array.Clear(Emit, 0, HScrollBar1.Value)
        For n As Integer = 0 To HScrollBar1.Value
            ' Rng.Next excludes its upper bound, so with HScrollBar2 at 1000 the count is 100 to
            ' 999, and Make_emit stores one more as Max_Particles.
            Make_emit(n, Rng.Next(HScrollBar2.Value * 0.1, HScrollBar2.Value), type0)
            ' NextDouble is below 1, and Mod 0.00025 keeps only a remainder below 0.00025, so each
            ' angle's size is 0.01 to 0.01025 radians with a random sign. For example, 0.3001 Mod
            ' 0.00025 is about 0.0001, giving 0.0101.
            t = Rng.NextDouble Mod 0.00025 + 0.01 ' random angle in 3 planes
            If Rng.Next(2) = 0 Then t = t * -1 ' randomly invert the number
            d = Rng.NextDouble Mod 0.00025 + 0.01
            If Rng.Next(2) = 0 Then d = d * -1
            r = Rng.NextDouble Mod 0.00025 + 0.01
            If Rng.Next(2) = 0 Then r = r * -1
            Emit(n).Angle = New Numerics.Vector3(t, d, r)
        Next n

        ' Spin rates are set for all 51 gravity slots, not just the active ones, so raising
        ' HScrollBar3 later finds rates already in place.
        For e As Integer = 0 To maxGravPts               ' For Each emitter sphere
            rotate(e, 0) = Rng.NextDouble Mod 0.0085
            If Rng.Next(2) = 1 Then rotate(e, 0) = rotate(e, 0) * -1
            rotate(e, 1) = Rng.NextDouble Mod 0.0085
            If Rng.Next(2) = 1 Then rotate(e, 1) = rotate(e, 1) * -1
            rotate(e, 2) = Rng.NextDouble Mod 0.0085
            If Rng.Next(2) = 1 Then rotate(e, 2) = rotate(e, 2) * -1
        Next
    End Sub
#End Region

#Region "Class Builders"
    ''' <summary>
    ''' Fills one emitter slot with a random position, mass, size, velocity, acceleration and spawn
    ''' rate, then gives each particle a size, mass and colour. The particle count is max + 1.
    ''' </summary>
    Sub Make_emit(index As Integer, max As Integer, type As Integer)             ' Sets the emitters properties
        ' The maximum distance is 3500 to 45000 and is capped at half of Universe. With Universe
        ' at 300000 the cap of 150000 never applies; with Universe at 60000 it caps at 30000.
        Dim maxdist As Integer = Rng.Next(3500, 45001)  ' Determines how close to the camera the emitter starts from - randomize it slightly 
        If maxdist >= Universe * 0.5 Then maxdist = Universe * 0.5
        Dim Loc As Numerics.Vector3
        Do
            Loc = New Numerics.Vector3(Rng.Next(-maxdist, maxdist), Rng.Next(-maxdist, maxdist), Rng.Next(cam_focus.Z - maxdist, cam_focus.Z + maxdist)) ' random point out there somewhere, or at least within me.universe limit
        Loop Until Abs(Loc.X) > 2500 And Abs(Loc.Y) > 2500 And Abs(Loc.Z) > 2500 ' enfore a minimum distance between the camera and the emitter
        Dim Emitmass As Integer = Rng.Next(1000, 5000)
        Dim Emitsize As Integer = Rng.Next(16, 250)
        Emit(index) = New Emitter With {
            .Type = type,
            .DrawType = 0,
            .Location = Loc,
            .Velocity = Numerics.Vector3.Zero,
            .Size = Rng.Next(10, 2000),
            .Angle = Numerics.Vector3.Zero,
            .Emit = True,
            .Emiter_Age = 0,
            .Accelerate = Numerics.Vector3.Zero,
            .Max_Particles = max + 1,
            .SpawnCount = 0,
            .Mass = Emitmass,
            .Spawn_Rate = 0.0}

        ' Spawn_Rate is at least 1; the random fraction passed in is 0.010 to 0.499.
        Emit(index).Spawn_Rate = 1.0 + Emit(index).SpawnR_as_Percent(Rng.Next(10, 500) * 0.001)
        ' Velocity and Accelerate start at zero, so these calls give each a random direction with
        ' length equal to the emitter's Size (10 to 1999).
        RandValue_Sphere1(Emit(index).Velocity, Emit(index).Size)
        RandValue_Sphere1(Emit(index).Accelerate, Emit(index).Size)

        Array.Resize(Emit(index).particles, Emit(index).Max_Particles)
        Dim pr = Rng.Next(0, 100)
        Dim pb = Rng.Next(64, 224)
        Emit(index).GeneratePArticles()
        For g As Integer = 0 To Emit(index).Max_Particles - 1
            Emit(index).particles(g).Size = Rng.Next(0, 150)
            ' With CheckBox2 checked, every particle gets a tenth of the emitter's mass (100 to
            ' 499.9); otherwise each gets a random mass of 100 to 499.
            If CheckBox2.Checked = True Then Emit(index).particles(g).Mass = Emitmass * 0.1 Else Emit(index).particles(g).Mass = Rng.Next(100, 500)
            ' The colour packs pr (0 to 99) into bits 16 to 23, pb (64 to 223) into bits 8 to 15
            ' and a random 160 to 255 into the low byte, on top of a fixed base value. For
            ' example, pr 50 and pb 100 add 3,276,800 + 25,600 + up to 255.
            Emit(index).particles(g).Colour = -33554432 + (pr << 16) + (pb << 8) + (255 - Rng.Next(96))
        Next
    End Sub

    ''' <summary>
    ''' Builds one wind vector, centred on the current focus and switched off.
    ''' </summary>
    Sub Make_Wind(indx As Integer)
        blow(indx) = New Wind With {.Velocity = Numerics.Vector3.Zero, .Location = cam_focus,
            .Size = New Numerics.Vector3(100000, 100000, 100000), .TurnedOn = False}
        ' Each axis is drawn from -1000 to 999.
        blow(indx).Strength = New Numerics.Vector3(Rng.Next(-1000, 1000), Rng.Next(-1000, 1000), Rng.Next(-1000, 1000))
        ' With integer parts, a length below 1 means all three are zero; adding One gives a
        ' non-zero starting vector.
        If blow(indx).Strength.Length < 1 Then blow(indx).Strength += Numerics.Vector3.One
        ' The random offset is added and the result is normalised and rescaled, so the final
        ' strength length is twice HScrollBar7: a value of 50 gives length 100.
        RandValue_Sphere1(blow(indx).Strength, HScrollBar7.Value * 2)
    End Sub

    ''' <summary>
    ''' Point 0 is placed within a quarter of the random range around the focus, so it stays near
    ''' the middle; the other points use the full range. Every point gets the same mass, taken from
    ''' HScrollBar6.
    ''' </summary>
    Sub Make_Gravity(indx As Integer)   ' initialises 1 point of gravitational attraction
        ' A range of 1500 to 45000, capped at half of Universe. For example, a draw of 8000 lets
        ' point 0's X fall between -2000 and 1999.
        Dim maxdist As Integer = Rng.Next(1500, 45001)
        If maxdist >= Universe * 0.5 Then maxdist = Universe * 0.5
        suck(indx) = New Gravity With {.Velocity = New Numerics.Vector3(0, 0, 0), .G = 0.0045, .G_point_mass = HScrollBar6.Value, .TurnedOn = True}
        If indx = 0 Then
            suck(indx).Location = New Numerics.Vector3(Rng.Next(-maxdist * 0.25, maxdist * 0.25), Rng.Next(-maxdist * 0.25, maxdist * 0.25), Rng.Next(cam_focus.Z - maxdist * 0.25, cam_focus.Z + maxdist * 0.25))
        Else
            suck(indx).Location = New Numerics.Vector3(Rng.Next(-maxdist, maxdist), Rng.Next(-maxdist, maxdist), Rng.Next(cam_focus.Z - maxdist, cam_focus.Z + maxdist))
        End If
    End Sub
#End Region

    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox9.CheckedChanged
        ' Pausing stops all three timers together, so winds, label motion and spin targets freeze
        ' along with the frames.
        Timer1.Enabled = CheckBox9.Checked
        Timer2.Enabled = CheckBox9.Checked
        Timer3.Enabled = CheckBox9.Checked
        If CheckBox9.Checked Then
            CheckBox9.Text = "Pause"
        Else
            CheckBox9.Text = "Animate"
        End If
    End Sub

#Region "Mathematical functions"

    ''' <summary>
    ''' Turns the whole scene by PR_angle once per tick. Positions turn about cam_focus; velocities
    ''' and wind strengths turn about the origin, so only their directions change. Lerp closes 0.5%
    ''' of the remaining gap to Pr_a2 each tick, so after about 139 ticks half the gap is gone
    ''' (0.995^139 is about 0.5).
    ''' </summary>
    Sub Rotate_Scene()
        If PR_angle <> Pr_a2 Then PR_angle = Numerics.Vector3.Lerp(PR_angle, Pr_a2, 0.005)
        For n As Integer = 0 To HScrollBar1.Value
            ' Each parallel iteration touches only its own particle, so particles of one emitter
            ' can be rotated at the same time. All Max_Particles slots are rotated, including ones
            ' that are switched off.
            Parallel.For(0, Emit(n).Max_Particles, Sub(e)
                                                       Rotate_point(Emit(n).particles(e).Location, cam_focus, PR_angle)
                                                       Rotate_point(Emit(n).particles(e).Velocity, Numerics.Vector3.Zero, PR_angle)
                                                   End Sub)
            Rotate_point(Emit(n).Location, cam_focus, PR_angle)

            Rotate_point(Emit(n).Velocity, Numerics.Vector3.Zero, PR_angle)


        Next
        ' Gravity points are rotated up to HScrollBar3.Value, which matches gravpoints when both
        ' were set together.
        For c As Integer = 0 To HScrollBar3.Value
            Rotate_point(suck(c).Location, cam_focus, PR_angle)
            Rotate_point(suck(c).Velocity, Numerics.Vector3.Zero, PR_angle)
        Next
        For zyz As Integer = 0 To 2

            Rotate_point(blow(zyz).Strength, Numerics.Vector3.Zero, PR_angle)
        Next
    End Sub
    ''' <summary>
    ''' Switches particles on for each emitter, in parallel across emitters. Spawning starts at
    ''' index SpawnCount and moves upward, so indices 0 to SpawnCount-1 are the range that
    ''' Apply_Forces and Draw_particles walk. No spawning happens once SpawnCount + Spawn_Rate
    ''' reaches Max_Particles.
    ''' </summary>
    Sub Spawner()
        Parallel.For(0, HScrollBar1.Value + 1, Sub(xx)
                                               Dim alive As Integer = 0
                                               If Emit(xx).SpawnCount + Emit(xx).Spawn_Rate < Emit(xx).Max_Particles Then
                                                   ' The loop bounds are fixed when the loop starts.
                                                   ' Take Spawn_Rate 2.3 and SpawnCount 10: at pc 10,
                                                   ' da runs 0 to 2 and turns on particles 10, 11 and
                                                   ' 12, so alive becomes 3. Every later pc then fails
                                                   ' the alive < 2.3 test, so one tick adds three
                                                   ' particles.
                                                   For pc As Integer = Emit(xx).SpawnCount To Emit(xx).Max_Particles - 1 Step CInt(Floor(Emit(xx).Spawn_Rate))
                                                       If alive < Emit(xx).Spawn_Rate Then
                                                           For da As Integer = 0 To CInt(Floor(Emit(xx).Spawn_Rate))
                                                               ' A particle that is already on is skipped without
                                                               ' counting, so the next block can still spawn.
                                                               If Emit(xx).particles(pc + da).TurnedOn = False Then
                                                                   Emit(xx).particles(pc + da).TurnedOn = True
                                                                   alive += 1
                                                                   Emit(xx).SpawnCount += 1
                                                                   P_startlocation(xx, pc + da)
                                                               End If
                                                           Next
                                                       End If
                                                   Next pc
                                                   alive = 0
                                               End If
                                           End Sub)
    End Sub
 
    ''' <summary>
    ''' Restarts a particle at its emitter: its age is zeroed and it gets a new size and a starting
    ''' velocity shaped by the emitter Type. It is then moved out one velocity step, and its
    ''' velocity is cut to 1%. For example, with Type 1 and Size 400 the velocity has length 200, so
    ''' the particle starts 200 units from the emitter and keeps a speed of 2.
    ''' </summary>
    Sub P_startlocation(emitindx As Integer, particleindx As Integer)
        Emit(emitindx).particles(particleindx).Location = Emit(emitindx).Location
        Emit(emitindx).particles(particleindx).Age = 0
        ' Callers run inside Parallel.For loops and Random is not thread-safe, so one thread at a
        ' time draws from Rng.
        SyncLock Rng
            Emit(emitindx).particles(particleindx).Size = Rng.Next(1, 150)
            ' make velocity point to origin emitter type/random sprayPattern
            Select Case Emit(emitindx).Type
                Case 1
                    ' The randomisers add to the particle's existing velocity before normalising
                    ' or offsetting, so a recycled particle's old velocity feeds into its new
                    ' direction.
                    RandValue_Sphere1(Emit(emitindx).particles(particleindx).Velocity, Emit(emitindx).Size >> 1)
                Case 2
                    ' A box spread: each axis gains a random amount within plus or minus a value
                    ' from 50 to 49 + Size.
                    RandValue_Box(Emit(emitindx).particles(particleindx).Velocity, Rng.Next(50, 50 + Emit(emitindx).Size))
                Case 4
                    RandValue_Sphere2(Emit(emitindx).particles(particleindx).Velocity, Rng.Next(9, 9 + Emit(emitindx).Size))
                Case 3
                    RandValue_Box(Emit(emitindx).particles(particleindx).Velocity, 1)
                Case 5
                    ' Type 5 emits along the emitter's own motion, so all its particles leave in
                    ' one direction.
                    Emit(emitindx).particles(particleindx).Velocity = Emit(emitindx).Velocity
            End Select
        End SyncLock
        Emit(emitindx).particles(particleindx).Location += Emit(emitindx).particles(particleindx).Velocity
        Emit(emitindx).particles(particleindx).Velocity *= 0.01
    End Sub

    ''' <summary>
    ''' Updates every live particle of every emitting emitter, in parallel across emitters. Gravity
    ''' from all points is added to the three winds and scaled for the tick length; the particle's
    ''' acceleration and velocity are updated, drag is added, and the particle moves. A particle
    ''' farther than Universe from the focus is respawned at its emitter.
    ''' </summary>
    Sub Apply_Forces() ' Apply Gravity & Wind Forces
        ' HScrollBar4 in thousandths: a value of 200 gives a base drag density of 0.2.
        Dim draggy As Double = HScrollBar4.Value / 1000
        ' Sucky compares these limits against squared distances: 550 ignores points within about
        ' 23.5 units, and 90,000,000 stops weakening the pull beyond about 9487 units.
        Dim maxdist As Integer = 90000000
        Dim minSdist As Integer = 550
        Pcount = 0
        Parallel.For(0, HScrollBar1.Value + 1, Sub(xx)
                                               If Emit(xx).Emit = True Then
                                                   For P As Integer = 0 To Emit(xx).SpawnCount - 1
                                                       If Emit(xx).particles(P).TurnedOn = True Then
                                                           Dim flow As Numerics.Vector3 = Numerics.Vector3.Zero
                                                           ' Gravity
                                                           flow += Sucky(Emit(xx).particles(P).Location, minSdist, maxdist, Emit(xx).particles(P).Mass)
                                                           For k As Integer = 0 To 2 ' wind
                                                               flow += Windy(blow(k).Strength, Emit(xx).particles(P).Mass)
                                                           Next k
                                                           ' Longer ticks at speed settings 2 and 3 get 2 or 4
                                                           ' times the force, so motion per second stays
                                                           ' roughly the same.
                                                           If Fps3612 = 2 Then flow *= 2
                                                           If Fps3612 = 3 Then flow *= 4
                                                           Emit(xx).particles(P).Accelerate = flow
                                                           Emit(xx).particles(P).Velocity = Emit(xx).particles(P).Add_Acceleration_to_Velocity

                                                           ' Bigger particles feel more drag: with base 0.2 and
                                                           ' Size 50 the density is 0.2 + 0.5 = 0.7.
                                                           Emit(xx).particles(P).Velocity += Draggy2(Emit(xx).particles(P).Velocity, draggy + (Emit(xx).particles(P).Size * 0.01)) ' slows the particle down slightly as it moves - mimics friction.
                                                           Emit(xx).particles(P).Location = Emit(xx).particles(P).Add_Velocity_to_Location
                                                           If Numerics.Vector3.Distance(Emit(xx).particles(P).Location, cam_focus) > Universe Then ' Recycle this particle as it is too far from the center of the scene
                                                               P_startlocation(xx, P)
                                                           End If
                                                       End If
                                                   Next P
                                                   ' Adds each emitter's spawned count to the frame
                                                   ' total.
                                                   Pcount += Emit(xx).SpawnCount
                                               End If
                                           End Sub)
        If CheckBox5.Checked = True Then GtoG()
    End Sub

    '''' <summary>
    '''' Gravitational attraction of primary points to the centre of the scene. NOT EMIT POINTS
    '''' </summary>
    Sub GtoG()   'Attraction + wind + drag forces For gravity points
        Dim mind As Double = 10 ' prevents the line of 0 + wind attraction that otherwise happens right at the heart of the attractor (!!Wind appears to be backwards)
        Dim maxd As Double = 1000000 ' Try to stabilize the animation by distancing the centre of the scene very strongly
        Dim cent_mass As Double = suck(0).G_point_mass
        suck(0).G_point_mass *= 1.5 ' the (primary) centre of screen point is more influential
        For gw As Integer = 1 To gravpoints
            ' Sucky also loops over the point itself, but the squared distance of 0 is below mind
            ' and is skipped.
            suck(gw).Velocity += Numerics.Vector3.Normalize(Sucky(suck(gw).Location, mind, maxd, suck(gw).G_point_mass)) ' Gravity points on primary point.  Normalize removes polarization to the primary point
            For kw As Integer = 0 To 2
                suck(gw).Velocity += Windy(blow(kw).Strength, suck(gw).G_point_mass)
            Next kw

            suck(gw).Velocity += Draggy2(suck(gw).Velocity, 2)
            suck(gw).Location += suck(gw).Velocity

            ' A point that drifts past Universe is recreated at a new random position with the
            ' current slider mass.
            If Numerics.Vector3.Distance(cam_focus, suck(gw).Location) > Universe Then
                suck(gw).Velocity = Numerics.Vector3.Zero
                Make_Gravity(gw)
            End If
        Next gw
        suck(0).G_point_mass = cent_mass
    End Sub


    ''' <summary>
    ''' Sums an inverse-square pull from every gravity point 0 to gravpoints. d is the squared
    ''' distance, so the force is G * mass * point mass / d, negated along the direction from the
    ''' point to the attracted position, which pulls it toward the point. Example: G 0.0045, mass
    ''' 200, point mass 1000 and distance 1000 give d = 1,000,000 and a pull of 0.0009.
    ''' </summary>
    Function Sucky(attracted As Numerics.Vector3, mind As Double, max_d As Double, mass As Double) As Numerics.Vector3
        Dim s As Numerics.Vector3
        For kq As Integer = 0 To gravpoints
            Dim d As Double = Numerics.Vector3.DistanceSquared(suck(kq).Location, attracted)
            If Not (d < mind) Then
                ' Clamping the squared distance gives far points a minimum pull instead of letting
                ' it fade to nothing.
                If d > max_d Then d = max_d
                Dim uni As Numerics.Vector3 = Numerics.Vector3.Normalize(Numerics.Vector3.Subtract(attracted, suck(kq).Location))
                Dim indivforce As Double = suck(kq).G * mass * suck(kq).G_point_mass / (d * -1)
                s += Numerics.Vector3.Multiply(uni, indivforce)
            End If
        Next
        If Not IsNumeric(s.Z) Then s = Numerics.Vector3.Zero
        Return s
    End Function
    ''' <summary>
    ''' Heavier bodies move less: a wind of length 100 on a mass of 250 gives an acceleration of
    ''' 0.4.
    ''' </summary>
    Function Windy(windStr As Numerics.Vector3, mass As Double) As Numerics.Vector3
        Return Numerics.Vector3.Divide(windStr, mass) ' wind is a constant acts on all particles in both emitters and infuences particles
    End Function
    ''' <summary>
    ''' Returns a vector opposite to the velocity with size Cd * Density * speed squared. For
    ''' example, speed 100 and density 0.7 give 0.000045 * 0.7 * 10000 = 0.315. A result longer than
    ''' Universe is replaced by zero.
    ''' </summary>
    Function Draggy2(velocity As Numerics.Vector3, Density As Double) As Numerics.Vector3
        Dim Cd As Double = 0.000045 ' drag coefficient
        Dim draggg As Numerics.Vector3

        draggg = Numerics.Vector3.Normalize(velocity) ' Fdrag = p * (a * Cd) / (speed * speed). Find Magnitude Of speed first and speed //should use speed Squared, not Speed to test drag against (slow)
        Dim speedi As Double = velocity.Length
        draggg = Numerics.Vector3.Multiply(draggg * Cd * Density, speedi * speedi)
        draggg = Numerics.Vector3.Multiply(draggg, -1)
        If draggg.Length > Universe Then draggg = Numerics.Vector3.Zero
        Return draggg
    End Function

    ''' <summary>
    ''' Moves emitters 0 to emitCount under the gravity points, winds and drag, scaled for the tick
    ''' length like the particles. The distance is measured before the move, so the reset to the
    ''' focus with zero velocity acts on the previous tick's position. The distance is also stored
    ''' as an Integer, so it is rounded.
    ''' </summary>
    Sub Move_emits()
        Dim draggy As Double = HScrollBar4.Value / 1000
        Dim maxempdist As Integer = 90000000
        For mc As Integer = 0 To emitCount
            Dim sdist As Integer = Numerics.Vector3.Distance(Emit(mc).Location, cam_focus)
            Dim r2 As Numerics.Vector3 = Numerics.Vector3.Zero
            For w As Integer = 0 To gravpoints
                r2 += suck(w).Suck(Emit(mc).Location, 550, maxempdist, Emit(mc).Mass)
            Next w
            For wind As Integer = 0 To 2
                r2 += Windy(blow(wind).Strength, Emit(mc).Mass)
            Next wind

            If Fps3612 = 2 Then r2 *= 2
            If Fps3612 = 3 Then r2 *= 4
            Emit(mc).Velocity = Numerics.Vector3.Add(Emit(mc).Velocity, r2)
            Emit(mc).Velocity += Draggy2(Emit(mc).Velocity, draggy)
            Emit(mc).Location = Numerics.Vector3.Add(Emit(mc).Location, Emit(mc).Velocity)
            If sdist > Universe Then
                Emit(mc).Location = cam_focus
                Emit(mc).Velocity = Numerics.Vector3.Zero
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves the point to the centre's frame, rotates it by angle about axis, and moves it back;
    ''' the caller's vector is changed through ByRef.
    ''' </summary>
    Shared Sub Rotate_point_byaxis(ByRef Vect As Numerics.Vector3, CentPoint As Numerics.Vector3, axis As Numerics.Vector3, angle As Single)
        Dim Q As Numerics.Quaternion
        Q = Numerics.Quaternion.CreateFromAxisAngle(axis, angle)
        Vect = Vect - CentPoint
        Vect = Numerics.Vector3.Transform(Vect, Q)
        Vect = Vect + CentPoint
    End Sub
    ''' <summary>
    ''' Same pattern as above, but the angles vector is read as X pitch, Y yaw and Z roll in
    ''' CreateFromYawPitchRoll.
    ''' </summary>
    Shared Sub Rotate_point(ByRef Vect As Numerics.Vector3, CentPoint As Numerics.Vector3, angles As Numerics.Vector3)
        Dim Q As Numerics.Quaternion
        Q = Numerics.Quaternion.CreateFromYawPitchRoll(angles.Y, angles.X, angles.Z)
        Vect = Vect - CentPoint
        Vect = Numerics.Vector3.Transform(Vect, Q)
        Vect = Vect + CentPoint
    End Sub
#End Region
#Region "PixelPlot"
    ''' <summary>
    ''' Draws filled discs from the full radius down to 60% of it in steps of 2, so inner pixels are
    ''' blended several times and look denser. For example, radius 10 draws discs of 10, 8 and 6, so
    ''' pixels within 6 are blended three times. A circle that would touch any screen edge is
    ''' skipped entirely, which keeps every index inside BigArray.
    ''' </summary>
    Sub FuzzCircles(xpos As Integer, ypos As Integer, radius As Integer, tc As Integer)
        If xpos + radius >= swidth Or xpos - radius <= 0 Then Exit Sub
        If ypos + radius >= sheight Or ypos - radius <= 0 Then Exit Sub
        Dim block As Integer
        Dim bx As Integer
        For r As Integer = radius To CInt(radius * 0.6) Step -2
            For y As Integer = -r To r
                bx = Int(Sqrt(r * r - y * y))
                For x As Integer = -bx To bx
                    ' Here y shifts the column and x shifts the row; since each disc is symmetric,
                    ' the shape is the same either way.
                    block = y + xpos + ((x + ypos) * swidth)
                    Pixel(tc, block)
                Next
            Next
        Next r
    End Sub

    ''' <summary>
    ''' Draws an arrow as three 3D lines. The anchor is the start offset by half the vector's length
    ''' on every axis. The shaft runs along ccc, which is the vector extended by that half-length
    ''' (1.5 times its length each way), and the two barbs run from the tail to points perpendicular
    ''' to the anchor. For example, a vector of length 20 gives a 60-unit shaft and barbs 10 units
    ''' off the anchor. Nothing is drawn unless the tip's Z is greater than cam.Z - 500.
    ''' </summary>
    Function Arrows(parti As Numerics.Vector3, endd As Numerics.Vector3, col As Integer) As Numerics.Vector3()
        Dim lenn As Single = endd.Length * 0.5
        Dim aaa As New Numerics.Vector3(lenn, lenn, lenn)
        aaa += parti
        Dim ccc As Numerics.Vector3 = Numerics.Vector3.Normalize(endd) * lenn + endd
        Dim xxx As Numerics.Vector3 = Numerics.Vector3.Cross(aaa, aaa + ccc)
        xxx = Numerics.Vector3.Normalize(xxx) * lenn
        If aaa.Z + ccc.Z > cam.Z - 500 Then
            DrawLine3d(aaa - ccc, aaa + ccc, col)
            DrawLine3d(aaa - ccc, xxx + aaa, col)
            DrawLine3d(aaa - ccc, -xxx + aaa, col)
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns a packed pixel colour for particle f of emitter nc, using the scheme chosen in
    ''' ComboBox2. Some schemes use particle state: the stored colour, acceleration, velocity, mass
    ''' or age. Others use only the index f, so colour grades across the spawn order.
    ''' </summary>
    Function PickCol(colscheme As Integer, f As Integer, nc As Integer) As Integer
        Dim rr As Integer
        Select Case colscheme
            Case 0
                rr = Abs(Emit(nc).particles(f).Colour)
            Case 1
                Dim col As Numerics.Vector3
                ' Adding One before normalising shifts the direction so near-zero accelerations
                ' still give a colour; the X, Y and Z parts become red, green and blue.
                col = Numerics.Vector3.Normalize(Emit(nc).particles(f).Accelerate + Numerics.Vector3.One) * 255
                rr = -16777216 + Abs(CLng(Floor(col.X)) << 16) + Abs(CLng(Floor(col.Y)) << 8) + Abs(Floor(col.Z))
            Case 2
                Dim col As Numerics.Vector3
                col = Emit(nc).particles(f).Add_Acceleration_to_Velocity
                col = Numerics.Vector3.Normalize(col) * 255 ' Multiply by maximum colour intensity.
                rr = -16777216 + Abs(CLng(Floor(col.Z)) << 16) + Abs(CLng(Floor(col.X)) << 8) + Abs(Floor(col.Y))
                rr = Abs(rr - Emit(nc).particles(f).Colour)
            Case 3
                Dim col As Integer
                col = Floor(Emit(nc).particles(f).Mass) * 2
                ' Mass times two, modulo 256, sets red and blue; green takes the complement, so
                ' light and heavy particles shift between magenta and green tones.
                rr = -16777216 + ((col Mod 256) << 16) + ((255 - col Mod 256) << 8) + (col Mod 256)
                rr = Abs(rr Or Emit(nc).particles(f).Colour)
            Case 4
                Dim col As Numerics.Vector3
                col = Emit(nc).particles(f).Velocity + Numerics.Vector3.One
                col = Numerics.Vector3.Normalize(col)
                col = col * 254
                rr = -16777216 + Abs(CLng(Floor(col.Z)) << 16) + Abs(CLng(Floor(col.X)) << 8) + Abs(Floor(col.Y))
            Case 5
                Dim red As Integer
                Dim green As Integer
                ' Age modulo 513 makes a triangle wave. At age 300, red is 300, green becomes 150,
                ' and red then folds to 512 - 300 = 212. Both values have lower floors.
                red = Emit(nc).particles(f).Age Mod 513
                green = red >> 1
                If green < 32 Then green = 32
                If red > 255 Then red = 512 - red
                If red < 16 Then red = 16
                rr = &H80000000 + (red << 16) + ((256 - red) << 8) + ((128 - green) << 1)
            Case 6
                ' A grey that grows every 256 particles: f = 1000 gives h = 3 and each channel 67.
                Dim h As Integer = (f >> 8) Mod 255
                rr = -16777216 + ((64 + h) << 16) + ((64 + h) << 8) + 64 + h
            Case 7
                ' Every 16 particles steps the shade; f = 1000 gives 62, which is raised to the
                ' floor of 64.
                Dim k As Integer = (f >> 4) Mod 255
                If k < 64 Then k = 64
                rr = -16777216 + ((55 + k) << 16) + 2048 + 4
            Case 8
                Dim k As Integer = (f >> 4) Mod 255
                If k < 64 Then k = 64
                rr = -16515072 + (k << 8) + 4
            Case 9
                Dim k As Integer = (f >> 4) Mod 255
                If k < 64 Then k = 64
                rr = -16515072 + (CLng(k * 0.6) << 8) + k
            Case 10
                ' Mass modulo 255 sets red directly. Green becomes 255 - 0.7 * (255 - k), and blue
                ' ends up equal to k.
                Dim k As Integer = Floor(Emit(nc).particles(f).Mass) Mod 255
                If (f And &HFFFFFFFF) Then k = 255 - k
                Dim red As Integer = k
                Dim green As Integer = 255 - k
                Dim blue As Integer = 255 - k

                rr = -16777216 + (red << 16) + (CLng(255 - green * 0.7) << 8) + (255 - blue)

            Case 11
                Dim k As Integer = Floor(Emit(nc).particles(f).Mass) Mod 255
                If (f And &HFFFFFFFF) Then k = 255 - k
                Dim red As Integer = k
                Dim green As Integer = k
                Dim blue As Integer = 255 - k * 0.85

                If red < 64 Then red = 64
                If blue < 64 Then blue = 64
                rr = -16777216 + (CLng(red - Floor(Emit(nc).particles(f).Add_Acceleration_to_Velocity.Z)) << 16) + (CLng(green * 0.5) << 8) + blue
        End Select
        Return rr
    End Function

    ''' <summary>
    ''' Projects and draws each spawned particle of every emitting emitter, in parallel within an
    ''' emitter, using the draw style from ComboBox4. Only particles more than 1000 units past the
    ''' camera in Z are drawn. While the animation runs, each particle then ages by half a unit.
    ''' When age death is on (CheckBox6), an old particle is respawned if CheckBox11 is checked and
    ''' switched off if not. With a limit of 100, a particle passes it after 201 frames.
    ''' </summary>
    Sub Draw_particles()
        Dim drawtype As Integer = ComboBox4.SelectedIndex
        Dim colscheme As Integer = ComboBox2.SelectedIndex
        Dim dieagecheck = CheckBox6.Checked
        Dim ageconstant = CInt(NumericUpDown1.Value)
        If dieagecheck = False Then ageconstant = -251658241

        For nc As Integer = 0 To HScrollBar1.Value
            If Emit(nc).Emit = True Then
                Parallel.For(0, Emit(nc).SpawnCount, Sub(f)

                                                         If Emit(nc).particles(f).TurnedOn = True Then
                                                             Dim ploc = Emit(nc).particles(f).Location
                                                             ' An invalid or far-away location gets Z = 1, which
                                                             ' fails the depth test below, so the particle is not
                                                             ' drawn this frame.
                                                             If Not IsNumeric(ploc.X) Or Numerics.Vector3.Distance(cam_focus, ploc) > Universe Then ploc.Z = 1
                                                             Dim pixelstart As Integer = 0
                                                             If ploc.Z - cam.Z > 1000 Then
                                                                 Dim cola As Integer = PickCol(colscheme, f, nc)

                                                                 Dim p0 As Numerics.Vector3 = ploc

                                                                 ' For shaped styles, a second corner is offset by
                                                                 ' the particle's size plus HScrollBar8 and
                                                                 ' projected. Its screen X becomes pixelstart; if it
                                                                 ' is off the left edge, pixelstart is 0 and the
                                                                 ' particle falls back to a single pixel.
                                                                 If drawtype > 0 Then
                                                                     p0.X += Emit(nc).particles(f).Size + HScrollBar8.Value ' draw more lines of the better looking objects
                                                                     p0.Y += Emit(nc).particles(f).Size + HScrollBar8.Value
                                                                     Perspective(p0, cam) ' project the location to the screen
                                                                     pixelstart = p0.X
                                                                     If pixelstart < 0 Then pixelstart = 0
                                                                 End If
                                                                 Perspective(ploc, cam) ' project the location to the screen
                                                                 If pixelstart = 0 Or drawtype = 0 Then
                                                                     If ploc.X > 0 And ploc.X < swidth Then
                                                                         If ploc.Y > 0 And ploc.Y < sheight Then
                                                                             Dim block = CInt(ploc.X + (ploc.Y * swidth))
                                                                             Pixel(cola, block)
                                                                         End If
                                                                     End If
                                                                 Else
                                                                     Select Case drawtype
                                                                         Case 1
                                                                             ' Style 1 fills the projected rectangle one
                                                                             ' horizontal line per row, from the corner's row to
                                                                             ' the particle's row.
                                                                             For py As Integer = p0.Y To ploc.Y
                                                                                 If py >= 0 And py < sheight Then
                                                                                     If ploc.X < swidth Or p0.X > 0 Then
                                                                                         p0.Y = py
                                                                                         ploc.Y = py
                                                                                         DrawLine(p0, ploc, cola)
                                                                                     End If
                                                                                 End If
                                                                             Next py
                                                                         Case 2
                                                                             ' Styles 2 and 3 turn the two corners in opposite
                                                                             ' directions about their midpoint, by the normalised
                                                                             ' velocity used as angles, so the shape tilts with
                                                                             ' the particle's direction of travel. Style 2 then
                                                                             ' draws a diagonal and its mirrored partner, making
                                                                             ' a cross.
                                                                             p0.Z += Emit(nc).particles(f).Size + HScrollBar8.Value
                                                                             Dim loci As Numerics.Vector3 = Emit(nc).particles(f).Velocity
                                                                             loci = Numerics.Vector3.Normalize(loci)
                                                                             Dim ctr As Numerics.Vector3 = (p0 + ploc) * 0.5
                                                                             Rotate_point(p0, ctr, loci)
                                                                             Rotate_point(ploc, ctr, -loci)
                                                                             Dim p1 As Numerics.Vector3 = p0
                                                                             Dim p2 As Numerics.Vector3 = ploc
                                                                             p1.Y = p2.Y
                                                                             p2.Y = p0.Y
                                                                             DrawLine(p0, ploc, cola)
                                                                             DrawLine(p1, p2, cola)
                                                                         Case 3
                                                                             p0.Z += Emit(nc).particles(f).Size + HScrollBar8.Value
                                                                             Dim loci As Numerics.Vector3 = Emit(nc).particles(f).Velocity
                                                                             loci = Numerics.Vector3.Normalize(loci)
                                                                             Dim ctr As Numerics.Vector3 = (p0 + ploc) * 0.5
                                                                             Rotate_point(p0, ctr, loci)
                                                                             Rotate_point(ploc, ctr, -loci)
                                                                             Dim p1 As Numerics.Vector3 = p0
                                                                             Dim p2 As Numerics.Vector3 = ploc
                                                                             p2.Y = p0.Y
                                                                             DrawLine(p1, p2, cola)
                                                                             p2.Y = ploc.Y
                                                                             p1.Y = p2.Y
                                                                             DrawLine(p1, p2, cola)
                                                                             ' Style 3 draws the top, bottom and two sides of the
                                                                             ' tilted box. The top edge is moved up one row.
                                                                             p1.Y = p0.Y - 1
                                                                             p2.X = p1.X
                                                                             DrawLine(p1, p2, cola)
                                                                             p2.X = ploc.X
                                                                             p1.X = p2.X
                                                                             DrawLine(p1, p2, cola)
                                                                         Case 4
                                                                             ' Style 4 uses half the projected width as the
                                                                             ' fuzz-circle radius, so nearer particles make
                                                                             ' larger circles.
                                                                             Dim aa As Integer = (ploc.X - p0.X) * 0.5
                                                                             FuzzCircles(CInt(ploc.X), CInt(ploc.Y), aa, cola)
                                                                         Case 5
                                                                             Arrows(p0, Numerics.Vector3.Normalize(Emit(nc).particles(f).Velocity) * (ploc.X - p0.X), cola)

                                                                     End Select
                                                                 End If
                                                             End If
                                                         End If

                                                         If CheckBox9.Checked Then Emit(nc).particles(f).Age += 0.5
                                                         If Emit(nc).particles(f).Age > ageconstant And dieagecheck = True Then
                                                             If CheckBox6.Checked = True And CheckBox11.Checked = True Then
                                                                 P_startlocation(nc, f)
                                                             Else
                                                                 If CheckBox11.Checked = False Then
                                                                     Emit(nc).particles(f).TurnedOn = False
                                                                 End If
                                                             End If
                                                         End If

                                                     End Sub)
            End If
        Next nc
    End Sub

    ''' <summary>
    ''' Blends tcol into the pixel at location: each channel becomes new + (old - new) * blendv /
    ''' 256. For example, with blendv 128, a new red of 200 over an old red of 100 gives 200 - 50 =
    ''' 150. Red and blue are blended together under one mask and green separately; the stored value
    ''' keeps only the RGB bytes.
    ''' </summary>
    Sub Pixel(tcol As Integer, location As Integer)
        Dim r As UInteger = tcol And &HFF00FF
        Dim g = tcol And &HFF00
        r += (((BigArray(location) And &HFF00FF) - r) * blendv) >> 8
        g += (((BigArray(location) And &HFF00) - g) * blendv) >> 8
        BigArray(location) = (r And &HFF00FF) Or (g And &HFF00)
    End Sub

    ''' <summary>
    ''' Perspective divide toward the camera: screen x = cam.X + cam.Z * (x - cam.X) / (cam.Z - z),
    ''' using integer division, and the same for y. For example, with the camera at (960, 540,
    ''' -1000) and a point at X 1960 and Z 1000, the result is -1,000,000 \ -2000 = 500, plus 960,
    ''' giving 1460.
    ''' </summary>
    Sub Perspective(ByRef loc As Numerics.Vector3, cam As Numerics.Vector3)   ' Projects a point to the screen centred
        loc.X = cam.Z * (loc.X - cam.X)
        loc.X \= cam.Z - loc.Z
        loc.X += cam.X
        loc.Y = cam.Z * (loc.Y - cam.Y)
        loc.Y \= cam.Z - loc.Z
        loc.Y += cam.Y
    End Sub
    ''' <summary>
    ''' Copies the whole pixel array into the bitmap's locked bits and shows it. With trails on
    ''' (CheckBox4), every lit pixel is instead blended toward a fixed colour using TrackBar4's
    ''' weight, so old frames fade gradually. The weight is swapped into blendv only for that pass.
    ''' With trails off, the array is cleared for the next frame.
    ''' </summary>
    Sub MakeBMP()
        Dim bmd As Imaging.BitmapData = bmp.LockBits(rec, Imaging.ImageLockMode.WriteOnly, bmp.PixelFormat)
        Dim curscan As IntPtr = bmd.Scan0
        Runtime.InteropServices.Marshal.Copy(BigArray, 0, curscan, size_array)
        bmp.UnlockBits(bmd)
        PictureBox1.Image = bmp
        If CheckBox4.Checked Then
            Dim op = blendv
            blendv = TrackBar4.Value
            Parallel.For(0, BigArray.Length, Sub(col)
                                                     If BigArray(col) > 0 Then
                                                         Pixel(&H1000000, col)
                                                     End If
                                                 End Sub)
            blendv = op
        Else
            Array.Clear(BigArray, 0, size_array)
        End If
    End Sub
    ''' <summary>
    ''' Integer Bresenham line between the projected end points. It is skipped if the end X is not a
    ''' number or either Z is below 5. Each pass steps before plotting, so the end pixel is drawn
    ''' and the start pixel is not. Tracing (0,0) to (3,1) plots (1,0), (2,1) and (3,1). Pixels off
    ''' the sides are skipped, and an index outside the array stops the line.
    ''' </summary>
    Sub DrawLine(StartP As Numerics.Vector3, EndP As Numerics.Vector3, col As Integer)
        If Single.IsNaN(EndP.X) Then Exit Sub
        If EndP.Z < 5 Then Exit Sub
        If StartP.Z < 5 Then Exit Sub
        Dim x0% = CInt(StartP.X)
        Dim y0% = CInt(StartP.Y)
        Dim x1% = CInt(EndP.X)
        Dim y1% = CInt(EndP.Y)

        Dim dx% = Math.Abs(x1 - x0)
        Dim dy% = Math.Abs(y1 - y0)
        Dim sx% = Math.Sign(x1 - x0)
        Dim sy% = Math.Sign(y1 - y0)
        Dim zz% = dx - dy
        Do
            Dim e2% = zz + zz
            If e2 > -dy Then
                zz -= dy
                x0 += sx
            End If
            If e2 < dx Then
                zz += dx
                y0 += sy
            End If
            If x0 >= 0 AndAlso x0 < swidth Then
                Dim block = x0 + y0 * swidth
                If block < size_array And block >= 0 Then
                    Pixel(col, block)
                Else
                    Exit Do
                End If
            End If
        Loop Until x0 = x1 AndAlso y0 = y1
    End Sub

    ''' <summary>
    ''' Three-axis Bresenham that steps along the longest of X, Y and Z. Z only sets the step count
    ''' and the near clip at 5; each step plots the X and Y pixel. An end point that is not a number
    ''' or is infinite becomes the start plus One, giving a one-step line. As in DrawLine, an index
    ''' outside the array stops the line.
    ''' </summary>
    Private Sub DrawLine3d(StartP As Numerics.Vector3, EndP As Numerics.Vector3, col As Integer)
        If Single.IsNaN(EndP.X) Then EndP = StartP + Numerics.Vector3.One
        If Single.IsInfinity(EndP.X) Then EndP = StartP + Numerics.Vector3.One
        Dim x As Integer = CInt(Floor(StartP.X))
        Dim y As Integer = CInt(Floor(StartP.Y))
        Dim z As Integer = CInt(Floor(StartP.Z))

        Dim x2 As Integer = CInt(Floor(EndP.X))
        Dim y2 As Integer = CInt(Floor(EndP.Y))
        Dim z2 As Integer = CInt(Floor(EndP.Z))
        Dim dx As Integer = Math.Abs(x2 - x)
        Dim dy As Integer = Math.Abs(y2 - y)
        Dim dz As Integer = Math.Abs(z2 - z)
        If z < 5 Then Exit Sub
        If z2 < 5 Then Return


        Dim s1, s2, s3 As Integer

        If (x2 > x) Then
            s1 = 1
        Else
            s1 = -1
        End If

        If (y2 > y) Then
            s2 = 1
        Else
            s2 = -1
        End If

        If (z2 > z) Then
            s3 = 1
        Else
            s3 = -1
        End If

        Dim p1 As Integer
        Dim p2 As Integer
        Dim block As Integer

        If (dx >= dy And dx >= dz) Then
            p1 = 2 * dy - dx
            p2 = 2 * dz - dx

            Do

                x += s1

                If (p1 >= 0) Then
                    y += s2
                    p1 -= 2 * dx
                End If

                If (p2 >= 0) Then
                    z += s3
                    p2 -= 2 * dx
                End If

                p1 += 2 * dy
                p2 += 2 * dz
                If x >= 0 AndAlso x < swidth Then
                    block = x + (y * swidth)
                    If block < size_array And block >= 0 Then
                        Pixel(col, block)
                    Else
                        Exit Do
                    End If
                End If
            Loop While (x <> x2)
        ElseIf (dy >= dx And dy >= dz) Then
            p1 = 2 * dx - dy
            p2 = 2 * dz - dy

            Do

                y += s2

                If (p1 >= 0) Then
                    x += s1
                    p1 -= 2 * dy
                End If

                If (p2 >= 0) Then
                    z += s3
                    p2 -= 2 * dy
                End If

                p1 += 2 * dx
                p2 += 2 * dz
                If x >= 0 AndAlso x < swidth Then
                    block = x + (y * swidth)
                    If block < size_array And block >= 0 Then
                        Pixel(col, block)
                    Else
                        Exit Do
                    End If
                End If
            Loop While (y <> y2)
        Else
            p1 = 2 * dy - dz
            p2 = 2 * dx - dz
            Do

                z += s3

                If (p1 > 0) Then
                    y += s2
                    p1 -= 2 * dz
                End If

                If (p2 >= 0) Then
                    x += s1
                    p2 -= 2 * dz
                End If

                p1 += 2 * dy
                p2 += 2 * dx
                If x >= 0 AndAlso x < swidth Then
                    block = x + (y * swidth)
                    If block < size_array And block >= 0 Then
                        Pixel(col, block)
                    Else
                        Exit Do
                    End If
                End If
            Loop While (z <> z2)
        End If

    End Sub

    ''' <summary>
    ''' Draws each gravity point as a fuzz circle, using blendv 2 so the dots nearly overwrite what
    ''' is under them; the old blend weight is restored afterwards. Points less than 100 units in
    ''' front of the camera are not projected. Size shrinks with depth: with cam.Z 1000 and point Z
    ''' 2000, the size is 7.5 - 0.35 + 3 = 10.15, giving a radius of 5.
    ''' </summary>
    Sub DrawGrav()
        Dim blo As Integer = blendv
        blendv = 2
        For n As Integer = 0 To gravpoints
            Dim grav_col As Integer
            If ComboBox2.SelectedIndex = 5 Then
                grav_col = -65536
            Else
                grav_col = -1
            End If
            Dim loc0 As Numerics.Vector3 = suck(n).Location
            If loc0.Z > cam.Z + 100 Then Perspective(loc0, cam)
            Dim cent As Double = cam.Z * 0.0075 - (loc0.Z * 0.0175 * 0.01) + 3 ' controls the visible size of the draw point
            If cent < 0 Then cent = 0
            FuzzCircles(CInt(loc0.X), CInt(loc0.Y), cent * 0.5, grav_col)
        Next n
        blendv = blo
    End Sub

#End Region

#Region "Randomize vectors"
    ''' <summary>
    ''' Adds a uniform integer from -scaler to scaler to each axis; Rng.Next excludes its upper
    ''' bound, hence the + 1.
    ''' </summary>
    Sub RandValue_Box(ByRef direc As Numerics.Vector3, scaler As Integer)
        direc.X += Rng.Next(-scaler, scaler + 1)
        direc.Y += Rng.Next(-scaler, scaler + 1)
        direc.Z += Rng.Next(-scaler, scaler + 1)
    End Sub
    ''' <summary>
    ''' Adds offsets of up to 5000 on each axis, then normalises and scales, so the result has
    ''' length scaler in a random direction. A small starting vector only slightly tilts the
    ''' direction.
    ''' </summary>
    Sub RandValue_Sphere1(ByRef direc As Numerics.Vector3, scaler As Integer)
        direc.X += Rng.Next(-5000, 5001)
        If direc.X = 0 Then direc.X = 1
        direc.Y += Rng.Next(-5000, 5001)
        If direc.X = 0 Then direc.Y = 1
        direc.Z += Rng.Next(-5000, 5001)
        If direc.X = 0 Then direc.Z = -1
        direc = Numerics.Vector3.Normalize(direc)
        direc = Numerics.Vector3.Multiply(direc, scaler)
    End Sub
    ''' <summary>
    ''' Same as RandValue_Sphere1 without the zero checks on the offsets.
    ''' </summary>
    Sub RandValue_Sphere2(ByRef direc As Numerics.Vector3, scaler As Integer)
        direc.X += Rng.Next(-5000, 5001)
        direc.Y += Rng.Next(-5000, 5001)
        direc.Z += Rng.Next(-5000, 5001)
        direc = Numerics.Vector3.Normalize(direc)
        direc = Numerics.Vector3.Multiply(direc, scaler)
    End Sub
#End Region


    Private Sub TrackBar7_Scroll(sender As Object, e As EventArgs) Handles TrackBar7.Scroll
        ' Only moves the camera depth; Timer1_Tick also copies this value into cam.Z every frame.
        cam.Z = TrackBar7.Value
    End Sub

    Private Sub HScrollBar3_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar3.Scroll
        ' Every active gravity point is rebuilt at a new position. The label adds one because the
        ' value is an inclusive index; it has to stay at or below 50, the size of suck.
        gravpoints = HScrollBar3.Value
        For n As Integer = 0 To gravpoints
            Make_Gravity(n)
        Next n
        Label5.Text = "Gravity Points =" & gravpoints + 1
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        gravpoints = HScrollBar3.Value
    End Sub
    Private Sub HScrollBar6_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar6.Scroll
        Label9.Text = "Mass of Gravity point " & HScrollBar6.Value.ToString("n0")
        ' Changes the mass of the active points without moving them.
        For n As Integer = 0 To gravpoints
            suck(n).G_point_mass = HScrollBar6.Value
        Next n
    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        ' While the settings form is hidden, a jump of more than 20 pixels on either axis between
        ' two mouse events ends the program.
        If Not Form2.Visible Then ' if the configuration form is open, then dont unload if it that form!!
            If Abs(mouseP.X - MousePosition.X) > 20 Then Ender()
            If Abs(mouseP.Y - MousePosition.Y) > 20 Then Ender()
        End If
        mouseP = MousePosition
    End Sub
    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        CheckBox11.Enabled = CheckBox6.Checked
        ' Turning on age-based death rebuilds the whole scene.
        If CheckBox6.Checked = True Then Starter()
    End Sub
    Private Sub TrackBar3_Scroll(sender As Object, e As EventArgs) Handles TrackBar3.Scroll
        Label17.Text = TrackBar3.Value.ToString("n0")
        ' Every gravity point, emitter and live particle is shifted by the change in focus depth,
        ' so the scene keeps its place relative to the new focus. For example, moving from 5000 to
        ' 6000 gives a change of -1000, and each Z grows by 1000.
        Dim change As Integer = CInt(cam_focus.Z - TrackBar3.Value)
        For nn As Integer = 0 To gravpoints
            suck(nn).Location.Z -= change
        Next nn
        For x As Integer = 0 To HScrollBar1.Value
            If IsNumeric(Emit(x).Max_Particles) Then
                If Emit(x).Max_Particles > 0 Then
                    Emit(x).Location.Z -= change
                    For u As Integer = 0 To Emit(x).Max_Particles - 1
                        If Emit(x).particles(u).TurnedOn = True Then Emit(x).particles(u).Location.Z -= change
                    Next
                    cam_focus.Z = TrackBar3.Value
                End If
            End If
        Next x
    End Sub

    Private Sub HScrollBar9_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar9.Scroll
        Universe = HScrollBar9.Value
    End Sub

    Private Sub CheckBox15_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox15.CheckedChanged
        If CheckBox15.Checked Then CheckBox15.Text = "Stop" Else CheckBox15.Text = "Rotate Scene"
        Nu_spin()
    End Sub
    Sub Nu_spin()
        ' Picks a random direction and scales it to a target spin of 0.008 radians per tick. For
        ' example, (1000, 0, 0) becomes pitch only, (0.008, 0, 0).
        Dim n1, n2, n3 As Single
        n1 = Rng.Next(-2000, 2001)
        n2 = Rng.Next(-2000, 2001)
        n3 = Rng.Next(-2000, 2001)
        Pr_a2 = Numerics.Vector3.Normalize(New Numerics.Vector3(n1, n2, n3))
        Pr_a2 = Numerics.Vector3.Multiply(Pr_a2, 0.008)
    End Sub
    ''' <summary>
    ''' Chooses the next preset by randm, then reads the file line by line into the controls in a
    ''' fixed order, 33 lines in all. A line whose value is out of range or does not convert throws.
    ''' Setting a check box's state raises its CheckedChanged handler during the read: checking
    ''' CheckBox6 runs Starter before the rest of the file is loaded, and CheckBox15 picks a new
    ''' spin. Setting scroll bar values does not raise their Scroll handlers.
    ''' </summary>
    Sub reads()
        If Directory.Exists(PresetsFolder) = False Then Exit Sub
        If presetlist.Count = 0 Then Exit Sub

        If randm = 0 Then
            ' Sequential mode wraps to index 0 after the last file.
            If preset_swap < presetlist.Count - 1 Then preset_swap += 1 Else preset_swap = 0
        Else
            If randm = 1 Then preset_swap = Rng.Next(presetlist.Count)
        End If
        ' The settings form's labels show a one-based preset number; any failure in updating them
        ' is ignored.
        Try
            Form2.Label4.Text = "Current Preset: " & preset_swap + 1
            Form2.Label12.Text = "of " & presetlist.Count
        Catch ex As Exception

        End Try
        Dim fname As New StreamReader(presetlist(preset_swap))
        TrackBar7.Value = fname.ReadLine
        TrackBar3.Value = fname.ReadLine
        Label17.Text = TrackBar3.Value
        TrackBar6.Value = fname.ReadLine
        Tblend = TrackBar6.Value
        blendv = Tblend
        Label10.Text = "Particle Transperancy " & TrackBar6.Value
        TrackBar4.Value = fname.ReadLine
        HScrollBar9.Value = fname.ReadLine
        HScrollBar1.Value = fname.ReadLine
        Label7.Text = "Emitters " & HScrollBar1.Value
        HScrollBar2.Value = fname.ReadLine
        HScrollBar8.Value = fname.ReadLine
        HScrollBar3.Value = fname.ReadLine
        HScrollBar6.Value = fname.ReadLine
        Label9.Text = "Mass of Gravity Point(s) " & HScrollBar6.Value
        HScrollBar7.Value = fname.ReadLine
        Label8.Text = "Wind Strengh " & HScrollBar7.Value
        HScrollBar4.Value = fname.ReadLine
        ComboBox1.SelectedIndex = fname.ReadLine
        ComboBox2.SelectedIndex = fname.ReadLine
        ComboBox4.SelectedIndex = fname.ReadLine
        CheckBox3.Checked = fname.ReadLine
        CheckBox8.Checked = fname.ReadLine
        CheckBox2.Checked = fname.ReadLine
        CheckBox6.Checked = fname.ReadLine
        CheckBox11.Checked = fname.ReadLine
        CheckBox15.Checked = fname.ReadLine
        If CheckBox15.Checked = True Then CheckBox15.CheckState = CheckState.Checked Else CheckBox15.CheckState = CheckState.Unchecked
        CheckBox4.Checked = fname.ReadLine
        CheckBox1.Checked = fname.ReadLine
        CheckBox5.Checked = fname.ReadLine
        CheckBox7.Checked = fname.ReadLine
        CheckBox13.Checked = fname.ReadLine
        CheckBox14.Checked = fname.ReadLine
        NumericUpDown1.Value = CInt(fname.ReadLine)
        ' This line of the preset file is read and discarded.
        fname.ReadLine()
        cam_focus.X = CInt(fname.ReadLine)
        cam_focus.Y = CInt(fname.ReadLine)
        cam_focus.Z = CInt(fname.ReadLine)
        fname.Close()
        fname.Dispose()
    End Sub
#Region "The Big Loop"
    ''' <summary>
    ''' One animation frame. The order is: scene and per-object rotation, spawning, forces, drawing,
    ''' gravity dots, emitter motion, then the bitmap copy. A frame over budget lowers every
    ''' emitter's particle limit above 500 by 50 and clamps SpawnCount to it. The counter drives the
    ''' scene cycle. At the start, TrackBar6 eases down to Tblend. Past 4200 + Tblend it climbs
    ''' toward 255, so new drawing fades out. At 4500 Nu_set swaps scenes.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        TimeStuff.Start()
        If CheckBox15.Checked = True Then Rotate_Scene()
        If CheckBox3.Checked = True Then
            ' Each emitter orbits the focus by its own small random angles, set in EBuilder.
            For ne As Integer = 0 To HScrollBar1.Value
                Rotate_point(Emit(ne).Location, cam_focus, Emit(ne).Angle)
            Next ne
        End If
        If CheckBox1.Checked = True Then
            For c As Integer = 0 To HScrollBar3.Value
                Dim ang As New Numerics.Vector3(rotate(c, 0), rotate(c, 1), rotate(c, 2))
                Rotate_point(suck(c).Location, cam_focus, ang)
                Rotate_point(suck(c).Velocity, Numerics.Vector3.Zero, ang)
            Next c
        End If
        Spawner()
        Apply_Forces()
        Draw_particles()
        If CheckBox7.Checked = True Then DrawGrav()
        If CheckBox8.Checked = True Then Move_emits()

        cam.Z = TrackBar7.Value
        MakeBMP()

        TimeStuff.Stop()
        Frametime = TimeStuff.Elapsed.TotalMilliseconds
        If Frametime > Framebudget Then
            ' All 61 slots are checked, not just the active emitters.
            For gf = 0 To Emit.Length - 1
                If Emit(gf).Max_Particles > 500 Then Emit(gf).Max_Particles -= 50
                If Emit(gf).SpawnCount > Emit(gf).Max_Particles Then Emit(gf).SpawnCount = Emit(gf).Max_Particles
            Next gf

        End If
        If Timer1_Counter < 260 Then
            If TrackBar6.Value > Tblend Then
                TrackBar6.Value -= 1
                blendv = TrackBar6.Value
            End If
        End If
        If Timer1_Counter > 4200 + Tblend Then
            If TrackBar6.Value < 255 Then
                TrackBar6.Value += 1
                blendv = TrackBar6.Value
            End If
            If Timer1_Counter >= 4500 Then

                Nu_set()
                Dim hy As Integer = Rng.Next(32, 200)
                tb.ForeColor = Color.FromArgb(255, hy, hy, hy)

            End If
        End If
        ' These steps give roughly the same cycle time at every speed: 4500 ticks at 8 ms is 36 s,
        ' 2250 at 17 ms is about 38 s, and 1125 at 33 ms is about 37 s.
        If Fps3612 = 3 Then
            Timer1_Counter += 4
        ElseIf Fps3612 = 2 Then
            Timer1_Counter += 2
        Else
            Timer1_Counter += 1
        End If
        TimeStuff.Reset()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        For a As Integer = 0 To 2
            Make_Wind(a)
        Next
        ' Winds are rebuilt every 5 seconds, or every second when CheckBox14 is checked. The label
        ' target is kept in the left 40% and top 85% of the canvas.
        If CheckBox14.Checked = True Then Timer2.Interval = 1000 Else Timer2.Interval = 5000
        tbpos = New Point(Rng.Next(swidth * 0.4), Rng.Next(sheight * 0.85))
    End Sub
    ''' <summary>
    ''' On systems with more than one screen, steps tb one pixel toward its target and occasionally
    ''' (1 in 300) jumps it there. It then replaces the label on each secondary screen with a new
    ''' one copying tb's font, colour and position. On portrait screens X and Y are swapped and the
    ''' row is doubled. The date text is cut at its first space. The tick also may pick a new spin
    ''' target, updates the frame budget for the speed setting, and keeps the settings form in front
    ''' in config mode.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Dim sc As Integer = Screen.AllScreens.Length
        If sc > 1 Then
            If tb.Location <> tbpos Then
                If tb.Location.X < tbpos.X Then tb.Left += 1
                If tb.Location.X > tbpos.X Then tb.Left -= 1
                If tb.Location.Y < tbpos.Y Then tb.Top += 1
                If tb.Location.Y > tbpos.Y Then tb.Top -= 1
            End If
            If Rng.Next(300) = 2 Then tb.Location = tbpos

            For ksc = 0 To sc - 1
                If ksc = primary Then Continue For
                ' Disposing the old label before clearing keeps labels from piling up as each tick
                ' adds a new one.
                If display(ksc).Controls.Count > 0 Then display(ksc).Controls(0).Dispose()
                display(ksc).Controls.Clear()
                Dim clonedl As New Label
                clonedl.AutoSize = True
                clonedl.Font = Form1.tb.Font
                If tictoc = False Then
                    clonedl.Text = TimeOfDay
                Else
                    Dim ja = Today.ToString(System.Globalization.CultureInfo.CurrentUICulture)
                    Dim posx As Integer = InStr(ja, " ")
                    ja = Mid(ja, 1, posx)
                    clonedl.Text = ja
                End If
                If sc > 2 Then tictoc = Not tictoc
                clonedl.ForeColor = Form1.tb.ForeColor
                If display(ksc).Width < display(ksc).Height Then
                    clonedl.Left = Form1.tb.Location.Y
                    clonedl.Top = Form1.tb.Location.X * 2
                Else
                    clonedl.Location = Form1.tb.Location
                End If
                display(ksc).Controls.Add(clonedl)
            Next ksc
        End If
        If CheckBox14.Checked = True Then
            ' A new spin target is chosen on about 1 tick in 10 with CheckBox14 checked, and on
            ' about half of ticks otherwise.
            If Rng.Next(10) = 1 Then Nu_spin()
        Else
            If Rng.Next(2) = 1 Then Nu_spin()
        End If
        If Fps3612 = 3 Then
            Framebudget = 33.33
        ElseIf Fps3612 = 2 Then
            Framebudget = 16.665
        Else
            Framebudget = 8.32
        End If
        If Form2.Visible = True Then
            ' Draw speed comes from the last measured frame time; tick rate comes from the budget.
            Form2.Text = "Draw speed " & (1000 / Frametime).ToString("n3") & " fps" & "   Tick rate " & (1000 / Framebudget).ToString("n3") & " fps"
        End If
        If configmode Then
            Form2.Visible = True
            Form2.TopMost = True
            Form2.BringToFront()
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        If Form2.Visible Then Exit Sub
        Ender()
    End Sub
    Private Sub PictureBox1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles PictureBox1.PreviewKeyDown
        Select Case e.KeyData
            Case Keys.Enter
                ' Enter skips ahead in the cycle: 4300 starts the fade-out soon, and setting
                ' Loopcount to 1 makes the coming Nu_set load the next preset. Any other key ends
                ' the program, even while the settings form is open.
                Timer1_Counter = 4300
                Loopcount = 1
            Case Else
                Ender()
        End Select
    End Sub
    ''' <summary>
    ''' Starts a new scene. It always picks a different colour scheme, which needs at least two
    ''' items in ComboBox2 or the loop never ends. On every second call it loads a new preset, then
    ''' rebuilds with Starter and restarts the cycle. The Frametime value only holds until the next
    ''' tick measures a real one.
    ''' </summary>
    Sub Nu_set()
        Dim orr As Integer = ComboBox2.SelectedIndex
        Do
            ComboBox2.SelectedIndex = Rng.Next(ComboBox2.Items.Count)
        Loop Until ComboBox2.SelectedIndex <> orr
        Loopcount += 1
        If Loopcount = 2 Then
            Loopcount = 0
            reads()
        End If
        Starter()
        Timer1_Counter = 1
        Frametime = 120

    End Sub

    Private Sub HScrollBar7_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar7.Scroll
        Label8.Text = "Wind Strengh " & HScrollBar7.Value.ToString("n0")
        ' A wind setting of zero clears all three winds; any other value rebuilds them at the new
        ' strength.
        If HScrollBar7.Value = 0 Then
            For v As Integer = 0 To 2
                blow(v).Strength = Numerics.Vector3.Zero
            Next
        Else
            For z As Integer = 0 To 2
                Make_Wind(z)
            Next z
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The timers stop before saving so no tick runs during shutdown. The settings are then written
    ''' and the settings form closed, and End stops the whole process.
    ''' </summary>
    Sub Ender()
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Save_settings()
        Form2.Close()
        End
    End Sub

End Class
