Imports SybeRio


Public Class Calibrations
    ''' <summary>
    ''' PhotometerValue is ByRef, so a handler writes its reading back into the raiser's variable.
    ''' With several handlers attached, each one sees the value the previous one left, and the
    ''' raiser reads the last assignment.
    ''' </summary>
    Public Event CallPhotometer(ByVal sender As Object, ByVal e As System.EventArgs, ByRef PhotometerValue As Single)
    ''' <summary>
    ''' DisplayColor is passed by value, so a handler cannot change the colour the raiser goes on
    ''' with.
    ''' </summary>
    Public Event ChangeDisplay(ByVal sender As Object, ByVal e As System.EventArgs, ByVal DisplayColor As Integer)

    ''' <summary>
    ''' This matches the ChangeDisplay signature, so it can be attached with AddHandler and
    ''' AddressOf.
    ''' </summary>
    Friend Sub OnChangeDisplay(ByVal sender As Object, ByVal e As System.EventArgs, ByVal DisplayColor As Integer)

    End Sub

    ''' <summary>
    ''' This matches the CallPhotometer signature, including the ByRef reading, so as a handler it
    ''' can return a value through PhotometerValue.
    ''' </summary>
    Friend Sub GetPhotometerValue(ByVal sender As Object, ByVal e As System.EventArgs, ByRef PhotometerValue As Single)

    End Sub

#Region "Enums"

    Private KeystoneCorrectionobj As Calibration.KeystoneCorrection

    ''' <summary>
    ''' The values are fixed explicitly so each member keeps its integer value even if the members
    ''' are reordered.
    ''' </summary>
    Public Enum ColorCalibrationType As Integer
        ColorMatrix = 0
        MultiArea = 1
        AdaptiveSelect = 2
    End Enum

    ''' <summary>
    ''' Valid is 0, so an unassigned variable of this type reads as Valid. Any nonzero value names a
    ''' kind of mismatch.
    ''' </summary>
    Public Enum ColorCalConsistencyEnum As Integer
        Valid = 0
        ColorFiltersDontMatch = 1
        NDFiltersDontMatch = 2
        ColorFiltersExceedCalFilters = 3
    End Enum

#End Region  'Enums

    Friend ColorCalibrationObj As SybeRio.ColorCalBase
    ''' <summary>
    ''' These list arrays are declared without a size, so they stay Nothing until first assigned.
    ''' Code that reads them must allow for Nothing as well as an empty array.
    ''' </summary>
    Private mColorCalibrationList() As SybeRio.ListItem
    Private mFlatFieldCalibrationList() As SybeRio.ListItem
    Private mStrayLightCalibrationList() As SybeRio.ListItem
    Private mMultiPointCalibrationList() As SybeRio.ListItem
    Private mLensDistortionCalibrations() As SybeRio.ListItem
    Private mColorShiftCorrectionList() As SybeRio.ListItem
    Private mImageScalingCalibrationList() As SybeRio.ListItem

    Friend ImageScalingCalibrationObj As TelriLor.Calibration.ImageScalingCalibrationClass

    ''' <summary>
    ''' The constructor is private, so no outside code can create an instance. The one shared
    ''' instance is reached through GetInstance and lives for the whole application domain.
    ''' </summary>
    Private Shared mSingleton As TelriLor.Calibrations
    ''' <summary>
    ''' This is an unnamed Mutex created without initial ownership, so other processes cannot see
    ''' it. Being Shared, it is one lock for every caller in the process. Only the thread that
    ''' acquired it may release it; ReleaseMutex from any other thread throws ApplicationException.
    ''' </summary>
    Private Shared mMu As New System.Threading.Mutex

    Private mNumberCalImages As Integer

    Private ColorShiftCorrectionobj As TelriLor.Calibration.ColorShiftCorrection

    Public FlatFieldCalibrationobj As TelriLor.Calibration.FlatFieldCalibrationClass
    Private FFCalibrationImageList As List(Of SybeRio.RiImageF)

    ''' <summary>
    ''' Parameterless constructor
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()

    End Sub

