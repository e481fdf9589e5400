Imports System.IO
Imports System.Drawing
Partial Public Class SpectrometerMeasurement

#Region "Class variables"
	' referenced to tungsten CCT color temp under the same level as
	'Ex. UOM = Irrardiance_Water_Per_Meter, Quantity = Irradiance
#End Region


#Region "Base Functions"

#Region "Private Functions"

	''' <summary>
	''' Power comes from ir but wavelength comes from mIrradiance. So ir must use the same
	''' index-to-wavelength grid as mIrradiance and hold at least EndWaveIndex + 1 points. Both
	''' index bounds are inclusive. The result is only returned; mCIEColor is not changed here.
	''' </summary>
	Private Function CalculateCIEColor(ByRef ir() As PointF, ByVal StartWaveIndex As Integer, ByVal EndWaveIndex As Integer) As CIEColor
		Dim mx As Single, my As Single, mz As Single 'Measurements in tristimulus values X,Y,Z at the spd wavelength (nm)
        Dim i As Integer 'Counter, passes spd index value
        For i = StartWaveIndex To EndWaveIndex 'Within the valid range find the measured index value of X,Y,Z by determining the reflectance value of the takuhakysu color data and summing x,y,z 
            Dim wl As Single 'wavelength value at the measured irradiance level
            wl = Me.mIrradiance(i).X
            mx += (ir(i).Y * CIE1931.XBar(wl)) 'x tristimulus value - X(the chromaticity's luminance) relative to the Red - Green Cone response
            my += (ir(i).Y * CIE1931.YBar(wl)) 'y tristimulus value - X(the chromaticity's luminance) relative to the Rwd - Green Cone response
            mz += (ir(i).Y * CIE1931.ZBar(wl)) 'z tristimulus value - Z relative to the Red V(x) response; brightness of blue
        Next
        ' Math.Abs keeps the tristimulus values non-negative when negative readings dominate a
        ' sum.
        Return New CIEColor(Math.Abs(mx), Math.Abs(my), Math.Abs(mz)) 'Copy the class variables to the function's return value (object & reference)

    End Function

	Private Function CalculateCIEColor(ByVal StartWaveIndex As Integer, ByVal EndWaveIndex As Integer, ByVal Mask(,) As Single, ByVal MaskIndex As Integer) As CIEColor
		Dim mx As Single, my As Single, mz As Single 'Measurements in tristimulus values X,Y,Z at the spd wavelength (nm)
		Dim i As Integer 'Counter, passes spd index value
		For i = StartWaveIndex To EndWaveIndex 'Within the valid range find the measured index value of X,Y,Z by determining the reflectance value of the takuhakysu color data and summing x,y,z 
			Dim wl As Single 'wavelength value at the measured irradiance level
			wl = Me.mIrradiance(i).X
			' Mask is indexed (MaskIndex, spectrum index), so its second dimension must reach
			' EndWaveIndex. A mask value of 0 removes that wavelength from all three sums.
			mx += (Me.mIrradiance(i).Y * Mask(MaskIndex, i) * CIE1931.XBar(wl)) 'x tristimulus value - X(the chromaticity's luminance) relative to the Red - Green Cone response
			my += (Me.mIrradiance(i).Y * Mask(MaskIndex, i) * CIE1931.YBar(wl)) 'y tristimulus value - X(the chromaticity's luminance) relative to the Rwd - Green Cone response
			mz += (Me.mIrradiance(i).Y * Mask(MaskIndex, i) * CIE1931.ZBar(wl)) 'z tristimulus value - Z relative to the Red V(x) response; brightness of blue
		Next
		Return New CIEColor(Math.Abs(mx), Math.Abs(my), Math.Abs(mz)) 'Copy the class variables to the function's return value (object & reference)

	End Function
#End Region

#Region "Public Class Scope Functions"

	''' <summary>
	''' This assumes evenly spaced wavelengths: (last X - first X) / (count - 1). For example, 380
	''' to 780 nm with 81 points gives 5 nm. It returns 0 for one point or none, which Intensity
	''' checks before dividing.
	''' </summary>
	Public Function WavelengthStep() As Single
        If Me.NbrWavelengths <= 1 Then Return 0
		Return (Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X - Me.mIrradiance(0).X) / (Me.mIrradiance.GetUpperBound(0))
	End Function

	''' <summary>
	''' An index outside the accepted range yields 0 instead of an exception.
	''' </summary>
	Public Function Wavelength(ByVal index As Integer) As Single
		If index < 0 Or index > Me.mIrradiance.GetUpperBound(0) Then
			Return 0
		Else
			Return Me.mIrradiance(index).X
		End If
	End Function
#End Region

#End Region


	''' <summary>
	''' Constructs a new SpectrometerMeasurement Object with default values
	''' </summary>
	Public Sub New()
		Initialize()
	End Sub


	''' <summary>
	''' Constructs a new SpectrometerMeasurement object using a Black Body temperature to create an associated irradiance array (SPD)
	''' </summary>
	Public Sub New(ByVal BlackBodyTemp As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single, ByVal NbrWavelengths As Integer)
		Dim tmpCIEColor As CIEColor
		Initialize()
		tmpCIEColor = Nothing
		' Above 5000 K the spectrum is daylight, otherwise it comes from GenerateReferenceSPD;
		' CalculateCRI uses the same split. The CIE color is not computed here. Cx, Cy and CCTemp
		' compute it on first read.
		If BlackBodyTemp > 5000 Then
			mIrradiance = IlluminantD.GenerateIlluminantD(BlackBodyTemp, WaveLengthBeg, WaveLengthEnd, NbrWavelengths, tmpCIEColor)
		Else
			mIrradiance = GenerateReferenceSPD(BlackBodyTemp, WaveLengthBeg, WaveLengthEnd, NbrWavelengths, tmpCIEColor)
		End If
	End Sub


#Region "Constructors"
	''' <summary>
	''' Constructs a new SpectrometerMeasurement object using an array (double) of Irradiance measurement to populate the associated irradiance array (SPD)
	''' </summary>
	Public Sub New(ByVal Irradiance() As Double, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single)
		Initialize()
		Me.ConvertDoubleSPDtoPointF(Irradiance, WaveLengthBeg, WaveLengthEnd)
		Me.CalculateCIEColor()
	End Sub

	''' <summary>
	''' Constructs a new SpectrometerMeasurement object using an array (single) of Irradiance measurements to populate the associated irradiance array (SPD)
	''' </summary>
	Public Sub New(ByVal Irradiance() As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single)
		Initialize()
		Me.ConvertSingleSPDtoPointF(Irradiance, WaveLengthBeg, WaveLengthEnd)
		Me.CalculateCIEColor()
	End Sub

	''' <summary>
	''' Construct a synthetic spectrum (reference spectrums) for CRI or CCT CIE puposes using the indicated file
	''' </summary>
	Public Sub New(ByVal SpectralDistributionFileName As String)
		If My.Computer.FileSystem.FileExists(SpectralDistributionFileName) = False Then
			MsgBox("Couldn't find the spectral distribution file")
		End If
		Me.ReadSPD(SpectralDistributionFileName)
	End Sub
