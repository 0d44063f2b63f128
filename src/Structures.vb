Imports System.Numerics

''' <summary>
''' As a structure, a new Wind starts with all-zero vectors and TurnedOn set to False.
''' </summary>
Public Structure Wind

    Public Location As Vector3
    Public Velocity As Vector3
    Public Strength As Vector3
    Public Size As Vector3
    Public TurnedOn As Boolean

End Structure
Public Structure Drag
    Public TurnedOn As Boolean
    Public Location As Vector3
    Public Area As Vector3
    ''' <summary>
    ''' These Double fields need conversion before combining with the single-precision Vector3
    ''' fields.
    ''' </summary>
    Public DragCo As Double
    Public Density As Double

End Structure