#Region "Color Calibrations (Matrix, multiarea, adaptive)"


    Public Function ShowOneColorCalibration(ByVal MeasurementSetup As MeasurementSetup, Optional ByVal UsePixelSum As Boolean = False) As Integer
        Return RunOneColorCalibration(MeasurementSetup, UsePixelSum, False, True, False, 0)
    End Function

    ''' <summary>
    ''' PhotometerDistance is ByRef, so the routine can hand a distance back. An expression passed
    ''' here goes through a temporary, and anything written back is lost, so pass a variable.
    ''' </summary>
    Public Function ShowOneColorCalibrationScaleLumWithIllum(ByVal MeasurementSetup As MeasurementSetup, ByRef PhotometerDistance As Single) As Integer

        Return RunOneColorCalibration(MeasurementSetup, False, False, True, True, PhotometerDistance)

    End Function
    ''' <summary>
    ''' Runs a calibration routine using only one filter for a simple scaling calibration
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowSingleFilterBrightnessCalibration(ByVal MeasurementSetup As MeasurementSetup) As Integer

        ' The luminance scaling works on the luminance (green, CIE Y) filter alone.
        Return ShowLuminanceScalingDialog(MeasurementSetup)

    End Function

    ''' <summary>
    ''' As in the other ScaleLumWithIllum routines, the ByRef PhotometerDistance is how a distance
    ''' reaches the caller.
    ''' </summary>
    Public Function ShowSingleFilterBrightnessCalibrationScaleLumWithIllum(ByVal MeasurementSetup As MeasurementSetup, ByRef PhotometerDistance As Single) As Integer
        Return ShowLuminanceScalingDialogScaleLumWithIllum(MeasurementSetup, PhotometerDistance)
    End Function


    ''' <summary>
    ''' This routine takes the measurementsetup from a measurement or recipe profile and creates and displays
    ''' a single color calibration form (which reliant correctly on whether color only, or color and absolute luminance is specified).
    ''' The routine then checks to see if these values are already present in the database and if not adds them to the database.
    ''' The user is given a choice of using the current calibration, or making a new one.
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <param name="UsePixelSum">If Pixelsums are used, it means an ND filter will not be adjusted between images in a color set</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowFourColorCalibration(ByVal MeasurementSetup As MeasurementSetup, Optional ByVal UsePixelSum As Boolean = False) As Integer

        Return RunOneColorCalibration(MeasurementSetup, UsePixelSum, True, True, False, 0)

    End Function

    ''' <summary>
    ''' This routine calls the FourColorCalibration routine, by passing in values to allow color change event occurance.
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowFourColorCalibrationWithDisplayEvent(ByVal MeasurementSetup As MeasurementSetup) As Integer

        Return ShowFourColorCalibration(MeasurementSetup, True, False)

    End Function
    ''' <summary>
    ''' This routine takes the measurementsetup from a measurement or recipe profile and creates and displays
    ''' a single color calibration form (which reliant correctly on whether color only, or color and absolute luminance is specified).
    ''' The routine then checks to see if these values are already present in the database and if not adds them to the database.
    ''' The user is given a choice of using the current calibration, or making a new one.
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <param name="ShowChangeDisplay">
    ''' This is a boolean value that is passed in to ensure the existance of colorchange events.  It allows the ColorResponse form
    ''' to have a place holder between colors.
    ''' </param>
    ''' <param name="ShowAdjustND">If ShowAdjustND is true, then the alignment form will ask the user to adjust the ND filter between images in a color set</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowFourColorCalibration(ByVal MeasurementSetup As MeasurementSetup, ByVal ShowChangeDisplay As Boolean, ByVal ShowAdjustND As Boolean) As Integer
        ' The display is asked to show the (first) reference color before the form measures it.
        If ShowChangeDisplay Then RaiseEvent ChangeDisplay(Me, EventArgs.Empty, 0)
        Return RunOneColorCalibration(MeasurementSetup, False, True, ShowAdjustND, False, 0)
    End Function

    ''' <summary>
    ''' ExposureTimes is jagged: each inner array is separate and may have its own length, so do not
    ''' assume a rectangular shape.
    ''' </summary>
    Public Function ShowFourColorCalibrationSetExposure(ByVal MeasurementSetup As MeasurementSetup, ByVal ShowChangeDisplay As Boolean, ByVal ExposureTimes As Single()()) As Integer

        ' Each filter is exposed for the time given for it (its first entry, without ND filter).
        Dim times() As Single = MeasurementSetup.Exposure
        For filter As Integer = 0 To Math.Min(ExposureTimes.Length, times.Length) - 1
            If ExposureTimes(filter) IsNot Nothing AndAlso ExposureTimes(filter).Length > 0 Then times(filter) = ExposureTimes(filter)(0)
        Next
        MeasurementSetup.Exposure = times
        MeasurementSetup.AutoAdjustExposure = False
        Return ShowFourColorCalibration(MeasurementSetup, ShowChangeDisplay, False)
    End Function
    ''' <summary>
    ''' This routine takes the measurementsetup from a measurement or recipe profile and creates and displays
    ''' a single color calibration form (which reliant correctly on whether color only, or color and absolute luminance is specified).
    ''' The routine then checks to see if these values are already present in the database and if not adds them to the database.
    ''' The user is given a choice of using the current calibration, or making a new one.
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <param name="PhotometerDistance">photometer distance</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowFourColorCalibrationScaleLumWithIllum(ByVal MeasurementSetup As MeasurementSetup, ByRef PhotometerDistance As Single) As Integer

        Return RunOneColorCalibration(MeasurementSetup, False, True, True, True, PhotometerDistance)
    End Function
    ''' <summary>
    ''' This takes only the setup, with no UsePixelSum or display options, unlike the matrix
    ''' routines above.
    ''' </summary>
    Public Function ShowAdaptiveSelectColorCalibration(ByVal MeasurementSetup As MeasurementSetup) As Integer

        ' The form works on the engine's setup.
        Globals.PMEngine.MeasurementSetup = MeasurementSetup
        Using form As New AdaptiveSelectColorCalibrationForm(MeasurementSetup)
            form.ShowDialog()
            Return form.NewColorCalID
        End Using

    End Function

    ''' <summary>
    ''' Applies the setup's color shift correction (none: the image stays as it is): the image of a
    ''' filter the correction measured is moved onto the reference filter's image.
    ''' </summary>
    ''' <param name="ImageF">An image of the camera, FilterPosition its filter number (1 the first)</param>
    ''' <param name="MeasurementSetup"></param>
    ''' <remarks></remarks>
    Friend Shadows Sub ApplyColorShiftCorrection(ByRef ImageF As SybeRio.RiImageF, ByVal MeasurementSetup As MeasurementSetup)

        If MeasurementSetup.ColorShiftCorrectionID = 0 Then Return
        ColorShiftCorrectionobj = New TelriLor.Calibration.ColorShiftCorrection(MeasurementSetup.ColorShiftCorrectionID)
        ColorShiftCorrectionobj.CorrectShift(ImageF, ImageF.FilterPosition - 1)

    End Sub


    ''' <summary>
    ''' Applies flatfield calibrations, specifically makes it 3 (grayscale) profile
    ''' </summary>
    ''' <param name="Image"></param>
    ''' <param name="MeasurementSetup"></param>
    ''' <remarks></remarks>
    Friend Shadows Function ApplyFlatFieldCalibration(ByRef Image As SybeRio.RiImage, ByVal MeasurementSetup As MeasurementSetup) As RiImageF

        ' The image divided by the flat field of its filter and ND filter, then, where the flat field
        ' calibration needs it, corrected for keystone: each pixel taken where the camera sees its
        ' point of the screen.
        Dim imageF As New RiImageF(Image)
        ' A camera frame keeps its full 16-bit counts in UImageArray.
        If Image.UImageArray IsNot Nothing Then imageF.ImageArray = CountsToSingles(Image.UImageArray)
        If MeasurementSetup.FlatFieldID = 0 Then Return imageF
        If FlatFieldCalibrationobj Is Nothing OrElse FlatFieldCalibrationobj.CalibrationID <> MeasurementSetup.FlatFieldID Then FlatFieldCalibrationobj = New TelriLor.Calibration.FlatFieldCalibrationClass(MeasurementSetup.FlatFieldID)
        Dim flat As RiImageF = GetFFCalibrationImageF(Image.FilterPosition, Image.FilterPositionND, MeasurementSetup.BinningX, MeasurementSetup.BinningY)
        If flat IsNot Nothing AndAlso flat.NbrCols = imageF.NbrCols AndAlso flat.NbrRows = imageF.NbrRows Then imageF = imageF / flat
        If Not FlatFieldCalibrationobj.NeedKeystoneCorrection Then Return imageF
        If KeystoneCorrectionobj Is Nothing Then KeystoneCorrectionobj = New Calibration.KeystoneCorrection
        Dim keystone(,) As PointF = KeystoneCorrectionobj.GetKeystoneCorrectionArray(FlatFieldCalibrationobj)
        Dim source(,) As Single = imageF.GetImageArray
        Dim corrected(source.GetUpperBound(0), source.GetUpperBound(1)) As Single
        For c As Integer = 0 To Math.Min(source.GetUpperBound(0), keystone.GetUpperBound(0))
            For r As Integer = 0 To Math.Min(source.GetUpperBound(1), keystone.GetUpperBound(1))
                Dim x As Integer = CInt(Math.Round(keystone(c, r).X))
                Dim y As Integer = CInt(Math.Round(keystone(c, r).Y))
                If x >= 0 AndAlso y >= 0 AndAlso x <= source.GetUpperBound(0) AndAlso y <= source.GetUpperBound(1) Then corrected(c, r) = source(x, y)
            Next
        Next
        Dim result As New RiImageF(corrected)
        result.FilterPosition = imageF.FilterPosition
        result.FilterPositionND = imageF.FilterPositionND
        result.Exposure = imageF.Exposure
        Return result

    End Function


    ''' <summary>
    ''' Takes a measurementsetup, and a specified calibration list, and checks to see 
    ''' if a color calibration is consistent with the measurementsetup.  It returns
    ''' false if not.  Note that for the "no colorcalibration" column, this function
    ''' will always return true.
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckMeasurementSetupForColorCalConsistency(ByVal MeasurementSetup As MeasurementSetup) As ColorCalConsistencyEnum

        ' The setup's filters (numbered from 1) against the color matrix calibration's: the same
        ' filters, none beyond them, and a matrix for the setup's ND filters.
        Dim colorCal As SybeRio.ColorCalibration = If(MeasurementSetup.ColorCalID = 0, Nothing, TryCast(ReadColorCalibrationFromDatabase(MeasurementSetup.ColorCalID), SybeRio.ColorCalibration))
        If colorCal Is Nothing Then Return ColorCalConsistencyEnum.Valid
        Dim used() As Boolean = DirectCast(MeasurementSetup, IColorFilterSetup).ColorFilterArray
        Dim calibrated() As Boolean = colorCal.ColorFilters
        For position As Integer = 1 To used.GetUpperBound(0)
            Dim inCalibration As Boolean = position <= calibrated.GetUpperBound(0) AndAlso calibrated(position)
            If used(position) AndAlso Not inCalibration Then Return ColorCalConsistencyEnum.ColorFiltersExceedCalFilters
        Next
        For position As Integer = 1 To calibrated.GetUpperBound(0)
            If calibrated(position) AndAlso Not (position <= used.GetUpperBound(0) AndAlso used(position)) Then Return ColorCalConsistencyEnum.ColorFiltersDontMatch
        Next
        Dim key As String = DirectCast(MeasurementSetup, IColorFilterSetup).ColorMatrixKey
        If Not colorCal.ColorMatrices.Any(Function(matrix) matrix.Key.PadRight(key.Length, "0"c) = key) Then Return ColorCalConsistencyEnum.NDFiltersDontMatch
        Return ColorCalConsistencyEnum.Valid

    End Function

#End Region 'Color Calibrations (Matrix, multiarea, adaptive)

#Region "Lens Distortion and Image Scaling Calibrations"

    Public Sub ShowImageScalingCalibrationList()
        Using form As New ImageScalingCalibrationListForm
            form.ShowDialog()
        End Using
    End Sub
    Public Sub ShowLensDistortionCalibrationList()
        CalibrationListForm.ShowTable("Lens distortion calibrations", "SELECT [LensDistortionID], [Description], [CalibrationDate], [CameraDistance], [fNumber], [Notes] FROM [LensDistortion] ORDER BY [LensDistortionID]", Nothing)
    End Sub

    Public Function ShowLensDistortionCalibrationForm(ByVal MeasurementSetup As MeasurementSetup) As Integer

        Using form As New Calibration.LensDistortion.LensDistortionCalibrationForm(MeasurementSetup)
            form.ShowDialog()
            If form.NewLensDistortionID <> 0 Then MeasurementSetup.LensDistortionID = form.NewLensDistortionID
            Return form.NewLensDistortionID
        End Using

    End Function
#End Region

#Region "ColorShift Corrections"

    Public Sub ShowColorShiftCorrectionList()
        CalibrationListForm.ShowTable("Color shift corrections", "SELECT [ID], [Description], [CalibrationDate], [ReferenceFilter], [NbrPoints] FROM [ColorShiftCorrection] ORDER BY [ID]", Nothing)
    End Sub

#End Region

#Region "ImageScalingCalibrations"

    Public Function ShowImageScalingCalibrationForm(ByVal MeasurementSetup As MeasurementSetup, ByVal AllowFocalLength As Boolean) As Integer

        ' The form enters the size of a known object and the pixels it covers (no focal length).
        Dim before As Integer = GetImageScalingIDs().DefaultIfEmpty(0).Max
        Using form As New ImageScalingCalibrationForm
            form.ShowDialog()
        End Using
        Dim newest As Integer = GetImageScalingIDs().DefaultIfEmpty(0).Max
        If newest <= before Then Return 0
        MeasurementSetup.ImageScalingCalibrationID = newest
        Return newest

    End Function


#End Region

#Region "FlatFieldCalibrations"

    ''' <summary>
    ''' Saves the current FlatFieldCalibrationObj to the database  
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveFlatFieldCalibrationToDatabase(ByVal MeasurementSetup As MeasurementSetup)
        If FlatFieldCalibrationobj Is Nothing Then Return
        Dim id As Integer
        FlatFieldCalibrationobj.SaveCalibrationDB(id)
        MeasurementSetup.FlatFieldID = id
        RefreshFFList()
    End Sub


    Public Sub ShowFlatFieldCalibrationList()
        Using form As New FlatFieldCalibrationListForm
            form.ShowDialog()
        End Using
    End Sub
    Public Function ShowFlatFieldCalibrationWizard(ByVal MeasurementSetup As MeasurementSetup) As Integer

        ResetRiCalibrationDatabase()
        Using dialog As New CalibrationWizardDialog(MeasurementSetup)
            cwGlobal.MainDialog = dialog
            dialog.ShowDialog()
            cwGlobal.MainDialog = Nothing
            If dialog.Calibration Is Nothing Then Return 0
            FlatFieldCalibrationobj = dialog.Calibration
            SaveFlatFieldCalibrationToDatabase(MeasurementSetup)
            Return FlatFieldCalibrationobj.CalibrationID
        End Using

    End Function

#End Region

#Region "MultiPointLightCalibration"

    Public Sub ShowMultiPointCalibrationList(ByVal MeasurementSetup As MeasurementSetup)
        CalibrationListForm.ShowTable("Multi-point calibrations", MultiPointListSql(False), Nothing)
    End Sub

    Public Function ShowMultiPointCalibration(ByVal MeasurementSetup As MeasurementSetup) As Integer

        Return MakeMultiPointCalibration(MeasurementSetup, Calibration.MultiPointCalibration.MPCCalType.MultiPoint)

    End Function

#End Region

#Region "StrayLight Calibration"

    Public Function ShowStraylightCalibration(ByVal MeasurementSetup As MeasurementSetup) As Integer

        Return MakeMultiPointCalibration(MeasurementSetup, Calibration.MultiPointCalibration.MPCCalType.StrayLight)
    End Function

    Public Sub ShowStraylightCalibrationList(ByVal MeasurementSetup As MeasurementSetup)
        CalibrationListForm.ShowTable("Stray light calibrations", MultiPointListSql(True), Nothing)
    End Sub

#End Region

#Region "Luminance Scaling"

    Public Sub ShowLuminanceScalingCalibrationList()
        ' The luminance is scaled by the color calibrations; a row opens the calibration's matrix.
        CalibrationListForm.ShowTable("Color calibrations", "SELECT [ID], [Description], [CalibrationType], [CalibrationDate], [Notes] FROM [ColorCalibrations] ORDER BY [ID]",
                                      Sub(id As Integer)
                                          Dim colorCal As SybeRio.ColorCalibration = TryCast(ReadColorCalibrationFromDatabase(id), SybeRio.ColorCalibration)
                                          If colorCal Is Nothing Then Return
                                          Using viewer As New ColorMatrixViewerForm(colorCal)
                                              viewer.ShowDialog()
                                          End Using
                                      End Sub)
    End Sub

    Public Function ShowLuminanceScalingDialog(ByVal MeasurementSetup As MeasurementSetup) As Integer

        Dim distance As Single = MeasurementSetup.PhotometerDistance
        Return RunLuminanceScaling(MeasurementSetup, False, distance)
    End Function
    Public Function ShowLuminanceScalingDialogScaleLumWithIllum(ByVal MeasurementSetup As MeasurementSetup, ByRef PhotometerDistance As Single) As Integer
        Return RunLuminanceScaling(MeasurementSetup, True, PhotometerDistance)
    End Function
#End Region

#Region "MultiColorCalibration"

    Public Function ShowMultiColorCalibration(ByVal MeasurementSetup As MeasurementSetup, Optional ByVal UsePixelSum As Boolean = False) As Integer

        Using form As New MultiColorCalibrationForm(MeasurementSetup) With {.UsePixelSum = UsePixelSum}
            form.ShowDialog()
            Return SaveNewColorCalibration(form.ColorCalibration, MeasurementSetup)
        End Using

    End Function

#End Region ' MultiColorCalibration

#Region "Color Calibration Routines"

    ''' <summary>
    ''' Given an OriginalMeasurementSetup, this routine takes images and outputs the corresponding green, red and
    ''' blue images, with the underlying databased images resulting from adjustments of illumination and ND
    ''' filter, but no other settings adjusted from the OriginalMeasurementSetup.
    ''' </summary>
    ''' <param name="OriginalMeasurementSetup"></param>
    ''' <param name="NDFilterArray"></param>
    ''' <param name="GreenImages"></param>
    ''' <param name="RedImages"></param>
    ''' <param name="BlueImages"></param>
    ''' <param name="NDFirst"></param>
    ''' <remarks></remarks>
    Friend Sub GetColorCalibrationImages(ByVal OriginalMeasurementSetup As MeasurementSetup, ByRef NDFilterArray() As Boolean, ByRef GreenImages() As SybeRio.RiImageF, ByRef RedImages() As SybeRio.RiImageF, ByRef BlueImages() As SybeRio.RiImageF, ByVal NDFirst As Integer, ByVal GreenPosition As Integer, ByVal RedPosition As Integer, ByVal BluePosition As Integer)
        Dim filters(OriginalMeasurementSetup.Filters.Length - 1) As Boolean
        For Each position As Integer In {GreenPosition, RedPosition, BluePosition}
            If position >= 0 AndAlso position < filters.Length Then filters(position) = True
        Next
        Dim images()() As RiImageF = TakeFilterImages(OriginalMeasurementSetup, filters, Nothing)
        GreenImages = If(GreenPosition >= 0, images(GreenPosition), Nothing)
        RedImages = If(RedPosition >= 0, images(RedPosition), Nothing)
        BlueImages = If(BluePosition >= 0, images(BluePosition), Nothing)
        NDFilterArray = NDPositionsTaken(images)
    End Sub

    ''' <summary>
    ''' ColorImages is jagged and ByRef, so the routine may replace the caller's outer array, and
    ''' the caller then sees the new one. AdjustBetweenNDs is optional and False when omitted.
    ''' </summary>
    Friend Sub GetColorCalibrationImages(ByVal OriginalMeasurementSetup As MeasurementSetup, ByRef NDFilterArray() As Boolean, ByRef ColorImages()() As SybeRio.RiImageF, ByVal NDFirst As Integer, Optional ByVal AdjustBetweenNDs As Boolean = False)
        ColorImages = TakeFilterImages(OriginalMeasurementSetup, UsedFilters(OriginalMeasurementSetup), Nothing)
        NDFilterArray = NDPositionsTaken(ColorImages)
    End Sub

    ''' <summary>
    ''' This differs from the overload above only in its fourth argument. An Integer binds to the
    ''' NDFirst form, and a Single()() binds to this exposure-time form.
    ''' </summary>
    Friend Sub GetColorCalibrationImages(ByVal OriginalMeasurementSetup As MeasurementSetup, ByRef NDFilterArray() As Boolean, ByRef ColorImages()() As SybeRio.RiImageF, ByVal ExposureTimes()() As Single)
        ColorImages = TakeFilterImages(OriginalMeasurementSetup, UsedFilters(OriginalMeasurementSetup), ExposureTimes)
        NDFilterArray = NDPositionsTaken(ColorImages)
    End Sub

    ''' <summary>
    ''' NDFilterArray and the three image arrays are ByRef, so the routine may replace any of them
    ''' as well as read them.
    ''' </summary>
    Friend Function GetMeasurementFromColorCalibrationImages(ByVal MeasurementSetup As MeasurementSetup, ByRef NDFilterArray() As Boolean, ByRef GreenImages() As SybeRio.RiImageF, ByRef RedImages() As SybeRio.RiImageF, ByRef BlueImages() As SybeRio.RiImageF, ByVal GreenPosition As Integer, ByVal RedPosition As Integer, ByVal BluePosition As Integer) As PMMeasurement

        Return Nothing

    End Function

    ''' <summary>
    ''' MeasurementSetup is ByRef here, so the caller's variable itself may be reassigned, not only
    ''' the object it refers to.
    ''' </summary>
    Private Sub GetColorBrightnessArraysWithPixelSums(ByRef MeasurementSetup As MeasurementSetup, ByVal ReferencePoint As System.Drawing.Point, ByVal DetectorDiameter As Single, ByVal DetectorWidth As Single, ByVal DetectorHeight As Single, ByVal DetectorType As Integer, ByRef GreenImages() As SybeRio.RiImageF, ByRef RedImages() As SybeRio.RiImageF, ByRef BlueImages() As SybeRio.RiImageF, ByRef GreenBrightness() As Single, ByRef RedBrightness() As Single, ByRef BlueBrightness() As Single)

    End Sub

    ''' <summary>
    ''' This routine takes the green, red, and blue images taken from a calibration set, and places them in the
    ''' corresponding brightness arrarys, by using the centroid that is passed in as a parameter.  Sets, for the Measurement,
    ''' InnerReading, InnerMidReading, OuterMidReading, and OuterReading as is appropriate, for each color.
    ''' </summary>
    ''' <param name="MeasurementSetup">Contains the information about the different NDFilters, IllumIntensities and Camera Binning Settings</param>
    ''' <param name="ReferencePoint">Depends on the calibration type.
    ''' For Matrix color calibrations, this is the point that the user selects as the "centroid" of the detector.
    ''' For multiarea, the user selects the "centroid" area by clicking within one of the quadrants of the detector.
    ''' Given that area, this code subdivides the area and return this point from this routine</param>
    ''' <param name="DetectorDiameter"></param>
    ''' <param name="DetectorWidth"></param>
    ''' <param name="DetectorHeight"></param>
    ''' <param name="DetectorType"></param>
    ''' <param name="GreenImages">The array of green images, correlating with the NDFilterArray</param>
    ''' <param name="RedImages">The array of red images, correlating with the NDFilterArray</param>
    ''' <param name="BlueImages">The array of blue images, correlating with the NDFilterArray</param>
    ''' <param name="GreenBrightness">The output green array of brightness values, where each value correlates with the NDFilterArray</param>
    ''' <param name="RedBrightness">The output red array of brightness values, where each value correlates with the NDFilterArray</param>
    ''' <param name="BlueBrightness">The output blue array of brightness values, where each value correlates with the NDFilterArray</param>
    ''' <remarks></remarks>
    Friend Sub GetColorBrightnessArrays(ByRef MeasurementSetup As MeasurementSetup, ByVal ReferencePoint As System.Drawing.Point, ByVal DetectorDiameter As Single, ByVal DetectorWidth As Single, ByVal DetectorHeight As Single, ByVal DetectorType As Integer, ByRef GreenImages() As SybeRio.RiImageF, ByRef RedImages() As SybeRio.RiImageF, ByRef BlueImages() As SybeRio.RiImageF, ByRef GreenBrightness() As Single, ByRef RedBrightness() As Single, ByRef BlueBrightness() As Single, Optional ByVal UsePixelSums As Boolean = False)
        Dim brightness()() As Single = Nothing
        GetColorBrightnessArrays(MeasurementSetup, ReferencePoint, DetectorDiameter, DetectorWidth, DetectorHeight, DetectorType, New RiImageF()() {GreenImages, RedImages, BlueImages}, brightness, UsePixelSums)
        GreenBrightness = brightness(0)
        RedBrightness = brightness(1)
        BlueBrightness = brightness(2)
    End Sub

    ''' <summary>
    ''' This is the jagged form of the overload above. ColorImages and ColorBrightness are ByRef, so
    ''' the routine may replace the caller's outer arrays. UsePixelSums is False when omitted.
    ''' </summary>
    Friend Sub GetColorBrightnessArrays(ByRef MeasurementSetup As MeasurementSetup, ByVal ReferencePoint As System.Drawing.Point, ByVal DetectorDiameter As Single, ByVal DetectorWidth As Single, ByVal DetectorHeight As Single, ByVal DetectorType As Integer, ByRef ColorImages()() As SybeRio.RiImageF, ByRef ColorBrightness()() As Single, Optional ByVal UsePixelSums As Boolean = False)
        ' DetectorType 0 is a rectangle, any other a circle.
        ReDim ColorBrightness(ColorImages.Length - 1)
        For filter As Integer = 0 To ColorImages.Length - 1
            If ColorImages(filter) Is Nothing Then Continue For
            ReDim ColorBrightness(filter)(ColorImages(filter).Length - 1)
            For nd As Integer = 0 To ColorImages(filter).Length - 1
                ColorBrightness(filter)(nd) = DetectorReading(ColorImages(filter)(nd), ReferencePoint, DetectorDiameter, DetectorWidth, DetectorHeight, DetectorType <> 0, UsePixelSums)
            Next
        Next
    End Sub

