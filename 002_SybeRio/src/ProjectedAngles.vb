Imports System
Imports RenlaDex
'''<summary>
''' GonioPosition Type used to define a position by a horizontal and a vertical projected angle
'''</summary>
Public Class ProjectedAngles
  Inherits GoniPosition

  '''<summary>Horizontal projected angle in degrees</summary>
  Private mHorizAngleDeg As Double

  '''<summary>Vertical projected angle in degrees</summary>
  Private mVertAngleDeg As Double

  '''<summary>Default constructor</summary>
  Public Sub New()
  End Sub

  '''<summary>Construct a projected angles point from 2 angles</summary>
  '''<param name="HorizAngleDeg">The horizontal projected angle</param>
  '''<param name="VertAngleDeg">The vertical projected angle</param>
  Public Sub New(
  ByVal HorizAngleDeg As Double,
  ByVal VertAngleDeg As Double)
  End Sub

  '''<summary>Construct a projected angles point from a Vector</summary>
  '''<param name="Vector">Directional unit vector</param>
  Public Sub New(ByVal Vector As Vector)
  End Sub

#Region "Properties"

  '''<summary>The horizontal projected angle in degrees</summary>
  Public Property HorizAngleDeg As Double
    Get
    End Get
    Set(value As Double)
    End Set
  End Property

  '''<summary>The vertical projected angle in degrees</summary>
  Public Property VertAngleDeg As Double
    Get
    End Get
    Set(value As Double)
    End Set
  End Property

  '''<summary>Convert the projected angles to Cartesian coordinates</summary>
  Public Overrides Property Vector As Vector
    Get
    End Get
    Set(value As Vector)
    End Set
  End Property

  '''<summary>Generate a deep copy of an ProjectedAngles class</summary>
  Public Function Clone() As ProjectedAngles
  End Function
#End Region

  '''<summary>Converts projected angles to normalized Vector coordinates</summary>
  Private Function ProjectedAnglesToCartesian(
  ByVal HorizAngleDeg As Double,
  ByVal VertAngleDeg As Double) As Vector
  End Function

  '''<summary>Converts projected angles to a type C point</summary>
  Private Function ProjectedAnglesToTypeC(
  ByVal HorizAngleDeg As Double,
  ByVal VertAngleDeg As Double) As PointTypeC
  End Function

End Class
