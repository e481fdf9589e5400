#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Math
Imports System.Xml.Serialization
Imports SybeRio.ChartRoutines
Imports SybeRio.ColorConversion
Imports SybeRio.Interpolation

#End Region

<Serializable()> _
Partial Public Class SpectrometerMeasurement

	Public Event MeasurementDisplay As MeasurementDisplayEventHandler

	Private mColorGambit As SpectrometerColorGamut
	Private mIsColorGambit As Boolean = False
	Private StandardSamples As List(Of PointF())
	Private mCRI As Single
	Private mSpecialCRI() As Single

#Region "Initialization"

	''' <summary>
	'''   Interpolate the sample to a specific constant interval.
	''' </summary>
	''' <param name="NewStepSize">New interval size to interpolate to.</param>
	Public Sub InterpolateSPD(ByVal NewStepSize As Single)

		Dim i As Interpolation.Bezier = New Interpolation.Bezier

		Me.mIrradiance = i.Interpolate(Me.mIrradiance, Me.mIrradiance(0).X, Me.mIrradiance(Me.mIrradiance.GetUpperBound(0)).X, NewStepSize)

	End Sub


	''' <summary>
	'''   Create an empty SpectrometerMeasurement object.  This object is not associated 
	'''   with a LightFrame and has only a <see cref="CIEColor" /> associated with it and a
	'''   spectral distribution.
	''' </summary>
	''' <param name="LightSource">Predetermined spectral distribution.</param>
	''' <remarks>
	'''   When created from this constructor, the Measurement is very similar to a 
	'''   <see cref="LightFrame" /> object, but doesn't contain the raw Image.  Instead,
	'''   it contains the raw and corrected spectral distribution.
	''' </remarks>
	Public Sub New(ByVal LightSource As LightSourceEnum)

		Initialize()

		Select Case LightSource
			Case LightSourceEnum.WhiteLED : GenerateWhiteLEDSpectrum()
			Case LightSourceEnum.LED4 : GenerateLED4()
			Case LightSourceEnum.Phosphor : GeneratePhosphor()
			Case LightSourceEnum.CoolWhiteFL : GenerateCoolWhiteFL()
			Case LightSourceEnum.DaylightFL : GenerateDaylightFL()
			Case LightSourceEnum.TriPhosphorFL : GenerateTriPhosphorFL()
			Case LightSourceEnum.MetalHalide : GenerateMetalHalide()
			Case LightSourceEnum.Mercury : GenerateMercury()
			Case LightSourceEnum.HPS : GenerateHPS()
			Case LightSourceEnum.SuperHPS : GenerateSuperHPS()
			Case LightSourceEnum.Incandescent : GenerateIncandescent()
			Case LightSourceEnum.NEODIMIUMIncandescent : GenerateNEODIMIUMIncandescent()
			Case LightSourceEnum.LPS : GenerateLPS()
			Case LightSourceEnum.LED3_457_540_605 : GenerateLED3_457_540_605()
			Case LightSourceEnum.LED3_473_545_612 : GenerateLED3_473_545_616()
			Case LightSourceEnum.LED3_465_546_614 : GenerateLED3_465_546_614()
			Case LightSourceEnum.LED3_455_547_623 : GenerateLED3_455_547_623()
			Case LightSourceEnum.LED3_Yellow : GenerateLED3_Yellow()
			Case LightSourceEnum.LED4_461_526_576_624 : GenerateLED4_461_526_576_624()
			Case LightSourceEnum.LED4_447_512_573_627 : GenerateLED4_447_512_573_627()
			Case LightSourceEnum.LED4_NoYellow : GenerateLED4_NoYellow()
			Case LightSourceEnum.LED4_WithYellow : GenerateLED4_WithYellow()
			Case LightSourceEnum.LED_Ph_Yag : GeneratePh_LED_YAG()
			Case LightSourceEnum.Luxilon_WW2880 : GenerateLuxilonWW2880()
			Case LightSourceEnum.PHOS_1 : GeneratePHOS_1()
			Case LightSourceEnum.PHOS_2 : GeneratePHOS_2()
			Case LightSourceEnum.PHOS_3 : GeneratePHOS_3()
			Case LightSourceEnum.PHOS_4 : GeneratePHOS_4()

			Case LightSourceEnum.IllumA : GenerateIllumA()
			Case LightSourceEnum.D65 : GenerateD65()
			Case LightSourceEnum.Imagine_D65 : GenerateEEW()
			Case LightSourceEnum.Ideal_Prime_Color : GenerateIdealPrimeColor()
			Case LightSourceEnum.PlanckVariableT : GeneratePlanckVariableT()

			Case LightSourceEnum.F1 : GenerateF1Spectrum()
			Case LightSourceEnum.F2 : GenerateCIEF2()
			Case LightSourceEnum.F3 : GenerateCIEF3()
			Case LightSourceEnum.F4 : GenerateF4Spectrum()
			Case LightSourceEnum.F5 : GenerateCIEF5()
			Case LightSourceEnum.F6 : GenerateCIEF6()
			Case LightSourceEnum.F7 : GenerateCIEF7()
			Case LightSourceEnum.F8 : GenerateCIEF8()
			Case LightSourceEnum.F9 : GenerateCIEF9()
			Case LightSourceEnum.F10 : GenerateCIEF10()
			Case LightSourceEnum.F11 : GenerateCIEF11()
			Case LightSourceEnum.F12 : GenerateCIEF12()
			Case LightSourceEnum.AW : GenerateAW()


			Case LightSourceEnum.C100S54 : GenerateC100S54()
			Case LightSourceEnum.C100S54C : GenerateC100S54C()

			Case LightSourceEnum.F32T8_TL830 : GenerateF32T8_TL830()
			Case LightSourceEnum.F32T8_TL835 : GenerateF32T8_TL835()
			Case LightSourceEnum.F32T8_TL841 : GenerateF32T8_TL841()
			Case LightSourceEnum.F32T8_TL850 : GenerateF32T8_TL850()
			Case LightSourceEnum.F32T8_TL865_PLUS : GenerateF32T8_TL865_PLUS()

			Case LightSourceEnum.F34CW_RS_EW : GenerateF34CW_RS_EW()
			Case LightSourceEnum.F34T12WW_RS_EW : GenerateF34T12WW_RS_EW()
			Case LightSourceEnum.F40C50 : GenerateF40C50()
			Case LightSourceEnum.F40C75 : GenerateF40C75()
			Case LightSourceEnum.F40CWX : GenerateF40CWX()
			Case LightSourceEnum.F40DX : GenerateF40DX()
			Case LightSourceEnum.F40DXTP : GenerateF40DXTP()
			Case LightSourceEnum.F40N : GenerateF40N()
			Case LightSourceEnum.F34T12_LW_RS_EW : GenerateF34T12_LW_RS_EW()

			Case LightSourceEnum.H38HT100Spectrum : GenerateH38HT100Spectrum()
			Case LightSourceEnum.H38JA100DX : GenerateH38JA100DX()

			Case LightSourceEnum.MHC100_U_MP_3K : GenerateMHC100_U_MP_3K()
			Case LightSourceEnum.MHC100_U_MP_4K : GenerateMHC100_U_MP_4K()

			Case LightSourceEnum.SDW_T_100W_LV : GenerateSDW_T_100W_LV()

			Case Else
				GenerateLED3()

		End Select

	End Sub

#End Region

#Region "Transform SPD"

	''' <summary>
	''' Reshapes a copy of this spectrum until its colour point lies within MaxDUV of TargetColor,
	''' or MaxIterations is reached. Only the target's chromaticity counts: a copy of it takes this
	''' measurement's Lv, and TargetColor itself is left as it was.
	''' </summary>
	Public Function TransformSPD(ByVal TargetColor As CIEColor, ByVal SourceType As SourceTypeEnum, _
																		ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement

		Dim CutoffIndex1 As Integer
		Dim CutoffIndex4 As Integer
		Dim sm As SpectrometerMeasurement
		Dim ir As PointF() = Me.mIrradiance
		Dim i As Integer
		Dim j As Integer

		'Normalize cutoff
		'#################################################################################
		Dim NormalizedTarget As CIEColor
		' CIEColor is a reference type, so the target is worked on as a copy: SetLxy here and the
		' scaling in each pass leave the TargetColor that was passed in as it was.
		NormalizedTarget = TargetColor.Clone
		NormalizedTarget.SetLxy(Me.CIEColor.Lv, TargetColor.Cx, TargetColor.Cy)

		' Takes the last point at or below 700 nm with positive irradiance as the upper cutoff. If
		' no point qualifies, CutoffIndex4 stays 0.
		For i = ir.GetUpperBound(0) To 0 Step -1

			If ir(i).X <= 700 Then
				If ir(i).Y > 0 Then
					CutoffIndex4 = i
					Exit For
				End If
			End If

		Next i

		' Takes the first point at or above 400 nm with positive irradiance as the lower cutoff.
		' If none qualifies, CutoffIndex1 stays 0.
		For j = 0 To ir.GetUpperBound(0)

			If ir(j).X >= 400 Then
				If ir(j).Y > 0 Then
					CutoffIndex1 = j
					Exit For
				End If
			End If

		Next j

		' Each source type only chooses the two wavelengths that split the visible range into
		' three bands, plus the starting smoothing. Any unlisted type uses the generic split.
		Select Case SourceType
			Case SourceTypeEnum.White3Color
				sm = TransformSPD3ColorLED(NormalizedTarget, CutoffIndex1, CutoffIndex4, MaxDUV, MaxIterations)

			Case SourceTypeEnum.WhiteLED
				sm = TransformSPDWhiteLED(NormalizedTarget, CutoffIndex1, CutoffIndex4, MaxDUV, MaxIterations)

			Case SourceTypeEnum.WhiteBlackBody
				sm = TransformSPDWhiteBlackBody(NormalizedTarget, CutoffIndex1, CutoffIndex4, MaxDUV, MaxIterations)

			Case Else
				sm = TransformSPDGeneric(NormalizedTarget, CutoffIndex1, CutoffIndex4, MaxDUV, MaxIterations)

		End Select

		Return sm

	End Function

	''' <summary>
	'''   Transforms the <see cref="SPD" /> of a Measurement. Essentially, the
	'''   current SPD is multipled by a <see cref="TransformSPD" /> to 
	'''   result in a final SPD.
	''' </summary>
	''' <param name="TargetColor">The desired final color.</param>
	''' <param name="CutoffIndex1">First index of the spectrum.</param>
	''' <param name="CutoffIndex4">Last index of the spectrum.</param>
	''' <param name="MaxDUV">Largest accepted color difference to the target.</param>
	''' <param name="MaxIterations">Largest number of iterations.</param>
	''' <returns><see cref="SpectrometerMeasurement" /> containing the transformation 
	'''   result.</returns>
	''' <remarks>
	'''   <para>The spectral distribution (SPD for short) of a spectral measurement is one of
	'''   the most basic characteristic of such a measurement.  The SPD describes the relative 
	'''   energy a light source emits at each wavelength.  In addition, the color of a light
	'''   source is directly calculable from the SPD.  It follows then, that at a fixed color, any
	'''   SPD shape that creates that color value should be interchangeable, and cause to project
	'''   the exact same color.</para>
	'''   <para>The takeaway is that a spectral distribution can be transformed to maintain its color
	'''   point.  In this way, the SPD of a sample light source could be transformed so the new SPD
	'''   result is e.g. shaped like a daylight fluorescent SPD, or some known sunlight SPD,
	'''   while maintaining the color as the sample.  For many manufacturers, the SPD is as important
	'''   as the <see cref="CIEColor" />.  Transforming an SPD, and keeping the Color Point static
	'''   is achieved in a transformation.</para>
	'''   <para>Transforming an LED to a different SPD is possible because LEDs only
	'''   need three colors, or shapes of SPDs, to create the full palette of useful colors;
	'''   in other words, any SPD need only be comprised of three base colors, and every other
	'''   needed color will fall within this space.  This subroutine takes three base colors from a
	'''   Measurement and transforms it to a standard 3-Color LED.  The three colors are 
	'''   formed by taking the three relative maximums of the base measurements SPD.</para>
	'''   <para>The original Irradiance is not used in any way, other than determining
	'''   the three colors.</para>
	''' </remarks>
	Private Function TransformSPDGeneric(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, _
																		ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement

		Dim i1 As Integer
		Dim i2 As Integer
		Dim nm1 As Single = 485
		Dim nm2 As Single = 580
		Dim SmoothFactor As Single = 0.1

		' Converts a wavelength to an index on the assumption that the step is uniform. For
		' example, a start of 380 nm with a 5 nm step gives (485 - 380) / 5 = 21. The Single
		' result is rounded to Integer on assignment.
		i1 = (nm1 - mIrradiance(0).X) / WavelengthStep()
		i2 = (nm2 - mIrradiance(0).X) / WavelengthStep()

		' Clamps the split points inside the cutoffs, with i2 at least one past i1. Min is applied
		' last, so when the cutoffs are too close the upper limit wins and i2 can equal i1.
		i1 = Min(Max(i1, CutoffIndex1 + 1), CutoffIndex4 - 1)
		i2 = Min(Max(i2, i1 + 1), CutoffIndex4 - 1)

		Return AdjustSpectrumByIteration(TargetColor, CutoffIndex1, i1, i2, CutoffIndex4, SmoothFactor, MaxDUV,
																		 MaxIterations)

	End Function

	Private Function TransformSPD3ColorLED(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, _
																				 ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement

		Dim i1 As Integer
		Dim i2 As Integer
		Dim nm1 As Single = 510
		Dim nm2 As Single = 580
		Dim SmoothFactor As Single = 0.1

		i1 = (nm1 - mIrradiance(0).X) / WavelengthStep()
		i2 = (nm2 - mIrradiance(0).X) / WavelengthStep()

		i1 = Min(Max(i1, CutoffIndex1 + 1), CutoffIndex4 - 1)
		i2 = Min(Max(i2, i1 + 1), CutoffIndex4 - 1)

		Return AdjustSpectrumByIteration(TargetColor, CutoffIndex1, i1, i2, CutoffIndex4, SmoothFactor, MaxDUV,
																		 MaxIterations)

	End Function

	Private Function TransformSPDWhiteLED(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, _
																				ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement

		Dim i1 As Integer
		Dim i2 As Integer
		' These split points and the larger smoothing differ from the generic case; the index
		' mapping and clamping are identical.
		Dim nm1 As Single = 475
		Dim nm2 As Single = 525
		Dim SmoothFactor As Single = 0.2

		i1 = (nm1 - mIrradiance(0).X) / WavelengthStep()
		i2 = (nm2 - mIrradiance(0).X) / WavelengthStep()

		i1 = Min(Max(i1, CutoffIndex1 + 1), CutoffIndex4 - 1)
		i2 = Min(Max(i2, i1 + 1), CutoffIndex4 - 1)

		Return AdjustSpectrumByIteration(TargetColor, CutoffIndex1, i1, i2, CutoffIndex4, SmoothFactor, MaxDUV,
																		 MaxIterations)

	End Function

	Private Function TransformSPDWhiteBlackBody(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, _
																		 ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement

		Dim i1 As Integer
		Dim i2 As Integer
		Dim nm1 As Single = 475
		Dim nm2 As Single = 550
		Dim SmoothFactor As Single = 0.3

		i1 = (nm1 - mIrradiance(0).X) / WavelengthStep()
		i2 = (nm2 - mIrradiance(0).X) / WavelengthStep()

		i1 = Min(Max(i1, CutoffIndex1 + 1), CutoffIndex4 - 1)
		i2 = Min(Max(i2, i1 + 1), CutoffIndex4 - 1)

		Return AdjustSpectrumByIteration(TargetColor, CutoffIndex1, i1, i2, CutoffIndex4, SmoothFactor, MaxDUV,
																		 MaxIterations)

	End Function

	Private Function AdjustSpectrumByIteration(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex2 As Integer, _
																						 ByVal CutoffIndex3 As Integer, ByVal CutoffIndex4 As Integer, ByVal InitialSmoothFactor As Single, _
																						 ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement

		Dim DUV As Single
		' This instance is discarded at once, because Clone replaces it.
		Dim sm As New SpectrometerMeasurement
		Dim it As Integer = 1
		' AdjustSpectrum replaces this array with the three factors from CalculateSourceFractions,
		' so after the first pass only sf(0) to sf(2) exist.
		Dim sf() As Single = New Single(3) {}

		sm = Clone()
		' Passing the Irradiance property ByRef makes VB write the array back through the setter
		' after the call. The setter recomputes sm's colour, and the DeltaUV below depends on
		' that.
		AdjustSpectrum(sm.Irradiance, TargetColor, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4,
									 InitialSmoothFactor, sf)
		DUV = sm.CIEColor.DeltaUV(TargetColor)
		' SaturationLevel carries the colour error scaled by 1000 for display. For example, a
		' DeltaUV of 0.004 is shown as 4.
		sm.SaturationLevel = DUV * 1000
		RaiseEvent MeasurementDisplay(Me, New SpectrometerMeasurementDisplayEventArgs(sm, it))

		''This area is just to give the index values starting point for future iterations
		'#################################################################################
		Dim i As Integer
		Dim j As Integer
		' The outer cutoffs are taken again from Me, the unmodified spectrum, not from sm. Every
		' pass therefore starts from the original visible range.
		For i = Me.Irradiance.GetUpperBound(0) To 0 Step -1

			If Me.mIrradiance(i).X <= 700 Then
				If Me.Irradiance(i).Y > 0 Then
					CutoffIndex4 = i
					Exit For
				End If
			End If

		Next i
		For j = 0 To Me.Irradiance.GetUpperBound(0)

			If Me.mIrradiance(j).X >= 400 Then
				If Me.Irradiance(j).Y > 0 Then
					CutoffIndex1 = j
					Exit For
				End If
			End If

		Next j

		' Chooses how to move the inner split points from the last factors. A zero factor means
		' that band was the most negative before the shift, or fell under 1% of the sum. If the
		' middle band still contributes, all three bands are re-split by energy. Otherwise only
		' the outer band facing the target's side moves, to its own energy centroid, unless that
		' band is itself zero.
		If sf(1) > 0 Then
			FindCentroidThirds(sm.Irradiance, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4)
		Else
			If TargetColor.Cx > 0.35 Then
				If sf(0) = 0 Then
					FindCentroidThirds(sm.Irradiance, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4)
				Else
					CutoffIndex3 = FindCentroid(sm.Irradiance, CutoffIndex3, CutoffIndex4)
				End If
			Else
				If sf(2) = 0 Then
					FindCentroidThirds(sm.Irradiance, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4)
				Else
					CutoffIndex2 = FindCentroid(sm.Irradiance, CutoffIndex1, CutoffIndex2)
				End If
			End If
		End If
		' it is still 1 here, so this second pass uses the full smoothing again. The loop applies
		' at least two passes and raises two events with iteration 1, whatever MaxIterations is.
		AdjustSpectrum(sm.Irradiance, TargetColor, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4,
									 InitialSmoothFactor / it, sf)
		DUV = sm.CIEColor.DeltaUV(TargetColor)
		sm.SaturationLevel = DUV * 1000
		RaiseEvent MeasurementDisplay(Me, New SpectrometerMeasurementDisplayEventArgs(sm, it))
		'##################################################################################

		Do While DUV > MaxDUV And it < MaxIterations
			it += 1

			For i = Me.Irradiance.GetUpperBound(0) To 0 Step -1

				If Me.mIrradiance(i).X <= 700 Then
					If Me.Irradiance(i).Y > 0 Then
						CutoffIndex4 = i
						Exit For
					End If
				End If

			Next i

			For j = 0 To Me.Irradiance.GetUpperBound(0)

				If Me.mIrradiance(j).X >= 400 Then
					If Me.Irradiance(j).Y > 0 Then
						CutoffIndex1 = j
						Exit For
					End If
				End If

			Next j

			If sf(1) > 0 Then
				FindCentroidThirds(sm.Irradiance, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4)
			Else
				If TargetColor.Cx > 0.35 Then
					If sf(0) = 0 Then
						FindCentroidThirds(sm.Irradiance, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4)
					Else
						CutoffIndex3 = FindCentroid(sm.Irradiance, CutoffIndex3, CutoffIndex4)
					End If
				Else
					If sf(2) = 0 Then
						FindCentroidThirds(sm.Irradiance, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4)
					Else
						CutoffIndex2 = FindCentroid(sm.Irradiance, CutoffIndex1, CutoffIndex2)
					End If
				End If
			End If
			AdjustSpectrum(sm.Irradiance, TargetColor, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4,
										 InitialSmoothFactor / it,
										 sf)
			DUV = sm.CIEColor.DeltaUV(TargetColor)
			sm.SaturationLevel = DUV * 1000
			RaiseEvent MeasurementDisplay(Me, New SpectrometerMeasurementDisplayEventArgs(sm, it))
		Loop

		' ExposureTime is reused to carry the number of iterations that were run.
		sm.ExposureTime = it
		Return (sm)

	End Function

#End Region

#Region "Adjust Spectrum"

	''' <summary>
	'''   Returns the index where the middle of the Spectrum lies.
	''' </summary>
	''' <param name="ir">Spectrum Array</param>
	''' <param name="StartIndex">Index to start searching for center from.</param>
	''' <param name="EndIndex">Index to stop searching for center weight.</param>
	''' <returns>Index of where the Centor weight lies.</returns>
	''' <remarks>
	'''   Used to find the center of the spectrum.  The first step is to sum
	'''   all the Y values or intensity of the spectrum and then divide by 2.
	'''   This will be considered the center weigth and cutoff point to 
	'''   determine the center of the spectrum.
	''' </remarks>
	Private Function FindCentroid(ByVal ir() As PointF, ByVal StartIndex As Integer, ByVal EndIndex As Integer) As Integer

		' Walks the band until the running sum first exceeds half the band total, and returns the
		' index just before that point. For example, Y = 1, 1, 1, 1 at indexes 10 to 13 gives a
		' half of 2, exceeded at 12, so 11 is returned. An all-zero band never exceeds the half
		' and returns StartIndex.
		Dim sum As Single = 0
		Dim j As Integer = 0
		Dim wv As Single
		Dim i As Integer

		For i = StartIndex To EndIndex
			sum += ir(i).Y
		Next i

		wv = sum / 2
		sum = 0

		For i = StartIndex To EndIndex
			sum += ir(i).Y

			If sum > wv Then
				j = i - 1
				Exit For
			End If

		Next i

		Return Max(j, StartIndex)

	End Function

	''' <summary>
	'''   Returns the indexes where the strength of the spectrum is equally 
	'''   divided into thirds.
	''' </summary>
	''' <param name="ir">Spectrum Array to find indexes of.</param>
	''' <param name="Cutoff1">Lower bound of Spectrum.</param>
	''' <param name="Cutoff2">Returning midde bound (first 3rd) of spectrum.</param>
	''' <param name="Cutoff3">Returning upper bound (second 3rd) of spectrum.</param>
	''' <param name="Cutoff4">Upper bound of Spectrum.</param>
	''' <remarks>
	'''  Takes the spectrum (ir) and finds a bound, then finds
	'''  the index where the Sum of the intensities, or Y values
	'''  are 1/3, 2/3, 3/3 of the total area under the curve.
	''' </remarks>
	Private Sub FindCentroidThirds(ByVal ir() As PointF, ByVal Cutoff1 As Integer, ByRef Cutoff2 As Integer, ByRef Cutoff3 As Integer, _
																 ByVal Cutoff4 As Integer)

		Dim sum As Single = 0
		Dim wv As Single
		Dim i As Integer

		' Trims the outer bounds to the last and first positive points. Cutoff1 and Cutoff4 are
		' ByVal, so the trimmed values are used only inside this routine.
		For i = Cutoff4 To Cutoff3 + 1 Step -1

			If ir(i).Y > 0 Then
				Cutoff4 = i
				Exit For
			End If

		Next i
		For i = Cutoff1 To Cutoff2 - 1

			If ir(i).Y > 0 Then
				Cutoff1 = i
				Exit For
			End If

		Next i

		For i = Cutoff1 To Cutoff4
			sum += ir(i).Y
		Next i

		wv = sum / 3
		sum = 0

		' Cutoff2 is the first index where the running sum exceeds a third of the total. For
		' example, nine points of 1 at indexes 0 to 8 give a third of 3, exceeded at 3, so Cutoff2
		' = 3.
		For i = Cutoff1 To Cutoff4
			sum += ir(i).Y

			If sum > wv Then
				Cutoff2 = i
				Cutoff2 = Max(Cutoff2, Cutoff1)
				Exit For
			End If

		Next i

		sum = 0

		' Cutoff3 is found by summing down from the top. In the same nine-point example, the sum
		' exceeds 3 at index 5, so Cutoff3 = 6 and the bands are 0 to 3, 4 to 6 and 7 to 8. With a
		' zero total, both Cutoff2 and Cutoff3 stay as passed in.
		For i = Cutoff4 To Cutoff1 Step -1
			sum += ir(i).Y

			If sum > wv Then
				Cutoff3 = i + 1
				Cutoff3 = Min(Cutoff3, Cutoff4 - 1)
				Exit Sub
			End If

		Next i

	End Sub

	''' <summary>
	'''   Adjusts the Spectrum data to fit the specified <see cref="CIEcolor" />.
	''' </summary>
	''' <param name="ir">Spectral data to adjust.</param>
	''' <param name="TargetColor"><see cref="CIEColor" /> the spectrum is to be adjusted to fit.</param>
	''' <param name="CutoffIndex1">First index of spectrum.  Anything before is
	'''   assumed to be 0 Irradiance.</param>
	''' <param name="CutoffIndex2">Upper index of first 3rd of spectrum.</param>
	''' <param name="CutoffIndex3">Lower index of third 3rd of spectrum.</param>
	''' <param name="CutoffIndex4">Final index of spectrum.  Anything after is
	'''   assumed to be 0.</param>
	''' <param name="SmoothFactor">Used to determine how much the SPD is smoothed.
	'''   Value of 1.0 is used to increase the bin width by one point on either side
	'''   of the central peak.</param>
	''' <param name="ScaleFactor">Array of Scale factors, one for each of the 4 ranges
	'''   of the Spectrum.</param>
	''' <remarks>
	'''   This function is the central hub of the <see cref="TransformSPDWhiteLED" /> function.
	'''   Through several processes, the Spectrum is adjusted to fit the <see cref="TargetColor" />.
	'''   The spectrum is first divided into 3 regions.  Then the primary colors are calculated and
	'''   a scaling factor is calculated such that, if this factor is multiplied by the primary, the
	'''   color will be the same as the corrosponding region of the sample color.
	'''   
	'''   To find this factor, the inverse of the prime matrix is multiplied by the Target color.
	'''   This results in the answer matrix.  The lowest number of the answer matrix is then found.
	'''   If this lowest number is Negative, the absolute value of it is created and 
	'''   the rest of the Matrix numbers are added to this number.  If the Lowest number is positive
	'''   then the Matrix is set to a "Unit" matrix of ones.
	''' 
	'''   Now a SmoothFactor is applied to the newly formed SPD.  Using the Gaussian mask, the FWHM
	'''   or <paramref name="SmoothFactor" /> parameter controls the window's bin width.  Basically 
	'''   a weighted average shape is used, using the Gaussian mask as weighting coeffeciants.
	'''
	'''   The objective is to find the 3 scaling factors such that
	'''   Prime x Scale + Constant = Target  .  In particular, we want the constant to be as
	'''   small as possible.  The idea is that the spectrum being "corrected" can be written as
	'''   the sum of three nice spectra + a spectrum which is pretty much flat.  The three nice
	'''   spectra are centered on different frequencies (hence three different colors).  The flat
	'''   spectrum is nice in that it preserves white.
	'''
	'''   I beleive the key is to realize that all spectra which have no intensity, and produce
	'''   the Target color can be written as the sum of the three nice spectra + the flat spectrum.
	'''   We want the flat spectrum to be as small as possible (since it preserves White).
	'''
	'''   Given that all of the other spectra are of the form of the nice spectra + the flat spectrum,
	'''   we want to transform it until the flat spectrum is all that is left.
	'''   
	'''   The first step is to transform the sample spectrum so it has the desired color point, but
	'''   no intensity.  The correct transformation is done entirely with algebra.  In other words,
	'''   You solve for the scaling factor k1 << 1 so that k1*(x1, y1, z1) = (xo, yo, zo) , the
	'''   target color.  One scales the spectrum which is input so that it has the right color point.
	'''   the level of the flat spectrum becomes k1 so to speak.
	'''
	'''   At this stage one has a nice looking spectrum which has the correct color point, but
	'''   which also has a flat component.  The next step is to find the corrections.  This is
	'''   where linear algebra comes into play.  Basically, one forms the 3 x 3 matrix consisting
	'''   of the color points of the three nice spectra.  Then one solves for the spectrum's
	'''   color point in terms of the three nice spectra.  This is done by multiplying the inverse
	'''   of the 3 x 3 matrix by the color point of the sample.
	'''  
	'''   The inverted matrix operation gives you the scaling factors for R, G, B, under which
	'''   the sample color is a sum of R G and B.  If you subtract the sum, you find that what is
	'''   left is the flat component.  Thus, set R G and B to be non-negative, and subtract a
	'''   constant so that the overall minimum is flat.
	'''
	'''   Our Spectrum should really not be called Negative here. Shift one parameter (the maximum
	'''   one) to 0 if there are any negative ones, or just leave everything the same if they are
	'''   all positive. However, VB, C#, C++, arrays seem to be named only positive indexes.
	'''  
	'''   I must stress, that if the samples spectral distribution is entirely of the form of
	'''   nice spectrum + flat spectrum, some value of intermediate scalings R G B does not cause
	'''   one of the three to go Negative.  For example, a laser looking blue spectrum, can't
	'''   really be expressed as Red + Green + Blue + White.
	'''
	'''   We simultaneously shift the R, G and B matrix (subtraction of a constant) so that no value
	'''   is negative by (min(R,G,and B))*8, and (min(R,G,or B))*Unit Matrix.  Then scale the R G 
	'''   and B by fractions such that r+g+b=(r+g+b)/(# of bins).   Then for each 1/3 of the spectrum
	'''   (except the end third which is the blue 1/6 and blue green), scale every point in the third
	'''   by the corresponding fraction multiplied by the original spectrum.
	'''
	'''   This step guarantees three things:
	'''   1.)  The result has the correct frequency content. (R is correct for the only the red parts
	'''       and G in the green ... )
	'''   2.)  The nonbeginning primiary points are zero.
	'''   3.)  The extreme ranges sum up to the correct total intensity. (I'm not 100% sure about
	'''       this.)
	'''</remarks>
	Private Sub AdjustSpectrum(ByRef ir() As PointF, ByVal TargetColor As CIEColor, _
														 ByVal CutoffIndex1 As Integer, ByVal CutoffIndex2 As Integer, _
														 ByVal CutoffIndex3 As Integer, ByVal CutoffIndex4 As Integer, _
														 ByVal SmoothFactor As Single, ByRef ScaleFactor() As Single)

		Dim Primary(2) As CIEColor
		Dim i, j, TotalSFWidth, SFMin, SFMax As Integer
		Dim SFResult(), SFMask(), buffer() As Single
		Dim SumScale As Single

		'Zero out all data points not between Cutoffs
		For i = 0 To CutoffIndex1 - 1
			' Points outside the cutoffs are zeroed in the array itself. They stay zero in every
			' later pass, because each multiplier only rescales.
			ir(i).Y = 0
		Next i
		For i = ir.GetUpperBound(0) To CutoffIndex4 + 1 Step -1
			ir(i).Y = 0
		Next i

		'Create primary colors.  Primary colors are
		' 1) Color from CutoffIndex1 to CutoffIndex2
		' 2) Color from CutoffIndex2 to CutoffIndex3
		' 3) Color from CutoffIndex3 to CutoffIndex4
		ReDim SFResult(ir.GetUpperBound(0))
		' The bands are inclusive and do not overlap. The first includes CutoffIndex2, and the
		' others start one index past their lower split.
		Primary(0) = CalculateCIEColor(ir, CutoffIndex1, CutoffIndex2)
		Primary(1) = CalculateCIEColor(ir, CutoffIndex2 + 1, CutoffIndex3)
		Primary(2) = CalculateCIEColor(ir, CutoffIndex3 + 1, CutoffIndex4)

		'Scale Target to be in proper scale compared to the Source
		TargetColor.Scale((Primary(0).Lv + Primary(1).Lv + Primary(2).Lv) / TargetColor.Lv)

		'Calculate factor to multiply the SourceColors to be Target Color
		ScaleFactor = CalculateSourceFractions(TargetColor, Primary)
		SumScale = ScaleFactor(0) + ScaleFactor(1) + ScaleFactor(2)

		'Get rid of any scale factors that are less than 1/100 of the sum of all 3 scale factors.
		For i = 0 To 2
			' For example, factors 0.5, 0.3 and 0.004 sum to 0.804. The threshold is 0.00804, so
			' the third factor becomes 0 and its band is removed.
			If ScaleFactor(i) < SumScale * 0.01 Then
				ScaleFactor(i) = 0
			End If
		Next i

		'
		'   Now a SmoothFactor is applied to the newly formed SPD.  Using the Gaussian mask, the FWHM
		'   or <paramref name="SmoothFactor" /> parameter controls the window's bin width.  
		'   

		For i = CutoffIndex1 To CutoffIndex2
			' Before smoothing, the multiplier is a step function with one constant value per
			' band.
			SFResult(i) = ScaleFactor(0)
		Next i
		For i = CutoffIndex2 + 1 To CutoffIndex3
			SFResult(i) = ScaleFactor(1)
		Next i
		For i = CutoffIndex3 + 1 To CutoffIndex4
			SFResult(i) = ScaleFactor(2)
		Next i

		' Half-width of the smoothing window in indexes. For example, a SmoothFactor of 0.2 over a
		' 100-index span gives 10. Below 1 no smoothing happens, and the band edges stay as hard
		' steps.
		TotalSFWidth = SmoothFactor * (CutoffIndex4 - CutoffIndex1) / 2

		If TotalSFWidth >= 1 Then
			ReDim buffer(ir.GetUpperBound(0))
			' The smoothing reads from this copy, so values already smoothed never feed into their
			' neighbours.
			System.Array.Copy(SFResult, buffer, SFResult.Length)

			SFMask = ComputeGaussianMask(TotalSFWidth)
			For i = CutoffIndex1 To CutoffIndex4
				Dim SigmaSFData, SigmaSFMask As Single

				SigmaSFData = 0
				SigmaSFMask = 0
				' The window is clipped to 0 and CutoffIndex4. Below CutoffIndex1 the copy holds
				' zeros, which pull the lowest multipliers down. Dividing by the summed mask
				' weights keeps clipped windows normalised.
				SFMin = Max(0, i - TotalSFWidth)
				SFMax = Min(i + TotalSFWidth, CutoffIndex4)

				For j = SFMin To SFMax
					' j + TotalSFWidth - i runs from 0 to 2 * TotalSFWidth, matching the mask
					' length, with the centre on point i.
					SigmaSFData += (buffer(j) * SFMask(j + TotalSFWidth - i))
					SigmaSFMask += SFMask(j + TotalSFWidth - i)
				Next j

				'For each bin, divide..
				'bin here is the sum of the gamma function times the data bin divided by the sum of the 
				'gamma function over the bins summed up.
				SFResult(i) = (SigmaSFData / SigmaSFMask)
			Next i
		End If

		For i = CutoffIndex1 To CutoffIndex4
			ir(i).Y = ir(i).Y * SFResult(i)
		Next i

	End Sub

	''' <summary>
	'''   Returns the gaussian mask with FullWidth at Half Max equal to the integer passed in. 
	''' </summary>
	''' <param name="FWHM">Integer that determines Width of the guassian.</param>
	''' <returns>Array of single that contains the gaussian.</returns>
	''' <remarks>
	'''  The mask holds 2 * FWHM + 1 points.  The max of the curve is where
	'''   X = FWHM.
	''' </remarks>
	Private Function ComputeGaussianMask(ByVal FWHM As Integer) As Single()
		' Holds 2 * FWHM + 1 points, peaking at 1 in the middle. An FWHM of 0 would give a Sigma
		' of 0 and a 0/0 exponent; the only caller passes at least 1.
		Dim buffer() As Single = New Single((FWHM * 2)) {}, i As Integer, Sigma As Double
		Dim GaussianTerm As Double

		'Good approximation for the relationship between FWHM and Sigma is
		' FWHM = 2.35 * Sigma.  Therefore:  Sigma = FWHM / 2.35.
		Sigma = FWHM / 2.35
		GaussianTerm = 2 * Sigma ^ 2

		For i = 0 To buffer.GetUpperBound(0)
			buffer(i) = E ^ (-((i - FWHM) ^ 2) / (GaussianTerm))

		Next i

		Return buffer

	End Function

	''' <summary>
	'''   Calculates the Fraction of each of the Primary colors to the Target Color.
	''' </summary>
	''' <param name="Target">Target color </param>
	''' <param name="Primary">Primary color of the Source</param>
	Private Function CalculateSourceFractions(ByVal Target As CIEColor, ByVal Primary() As CIEColor) As Single()
		Dim ATrans As RiMatrix, AInverse As RiMatrix, params(,) As Single
		Dim vLumens As Vector, vResult As Vector
		Dim i As Integer, j As Integer, MinVal As Single = Single.MaxValue
		Dim Result(Primary.GetUpperBound(0)) As Single

		' The rows are hard-coded for X, Y and Z, so Primary must hold exactly three colours. Each
		' column is one band's XYZ, and solving A * s = Target gives the amount of each band.
		params = New Single(Primary.GetUpperBound(0), Primary.GetUpperBound(0)) {}
		For i = 0 To Primary.GetUpperBound(0)
			params(0, i) = Primary(i).X
			params(1, i) = Primary(i).Y
			params(2, i) = Primary(i).Z
		Next i
		ATrans = New RiMatrix(params)
		AInverse = ATrans.Inverse

		Try
			vLumens = New Vector(Target.X, Target.Y, Target.Z)
			vResult = AInverse * vLumens

			For j = 0 To Primary.GetUpperBound(0)
				MinVal = System.Math.Min(MinVal, CSng(vResult.C(j)))
			Next j

			' A negative solution is shifted so that its smallest factor becomes exactly 0. For
			' example, -0.2, 0.5 and 0.9 become 0, 0.7 and 1.1. All non-negative solutions are
			' kept unchanged.
			If MinVal < 0 Then
				MinVal = Abs(MinVal)
			Else
				MinVal = 0
			End If

			For j = 0 To Primary.GetUpperBound(0)
				Result(j) = MinVal + CSng(vResult.C(j))
			Next j

			Return Result
		Catch ex As Exception
			' If the product or reading its components throws, every factor is 1, and the spectrum
			' is left unscaled apart from the zeroed ends.
			For j = 0 To Primary.GetUpperBound(0)
				Result(j) = 1
			Next j
			Return Result
		End Try

	End Function

#End Region

	Private mIrradiance() As PointF
	Private mExposureTime As Single
	Private mMeasurementDateTime As Date
	Private mDatabaseID As Integer
	Private mSaturationLevel As Single
	Private mUOM As PhotometricUnitType
	Private mUOMQuantity As PhotometricTermType
	Private mSpectrometerDistance As Single
	Private mCIEColor As CIEColor
	Private mNotes As String = ""

#Region "Properties"

	Public Property colorGambit As SpectrometerColorGamut
		Get
			Return mColorGambit
		End Get
		Set(ByVal Value As SpectrometerColorGamut)
			mColorGambit = Value
			' The flag is set on any assignment, including Nothing.
			mIsColorGambit = True
		End Set
	End Property

	Public ReadOnly Property isColorGambit As Boolean
		Get
			Return mIsColorGambit
		End Get
	End Property

	''' <summary>
	'''   Returns or sets whether the SpectrometerMeasurement is selected.
	''' </summary>
	Public Property selected As Boolean = True

	''' <summary>
	'''   True if this object is read from an XML file.
	''' </summary>
	Public Property isXMLRead As Boolean = False

	''' <summary>
	'''   Description
	''' </summary>
	Public Property description As String

	Public Property OverExposed As Boolean = False

	Public ReadOnly Property WavelengthBeg As Single
		Get
			If Irradiance IsNot Nothing Then
				Return Irradiance(0).X
			Else
				Return 0
			End If
		End Get
	End Property


	Public ReadOnly Property WavelengthEnd As Single
		Get
			If Irradiance IsNot Nothing Then
				Return Irradiance(Irradiance.GetUpperBound(0)).X
			Else
				Return 0
			End If
		End Get
	End Property

	Public Property Irradiance As PointF()
		Get
			Return mIrradiance
		End Get
		Set(value As PointF())
			' Assigning Nothing leaves the previously calculated colour in place.
			mIrradiance = value
			If mIrradiance IsNot Nothing Then
				CalculateCIEColor()
			End If
		End Set
	End Property

	Public ReadOnly Property NbrWavelengths As Integer
		Get
			If mIrradiance Is Nothing Then
				Return 0
			Else
				Return mIrradiance.Length
			End If
		End Get
	End Property

	Public Property ExposureTime As Single
		Get
			Return mExposureTime
		End Get
		Set(ByVal Value As Single)
			mExposureTime = Value
		End Set
	End Property

	Public Property MeasurementDateTime As DateTime
		Get
			Return mMeasurementDateTime
		End Get
		Set(ByVal Value As DateTime)
			mMeasurementDateTime = Value
		End Set
	End Property

	Public Property DatabaseID As Integer
		Get
			Return mDatabaseID
		End Get
		Set(ByVal Value As Integer)
			mDatabaseID = Value
		End Set
	End Property

	''' <summary>
	'''   Saturation Level
	''' </summary>
	Public Property SaturationLevel As Single
		Get
			Return mSaturationLevel
		End Get
		Set(ByVal Value As Single)
			mSaturationLevel = Value
		End Set
	End Property

	''' <summary>
	''' Unit of measure
	''' </summary>
	Public Property UOM As PhotometricUnitType
		Get
			Return mUOM
		End Get
		Set(ByVal Value As PhotometricUnitType)
			mUOM = Value
		End Set
	End Property

	''' <summary>
	''' Quantity of UOM
	''' </summary>
	Public Property UOMQuantity As PhotometricTermType
		Get
			Return mUOMQuantity
		End Get
		Set(ByVal Value As PhotometricTermType)
			mUOMQuantity = Value
		End Set
	End Property

	''' <summary>
	''' Spectrometer distance
	''' </summary>
	Public Property SpectrometerDistance As Single
		Get
			Return mSpectrometerDistance
		End Get
		Set(ByVal Value As Single)
			mSpectrometerDistance = Value
		End Set
	End Property

	''' <summary>
	'''   Returns the <see cref="CIEColor" /> associated with the Measurement.
	''' </summary>
	Public ReadOnly Property CIEColor() As CIEColor
		Get
			' The colour is calculated lazily when it is first read; after that, only the
			' Irradiance setter refreshes it.
			If mCIEColor Is Nothing Then
				CalculateCIEColor()
			End If

			Return mCIEColor
		End Get
	End Property

	Public Property Notes() As String
		Get
			Return mNotes
		End Get
		Set(ByVal Value As String)
			mNotes = Value
		End Set
	End Property

#End Region

#Region "Support"


	''' <summary>
	'''   Calculate the <see cref="CIEColor" /> of the Measurement.
	''' </summary>
	''' <remarks>
	'''   This is a utility function to 
	'''   set the <see cref="CIEColor" /> of the measurement by taking knowledge of the 
	'''   object's <see cref="Irradiance" />.
	''' </remarks>
	Private Sub CalculateCIEColor()

		Dim nm As Single
		Dim X As Single
		Dim Y As Single
		Dim Z As Single
		Dim F As Integer
		' 683 lm/W is the peak luminous efficacy that links the CIE Y integral to photometric
		' units. The sum is multiplied by the step width, so a 5 nm step gives a factor of 3415
		' per point.
		Dim dL As Single = 683 * WavelengthStep()

		For F = 0 To Me.NbrWavelengths - 1
			nm = Me.Irradiance(F).X

			X += (Me.Irradiance(F).Y * CIE1931.XBar(nm) * dL)
			Y += (Me.Irradiance(F).Y * CIE1931.YBar(nm) * dL)
			Z += (Me.Irradiance(F).Y * CIE1931.ZBar(nm) * dL)

		Next

		' Abs keeps the tristimulus values non-negative when negative irradiance values dominate a
		' sum.
		mCIEColor = New CIEColor(Abs(X), Abs(Y), Abs(Z))

	End Sub

	''' <summary>
	'''   Calculates the total Watts that this spectrum is integrated through
	''' .</summary>
	Public Function TotalWatts() As Single

		Dim Total As Double = 0

		' Adds the raw Y values without multiplying by the wavelength step, unlike
		' CalculateCIEColor.
		For i As Integer = 0 To mIrradiance.GetUpperBound(0)
			Total += Me.mIrradiance(i).Y
		Next

		Return (Total)

	End Function

#End Region

End Class