#End Region  'Color Calibration Routines


#Region "MeasurementSetup List Methods"


    ''' <summary>
    ''' The one-argument form takes no calibration type and no IncludeNone flag. The three-argument
    ''' overload below takes both.
    ''' </summary>
    Public Sub GetColorCalibrationList(ByRef ColorCalibrations() As SybeRio.ListItem)
        RefreshColorCalList()
        ColorCalibrations = mColorCalibrationList
    End Sub

    Friend Sub RefreshColorCalList()
        mColorCalibrationList = ReadList("SELECT [ID], [Description] FROM [ColorCalibrations] ORDER BY [ID]")
    End Sub


    ''' <summary>
    ''' The type filter and IncludeNone are both required here. Omitting them selects the
    ''' one-argument overload.
    ''' </summary>
    Public Sub GetColorCalibrationList(ByRef ColorCalibrations() As SybeRio.ListItem, ByVal ColorCalType As ColorCalibrationType, ByVal IncludeNone As Boolean)
        Dim items As New List(Of SybeRio.ListItem)
        If IncludeNone Then items.Add(New SybeRio.ListItem)
        items.AddRange(ReadList("SELECT [ID], [Description] FROM [ColorCalibrations] WHERE [CalibrationType] = @p0 ORDER BY [ID]", CInt(ColorCalType)))
        ColorCalibrations = items.ToArray
    End Sub

    Public Function GetColorCalibrationName(ByVal ColorCalibrationID As Integer) As String
        RefreshColorCalList()
        Return NameInList(mColorCalibrationList, ColorCalibrationID)
    End Function

    ''' <summary>
    ''' The ComboBox is ByRef, so the routine could replace the caller's reference to the control,
    ''' not only fill its items.
    ''' </summary>
    Public Sub LoadColorCalibrationComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshColorCalList()
        LoadList(ComboBox, mColorCalibrationList)
    End Sub

    ''' <summary>
    ''' The Boolean is the check result, and ColorCalibrationID is ByRef so an ID can come back
    ''' alongside it.
    ''' </summary>
    Public Function CheckColorCalibrationsforExisting(ByVal ColorCalibrationDescription As String, ByRef ColorCalibrationID As Integer) As Boolean
        RefreshColorCalList()
        Return FindInList(mColorCalibrationList, ColorCalibrationDescription, ColorCalibrationID)
    End Function

    Public Sub GetFlatFieldCalibrationList(ByRef FlatFieldCalibrations() As SybeRio.ListItem)
        RefreshFFList()
        FlatFieldCalibrations = mFlatFieldCalibrationList
    End Sub

    Private Sub RefreshFFList()
        mFlatFieldCalibrationList = ReadList("SELECT [ID], [CalibrationDesc] FROM [FlatFieldCalibration] WHERE [WillDeleteSw] = 'n' ORDER BY [ID]")
    End Sub

    Private Sub ResetRiCalibrationDatabase()
        ' The wizard's help is read from the user's calibration database: the program's own one
        ' until the user has one.
        If String.IsNullOrEmpty(My.Settings.UserCalibrationConnectionString) Then My.Settings.UserCalibrationConnectionString = My.Settings.CERiCalibrationConnectionString
    End Sub

    Public Function GetFlatFieldCalibrationName(ByVal FlatFieldCalibrationID As Integer) As String
        RefreshFFList()
        Return NameInList(mFlatFieldCalibrationList, FlatFieldCalibrationID)
    End Function

    Public Sub LoadFlatFieldCalibrationComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshFFList()
        LoadList(ComboBox, mFlatFieldCalibrationList)
    End Sub

    ''' <summary>
    ''' As with the colour check, the ID is ByRef and the Boolean is the result.
    ''' </summary>
    Public Function CheckFlatFieldCalibrationsforExisting(ByVal FlatFieldCalibrationDescription As String, ByRef FlatFieldCalibrationID As Integer) As Boolean
        RefreshFFList()
        Return FindInList(mFlatFieldCalibrationList, FlatFieldCalibrationDescription, FlatFieldCalibrationID)
    End Function

    Public Sub GetStrayLightCalibrationList(ByRef StrayLightCalibrations() As SybeRio.ListItem)
        RefreshStrayLightList()
        StrayLightCalibrations = mStrayLightCalibrationList
    End Sub

    Private Sub RefreshStrayLightList()
        mStrayLightCalibrationList = ReadList(MultiPointListSql(True))
    End Sub


    Public Function GetStrayLightCalibrationName(ByVal StrayLightCalibrationID As Integer) As String
        RefreshStrayLightList()
        Return NameInList(mStrayLightCalibrationList, StrayLightCalibrationID)
    End Function

    Public Sub LoadStrayLightCalibrationComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshStrayLightList()
        LoadList(ComboBox, mStrayLightCalibrationList)
    End Sub

    Public Function CheckStrayLightCalibrationsforExisting(ByVal StrayLightCalibrationDescription As String, ByRef StrayLightCalibrationID As Integer) As Boolean
        RefreshStrayLightList()
        Return FindInList(mStrayLightCalibrationList, StrayLightCalibrationDescription, StrayLightCalibrationID)
    End Function

    Public Sub GetMultiPointCalibrationList(ByRef MultiPointCalibrations() As SybeRio.ListItem)
        RefreshMultiPointList()
        MultiPointCalibrations = mMultiPointCalibrationList
    End Sub

    Private Sub RefreshMultiPointList()
        mMultiPointCalibrationList = ReadList(MultiPointListSql(False))
    End Sub

    Public Function GetMultiPointCalibrationName(ByVal MultiPointCalibrationID As Integer) As String
        RefreshMultiPointList()
        Return NameInList(mMultiPointCalibrationList, MultiPointCalibrationID)
    End Function

    Public Sub LoadMultiPointCalibrationComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshMultiPointList()
        LoadList(ComboBox, mMultiPointCalibrationList)
    End Sub

    Public Function CheckMultiPointCalibrationsforExisting(ByVal MultiPointCalibrationDescription As String, ByRef MultiPointCalibrationID As Integer) As Boolean
        RefreshMultiPointList()
        Return FindInList(mMultiPointCalibrationList, MultiPointCalibrationDescription, MultiPointCalibrationID)
    End Function

    Public Sub GetLensDistortionCalibrationList(ByRef LensDistortionCalibrations() As SybeRio.ListItem)
        RefreshLensDistortionList()
        LensDistortionCalibrations = mLensDistortionCalibrations
    End Sub

    Private Sub RefreshLensDistortionList()
        mLensDistortionCalibrations = ReadList("SELECT [LensDistortionID], [Description] FROM [LensDistortion] ORDER BY [LensDistortionID]")
    End Sub

    Public Function GetLensDistortionCalibrationName(ByVal LensDistortionCalibrationID As Integer) As String
        RefreshLensDistortionList()
        Return NameInList(mLensDistortionCalibrations, LensDistortionCalibrationID)
    End Function

    Public Sub LoadLensDistortionCalibrationComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshLensDistortionList()
        LoadList(ComboBox, mLensDistortionCalibrations)
    End Sub

    Public Sub GetColorShiftCorrectionList(ByRef ColorShiftCorrections() As SybeRio.ListItem)
        RefreshColorShiftList()
        ColorShiftCorrections = mColorShiftCorrectionList
    End Sub

    Private Sub RefreshColorShiftList()
        mColorShiftCorrectionList = ReadList("SELECT [ID], [Description] FROM [ColorShiftCorrection] ORDER BY [ID]")
    End Sub

    Public Function GetColorShiftCorrectionName(ByVal ColorShiftCorrectionID As Integer) As String
        RefreshColorShiftList()
        Return NameInList(mColorShiftCorrectionList, ColorShiftCorrectionID)
    End Function

    Public Sub LoadColorShiftCorrectionComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshColorShiftList()
        LoadList(ComboBox, mColorShiftCorrectionList)
    End Sub

    Public Function CheckLensDistortionCalibrationsforExisting(ByVal LensDistortionDescription As String, ByRef LensDistortionID As Integer) As Boolean
        RefreshLensDistortionList()
        Return FindInList(mLensDistortionCalibrations, LensDistortionDescription, LensDistortionID)
    End Function

    Public Sub GetImageScalingCalibrationList(ByRef ImageScalingCalibrations() As SybeRio.ListItem)
        RefreshImageScalingList()
        ImageScalingCalibrations = mImageScalingCalibrationList
    End Sub

    Private Sub RefreshImageScalingList()
        mImageScalingCalibrationList = ReadList("SELECT [ID], [Description] FROM [ImageScalingCalibration] ORDER BY [ID]")
    End Sub

    Public Sub LoadImageScalingCalibrationComboBox(ByRef ComboBox As System.Windows.Forms.ComboBox)
        RefreshImageScalingList()
        LoadList(ComboBox, mImageScalingCalibrationList)
    End Sub

    Public Function GetImageScalingCalibrationName(ByVal ImageScalingCalibrationID As Integer) As String
        RefreshImageScalingList()
        Return NameInList(mImageScalingCalibrationList, ImageScalingCalibrationID)
    End Function

#End Region   'MeasurementSetup List Methods

#Region "DataBase Read/Write Methods"

    Friend Sub WriteColorCalibrationToDatabase(ByRef ColorCalibration As SybeRio.ColorCalibration)
        Using calibrations As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter,
              matrices As New PMSystem_MasterDataSetTableAdapters.ColorMatricesTableAdapter
            Dim table As PMSystem_MasterDataSet.ColorCalibrationsDataTable = calibrations.GetData()
            Dim row As DataRow = table.NewRow
            row("Description") = If(String.IsNullOrEmpty(ColorCalibration.Name), ColorCalibration.Description, ColorCalibration.Name)
            row("CalibrationType") = ColorCalibrationType.ColorMatrix
            row("CameraID") = CameraInformationCls.GetInstance.CameraID
            row("CalibrationDate") = Now
            row("Notes") = ColorCalibration.Description
            table.Rows.Add(row)
            calibrations.Update(table)
            ColorCalibration.ID = CInt(calibrations.GetData().Compute("MAX(ID)", ""))

            Dim rows As New PMSystem_MasterDataSet.ColorMatricesDataTable
            For Each matrix As ColorMatrix In ColorCalibration.ColorMatrices
                Dim values(,) As Single = matrix.Matrix
                Dim matrixRow As DataRow = rows.NewRow
                matrixRow("colorMatrixName") = matrix.Key
                matrixRow("pmccID") = ColorCalibration.ID
                For tristimulus As Integer = 0 To MatrixRows
                    For filter As Integer = 1 To MatrixColumns
                        matrixRow(MatrixColumn(tristimulus, filter)) = If(filter <= values.GetUpperBound(1), values(tristimulus, filter), 0.0F)
                    Next
                Next
                rows.Rows.Add(matrixRow)
            Next
            matrices.Update(rows)
        End Using
        RefreshColorCalList()
    End Sub

    Private Sub ReadColorCalibrationMatrices(ByRef colorcal As SybeRio.ColorCalibration)
        Using matrices As New PMSystem_MasterDataSetTableAdapters.ColorMatricesTableAdapter
            For Each row As DataRow In matrices.GetColorMatricesByColorCalID(colorcal.ID).Rows
                Dim key As String = CStr(row("colorMatrixName"))
                Dim values(MatrixRows, Math.Max(key.Length, MatrixColumns)) As Single
                For tristimulus As Integer = 0 To MatrixRows
                    For filter As Integer = 1 To MatrixColumns
                        values(tristimulus, filter) = If(IsDBNull(row(MatrixColumn(tristimulus, filter))), 0.0F, CSng(row(MatrixColumn(tristimulus, filter))))
                        If values(tristimulus, filter) <> 0 AndAlso filter <= colorcal.ColorFilters.GetUpperBound(0) Then colorcal.ColorFilters(filter) = True
                    Next
                Next
                colorcal.Add(New ColorMatrix(values, key))
            Next
        End Using
    End Sub

    Private Sub ReadColorCalibrationAdaptive(ByRef colorcal As SybeRio.AdaptiveColorCalibration)
        ' The colors are stored by the description of their color calibration.
        Dim ids As New List(Of Integer)
        For Each color As SybeRio.ListItem In ReadList("SELECT [ColorIndex], [ColorName] FROM [AdaptiveColorCalibration] WHERE [ColorCalibrationID] = @p0 ORDER BY [ColorIndex]", colorcal.ID)
            Dim id As Integer
            If Not CheckColorCalibrationsforExisting(color.Description, id) Then Continue For
            ids.Add(id)
            Dim member As SybeRio.ColorCalibration = TryCast(ReadColorCalibrationFromDatabase(id), SybeRio.ColorCalibration)
            If member IsNot Nothing Then colorcal.Add(member)
        Next
        colorcal.ColorCalibrationIDs = ids.ToArray
    End Sub

    ''' <summary>
    ''' This takes a Long ID, while the name, delete and list routines use Integer. An Integer ID
    ''' widens to Long implicitly, but a Long from here passed back to those routines needs a
    ''' narrowing conversion under Option Strict.
    ''' </summary>
    Friend Function ReadColorCalibrationFromDatabase(ByVal ColorCalibrationID As Long) As SybeRio.ColorCalBase

        Dim row As DataRow = ColorCalibrationRow(ColorCalibrationID)
        If row Is Nothing Then Return Nothing
        Dim result As ColorCalBase
        Select Case CInt(row("CalibrationType"))
            Case ColorCalibrationType.MultiArea
                result = New MultiAreaColorCalibration
            Case ColorCalibrationType.AdaptiveSelect
                result = New AdaptiveColorCalibration
            Case Else
                result = New SybeRio.ColorCalibration
        End Select
        result.ID = CInt(ColorCalibrationID)
        result.Description = If(IsDBNull(row("Description")), "", CStr(row("Description")))
        If TypeOf result Is MultiAreaColorCalibration Then
            ReadColorCalibrationMultiArea(DirectCast(result, MultiAreaColorCalibration))
        ElseIf TypeOf result Is AdaptiveColorCalibration Then
            ReadColorCalibrationAdaptive(DirectCast(result, AdaptiveColorCalibration))
        Else
            ReadColorCalibrationMatrices(DirectCast(result, SybeRio.ColorCalibration))
        End If
        Return result

    End Function

    Friend Function ReadImageScalingCalibrationfromDatabase(ByVal ImageScalingID As Integer) As TelriLor.Calibration.ImageScalingCalibrationClass
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
            Dim row As DataRow = adapter.GetData().Rows.Cast(Of DataRow).FirstOrDefault(Function(saved) CInt(saved("ID")) = ImageScalingID)
            If row Is Nothing Then Return Nothing
            Dim result As New TelriLor.Calibration.ImageScalingCalibrationClass
            result.ImageScalingCalibrationID = ImageScalingID
            result.ImageScalingCalibrationDesc = If(IsDBNull(row("Description")), "", CStr(row("Description")))
            If Not IsDBNull(row("LensSetID")) Then result.LensSetID = CInt(row("LensSetID"))
            If Not IsDBNull(row("LensDistortionID")) Then result.LensDistortionID = CInt(row("LensDistortionID"))
            If Not IsDBNull(row("CameraDistance")) Then result.CameraDistance = CSng(row("CameraDistance"))
            If Not IsDBNull(row("ScaleFactorCol")) Then result.ScaleFactorCol = CSng(row("ScaleFactorCol"))
            If Not IsDBNull(row("ScaleFactorRow")) Then result.ScaleFactorRow = CSng(row("ScaleFactorRow"))
            Return result
        End Using
    End Function

