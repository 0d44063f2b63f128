' Value types for a particle system: particles carrying motion state, gravity points that pull a
' position toward themselves, and emitters that own and reset a particle array. The Particle
' helpers return sums without storing them, so callers must write results back to advance motion.
Imports System.Numerics

Public Structure Particle

    Public Location As Vector3
    Public Velocity As Vector3
    Public Accelerate As Vector3
    Public Size As Integer
    Public Mass As Double
    Public Age As Double
    Public TurnedOn As Boolean
    Public Colour As Integer
   
    ''' <summary>
    ''' Caller must assign the result back to Velocity, since no field changes here.
    ''' </summary>
    Public Function Add_Acceleration_to_Velocity() As Vector3

        Return Vector3.Add(Accelerate, Velocity)

    End Function
    Public Function Add_Velocity_to_Location() As Vector3

        Return Vector3.Add(Velocity, Location)

    End Function

End Structure

Public Structure Gravity

    Public Location As Vector3
    Public Velocity As Vector3
    Public G As Double
    Public G_point_mass As Integer
    Public TurnedOn As Boolean

    Public Function Suck(attracted As Vector3, Mindstance As Double, Maxdstance As Double, mass As Double) As Vector3

        Dim dstancex2 As Double = Vector3.DistanceSquared(Location, attracted)

        ' Both bounds are compared against the squared distance, not the plain distance.
        If dstancex2 < Mindstance Then dstancex2 = Mindstance
        If dstancex2 > Maxdstance Then dstancex2 = Maxdstance
        Dim directionv As Vector3 = Vector3.Normalize(Vector3.Subtract(attracted, Location))

        ' Negating reverses directionv, which points away from Location, so the force pulls toward
        ' it; G=1, mass=2, G_point_mass=3 and squared distance 4 give -1.5.
        Dim suck_force As Single = CSng(G * mass * G_point_mass / (dstancex2 * -1.0))

        Return Vector3.Multiply(directionv, suck_force)

    End Function


End Structure


Public Structure Emitter

    Public Type As Integer
    Public DrawType As Integer
    Public objIndex As Integer
    Public Location As Vector3
    Public Velocity As Vector3
    Public Accelerate As Vector3
    Public Size As Integer
    Public Angle As Vector3
    Public Mass As Integer
    Public Spawn_Rate As Double
    Public Emit As Boolean
    Public Emiter_Age As Integer
    Public Max_Particles As Integer
    Public SpawnCount As Integer

    Public particles() As Particle

    Public Function GeneratePArticles() As Particle

        ' Needs particles to hold at least Max_Particles entries; each is switched off at the
        ' emitter's location with unit velocity.
        For i As Integer = 0 To Me.Max_Particles - 1

            particles(i).Mass = 0
            particles(i).Accelerate = System.Numerics.Vector3.Zero
            particles(i).Velocity = System.Numerics.Vector3.One
            particles(i).Age = 0
            particles(i).Colour = 0
            particles(i).Location = Me.Location
            particles(i).Size = 0
            particles(i).TurnedOn = False


        Next

        Return Nothing

    End Function
    Public Function SpawnR_as_Percent(percent As Double) As Double

        ' Max_Particles 200 and percent 25 give 2 times 25, or 50.
        Return (Max_Particles / 100.0) * percent

    End Function

End Structure
