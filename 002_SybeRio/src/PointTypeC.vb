Imports System
Imports RenlaDex
'''<summary>
''' GonioPosition Type used to define a position by InclinationAngle and AzimuthAngle
''' GO^ to InclinationAngle
''' GO^ to AzimuthAngle
'''</summary>
Public Class PointTypeC
  Inherits GoniPosition

  '''<summary>The type C inclination angle in degrees</summary>
  Private mInclinationAngleDeg As Double

  '''<summary>The type C azimuth angle in degrees</summary>
  Private mAzimuthAngleDeg As Double

  '''<summary>Default constructor</summary>
  Public Sub New()
  End Sub

  '''<summary>Construct a typeC point from 2 angles</summary>
  '''<param name="InclinationAngleDeg">The type C inclination angle</param>
  '''<param name="AzimuthAngleDeg">The type C azimuth angle</param>
  Public Sub New(InclinationAngleDeg As Double, AzimuthAngleDeg As Double)
  End Sub

  '''<summary>Construct a typeC point from a Vector</summary>
  '''<param name="Vector">Directional unit vector</param>
  Public Sub New(Vector As Vector)
  End Sub

#Region "Properties"

  '''<summary>The type C inclination angle</summary>
  Public Property InclinationAngleDeg As Double
    Get
    End Get
    Set(value As Double)
    End Set
  End Property

  '''<summary>The type C azimuth angle</summary>
  Public Property AzimuthAngleDeg As Double
    Get
    End Get
    Set(value As Double)
    End Set
  End Property

  '''<summary>Convert the type C inclination azimuth angles to Cartesian coordinates</summary>
  Public Overrides Property Vector As Vector
    Get
    End Get
    Set(value As Vector)
    End Set
  End Property

  '''<summary>Generate a deep copy of an PointTypeC class</summary>
  Public Function Clone() As PointTypeC
  End Function
#End Region

  '''<summary>Converts type C inclination azimuth angles in degrees to a Cartesian vector</summary>
  Private Function TypeCToCartesian(
  ByVal InclinationAngleDeg As Double,
  ByVal AzimuthAngleDeg As Double) As Vector
  End Function

  '''<summary>Compute solid angle of a type C pixel (rectangle)</summary>
  '''<param name="InclinationAngleDeg">Inclination angle</param>
  '''<param name="InclinationIncDeg">Angle change in inclination from center of pixel</param>
  '''<param name="AzimuthIncDeg">Angle change in azimuth from center of pixel</param>
  Public Shared Function SolidAngle(
  ByVal InclinationAngleDeg As Double,
  ByVal InclinationIncDeg As Double,
  ByVal AzimuthIncDeg As Double) As Double
  End Function

  '''<summary>Computes the solid angle of a type-C pixel</summary>
  '''<param name="m">Measurement base class</param>
  '''<param name="Col">Image column position</param>
  '''<param name="Row">Image row position</param>
  Public Shared Function SolidAnglePixel(
  ByVal m As MeasurementBase,
  ByVal Col As Integer,
  ByVal Row As Integer) As Double
  End Function

End Class
