Imports SybeRio

Public Class PMEngineFunctions

	''' <summary>
	''' Loads the combobox used to specify goniometer type
	''' </summary>
	''' <param name="Combobox"></param>
	''' <remarks></remarks>
	Public Shared Sub LoadGoniometerTypeComboBox(ByRef Combobox As ComboBox)
		' Clearing first stops repeated calls from adding the two entries again. The item text is
		' the enum member name, so the selection can be parsed back into GoniometerType.
		Combobox.Items.Clear()
		Combobox.Items.Add(GoniometerType.TypeB.ToString)
		Combobox.Items.Add(GoniometerType.TypeC.ToString)
	End Sub

    ''' <summary>
    ''' Format a numeric value for the summary table
    ''' </summary>
    ''' <param name="AnyNumber"></param>
    ''' <param name="FormatStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function IESFormat(ByVal AnyNumber As Double, ByVal FormatStr As String) As String
		' Uses .NET custom numeric format with the invariant culture. "0.00" turns -180 into
		' "-180.00", and the decimal separator is always a dot.
		Return AnyNumber.ToString(FormatStr, System.Globalization.CultureInfo.InvariantCulture)
	End Function

	''' <summary>
	''' Pad string w/ character in summary table.
	''' </summary>
	''' <param name="sSource"></param>
	''' <param name="sChar"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Shared Function ParseStrToChar(ByVal sSource As String, ByVal sChar As String) As String

		Dim sResult As String
		Dim sBefore As String
		Dim sAfter As String
		Dim nHalfLen As Integer

		' Centres sSource in an 80-character line, and an odd remainder goes after it. A length of
		' 21 gives 29 pad characters before and 30 after.
		nHalfLen = (80 - sSource.Length) \ 2
		' Text of 80 or more characters comes back unchanged. nHalfLen is zero or negative then
		' and is not used.
		If sSource.Length >= 80 Then
			ParseStrToChar = sSource
		Else
			sBefore = New String(CChar(sChar), nHalfLen)
			sAfter = New String(CChar(sChar), (80 - sSource.Length - nHalfLen))
			sResult = sBefore & sSource & sAfter
			Return sResult
		End If
	End Function

    ''' <summary>
    ''' Write IES file.
    ''' </summary>
    ''' <param name="mMeasurement"></param>
    ''' <param name="IESParamsObj"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteLuminousIntensityDataToIESFile(ByVal mMeasurement As PMMeasurement, ByVal IESParamsObj As IESParams)

		'Steps
		'1) Create the IES file name and delete an existing file of that name
		'   if it exists.
		'2) Open the file for output
		'3) Write the header info
		'4) Write the intensity data.
		' Note: There should be no relationship between the display image (with a display DxDy)
		'        and the intensity table.
		Dim i, j As Integer
		Dim fname, sline As String
		Dim Dir As String
		Dim thetaAngles(2000) As Double
		Dim fiAngles(2000) As Double
        Dim CDAngle As Double
        Dim iOut As IO.StreamWriter = Nothing
        Dim mRADAParams As New RADAParams

        mRADAParams = RADAPropertiesManager.GetRADAParamObj(SybeRio.DBSettings.SharedSettings)

		Dir = mRADAParams.IESSavePath

		Try

			' IESSavePath is joined with no separator added, so it must end with one.
			fname = Dir + "RI-" + IESParamsObj.LuminaireCatNbr + "_" + IESParamsObj.LampCatNbr + ".ies"

			If System.IO.File.Exists(fname) Then
				System.IO.File.Delete(fname)
			End If

			iOut = New IO.StreamWriter(fname)
			All.DisableFormattingExceptions()
            iOut.WriteLine("IESNA:LM-63-2002")
            iOut.WriteLine("[TEST] " + IESParamsObj.TestReportNbr)
            iOut.WriteLine("[MANUFAC] " + IESParamsObj.Manufacturer)
            iOut.WriteLine("[LUMCAT] " + IESParamsObj.LuminaireCatNbr)
            iOut.WriteLine("[LUMINAIRE] " + IESParamsObj.LuminaireDescript)

            'Measured intensity data only represents "C" Type values
            '
            'C-Type IES File:  07/13/2010
            'This values below write the luminous intensity data to file HorizAngles - vertical angle measured
            'from 0 degrees to 180 degrees, RI measures -180 to 180 and H=-90 to 90 will = 180 +-90
            'VertAngles - are measured from 0 to 360 degrees in 15 degree increments
            sline = "HORIZONTAL" + vbTab + "1 " ' to indicate degree values
            sline = sline + vbTab + vbTab + "+0.00"
            ' With StepSize 15 this writes 25 angles, -180 through 180. StepSize must be positive
            ' for the loop to end.
            For CDAngle = -180.00 To +180.00 Step mRADAParams.StepSize
                sline = sline + vbTab + IESFormat(CDAngle, "0.00")
            Next
            iOut.WriteLine(sline)

            sline = "VERTICAL" + vbTab + "1 "
            sline = sline + vbTab + vbTab + "+0.00"
            ' StepSize 15 gives 13 vertical angles, -90 through 90.
            For CDAngle = -90 To 90 Step mRADAParams.StepSize
                sline = sline + vbTab + IESFormat(CDAngle, "0.00")
            Next
            iOut.WriteLine(sline)

            iOut.WriteLine(IESParamsObj.LampDescript + vbTab + CStr(mMeasurement.NumberOfVerticalAngles) + vbTab + CStr(1) + "m" + vbTab + CStr(IESFormat(mMeasurement.NumberOfHorizontalAngles, "0.00")) + vbTab + vbTab + "1.0")
            '1 lm (lumen) and 1 m is used ie. 100 in the footcandle equation.
            'Lumen is units of light being emitted from the sphere, and meters is the radius of the sphere. It removes 100 from the footcandle equation, E=I/(d^2*100) , giving us E=I/(d^2).


            'Dimensions expressed in meters (hard coded)
            iOut.WriteLine("0.0 0.0 0.0 ")
            'Wattage values of first lamp and multiplier
            iOut.WriteLine("1.0 1.0 0.0")


            'Write IES format Intensity x,y Data
            'i - are the vertical angles

            sline = ""
			' Each column of IZ (one horizontal angle) is written in turn, one value per vertical angle step.
			For j = mMeasurement.XMin To mMeasurement.XMax
				For i = mMeasurement.YMin To mMeasurement.YMax Step mMeasurement.DyAngleIncrement
					sline = sline + All.IESFormat(mMeasurement.IZ(j, i), " 0.000") 'This is formatted to show 3 zeros after the decimal to match IES reports
					' Lines break when i is a multiple of 10, not after every 10 values. From YMin 0
					' in steps of 1, the first line holds one value and later lines hold ten. Steps
					' that never land on a multiple of 10 leave every value for the final write below.
					If i Mod 10 = 0 Then
						sline = sline + ""
						iOut.WriteLine(sline)
						sline = ""
					End If
				Next
			Next
			If sline <> "" Then
				iOut.WriteLine(sline)
			End If

			iOut.Close()
			All.RestoreFormattingErrorMode()

		Catch ex As Exception

			If iOut IsNot Nothing Then
				iOut.Close()
				All.RestoreFormattingErrorMode()
			End If

			' The error is shown to the user and not rethrown, so the caller cannot tell whether
			' the file was written.
			All.UserMsg("Error in saving IES file: " + ex.Message, MsgBoxStyle.Critical)

		End Try

	End Sub

    ''' <summary>
    ''' Compute Total Integrated Flux above threshold in lumens for output in TIF file.
    ''' </summary>
    ''' <param name="M"></param>
    ''' <param name="Threshold"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TotalIntegratedFlux(ByVal M As PMMeasurement, ByVal Threshold As Single) As Single

		'Which mode is active (thresholding, clipping, or standard - which is just the idisplay.
		'When we request a slice, this returns that set of angles)
		Dim nRegionFilterMode As RegionFilterMode

        ' Absolute mode on slice 0, the same settings ThresholdArea passes, so the flux and the
        ' area are computed alike.
        nRegionFilterMode = RegionFilterMode.iAbsolute

        Return M.TotalIntegratedFlux(Threshold, nRegionFilterMode, 0)

	End Function

    ''' <summary>
    ''' Compute TA (0,0) in (steradians) above threshold for a given slice.
    ''' </summary>
    ''' <param name="M"></param>
    ''' <param name="Threshold"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ThresholdArea(ByVal M As PMMeasurement, ByVal Threshold As Single) As Single

		'Compute TA (0,0) in (steradians) above threshold for a given slice.
		Dim nRegionFilterMode As RegionFilterMode
		nRegionFilterMode = RegionFilterMode.iAbsolute

		Return All.CalcThresholdArea(M, Threshold, nRegionFilterMode, 0)

	End Function

End Class
