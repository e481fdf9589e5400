Public Class PlaneRotation
    Inherits Transformation

#Region "Member Variables"
    Private mVertexList As List(Of Vector)
    Private mCameraLocation As Vector
    Private mCameraFixationPoint As Vector
    Private mCameraDirection As Vector
    Private mCameraDistance As Double
    Private mNormalVector As Vector
    Private mRotationMatrix As FPMSRotationMatrix
#End Region '---Member Vars

    Public Sub New()
        MsgBox("This class is not finished. Do not use!")
    End Sub

    Public Sub New(ByVal Vertices As List(Of Vector), _
                   ByVal CameraLocation As Vector, _
                   ByVal CameraFixationPoint As Vector)
        MsgBox("This class is not finished. Do not use!")
        mVertexList = Vertices
        mCameraLocation = CameraLocation
        mCameraFixationPoint = CameraFixationPoint
        Call ComputeRotationMatrix()
    End Sub

#Region "Public Properties"
    Public Property CameraLocation() As Vector
        Get
            Return mCameraLocation
        End Get
        Set(ByVal value As Vector)
            mCameraLocation = value
        End Set
    End Property

    Public Property CameraFixationPoint() As Vector
        Get
            Return mCameraFixationPoint
        End Get
        Set(ByVal value As Vector)
            mCameraFixationPoint = value
        End Set
    End Property

    Public Property VertexList() As List(Of Vector)
        Get
            Return mVertexList
        End Get
        Set(ByVal value As List(Of Vector))
            mVertexList = value
        End Set
    End Property
#End Region '---Public Properties

    ''' <summary>
    ''' Afterwards the camera fields hold the origin-based frame, so a second call works from those
    ''' values rather than the ones first given.
    ''' </summary>
    Public Function ComputeRotationMatrix() As FPMSRotationMatrix
        mRotationMatrix = Nothing
        ' Missing input clears the matrix and returns Nothing, so Transform then returns copies.
        If mVertexList Is Nothing OrElse mVertexList.Count < 3 Then Return Nothing
        If mCameraLocation Is Nothing Then Return Nothing
        If mCameraFixationPoint Is Nothing Then Return Nothing

        ' The direction points from the fixation point toward the camera. The distance is taken
        ' before normalizing so the camera can be placed at (0, 0, distance) afterwards. A camera
        ' at the fixation point gives a zero vector.
        mCameraDirection = mCameraLocation - mCameraFixationPoint
        mCameraDistance = mCameraDirection.Magnitude

        mCameraDirection.Normalize()

        ' Rotate all points so camera, and hence, plane 
        ' normal is centered down FPMS Z axis

        Dim FPMSPt As New PointTypeB(mCameraDirection)

        Dim rxx As RotationMatrix = New RotationX(-FPMSPt.VertAngleDeg * 0.01745329238474369)
        Dim rzz As RotationMatrix = New RotationY(FPMSPt.HorizAngleDeg * 0.01745329238474369)
        Dim RotMat As RotationMatrix
        RotMat = rxx * rzz

        ' Every vertex is shifted so the fixation point is the origin, then rotated by the same
        ' matrix, which keeps their relative positions.
        For Each vertex As Vector In mVertexList
            vertex.Translate(-1.0 * mCameraFixationPoint)
            vertex.Rotate(RotMat)
        Next

        ' Set Fixation Point to 0, 0, 0  
        mCameraFixationPoint = New Vector(0.0, 0.0, 0.0)

        ' Set Camera Direction to 0, 0, 1  
        mCameraDirection = New Vector(0.0, 0.0, 1.0)

        ' Set Camera Location 
        mCameraLocation = New Vector(0.0, 0.0, mCameraDistance)

        ' Find normal for plane 
        Dim u, v, w As Vector
        ' The normal comes from the first three vertices only. If they lie on one line the cross
        ' product is zero.
        u = mVertexList(1) - mVertexList(0)
        v = mVertexList(2) - mVertexList(0)
        u.Normalize()
        v.Normalize()
        mNormalVector = SybeRio.Vector.CrossProduct(u, v)
        mNormalVector.Normalize()

        ' Compute the vector pointing from Camera to P0
        w = mCameraLocation - mVertexList(0)
        w.Normalize()

        ' Compute dot product of mNormal with w to see if the normal is pointing the 
        ' wrong way - away from the camera -- and if it is, 
        ' re-orient the normal by reversing direction.  This is
        ' necessary because PointTypeB can lose the sign of the vector it represents
        Dim DotProduct As Double = w * mNormalVector

        If (DotProduct < 0.0) Then
            mNormalVector.ReverseDirection()
        End If

        ' mNormalVector is vector normal to the Plane.

        ' FPMS Rotation about LookAtPt angle Procedure: 
        ' Compute fines angles in a FPMSRotationMatrix type PointTypeB.  

        Dim FPMSPt2 As New PointTypeB(mNormalVector)
        mRotationMatrix = New FPMSRotationMatrix(FPMSPt2.HorizAngleDeg, FPMSPt2.VertAngleDeg)
        Return mRotationMatrix
    End Function

    Public Overrides Function Transform(ByVal v As Vector) As Vector
        If mRotationMatrix Is Nothing Then Return v.Clone

        Dim vRot As Vector = v.Clone

        Return vRot
    End Function 'Transform
End Class
