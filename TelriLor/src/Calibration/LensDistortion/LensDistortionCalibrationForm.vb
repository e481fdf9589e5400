#Region " Imports "

Imports SybeRio
Imports RadiantCamera30

#End Region

Namespace Calibration.LensDistortion

Partial Class LensDistortionCalibrationForm
    Inherits System.Windows.Forms.Form

#Region " Private Variables "

    Private mMeasurementSetup As MeasurementSetup
    Private mMeasurement As Measurement
    Private mColorFilter As Integer ' filters to display
    Private mXmin As Single
    Private mYmin As Single
    Private mXmax As Single
    Private mYmax As Single
    Private mDistCoefs(,) As LensDistortionManager.DistortionCoefficients
    Private mNumberDots As Point
    Private FirstFilter As Integer
    Private riImagesF() As RiImageF
    Private mLensDistortionID As Integer
    Private mDefectArray As List(Of SybeRioCS.Defect)
    Private mExtrapolated As Boolean 'track whether or not the latest dot coordinates were extrapolated

#End Region

#Region " Constructors "

    ''' <summary>
    ''' DPIFix runs only after mMeasurementSetup is stored. If it fails, L24 is reported and the
    ''' form is still created.
    ''' </summary>
    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try

            'set the global measurement selup object to the constructor passed object
            mMeasurementSetup = MeasurementSetup

            'scale the screen
            DPIFix()

        Catch

            ' Each method reports its own code so that an error report points to one place. Keep
            ' the codes unique when adding methods.
            ReportProgramErrorCode("L24")

        End Try

    End Sub

#End Region

#Region " Closing Procedures "

    ''' <summary>
    ''' The camera belongs to the MeasurementSetup passed to the constructor, so after this form
    ''' closes that setup holds a disposed camera.
    ''' </summary>
    Private Sub LensDistortionCalibrationForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            'close down the camera
            mMeasurementSetup.Sensor.Camera.Dispose()

        Catch

            ReportProgramErrorCode("L25")

        End Try

    End Sub

#End Region

#Region " Loading and Displaying "

    ''' <summary>
    ''' All three steps share one Try, so a failure while translating also leaves FirstFilter at 0
    ''' and the defect maps unloaded.
    ''' </summary>
    Private Sub LensDistortionCalibrationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Translate the controls on this panel
            TranslateControls(Me)

            'set the selected racal filter to be the first one
            FirstFilter = mMeasurementSetup.Sensor.Filters.FirstFilter

            'load any defect maps
            mMeasurementSetup.Sensor.LoadDefectMaps()

        Catch

            ReportProgramErrorCode("L26")

        End Try

    End Sub

    ''' <summary>
    ''' This depends on FirstFilter being set in Load, because the returned images are indexed by
    ''' that filter value. Each call replaces mMeasurement.
    ''' </summary>
    Private Sub DisplayUncorrectedMeasurement()

        Try

            'set the capture rectangle
            Dim Rect As Rectangle = mMeasurementSetup.Sensor.Camera.SetCaptureRectangle()

            'get the image from the sensor
            Dim riImageF As RiImageF = (mMeasurementSetup.Sensor.Camera.GetImagesAsRiImageFs(mMeasurementSetup.Filters, FirstFilter, mMeasurementSetup.Sensor.Filters))(FirstFilter)

            'store the measurement
            mMeasurement = MeasurementFromImage(riImageF)

            'add the measurement to the bitmapctl1
            Me.RiBitmapCtl1.Measurement = mMeasurement

        Catch

            ReportProgramErrorCode("L27")

        End Try

    End Sub

#End Region

