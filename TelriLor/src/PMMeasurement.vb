Imports RiOleDbEngine
Imports RadiantCamera30
Imports RadiantImaging.Camera
Imports SybeRio
Partial Public Class PMMeasurement
	Inherits Measurement

	''' <summary>
	''' Raised only through InformofInformationChanged. The property setters call MeasurementChanged
	''' instead and do not raise it.
	''' </summary>
	Public Event MeasurementInformationChanged(ByVal that As PMMeasurement)

	Private mColorShiftCorrectionDescription As String
    Private mCompressSaveType As SybeRio.CompressedFormat
    Private mCurrent As Single
    Private mDigitizingSpeed As RadiantImaging.Camera.CameraEnumerators.DigitizingSpeed
    Private mFlatFieldCalibrationName As String
    Private mFluxScalingFactor As Single
    Private mImageScalingCalDescription As String
    Private mLensDistortionDescription As String
    Private mMeasurementSetupDescription As String
    Private mMultiPointCalibrationDescription As String
    Private mModelNumber As String
    Private mSourceRatedFlux As Single
    Private mStrayLightCalibrationDescription As String
    Private mTechnician As String
    Private mVoltage As Single
    Private mSpectrometerMeasurement As SybeRio.SpectrometerMeasurement

    ''' <summary>
    ''' Returns this same instance typed as the base class, not a copy, so changes made through the
    ''' result affect this measurement.
    ''' </summary>
    Public Function Measurement() As SybeRio.Measurement

        Return Me

    End Function


    Public Sub New(ByVal xyzPath As String)
        MyBase.New(xyzPath)
    End Sub

    Public Sub New(ByVal Bitmap As Bitmap, Optional ByVal TransformMethod As SybeRio.MeasurementBase.TransformMethod = 0, Optional ByVal Content As SybeRio.MeasurementBase.MeasurementContentType = 3)
        MyBase.New(Bitmap, TransformMethod, Content)
    End Sub

	Public Property ColorShiftCorrectionDescription() As String
		Get
			Return mColorShiftCorrectionDescription
		End Get
		Set(ByVal value As String)
            mColorShiftCorrectionDescription = value
            ' Every assignment calls MeasurementChanged, even when the value is unchanged. Most
            ' setters in this class follow the same rule.
            MeasurementChanged()

		End Set
	End Property

	''' <summary>
    ''' Create a new PMMeas object as a copy of "another object"
    ''' </summary>
    ''' <param name="MyClone"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Clone(ByRef MyClone As PMMeasurement)
        ' MyClone is ByRef, so a Nothing argument is replaced by a fresh copy. This path cannot
        ' recurse, because the parameterless Clone always passes a new, non-Nothing instance back
        ' into this method.
        If MyClone Is Nothing Then
            MyClone = CType(Clone(), PMMeasurement)
            Return
        End If

        ' Base members are copied first and the fields below afterwards, so these assignments are
        ' the values the clone keeps. Each one except CompressSaveType also calls
        ' MeasurementChanged on the clone.
        ClonePMMeasBaseMembers(MyClone, Me)

        'Clone the PMMeas object.
        With Me
	      MyClone.ColorShiftCorrectionDescription = .ColorShiftCorrectionDescription
	      MyClone.CompressSaveType = .CompressSaveType
	      MyClone.Current = .Current
	      MyClone.DigitizingSpeed = .DigitizingSpeed
	      MyClone.FlatFieldCalibrationName = .FlatFieldCalibrationName
	      MyClone.FluxScalingFactor = .FluxScalingFactor
	      MyClone.ImageScalingCalDescription = .ImageScalingCalDescription
	      MyClone.LensDistortionDescription = .LensDistortionDescription
	      MyClone.measurementSetupDescription = .measurementSetupDescription
	      MyClone.MultiPointCalibrationDescription = .MultiPointCalibrationDescription
	      MyClone.ModelNumber = .ModelNumber
	      MyClone.SourceRatedFlux = .SourceRatedFlux
	      MyClone.StrayLightDescription = .StrayLightDescription
	      MyClone.Technician = .Technician
	      MyClone.Voltage = .Voltage
        End With
    End Sub

    Public Property CompressSaveType() As SybeRio.CompressedFormat
        Get
            Return mCompressSaveType
        End Get
        Set(ByVal Value As SybeRio.CompressedFormat)
            ' Unlike the other setters here, CompressSaveType does not call MeasurementChanged.
            mCompressSaveType = Value
        End Set
    End Property

    Public Property Current() As Single
        Get
            Return mCurrent
        End Get
        Set(ByVal Value As Single)
            mCurrent = Value
            MeasurementChanged()
        End Set
    End Property

	Public Property DigitizingSpeed() As RadiantImaging.Camera.CameraEnumerators.DigitizingSpeed
		Get
			Return mDigitizingSpeed
		End Get
		Set(ByVal Value As RadiantImaging.Camera.CameraEnumerators.DigitizingSpeed)
			mDigitizingSpeed = Value
			MeasurementChanged()
		End Set
	End Property

	Public Property FlatFieldCalibrationName() As String
		Get
			Return mFlatFieldCalibrationName
		End Get
		Set(ByVal Value As String)
            mFlatFieldCalibrationName = Value
            MeasurementChanged()
		End Set
	End Property

	Public Property FluxScalingFactor() As Single
		Get
			Return mFluxScalingFactor
		End Get
		Set(ByVal Value As Single)
            mFluxScalingFactor = Value
            MeasurementChanged()
		End Set
	End Property

	Public Property ImageScalingCalDescription() As String
            Get
                Return mImageScalingCalDescription
            End Get
            Set(ByVal Value As String)
                mImageScalingCalDescription = Value
                MeasurementChanged()
            End Set

        End Property

        Public Property LensDistortionDescription() As String
            Get
                Return mLensDistortionDescription
            End Get
            Set(ByVal Value As String)
                mLensDistortionDescription = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property MeasurementSetupDescription() As String
            Get
                Return mMeasurementSetupDescription
            End Get
            Set(ByVal Value As String)
                mMeasurementSetupDescription = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property MultiPointCalibrationDescription() As String
            Get
                Return mMultiPointCalibrationDescription
            End Get
            Set(ByVal Value As String)
                mMultiPointCalibrationDescription = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property ModelNumber() As String
            Get
                Return mModelNumber
            End Get
            Set(ByVal Value As String)
                mModelNumber = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property SourceRatedFlux() As Single
            Get
                Return mSourceRatedFlux
            End Get
            Set(ByVal Value As Single)
                mSourceRatedFlux = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property StrayLightDescription() As String
            Get
                Return mStrayLightCalibrationDescription
            End Get
            Set(ByVal Value As String)
                mStrayLightCalibrationDescription = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property Technician() As String
            Get
                Return mTechnician
            End Get
            Set(ByVal Value As String)
                mTechnician = Value
                MeasurementChanged()
            End Set
        End Property

        Public Property Voltage() As Single
            Get
                Return mVoltage
            End Get
            Set(ByVal Value As Single)
                mVoltage = Value
                MeasurementChanged()
            End Set
        End Property

        ''' <summary>
        ''' Always returns a new instance, filled through the ByRef overload.
        ''' </summary>
        Public Overloads Function Clone() As PMMeasurement

            Dim MyClone As PMMeasurement

            MyClone = New PMMeasurement

            Me.Clone(MyClone)

            Return MyClone

        End Function

        ''' <summary>
        ''' The cast makes the call bind to Measurement's Clone. On a PMMeasurement reference it
        ''' would resolve to the Clone overload in this class, which calls this method again without
        ''' end.
        ''' </summary>
        Friend Shared Sub ClonePMMeasBaseMembers(ByRef MyClone As PMMeasurement, ByVal MySource As PMMeasurement) 'Add this here to allow for cloning instances of the base class.

            DirectCast(MySource, Measurement).Clone(MyClone)

        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        'Copy constructor
        Public Sub New(ByVal m As Measurement)
            ' Only the base state is copied from m. The fields declared in this class keep their
            ' defaults of Nothing and 0; the intensity table is taken from m's image.
            MyBase.New()

            m.Clone(Me)
            LoadIntensityTable()

        End Sub

	Public Overrides Sub Initialize()

        MyBase.Initialize()

		' Runs after base initialization, so whatever CreateMeasurementDefaults assigns is the
		' value left in place.
		CreateMeasurementDefaults(Me)

	End Sub

        ''' <summary>
        ''' In point-measurement mode the dialog edits a new intensity measurement built from the
        ''' engine's measurement. That new object replaces PMEngineObj.PMMeasurement whether or not
        ''' the dialog is cancelled. In other modes the dialog edits this instance.
        ''' </summary>
        Public Sub ShowMeasurementInformationForm(ByVal ParentForm As System.Windows.Forms.Form, ByRef PMEngineObj As PMEngine)
            Dim StartingMeasurementName As String = Name

            PMEngineObj.PMEngineRef = PMEngineObj
            Dim frm As frmMeasurementInformation = New frmMeasurementInformation
            frm.MyParent = ParentForm
            frm.mPMMeasIn = Me
            frm.IsNewMeasurement = IsNew
            frm.mPMEngineObj = PMEngineObj

            Dim result As DialogResult = Nothing

            Dim PmMeas As PMMeasurement
            If PMEngineObj.Mode = PMEngine.enumRadiantMode.Point_Measurement Then
                ' create new measurement for intensity
                PmMeas = PMMeasurement.CreateIntensityMeasurement(PMEngineObj.PMMeasurement, PMEngineObj.GoniometerType)
                PmMeas.Initialize()
                result = frm.DoShowDialog(PmMeas, PmMeas, PMEngineObj.DBSettings1)
                PMEngineObj.PMMeasurement = PmMeas
            Else
                result = frm.DoShowDialog(Me, Me, PMEngineObj.DBSettings1)
            End If
            If frm.Canceled = False Then
                ' The trimmed name from the dialog is set on this instance.
                Name = frm.txtMeasurementName.Text.Trim
                If StartingMeasurementName.Trim = "" Or _
                StartingMeasurementName.Trim = Name Then
                    'This is a Save operation.
                Else
                    'This is a Save As operation.
                End If
            End If

        End Sub

    Private Sub InformofInformationChanged()
        RaiseEvent MeasurementInformationChanged(Me)
    End Sub


    ''' <summary>
    ''' Add overload for disk write support
    ''' </summary>
    ''' <param name="PMEngineObj"></param>
    ''' <param name="writeDelagate">delegate used to write to data and disk</param>
    ''' <remarks></remarks>
    Public Sub ShowMeasurementInformationForm(ByRef PMEngineObj As PMEngine, Optional ByVal writeDelagate As PMMeasurement.writeToDatabaseDelegate = Nothing)
        Dim StartingMeasurementName As String = Name

        PMEngineObj.PMEngineRef = PMEngineObj
        Dim frm As frmMeasurementInformation = New frmMeasurementInformation
        frm.mPMMeasIn = Me
        frm.IsNewMeasurement = IsNew
        frm.mPMEngineObj = PMEngineObj

        Dim result As DialogResult = Nothing

        Dim PmMeas As PMMeasurement
        ' The engine's measurement is read only in point mode. An intensity measurement is built
        ' only when its IL has more than one entry in its first dimension.
        If PMEngineObj.Mode = PMEngine.enumRadiantMode.Point_Measurement AndAlso PMEngineObj.PMMeasurement.IL.GetLength(0) > 1 Then
            ' create new measurement for intensity
            PmMeas = PMMeasurement.CreateIntensityMeasurement(PMEngineObj.PMMeasurement, PMEngineObj.GoniometerType)
            PmMeas.Initialize()
            result = frm.DoShowDialog(PmMeas, PmMeas, PMEngineObj.DBSettings1, writeDelagate)
            ' Replaces the engine's measurement even when the dialog is cancelled.
            PMEngineObj.PMMeasurement = PmMeas
        Else
            result = frm.DoShowDialog(Me, Me, PMEngineObj.DBSettings1, writeDelagate)
        End If
        If frm.Canceled = False Then
            Name = frm.txtMeasurementName.Text.Trim
            If StartingMeasurementName.Trim = "" Or _
            StartingMeasurementName.Trim = Name Then
                'This is a Save operation.
            Else
                'This is a Save As operation.
            End If
        Else
			'Reset measurement name on cancel.  Will break if a measurement name already has char limiter.
			Dim limiterIndex As Integer = Name.IndexOf(CStr(char_limiter))
			' Everything from the first limiter on is removed, so "Lamp" followed by the limiter
			' and "2" becomes "Lamp". A name without the limiter is left as is.
			If limiterIndex >= 0 Then
				Name = Name.Remove(limiterIndex)
			End If
		End If

    End Sub

    ''' <summary>
    ''' Shows a form with no measurement or engine attached. The DialogResult is returned as
    ''' MsgBoxResult by numeric value, and OK through No have the same numbers in both enums.
    ''' </summary>
    Public Function ShowMeasurementInformationForm() As MsgBoxResult

        Dim form = New frmMeasurementInformation()

        Return form.ShowDialog()

    End Function

	''' <summary>
	''' Builds a new measurement the size of SubFrameRegion from the cropped current layer.
	''' Reference data and names are then copied only for the content kinds whose arrays hold data.
	''' </summary>
	Public Function CropOut(ByVal SubFrameRegion As Rectangle) As PMMeasurement

		' A measurement with an image is cropped in its image (Measurement.CropOut keeps the
		' rectangle's right and bottom), and its intensities are taken from the cropped image.
		If NbrCols > 0 Then Return New PMMeasurement(MyBase.CropOut(New Rectangle(SubFrameRegion.X, SubFrameRegion.Y, SubFrameRegion.Width - 1, SubFrameRegion.Height - 1)))

		'create a new PMMeasurement of the specified size
		Dim PMMeasTemp As PMMeasurement = New PMMeasurement()

        PMMeasTemp.ResetSize(SubFrameRegion.Width, SubFrameRegion.Height)

		Dim iTemp(0, 0) As Single
		iTemp = Me.iPassFilterCrop(ILayer, SubFrameRegion, CType(MeasurementContentType, SybeRio.MeasurementBase.MeasurementContentType))

		Dim n As Integer
        'Should make the translation internally in this class. To handle all content types.
		PMMeasTemp.ReplaceAllFrom(iTemp)

		'CropOut Reference Data and Name
		If IL.GetLength(0) > 0 Then
			PMMeasTemp.ReferenceData(ILayer, MeasurementContentType.Angular_Luminance) = Me.ReferenceData(ILayer, MeasurementContentType.Angular_Luminance)
			PMMeasTemp.ReferenceNames(ILayer, MeasurementContentType.Angular_Luminance) = Me.ReferenceNames(ILayer, MeasurementContentType.Angular_Luminance)
        End If
        If Ixyz.GetLength(0) > 0 Then
            ' Content types 0 to 2 go with Ixyz. The Icoord loop below adds 3 to reach types 3 and
            ' 4.
            For n = 0 To 2
                PMMeasTemp.ReferenceData(ILayer, MeasurementContentTypeN(n)) = Me.ReferenceData(ILayer, MeasurementContentTypeN(n))
                PMMeasTemp.ReferenceNames(ILayer, MeasurementContentTypeN(n)) = Me.ReferenceNames(ILayer, MeasurementContentTypeN(n))
            Next
        End If
        If Icoord.GetLength(0) > 0 Then
            For n = 0 To 1
                PMMeasTemp.ReferenceData(ILayer, MeasurementContentTypeN(n + 3)) = Me.ReferenceData(ILayer, MeasurementContentTypeN(n + 3))
                PMMeasTemp.ReferenceNames(ILayer, MeasurementContentTypeN(n + 3)) = Me.ReferenceNames(ILayer, MeasurementContentTypeN(n + 3))
            Next
        End If

        Return PMMeasTemp

    End Function


    Public Function Threshold(ByVal ThresholdValue As Single, ByVal ThresholdMethod As ImageProcess.ThresholdMethod, ByVal ThresholdArea As Rectangle) As PMMeasurement

        Dim measTemp As New PMMeasurement

        PreRegister(measTemp) 'Clone and initialize a new temp measurement.

        ' The Y image is cut at the threshold inside ThresholdArea (X and Z masked with it), and the
        ' intensities follow the thresholded image.
        If NbrCols > 0 Then
            ImageProcess.Threshold(Me, MeasurementBase.TristimlusType.TrisY, ThresholdMethod, ThresholdValue, ThresholdArea).Clone(measTemp)
            measTemp.LoadIntensityTable()
        End If

        Return measTemp
    End Function

    Public Shared Operator +(ByVal PMMeasurement1 As PMMeasurement, ByVal PMMeasurement2 As PMMeasurement) As PMMeasurement

		Return ArithmaticOperator(PMMeasurement1, PMMeasurement2, "+")
	End Operator
	Public Shared Operator -(ByVal PMMeasurement1 As PMMeasurement, ByVal PMMeasurement2 As PMMeasurement) As PMMeasurement

		Return ArithmaticOperator(PMMeasurement1, PMMeasurement2, "-")

	End Operator
    Public Shared Operator /(ByVal PMMeasurement1 As PMMeasurement, ByVal PMMeasurement2 As PMMeasurement) As PMMeasurement

        Return ArithmaticOperator(PMMeasurement1, PMMeasurement2, "/")
    End Operator
    Public Shared Operator *(ByVal PMMeasurement1 As PMMeasurement, ByVal PMMeasurement2 As PMMeasurement) As PMMeasurement

        Return ArithmaticOperator(PMMeasurement1, PMMeasurement2, "*")
	End Operator

	Public Property SpectrometerMeasurement() As SybeRio.SpectrometerMeasurement
		Get
			Return mSpectrometerMeasurement
		End Get
		Set(ByVal Value As SybeRio.SpectrometerMeasurement)
			mSpectrometerMeasurement = Value
		End Set
    End Property

    ''' <summary>
    ''' uses the angular luminance data from the image and converts it to total flux
    ''' output in table 1 (intensity data)
    ''' </summary>
    ''' <param name="PMMeas"></param>
    ''' <remarks></remarks>
    Friend Shared Function CreateIntensityMeasurement(ByVal PMMeas As PMMeasurement, ByVal GType As GoniometerType) As PMMeasurement

		'Code review changes:
		'(1) Renamed (IL,IntensityLuminancePMMeas,PMMeas etc. -> wIL (weighted IL)
		'     where needed to better match industry nomenclature.
		'(2) Made loop less efficient but more readable
		'     ( reference arrays once or twice instead of three or four times)
		'(3) Simplified repeated calcs: instead of 2*pi*PI/180, do plain radian
		' 	math: 1.254830 - (390/176880000)*a^2 where a in radians.

		Dim PMMeasTable2 = New PMMeasurement() ' an empty "copy" of table 2 (intensity measurement) to fill in

		Dim yWorkDown, yWorkUp As Integer
		Dim LocY As Integer
		Dim nFiFirstColumn As Integer ' with shifted local Fi column angles
		Dim nFiLastColumn As Integer 'with shifted local Fi column angles
		Dim wIL As Single ' Intensity Luminance weighted by area sin(Theta)
		Dim TAFi As Single ' Thresh area in steradians in the Fi column direction
		Dim TAEl As Single ' Thresh area in the elevation direction....

		Dim dblRadInRI As Double = (390 / (REGIONINSPHERE_4PI_RI - REGIONINSPHERE_0PI_RI))

		Dim sin1_a As Single ' To hold f[a] = (1 - sin(a))
		Dim sin1_a_prime As Single ' To hold f[a] = (1 - sin(a))
		Dim vertical_increment, horizontal_increment As Single ' to hold the vertical and horizontal increment from the measurement

        ' Set up on the new measurement, the size of PMMeas's table, before the loop reads its XMin and XMax.
        PMMeasTable2.TwoDEEArray = False
        PMMeasTable2.ResetSize(PMMeas.IL.GetLength(0), PMMeas.IL.GetLength(1))
        PMMeasTable2.DetermineViewHorAngle()
		PMMeasTable2.DetermineCF()

        For nFiLocalColumn As Integer = PMMeasTable2.XMin To PMMeasTable2.XMax
            nFiFirstColumn = nFiLocalColumn 'acceptable solution to error if square array used (in case user didn't verify/correct automatic corner selection)
            nFiLastColumn = nFiFirstColumn

            ' There exist two Fi for every 1 Theta. One when we are in the top 180 degree region another when we are in the first 180 degrees of the bottom region.

            ' Truncated "real" thresh area for this Theta = Theta_outer - Theta_inner. <- where this angle first and last occur in a sin(theta) weighted
            'horizontal angle.
            ' In later code this angle will thus serve as a normalizing constant.

            TAFi = 4 * Math.PI
            ' If this is a 2.0 degree sample, Dfi will be a constant subtraction of 2 degrees which is what we want.
            TAEl = PMMeasTable2.RegionTAStr(2 * REGIONINSPHERE_4PI_RI)

            With PMMeas
                yWorkDown = REGIONINSPHERE_4PI_RI
                yWorkUp = REGIONINSPHERE_0PI_RI

                For LocY = .YMin To .YMax Step .DyAngleIncrement
                    ' LocY 60 gives 1 - sin 30° = 0.5, and the next step at LocY 62 gives 1 - sin
                    ' 31° ≈ 0.4850, so the divisor in wIL is about 0.0150. The two sines draw
                    ' closer as LocY/2 nears 90°, so the divisor shrinks toward 0 there.
                    sin1_a = CSng(1 - Math.Sin((LocY / 2) * PI_OVER_180))

                    ' (Math.PI / 180) = PI_OVER_180
                    sin1_a_prime = CSng(1 - Math.Sin(((LocY + 2) / 2) * PI_OVER_180))
                    ' The angle one step of 2 ahead, the same angle used for sin1_a_prime.
                    vertical_increment = LocY + 2
                    horizontal_increment = CSng((PI_OVER_180 * (1.254830 - dblRadInRI * vertical_increment ^ 2)))

                    wIL = .IL(nFiLocalColumn, LocY) / WhitePointAdjust(LocY) * sin1_a * TAFi / (sin1_a - sin1_a_prime)
                    PMMeasTable2.IL(nFiLocalColumn, LocY) = wIL

                Next
            End With

        Next

        'Values Backward from spec, reverse to go forward.
        For index = PointOfInterest.Nominal To PointOfInterest.Tolerance
            ' The loop runs Nominal through Tolerance, so it depends on their order in
            ' PointOfInterest.
            PMMeasTable2.ReferenceData(CIE, index) = InvertOrderOfArray(PMMeasTable2.ReferenceData(CIE, index))
        Next
        For index = PointOfInterest.Nominal To PointOfInterest.Tolerance
            PMMeasTable2.ReferenceData(ColorImaging, index) = InvertOrderOfArray(PMMeasTable2.ReferenceData(ColorImaging, index))
        Next

		' These five are the only fields this function copies from PMMeas.
		With PMMeasTable2
			.ImageScalingCalDescription = PMMeas.ImageScalingCalDescription
            .CompressSaveType = PMMeas.CompressSaveType
			.LensDistortionDescription = PMMeas.LensDistortionDescription
			.MeasurementSetupDescription = PMMeas.MeasurementSetupDescription
			.Technician = PMMeas.Technician
		End With

		Return PMMeasTable2

	End Function

End Class