#End Region 'DataBase Read/Write Methods

    ''' <summary>
    ''' Because this is Friend, only code in this assembly can obtain the shared instance.
    ''' </summary>
    Friend Shared Function GetInstance() As TelriLor.Calibrations

        mMu.WaitOne()
        Try
            If mSingleton Is Nothing Then mSingleton = New TelriLor.Calibrations
            Return mSingleton
        Finally
            mMu.ReleaseMutex()
        End Try

    End Function

    Public Sub DeleteColorCalibrationFromDatabase(ByVal ColorCalibrationID As Integer)
        Using calibrations As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter,
              matrices As New PMSystem_MasterDataSetTableAdapters.ColorMatricesTableAdapter
            Dim table As PMSystem_MasterDataSet.ColorCalibrationsDataTable = calibrations.GetData()
            Dim row As DataRow = table.Rows.Find(ColorCalibrationID)
            If row Is Nothing Then Return
            matrices.DeleteColorMatricesByColorCalID(ColorCalibrationID)
            row.Delete()
            calibrations.Update(table)
        End Using
        RefreshColorCalList()
    End Sub

    Public Sub DeleteFlatFieldCalibrationFromDatabase(ByVal FlatFieldCalibrationID As Integer)
        Using calibrations As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter,
              images As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationImageTableAdapter
            images.DeleteFlatFieldCalibrationID(FlatFieldCalibrationID)
            calibrations.DeleteFlatFieldCalibrationID(FlatFieldCalibrationID)
        End Using
        RefreshFFList()
    End Sub

#Region "MultiAreaColorCalibrations"

    ''' <summary>
    ''' Displays a form that allows the user to create or select an existing true Color (multiarea) calibration.
    ''' </summary>
    ''' <param name="Measurement"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowMultiAreaColorCalibration(ByVal Measurement As SybeRio.Measurement) As Integer

        Using form As New MultiAreaColorCalibrationForm(Measurement)
            form.ShowDialog()
            Return form.NewColorCalID
        End Using

    End Function

#End Region  'MultiAreaColorCalibrations

#Region "FlatFieldHelperRoutines"

    ''' <summary>
    ''' Takes two images datewise and performs a standard flatfield, where both have a black image removed
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CompareImageFListbyDate(ByVal x As RiImageF, ByVal y As RiImageF) As Integer
        ' The signature fits Comparison(Of RiImageF), so List(Of RiImageF).Sort can take it
        ' through AddressOf. A negative result puts x first, zero means equal order, and a
        ' positive result puts y first.
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the FFCalibrationImageF given a specific position and binning
    ''' </summary>
    ''' <param name="FilterPosition"></param>
    ''' <param name="FilterPositionND"></param>
    ''' <param name="BinningX"></param>
    ''' <param name="BinningY"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFFCalibrationImageF(ByVal FilterPosition As Short, ByVal FilterPositionND As Short, ByVal BinningX As Integer, ByVal BinningY As Integer) As RiImageF

        ' The flat field calibration's image of the filter and ND filter (binning is the
        ' calibration's own).
        If FlatFieldCalibrationobj Is Nothing Then Return Nothing
        Return FlatFieldCalibrationobj.GetCalibrationImage(FilterPosition, FilterPositionND)

    End Function