#End Region

	''' <summary>
	''' Initialized the class variables to default values
	''' </summary>
	Private Sub Initialize()
		Me.mExposureTime = 0
		mMeasurementDateTime = Now
		Me.mDatabaseID = 0
		Me.mCIEColor = Nothing
		Me.mIrradiance = Nothing
		Me.mUOMQuantity = PhotometricTermType.Luminance
		Me.mUOM = PhotometricUnitType.Luminance_CandelaPerMeter
		' The -1 sentinel, together with the Nothing color, makes the CRI and the CIE color
		' compute on first read.
		Me.mCRI = -1
	End Sub

	''' <summary>
	''' Retrieves the currently measured irradiance value at the specified wavelength from the current measured irradiance spd 
	''' </summary>
	''' <param name="Wavelength"></param>
	''' <returns>Single Irradiance or the intensity of energy at the specified wavelength</returns>
	''' <remarks>Interpolates between measured values in the Irradiance array when values between measured irradiance nm values are sought </remarks>
	Public Function Intensity(ByVal Wavelength As Single) As Single
		Dim FIndex As Single 'Floating index interpolated from values of the Irradiance spd array
		Dim Index As Integer 'Integer index of the Irradiance spd array
		Dim i As Single
		Dim iDiff As Single
		' Outside the measured range, or with fewer than two points, the intensity is 0 rather
		' than an extrapolated value.
		If Wavelength < Me.mIrradiance(0).X Or Wavelength > Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X _
												 Or Me.WavelengthStep = 0 Then
			Return 0
		Else
			' This assumes evenly spaced points. For example, start 380, step 5 and Wavelength 387
			' give FIndex 1.4, so the result is Y(1) + 0.4 x (Y(2) - Y(1)).
			FIndex = (Wavelength - Me.mIrradiance(0).X) / Me.WavelengthStep
			Index = Fix(FIndex)
			If FIndex = Index Then 'If the index of the irradiance value sought is equal to the measured index return the measured irradiance unit of measure type or value
				i = Me.mIrradiance(Index).Y
			Else
				iDiff = Me.mIrradiance(Index + 1).Y - Me.mIrradiance(Index).Y
				i = (iDiff * (FIndex - Index)) + Me.mIrradiance(Index).Y
			End If
			Return i
		End If
	End Function
	''' <summary>
	''' Creates a copy of the existing SpectrometerMeasurement object at a different location in memory
	''' </summary>
	''' <returns>A Ref to the new copy of the SpectrometerMeasurement object</returns>
	Public Function Clone() As SpectrometerMeasurement
		Dim newM As SpectrometerMeasurement
		newM = New SpectrometerMeasurement()
		newM.mExposureTime = Me.mExposureTime
		newM.mMeasurementDateTime = Me.mMeasurementDateTime
		newM.mDatabaseID = Me.mDatabaseID
		newM.mUOM = Me.mUOM
		newM.mSaturationLevel = Me.mSaturationLevel
		newM.mUOMQuantity = Me.mUOMQuantity
		' This assigns the reference, so both measurements share one CIEColor instance. mCRI,
		' mNotes, mIsColorGambit and StandardSamples are not copied, so the new object's CRI is
		' recalculated on first read.
		newM.mCIEColor = Me.mCIEColor
		If Not Me.mIrradiance Is Nothing Then
			' PointF is a structure, so Array.Copy gives an independent spectrum that can be
			' edited without touching this one.
			Dim newArray(0 To Me.mIrradiance.GetUpperBound(0)) As PointF
			Array.Copy(Me.mIrradiance, newArray, Me.mIrradiance.Length)
			newM.mIrradiance = newArray
		End If
		Return newM
	End Function

	''' <summary>
	''' Sums the measured irradiance values within the 380nm to 500nm range and the 500nm to 780nm range.  Returns a ratio of Sum[500nm to 380 nm]/SumIrradiance[500nm to 780nm]
	''' </summary>
	''' <returns>Single ratio</returns>
	''' <remarks>Used to estimate a color temperature range or color compostion of the spectrum without using trisimulus parameters</remarks>
	Public Function RatioX1X2() As Single
		Return Me.CalculateX1X2Ratio()
	End Function

	''' <summary>
	''' Sums the measured irradiance values within the 380nm to 500nm range and the 500nm to 780nm range.  Returns a ratio of Sum[500nm to 380 nm]/SumIrradiance[500nm to 780nm]
	''' </summary>
	''' <returns>Single ratio</returns>
	''' <remarks>Used to estimate a color temperature range or color compostion of the spectrum without using trisimulus parameters</remarks>
	Private Function CalculateX1X2Ratio() As Single
		Dim i As Integer
		Dim wl As Single
		Dim x2 As Single = 0
		Dim x1 As Single = 0
		For i = 0 To Me.mIrradiance.GetUpperBound(0)
			wl = mIrradiance(i).X
			If wl >= 380 And wl < 500 Then
				x1 += (mIrradiance(i).Y * CIE1931.XBar(wl))
			ElseIf wl >= 500 And wl <= 780 Then
				x2 += (mIrradiance(i).Y * CIE1931.XBar(wl))
			End If
		Next i
		' x1 and x2 are XBar-weighted sums, not raw irradiance, and the result is x2 / x1, long
		' band over short band. No short-band signal gives Single.MaxValue, and no signal at all
		' gives 0. A point at exactly 500 nm counts toward x2.
		If x1 = 0 Then
			If x2 = 0 Then
				Return 0
			Else
				Return Single.MaxValue
			End If
		Else
			Return x2 / x1
		End If
	End Function


	''' <summary>
	''' Retrieves a compressed irradiance array to speed up writes to the database, if 1nm increments are smaller than the measured irradiance array then the compressed 
	'''     irradiance array is converted to a 1nm increments using the b-spline cubic interpolation technique.
	''' </summary>
	''' <param name="Format">Compresion format type</param>
	''' <param name="actualStepsSaved">Assignable return value, used to hold the number of irradiance values in the compressed array</param>
	''' <returns>A Byte array containing the measured irradiance values</returns>
	''' <remarks>RErequires the new array size to be less than the origianl and only returns those values(ie. removes unnessary irradiance values)</remarks>
	Public Function GetCompressedIrradianceArray(ByRef Format As CompressedFormat, Optional ByRef actualStepsSaved As Integer = Nothing) As Byte()
		' Format is always set to ICSharpShort; it is an output, and the caller's value is
		' ignored.
		Format = CompressedFormat.ICSharpShort

		Dim ir() As Single
		' This is the mean spacing of the stored points. For example, 380 to 780 nm over 81 points
		' gives 5 nm, so the spectrum is resampled to 1 nm before storage. Spacing under 1 nm
		' stores the raw values.
		Dim incr As Single = (Me.WavelengthEnd - Me.WavelengthBeg) / (Me.NbrWavelengths - 1)
		If incr >= 1 Then
			Dim Bez As New SybeRio.Interpolation.Bezier
			Dim pf() As PointF = Bez.Interpolate(Me.mIrradiance, Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, 1)
			ReDim ir(0 To pf.GetUpperBound(0))
			For i As Integer = 0 To pf.GetUpperBound(0)
				ir(i) = pf(i).Y
			Next i
		Else
			ReDim ir(0 To Me.mIrradiance.GetUpperBound(0))
			For i As Integer = 0 To Me.mIrradiance.GetUpperBound(0)
				ir(i) = Me.mIrradiance(i).Y
			Next i
		End If
		' This is a count of Single values, not bytes. Only Y values are stored, so a reader needs
		' the start wavelength and the step to rebuild the wavelength axis.
		actualStepsSaved = ir.Length
		Return CommonFunctions.CompressBytes(SybeRioCS.UnSafe.SingleToByte(ir))
	End Function

	''' <summary>
	''' Retrieves a compressed irradiance array from the current irradiance values using the current value range to spline the current values according to the indicated wavelength step size
	''' </summary>
	''' <param name="WavelengthStep">Typically 1 nm used for lux or gsm units of measure</param>
	''' <returns>Compressed irradiance array using the indicated step size</returns>
	''' <remarks>1nm is typically enough accuracy for color metric calculations, fine resolution is not reqired</remarks>
	Public Function GetCompressedIrradianceArray(ByRef Format As CompressedFormat, ByVal WavelengthStep As Single) As Byte()
		' This always resamples at WavelengthStep, even when that is finer than the measured
		' spacing. Format is overwritten as in the other overload.
		Format = CompressedFormat.ICSharpShort
		Dim Bez As New SybeRio.Interpolation.Bezier
		Dim pf() As PointF = Bez.Interpolate(Me.mIrradiance, Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, WavelengthStep)
		Dim ir(0 To pf.GetUpperBound(0)) As Single
		For i As Integer = 0 To pf.GetUpperBound(0)
			ir(i) = pf(i).Y
		Next i
		Return CommonFunctions.CompressBytes(SybeRioCS.UnSafe.SingleToByte(ir))
	End Function


	''' <summary>
	''' Property protocol to retrieve current color's Color rendition index(quality of colors under light source versus colors under an equally bright tungsten light)
	''' </summary>
	Public ReadOnly Property CRI() As Single
		Get
			' A negative mCRI means not yet calculated. CalculateCRI returns 0 on every failure,
			' so a failed calculation is cached as 0 and is not retried on later reads.
			If Me.mCRI < 0 Then
				Me.mCRI = Me.CalculateCRI
			End If
			Return mCRI
		End Get
	End Property
	''' <summary>
	''' The special colour rendering index Ri of each test colour sample, R1 first, from the calculation of CRI
	''' (their mean); Nothing when CRI cannot be worked out.
	''' </summary>
	Public ReadOnly Property SpecialCRI() As Single()
		Get
			If Me.mCRI < 0 Then Me.mCRI = Me.CalculateCRI
			Return mSpecialCRI
		End Get
	End Property
	Public ReadOnly Property Cx() As Single
		Get
			' The parameterless CalculateCIEColor must leave mCIEColor set, or the next line
			' throws.
			If Me.mCIEColor Is Nothing Then Me.CalculateCIEColor()
			Return Me.mCIEColor.Cx
		End Get
	End Property
	Public ReadOnly Property Cy() As Single
		Get
			If Me.mCIEColor Is Nothing Then Me.CalculateCIEColor()
			Return Me.mCIEColor.Cy
		End Get
	End Property
	Public ReadOnly Property CCTemp() As Single
		Get
			If Me.mCIEColor Is Nothing Then Me.CalculateCIEColor()
			Return Me.mCIEColor.CCTemp
		End Get
	End Property

	''' <summary>
	''' Calculates the measurement's color rendition index from the standard test color samples, returns 0 if it can't be calculated
	''' </summary>
	''' <returns>Color Rendition Index</returns>
	''' <remarks>Ra>70 = general lighting, 85>Ra>70 = commercial lighting, Ra>85 = lighting where color accuracy is important</remarks>
	Private Function CalculateCRI() As Single
		Dim deltaEIndex As Integer = 0
		Dim sum, CRi As Single
		sum = 0
		Dim tmpCIEColor As CIEColor = Nothing
		Dim refSPD As PointF() = Me.GetNormalizedSPD() 'Retrieves the current Irradiance values and normalizes the Y irradiance values to range between 0 and Max Irradiance Measured
		Try
			If StandardSamples Is Nothing Then Me.InitializeTestColorSampleArrays()

			' Or evaluates both sides, so a Nothing list throws on Count and the Catch below
			' returns 0, while an empty list returns 0 directly. Either way the result is 0, and
			' the CRI property then caches it.
			If StandardSamples Is Nothing Or StandardSamples.Count = 0 Then Return 0
			'Create Me's ColorTriple
			Dim DeltaE(StandardSamples.Count - 1) As Single
			Dim Special(StandardSamples.Count - 1) As Single
			' Work on a clone so that scaling to Y = 100 does not alter this measurement's cached
			' color. For example, Y = 0.4 gives a scale factor of 250.
			Dim tmpCCTemp As CIEColor = Me.CIEColor.Clone()
			If tmpCCTemp.Y = 0 Then Return 0
			tmpCCTemp.Scale(100 / tmpCCTemp.Y)
			' Below 1000 K no reference spectrum is built and the CRI is reported as 0.
			If tmpCCTemp.CCTempHighAccuracy < 1000 Then Return 0
			Dim SampleSPD() As PointF = Nothing 'Samples of Me's color as meausred under a pure black body radiator
			'Create Me's BlackBody Reference Irradiance Array (Spectrum) reading
            If tmpCCTemp.CCTempHighAccuracy > 5000 Then
                SampleSPD = IlluminantD.GenerateIlluminantD(tmpCCTemp.CCTempHighAccuracy, Me.WavelengthBeg, Me.WavelengthEnd, Me.NbrWavelengths, tmpCIEColor)
            Else
                SampleSPD = GenerateReferenceSPD(tmpCCTemp.CCTempHighAccuracy, Me.WavelengthBeg, Me.WavelengthEnd, Me.NbrWavelengths, tmpCIEColor)
            End If
            'Compare each color of Standard samples to my reference readings to determine their delta E's
            For Each bbConst As PointF() In Me.StandardSamples
                DeltaE(deltaEIndex) = Me.CalcuateDeltaE(refSPD, SampleSPD, bbConst, tmpCIEColor, tmpCCTemp)
                ' Special rendering index Ri = 100 - 4.6 x deltaE. For example, deltaE = 2 gives
                ' 90.8, and a deltaE above about 21.7 gives a negative Ri.
                sum += (100 - (4.6 * DeltaE(deltaEIndex)))
                Special(deltaEIndex) = 100 - (4.6 * DeltaE(deltaEIndex))
                deltaEIndex += 1
            Next
            ' This is the mean of the special indices over the samples, the general index.
            ' deltaEIndex is at least 1 here, because an empty list returned earlier.
            CRi = sum / deltaEIndex
            mSpecialCRI = Special
            Return CRi
        Catch ex As Exception
			Return 0
		End Try
	End Function

	''' <summary>
	''' Instanites an arraylist of test color samples to be used as the control colors during the CRI function call
	''' </summary>
	Private Sub InitializeTestColorSampleArrays()
		' With fewer than two wavelengths no step can be formed. StandardSamples then stays
		' Nothing, and CalculateCRI returns 0.
		If Me.NbrWavelengths > 1 Then
			Dim bez As New SybeRio.Interpolation.Bezier
			Dim step1 As Single = (Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X - Me.mIrradiance(0).X) / (Me.NbrWavelengths - 1)
			Dim TC As New CRI_TestColorSample
			Me.StandardSamples = New List(Of PointF())
			' TC is indexed 1 to 8. Each reflectance curve is resampled onto this measurement's
			' start, end and step so that CalcuateDeltaE can use matching indices. The list is
			' built once and then reused, and it keeps the grid that was current when it was
			' built.
			Me.StandardSamples.Add(bez.Interpolate(TC(1), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(2), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(3), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(4), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(5), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(6), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(7), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
			Me.StandardSamples.Add(bez.Interpolate(TC(8), Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, step1))
		End If
    End Sub

    ''' <summary>
    ''' Calculates the colored spectrum color's delta with the reference spectrum color under standard viewing conditions (Standard Daylight = D65 and Illuminate standard observer = 2degres)
    ''' </summary>
    ''' <returns>Single delta indicates the KMC color discernability index for the compare spectrm to the reference bb model</returns>
	Private Function CalcuateDeltaE(ByVal Irradiance() As PointF, ByVal ReferenceSPD() As PointF, ByVal SampleReflectance() As PointF, ByVal RefSource As CIEColor, ByVal TestSource As CIEColor) As Single
		Dim SamplemX, RefListmX, SamplemY, RefListmY, SamplemZ, RefListmZ As Single
		Dim i As Integer
		' All three arrays are read by the same index up to NbrWavelengths - 1, and wavelength
		' comes from Irradiance alone. ReferenceSPD and SampleReflectance must therefore lie on
		' the measurement's grid and be at least that long. A shorter array throws, and
		' CalculateCRI turns that into a CRI of 0.
		For i = 0 To Me.NbrWavelengths - 1
			Dim wl As Single = Irradiance(i).X
			SamplemX += Irradiance(i).Y * CIE1931.XBar(wl) * SampleReflectance(i).Y
			SamplemY += Irradiance(i).Y * CIE1931.YBar(wl) * SampleReflectance(i).Y
			SamplemZ += Irradiance(i).Y * CIE1931.ZBar(wl) * SampleReflectance(i).Y

			RefListmX += ReferenceSPD(i).Y * CIE1931.XBar(wl) * SampleReflectance(i).Y
			RefListmY += ReferenceSPD(i).Y * CIE1931.YBar(wl) * SampleReflectance(i).Y
			RefListmZ += ReferenceSPD(i).Y * CIE1931.ZBar(wl) * SampleReflectance(i).Y
		Next
		Dim CTRef As New CIEColor(Math.Abs(RefListmX), Math.Abs(RefListmY), Math.Abs(RefListmZ))
		Dim CTTest As New CIEColor(Math.Abs(SamplemX), Math.Abs(SamplemY), Math.Abs(SamplemZ))
        ' Only the test-lit sample is chromatically adapted. The reference-lit sample is compared
        ' as computed, with RefSource as the white for DeltaE.
        Dim newCT As CIEColor = CTTest.ChromaticallyAdapt(RefSource, TestSource)
		Return newCT.DeltaE(CTRef, RefSource)
	End Function

	''' <summary>
	''' Spreads the values evenly from WaveLengthBeg to WavelengthEnd. Five values from 400 to 420
	''' land on 400, 405, 410, 415 and 420. A single value gives a zero divisor, which makes its
	''' wavelength NaN.
	''' </summary>
	Private Sub ConvertSingleSPDtoPointF(ByVal SPD() As Single, ByVal WaveLengthBeg As Single, ByVal WavelengthEnd As Single)
		Dim CurrentWavelength As Single
		ReDim mIrradiance(SPD.Count - 1)
		For i = 0 To SPD.Count - 1
			CurrentWavelength = (WavelengthEnd - WaveLengthBeg) / (SPD.Count - 1) * i + WaveLengthBeg
			mIrradiance(i) = New PointF(CurrentWavelength, SPD(i))
		Next
	End Sub

	''' <summary>
	''' This drops the wavelengths, so the result is only meaningful together with the source's
	''' start and step.
	''' </summary>
	Private Function ConvertPointFtoSingleSPD(ByVal pointFSPD() As PointF) As Single()
		Dim singleSPD(0 To pointFSPD.GetUpperBound(0)) As Single
		For i As Integer = 0 To pointFSPD.GetUpperBound(0)
			singleSPD(i) = pointFSPD(i).Y
		Next i
		Return singleSPD
	End Function

	''' <summary>
	''' F1 fluorescent spectrum, scaled so that its 435 nm peak is 1.0. Exposure time and date are
	''' set to fixed or current values, not measured ones.
	''' </summary>
	Private Sub GenerateF1Spectrum()
		mMeasurementDateTime = Now
		Const integrationTime As Single = 100
		mExposureTime = integrationTime
		'F1DaylightFlourescent
		Dim f1(0 To 80) As Single
		f1(0) = 0.0428211582452059 'at 380nm
		f1(1) = 0.054041676271005 'at 385nm
		f1(2) = 0.0673230993282142 'at 390nm
		f1(3) = 0.0794595851829733 'at 395nm
		f1(4) = 0.118387909106198 'at 400nm
		f1(5) = 0.446301817305151 'at 405nm
		f1(6) = 0.14037096948405 'at 410nm
		f1(7) = 0.142889860964735 'at 415nm
		f1(8) = 0.160522095057157 'at 420nm
		f1(9) = 0.178383337427055 'at 425nm
		f1(10) = 0.196015570201747 'at 430nm
		f1(11) = 1.0 'at 435nm
		f1(12) = 0.387909318521633 'at 440nm
		f1(13) = 0.245477441314255 'at 445nm
		f1(14) = 0.259903819879902 'at 450nm
		f1(15) = 0.272269282947958 'at 455nm
		f1(16) = 0.28326081515627 'at 460nm
		f1(17) = 0.291962444623382 'at 465nm
		f1(18) = 0.297687195747587 'at 470nm
		f1(19) = 0.301122042828198 'at 475nm
		f1(20) = 0.302953956677106 'at 480nm
		f1(21) = 0.301580041174365 'at 485nm
		f1(22) = 0.30066407485039 'at 490nm
		f1(23) = 0.294252341841335 'at 495nm
		f1(24) = 0.286695656985943 'at 500nm
		f1(25) = 0.279367977349987 'at 505nm
		f1(26) = 0.270895363345955 'at 510nm
		f1(27) = 0.263338678490563 'at 515nm
		f1(28) = 0.25692694582199 'at 520nm
		f1(29) = 0.25303409999083 'at 525nm
		f1(30) = 0.252576137190571 'at 530nm
		f1(31) = 0.256010981834401 'at 535nm
		f1(32) = 0.264025663690932 'at 540nm
		f1(33) = 0.635218730804289 'at 545nm
		f1(34) = 0.390428220755741 'at 550nm
		f1(35) = 0.310281659676135 'at 555nm
		f1(36) = 0.328142883546731 'at 560nm
		f1(37) = 0.343714199184914 'at 565nm
		f1(38) = 0.355392718082746 'at 570nm
		f1(39) = 0.418823000934887 'at 575nm
		f1(40) = 0.447675759944495 'at 580nm
		f1(41) = 0.354476750783921 'at 585nm
		f1(42) = 0.341424318771695 'at 590nm
		f1(43) = 0.324021065093442 'at 595nm
		f1(44) = 0.302725002051837 'at 600nm
		f1(45) = 0.279138983616179 'at 605nm
		f1(46) = 0.254637059572821 'at 610nm
		f1(47) = 0.229677127457372 'at 615nm
		f1(48) = 0.204946192966406 'at 620nm
		f1(49) = 0.182276155784334 'at 625nm
		f1(50) = 0.160751091269172 'at 630nm
		f1(51) = 0.141973895613231 'at 635nm
		f1(52) = 0.124112667383535 'at 640nm
		f1(53) = 0.108312345853495 'at 645nm
		f1(54) = 0.0950309119209501 'at 650nm
		f1(55) = 0.0833524195759628 'at 655nm
		f1(56) = 0.0732768467656754 'at 660nm
		f1(57) = 0.0643462343392095 'at 665nm
		f1(58) = 0.0565605711215005 'at 670nm
		f1(59) = 0.049919855048353 'at 675nm
		f1(60) = 0.0441951003220143 'at 680nm
		f1(61) = 0.0393863061043444 'at 685nm
		f1(62) = 0.0382413566775874 'at 690nm
		f1(63) = 0.0327455916051727 'at 695nm
		f1(64) = 0.0295397302121219 'at 700nm
		f1(65) = 0.0272498284308329 'at 705nm
		f1(66) = 0.0247309357455955 'at 710nm
		f1(67) = 0.0219830552725525 'at 715nm
		f1(68) = 0.0201511333753032 'at 720nm
		f1(69) = 0.0185482024836814 'at 725nm
		f1(70) = 0.0176322423811951 'at 730nm
		f1(71) = 0.017174260425929 'at 735nm
		f1(72) = 0.0167162805276448 'at 740nm
		f1(73) = 0.0155713311387622 'at 745nm
		f1(74) = 0.0158003211372162 'at 750nm
		f1(75) = 0.014655370076882 'at 755nm
		f1(76) = 0.0155713311387622 'at 760nm
		f1(77) = 0.0158003211372162 'at 765nm
		f1(78) = 0.0139684004306138 'at 770nm
		f1(79) = 0.0119074881161961 'at 775nm
		f1(80) = 0.00984657647385282 'at 780nm
		' The count and the end points set the spacing: 81 values over 380 to 780 nm give 5 nm.
		' Adding or removing a value shifts the wavelength of every point.
		Me.ConvertSingleSPDtoPointF(f1, 380, 780)
		Me.CalculateCIEColor()
	End Sub

	Private Sub GenerateF4Spectrum()
		mMeasurementDateTime = Now
		Const integrationTime As Single = 100
		mExposureTime = integrationTime
		Dim f4(0 To 80) As Single
		f4(0) = 0.0188243066190755 'at 380nm
		f4(1) = 0.0231175688900871 'at 385nm
		f4(2) = 0.0287318357108017 'at 390nm
		f4(3) = 0.03236459596878 'at 395nm
		f4(4) = 0.0663804453241362 'at 400nm
		f4(5) = 0.45409513077143 'at 405nm
		f4(6) = 0.0643989435586281 'at 410nm
		f4(7) = 0.0525099080068584 'at 415nm
		f4(8) = 0.0581241748275731 'at 420nm
		f4(9) = 0.0637384416482878 'at 425nm
		f4(10) = 0.0693527084690025 'at 430nm
		f4(11) = 1.0 'at 435nm
		f4(12) = 0.265191557668494 'at 440nm
		f4(13) = 0.0842140022910891 'at 445nm
		f4(14) = 0.089167766582308 'at 450nm
		f4(15) = 0.0931307814689328 'at 455nm
		f4(16) = 0.096103035152609 'at 460nm
		f4(17) = 0.0987450478823672 'at 465nm
		f4(18) = 0.100396300294062 'at 470nm
		f4(19) = 0.101717311675502 'at 475nm
		f4(20) = 0.102047554705757 'at 480nm
		f4(21) = 0.102047554705757 'at 485nm
		f4(22) = 0.103698807117452 'at 490nm
		f4(23) = 0.101056812646547 'at 495nm
		f4(24) = 0.0990752947177398 'at 500nm
		f4(25) = 0.0984147951406751 'at 505nm
		f4(26) = 0.0994055548812315 'at 510nm
		f4(27) = 0.103698807117452 'at 515nm
		f4(28) = 0.11261558473709 'at 520nm
		f4(29) = 0.128797890970455 'at 525nm
		f4(30) = 0.154887721586427 'at 530nm
		f4(31) = 0.191875830450948 'at 535nm
		f4(32) = 0.241743733137841 'at 540nm
		f4(33) = 0.746036999751866 'at 545nm
		f4(34) = 0.499009246755651 'at 550nm
		f4(35) = 0.458388400372757 'at 555nm
		f4(36) = 0.539299851230372 'at 560nm
		f4(37) = 0.616908846701238 'at 565nm
		f4(38) = 0.681638061353185 'at 570nm
		f4(39) = 0.801849403675142 'at 575nm
		f4(40) = 0.867239082498349 'at 580nm
		f4(41) = 0.768824320079018 'at 585nm
		f4(42) = 0.757595813824478 'at 590nm
		f4(43) = 0.731175688900871 'at 595nm
		f4(44) = 0.690554844505446 'at 600nm
		f4(45) = 0.641677731175689 'at 605nm
		f4(46) = 0.585865260239166 'at 610nm
		f4(47) = 0.52840163052742 'at 615nm
		f4(48) = 0.476221916409977 'at 620nm
		f4(49) = 0.414795249497444 'at 625nm
		f4(50) = 0.360964331160341 'at 630nm
		f4(51) = 0.314398940919809 'at 635nm
		f4(52) = 0.270145303815892 'at 640nm
		f4(53) = 0.231505950213307 'at 645nm
		f4(54) = 0.198150587422406 'at 650nm
		f4(55) = 0.168758262201477 'at 655nm
		f4(56) = 0.143989428147351 'at 660nm
		f4(57) = 0.121862609876676 'at 665nm
		f4(58) = 0.103368562244049 'at 670nm
		f4(59) = 0.0871862613705114 'at 675nm
		f4(60) = 0.0739762190137832 'at 680nm
		f4(61) = 0.0630779431239622 'at 685nm
		f4(62) = 0.0561426666942454 'at 690nm
		f4(63) = 0.0459048856945507 'at 695nm
		f4(64) = 0.0389696166130632 'at 700nm
		f4(65) = 0.03401585294688 'at 705nm
		f4(66) = 0.0290620866890162 'at 710nm
		f4(67) = 0.0244385725160862 'at 715nm
		f4(68) = 0.0211360637657154 'at 720nm
		f4(69) = 0.0178335553166809 'at 725nm
		f4(70) = 0.0161822978753981 'at 730nm
		f4(71) = 0.0151915463735283 'at 735nm
		f4(72) = 0.0138705417766233 'at 740nm
		f4(73) = 0.0122192865436944 'at 745nm
		f4(74) = 0.0122192865436944 'at 750nm
		f4(75) = 0.0108982829685397 'at 755nm
		f4(76) = 0.0115587855461584 'at 760nm
		f4(77) = 0.0118890368364679 'at 765nm
		f4(78) = 0.0102377779486474 'at 770nm
		f4(79) = 0.00858652560769674 'at 775nm
		f4(80) = 0.00627476864663915 'at 780nm
		' Same grid as F1: 81 values from 380 to 780 nm, 5 nm apart, with the 1.0 peak at 435 nm.
		Me.ConvertSingleSPDtoPointF(f4, 380, 780)
		Me.CalculateCIEColor()
	End Sub

	Private Sub GenerateH38HT100Spectrum()
		mMeasurementDateTime = Now
		Const integrationTime As Single = 100
		mExposureTime = integrationTime
		Dim h38HT100(0 To 79) As Single
		h38HT100(0) = 0.0116674648918669
		h38HT100(1) = 0.0303725619887885
		h38HT100(2) = 0.025968846324173
		h38HT100(3) = 0.143343852949649
		h38HT100(4) = 0.348797501447058
		h38HT100(5) = 0.0529924053073672
		h38HT100(6) = 0.0250126141257461
		h38HT100(7) = 0.0265268012531701
		h38HT100(8) = 0.0399770861241776
		h38HT100(9) = 0.139478119548067
		h38HT100(10) = 0.811518132171462
		h38HT100(11) = 0.119890007995875
		h38HT100(12) = 0.0318914577014568
		h38HT100(13) = 0.0231482609491296
		h38HT100(14) = 0.0202224828134939
		h38HT100(15) = 0.0181232231135008
		h38HT100(16) = 0.0175848597980544
		h38HT100(17) = 0.0176403016357796
		h38HT100(18) = 0.0165678261210569
		h38HT100(19) = 0.0162244074605255
		h38HT100(20) = 0.018645592148738
		h38HT100(21) = 0.0275746266811308
		h38HT100(22) = 0.0203361865374827
		h38HT100(23) = 0.0149123978988923
		h38HT100(24) = 0.0145906302394335
		h38HT100(25) = 0.0155189186876074
		h38HT100(26) = 0.0159060580171466
		h38HT100(27) = 0.0165638216538458
		h38HT100(28) = 0.0178337884176085
		h38HT100(29) = 0.0217142741808835
		h38HT100(30) = 0.0319494119108244
		h38HT100(31) = 0.109477605038858
		h38HT100(32) = 1.0
		h38HT100(33) = 0.191202982977551
		h38HT100(34) = 0.0341638075216635
		h38HT100(35) = 0.0280001260566615
		h38HT100(36) = 0.0281671682840012
		h38HT100(37) = 0.0485844676074178
		h38HT100(38) = 0.692966288246779
		h38HT100(39) = 0.454645448858567
		h38HT100(40) = 0.036094863412934
		h38HT100(41) = 0.0240272023065052
		h38HT100(42) = 0.0191764006596822
		h38HT100(43) = 0.0169633159109575
		h38HT100(44) = 0.015165036624031
		h38HT100(45) = 0.0137479530960032
		h38HT100(46) = 0.0132527317521116
		h38HT100(47) = 0.0140674831627139
		h38HT100(48) = 0.0132181271934238
		h38HT100(49) = 0.0123665769753072
		h38HT100(50) = 0.0117390116802564
		h38HT100(51) = 0.0104464890437976
		h38HT100(52) = 0.0111491978821921
		h38HT100(53) = 0.0110394739537792
		h38HT100(54) = 0.0114700943907772
		h38HT100(55) = 0.0109632797169727
		h38HT100(56) = 0.010509084360907
		h38HT100(57) = 0.0112744759801812
		h38HT100(58) = 0.0095615241677672
		h38HT100(59) = 0.0107455308202584
		h38HT100(60) = 0.0136921701331946
		h38HT100(61) = 0.0218565134449083
		h38HT100(62) = 0.00968994737768484
		h38HT100(63) = 0.0103380474239408
		h38HT100(64) = 0.0131022465416717
		h38HT100(65) = 0.0117797229844045
		h38HT100(66) = 0.00915214489199584
		h38HT100(67) = 0.00975393999514802
		h38HT100(68) = 0.00890409963001701
		h38HT100(69) = 0.0107792265814575
		h38HT100(70) = 0.0101288174943075
		h38HT100(71) = 0.00981368267961083
		h38HT100(72) = 0.00762556032134753
		h38HT100(73) = 0.0100327818310706
		h38HT100(74) = 0.0100743283602377
		h38HT100(75) = 0.00686574628375342
		h38HT100(76) = 0.0850852084086161
		h38HT100(77) = 0.0864842466182229
		h38HT100(78) = 0.0853029257664703
		h38HT100(79) = 0.0833691970014403

		' 80 values over 385 to 780 nm give 5 nm spacing, which places the 1.0 peak at index 32 at
		' 545 nm.
		Me.ConvertSingleSPDtoPointF(h38HT100, 385, 780)
		Me.CalculateCIEColor()
	End Sub

	Private Sub GenerateLuxilonWW2880()
		mMeasurementDateTime = Now
		Const integrationTime As Single = 100
		mExposureTime = integrationTime
		Dim LuxilonWW2880(0 To 76) As Single
		LuxilonWW2880(0) = 0.00000229697047063585
		LuxilonWW2880(1) = 0.00000188811785313956
		LuxilonWW2880(2) = 0.00000418826862377541
		LuxilonWW2880(3) = 0.00000639812973468965
		LuxilonWW2880(4) = 0.0000102050886075577
		LuxilonWW2880(5) = 0.0000162620436204005
		LuxilonWW2880(6) = 0.0000218406754319744
		LuxilonWW2880(7) = 0.0000255053099229328
		LuxilonWW2880(8) = 0.0000288970526645953
		LuxilonWW2880(9) = 0.0000320241376689041
		LuxilonWW2880(10) = 0.0000367031165851538
		LuxilonWW2880(11) = 0.0000460879932502946
		LuxilonWW2880(12) = 0.0000607911600754557
		LuxilonWW2880(13) = 0.0000767636005921253
		LuxilonWW2880(14) = 0.0000855925208695346
		LuxilonWW2880(15) = 0.0000856900699544234
		LuxilonWW2880(16) = 0.0000883735824154895
		LuxilonWW2880(17) = 0.0000932011035971057
		LuxilonWW2880(18) = 0.0000961554633535855
		LuxilonWW2880(19) = 0.0000972416028896757
		LuxilonWW2880(20) = 0.000102784143905974
		LuxilonWW2880(21) = 0.000110109498847821
		LuxilonWW2880(22) = 0.000120134307272015
		LuxilonWW2880(23) = 0.000131354568184525
		LuxilonWW2880(24) = 0.0001443336454233
		LuxilonWW2880(25) = 0.000156798168400517
		LuxilonWW2880(26) = 0.000167909204395695
		LuxilonWW2880(27) = 0.000178064966840875
		LuxilonWW2880(28) = 0.000188000220508996
		LuxilonWW2880(29) = 0.000197836246952412
		LuxilonWW2880(30) = 0.000206166060341493
		LuxilonWW2880(31) = 0.000213813819761906
		LuxilonWW2880(32) = 0.000220635370840367
		LuxilonWW2880(33) = 0.000226529796043114
		LuxilonWW2880(34) = 0.000231220308850959
		LuxilonWW2880(35) = 0.000235248701824285
		LuxilonWW2880(36) = 0.000239324515471206
		LuxilonWW2880(37) = 0.000243408981783288
		LuxilonWW2880(38) = 0.000248058892465972
		LuxilonWW2880(39) = 0.000252772968467748
		LuxilonWW2880(40) = 0.000258909050971393
		LuxilonWW2880(41) = 0.000267097460085362
		LuxilonWW2880(42) = 0.00027776881719911
		LuxilonWW2880(43) = 0.000287887933014219
		LuxilonWW2880(44) = 0.000299037551167409
		LuxilonWW2880(45) = 0.000309171098245959
		LuxilonWW2880(46) = 0.000317411465725613
		LuxilonWW2880(47) = 0.000322716714012967
		LuxilonWW2880(48) = 0.000321274133096582
		LuxilonWW2880(49) = 0.000315494627435461
		LuxilonWW2880(50) = 0.000303680751734007
		LuxilonWW2880(51) = 0.000288034667762399
		LuxilonWW2880(52) = 0.000266851697983439
		LuxilonWW2880(53) = 0.000244548049675186
		LuxilonWW2880(54) = 0.000222225102713007
		LuxilonWW2880(55) = 0.000196939034062134
		LuxilonWW2880(56) = 0.000173156210934956
		LuxilonWW2880(57) = 0.000150151040680577
		LuxilonWW2880(58) = 0.000129854819785099
		LuxilonWW2880(59) = 0.000110230866518316
		LuxilonWW2880(60) = 0.0000932935675703032
		LuxilonWW2880(61) = 0.0000786357921082226
		LuxilonWW2880(62) = 0.0000663032678837186
		LuxilonWW2880(63) = 0.0000548512487815209
		LuxilonWW2880(64) = 0.0000457852659944334
		LuxilonWW2880(65) = 0.0000376504581775442
		LuxilonWW2880(66) = 0.0000324286738772886
		LuxilonWW2880(67) = 0.0000270017475326586
		LuxilonWW2880(68) = 0.0000216830902847579
		LuxilonWW2880(69) = 0.0000192839104359257
		LuxilonWW2880(70) = 0.0000161913162331522
		LuxilonWW2880(71) = 0.0000140435471522034
		LuxilonWW2880(72) = 0.0000113976974954219
		LuxilonWW2880(73) = 0.0000100394481139433
		LuxilonWW2880(74) = 0.00000892984907693537
		LuxilonWW2880(75) = 0.00000761774747429848
		LuxilonWW2880(76) = 0.00000700164165703313
		' 77 values over 400 to 780 nm give 5 nm spacing. These values are not scaled to a peak of
		' 1 (the largest is about 0.00032), so tristimulus values from this spectrum are small
		' too. CalculateCRI rescales Y to 100 before using them.
		Me.ConvertSingleSPDtoPointF(LuxilonWW2880, 400, 780)
		Me.CalculateCIEColor()
	End Sub

End Class
