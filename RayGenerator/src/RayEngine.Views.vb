Imports System.Data.SqlServerCe
Imports SybeRio

''' <summary>
''' The members of RayEngine that RayWriterMultiple and IllumOnAPlaneGenerator use beside those in
''' RayEngine.vb.
''' </summary>
Partial Public Class RayEngine

    ''' <summary>
    ''' An engine that makes rays of rayColorType. With a connection, the source model it points at
    ''' is opened through RSMOpenAndConnect; with Nothing the model is opened later.
    ''' </summary>
    Public Sub New(ByVal conn As SqlCeConnection, ByVal rayColorType As RayColorTypeEnum)
        Me.New()
        mRayColorType = rayColorType
        If conn IsNot Nothing Then
            RSMOpenAndConnect(conn.DataSource, conn)
        End If
    End Sub

    ''' <summary>
    ''' Set by the callers before a trace: True lets the engine hold as much of the lookup data in
    ''' memory as it can.
    ''' </summary>
    Public Property TakeAsMuchMemoryAsPossible As Boolean

    ''' <summary>
    ''' Drops the queued ray directions, so the next ray pulled starts a new set.
    ''' </summary>
    Public Sub ClearAllRays()
        If mRayQueue IsNot Nothing Then
            mRayQueue.Clear()
        End If
        mRayIndex = 0
    End Sub

    ''' <summary>
    ''' What InitializeRaySet says (StatusUpdate) when the licence check refuses: no ray is generated.
    ''' </summary>
    Public Const LICENCE_REFUSED_MESSAGE As String = "The licence check refused: without a licence no rays are generated."

    ' the open source model, its flux (lm) and the user's spectrum
    Private mSourceModel As SourceModelClass
    Private mMeasuredFlux As Single
    Private mSPDUser As SpectrometerMeasurement
    Private mSourceTranslation As Vector
    Private mSourceRotation As Vector
    Private mSourceScale As Vector
    ' the views sorted, by inclination, and the cell of directions of each (inclination and azimuth limits in
    ' degrees), its solid angle (sr) and its part inside the generation range (limits and solid angle)
    Private mDirections As List(Of MeasurementDirection)
    Private mInclinationRows As SortedList(Of Single, List(Of MeasurementDirection))
    Private mCells As Dictionary(Of UShort, Double())
    Private mSolidAngles As Dictionary(Of UShort, Double)
    Private mCellsInRange As Dictionary(Of UShort, Double())
    Private mWavelengthList As Dictionary(Of UShort, MeasurementDirection)

    ''' <summary>
    ''' The unit vector of a direction: inclination from +Z, azimuth from +X toward +Y, in degrees.
    ''' </summary>
    Friend Shared Function UnitDirection(ByVal inclinationDeg As Double, ByVal azimuthDeg As Double) As Double()
        Dim i As Double = inclinationDeg * Math.PI / 180, a As Double = azimuthDeg * Math.PI / 180
        Return New Double() {Math.Sin(i) * Math.Cos(a), Math.Sin(i) * Math.Sin(a), Math.Cos(i)}
    End Function

    Private Shared Function Dot(ByVal a() As Double, ByVal b() As Double) As Double
        Return a(0) * b(0) + a(1) * b(1) + a(2) * b(2)
    End Function

    ''' <summary>
    ''' The part of v across the axis (0 X, 1 Y, 2 Z).
    ''' </summary>
    Private Shared Function Perpendicular(ByVal v() As Double, ByVal axis As Integer) As Double()
        Dim result() As Double = CType(v.Clone(), Double())
        result(axis) = 0
        Return result
    End Function

    ''' <summary>
    ''' Where the line p + t d comes into the sphere of the radius about the origin (the smaller t); the point
    ''' nearest the centre when it misses. dd is d.d.
    ''' </summary>
    Private Shared Function EntryOfSphere(ByVal p() As Double, ByVal d() As Double, ByVal radius As Double, Optional ByVal dd As Double = 1) As Double
        Dim b As Double = Dot(p, d) / dd
        Dim discriminant As Double = b * b - (Dot(p, p) - radius * radius) / dd
        If discriminant < 0 Then Return -b
        Return -b - Math.Sqrt(discriminant)
    End Function

    Private Shared Function Rotate(ByVal matrix As RiMatrix, ByVal v() As Double) As Double()
        Dim c(,) As Double = matrix.C
        Return New Double() {c(0, 0) * v(0) + c(0, 1) * v(1) + c(0, 2) * v(2), c(1, 0) * v(0) + c(1, 1) * v(1) + c(1, 2) * v(2), c(2, 0) * v(0) + c(2, 1) * v(1) + c(2, 2) * v(2)}
    End Function

    ''' <summary>
    ''' The axes of the image of the view from (inclination, azimuth): its columns run along u, its rows along
    ''' v, both across the direction of view.
    ''' </summary>
    Friend Shared Sub ViewAxes(ByVal inclinationDeg As Double, ByVal azimuthDeg As Double, ByRef u() As Double, ByRef v() As Double)
        Dim i As Double = inclinationDeg * Math.PI / 180, a As Double = azimuthDeg * Math.PI / 180
        u = New Double() {Math.Cos(i) * Math.Cos(a), Math.Cos(i) * Math.Sin(a), -Math.Sin(i)}
        v = New Double() {-Math.Sin(a), Math.Cos(a), 0}
    End Sub

    ''' <summary>
    ''' How many of the unit one millimetre is.
    ''' </summary>
    Friend Shared Function MillimetresTo(ByVal unit As DistanceUnitType) As Double
        Select Case unit
            Case DistanceUnitType.Meters : Return 0.001
            Case DistanceUnitType.Centimeters : Return 0.1
            Case DistanceUnitType.Inches : Return 1 / 25.4
            Case DistanceUnitType.Feet : Return 1 / 304.8
            Case DistanceUnitType.Micron : Return 1000
            Case Else : Return 1
        End Select
    End Function

    ''' <summary>
    ''' The tristimulus value whose intensity the rays follow: X or Z for those colour types, else Y.
    ''' </summary>
    Private Function TrisTypeOfRays() As MeasurementBase.TristimlusType
        Select Case mRayColorType
            Case RayColorTypeEnum.TrisX : Return MeasurementBase.TristimlusType.TrisX
            Case RayColorTypeEnum.TrisZ : Return MeasurementBase.TristimlusType.TrisZ
            Case Else : Return MeasurementBase.TristimlusType.TrisY
        End Select
    End Function

    ''' <summary>
    ''' The solid angle (sr) of the directions between two inclinations and two azimuths (degrees).
    ''' </summary>
    Private Shared Function SolidAngle(ByVal inclinationLo As Double, ByVal inclinationHi As Double, ByVal azimuthLo As Double, ByVal azimuthHi As Double) As Double
        Return (azimuthHi - azimuthLo) * Math.PI / 180 * (Math.Cos(inclinationLo * Math.PI / 180) - Math.Cos(inclinationHi * Math.PI / 180))
    End Function

    ''' <summary>
    ''' The intensity along one inclination's views at an azimuth, linear between the two around it.
    ''' </summary>
    Private Shared Function RowIntensity(ByVal row As List(Of MeasurementDirection), ByVal azimuth As Double, ByVal tris As MeasurementBase.TristimlusType) As Single
        If row.Count = 1 Then Return row(0)(tris)
        Dim a As Double = ((azimuth Mod 360) + 360) Mod 360
        If a < row(0).AzimuthXAngleDeg Then a += 360
        For k As Integer = 0 To row.Count - 1
            Dim nextK As Integer = (k + 1) Mod row.Count
            Dim az0 As Double = row(k).AzimuthXAngleDeg
            Dim az1 As Double = row(nextK).AzimuthXAngleDeg + If(nextK = 0, 360, 0)
            If a >= az0 AndAlso a <= az1 Then
                If az1 = az0 Then Return row(k)(tris)
                Dim f As Double = (a - az0) / (az1 - az0)
                Return CSng((1 - f) * row(k)(tris) + f * row(nextK)(tris))
            End If
        Next
        Return row(row.Count - 1)(tris)
    End Function

    ''' <summary>
    ''' The one of the given views closest to the direction.
    ''' </summary>
    Private Function NearestOf(ByVal direction As Vector, ByVal ids() As UShort) As MeasurementDirection
        Dim target() As Double = {direction.X, direction.Y, direction.Z}
        Return ids.Select(Function(id As UShort) mMeasurementList(id)).OrderByDescending(Function(m As MeasurementDirection) Dot(target, UnitDirection(m.InclinationAngleDeg, m.AzimuthXAngleDeg))).First()
    End Function

    ''' <summary>
    ''' The largest image of the views (category 0) or the alignment images (1).
    ''' </summary>
    Private Function ImageSize(ByVal category As Integer) As Size
        If mSourceModel Is Nothing Then Return Size.Empty
        For Each row As DataRow In mSourceModel.gMeasurementTA.GetMaxImageSize().Rows
            If CInt(row("Category")) = category Then Return New Size(CInt(row("NbrCols")), CInt(row("NbrRows")))
        Next
        Return Size.Empty
    End Function

    ''' <summary>
    ''' A view or alignment image of the model as a picture (false colour or grey), with its centre, pixel
    ''' size, intensity (cd), angles and range of values.
    ''' </summary>
    Private Function ViewImage(ByVal id As Integer, ByRef CenterCol As Integer, ByRef CenterRow As Integer, ByRef PixelSizeCol As Double, ByRef PixelSizeRow As Double,
                               ByRef TotalFlux As Double, ByRef Inclination As Double, ByRef Azimuth As Double, ByVal Quantity As QuantityEnum,
                               ByVal falseColorImage As Boolean, ByRef MinValue As Double, ByRef MaxValue As Double) As Bitmap
        Dim view As New SIGMeasurement
        view.ReadFromDatabase(id, MeasurementBase.TristimlusType.TrisY)
        CenterCol = view.CenterCol : CenterRow = view.CenterRow
        PixelSizeCol = view.ScaleFactorCol : PixelSizeRow = view.ScaleFactorRow
        TotalFlux = view.TotalFlux
        Inclination = view.InclinationAngleDeg : Azimuth = view.AzimuthXAngleDeg
        Dim fullMin, fullMax, userMin, userMax As Single
        Dim picture As Bitmap = view.CreateBitmapFalseColor(False, falseColorImage, False, MeasurementBase.FalseColorOptions.MinToMax, fullMin, fullMax, userMin, userMax, Quantity, True, GrayLevelArray)
        MinValue = fullMin : MaxValue = fullMax
        Return picture
    End Function

End Class
