Imports System
Imports RenlaDex
'''<summary>
''' GonioPosition Type used to define a position by Azimuth and Polar angles
''' GO~ to the Y axis (Azimuth)
''' GO+ to the Z axis (Polar)
'''</summary>
Public Class PointTypeSIG
  Inherits GoniPosition

  '''<summary>Angle, in degrees, about the Y axis</summary>
  Private mAzimuthAngleDeg As Double

  '''<summary>Angle, in degrees, about the Z axis</summary>
  Private mPolarAngleDeg As Double

  '''<summary>Default constructor</summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Construct a SIG point from a directional Vector. The Vector property converts between this
  ''' form and the azimuth and polar angles.
  ''' </summary>
  Public Sub New(ByVal Vector As Vector)
  End Sub

  '''<summary>Construct a SIG point from 2 angles</summary>
  '''<param name="AzimuthAngleDeg">The SIG azimuth angle</param>
  '''<param name="PolarAngleDeg">The SIG polar angle</param>
  Public Sub New(
  ByVal AzimuthAngleDeg As Double,
  ByVal PolarAngleDeg As Double)
  End Sub

#Region "Properties"

  '''<summary>Angle, in degrees, about the Y axis (GO~)</summary>
  Public Property AzimuthAngleDeg As Double
    Get
    End Get
    Set(value As Double)
    End Set
  End Property

  '''<summary>Angle, in degrees, about the Z axis (GO+)</summary>
  Public Property PolarAngleDeg As Double
    Get
    End Get
    Set(value As Double)
    End Set
  End Property

  '''<summary>Convert the SIG angles to Cartesian coordinates</summary>
  Public Overrides Property Vector As Vector
    Get
    End Get
    Set(value As Vector)
    End Set
  End Property

  '''<summary>Generate a deep copy of an PointTypeSIG class</summary>
  Public Function Clone() As PointTypeSIG
  End Function
#End Region

  '''<summary>Converts SIG angles to normalized Vector coordinates</summary>
  Private Function TypeSIGToCartesian(
  ByVal AzimuthAngleDeg As Double,
  ByVal PolarAngleDeg As Double) As Vector
  End Function

End Class