#End Region

#Region "Color Calibration"

    ''' <summary>
    ''' This applies specific color calibrations given a measurement setup.  It also takes in a PMMeasurement
    ''' and changes it.
    ''' </summary>
    ''' <param name="PMMeasurement"></param>
    ''' <param name="MeasurementSetup"></param>
    ''' <param name="Imagesf"></param>
    ''' <remarks>Takes the color calibration profile in the MeasurementSetup, and converts the PixelArrays in the Measurement to the calibrated values in
    ''' PhotometricDataArrays in the Measurement.</remarks>
    Friend Shadows Sub ApplyColorCalibration(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementSetup As MeasurementSetup, ByVal Imagesf() As SybeRio.RiImageF)
        Dim colorCal As ColorCalBase = If(MeasurementSetup.ColorCalID = 0, Nothing, ReadColorCalibrationFromDatabase(MeasurementSetup.ColorCalID))
        If TypeOf colorCal Is SybeRio.ColorCalibration Then
            PMMeasurement.CreateMeasurement(Imagesf, DirectCast(colorCal, SybeRio.ColorCalibration))
        ElseIf TypeOf colorCal Is AdaptiveColorCalibration Then
            PMMeasurement.CreateMeasurement(Imagesf, DirectCast(colorCal, AdaptiveColorCalibration))
        ElseIf TypeOf colorCal Is MultiAreaColorCalibration Then
            PMMeasurement.CreateMeasurement(Imagesf, DirectCast(colorCal, MultiAreaColorCalibration))
        Else
            ' No color calibration: the standard matrix (X from filter 2, Y from 1, Z from 3).
            PMMeasurement.CreateMeasurement(Imagesf, New ColorMatrix().Matrix)
        End If
        ColorCalibrationObj = colorCal
    End Sub

#End Region ' Color Calibration


    ''' <summary>
    ''' Thresholds images and finds the crop's appropriately - 
    ''' Old function - scheduled for deletion and replacement with current methods
    ''' </summary>
    ''' <param name="MeasurementSetup"></param>
    ''' <param name="tempImage">The RiImage object</param>
    ''' <remarks></remarks>
    Friend Sub SetForCropThresholdingOld(ByVal MeasurementSetup As MeasurementSetup, ByVal tempImage As SybeRio.RiImage)
    End Sub

    ''' <summary>
    ''' Rectangle is a structure, so only the ByRef parameter lets the routine hand back a changed
    ''' crop. Passed ByVal, only a copy would change.
    ''' </summary>
    Friend Sub SetForCropThresholding(ByVal tempImage As SybeRio.RiImageF, ByVal MeasurementSetup As MeasurementSetup, ByRef FullCropRectangle As System.Drawing.Rectangle)

    End Sub

    ''' <summary>
    ''' This will run a modified ApplyColorCalibration on images to isolate reflective areas and leave the rest blank (completely background)
    ''' </summary>
    ''' <param name="Imagesf">Images to be cropped</param>
    ''' <param name="ms">Used to find the crop information if present</param>
    ''' <remarks></remarks>
    Friend Sub ApplyCropThresholding(ByRef Imagesf() As SybeRio.RiImageF, ByVal ms As MeasurementSetup)


    End Sub


    ''' <summary>
    ''' Makes an EXISTING photometric measurement into an intensity measurement so that all illumination intensities are "1" and
    ''' the ND filters are changed accordingly.
    ''' </summary>
    ''' <param name="PMMeasurement">The photometric measurement</param>
    ''' <param name="MeasurementSetup">The associated measurement setup</param>
    ''' <remarks>Use 'MakeMeasurementPhotometric' to make it photometric again.</remarks>
    Friend Sub MakeMeasurementintoIntensityMeasurement(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementSetup As MeasurementSetup)


    End Sub

    ''' <summary>
    ''' As the Default property, this is what obj(setup) reads. Because it takes a parameter, Visual
    ''' Basic allows it to be the default.
    ''' </summary>
    Default Public ReadOnly Property ScaleFactorCol(ByVal MeasurementSetup As MeasurementSetup) As Single
        Get
            Dim scaling As TelriLor.Calibration.ImageScalingCalibrationClass = ReadImageScalingCalibrationfromDatabase(MeasurementSetup.ImageScalingCalibrationID)
            Return If(scaling Is Nothing, 0.0F, scaling.ScaleFactorCol)
        End Get
    End Property

    ''' <summary>
    ''' Only one property can be Default, so this one must always be called by name.
    ''' </summary>
    Public ReadOnly Property ScaleFactorRow(ByVal MeasurementSetup As MeasurementSetup) As Single
        Get
            Dim scaling As TelriLor.Calibration.ImageScalingCalibrationClass = ReadImageScalingCalibrationfromDatabase(MeasurementSetup.ImageScalingCalibrationID)
            Return If(scaling Is Nothing, 0.0F, scaling.ScaleFactorRow)
        End Get
    End Property

    ''' <summary>
    ''' Applies the scale factors to the individual pixels in a picture that were gotten from the detectorsscaling calibration.
    ''' Firmly assumes that the RiImage is gray
    ''' </summary>
    ''' <param name="Image"></param>
    ''' <remarks>The calibration gives the size of a sensor pixel in microns; an image keeps its
    ''' pixel size in meters (its DistanceUnit is the unit it is shown in), a binned pixel the size of
    ''' the pixels it bins. A setup with no image scaling calibration leaves the image as it is.</remarks>
    Friend Sub ApplyScaleFactorstoImage(ByRef Image As SybeRio.RiImage, ByVal MeasurementSetup As MeasurementSetup)

        If MeasurementSetup.ImageScalingCalibrationID = 0 Then Return
        Dim scaling As TelriLor.Calibration.ImageScalingCalibrationClass = ReadImageScalingCalibrationfromDatabase(MeasurementSetup.ImageScalingCalibrationID)
        If scaling Is Nothing Then Return
        Dim metersPerMicron As Single = 1 / UOM.GetDistanceConversionFactor(DistanceUnitType.Micron)
        Image.ScaleFactorCol = scaling.ScaleFactorCol * metersPerMicron * Math.Max(1, CInt(Image.BinLevelCol))
        Image.ScaleFactorRow = scaling.ScaleFactorRow * metersPerMicron * Math.Max(1, CInt(Image.BinLevelRow))

    End Sub

    Friend Sub ModifyMeasSetupforColorCals(ByRef Measurementsetup As MeasurementSetup)


    End Sub

    ''' <summary>
    ''' Shows the Color Shift Calibration seen in the configure software.  This only has to be done
    ''' once for any hardware setup and does not need to be done again, as ColorShiftCorrections are
    ''' saved in the calibration database and identified by the serial number of the camera and dates.
    ''' The code will vet out the exact one that is to be used when the camera grabs an image.
    ''' </summary>
    ''' <param name="MeasurementSetupObj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowColorShiftCorrectionForm(ByVal MeasurementSetupObj As MeasurementSetup) As Integer

        Using form As New Calibration.ColorShiftCorrectionForm(MeasurementSetupObj)
            form.ShowDialog()
            If form.NewCalibrationID <> 0 Then MeasurementSetupObj.ColorShiftCorrectionID = form.NewCalibrationID
            Return form.NewCalibrationID
        End Using

    End Function

    ''' <summary>
    ''' The result is a two-dimensional PointF array, so read its extents with GetUpperBound(0) and
    ''' GetUpperBound(1). DefectListReturned is ByRef, so a new list may replace the caller's.
    ''' WhiteDots is False when omitted.
    ''' </summary>
    Friend Function PutDotsintoOrderedArray(ByVal RiImageFObj As SybeRio.RiImageF, ByVal ClusterSize As Integer, ByVal MinSize As Integer, ByVal ThresholdValue As Single, ByRef DefectListReturned As List(Of SybeRioCS.Defect), Optional ByVal WhiteDots As Boolean = False) As System.Drawing.PointF(,)

        ' The dots: groups of pixels darker (brighter for white dots) than ThresholdValue on a scale
        ' of 0 to 255 of the brightest pixel, pixels within ClusterSize of each other belonging to
        ' one group, of at least MinSize pixels.
        Dim pixels(,) As Single = RiImageFObj.GetImageArray
        Dim cols As Integer = pixels.GetLength(0)
        Dim rows As Integer = pixels.GetLength(1)
        Dim brightest As Single = Single.MinValue
        For Each value As Single In pixels
            brightest = Math.Max(brightest, value)
        Next
        Dim limit As Single = brightest * ThresholdValue / 255
        Dim inDot(cols - 1, rows - 1) As Boolean
        For col As Integer = 0 To cols - 1
            For row As Integer = 0 To rows - 1
                inDot(col, row) = If(WhiteDots, pixels(col, row) > limit, pixels(col, row) < limit)
            Next
        Next
        Dim reach As Integer = Math.Max(1, ClusterSize)
        DefectListReturned = New List(Of SybeRioCS.Defect)
        Dim seen(cols - 1, rows - 1) As Boolean
        For col As Integer = 0 To cols - 1
            For row As Integer = 0 To rows - 1
                If Not inDot(col, row) OrElse seen(col, row) Then Continue For
                Dim members As New List(Of Point)
                Dim pending As New Stack(Of Point)
                pending.Push(New Point(col, row))
                seen(col, row) = True
                While pending.Count > 0
                    Dim pixel As Point = pending.Pop
                    members.Add(pixel)
                    For x As Integer = Math.Max(0, pixel.X - reach) To Math.Min(cols - 1, pixel.X + reach)
                        For y As Integer = Math.Max(0, pixel.Y - reach) To Math.Min(rows - 1, pixel.Y + reach)
                            If inDot(x, y) AndAlso Not seen(x, y) Then
                                seen(x, y) = True
                                pending.Push(New Point(x, y))
                            End If
                        Next
                    Next
                End While
                If members.Count < MinSize Then Continue For
                Dim dot As New SybeRioCS.Defect
                dot.PixelList = members
                dot.Centroid = New PointF(CSng(members.Average(Function(member) member.X)), CSng(members.Average(Function(member) member.Y)))
                dot.BoundingBox = Rectangle.FromLTRB(members.Min(Function(member) member.X), members.Min(Function(member) member.Y), members.Max(Function(member) member.X) + 1, members.Max(Function(member) member.Y) + 1)
                DefectListReturned.Add(dot)
            Next
        Next
        If DefectListReturned.Count = 0 Then Return New PointF(-1, -1) {}

        ' Ordered into rows: a dot further down than half the dots' spacing starts a new row.
        Dim centroids As List(Of PointF) = DefectListReturned.Select(Function(dot) dot.Centroid).OrderBy(Function(centroid) centroid.Y).ToList
        Dim spacing As Double = If(centroids.Count < 2, 1, centroids.Select(Function(a) centroids.Where(Function(b) b <> a).Min(Function(b) Math.Sqrt((a.X - b.X) ^ 2 + (a.Y - b.Y) ^ 2))).OrderBy(Function(d) d).ElementAt(centroids.Count \ 2))
        Dim gridRows As New List(Of List(Of PointF))
        For Each centroid As PointF In centroids
            If gridRows.Count = 0 OrElse centroid.Y - gridRows.Last.First.Y > spacing / 2 Then gridRows.Add(New List(Of PointF))
            gridRows.Last.Add(centroid)
        Next
        Dim ordered(gridRows.Max(Function(gridRow) gridRow.Count) - 1, gridRows.Count - 1) As PointF
        For j As Integer = 0 To gridRows.Count - 1
            Dim sorted As List(Of PointF) = gridRows(j).OrderBy(Function(centroid) centroid.X).ToList
            For i As Integer = 0 To sorted.Count - 1
                ordered(i, j) = sorted(i)
            Next
        Next
        Return ordered

    End Function


    ''' <summary>
    ''' Both corner results come back through the ByRef Integers. The caller's values are
    ''' overwritten, not read.
    ''' </summary>
    Private Sub DetermineTopCorners(ByVal DefectList As List(Of SybeRioCS.Defect), ByRef TopLeft As Integer, ByRef TopRight As Integer, ByVal RiImageObj As RiImageBase)


    End Sub

    ''' <summary>
    ''' This returns an Integer rather than a Defect, so callers get a number back, not the dot
    ''' itself.
    ''' </summary>
    Private Function DetermineClosest(ByVal DefectList As List(Of SybeRioCS.Defect), ByVal CurrentDot As SybeRioCS.Defect, ByVal TopRightDot As SybeRioCS.Defect) As Integer


        Return Nothing

    End Function

    Public Sub UseReducedMemoryMode()

    End Sub

End Class
