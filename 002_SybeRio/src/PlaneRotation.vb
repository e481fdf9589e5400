Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports RenlaDex

#Region "Vector Projected Angles Transformations"

'''<summary>
''' This class defines a perspective projection.  A perspective projection simulates the way we see the world with our eyes or cameras.
''' A projection is defined in terms of a vector and a rotation angle around that vector (DirectionalUnitVector).
''' i.e. The scene is "looked at" with a "camera" at an angle from the plane.
'''</summary>
Public Class PlaneRotation
    Inherits Transformation 'This allows this class to be used as an inline function

#Region "Fields"
    '''<summary>Ordered points defining corners of the object to be projected</summary>
    Private mVertexList As List(Of Vector)

    '''<summary>Location of the camera</summary>
    Private mCameraLocation As Vector

    '''<summary>Location the camera is directed at</summary>
    Private mCameraFixationPoint As Vector

    '''<summary>Direction the camera is looking</summary>
    Private mCameraDirection As Vector

    '''<summary>Distance the camera is from the CameraFixationPoint</summary>
    Private mCameraDistance As Double

    '''<summary>NormalVector from the 1st 3 vertices</summary>
    Private mNormalVector As Vector

    '''<summary>Plane rotation matrix</summary>
    Private mRotationMatrix As FPMSRotationMatrix
#End Region

#Region "Constructors"
    '''<summary>Create a default PlaneRotation object (You will have to set Properties)</summary>
    Public Sub New()
    End Sub

    '''<summary>
    ''' Create a PlaneRotation object.  This object can be used as a Transform Function.
    '''</summary>
    Public Sub New(
    ByVal Vertices As List(Of Vector),
    ByVal CameraLocation As Vector,
    ByVal CameraFixationPoint As Vector)
    End Sub 'New
#End Region

#Region "Properties"
    ''' <summary> The location of the camera</summary>
    Public Property CameraLocation As Vector
        Get
        End Get
        Set(value As Vector)
        End Set
    End Property

    ''' <summary> The location the camera is directed at</summary>
    Public Property CameraFixationPoint As Vector
        Get
        End Get
        Set(value As Vector)
        End Set
    End Property

    ''' <summary> List of Vertices defining the region to project on the plane
    ''' </summary>
    Public Property VertexList As List(Of Vector)
        Get
        End Get
        Set(value As List(Of Vector))
        End Set
    End Property
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Figures out what rotation matrix is needed to convert any arbitrary plane into the X-Y plane
    ''' </summary>
    Public Function ComputeRotationMatrix() As FPMSRotationMatrix
    End Function

    ''' <summary> Project a point on a planar surface onto the XY plane at Z=0.  The projection
    ''' is a perspective projection similar to the way a camera or our eyes see the world.
    ''' Any point on the planar surface to be projected is first converted to a point
    ''' on the X-Y plane (Z=0) by rotating the point with the aid of the rotation matrix.</summary>
    Public Overrides Function Transform(v As Vector) As Vector
    End Function

#End Region

End Class
#End Region
