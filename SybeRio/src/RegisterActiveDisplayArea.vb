' Finds the four corners of a bright display area in a luminance measurement, or takes them from
' the caller, and uses them to crop the measurement or undo its perspective distortion. The
' Execute overloads copy the Y tristimulus plane into a work measurement. They then either
' threshold and search that copy through FindCorners and FindCornersFromThresholdedImage, or
' convert supplied corners to pixels. All paths end in PerformRegistration, which validates the
' corners with CornersFound and records display size, rotation angle and either a crop rectangle
' or sixteen bilinear coefficients. It then applies the chosen mode and AdditionalClipping.
' ApplyRegistration reuses those recorded fields on another measurement, so it depends on an
' earlier successful Execute.
Option Infer Off
Option Explicit On
Option Strict On

Imports System.Drawing
' MeasurementLib is the old library name of SybeRio's own Measurement classes.
Imports MeasurementLib = SybeRio

Partial Public Class RegisterActiveDisplayArea
    ''' <summary>
    ''' What PerformRegistration does with accepted corners: CorrectDistortion resamples so the
    ''' corners land on the output image corners, ClipInside crops to the largest axis-aligned
    ''' rectangle inside them, and ClipOutside crops to the smallest one enclosing them.
    ''' </summary>
    Public Enum ModeEnum
        CorrectDistortion
        ClipInside
        ClipOutside
    End Enum

    ''' <summary>
    ''' How FindCorners turns ClipThreshold and BrightSpotCropThreshold into raw Y limits:
    ''' AbsoluteValue converts a photometric value back to raw units, while the other three take a
    ''' percentage of the centre box luminance, the image maximum, or the mean from GetPixelSum.
    ''' </summary>
    Public Enum CropModeEnum
        AbsoluteValue
        PercentOfCenter
        PercentOfMax
        PercentOfAverage
    End Enum


    ''' <summary>
    ''' The measurement last passed to an Execute overload; MeasureDisplaySize reads its scale
    ''' factors and GetCornerListExpected its size and binning, so both rely on Execute having set
    ''' it first.
    ''' </summary>
    Private mMeasurement As MeasurementLib.MeasurementBase
    Private mMode As ModeEnum
    Private mCropMode As CropModeEnum
    ''' <summary>
    ''' Read through mCropMode; a value of zero or less makes both corner-searching Execute
    ''' overloads return their input unchanged.
    ''' </summary>
    Private mClipThreshold As Single
    ''' <summary>
    ''' Upper limit read like mClipThreshold; zero, its initial value, selects the single-limit
    ''' ThresholdImage call in FindCorners.
    ''' </summary>
    Private mBrightSpotCropThreshold As Single

    Private mAdditionalClipping As SybeRio.AdditionalClipping

    ''' <summary>
    ''' A width or height above 1 makes FindCorners compute the crop rectangle on a smoothed copy;
    ''' the default 1 x 1 skips smoothing.
    ''' </summary>
    Private mFilterSize As Size
    ''' <summary>
    ''' Starting size of each corner window in percent of the crop rectangle; the window then grows
    ''' by 5 percent per step until it reaches 50.
    ''' </summary>
    Private mCornerSearchAreaFactor As Single
    ''' <summary>
    ''' Overlay shapes for the last registration: one labelled circle per corner followed by one
    ''' extra slot holding mClipRectangle, so four corners give five entries.
    ''' </summary>
    Private mCornerPoints() As SybeRio.RegionOfInterest
    Private mPhysicalCorners() As PointF
    ''' <summary>
    ''' Average side lengths of the corner quadrilateral in the input's scale units; each Execute
    ''' resets it to an empty SizeF unless UseKnownDisplaySize is set, and CorrectDistortion uses it
    ''' for the output scale factors.
    ''' </summary>
    Private mDisplaySize As SizeF
    ''' <summary>
    ''' Full-resolution size of the input, set only in CorrectDistortion mode; CorrectDistortion
    ''' divides it by the bin level to get the output column and row counts.
    ''' </summary>
    Private mImageSize As Size
    Private mRotationAngleDeg As Single
    ''' <summary>
    ''' Corners in input pixel coordinates from the last registration, in the order the rest of the
    ''' class assumes: top-left, top-right, bottom-right, bottom-left.
    ''' </summary>
    Private mCornerPointList As List(Of PointF)
    ''' <summary>
    ''' The sixteen coefficients from GetDistortionCoefficients, kept so ApplyRegistration can
    ''' correct further measurements the same way.
    ''' </summary>
    Private mCoeff() As Double
    ''' <summary>
    ''' Rectangle cut out by ClipInside or ClipOutside and reused by ApplyRegistration; it stays
    ''' empty until one of those modes has registered.
    ''' </summary>
    Private mCropRect As Rectangle
    ''' <summary>
    ''' The region the corner search thresholded and cropped to, kept for display after the corner
    ''' circles in CornerPoints.
    ''' </summary>
    Private mClipRectangle As ROIRectangle


    ''' <summary>
    ''' Defaults: CorrectDistortion, the clip threshold 30 percent of the image maximum, no
    ''' smoothing before the crop, and corner windows starting at 5 percent of the crop rectangle.
    ''' </summary>
    Public Sub New()
        Me.New(30.0F, Nothing, ModeEnum.CorrectDistortion)
    End Sub

    ''' <summary>
    ''' ClipThreshold is read in CropMode, which starts as PercentOfMax: 30 keeps the pixels at or
    ''' above 30 percent of the image maximum. AdditionalClipping may be Nothing.
    ''' </summary>
    Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping, Optional ByVal Mode As ModeEnum = ModeEnum.CorrectDistortion)
        mClipThreshold = ClipThreshold
        mAdditionalClipping = AdditionalClipping
        mMode = Mode
        mCropMode = CropModeEnum.PercentOfMax
        mFilterSize = New Size(1, 1)
        mCornerSearchAreaFactor = 5.0F
    End Sub

    Public Property Mode() As ModeEnum
        Get
            Return mMode
        End Get
        Set(ByVal value As ModeEnum)
            mMode = value
        End Set
    End Property

    Public Property CropMode() As CropModeEnum
        Get
            Return mCropMode
        End Get
        Set(ByVal value As CropModeEnum)
            mCropMode = value
        End Set
    End Property

    Public Property ClipThreshold() As Single
        Get
            Return mClipThreshold
        End Get
        Set(ByVal value As Single)
            mClipThreshold = value
        End Set
    End Property

    Public Property BrightSpotCropThreshold() As Single
        Get
            Return mBrightSpotCropThreshold
        End Get
        Set(ByVal value As Single)
            mBrightSpotCropThreshold = value
        End Set
    End Property

    Public Property FilterSize() As Size
        Get
            Return mFilterSize
        End Get
        Set(ByVal value As Size)
            mFilterSize = value
        End Set
    End Property

    Public Property CornerSearchAreaFactor() As Single
        Get
            Return mCornerSearchAreaFactor
        End Get
        Set(ByVal value As Single)
            mCornerSearchAreaFactor = value
        End Set
    End Property

    Public Property AdditionalClipping() As AdditionalClipping
        Get
            Return mAdditionalClipping
        End Get
        Set(ByVal value As AdditionalClipping)
            mAdditionalClipping = value
        End Set
    End Property

    Public ReadOnly Property ClipRectangle() As ROIRectangle
        Get
            Return mClipRectangle
        End Get
    End Property

    ''' <summary>
    ''' Returns the array itself, not a copy. Its last entry holds whatever mClipRectangle was at
    ''' registration time, which is Nothing or an earlier search's outline when the corners came
    ''' from the caller.
    ''' </summary>
    Public ReadOnly Property CornerPoints() As RegionOfInterest()
        Get
            Return mCornerPoints
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh list on each call, so callers can change it without touching
    ''' mCornerPointList; Nothing until an Execute overload has stored corners.
    ''' </summary>
    Public ReadOnly Property CornerPointList() As List(Of PointF)
        Get
            If mCornerPointList IsNot Nothing Then
                Dim PointList As New List(Of PointF)
                For i As Integer = 0 To mCornerPointList.Count - 1
                    PointList.Add(New PointF(mCornerPointList(i).X, mCornerPointList(i).Y))
                Next
                Return PointList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mean of opposite side lengths of the corner quadrilateral times the input's ScaleFactorCol
    ''' and ScaleFactorRow; empty after rejected corners when UseKnownDisplaySize is off.
    ''' </summary>
    Public ReadOnly Property DisplaySize() As SizeF
        Get
            Return mDisplaySize
        End Get
    End Property

    ''' <summary>
    ''' Mean tilt of the four sides from MeasureImageRotation, converted from radians; it keeps its
    ''' previous value when corners are rejected.
    ''' </summary>
    Public ReadOnly Property RotationAngleDeg() As Single
        Get
            Return mRotationAngleDeg
        End Get
    End Property

    ''' <summary>
    ''' When True, Execute no longer clears mDisplaySize, and PerformRegistration measures it only
    ''' while it is still empty, so the size from the first successful registration is kept for
    ''' later ones.
    ''' </summary>
    Public Property UseKnownDisplaySize() As Boolean

    ''' <summary>
    ''' Above zero, Execute pushes each corner away from the image centre by this percentage of its
    ''' offset. Execute(Measurement) and Execute(Measurement, PhysicalCorners) apply it; the
    ''' MeasurementF and corner-list overloads do not.
    ''' </summary>
    Public Property AddBorderPercentage() As Single


#Region "Public Function"

    ''' <summary>
    ''' Thresholds the Y array of the work measurement passed in, finds the bounding rectangle of
    ''' what remains, and searches a window at each corner of it. Execute hands over a copy built on
    ''' its own fresh array, so the thresholding acts on that copy rather than on the caller's data.
    ''' Limits are clamped to Short.MaxValue before conversion: PercentOfMax with ClipThreshold 200
    ''' and a maximum of 30000 gives 60000, which becomes 32767 instead of overflowing CShort.
    ''' </summary>
    Private Function FindCorners(ByVal m As MeasurementLib.Measurement) As List(Of PointF)

        Dim TrisY(,) As Short = m.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY)
        Dim ClipValue As Short = 0
        Dim BrightSpotThreshold As Short = 0
        Select Case mCropMode
            ' The mean comes from GetPixelSum with 0 as its second argument and the count it
            ' returns; an average of 2000 with ClipThreshold 30 gives ClipValue 600.
            Case CropModeEnum.PercentOfAverage
                Dim PixelCount As Integer = 0
                Dim PixelSum As Long
                PixelSum = SybeRioCS.UnSafe.GetPixelSum(TrisY, 0S, PixelCount)
                Dim AverageValue As Single = CSng(PixelSum / PixelCount)
                ClipValue = CShort(Math.Min(AverageValue * mClipThreshold / 100.0F, Short.MaxValue))
                BrightSpotThreshold = CShort(Math.Min(AverageValue * mBrightSpotCropThreshold / 100.0F, Short.MaxValue))
            Case CropModeEnum.PercentOfCenter
                ' Reads the mean Lv of a box 10 percent of the image wide and high at the image
                ' centre. It then divides out the photometric unit factor and TrisScaleFactor, the
                ' same conversion AbsoluteValue uses, so the limit is in the raw Short units of
                ' TrisY.
                Dim RedBoxCenter As New ROIRectangle(DistanceScaleType.Relative, 0.1F, 0.1F) With {.LocationDistanceScale = DistanceScaleType.Relative}
                RedBoxCenter.Center(m) = New PointF(0.5F, 0.5F)
                Dim Lv As Single = m.GetColor(RedBoxCenter).Lv
                Lv /= UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
                Lv /= m.TrisScaleFactor
                ClipValue = CShort(Math.Min(Lv * mClipThreshold / 100.0F, Short.MaxValue))
                BrightSpotThreshold = CShort(Math.Min(Lv * mBrightSpotCropThreshold / 100.0F, Short.MaxValue))
            Case CropModeEnum.PercentOfMax
                Dim MinValue As Single
                Dim MaxValue As Single
                Dim MinLoc As Point
                Dim MaxLoc As Point
                ' The percentage is taken of the maximum reported with a 3 x 3 size argument;
                ' ClipThreshold 30 of a maximum of 20000 gives 6000.
                SybeRioCS.UnSafe.FindMinMaxInRegion(TrisY, New Size(3, 3), Nothing, MinValue, MaxValue, MinLoc, MaxLoc)
                ClipValue = CShort(Math.Min(MaxValue * mClipThreshold / 100.0F, Short.MaxValue))
                BrightSpotThreshold = CShort(Math.Min(MaxValue * mBrightSpotCropThreshold / 100.0F, Short.MaxValue))
            Case CropModeEnum.AbsoluteValue
                ' Here ClipThreshold is a value in the measurement's photometric unit; dividing by
                ' the unit factor and TrisScaleFactor gives the raw value compared with TrisY.
                ClipValue = CShort(Math.Min(mClipThreshold / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit) / m.TrisScaleFactor, Short.MaxValue))
                BrightSpotThreshold = CShort(Math.Min(mBrightSpotCropThreshold / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit) / m.TrisScaleFactor, Short.MaxValue))
        End Select

        ' A zero bright-spot limit selects the overload that takes only ClipValue.
        If BrightSpotThreshold > 0 Then
            SybeRioCS.ImageProcessUnSafe.ThresholdImage(TrisY, ClipValue, BrightSpotThreshold, 0S)
        Else
            SybeRioCS.ImageProcessUnSafe.ThresholdImage(TrisY, ClipValue, 0S)
        End If

        Dim CropRect As Rectangle
        ' Smoothing path: the crop rectangle found on the smoothed array is cut out and searched
        ' again, and the second rectangle, which is relative to the cut, is shifted by the first
        ' one's origin. A first rect at (40, 30) and a second at (5, 2) give a final origin of
        ' (45, 32) with the second rect's size.
        If (mFilterSize.Width > 1 Or mFilterSize.Height > 1) Then
            Dim SmoothArray(,) As Short = SybeRioCS.ImageProcessUnSafe.Smooth(TrisY, mFilterSize, Nothing, -1)
            Dim CropRectTemp As Rectangle = CommonFunctions.CalculateCropRect(SmoothArray, ClipValue)
            FriendFunctions.CropArrayShort(SmoothArray, CropRectTemp)
            Dim CropRectTemp2 As Rectangle = CommonFunctions.CalculateCropRect(SmoothArray, ClipValue)
            CropRect = New Rectangle(CropRectTemp2.Left + CropRectTemp.Left, CropRectTemp2.Y + CropRectTemp.Y, CropRectTemp2.Width, CropRectTemp2.Height)
        Else
            ' Without smoothing, an empty result or one wider or taller than the image falls back
            ' to the whole image, sized NbrCols - 1 by NbrRows - 1, so that Right and Bottom are
            ' the last valid column and row indices for the corner search.
            CropRect = CommonFunctions.CalculateCropRect(TrisY, ClipValue)
            If CropRect = Nothing Then
                CropRect = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
            End If
            If CropRect.Width > m.NbrCols - 1 Or CropRect.Height > m.NbrRows - 1 Then
                CropRect = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
            End If
        End If
        ' Kept for display as a dashed light-grey outline; PerformRegistration stores it as the
        ' last entry of mCornerPoints.
        mClipRectangle = New ROIRectangle(CropRect)
        Dim pen As Pen = New Pen(Color.LightGray)
        pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        pen.DashPattern = New Single() {5.0F, 2.0F}
        mClipRectangle.PenColor = pen

        ' Negative AdditionalClipping margins are applied to the corners here, while positive ones
        ' are applied later to the output image by AdditionalClipping.Apply.
        Dim CornerPoints As List(Of PointF) = FindCornersFromThresholdedImage(m, CropRect)
        ApplyNegativeAdditionalClipping(CornerPoints)
        Return CornerPoints

    End Function

    ''' <summary>
    ''' Same steps as the Short overload on a Single Y array, with no clamping and no
    ''' TrisScaleFactor division in the centre and absolute modes. The two-limit threshold is used
    ''' only when BrightSpotThreshold is positive and above ClipValue; a bright-spot limit at or
    ''' below the clip limit falls back to the single-limit call.
    ''' </summary>
    Private Function FindCorners(ByVal m As MeasurementLib.MeasurementF) As List(Of PointF)

        Dim TrisY(,) As Single = m.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY)
        Dim ClipValue As Single = 0
        Dim BrightSpotThreshold As Single = 0
        Select Case mCropMode
            Case CropModeEnum.PercentOfAverage
                Dim PixelCount As Integer = 0
                Dim PixelSum As Single
                PixelSum = SybeRioCS.UnSafe.GetPixelSum(TrisY, 0.0F, PixelCount)
                Dim AverageValue As Single = CSng(PixelSum / PixelCount)
                ClipValue = AverageValue * mClipThreshold / 100.0F
                BrightSpotThreshold = AverageValue * mBrightSpotCropThreshold / 100.0F
            Case CropModeEnum.PercentOfCenter
                Dim RedBoxCenter As New ROIRectangle(DistanceScaleType.Relative, 0.1F, 0.1F) With {.LocationDistanceScale = DistanceScaleType.Relative}
                RedBoxCenter.Center(m) = New PointF(0.5F, 0.5F)
                Dim Lv As Single = m.GetColor(RedBoxCenter).Lv
                Lv /= UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
                ClipValue = Lv * mClipThreshold / 100.0F
                BrightSpotThreshold = Lv * mBrightSpotCropThreshold / 100.0F
            Case CropModeEnum.PercentOfMax
                Dim MinValue As Single
                Dim MaxValue As Single
                Dim MinLoc As Point
                Dim MaxLoc As Point
                SybeRioCS.UnSafe.FindMinMaxInRegion(TrisY, New Size(3, 3), Nothing, MinValue, MaxValue, MinLoc, MaxLoc)
                ClipValue = MaxValue * mClipThreshold / 100.0F
                BrightSpotThreshold = MaxValue * mBrightSpotCropThreshold / 100.0F
            Case CropModeEnum.AbsoluteValue
                ClipValue = mClipThreshold / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
                BrightSpotThreshold = mBrightSpotCropThreshold / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        End Select

        If BrightSpotThreshold > 0 And ClipValue < BrightSpotThreshold Then
            SybeRioCS.ImageProcessUnSafe.ThresholdImage(TrisY, ClipValue, BrightSpotThreshold, 0.0F)
        Else
            SybeRioCS.ImageProcessUnSafe.ThresholdImage(TrisY, ClipValue, 0.0F)
        End If

        Dim CropRect As Rectangle
        If (mFilterSize.Width > 1 Or mFilterSize.Height > 1) Then
            Dim SmoothArray(,) As Single = SybeRioCS.ImageProcessUnSafe.Smooth(TrisY, mFilterSize, Nothing, -1.0F)
            Dim CropRectTemp As Rectangle = CommonFunctions.CalculateCropRect(SmoothArray, ClipValue)
            FriendFunctions.CropArraySingle(SmoothArray, CropRectTemp)
            Dim CropRectTemp2 As Rectangle = CommonFunctions.CalculateCropRect(SmoothArray, ClipValue)
            CropRect = New Rectangle(CropRectTemp2.Left + CropRectTemp.Left, CropRectTemp2.Y + CropRectTemp.Y, CropRectTemp2.Width, CropRectTemp2.Height)
        Else
            CropRect = CommonFunctions.CalculateCropRect(TrisY, ClipValue)
            If CropRect = Nothing Then
                CropRect = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
            End If
            If CropRect.Width > m.NbrCols - 1 Or CropRect.Height > m.NbrRows - 1 Then
                CropRect = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
            End If
        End If
        mClipRectangle = New ROIRectangle(CropRect)
        Dim pen As Pen = New Pen(Color.LightGray)
        pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        pen.DashPattern = New Single() {5.0F, 2.0F}
        mClipRectangle.PenColor = pen
        Dim CornerPoints As List(Of PointF) = FindCornersFromThresholdedImage(m, CropRect)
        ApplyNegativeAdditionalClipping(CornerPoints)
        Return CornerPoints

    End Function

    ''' <summary>
    ''' Moves corners outward by the size of each negative margin, assuming the order top-left,
    ''' top-right, bottom-right, bottom-left. With Left = -5, a top-left x of 100 becomes 95. With
    ''' Right = -5, a top-right x of 900 becomes 905, because that margin is subtracted. The method
    ''' returns without change when AdditionalClipping is Nothing, when no margin is negative, or
    ''' when there are not exactly four corners.
    ''' </summary>
    Private Sub ApplyNegativeAdditionalClipping(ByVal CornerPoints As List(Of PointF))
        If mAdditionalClipping Is Nothing Then
            Exit Sub
        End If
        If mAdditionalClipping.Left >= 0 And mAdditionalClipping.Top >= 0 And mAdditionalClipping.Right >= 0 And mAdditionalClipping.Bottom >= 0 Then
            Exit Sub
        End If
        If Not CornerPoints.Count = 4 Then
            Exit Sub
        End If
        If mAdditionalClipping.Left < 0 Then
            Dim x As Single = CornerPoints(0).X + mAdditionalClipping.Left
            Dim y As Single = CornerPoints(0).Y
            CornerPoints(0) = New PointF(x, y)
            x = CornerPoints(3).X + mAdditionalClipping.Left
            y = CornerPoints(3).Y
            CornerPoints(3) = New PointF(x, y)
        End If
        If mAdditionalClipping.Right < 0 Then
            Dim x As Single = CornerPoints(1).X - mAdditionalClipping.Right
            Dim y As Single = CornerPoints(1).Y
            CornerPoints(1) = New PointF(x, y)
            x = CornerPoints(2).X - mAdditionalClipping.Right
            y = CornerPoints(2).Y
            CornerPoints(2) = New PointF(x, y)
        End If
        ' Top is added to y and Bottom subtracted, so both negative margins move their edge away
        ' from the centre in an image whose rows grow downward.
        If mAdditionalClipping.Top < 0 Then
            Dim x As Single = CornerPoints(0).X
            Dim y As Single = CornerPoints(0).Y + mAdditionalClipping.Top
            CornerPoints(0) = New PointF(x, y)
            x = CornerPoints(1).X
            y = CornerPoints(1).Y + mAdditionalClipping.Top
            CornerPoints(1) = New PointF(x, y)
        End If
        If mAdditionalClipping.Bottom < 0 Then
            Dim x As Single = CornerPoints(2).X
            Dim y As Single = CornerPoints(2).Y - mAdditionalClipping.Bottom
            CornerPoints(2) = New PointF(x, y)
            x = CornerPoints(3).X
            y = CornerPoints(3).Y - mAdditionalClipping.Bottom
            CornerPoints(3) = New PointF(x, y)
        End If
    End Sub


    ''' <summary>
    ''' Registers with corners given in physical coordinates instead of searching for them.
    ''' PhysicalCorners must have exactly four entries, otherwise the input itself comes back. The Y
    ''' copy in mWork serves here only for PhysicalToPixelF, which turns each corner into input
    ''' pixel coordinates before the optional border step.
    ''' </summary>
    Public Function Execute(ByVal Measurement As MeasurementLib.Measurement, ByVal PhysicalCorners() As PointF) As MeasurementLib.Measurement

        If Measurement Is Nothing Then
            Return Nothing
        End If
        If PhysicalCorners.GetUpperBound(0) <> 3 Then
            Return Measurement
        End If
        ' mMeasurement must be set before PerformRegistration, whose MeasureDisplaySize and
        ' GetCornerListExpected read it.
        mMeasurement = Measurement
        If Not UseKnownDisplaySize Then
            mDisplaySize = Nothing
        End If
        Dim mWork As MeasurementLib.Measurement = Measurement.CloneBase
        Dim TrisY(Measurement.NbrCols - 1, Measurement.NbrRows - 1) As Short
        Array.Copy(Measurement.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY), TrisY, TrisY.Length)
        mWork.SetTristimulusArrays(Nothing, TrisY, Nothing, Measurement.TrisScaleFactor)
        mCornerPointList = New List(Of PointF)
        For i As Integer = 0 To 3
            Dim PixelLoc As PointF = mWork.PhysicalToPixelF(PhysicalCorners(i))
            mCornerPointList.Add(PixelLoc)
        Next
        ' At 10 percent, a corner at x 100 with CenterCol 500 moves to 100 + (100 - 500) * 0.1 =
        ' 60, so the quadrilateral grows by 10 percent about the image centre.
        If AddBorderPercentage > 0 Then
            Dim P3 As New PointF
            For i As Integer = 0 To mCornerPointList.Count - 1
                P3.X = mCornerPointList(i).X + (mCornerPointList(i).X - Measurement.CenterCol) * AddBorderPercentage / 100.0F
                P3.Y = mCornerPointList(i).Y + (mCornerPointList(i).Y - Measurement.CenterRow) * AddBorderPercentage / 100.0F
                mCornerPointList(i) = New PointF(P3.X, P3.Y)
            Next
        End If
        Return PerformRegistration(Measurement, CornerPoints:=mCornerPointList)

    End Function

    ''' <summary>
    ''' Registers with pixel corners from the caller, copied into a new mCornerPointList so later
    ''' changes to the caller's list do not alter the stored corners. There is no border step here.
    ''' Exactly four corners are needed; otherwise the input is returned.
    ''' </summary>
    Public Function Execute(ByVal Measurement As MeasurementLib.Measurement, ByVal CornerPointList As List(Of PointF)) As MeasurementLib.Measurement
        If Measurement Is Nothing Then
            Return Nothing
        End If
        If Not CornerPointList.Count = 4 Then
            Return Measurement
        End If
        mMeasurement = Measurement
        If Not UseKnownDisplaySize Then
            mDisplaySize = Nothing
        End If
        Dim mWork As MeasurementLib.Measurement = Measurement.CloneBase
        Dim TrisY(Measurement.NbrCols - 1, Measurement.NbrRows - 1) As Short
        Array.Copy(Measurement.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY), TrisY, TrisY.Length)
        mWork.SetTristimulusArrays(Nothing, TrisY, Nothing, Measurement.TrisScaleFactor)
        mCornerPointList = New List(Of PointF)
        For i As Integer = 0 To 3
            mCornerPointList.Add(New PointF(CornerPointList(i).X, CornerPointList(i).Y))
        Next
        Return PerformRegistration(Measurement, CornerPoints:=mCornerPointList)
    End Function

    ''' <summary>
    ''' Corner search for Single measurements. A ClipThreshold of zero or less returns the input
    ''' unchanged. The Y plane is copied into a fresh array for the work measurement so that
    ''' FindCorners thresholds the copy. The found corners go straight to PerformRegistration
    ''' without being stored in mCornerPointList and without the border step.
    ''' </summary>
    Public Function Execute(ByVal Measurement As MeasurementLib.MeasurementF) As MeasurementLib.MeasurementF

        If Measurement Is Nothing Then
            Return Nothing
        End If
        If mClipThreshold <= 0.0F Then
            Return Measurement
        End If
        mMeasurement = Measurement
        If Not UseKnownDisplaySize Then
            mDisplaySize = Nothing
        End If
        Dim mWork As MeasurementLib.MeasurementF = Measurement.CloneBase
        Dim TrisY(Measurement.NbrCols - 1, Measurement.NbrRows - 1) As Single
        Array.Copy(Measurement.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY), TrisY, TrisY.Length)
        mWork.SetTristimulusArrays(Nothing, TrisY, Nothing)
        Dim CornerPoints As List(Of PointF) = FindCorners(mWork)
        Return PerformRegistration(Measurement, CornerPoints)

    End Function

    ''' <summary>
    ''' Corner search for Short measurements; it hands over to the physical-corner overload whenever
    ''' mPhysicalCorners holds corners.
    ''' </summary>
    Public Function Execute(ByVal Measurement As MeasurementLib.Measurement) As MeasurementLib.Measurement


        If mPhysicalCorners IsNot Nothing Then
            Return Execute(Measurement, mPhysicalCorners)
        End If

        If Measurement Is Nothing Then
            Return Nothing
        End If
        If mClipThreshold <= 0.0F Then
            Return Measurement
        End If
        mMeasurement = Measurement
        If Not UseKnownDisplaySize Then
            mDisplaySize = Nothing
        End If
        Dim mWork As MeasurementLib.Measurement = Measurement.CloneBase
        Dim TrisY(Measurement.NbrCols - 1, Measurement.NbrRows - 1) As Short
        Array.Copy(Measurement.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY), TrisY, TrisY.Length)
        mWork.SetTristimulusArrays(Nothing, TrisY, Nothing, Measurement.TrisScaleFactor)
        ' FindCorners thresholds mWork's copy of Y and leaves Measurement untouched; the result is
        ' stored so CornerPointList reports it.
        mCornerPointList = FindCorners(mWork)

        ' The border step runs after ApplyNegativeAdditionalClipping inside FindCorners, so the
        ' percentage also scales those outward shifts.
        If AddBorderPercentage > 0 Then
            Dim P3 As New PointF
            For i As Integer = 0 To mCornerPointList.Count - 1
                P3.X = mCornerPointList(i).X + (mCornerPointList(i).X - Measurement.CenterCol) * AddBorderPercentage / 100.0F
                P3.Y = mCornerPointList(i).Y + (mCornerPointList(i).Y - Measurement.CenterRow) * AddBorderPercentage / 100.0F
                mCornerPointList(i) = New PointF(P3.X, P3.Y)
            Next
        End If
        Return PerformRegistration(Measurement, CornerPoints:=mCornerPointList)
    End Function

    ''' <summary>
    ''' Repeats the last registration on another measurement without searching for corners: the
    ''' stored mCropRect for the clip modes, or mCoeff with mImageSize for CorrectDistortion. An
    ''' Execute call must therefore have succeeded earlier in the same mode. If that state is
    ''' missing, a clone is returned instead. AdditionalClipping is applied to whichever result
    ''' comes back.
    ''' </summary>
    Public Function ApplyRegistration(ByVal m As MeasurementLib.MeasurementF) As MeasurementLib.MeasurementF

        If m Is Nothing Then
            Return Nothing
        End If
        Dim mRet As MeasurementLib.MeasurementF = Nothing
        Select Case mMode
            Case ModeEnum.ClipInside, ModeEnum.ClipOutside
                If mCropRect <> Nothing Then
                    mRet = m.CropOut(mCropRect)
                End If
            Case ModeEnum.CorrectDistortion
                If mCoeff IsNot Nothing Then
                    mRet = CorrectDistortion(m, mCoeff)
                End If
        End Select
        If mRet Is Nothing Then
            mRet = m.Clone
        End If
        If mAdditionalClipping IsNot Nothing Then
            mAdditionalClipping.Apply(mRet)
        End If
        Return mRet
    End Function

#End Region


#Region "Private Function"

    ''' <summary>
    ''' Where the four measured corners (top-left, top-right, bottom-right, bottom-left) go after
    ''' correction: the centres of the corner pixels of the output image, in full-resolution pixels
    ''' from its pixel (0, 0), as ImageProcessUnSafe.CorrectDistortion places output pixel (c, r) at
    ''' (c * BinLevelCol, r * BinLevelRow), so the display fills the image. Example: a 2048 x 1536
    ''' image, 2 x 2 binned (1024 x 768 pixels), gives (0, 0), (2046, 0), (2046, 1534), (0, 1534).
    ''' Nothing when no measurement has been given.
    ''' </summary>
    Private Function GetCornerListExpected(ByVal CornerListMeasured As List(Of PointF)) As List(Of PointF)
        If mMeasurement Is Nothing Then Return Nothing
        Dim BinCol As Single = mMeasurement.BinLevelCol
        Dim BinRow As Single = mMeasurement.BinLevelRow
        Dim Left As Single = 0.0F
        Dim Top As Single = 0.0F
        Dim Right As Single = Left + (mMeasurement.NbrCols - 1) * BinCol
        Dim Bottom As Single = Top + (mMeasurement.NbrRows - 1) * BinRow
        Dim CornerList As New List(Of PointF)
        CornerList.Add(New PointF(Left, Top))
        CornerList.Add(New PointF(Right, Top))
        CornerList.Add(New PointF(Right, Bottom))
        CornerList.Add(New PointF(Left, Bottom))
        Return CornerList
    End Function

    ''' <summary>
    ''' Builds overlay shapes for the corners, then returns Nothing unless there are exactly four.
    ''' Accepted corners update mDisplaySize and mRotationAngleDeg and drive the chosen mode.
    ''' Corners rejected by CornersFound give a clone of the input with only AdditionalClipping
    ''' applied.
    ''' </summary>
    Private Function PerformRegistration(ByVal m As MeasurementLib.Measurement, ByVal CornerPoints As List(Of PointF)) As MeasurementLib.Measurement

        'Make Sure the corners are added as ROI object, so that we can perform filtering on it.
        Dim iCornerCount As Integer = 0
        If CornerPoints IsNot Nothing Then
            iCornerCount = CornerPoints.Count
            ' ReDim with Count gives Count + 1 slots; the loop fills the first Count and the last
            ' holds the crop outline.
            ReDim mCornerPoints(CornerPoints.Count)
            For iIndex As Integer = 0 To CornerPoints.Count - 1
                ' Circles 11 pixels in size, drawn red with crosshairs and labelled 1 to 4 in
                ' corner order, so the overlay shows which corner is which.
                Dim ptroiCircle As SybeRio.ROICircle = New SybeRio.ROICircle(DistanceScaleType.Pixels, 11) With {.LocationDistanceScale = DistanceScaleType.Pixels}
                ptroiCircle.Center(m) = New PointF(CornerPoints(iIndex).X, CornerPoints(iIndex).Y)
                ptroiCircle.DrawCircleCrosshairs = True
                ptroiCircle.PenColor = Pens.Red
                ptroiCircle.Label = New SybeRio.ROILabel((iIndex + 1).ToString, Color.Red)
                mCornerPoints(iIndex) = DirectCast(ptroiCircle, SybeRio.RegionOfInterest)
            Next
            mCornerPoints(iCornerCount) = mClipRectangle

        End If


        If iCornerCount <> 4 Then
            Return Nothing
        End If
        If CornersFound(CornerPoints, m) Then
            ' A new display size is measured unless UseKnownDisplaySize is on and a size from an
            ' earlier registration is still held.
            If (Not UseKnownDisplaySize) OrElse (mDisplaySize = Nothing) Then
                mDisplaySize = MeasureDisplaySize(CornerPoints)
            End If
            Dim RotationAngle As Double = MeasureImageRotation(CornerPoints)
            mRotationAngleDeg = CSng(RotationAngle * 180 / Math.PI)
            Select Case mMode
                Case ModeEnum.ClipInside
                    ' Innermost left and right x and top and bottom y, rounded inward. Left x
                    ' values 10.2 and 11.7 with right x values 500.9 and 499.4 give Start 12,
                    ' Finish 499 and a width of 487.
                    Dim Start As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(0).X, CornerPoints(3).X)))
                    Dim Finish As Integer = CInt(Math.Floor(Math.Min(CornerPoints(1).X, CornerPoints(2).X)))
                    Dim Top As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(0).Y, CornerPoints(1).Y)))
                    Dim Bottom As Integer = CInt(Math.Floor(Math.Min(CornerPoints(2).Y, CornerPoints(3).Y)))
                    Dim CropRect As New Rectangle(Start, Top, Finish - Start, Bottom - Top)
                    m = m.CropOut(CropRect)
                    mCropRect = CropRect
                Case ModeEnum.ClipOutside
                    ' Each edge comes from the outermost corner on that side and is rounded
                    ' outward, so every corner lies inside the crop.
                    Dim Start As Integer = CInt(Math.Floor(Math.Min(CornerPoints(0).X, CornerPoints(3).X)))
                    Dim Top As Integer = CInt(Math.Floor(Math.Min(CornerPoints(0).Y, CornerPoints(1).Y)))
                    Dim Finish As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(1).X, CornerPoints(2).X)))
                    Dim Bottom As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(2).Y, CornerPoints(3).Y)))
                    Dim CropRect As New Rectangle(Start, Top, Finish - Start, Bottom - Top)
                    m = m.CropOut(CropRect)
                    mCropRect = CropRect
                Case ModeEnum.CorrectDistortion
                    ' The corrected image has the full-resolution size of the input.
                    mImageSize = New Size(CInt(m.NbrCols * m.BinLevelCol), CInt(m.NbrRows * m.BinLevelRow))
                    ' Corners go into full-resolution pixels relative to the image centre,
                    ' matching the offset -Center * BinLevel that CorrectDistortion passes on. A
                    ' corner at column 100 with CenterCol 512 and bin 2 becomes x = -824. A
                    ' separate list keeps mCornerPointList in input pixel coordinates.
                    Dim CirclePoints As New List(Of PointF)
                    For i As Integer = 0 To 3
                        Dim x As Single = (CornerPoints(i).X - m.CenterCol) * m.BinLevelCol
                        Dim y As Single = (CornerPoints(i).Y - m.CenterRow) * m.BinLevelRow
                        CirclePoints.Add(New PointF(x, y))
                    Next
                    ' The coefficients are stored before use so ApplyRegistration can apply the
                    ' same correction later.
                    mCoeff = GetDistortionCoefficients(CirclePoints)
                    m = CorrectDistortion(m, mCoeff)
            End Select
            If mAdditionalClipping IsNot Nothing Then
                mAdditionalClipping.Apply(m)
            End If
        Else
            m = m.Clone
            If mAdditionalClipping IsNot Nothing Then
                mAdditionalClipping.Apply(m)
            End If
        End If
        Return m

    End Function

    ''' <summary>
    ''' Same flow as the Measurement overload for Single measurements. In CorrectDistortion mode,
    ''' the corner list is rewritten in place to centre-relative full-resolution coordinates, so the
    ''' caller's list itself changes.
    ''' </summary>
    Private Function PerformRegistration(ByVal m As MeasurementLib.MeasurementF, ByVal CornerPoints As List(Of PointF)) As MeasurementLib.MeasurementF
        Dim iCornerCount As Integer = 0
        If CornerPoints IsNot Nothing Then
            iCornerCount = CornerPoints.Count
            ReDim mCornerPoints(CornerPoints.Count)
            For iIndex As Integer = 0 To CornerPoints.Count - 1
                Dim ptroiCircle As SybeRio.ROICircle = New SybeRio.ROICircle(DistanceScaleType.Pixels, 11) With {.LocationDistanceScale = DistanceScaleType.Pixels}
                ptroiCircle.Center(m) = New PointF(CornerPoints(iIndex).X, CornerPoints(iIndex).Y)
                ptroiCircle.DrawCircleCrosshairs = True
                ptroiCircle.PenColor = Pens.Red
                ptroiCircle.Label = New SybeRio.ROILabel((iIndex + 1).ToString, Color.Red)
                mCornerPoints(iIndex) = DirectCast(ptroiCircle, SybeRio.RegionOfInterest)
            Next
            mCornerPoints(iCornerCount) = mClipRectangle
        End If
        If iCornerCount <> 4 Then
            Return Nothing
        End If
        If CornersFound(CornerPoints, m) Then
            If (Not UseKnownDisplaySize) OrElse (mDisplaySize = Nothing) Then
                mDisplaySize = MeasureDisplaySize(CornerPoints)
            End If
            Dim RotationAngle As Double = MeasureImageRotation(CornerPoints)
            mRotationAngleDeg = CSng(RotationAngle * 180 / Math.PI)
            Select Case mMode
                Case ModeEnum.ClipInside
                    Dim Start As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(0).X, CornerPoints(3).X)))
                    Dim Finish As Integer = CInt(Math.Floor(Math.Min(CornerPoints(1).X, CornerPoints(2).X)))
                    Dim Top As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(0).Y, CornerPoints(1).Y)))
                    Dim Bottom As Integer = CInt(Math.Floor(Math.Min(CornerPoints(2).Y, CornerPoints(3).Y)))
                    Dim CropRect As New Rectangle(Start, Top, Finish - Start, Bottom - Top)
                    m = m.CropOut(CropRect)
                    mCropRect = CropRect
                Case ModeEnum.ClipOutside
                    Dim Start As Integer = CInt(Math.Floor(Math.Min(CornerPoints(0).X, CornerPoints(3).X)))
                    Dim Top As Integer = CInt(Math.Floor(Math.Min(CornerPoints(0).Y, CornerPoints(1).Y)))
                    Dim Finish As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(1).X, CornerPoints(2).X)))
                    Dim Bottom As Integer = CInt(Math.Ceiling(Math.Max(CornerPoints(2).Y, CornerPoints(3).Y)))
                    Dim CropRect As New Rectangle(Start, Top, Finish - Start, Bottom - Top)
                    m = m.CropOut(CropRect)
                    mCropRect = CropRect
                Case ModeEnum.CorrectDistortion
                    mImageSize = New Size(CInt(m.NbrCols * m.BinLevelCol), CInt(m.NbrRows * m.BinLevelRow))
                    For i As Integer = 0 To 3
                        Dim x As Single = (CornerPoints(i).X - m.CenterCol) * m.BinLevelCol
                        Dim y As Single = (CornerPoints(i).Y - m.CenterRow) * m.BinLevelRow
                        CornerPoints(i) = New PointF(x, y)
                    Next
                    mCoeff = GetDistortionCoefficients(CornerPoints)
                    m = CorrectDistortion(m, mCoeff)
            End Select
            If mAdditionalClipping IsNot Nothing Then
                mAdditionalClipping.Apply(m)
            End If
        Else
            m = m.Clone
            If mAdditionalClipping IsNot Nothing Then
                mAdditionalClipping.Apply(m)
            End If
        End If
        Return m
    End Function


    ''' <summary>
    ''' Resamples through the Single path: the measurement is wrapped as MeasurementF, corrected by
    ''' ImageProcess.CorrectDistortion, and converted back with a 0 argument. Coefficient arrays
    ''' that do not hold exactly 16 values return the input unchanged. Output size is mImageSize
    ''' divided by the bin level, so PerformRegistration must have set mImageSize first: 2048 x 1536
    ''' at bin 2 gives 1024 x 768.
    ''' </summary>
    Private Function CorrectDistortion(ByVal m As MeasurementLib.Measurement, ByVal Coeff() As Double) As MeasurementLib.Measurement
        If Coeff.GetUpperBound(0) <> 15 Then
            Return m
        End If


        Dim p As MeasurementLib.MeasurementF = Nothing
        Dim iNbrCols As Integer
        Dim iNbrRows As Integer
        Dim szPixelSize As Size
        Dim ptOffset As Point
        iNbrCols = CInt(Me.mImageSize.Width / m.BinLevelCol)
        iNbrRows = CInt(Me.mImageSize.Height / m.BinLevelRow)
        szPixelSize = New Size(CInt(m.BinLevelCol), CInt(m.BinLevelRow))
        ' The offset starts as minus the centre in binned pixels and is scaled to full resolution
        ' below: CenterCol 512 at bin 2 gives -1024, the frame the measured corners were expressed
        ' in.
        ptOffset = New Point(-m.CenterCol, -m.CenterRow)

        ' Make the Size in terms of the Pixel resolution, so we can use Bin Level to calculate the Effective Bounds.
        ptOffset.X = ptOffset.X * szPixelSize.Width
        ptOffset.Y = ptOffset.Y * szPixelSize.Height

        p = ImageProcess.CorrectDistortion(New MeasurementLib.MeasurementF(m), Coeff, ptOffset, szPixelSize, iNbrCols, iNbrRows)

        ' With a measured display size, the output scale factors spread it over the new pixel
        ' grid: a width of 400 over 1024 columns gives 0.390625 per column. An empty or
        ' non-positive size leaves the factors untouched.
        If mDisplaySize <> Nothing Then
            If mDisplaySize.Height > 0.0F And mDisplaySize.Width > 0.0F Then
                p.ScaleFactorCol = mDisplaySize.Width / p.NbrCols
                p.ScaleFactorRow = mDisplaySize.Height / p.NbrRows
            End If
        End If

        Return New MeasurementLib.Measurement(p, 0.0F)
    End Function

    ''' <summary>
    ''' Same as the Measurement overload, without the conversion round trip.
    ''' </summary>
    Private Function CorrectDistortion(ByVal m As MeasurementLib.MeasurementF, ByVal Coeff() As Double) As MeasurementLib.MeasurementF
        If Coeff.GetUpperBound(0) <> 15 Then
            Return m
        End If

        Dim p As MeasurementLib.MeasurementF = Nothing
        Dim iNbrCols As Integer
        Dim iNbrRows As Integer
        Dim szPixelSize As Size
        Dim ptOffset As Point
        iNbrCols = CInt(Me.mImageSize.Width / m.BinLevelCol)
        iNbrRows = CInt(Me.mImageSize.Height / m.BinLevelRow)
        szPixelSize = New Size(CInt(m.BinLevelCol), CInt(m.BinLevelRow))
        ptOffset = New Point(-m.CenterCol, -m.CenterRow)

        ' Make the Size in terms of the Pixel resolution, so we can use Bin Level to calculate the Effective Bounds.
        ptOffset.X = ptOffset.X * szPixelSize.Width
        ptOffset.Y = ptOffset.Y * szPixelSize.Height

        p = ImageProcess.CorrectDistortion(m, Coeff, ptOffset, szPixelSize, iNbrCols, iNbrRows)

        If mDisplaySize <> Nothing Then
            If mDisplaySize.Height > 0.0F And mDisplaySize.Width > 0.0F Then
                p.ScaleFactorCol = mDisplaySize.Width / p.NbrCols
                p.ScaleFactorRow = mDisplaySize.Height / p.NbrRows
            End If
        End If

        Return p
    End Function

    ''' <summary>
    ''' Returns four corners of the nonzero region in the order top-left, top-right, bottom-right,
    ''' bottom-left, one from a window at each corner of cropRect. A window grows until it holds a
    ''' nonzero pixel with a nonzero neighbour. Within the final window, the qualifying pixel
    ''' farthest from the crop centre wins. A corner without such a pixel falls back to the matching
    ''' crop rectangle corner.
    ''' </summary>
    Private Function FindCornersFromThresholdedImage(ByVal m As MeasurementLib.Measurement, ByVal cropRect As Rectangle) As List(Of PointF)

        Dim TrisY(,) As Short = m.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY)

        Dim Corners As New List(Of PointF)

        Dim ptMid As New PointF((cropRect.Left + cropRect.Right) / 2.0F, (cropRect.Top + cropRect.Bottom) / 2.0F)

        ' The Corners are Calculated by starting with a small rectangle in each corner of the
        ' CropRectangle and working it toward the center until the first Non-Zero ImgArr value 
        ' is found then picking the Non-Zero value that is furthest from the Center location.
        ' If the Image is circular, then this algorithm also find the edges of the circle and 
        ' measures the diameter of the circle (circle bounding box).
        '
        ' The size of the small corner rectangle is controlled by the following SearchAreaFactor.
        ' So if set to 5 the small corner rectangle is 5 percent of the width and height of
        ' the crop rectangle

        Dim SearchAreaFactor As Single
        For iCorner As Integer = 1 To 4
            SearchAreaFactor = mCornerSearchAreaFactor
            Dim CornerMinRect As Rectangle
            ' From the default 5, the factor steps through 10, 15 and so on up to 50. If
            ' CornerSearchAreaFactor starts above 50, the loop never runs and CornerMinRect stays
            ' the empty rectangle at (0, 0), so only pixel (0, 0) is examined below.
            While SearchAreaFactor <= 50

                ' Define rectangles for corners
                Dim WidthDelta As Integer = CInt((cropRect.Width - 1) * SearchAreaFactor / 100.0F)
                Dim HeightDelta As Integer = CInt((cropRect.Height - 1) * SearchAreaFactor / 100.0F)
                ' A crop width of 1001 at factor 5 gives WidthDelta CInt(1000 * 0.05) = 50. The
                ' scans run To Right inclusively, so the window covers 51 columns, and windows 2
                ' and 3 end exactly on cropRect.Right and Bottom.
                Select Case iCorner
                    Case 1
                        CornerMinRect = New Rectangle(cropRect.Left, cropRect.Top, WidthDelta, HeightDelta)
                    Case 2
                        CornerMinRect = New Rectangle((cropRect.Right - WidthDelta), cropRect.Top, WidthDelta, HeightDelta)
                    Case 3
                        CornerMinRect = New Rectangle((cropRect.Right - WidthDelta), (cropRect.Bottom - HeightDelta), WidthDelta, HeightDelta)
                    Case 4
                        CornerMinRect = New Rectangle(cropRect.Left, (cropRect.Bottom - HeightDelta), WidthDelta, HeightDelta)
                End Select

                ' Find an Edge Point within the corner rectangle
                Dim EdgeFound As Boolean = False
                ' TrisY is indexed column first, as the arrays are dimensioned (NbrCols, NbrRows).
                ' One qualifying pixel is enough to stop growing the window, so GoTo leaves both
                ' loops at once.
                For y As Integer = CornerMinRect.Top To CornerMinRect.Bottom
                    For x As Integer = CornerMinRect.Left To (CornerMinRect.Right)
                        If TrisY(x, y) > 0 Then
                            If Not IsIsolatedPixel(TrisY, x, y) Then
                                EdgeFound = True
                                GoTo BreakOut
                            End If
                        End If
                    Next
                Next

BreakOut:       ' This is the point to break out to when a non-zero value has been found.
                ' If none non-zero value is found break out of the loop so we can extend
                ' the corner rectangle search area.
                If EdgeFound Then
                    Exit While
                End If
                SearchAreaFactor += 5.0F
            End While

            ' Now Find the pixel furthest from the center and use that as the Corner point
            Dim ptCorner As New PointF
            ' Squared distances are compared to avoid a square root, and -1 lets the first
            ' qualifying pixel win. With the centre at (500, 400), pixel (10, 12) scores 390644
            ' and (12, 10) scores 390244, so (10, 12) is kept.
            Dim maxDistance As Double = -1
            Dim bEdgeFound As Boolean = False
            For y As Integer = CornerMinRect.Top To CornerMinRect.Bottom
                Dim ydistance As Double = y - ptMid.Y
                Dim ySquared As Double = (ydistance) * (ydistance)
                For x As Integer = CornerMinRect.Left To CornerMinRect.Right
                    If TrisY(x, y) > 0 Then
                        Dim xdistance As Double = (x - ptMid.X)
                        Dim distance As Double = (xdistance * xdistance) + ySquared
                        If distance > maxDistance Then
                            If Not IsIsolatedPixel(TrisY, x, y) Then
                                maxDistance = distance
                                ptCorner = New PointF(x, y)
                                bEdgeFound = True
                            End If
                        End If
                    End If
                Next
            Next

            ' No qualifying pixel even in the largest window: the crop corner is used. When the
            ' crop rectangle was the whole image and all four corners fall back, CornersFound
            ' rejects the set.
            If Not bEdgeFound Then
                Select Case iCorner
                    Case 1
                        ptCorner = New PointF(cropRect.Left, cropRect.Top)
                    Case 2
                        ptCorner = New PointF(cropRect.Right, cropRect.Top)
                    Case 3
                        ptCorner = New PointF(cropRect.Right, cropRect.Bottom)
                    Case 4
                        ptCorner = New PointF(cropRect.Left, cropRect.Bottom)
                End Select
            End If

            Corners.Add(ptCorner)
        Next
        Return Corners
    End Function

    ''' <summary>
    ''' Same search as the Short overload, on a Single array.
    ''' </summary>
    Private Function FindCornersFromThresholdedImage(ByVal m As MeasurementLib.MeasurementF, ByVal cropRect As Rectangle) As List(Of PointF)

        Dim TrisY(,) As Single = m.GetTristimulusArray(MeasurementLib.MeasurementBase.TristimlusType.TrisY)

        Dim Corners As New List(Of PointF)

        Dim ptMid As New PointF((cropRect.Left + cropRect.Right) / 2.0F, (cropRect.Top + cropRect.Bottom) / 2.0F)

        ' The Corners are Calculated by starting with a small rectangle in each corner of the
        ' CropRectangle and working it toward the center until the first Non-Zero ImgArr value 
        ' is found then picking the Non-Zero value that is furthest from the Center location.
        ' If the Image is circular, then this algorithm also find the edges of the circle and 
        ' measures the diameter of the circle (circle bounding box).
        '
        ' The size of the small corner rectangle is controlled by the following SearchAreaFactor.
        ' So if set to 5 the small corner rectangle is 5 percent of the width and height of
        ' the crop rectangle

        Dim SearchAreaFactor As Single
        For iCorner As Integer = 1 To 4
            SearchAreaFactor = mCornerSearchAreaFactor
            Dim CornerMinRect As Rectangle
            While SearchAreaFactor <= 50

                ' Define rectangles for corners
                Dim WidthDelta As Integer = CInt((cropRect.Width - 1) * SearchAreaFactor / 100.0F)
                Dim HeightDelta As Integer = CInt((cropRect.Height - 1) * SearchAreaFactor / 100.0F)
                Select Case iCorner
                    Case 1
                        CornerMinRect = New Rectangle(cropRect.Left, cropRect.Top, WidthDelta, HeightDelta)
                    Case 2
                        CornerMinRect = New Rectangle((cropRect.Right - WidthDelta), cropRect.Top, WidthDelta, HeightDelta)
                    Case 3
                        CornerMinRect = New Rectangle((cropRect.Right - WidthDelta), (cropRect.Bottom - HeightDelta), WidthDelta, HeightDelta)
                    Case 4
                        CornerMinRect = New Rectangle(cropRect.Left, (cropRect.Bottom - HeightDelta), WidthDelta, HeightDelta)
                End Select

                ' Find an Edge Point within the corner rectangle
                Dim EdgeFound As Boolean = False
                For y As Integer = CornerMinRect.Top To CornerMinRect.Bottom
                    For x As Integer = CornerMinRect.Left To (CornerMinRect.Right)
                        If TrisY(x, y) > 0 Then
                            If Not IsIsolatedPixel(TrisY, x, y) Then
                                EdgeFound = True
                                GoTo BreakOut
                            End If
                        End If
                    Next
                Next

