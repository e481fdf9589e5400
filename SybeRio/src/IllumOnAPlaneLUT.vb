''' <summary>
''' Builds and caches a two-dimensional table with one entry per cell of an odd-sized grid laid over
''' a plane. Each entry holds an inverse-square cosine factor and a matching location in measurement
''' pixel coordinates. Every setter, including measurement, clears the cached table when its value
''' changes, and the LUT getter rebuilds it through calculateLUT on the next read, so settings can
''' change in any order. calculateLUT turns each cell into plane offsets and a polar angle with the
''' two PixelTo helpers, then maps the off-axis angle back to pixels with AngletoPixelOriginal.
''' </summary>
Public Class IllumOnAPlaneLUT
    Private m_verticalAngle As Single = 0
    Private m_verticalResolution As Integer = 0
    Private m_horizontalAngle As Single = 0
    Private m_horizontalResolution As Integer = 0
    Private m_DistanceFromSourceToPlane As Single = 0
    Private m_PhotometricConversionFactor As Single = -1

    ''' <summary>
    ''' These four copy the last measurement assigned. Because they start at -1, the first
    ''' assignment counts as a change unless the incoming value is itself -1.
    ''' </summary>
    Private mScaleFactorCol As Single = -1
    Private mDistanceUnit As DistanceUnitType
    Private mCenterCol As Single = -1
    Private mCenterRow As Single = -1

    ''' <summary>
    ''' Nothing means the table is stale: each setter clears it and LUT rebuilds it on demand.
    ''' </summary>
    Private m_LUT(,) As IllumOnAPlanePixelData = Nothing

    Public Property verticalAngle() As Single
        Get
            Return Me.m_verticalAngle
        End Get
        Set(ByVal Value As Single)
            If Value <> Me.m_verticalAngle Then
                Me.m_LUT = Nothing
                Me.m_verticalAngle = Value
            End If
        End Set
    End Property

    Public Property verticalResolution() As Integer
        Get
            Return Me.m_verticalResolution
        End Get
        Set(ByVal Value As Integer)
            ' An even value is raised to the next odd number, so that Value \ 2 in calculateLUT
            ' lands on the exact middle cell. For example, 100 becomes 101, with centre index 50
            ' and 50 cells on each side; 0 becomes 1.
            If Fix(Value / 2) = (Value / 2) Then
                Value = Value + 1
            End If

            If Value <> Me.m_verticalResolution Then
                Me.m_LUT = Nothing
                Me.m_verticalResolution = Value
            End If
        End Set
    End Property

    Public Property horizontalAngle() As Single
        Get
            Return Me.m_horizontalAngle
        End Get
        Set(ByVal Value As Single)
            If Value <> Me.m_horizontalAngle Then
                Me.m_LUT = Nothing
                Me.m_horizontalAngle = Value
            End If
        End Set
    End Property

    Public Property horizontalResolution() As Integer
        Get
            Return Me.m_horizontalResolution
        End Get
        Set(ByVal Value As Integer)
            If Fix(Value / 2) = (Value / 2) Then
                Value = Value + 1
            End If
            If Value <> Me.m_horizontalResolution Then
                Me.m_LUT = Nothing
                Me.m_horizontalResolution = Value
            End If
        End Set
    End Property

    Public Property DistanceFromSourceToPlane() As Single
        Get
            Return m_DistanceFromSourceToPlane
        End Get
        Set(ByVal Value As Single)
            If Me.m_DistanceFromSourceToPlane = Value Then Exit Property
            Me.m_DistanceFromSourceToPlane = Value
            Me.m_LUT = Nothing
        End Set
    End Property

    Public Property PhotometricConversionFactor() As Single
        Get
            Return m_PhotometricConversionFactor
        End Get
        Set(ByVal Value As Single)
            If Me.m_PhotometricConversionFactor = Value Then Exit Property
            Me.m_PhotometricConversionFactor = Value
            Me.m_LUT = Nothing
        End Set
    End Property

    Public WriteOnly Property measurement() As MeasurementBase
        Set(ByVal value As MeasurementBase)
            ' Each of the four values is compared separately, and any single change discards the
            ' table. Passing Nothing fails on the first member access.
            If Not Me.mScaleFactorCol = value.ScaleFactorCol Then
                Me.mScaleFactorCol = value.ScaleFactorCol
                Me.m_LUT = Nothing
            End If
            If Not Me.mDistanceUnit = value.DistanceUnit Then
                Me.mDistanceUnit = value.DistanceUnit
                Me.m_LUT = Nothing
            End If
            If Not Me.mCenterCol = value.CenterColF Then
                Me.mCenterCol = value.CenterColF
                Me.m_LUT = Nothing
            End If
            If Not Me.mCenterRow = value.CenterRowF Then
                Me.mCenterRow = value.CenterRowF
                Me.m_LUT = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property LUT() As IllumOnAPlanePixelData(,)
        Get
            If Me.m_LUT Is Nothing Then calculateLUT()
            Return Me.m_LUT
        End Get
    End Property

    ''' <summary>
    ''' Always rebuilds, even when the table is current. If a resolution was never set, it is still
    ''' 0, the array is empty, and Parallel.For runs no iterations.
    ''' </summary>
    Public Sub calculateLUT()

        ReDim Me.m_LUT(Me.m_horizontalResolution - 1, Me.m_verticalResolution - 1)

        ' The full angle is split evenly across the cells; the PixelTo helpers use these steps as
        ' the scale of each cell offset.
        Dim horizontalAngleStep As Single = Me.m_horizontalAngle / Me.m_horizontalResolution
        Dim verticalAngleStep As Single = Me.m_verticalAngle / Me.m_verticalResolution

        Dim CenterCol As Integer = Me.m_horizontalResolution \ 2
        Dim CenterRow As Integer = Me.m_verticalResolution \ 2

        ' Columns run in parallel, and each iteration writes only column x of m_LUT, so no two
        ' iterations touch the same element. Parallel.For returns only after every column has
        ' finished.
        Threading.Tasks.Parallel.For(0, Me.m_horizontalResolution, Sub(x As Integer)
                                                                       Dim i As Integer

                                                                       For i = 0 To Me.m_verticalResolution - 1
                                                                           Dim location As Drawing.PointF
                                                                           Dim timesDrow As Single
                                                                           Dim calcedRadius As Single
                                                                           Dim calcedDistance As Single

                                                                           location = PixelToPhysicalPlane(New Point(x, i), verticalAngleStep, horizontalAngleStep, CenterRow, CenterCol) 'calculate point in plane in Pixels

                                                                           calcedRadius = CType(Math.Sqrt((location.X ^ 2) + (location.Y ^ 2)), Single)           'calculate the distance from the Origin (primary ray of Projector) to the Pixel Point
                                                                           ' The two legs of this triangle are the in-plane
                                                                           ' radius and the perpendicular source distance.
                                                                           calcedDistance = Math.Sqrt((calcedRadius ^ 2) + (Me.DistanceFromSourceToPlane ^ 2))     'calculate actual Physical distance from Pixel point to source

                                                                           ' This is zero only at the centre cell when
                                                                           ' DistanceFromSourceToPlane is 0.
                                                                           If calcedDistance = 0 Then ' There is DIVISION BY ZERO 
                                                                               Me.m_LUT(x, i) = New IllumOnAPlanePixelData(0, New Drawing.PointF(0, 0)) 'set the calculation = 0
                                                                           Else
                                                                               timesDrow = Me.DistanceFromSourceToPlane / calcedDistance                               'timesDrow is the Cosine of the Angle from the Origin (primary axis) and the Point
                                                                               Dim theta As Single
                                                                               Dim phi As Single
                                                                               ' theta is in degrees and is 0 on the axis. For
                                                                               ' example, a radius of 1 at distance 1 gives a
                                                                               ' cosine of 0.7071 and a theta of 45.
                                                                               theta = CType(Math.Acos(timesDrow) * CSng(180 / Math.PI), Single)                       'calculate theta which is the angle of the Pixel from center
                                                                               Dim AngleLoc As Drawing.PointF
                                                                               AngleLoc = PixelToAnglePlane(New Point(x, i), verticalAngleStep, horizontalAngleStep, CenterRow, CenterCol)
                                                                               phi = AngleLoc.Y 'calculate phi which is the angle from the Primary Projection Axis to the Pixel

                                                                               ' The factor is cos(theta) / d^2 divided by
                                                                               ' PhotometricConversionFactor; on the axis at d = 2
                                                                               ' it is 1 / 4 / factor. The location is (phi, theta)
                                                                               ' mapped through AngletoPixelOriginal.
                                                                               Me.m_LUT(x, i) = New IllumOnAPlanePixelData(timesDrow / (calcedDistance ^ 2) / Me.m_PhotometricConversionFactor, AngletoPixelOriginal(New Drawing.PointF(phi, theta)))
                                                                           End If
                                                                       Next
                                                                   End Sub)
    End Sub

    ''' <summary>
    ''' Treats AngleLoc.Y (theta, in degrees) as a radial length divided by the measurement's column
    ''' scale times its unit factor, and AngleLoc.X (phi, in degrees) as its direction, then places
    ''' the result around the measurement centre.
    ''' </summary>
    Private Function AngletoPixelOriginal(ByVal AngleLoc As Drawing.PointF) As Drawing.PointF
        Dim vertcalcedDistance As Single 'verticaly from center
        Dim PixelRow As Single
        Dim PixelCol As Single

        vertcalcedDistance = AngleLoc.Y / (Me.mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit))
        ' The sine term is subtracted because row numbers grow downward. For example, a scaled
        ' length of 20 at phi 90 gives column mCenterCol and row mCenterRow - 20.
        PixelCol = CType((vertcalcedDistance * Math.Cos(CSng(Math.PI / 180) * AngleLoc.X)) + Me.mCenterCol, Single)
        PixelRow = CType(Me.mCenterRow - vertcalcedDistance * Math.Sin(CSng(Math.PI / 180) * AngleLoc.X), Single)
        'end AngleToPixelOriginal
        Return New Drawing.PointF(PixelCol, PixelRow)
    End Function

    ''' <summary>
    ''' Gives the cell's offset from the grid centre, with x to the right and y upward, each
    ''' multiplied by its step and the meters factor. For example, cell (52, 48) with centre (50,
    ''' 50) and step 0.1 gives (0.2, 0.2) times that factor.
    ''' </summary>
    Private Function PixelToPhysicalPlane(ByVal PixelLoc As Point, ByVal scaleRow As Single, ByVal scaleCol As Single, ByVal centerRow As Integer, ByVal centerCol As Integer) As Drawing.PointF
        'calculate the area at each pixel i.e. scaleobject.x*scaleobject.y
        'convert pixel to distance from projection origin (center)
        PixelToPhysicalPlane.X = (PixelLoc.X - centerCol) * scaleCol * UOM.GetDistanceConversionFactor(DistanceUnitType.Meters)
        PixelToPhysicalPlane.Y = (centerRow - PixelLoc.Y) * scaleRow * UOM.GetDistanceConversionFactor(DistanceUnitType.Meters)
        'end PixelToPhysicalPlane
    End Function

    ''' <summary>
    ''' Gives the same offset in polar form: X is the radius and Y the angle in degrees,
    ''' counter-clockwise from the positive x axis, in the range 0 up to but not including 360.
    ''' calculateLUT reads only Y.
    ''' </summary>
    Private Function PixelToAnglePlane(ByVal PixelLoc As Point, ByVal scaleRow As Single, ByVal scaleCol As Single, ByVal centerRow As Integer, ByVal centerCol As Integer) As Drawing.PointF
        Dim x As Single
        Dim y As Single
        Dim radius As Single
        Dim theta As Single

        x = (PixelLoc.X - centerCol) * scaleCol * UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) 'calculate the area at each pixel i.e. scaleobject.x*scaleobject.y
        y = (centerRow - PixelLoc.Y) * scaleRow * UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) 'convert pixel to distance from projection origin (center)
        radius = CType(Math.Sqrt((x ^ 2) + (y ^ 2)), Single)
        PixelToAnglePlane.X = radius

        ' On the vertical axis, y / x would divide by zero, so the angle is set directly: 90 above
        ' the centre or at it, 270 below.
        If x = 0 Then
            theta = 90
            If y < 0 Then theta = theta + 180

        Else
            ' Atan only covers -90 to 90, so left-half points get 180 added and lower-right points
            ' get 360. For example, (-1, 1) gives -45 + 180 = 135, and (1, -1) gives -45 + 360 =
            ' 315.
            theta = CType(Math.Atan(y / x) * CSng(180 / Math.PI), Single)
            If x < 0 Then
                theta = theta + 180
            ElseIf y < 0 Then
                theta = theta + 360 '>0 and y<0
            End If
        End If

        PixelToAnglePlane.X = radius
        PixelToAnglePlane.Y = theta
    End Function

End Class

''' <summary>
''' One table entry: the geometric factor and the pixel location it maps to.
''' </summary>
Public Class IllumOnAPlanePixelData
    Public Property GeometricFactor() As Single
    Public Property Location() As Drawing.PointF
    Public Sub New(ByVal geoFactor As Single, ByVal local As Drawing.PointF)
        Me.GeometricFactor = geoFactor
        Me.Location = local
    End Sub
End Class
