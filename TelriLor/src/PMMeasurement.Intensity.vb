Imports SybeRio

''' <summary>
''' What a slice of a measurement's angular data holds.
''' </summary>
Public Enum MeasurementContentType
    Tristimulus_X = 0
    Tristimulus_Y = 1
    Tristimulus_Z = 2
    Chromaticity_x = 3
    Chromaticity_y = 4
    Angular_Luminance = 5
End Enum

''' <summary>
''' The angular data of a measurement taken with a goniometric setup: a table over angles, one
''' cell per half degree, whose columns are horizontal angles and whose rows are vertical (polar)
''' angles from 0 to 180 degrees (rows 0 to 360). Slice 0 holds the luminous intensity in candela
''' (IZ); ILayer selects the slice IL shows. Ixyz holds the tristimulus values X, Y, Z and Icoord
''' the chromaticity x, y of each cell when the measurement is colorimetric. A measurement made
''' from an image takes the table from the image's intensities (LoadIntensityTable).
''' </summary>
Partial Public Class PMMeasurement

#Region "Angles and constants"

    ''' <summary>
    ''' Rows of the polar angles 0 and 180 degrees: the row of an angle is twice the angle in
    ''' degrees.
    ''' </summary>
    Friend Const REGIONINSPHERE_0PI_RI As Integer = 0
    Friend Const REGIONINSPHERE_4PI_RI As Integer = 360
    Friend Const PI_OVER_180 As Double = Math.PI / 180.0

    ''' <summary>
    ''' Layers of the reference data: CIE reference values, and those of the color imaging.
    ''' </summary>
    Friend Const CIE As Integer = 0
    Friend Const ColorImaging As Integer = 1

    ''' <summary>
    ''' The kinds of reference values a point of interest carries, from the nominal value to the
    ''' tolerance.
    ''' </summary>
    Public Enum PointOfInterest
        Nominal
        Minimum
        Maximum
        Tolerance
    End Enum

    ''' <summary>
    ''' Degrees of one table cell.
    ''' </summary>
    Private Const CellDegrees As Double = 0.5

#End Region

#Region "Fields"

    Private mName As String = ""
    Private mIsNew As Boolean = True
    Private mSlices As New List(Of Single(,)) From {New Single(-1, -1) {}}
    Private mILayer As Integer
    Private mIxyz(-1, -1, -1) As Single
    Private mIcoord(-1, -1, -1) As Single
    Private mXMin As Integer
    Private mXMax As Integer = -1
    Private mYMin As Integer
    Private mYMax As Integer = -1
    Private mDyAngleIncrement As Integer = 1
    Private mTwoDEEArray As Boolean = True
    Private mViewHorAngle As Double
    Private mCF As Double
    Private Shared mWhitePointAdjust() As Single = {}
    Private mReferenceData As New Dictionary(Of String, Single())
    Private mReferenceNames As New Dictionary(Of String, String())

#End Region

#Region "Information"

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
            MeasurementChanged()
        End Set
    End Property

    ''' <summary>
    ''' True until the measurement has been written to a database.
    ''' </summary>
    Public Property IsNew As Boolean
        Get
            Return mIsNew
        End Get
        Set(ByVal value As Boolean)
            mIsNew = value
        End Set
    End Property

    ''' <summary>
    ''' Writes a measurement to the database, for dialogs that save what they edit.
    ''' </summary>
    Public Delegate Sub writeToDatabaseDelegate(ByVal Measurement As PMMeasurement)

    ''' <summary>
    ''' Tells the subscribers of MeasurementInformationChanged that the measurement's information
    ''' has changed.
    ''' </summary>
    Protected Sub MeasurementChanged()
        InformofInformationChanged()
    End Sub

#End Region

#Region "Table"

    Public ReadOnly Property XMin As Integer
        Get
            Return mXMin
        End Get
    End Property

    Public ReadOnly Property XMax As Integer
        Get
            Return mXMax
        End Get
    End Property

    Public ReadOnly Property YMin As Integer
        Get
            Return mYMin
        End Get
    End Property

    Public ReadOnly Property YMax As Integer
        Get
            Return mYMax
        End Get
    End Property

    ''' <summary>
    ''' Rows between two vertical angles of the measurement, e.g. 10 for angles 5 degrees apart.
    ''' </summary>
    Public Property DyAngleIncrement As Integer
        Get
            Return mDyAngleIncrement
        End Get
        Set(ByVal value As Integer)
            If value < 1 Then Throw New ArgumentOutOfRangeException("value")
            mDyAngleIncrement = value
        End Set
    End Property

    ''' <summary>
    ''' The vertical angles measured: every DyAngleIncrement-th row from YMin to YMax.
    ''' </summary>
    Public ReadOnly Property NumberOfVerticalAngles As Integer
        Get
            If mYMax < mYMin Then Return 0
            Return (mYMax - mYMin) \ mDyAngleIncrement + 1
        End Get
    End Property

    Public ReadOnly Property NumberOfHorizontalAngles As Integer
        Get
            Return Math.Max(0, mXMax - mXMin + 1)
        End Get
    End Property

    ''' <summary>
    ''' True when the data is a full table over horizontal and vertical angles.
    ''' </summary>
    Public Property TwoDEEArray As Boolean
        Get
            Return mTwoDEEArray
        End Get
        Set(ByVal value As Boolean)
            mTwoDEEArray = value
        End Set
    End Property

    ''' <summary>
    ''' The slice IL shows.
    ''' </summary>
    Public Property ILayer As Integer
        Get
            Return mILayer
        End Get
        Set(ByVal value As Integer)
            If value < 0 OrElse value >= mSlices.Count Then Throw New ArgumentOutOfRangeException("value")
            mILayer = value
        End Set
    End Property

    ''' <summary>
    ''' The current slice, indexed (column, row).
    ''' </summary>
    Public ReadOnly Property IL As Single(,)
        Get
            Return mSlices(mILayer)
        End Get
    End Property

    ''' <summary>
    ''' The luminous intensity in candela, indexed (column, row).
    ''' </summary>
    Public ReadOnly Property IZ As Single(,)
        Get
            Return mSlices(0)
        End Get
    End Property

    ''' <summary>
    ''' Tristimulus values, indexed (X Y or Z, column, row); empty when not colorimetric.
    ''' </summary>
    Public ReadOnly Property Ixyz As Single(,,)
        Get
            Return mIxyz
        End Get
    End Property

    ''' <summary>
    ''' Chromaticity, indexed (x or y, column, row); empty when not colorimetric.
    ''' </summary>
    Public ReadOnly Property Icoord As Single(,,)
        Get
            Return mIcoord
        End Get
    End Property

    ''' <summary>
    ''' Luminance when the measurement holds angular data, tristimulus Y otherwise.
    ''' </summary>
    Public Shadows ReadOnly Property MeasurementContentType As Global.TelriLor.MeasurementContentType
        Get
            If mSlices(0).Length > 0 Then Return Global.TelriLor.MeasurementContentType.Angular_Luminance
            Return Global.TelriLor.MeasurementContentType.Tristimulus_Y
        End Get
    End Property

    ''' <summary>
    ''' The content type numbered n (0 to 2 the tristimulus values, 3 and 4 the chromaticity).
    ''' </summary>
    Public Shared Function MeasurementContentTypeN(ByVal n As Integer) As Global.TelriLor.MeasurementContentType
        Return CType(n, Global.TelriLor.MeasurementContentType)
    End Function

    ''' <summary>
    ''' Makes every slice a table of Width columns by Height rows of zeros and drops the
    ''' colorimetric data.
    ''' </summary>
    Public Sub ResetSize(ByVal Width As Integer, ByVal Height As Integer)
        For i As Integer = 0 To mSlices.Count - 1
            mSlices(i) = New Single(Width - 1, Height - 1) {}
        Next
        mIxyz = New Single(-1, -1, -1) {}
        mIcoord = New Single(-1, -1, -1) {}
        SetBounds(Width, Height)
    End Sub

    ''' <summary>
    ''' Fills slice 0 with the luminous intensities of the measurement's image, column c the
    ''' azimuth c/2 degrees counterclockwise from the image's +X axis, row r the polar angle r/2
    ''' degrees from its axis; directions outside the image get 0. An intensity measurement's
    ''' image holds the intensities over its angles in degrees (a polar image through
    ''' AngletoPixel); any other image is the light falling on a plane square to the axis at
    ''' DUTDistance (m), where the value E at polar angle g comes from the intensity
    ''' E DUTDistance^2 / cos^3 g, as in ImageProcess.CreateIntensityMeasurement.
    ''' </summary>
    Private Sub LoadIntensityTable()
        ResetSize(CInt(360 / CellDegrees), CInt(180 / CellDegrees) + 1)
        If NbrCols = 0 Then Return
        Dim table(,) As Single = mSlices(0)
        Dim angular As Boolean = PhotometricTerm = PhotometricTermType.Intensity
        Dim unit As Double = UOM.GetPhotometricConversionFactor(SpectralResponse, PhotometricTerm, PhotometricUnit)
        For r As Integer = 0 To table.GetUpperBound(1)
            Dim polar As Double = r * CellDegrees * PI_OVER_180
            If Not angular AndAlso polar >= Math.PI / 2 Then Exit For
            For c As Integer = 0 To table.GetUpperBound(0)
                Dim azimuth As Double = c * CellDegrees * PI_OVER_180
                Dim pixel As PointF
                Dim weight As Double = 1
                If angular AndAlso CoordinateSystem = CoordinateSystemType.Polar Then
                    pixel = AngletoPixel(New PointF(CSng(c * CellDegrees), CSng(r * CellDegrees)))
                Else
                    Dim radius As Double = If(angular, r * CellDegrees, DUTDistance * Math.Tan(polar))
                    pixel = New PointF(CSng(CenterColF + radius * Math.Cos(azimuth) / ScaleFactorCol), CSng(CenterRowF - radius * Math.Sin(azimuth) / ScaleFactorRow))
                    If Not angular Then weight = DUTDistance ^ 2 / Math.Cos(polar) ^ 3
                End If
                If pixel.X < 0 OrElse pixel.Y < 0 OrElse pixel.X > NbrCols - 1 OrElse pixel.Y > NbrRows - 1 Then Continue For
                table(c, r) = CSng(GetColor(pixel.X, pixel.Y).Y / unit * weight)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Replaces the current slice with Data, whose size becomes the table's.
    ''' </summary>
    Public Sub ReplaceAllFrom(ByVal Data(,) As Single)
        mSlices(mILayer) = CType(Data.Clone, Single(,))
        SetBounds(Data.GetLength(0), Data.GetLength(1))
    End Sub

    Private Sub SetBounds(ByVal Width As Integer, ByVal Height As Integer)
        mXMin = 0
        mXMax = Width - 1
        mYMin = 0
        mYMax = Height - 1
    End Sub

    ''' <summary>
    ''' The cells of slice Layer inside Region, indexed (column, row) from the region's corner. For
    ''' tristimulus content of a colorimetric measurement the tristimulus Y values are taken.
    ''' </summary>
    Public Function iPassFilterCrop(ByVal Layer As Integer, ByVal Region As Rectangle, ByVal Content As SybeRio.MeasurementBase.MeasurementContentType) As Single(,)
        Dim result(Region.Width - 1, Region.Height - 1) As Single
        Dim useY As Boolean = Content = SybeRio.MeasurementBase.MeasurementContentType.TriStimulus AndAlso mIxyz.GetLength(0) > 1
        Dim source(,) As Single = mSlices(Layer)
        For c As Integer = 0 To Region.Width - 1
            For r As Integer = 0 To Region.Height - 1
                If useY Then
                    result(c, r) = mIxyz(1, Region.X + c, Region.Y + r)
                Else
                    result(c, r) = source(Region.X + c, Region.Y + r)
                End If
            Next
        Next
        Return result
    End Function

#End Region

#Region "Reference data"

    Private Shared Function ReferenceKey(ByVal Layer As Integer, ByVal Type As Global.TelriLor.MeasurementContentType) As String
        Return CStr(Layer) & ":" & CStr(CInt(Type))
    End Function

    ''' <summary>
    ''' Reference values of a layer and content type, e.g. the nominal values of the points of
    ''' interest; Nothing when none are set.
    ''' </summary>
    Public Property ReferenceData(ByVal Layer As Integer, ByVal Type As Global.TelriLor.MeasurementContentType) As Single()
        Get
            Dim values() As Single = Nothing
            mReferenceData.TryGetValue(ReferenceKey(Layer, Type), values)
            Return values
        End Get
        Set(ByVal value As Single())
            mReferenceData(ReferenceKey(Layer, Type)) = value
        End Set
    End Property

    ''' <summary>
    ''' Names of the reference values of a layer and content type.
    ''' </summary>
    Public Property ReferenceNames(ByVal Layer As Integer, ByVal Type As Global.TelriLor.MeasurementContentType) As String()
        Get
            Dim names() As String = Nothing
            mReferenceNames.TryGetValue(ReferenceKey(Layer, Type), names)
            Return names
        End Get
        Set(ByVal value As String())
            mReferenceNames(ReferenceKey(Layer, Type)) = value
        End Set
    End Property

    ''' <summary>
    ''' The values in reverse order; Nothing stays Nothing.
    ''' </summary>
    Friend Shared Function InvertOrderOfArray(ByVal Values() As Single) As Single()
        If Values Is Nothing Then Return Nothing
        Dim inverted() As Single = CType(Values.Clone, Single())
        Array.Reverse(inverted)
        Return inverted
    End Function

#End Region

#Region "Calculations"

    ''' <summary>
    ''' The divisor that brings the values of a row to the white point of the instrument; rows
    ''' without one are not adjusted (1).
    ''' </summary>
    Friend Shared Property WhitePointAdjust(ByVal Row As Integer) As Single
        Get
            If Row < 0 OrElse Row >= mWhitePointAdjust.Length Then Return 1.0F
            Return mWhitePointAdjust(Row)
        End Get
        Set(ByVal value As Single)
            If Row >= mWhitePointAdjust.Length Then
                Dim size As Integer = mWhitePointAdjust.Length
                ReDim Preserve mWhitePointAdjust(Row)
                For i As Integer = size To Row - 1
                    mWhitePointAdjust(i) = 1.0F
                Next
            End If
            mWhitePointAdjust(Row) = value
        End Set
    End Property

    ''' <summary>
    ''' The horizontal span of the table in degrees.
    ''' </summary>
    Public Sub DetermineViewHorAngle()
        mViewHorAngle = Math.Max(0, mXMax - mXMin) * CellDegrees
    End Sub

    ''' <summary>
    ''' The solid angle, in steradians, of one sample at the equator: DyAngleIncrement cells wide
    ''' and high.
    ''' </summary>
    Public Sub DetermineCF()
        Dim sample As Double = mDyAngleIncrement * CellDegrees * PI_OVER_180
        mCF = sample * sample
    End Sub

    ''' <summary>
    ''' The solid angle, in steradians, of the cap around the pole out to the polar angle of row
    ''' Index, e.g. 2 pi for row 180 (90 degrees).
    ''' </summary>
    Public Function RegionTAStr(ByVal Index As Integer) As Single
        Return CSng(2.0 * Math.PI * (1.0 - Math.Cos(Index * CellDegrees * PI_OVER_180)))
    End Function

    ''' <summary>
    ''' Whether a cell's value is taken by a region calculation.
    ''' </summary>
    Private Shared Function Selected(ByVal Value As Single, ByVal Threshold As Single, ByVal Mode As RegionFilterMode, ByVal Maximum As Single) As Boolean
        Select Case Mode
            Case RegionFilterMode.iAbsolute
                Return Value >= Threshold
            Case RegionFilterMode.iThreshold
                Return Value >= Threshold * Maximum
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Adds up, over the cells of Slice that the mode takes, f(value) times the cell's solid
    ''' angle (the sample size of DetermineCF times the sine of the row's polar angle). In
    ''' clipping mode values are capped at the threshold.
    ''' </summary>
    Private Function SumOverSphere(ByVal Threshold As Single, ByVal Mode As RegionFilterMode, ByVal Slice As Integer, ByVal ofValue As Func(Of Single, Double)) As Double
        DetermineCF()
        Dim data(,) As Single = mSlices(Slice)
        Dim maximum As Single = Single.MinValue
        For Each v As Single In data
            If v > maximum Then maximum = v
        Next
        Dim sum As Double = 0
        For c As Integer = mXMin To mXMax
            For r As Integer = mYMin To mYMax Step mDyAngleIncrement
                Dim v As Single = data(c, r)
                If Mode = RegionFilterMode.iClipping Then v = Math.Min(v, Threshold)
                If Selected(v, Threshold, Mode, maximum) Then
                    sum += ofValue(v) * mCF * Math.Sin(r * CellDegrees * PI_OVER_180)
                End If
            Next
        Next
        Return sum
    End Function

    ''' <summary>
    ''' The luminous flux in lumens of the cells of Slice the mode takes: their intensity in
    ''' candela times their solid angle.
    ''' </summary>
    Public Function TotalIntegratedFlux(ByVal Threshold As Single, ByVal Mode As RegionFilterMode, ByVal Slice As Integer) As Single
        Return CSng(SumOverSphere(Threshold, Mode, Slice, Function(v) v))
    End Function

    ''' <summary>
    ''' The solid angle in steradians of the cells of Slice the mode takes.
    ''' </summary>
    Public Function ThresholdArea(ByVal Threshold As Single, ByVal Mode As RegionFilterMode, ByVal Slice As Integer) As Single
        Return CSng(SumOverSphere(Threshold, Mode, Slice, Function(v) 1.0))
    End Function

    ''' <summary>
    ''' Copies this measurement, angular data included, into Target.
    ''' </summary>
    Public Sub PreRegister(ByVal Target As PMMeasurement)
        Clone(Target)
        Target.mSlices = New List(Of Single(,))
        For Each slice As Single(,) In mSlices
            Target.mSlices.Add(CType(slice.Clone, Single(,)))
        Next
        Target.mILayer = mILayer
        Target.mIxyz = CType(mIxyz.Clone, Single(,,))
        Target.mIcoord = CType(mIcoord.Clone, Single(,,))
        Target.mXMin = mXMin
        Target.mXMax = mXMax
        Target.mYMin = mYMin
        Target.mYMax = mYMax
        Target.mDyAngleIncrement = mDyAngleIncrement
        Target.mTwoDEEArray = mTwoDEEArray
    End Sub

    ''' <summary>
    ''' A copy of Measurement1 whose slices hold, cell by cell, Measurement1 and Measurement2
    ''' combined by the operator ("+", "-", "*" or "/"); the two must be the same size. Two
    ''' measurements with images are combined pixel by pixel in their images (aligned on their
    ''' centres, as MeasurementF's operators do), and the result's intensities come from its image.
    ''' </summary>
    Public Shared Function ArithmaticOperator(ByVal Measurement1 As PMMeasurement, ByVal Measurement2 As PMMeasurement, ByVal [Operator] As String) As PMMeasurement
        Dim result As New PMMeasurement
        Measurement1.PreRegister(result)
        If Measurement1.NbrCols > 0 AndAlso Measurement2.NbrCols > 0 Then
            Dim image1 As New MeasurementF(Measurement1), image2 As New MeasurementF(Measurement2), image As MeasurementF
            Select Case [Operator]
                Case "+" : image = image1 + image2
                Case "-" : image = image1 - image2
                Case "*" : image = image1 * image2
                Case "/" : image = image1 / image2
                Case Else : Throw New ArgumentException("Unknown operator " & [Operator])
            End Select
            Dim combined As New Measurement(image, 0)
            combined.Clone(result)
            result.LoadIntensityTable()
            Return result
        End If
        For s As Integer = 0 To Math.Min(result.mSlices.Count, Measurement2.mSlices.Count) - 1
            Dim a(,) As Single = result.mSlices(s)
            Dim b(,) As Single = Measurement2.mSlices(s)
            If a.GetLength(0) <> b.GetLength(0) OrElse a.GetLength(1) <> b.GetLength(1) Then
                Throw New ArgumentException("The measurements are not the same size.")
            End If
            For c As Integer = 0 To a.GetLength(0) - 1
                For r As Integer = 0 To a.GetLength(1) - 1
                    Select Case [Operator]
                        Case "+" : a(c, r) += b(c, r)
                        Case "-" : a(c, r) -= b(c, r)
                        Case "*" : a(c, r) *= b(c, r)
                        Case "/" : a(c, r) /= b(c, r)
                        Case Else : Throw New ArgumentException("Unknown operator " & [Operator])
                    End Select
                Next
            Next
        Next
        Return result
    End Function

#End Region

End Class