#Region " Image Capture and Aligning "

    Private Sub GetImage()

        Try
            ' An image through the setup's first filter (the camera's green filter when it takes
            ' none), exposed as the setup says or, without an exposure, to 90% of saturation.
            Dim first As Integer = If(FirstFilter >= 0, FirstFilter, CameraInformationCls.GetInstance.GreenFilterPosition)
            Dim one As MeasurementSetup = mMeasurementSetup.Clone
            one.NumFilters = first + 1
            one.CaptureFilter(first) = True
            one.NDFilterPosition(first) = mMeasurementSetup.NDFilterPosition(first)
            If mMeasurementSetup.Exposure(first) > 0 Then
                one.Exposure = mMeasurementSetup.Exposure
            Else
                one.SetOptimumExposureSettings(False)
            End If
            riImagesF = one.Sensor.Camera.GetImagesAsRiImageFs(one.Filters, first, one.Sensor.Filters)
            FirstFilter = first
            mMeasurement = MeasurementFromImage(riImagesF(first))
            Me.RiBitmapCtl1.Measurement = mMeasurement
        Catch

            ReportProgramErrorCode("L28")

        End Try

    End Sub

    Private Sub AlignCameraButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FocusModeButton.Click

        Try
            ' A fresh image to align the camera on the dot grid by.
            Call GetImage()
        Catch

            ReportProgramErrorCode("L29")

        End Try

    End Sub

    Private Sub CaptureRawImageButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshColorButton.Click

        Try
            Call GetImage()
        Catch

            ReportProgramErrorCode("L30")

        End Try

    End Sub

#End Region

#Region " New Lens Distortion ID "

    ''' <summary>
    ''' The ID referenced by the database
    ''' </summary>
    Public ReadOnly Property NewLensDistortionID() As Integer
        Get

            'return the id
            Return mLensDistortionID

        End Get

    End Property

#End Region

#Region " Find Dots "

    ''' <summary>
    ''' Templates:
    ''' Straight line templates are made by placing the polygon tool at the center
    '''  of dots (spaced 5 pixels apart) aligned to lines on the radiant screen to calibrate 
    '''  the coordinates of the dot location
    ''' </summary>
    Friend Function CalcUndistortedDotPositions(ByVal riImageFObj As RiImageF, ByVal NumberDots As Point, ByVal AspectRatioEntered As Double, ByVal FitToWindow As Boolean, ByRef X1 As Single, ByRef Y1 As Single, ByRef X2 As Single, ByRef Y2 As Single, ByVal DistortedDots(,) As PointF, ByVal Extrapolated As Boolean) As PointF(,)

        ' Any exception here is caught without a report, and the function then returns Nothing, so
        ' callers must allow for Nothing. X1 to Y2 are ByRef but are only read.
        Try

            'erase any existing undistortedmarkers from the bitmap
            With Me.RiBitmapCtl1

                Dim temproi(0) As RegionOfInterest

                temproi(0) = New ROIMarker

                .DeleteBitmapRegionsOfInterest(temproi)

                'find the scale difference between the screen and the radiant grid
                Dim AspectRatio As Double

                ' AspectRatio is only passed on to DrawUndistortedPoints and does not affect the
                ' returned positions.
                If FitToWindow Then
                    AspectRatio = CalcScreentoRadGridRatio(RiBitmapCtl1.ZoomFactor, .Height, .ActualImage.Height, .Width, .ActualImage.Width)
                Else

                    AspectRatio = AspectRatioEntered

                End If

                ' The result is indexed (index along X, index along Y). A zero count gives an
                ' empty array, and the loops do not run.
                mNumberDots = New Point(NumberDots.X, NumberDots.Y)

                Dim UndistortedDotPositions(mNumberDots.X - 1, mNumberDots.Y - 1) As PointF

                Dim k As Integer = 0 'index counters
                Dim l As Integer = 0

                'calculate the dot positions from the searchbox
                For j As Integer = 0 To mNumberDots.X - 1
                    For i As Integer = 0 To mNumberDots.Y - 1

                        Dim XundistortedSum As Single = 0.0
                        Dim YUndistortedSum As Single = 0.0

                        If Not Extrapolated Then

                            'reset l before the next for loop
                            l = 0

                            'return the distance that the diagonal dots are placed apart
                            Dim radiiSquared As Double = ((riImageFObj.Exposure / 1000) / 2 / 2) ^ 2

                            ' This offsets the grid so it sits centred in the image, then steps 2
                            ' per dot. For a width of 1023 and 10 dots across, 0.5 * (1024 - 20) /
                            ' 2 = 251, so j = 3 gives 257.
                            Dim Xcenters As Single = (0.5 * ((riImageFObj.NbrCols + 1) - (mNumberDots.X * 2))) / 2 + j * 2 'Note dots are spaced 2 pixels apart, picks out every other dot
                            Dim Ycenters As Single = (0.5 * ((riImageFObj.NbrRows + 1) - (mNumberDots.Y * 2))) / 2 + i * 2

                            Dim Xcenter As Single = kDelta * Xcenters ' converts the two pixel distance to the distortion grid
                            Dim Ycenter As Single = kDelta * Ycenters

                            For m As Integer = 0 To mNumberDots.X - 1
                                For n As Integer = 0 To mNumberDots.Y - 1

                                    Dim Xprime As Single = kDelta * ((0.5 * ((riImageFObj.NbrCols + 1) - (mNumberDots.X * 2))) / 2 + l * 2) 'creates the ellipse to add up
                                    Dim Yprime As Single = kDelta * ((0.5 * ((riImageFObj.NbrRows + 1) - (mNumberDots.Y * 2))) / 2 + k * 2)

                                    ' Both axes divide by the same radiiSquared, so this is a
                                    ' circle test. A grid point counts when its squared distance
                                    ' from the centre is at most radiiSquared, and the boundary is
                                    ' included.
                                    If (Math.Pow((Xprime - Xcenter), 2) / radiiSquared) + (Math.Pow((Yprime - Ycenter), 2) / radiiSquared) <= 1 Then 'the point is within the radii of the dot being considered

                                        XundistortedSum = XundistortedSum + DistortedDots(l, k).X ' updates the sum for the average
                                        YUndistortedSum = YUndistortedSum + DistortedDots(l, k).Y

                                    End If

                                    ' k follows n and l follows m, so (l, k) is the grid point
                                    ' (m, n); both are back at 0 for the next dot.
                                    k = k + 1

                                Next

                                k = 0
                                l = l + 1

                            Next

                        Else

                            'in case of extrapolated dots the x,y coordinates are simply the distorted ones

                            XundistortedSum = DistortedDots(j, i).X
                            YUndistortedSum = DistortedDots(j, i).Y

                        End If

                        'get the undistorted x,y coordinates depending on the position in the grid
                        UndistortedDotPositions(j, i).X = XundistortedSum
                        UndistortedDotPositions(j, i).Y = YUndistortedSum

                        ' converts from grid units to VIEW units in pixels
                        Dim RadScreenXinVIEW As Single = (UndistortedDotPositions(j, i).X - X1) / (X2 - X1)
                        ' This maps X1 to 0 and X2 to 1. For X1 = 100 and X2 = 500, a dot at 300
                        ' gives 0.5. X1 must differ from X2, since Single division by zero gives
                        ' Infinity or NaN here rather than an exception.
                        Dim RadScreenYinVIEW As Single = (UndistortedDotPositions(j, i).Y - Y1) / (Y2 - Y1)

                        If FitToWindow Then
                            ' In fit-to-window mode the fraction is scaled straight by the view
                            ' size, with no zoom or offset.
                            mDotLocations(j, i).X = RadScreenXinVIEW * RiBitmapCtl1.ViewWidth 'added for a fit to window solution
                            mDotLocations(j, i).Y = RadScreenYinVIEW * RiBitmapCtl1.ViewHeight
                        Else
                            ' The fraction is scaled to image pixels, 1 is added, the zoom is
                            ' applied, and OffsetX is subtracted. A fraction of 0.5, width 1000,
                            ' zoom 0.5 and offset 20 gives (500 + 1) * 0.5 - 20 = 230.5.
                            mDotLocations(j, i).X = (RadScreenXinVIEW * RiBitmapCtl1.ActualImage.Width + 1) * RiBitmapCtl1.ZoomFactor - RiBitmapCtl1.OffsetX
                            mDotLocations(j, i).Y = (RadScreenYinVIEW * RiBitmapCtl1.ActualImage.Height + 1) * RiBitmapCtl1.ZoomFactor - RiBitmapCtl1.OffsetY

                        End If


                    Next

                Next

                'draw points at the undistorted locations
                Call DrawUndistortedPoints(mDotLocations, mNumberDots, "", Color.Green, AspectRatio, FitToWindow)

                'return the undistorted positions
                Return UndistortedDotPositions

            End With

        Catch

        End Try


    End Function

#End Region

#Region " Distortion Coefficients "

    Private Function CalcDistortionCoefficients(ByVal NumberDots As Point, ByVal DistortedDots(,) As PointF, ByVal UndistortedDots(,) As PointF) As LensDistortionManager.DistortionCoefficients(,)

        Try

            ' There are five coefficient slots per dot, indexed (slot, X index, Y index). The
            ' method returns mDistCoefs, not this local array.
            Dim DistCoefs(4, NumberDots.X - 1, NumberDots.Y - 1) As Double

            'find the difference between the known undistorted points and the observed distorted points
            Dim DistPointCoef As New LensDistortionManager.DistortionCoefficients

            For i As Integer = 0 To NumberDots.X - 1
                For j As Integer = 0 To NumberDots.Y - 1

                    Dim DistPoint As New PointF
                    Dim UnDistPoint As New PointF

                    DistPoint.X = DistortedDots(i, j).X 'note: the coordinates start at zero so don't include 0 in the array
                    DistPoint.Y = DistortedDots(i, j).Y

                    UnDistPoint.X = UndistortedDots(i, j).X
                    UnDistPoint.Y = UndistortedDots(i, j).Y

                    ' determine the distortion correction at each location
                    DistPointCoef = CalculateDistortionCoefficientsAtPoint(UnDistPoint.X, UnDistPoint.Y, DistPoint.X, DistPoint.Y)

                    ' The slot order is x09, x07, y09, y07, w. Keep it in step with whatever reads
                    ' the array passed to SetLensDistortionCorrectionConstant.
                    DistCoefs(0, i, j) = DistPointCoef.x09
                    DistCoefs(1, i, j) = DistPointCoef.x07
                    DistCoefs(2, i, j) = DistPointCoef.y09
                    DistCoefs(3, i, j) = DistPointCoef.y07
                    DistCoefs(4, i, j) = DistPointCoef.w

                Next

            Next

            'return the distortion coefficients to the constant
            Call SetLensDistortionCorrectionConstant(DistCoefs, NumberDots.X, NumberDots.Y)

            'lastly, return the value for the algorithm
            Return mDistCoefs

        Catch

            ' After the report, the function returns Nothing.
            ReportProgramErrorCode("L31")

        End Try


    End Function

#End Region

#Region " Adjust Exposure "

    Private Property DefectArray() As List(Of SybeRioCS.Defect)
        Get
            Return mDefectArray

        End Get
        Set(ByVal value As List(Of SybeRioCS.Defect))
            mDefectArray = value

        End Set

    End Property

    ''' <summary>
    ''' Dynamic array of the bitmap Regions of Interest
    ''' </summary>
    Private ReadOnly Property BitmapROIArray() As RegionOfInterest()
        Get

            'return only the roi's that are used for measuring
            Return RiBitmapCtl1.RegionsOfInterest(RiBitmapCtl1.NUserDefinedRegionsOfInterest, QueryGraphics.AllGraphics)

        End Get

    End Property

    Private Sub AdjustExposureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustExposureButton.Click

        Try
            mMeasurementSetup.SetOptimumExposureSettings(True)
            Call GetImage()
        Catch

            ReportProgramErrorCode("L32")

        End Try

    End Sub

#End Region

#Region " Dots Analyze "

    Private Sub DotsAnalyzeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DotsAnalyzeButton.Click

        Try
            If riImagesF Is Nothing Then Call GetImage()
            Dim image As RiImageF = riImagesF(FirstFilter)
            ' The image analysed is shown (painted now: the dots are placed on the picture shown).
            mMeasurement = MeasurementFromImage(image)
            Me.RiBitmapCtl1.Measurement = mMeasurement
            Me.RiBitmapCtl1.Refresh()
            Application.DoEvents()
            Dim distorted(,) As PointF = Calibrations.GetInstance.PutDotsintoOrderedArray(image, CInt(ClusterRiInt.Value), CInt(MinSizeRiInt.Value), CSng(ThresholdNumericUpDown.Value), mDefectArray, WhiteDotsCheckBox.Checked)
            If distorted.Length = 0 Then
                mDistCoefs = Nothing
                MessageBox.Show(Me, "No dots were found on the image.", Text)
                Return
            End If
            mNumberDots = New Point(distorted.GetLength(0), distorted.GetLength(1))
            Dim dots As IEnumerable(Of PointF) = distorted.Cast(Of PointF)()
            mXmin = dots.Min(Function(dot) dot.X)
            mXmax = dots.Max(Function(dot) dot.X)
            mYmin = dots.Min(Function(dot) dot.Y)
            mYmax = dots.Max(Function(dot) dot.Y)
            mExtrapolated = ExtrapolatedCheckBox.Checked
            Dim undistorted(,) As PointF = CalcUndistortedDotPositions(image, mNumberDots, AspectRatioRiDouble.Value, FitToWindowCheckBox.Checked, mXmin, mYmin, mXmax, mYmax, distorted, mExtrapolated)
            mDistCoefs = CalcDistortionCoefficients(mNumberDots, distorted, undistorted)
        Catch

            ReportProgramErrorCode("L33")

        End Try

    End Sub

#End Region

#Region " Draw the Corrected Images "

    Private Sub DisplayCorrectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayCorrectedButton.Click

        Try

            With mMeasurementSetup.Sensor.Camera

                'displayed image is already corrected in Lensdistortionform
                Return

            End With

        Catch

            ReportProgramErrorCode("L34")

        End Try

    End Sub

#End Region

#Region " Calibration Save to Database "

    Private Sub DisplayUncorrectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayUncorrectedButton.Click

        Try

            With mMeasurementSetup.Sensor.Camera

                'displayed image is not corrected in Lensdistortionform
                Return

            End With

        Catch

            ReportProgramErrorCode("L36")

        End Try

    End Sub

    Private Sub SavetoDatabaseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavetoDatabaseButton.Click

        Try
            If mDistCoefs Is Nothing Then
                MessageBox.Show(Me, "Find the dots first.", Text)
                Return
            End If
            mLensDistortionID = LensDistortionManager.SaveLensDistortionCalibrationtoDatabase(DescriptionTextBox.Text, mDistCoefs, mNumberDots, mXmin, mXmax, mYmin, mYmax, mExtrapolated)
        Catch

            ReportProgramErrorCode("L37")

        End Try

    End Sub

    Private Sub DescriptionTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DescriptionTextBox.KeyUp

        Try


        Catch

            ReportProgramErrorCode("L38")

        End Try

    End Sub

#End Region

End Class

End Namespace