BreakOut:       ' This is the point to break out to when a non-zero value has been found.
                ' If none non-zero value is found break out of the loop so we can extend
                ' the corner rectangle search area.
                If EdgeFound Then
                    Exit While
                End If
                SearchAreaFactor += 5.0F
            End While

            ' Now Find the pixel furthest from the center and use that as the Corner point
            Dim ptCorner As New PointF
            Dim maxDistance As Double = -1
            Dim bEdgeFound As Boolean = False
            For y As Integer = CornerMinRect.Top To CornerMinRect.Bottom
                Dim ydistance As Double = y - ptMid.Y
                Dim ySquared As Double = (ydistance) * (ydistance)
                For x As Integer = CornerMinRect.Left To CornerMinRect.Right
                    If TrisY(x, y) > 0 Then
                        Dim xdistance As Double = (x - ptMid.X)
                        Dim distance As Double = (xdistance * xdistance) + ySquared
                        If distance > maxDistance Then
                            If Not IsIsolatedPixel(TrisY, x, y) Then
                                maxDistance = distance
                                ptCorner = New PointF(x, y)
                                bEdgeFound = True
                            End If
                        End If
                    End If
                Next
            Next

            If Not bEdgeFound Then
                Select Case iCorner
                    Case 1
                        ptCorner = New PointF(cropRect.Left, cropRect.Top)
                    Case 2
                        ptCorner = New PointF(cropRect.Right, cropRect.Top)
                    Case 3
                        ptCorner = New PointF(cropRect.Right, cropRect.Bottom)
                    Case 4
                        ptCorner = New PointF(cropRect.Left, cropRect.Bottom)
                End Select
            End If

            Corners.Add(ptCorner)
        Next
        Return Corners


    End Function

    ''' <summary>
    ''' True when every neighbour in the 3 x 3 block around (col, row) is zero, the pixel itself
    ''' excluded. The block is clipped at the array edges, so a pixel at (0, 0) is checked against
    ''' three neighbours only. The corner search uses it to skip lone nonzero pixels left after
    ''' thresholding.
    ''' </summary>
    Private Function IsIsolatedPixel(ByVal ImgArr(,) As Short, ByVal col As Integer, ByVal row As Integer) As Boolean
        Dim sCol As Integer = System.Math.Max(col - 1, 0)
        Dim eCol As Integer = System.Math.Min(col + 1, ImgArr.GetUpperBound(0))

        Dim sRow As Integer = System.Math.Max(row - 1, 0)
        Dim eRow As Integer = System.Math.Min(row + 1, ImgArr.GetUpperBound(1))

        For y As Integer = sRow To eRow
            For x As Integer = sCol To eCol
                If x = col And y = row Then
                    Continue For
                End If
                If ImgArr(x, y) <> 0 Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Single version of the neighbour check above.
    ''' </summary>
    Private Function IsIsolatedPixel(ByVal ImgArr(,) As Single, ByVal col As Integer, ByVal row As Integer) As Boolean
        Dim sCol As Integer = System.Math.Max(col - 1, 0)
        Dim eCol As Integer = System.Math.Min(col + 1, ImgArr.GetUpperBound(0))

        Dim sRow As Integer = System.Math.Max(row - 1, 0)
        Dim eRow As Integer = System.Math.Min(row + 1, ImgArr.GetUpperBound(1))

        For y As Integer = sRow To eRow
            For x As Integer = sCol To eCol
                If x = col And y = row Then
                    Continue For
                End If
                If ImgArr(x, y) <> 0.0F Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Width is the mean of the top and bottom sides and height the mean of the left and right
    ''' sides, each scaled by the input's ScaleFactorCol or ScaleFactorRow. Top 1000 and bottom 1002
    ''' pixels at 0.25 per column give a width of 250.25. Returns an empty SizeF for Nothing or a
    ''' count other than four.
    ''' </summary>
    Private Function MeasureDisplaySize(ByVal CornerList As List(Of PointF)) As SizeF
        Dim sz As New SizeF

        If CornerList Is Nothing Then
            Return sz
        End If

        If CornerList.Count <> 4 Then
            Return sz

        End If
        Dim sxDouble As Double = (DistanceBetween2Points(CornerList(0), CornerList(1)) + DistanceBetween2Points(CornerList(2), CornerList(3))) / 2.0
        Dim syDouble As Double = (DistanceBetween2Points(CornerList(0), CornerList(3)) + DistanceBetween2Points(CornerList(1), CornerList(2))) / 2.0
        sxDouble *= mMeasurement.ScaleFactorCol
        syDouble *= mMeasurement.ScaleFactorRow
        Dim szRet As New SizeF(CSng(sxDouble), CSng(syDouble))
        Return szRet

    End Function

    ''' <summary>
    ''' Straight-line distance computed in Double, in pixels for the corner lists passed here.
    ''' </summary>
    Private Function DistanceBetween2Points(ByVal P1 As PointF, ByVal P2 As PointF) As Double
        Return Math.Sqrt(Math.Pow(CDbl(P2.X - P1.X), 2) + Math.Pow(CDbl(P2.Y - P1.Y), 2))
    End Function

    ''' <summary>
    ''' Each term is the tilt of one side in radians, arranged so that a rectangle turned by a small
    ''' angle gives four equal terms of the same sign, even though rows grow downward. A top-right
    ''' corner 10 pixels higher than the top-left over 1000 pixels gives about 0.01 for the top
    ''' side. A mean of 0.01 rad becomes about 0.573 degrees. Returns 0 for Nothing or not four
    ''' corners.
    ''' </summary>
    Private Function MeasureImageRotation(ByVal CornerList As List(Of PointF)) As Double

        If CornerList Is Nothing Then
            Return 0.0
        End If

        If CornerList.Count <> 4 Then
            Return 0.0
        End If

        Dim P1 As PointF = CornerList(0)
        Dim P2 As PointF = CornerList(1)
        Dim P3 As PointF = CornerList(2)
        Dim P4 As PointF = CornerList(3)

        ' Determine rotation angle of each side of the image
        Dim Top As Double = Math.Atan2(P1.Y - P2.Y, P2.X - P1.X)
        ' For the vertical sides, the x difference goes first in Atan2, giving the side's
        ' deviation from vertical rather than its angle from horizontal.
        Dim Right As Double = Math.Atan2(P3.X - P2.X, P3.Y - P2.Y)
        Dim Bottom As Double = Math.Atan2(P4.Y - P3.Y, P3.X - P4.X)
        Dim Left As Double = Math.Atan2(P4.X - P1.X, P4.Y - P1.Y)

        ' Return the average angle
        Return (Top + Right + Bottom + Left) / 4.0

    End Function

    ''' <summary>
    ''' Rejects corner sets that cannot describe a display: Nothing or not four points, all four at
    ''' the origin, any two equal, or each corner exactly on the matching image corner. The last
    ''' case is what the search yields when the crop rectangle fell back to the whole image and no
    ''' window found anything. Equal corners would also give two equal rows in the matrix
    ''' GetDistortionCoefficients inverts.
    ''' </summary>
    Private Function CornersFound(ByVal CornerPoints As List(Of PointF), ByVal m As MeasurementLib.MeasurementBase) As Boolean

        ' List must be for 4 corners
        If CornerPoints Is Nothing Then
            Return False
        End If
        If CornerPoints.Count <> 4 Then
            Return False
        End If

        ' Verify at least one corner found
        Dim EmptyPoint As New PointF(0.0F, 0.0F)
        Dim bAllEmpty As Boolean = True
        For Each pt As PointF In CornerPoints
            If pt <> EmptyPoint Then
                bAllEmpty = False
                Exit For
            End If
        Next
        If bAllEmpty Then
            Return False
        End If

        ' Verify no two corners are the same
        For i As Integer = 0 To CornerPoints.Count - 1
            For j As Integer = i + 1 To CornerPoints.Count - 1
                If CornerPoints(i) = CornerPoints(j) Then
                    Return False
                End If
            Next
        Next

        ' Verify at least one corner is expected.  If class is being execute
        ' on an image file before it has been converted to a measurement, the
        ' number of Cols and Rows maybe 0.
        Dim bAllUnexpected As Boolean = True
        ' The loop stops at the first corner that differs from its image corner, so one differing
        ' corner is enough to accept the set.
        For i As Integer = 0 To 3
            Select Case i
                Case 0
                    If CornerPoints(i) <> New PointF(0, 0) Then
                        bAllUnexpected = False
                        Exit For
                    End If

                Case 1
                    If CornerPoints(i) <> New PointF(m.NbrCols - 1, 0) Then
                        bAllUnexpected = False
                        Exit For
                    End If

                Case 2
                    If CornerPoints(i) <> New PointF(m.NbrCols - 1, m.NbrRows - 1) Then
                        bAllUnexpected = False
                        Exit For
                    End If

                Case 3
                    If CornerPoints(i) <> New PointF(0, m.NbrRows - 1) Then
                        bAllUnexpected = False
                        Exit For
                    End If

            End Select
        Next
        If bAllUnexpected Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fits bilinear maps u = a*X + b*Y + c*X*Y + d by solving 4 x 4 systems through a matrix
    ''' inverse. Coefficients 0 to 3 give measured x and 4 to 7 measured y from expected corners; 8
    ''' to 11 and 12 to 15 give expected x and y from measured corners. Each group runs X, Y, X*Y,
    ''' constant. With measured equal to expected, the x groups are (1, 0, 0, 0) and the y groups
    ''' (0, 1, 0, 0). The 16 values match the bound CorrectDistortion checks.
    ''' </summary>
    Private Function GetDistortionCoefficients(ByVal CornerListMeasured As List(Of PointF)) As Double()

        If CornerListMeasured Is Nothing Then
            Return Nothing
        End If
        If CornerListMeasured.Count <> 4 Then
            Return Nothing
        End If

        ' Get the Expected Corners List
        Dim Expected As List(Of PointF) = GetCornerListExpected(CornerListMeasured)
        If Expected Is Nothing Then
            Return Nothing
        End If
        If Expected.Count <> 4 Then
            Return Nothing
        End If

        ' Calculate the coefficients mapping expected to measured corners
        Dim XAry(3, 3) As Double
        For iIndex As Integer = 0 To 3
            XAry(iIndex, 0) = Expected(Index:=iIndex).X
            XAry(iIndex, 1) = Expected(Index:=iIndex).Y
            XAry(iIndex, 2) = Expected(Index:=iIndex).X * Expected(Index:=iIndex).Y
            XAry(iIndex, 3) = 1.0
        Next
        Dim XMat As SybeRio.RiMatrix = New SybeRio.RiMatrix(XAry)
        Dim InvXMat As SybeRio.RiMatrix = XMat.Inverse
        Dim ResultMat As New Vector(4)
        Dim ColVec As New Vector(4)
        For iIndex As Integer = 0 To 3
            ResultMat.C(iIndex) = CornerListMeasured(iIndex).X
            ColVec.C(iIndex) = CornerListMeasured(iIndex).Y
        Next

        Dim SourceColVector As Vector = InvXMat * ResultMat
        Dim SourceRowVector As Vector = InvXMat * ColVec

        ' Fill Coeff Array with source col and row coefficients
        Dim Coeff(15) As Double
        For i As Integer = 0 To 3
            Coeff(i) = SourceColVector.C(i)
            Coeff(i + 4) = SourceRowVector.C(i)
        Next


        ' Calculate the coefficients mapping measured to expected corners
        For i As Integer = 0 To 3
            XAry(i, 0) = CornerListMeasured(i).X
            XAry(i, 1) = CornerListMeasured(i).Y
            XAry(i, 2) = CornerListMeasured(i).X * CornerListMeasured(i).Y
            XAry(i, 3) = 1.0
        Next

        ' XAry was refilled with measured corners, so a new matrix is built and inverted for the
        ' reverse map.
        XMat = New SybeRio.RiMatrix(XAry)
        InvXMat = XMat.Inverse
        ResultMat = New Vector(4)
        ColVec = New Vector(4)
        For i As Integer = 0 To 3
            ResultMat.C(i) = Expected(Index:=i).X
            ColVec.C(i) = Expected(Index:=i).Y
        Next
        SourceColVector = InvXMat * ResultMat
        SourceRowVector = InvXMat * ColVec


        For i As Integer = 0 To 3
            Coeff(i + 8) = SourceColVector.C(i)
            Coeff(i + 12) = SourceRowVector.C(i)
        Next

        Return Coeff
    End Function

#End Region

End Class
