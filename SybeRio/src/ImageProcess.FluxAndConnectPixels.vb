Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports ICSharpCode.SharpZipLib
Imports System.Xml.Serialization
Imports System.Math

Partial Public Class ImageProcess

#Region "Road Illumination"
    ''' <summary>
    ''' Create a road image for a Road Illuminance measurement.
    ''' </summary>
    ''' <param name="m">A Luminous Intensity measurement.</param>
    ''' <param name="x1">Distance in meters on the road from the point to be measured to the near-side pole; positive values are in front of the 
    ''' luminaire; negative values are behind the luminaire.</param>
    ''' <param name="x2">Distance in meters on the road from the point to be measured to the near-side pole; positive values are in front of the 
    ''' luminaire; negative values are behind the luminaire.</param>
    ''' <param name="h1">Height of the luminaire above the road in meters; positive values are in front of the luminaire; negative values are behind 
    ''' the luminaire.</param>
    ''' <param name="h2">Height of the luminaire above the road in meters; positive values are in front of the luminaire; negative values are behind 
    ''' the luminaire.</param>
    ''' <param name="xleft">x-Coordinate of left edge of road.</param>
    ''' <param name="xright">x-Coordinate of right edge of road.</param>
    ''' <param name="MaxDistance">Maximum distance in meters that light should be calculated to if the road is very flat.
    ''' Maximum values could be a couple of kilometers; if the desired distance is less than this maximum the image would appear larger than 
    ''' the desired field of view.</param>
    ''' <param name="Resolution">A system.drawing.size object specifying the number of points along the road and across the road.</param>
    ''' <param name="IlluminationType">An enumeration defining whether the rays are travelling toward the road or away from the road.</param>
    ''' <returns>A road image containing either Road Illuminance data (Lx) , or a corresponding Object Illuminance data (m/m^2).  
    ''' The vertical column within the image specifies how far away from the road the image extends 
    ''' that matches the coordinate in 7.3.3 in CIE 30-2. The horizontal columns specify the width of the road matching with the distance x from 7.3.2 in 
    ''' CIE 30-2.</returns>
    Public Shared Function CreateRoadIlluminationMeasurement(ByVal m As Measurement, ByVal x1 As Double, ByVal x2 As Double, ByVal h1 As Double, ByVal h2 As Double, ByVal xleft As Double, ByVal xright As Double, ByVal MaxDistance As Double, ByVal Resolution As Size, ByVal IlluminationType As RoadIlluminationType) As Measurement
        Dim Ix1, Iy1 As CIEColor
        Dim TriX, TriZ As Single(,)

        Dim LunVectorFromCam, LunVectorFromLum As Vector
        Dim Const1 As Double

        'generate intensity data if illuminance data is supplied
        Dim m2 As Measurement
        ' Illuminance data is first turned into intensity. Any other photometric term returns
        ' Nothing.
        If m.PhotometricTerm = PhotometricTermType.Illuminance Then
            m2 = CreateIntensityMeasurement(m, GoniometerType.TypeA) 'type 'A' doesn't matter for rectangular data

        ElseIf m.PhotometricTerm = PhotometricTermType.Intensity Then
            m2 = m
        Else
            Return Nothing
        End If

        ' Only illuminance input has its distances divided by the factor for m.DistanceUnit.
        ' Intensity input uses them as given, and the result is then labelled in meters.
        If m.PhotometricTerm = PhotometricTermType.Illuminance Then
            x1 /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
            x2 /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
            h1 /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
            h2 /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
            xleft /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
            xright /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
            MaxDistance /= UOM.GetDistanceConversionFactor(m.DistanceUnit)
        End If

        ' Step along the road. Column j lies at j*Const1, so the last column sits exactly at
        ' MaxDistance. Resolution.Width must be above 1. Example: MaxDistance 100 and Width 101
        ' give 1 per column.
        Const1 = MaxDistance / (Resolution.Width - 1)
        ' Row k lies at xleft - k*deltaX, so with xleft > xright the rows run from xleft to
        ' xright. Example: xleft 10, xright -10 and Height 21 give deltaX 1. Resolution.Height
        ' must be above 1.
        Dim deltaX As Double = Math.Abs(xleft - xright) / (Resolution.Height - 1) '[roads are from left to right]

        Dim Road(Resolution.Width - 1, Resolution.Height - 1) As Single
        TriX = Nothing
        TriZ = Nothing
        ' X and Z planes exist only for tristimulus input. Otherwise they stay Nothing and only
        ' Road (Y) is stored.
        If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ReDim TriX(Resolution.Width - 1, Resolution.Height - 1)
            ReDim TriZ(Resolution.Width - 1, Resolution.Height - 1)
        End If

        Dim z, Ratio As Double

        Dim DirectionUnitVector As Vector = Nothing
        Select Case IlluminationType
            Case RoadIlluminationType.Luminance
                DirectionUnitVector = New Vector(0, 0, -1)
            Case RoadIlluminationType.Object_Illumination
                DirectionUnitVector = New Vector(0, 1, 0)
        End Select

        For j As Integer = 0 To Resolution.Width - 1
            z = CDbl(j) * Const1
            For k As Integer = 0 To Resolution.Height - 1
                Ratio = xleft - k * deltaX

                ' These are the rays from each luminaire to the road point: across-road offset,
                ' minus the mounting height, and distance along the road. x1,h1 and x2,h2 place
                ' the two luminaires, and their values are summed at every point.
                LunVectorFromLum = New Vector(Ratio - x1, -h1, z)

                LunVectorFromCam = New Vector(Ratio - x2, -h2, z)

                ' A luminaire with negative height contributes nothing, so either one can be left
                ' out by giving it a negative height.
                If h1 < 0 Then
                    Ix1 = New CIEColor(0, 0, 0)
                Else
                    Ix1 = ImageProcess.GetLuminousIntensity(m2, LunVectorFromLum, 0)

                    ' Inverse-square law: 1000 cd at a squared distance of 100 gives 10.
                    Ix1 /= CSng(LunVectorFromLum.MagnitudeSquared())
                End If

                If h2 < 0 Then
                    Iy1 = New CIEColor(0, 0, 0)
                Else
                    Iy1 = ImageProcess.GetLuminousIntensity(m2, LunVectorFromCam, 0)

                    Iy1 /= CSng(LunVectorFromCam.MagnitudeSquared())
                End If

                If IlluminationType <> RoadIlluminationType.Object_Illumination Then
                    ' Scales by the cosine between the reversed ray and DirectionUnitVector. For
                    ' Luminance this reduces to z/|v|, so the first column (z = 0) is always 0.
                    ' Object_Illumination skips this step and keeps plain I/d².
                    Ix1 *= CSng(-LunVectorFromLum * DirectionUnitVector / LunVectorFromLum.Magnitude())
                    Iy1 *= CSng(-LunVectorFromCam * DirectionUnitVector / LunVectorFromCam.Magnitude())
                End If

                Road(j, k) = CSng(Ix1.Y + Iy1.Y)
                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    TriX(j, k) = CSng(Ix1.X + Iy1.X)
                    TriZ(j, k) = CSng(Ix1.Z + Iy1.Z)
                End If
            Next
        Next

        ' The road image is always built as float data and wrapped in a Measurement on return.
        Dim m3 As New MeasurementF(m.CloneBase())

        m3.SetTristimulusArrays(TriX, Road, TriZ)

        m3.Content = m.Content
        m3.CenterCol = 0
        ' This is the row whose across-road coordinate is zero. xleft 10, xright -10 and 21 rows
        ' give 10.5, which CInt rounds to even, giving 10. xleft must differ from xright.
        m3.CenterRow = CInt(xleft / (xleft - xright) * m3.NbrRows)

        m3.CoordinateSystem = MeasurementBase.CoordinateSystemType.Cartesian

        m3.PhotometricTerm = PhotometricTermType.Illuminance

        ' Intensity input yields lux over meters. Illuminance input keeps the units of m.
        If m.PhotometricTerm = PhotometricTermType.Intensity Then
            m3.DistanceUnit = DistanceUnitType.Meters
            m3.PhotometricUnit = PhotometricUnitType.Illuminance_Lux
        Else
            m3.DistanceUnit = m.DistanceUnit
            m3.PhotometricUnit = m.PhotometricUnit
        End If

        m3.ScaleFactorCol = CSng(MaxDistance / m3.NbrCols)
        m3.ScaleFactorRow = CSng(Math.Abs(xleft - xright) / m3.NbrRows)

        m3.SpectralResponse = m.SpectralResponse
        ' DUTDistance stores the IlluminationType value as a number. CalculateTotalLuminousFlux
        ' treats an illuminance image as usable only when DUTDistance is positive or exactly -997,
        ' so this value decides whether flux is later summed for this road image or reported as 0.
        m3.DUTDistance = CSng(IlluminationType)

        ' Notes must not be Nothing, because Trim is called on it. The illumination type is
        ' appended as a bracketed tag.
        m3.Notes = m3.Notes.Trim()
        If m3.Notes.Length = 0 Then
            m3.Notes = "[" & IlluminationType.ToString & "]"
        Else
            m3.Notes &= vbNewLine & "[" & IlluminationType.ToString & "]"
        End If

        Return New Measurement(m3, 0)

    End Function

#End Region

    ''' <summary>
    ''' Return the additive color [CIEColor] at a designated Image location RectF, accounting for non-uniform grid structure if applicable.  The returned color is in
    ''' candela units.
    ''' </summary>
    Private Shared Function GetLuminousIntensity(ByVal m As Measurement, ByVal v As Vector, ByVal DetectorSize As Single) As CIEColor

        ' rotate around Z instead of X in case of type C goniometers with intensity vector equal (1, 0, 0)
        Dim vectorToTest As Vector = New Vector(-v.C(0), v.C(1), v.C(2))

        ' Converts the ray direction into the goniometer's angle pair and reads the colour at that
        ' angle. Any GoniType not listed leaves a and b at 0.
        Dim angPA As PointTypeA
        Dim angPB As PointTypeB
        Dim angPC As PointTypeC
        Dim gonioType As Integer

        Dim a, b As Single

        Select Case m.GoniType
            Case GoniometerType.TypeA
                angPA = New PointTypeA(vectorToTest)
                a = CSng(angPA.HorizAngleDeg)
                b = CSng(angPA.VertAngleDeg)
            Case GoniometerType.TypeB
                angPB = New PointTypeB(vectorToTest)
                a = CSng(angPB.HorizAngleDeg)
                b = CSng(angPB.VertAngleDeg)
            Case GoniometerType.TypeC
                angPC = New PointTypeC(vectorToTest)
                a = CSng(angPC.InclinationAngleDeg)
                b = CSng(angPC.AzimuthAngleDeg)
                If (a < 5) Then
                    gonioType = 1
                End If
            Case GoniometerType.Symmetrical_XY_TypeA_TypeB
                Dim angPAB As PointTypeA
                Dim angPAB2 As PointTypeB
                angPAB = New PointTypeA(vectorToTest)
                angPAB2 = New PointTypeB(vectorToTest)
                '
                ' For a symmetrical goniometer the PointA and
                ' point B describe the same point. We assume PointA as the x Coord
                ' and PointB as the Y
                a = CSng(angPAB.HorizAngleDeg)
                b = CSng(angPAB2.VertAngleDeg)
            Case GoniometerType.NotDefined
                Return Nothing
        End Select

        ' The radius is DetectorSize degrees; the road calculation passes 0.
        Dim ROI As New ROICircle(DistanceUnitType.Degrees, DetectorSize)

        ' Polar images are addressed in pixels, so the angles go through AngletoPixel with b
        ' first. Cartesian images take (a, b) in degrees directly.
        If m.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar Then
            ROI.LocationDistanceScale = DistanceScaleType.Pixels
            ROI.Center(m) = m.AngletoPixel(New PointF(b, a))
        Else
            ROI.LocationDistanceScale = DistanceScaleType.Physical
            ROI.LocationDistanceUnit = DistanceUnitType.Degrees
            ROI.Center(m) = New PointF(a, b)
        End If

        Return m.GetColor(ROI)

    End Function
    ''' <summary>
    ''' Returns the total luminous flux of a measurement.
    ''' </summary>
    ''' <param name="m">Intermediate measurement variable</param>
    ''' <remarks>Compute the total luminous flux of an array of intensity values if available, otherwise zero.</remarks>
    Private Shared Function CalculateTotalLuminousFluxFromIntensity(ByVal m As MeasurementBase) As Single

        Dim tris(,) As Single

        ' always do this from an IntensityArray
        tris = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)

        Dim fluxSum As Double = 0
        Dim intensityTemp As Single
        Dim theta As Double
        Dim solidAngleVar As Double

        Select Case m.GoniType
            Case GoniometerType.TypeA
                Dim scaleFactorVerticalRadians As Double = m.ScaleFactorCol
                Dim scaleFactorHorizontalRadians As Double = m.ScaleFactorRow

                ' for type A goniometers check only horizontal lines
                For j As Integer = 0 To tris.GetUpperBound(1)

                    ' For type A, the solid angle of a cell depends only on its vertical angle. It
                    ' is computed once per line from the offset to CenterRow and applied to every
                    ' cell in that line.
                    theta = (m.CenterRow - j) * m.ScaleFactorRow * UOM.GetDistanceConversionFactor(m.DistanceUnit)
                    solidAngleVar = PointTypeA.SolidAngle(CDbl(theta), scaleFactorVerticalRadians, scaleFactorHorizontalRadians)

                    For i As Integer = 0 To tris.GetUpperBound(0)
                        intensityTemp = tris(i, j)
                        fluxSum += intensityTemp * solidAngleVar
                    Next

                Next

            Case GoniometerType.TypeB
                ' for type B goniometers check only vertical lines
                Dim scaleFactorVerticalRadians As Double = m.ScaleFactorCol
                Dim scaleFactorHorizontalRadians As Double = m.ScaleFactorRow

                Dim phi As Double
                Dim solidAngleVarPhi As Double

                For i As Integer = 0 To tris.GetUpperBound(0)

                    ' Type B mirrors this, with phi measured from CenterCol and one solid angle
                    ' per column.
                    phi = (i - m.CenterCol) * m.ScaleFactorCol * UOM.GetDistanceConversionFactor(m.DistanceUnit)

                    solidAngleVarPhi = PointTypeB.SolidAngle(CDbl(phi), scaleFactorVerticalRadians, scaleFactorHorizontalRadians)

                    For j As Integer = 0 To tris.GetUpperBound(1)
                        intensityTemp = tris(i, j)
                        fluxSum += intensityTemp * solidAngleVarPhi
                    Next

                Next

            Case GoniometerType.TypeC
                Dim w As Double
                Dim delPhi As Single
                ' DTOR converts degrees to radians. With ScaleFactorCol at 1°, w ≈ 2 ×
                ' 0.017453 × sin(0.0087266) ≈ 0.000305.
                delPhi = m.ScaleFactorCol * DTOR
                w = 2 * delPhi * Sin(delPhi * 0.5)

                Dim PtCpos As PointF ' c Type (theta, phi)
                For j As Integer = 0 To tris.GetUpperBound(1)
                    For i As Integer = 0 To tris.GetUpperBound(0)
                        ' Only positive pixels with theta > 0 count. Skipping theta = 0 also
                        ' avoids dividing by zero in sin(theta)/theta. At theta 90° that factor is
                        ' 0.6366, giving about 0.000194 with the w above.
                        If tris(i, j) > 0 Then
                            PtCpos = m.PixelToAngle(New Point(i, j))
                            theta = PtCpos.X * 0.017453292F
                            If (theta > 0) Then
                                solidAngleVar = w * Sin(theta) / theta
                                fluxSum += CDbl(tris(i, j)) * solidAngleVar
                            End If
                        End If
                    Next i
                Next

            ' Symmetrical and undefined goniometers report 0 flux.
            Case Else
                Return 0
        End Select

        Return CSng(fluxSum)

    End Function

    ''' <summary>
    ''' Returns the total luminous flux of a measurement.
    ''' </summary>
    ''' <param name="m">Intermediate measurement variable</param>
    ''' <remarks>Compute the total luminous flux of an array of illuminance values if available, otherwise zero.</remarks>
    Private Shared Function CalculateTotalLuminousFluxFromIlluminance(ByVal m As MeasurementBase) As Single

        Dim tris(,) As Single

        tris = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)

        Dim fluxSum As Double = 0

        For j As Integer = 0 To tris.GetUpperBound(1)

            For i As Integer = 0 To tris.GetUpperBound(0)

                fluxSum += tris(i, j)

            Next

        Next

        ' Flux is the summed illuminance times the area of one pixel. For example, 10,000 pixels
        ' at 1 lx with 0.01 by 0.01 m cells give 1 lm.
        Return CSng(fluxSum * m.ScaleFactorCol * m.ScaleFactorRow)

    End Function

    ''' <summary>
    ''' Total luminous flux of m, or 0 when its photometric term and DUTDistance do not qualify.
    ''' </summary>
    Public Shared Function CalculateTotalLuminousFlux(ByVal m As MeasurementBase) As Single

        ' Intensity always qualifies. Illuminance qualifies only with DUTDistance positive or
        ' exactly -997. Every true case matches one of the two branches below, so the function
        ' never falls off its end; all other input returns 0.
        Dim CalcFromIntensity As Boolean = (m.PhotometricTerm = PhotometricTermType.Intensity) Or ((m.PhotometricTerm = PhotometricTermType.Illuminance) And ((m.DUTDistance > 0.0F) Or (m.DUTDistance = -997.0F)))
        ' DUTDistance is +/- for direction and may not be null for very large values or no far-field position for this far-field calcualtion

        If Not CalcFromIntensity Then
            Return 0.0F
        ElseIf m.PhotometricTerm = PhotometricTermType.Intensity Then
            Return ImageProcess.CalculateTotalLuminousFluxFromIntensity(m)
        ElseIf m.PhotometricTerm = PhotometricTermType.Illuminance Then
            Return ImageProcess.CalculateTotalLuminousFluxFromIlluminance(m)
        End If

    End Function

    Public Shared Function MakeBinary(ByVal m As Measurement) As Measurement

        Dim TrisX As Int16(,)
        Dim TrisY As Int16(,)
        Dim TrisZ As Int16(,)

        TrisX = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        TrisY = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        TrisZ = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Int16(,) = Nothing
        Dim TrisY2 As Int16(,) = Nothing
        Dim TrisZ2 As Int16(,) = Nothing

        If Not (TrisX Is Nothing) Then TrisX2 = SybeRioCS.ImageProcessUnSafe.MakeBinary(TrisX)
        If Not (TrisY Is Nothing) Then TrisY2 = SybeRioCS.ImageProcessUnSafe.MakeBinary(TrisY)
        If Not (TrisZ Is Nothing) Then TrisZ2 = SybeRioCS.ImageProcessUnSafe.MakeBinary(TrisZ)

        Dim m2 As Measurement = m.CloneBase()
        ' Absent channels stay Nothing. The trailing 1 replaces m's scale factor, unlike
        ' ConnectPixels, which keeps m.TrisScaleFactor.
        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2, 1)

        Return m2

    End Function

    Public Shared Function MakeBinary(ByVal m As MeasurementF) As MeasurementF

        ' Complex measurements build their own mask and skip the per-channel path.
        If TypeOf m Is MeasurementComplexF Then
            Return CType(m, MeasurementComplexF).MakeBinaryFilterMask()
        End If

        Dim TrisX As Single(,)
        Dim TrisY As Single(,)
        Dim TrisZ As Single(,)

        TrisX = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
        TrisY = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        TrisZ = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Single(,) = Nothing
        Dim TrisY2 As Single(,) = Nothing
        Dim TrisZ2 As Single(,) = Nothing

        If Not (TrisX Is Nothing) Then TrisX2 = SybeRioCS.ImageProcessUnSafe.MakeBinary(TrisX)
        If Not (TrisY Is Nothing) Then TrisY2 = SybeRioCS.ImageProcessUnSafe.MakeBinary(TrisY)
        If Not (TrisZ Is Nothing) Then TrisZ2 = SybeRioCS.ImageProcessUnSafe.MakeBinary(TrisZ)

        Dim m2 As MeasurementF = m.CloneBase()
        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2)

        Return m2

    End Function

    ''' <summary>
    ''' for GAMMA correction, want to set negative values to zero, otherwise can use IMAGEJ autocorrect to fix luminance contours
    ''' </summary>
    ''' <param name="m">F measurement</param>
    ''' <param name="TrisType">type of tristimulus array to change to zero</param>
    ''' <returns>returns a new measurement</returns>
    Public Shared Function RemoveNegatives(ByVal m As MeasurementF, ByVal TrisType As MeasurementBase.TristimlusType) As MeasurementF

        Dim TrisX As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)
        Dim tris As Single(,) = Nothing

        ' make a copy of the original in order to change first tristimulus array
        Dim m2 As MeasurementF = m.CloneBase()

        ' Only the selected channel is clipped; the other two are passed on unchanged. If that
        ' channel is absent, or TrisType is none of the three, SetTristimulusArrays is never
        ' called on m2.
        Select Case TrisType

            Case MeasurementBase.TristimlusType.TrisX
                If Not (TrisX Is Nothing) Then

                    tris = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisX)
                    m2.SetTristimulusArrays(tris, TrisY, TrisZ)

                End If

            Case MeasurementBase.TristimlusType.TrisY
                If Not (TrisY Is Nothing) Then

                    tris = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisY)
                    m2.SetTristimulusArrays(TrisX, tris, TrisZ)

                End If

            Case MeasurementBase.TristimlusType.TrisZ
                If Not (TrisZ Is Nothing) Then

                    tris = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisZ)
                    m2.SetTristimulusArrays(TrisX, TrisY, tris)

                End If

        End Select

        Return m2

    End Function

    Public Shared Function RemoveNegatives(ByVal m As Measurement) As Measurement

        Dim TrisX As Int16(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Int16(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Int16(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Int16(,) = Nothing
        Dim TrisY2 As Int16(,) = Nothing
        Dim TrisZ2 As Int16(,) = Nothing

        If Not (TrisX Is Nothing) Then TrisX2 = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisX)
        If Not (TrisY Is Nothing) Then TrisY2 = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisY)
        If Not (TrisZ Is Nothing) Then TrisZ2 = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisZ)

        Dim m2 As Measurement = m.CloneBase()
        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2, m.TrisScaleFactor)

        Return m2

    End Function

    Public Shared Function RemoveNegatives(ByVal m As MeasurementF) As MeasurementF

        Dim TrisX As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Single(,) = Nothing
        Dim TrisY2 As Single(,) = Nothing
        Dim TrisZ2 As Single(,) = Nothing

        If Not (TrisX Is Nothing) Then TrisX2 = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisX)
        If Not (TrisY Is Nothing) Then TrisY2 = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisY)
        If Not (TrisZ Is Nothing) Then TrisZ2 = SybeRioCS.ImageProcessUnSafe.RemoveNegatives(TrisZ)

        Dim m2 As MeasurementF = m.CloneBase()
        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2)

        Return m2


    End Function

    ''' <summary>
    ''' Fill in a block with the same average value from the surrounding block
    ''' </summary>
    Public Shared Function ConnectPixels(ByVal ImgArr(,) As Int16, ByVal BlockSize As Size) As Int16(,)

        Dim width As Integer = ImgArr.GetUpperBound(0) + 1
        Dim height As Integer = ImgArr.GetUpperBound(1) + 1
        Dim temp(width - 1, height - 1) As Int16
        ' Array.Copy fills the same-shaped array element for element, so pixels that are not
        ' filled keep their values.
        Array.Copy(ImgArr, temp, ImgArr.Length)

        ' if block is 1 x 1 then nothing to do, so just leave
        If (BlockSize.Width <= 1 And BlockSize.Height <= 1) Then Return temp

        ' The block is centred on the pixel. An even size reaches one further toward lower
        ' indices: width 4 gives 2 before and 1 after. Width applies to the first array index and
        ' Height to the second. Windows are clipped at the image edges.
        Dim NrowsUp As Integer = BlockSize.Width \ 2
        Dim NrowsDown As Integer = BlockSize.Width - NrowsUp - 1
        Dim NColsUp As Integer = BlockSize.Height \ 2
        Dim NColsDown As Integer = BlockSize.Height - NColsUp - 1

        Dim x1, x2, y1, y2, count As Integer
        Dim sum As Single

        For y As Integer = 0 To height - 1
            x1 = Math.Max(0, y - NColsUp)
            x2 = Math.Min(y + NColsDown, height - 1)
            For z As Integer = 0 To width - 1
                y1 = Math.Max(0, z - NrowsUp)
                y2 = Math.Min(z + NrowsDown, width - 1)
                sum = 0
                count = 0

                ' Only zero pixels are filled. Neighbours are read from ImgArr, not temp, so
                ' values filled earlier in the scan never feed later averages, and the result does
                ' not depend on scan order. A zero pixel with no non-zero neighbour in its block
                ' stays 0.
                If ImgArr(z, y) = 0 Then
                    For j As Integer = x1 To x2
                        For k As Integer = y1 To y2
                            If ImgArr(k, j) <> 0 Then
                                sum += ImgArr(k, j)
                                count += 1
                            End If
                        Next
                    Next

                    ' Math.Round rounds halves to even, so neighbours 2 and 3 give 2.5, which is
                    ' stored as 2. The mean of Int16 values always fits back into Int16.
                    If count > 0 Then temp(z, y) = CShort(Math.Round(CDbl(sum / count)))

                End If

            Next
        Next

        Return temp

    End Function

    ''' <summary>
    ''' Fill in a block with the same average value from the surrounding block
    ''' </summary>
    Public Shared Function ConnectPixels(ByVal ImgArr(,) As Single, ByVal BlockSize As Size) As Single(,)

        Dim width As Integer = ImgArr.GetUpperBound(0) + 1
        Dim height As Integer = ImgArr.GetUpperBound(1) + 1
        Dim temp(width - 1, height - 1) As Single
        Array.Copy(ImgArr, temp, ImgArr.Length)

        ' if block is 1 x 1 then nothing to do, so just leave
        If (BlockSize.Width <= 1 And BlockSize.Height <= 1) Then Return temp

        Dim NrowsUp As Integer = BlockSize.Width \ 2
        Dim NrowsDown As Integer = BlockSize.Width - NrowsUp - 1
        Dim NColsUp As Integer = BlockSize.Height \ 2
        Dim NColsDown As Integer = BlockSize.Height - NColsUp - 1

        Dim x1, x2, y1, y2, count As Integer
        Dim sum As Single

        For y As Integer = 0 To height - 1
            x1 = Math.Max(0, y - NColsUp)
            x2 = Math.Min(y + NColsDown, height - 1)
            For z As Integer = 0 To width - 1
                y1 = Math.Max(0, z - NrowsUp)
                y2 = Math.Min(z + NrowsDown, width - 1)
                sum = 0
                count = 0

                ' Same rules as the Int16 overload, except the mean is stored without rounding.
                If ImgArr(z, y) = 0 Then
                    For j As Integer = x1 To x2
                        For k As Integer = y1 To y2
                            If ImgArr(k, j) <> 0 Then
                                sum += ImgArr(k, j)
                                count += 1
                            End If
                        Next
                    Next

                    If count > 0 Then temp(z, y) = sum / count

                End If

            Next
        Next

        Return temp

    End Function

    Public Shared Function ConnectPixels(ByVal m As Measurement, ByVal BlockSize As Size) As Measurement

        ' if block is 1 x 1 then nothing to do, so just leave
        If (BlockSize.Width <= 1 And BlockSize.Height <= 1) Then Return m

        ' otherwise do masking
        Dim TrisX As Int16(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Int16(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Int16(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Int16(,) = Nothing
        Dim TrisY2 As Int16(,) = Nothing
        Dim TrisZ2 As Int16(,) = Nothing

        Dim m2 As Measurement = m.CloneBase()

        If Not (TrisX Is Nothing) Then TrisX2 = ConnectPixels(TrisX, BlockSize)
        If Not (TrisY Is Nothing) Then TrisY2 = ConnectPixels(TrisY, BlockSize)
        If Not (TrisZ Is Nothing) Then TrisZ2 = ConnectPixels(TrisZ, BlockSize)

        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2, m.TrisScaleFactor)

        Return m2

    End Function

    Public Shared Function ConnectPixels(ByVal m As MeasurementF, ByVal BlockSize As Size) As MeasurementF

        ' if block is 1 x 1 then nothing to do, so just leave
        If (BlockSize.Width <= 1 And BlockSize.Height <= 1) Then Return m

        ' otherwise do masking
        Dim TrisX As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Single(,) = Nothing
        Dim TrisY2 As Single(,) = Nothing
        Dim TrisZ2 As Single(,) = Nothing

        Dim m2 As MeasurementF = m.CloneBase()

        If Not (TrisX Is Nothing) Then TrisX2 = ConnectPixels(TrisX, BlockSize)
        If Not (TrisY Is Nothing) Then TrisY2 = ConnectPixels(TrisY, BlockSize)
        If Not (TrisZ Is Nothing) Then TrisZ2 = ConnectPixels(TrisZ, BlockSize)

        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2)

        Return m2

    End Function

    Public Shared Function FillMissingInteriorPixels(ByVal m As MeasurementF, ByVal ReplacementValue As Single, ByVal Rect As Rectangle) As MeasurementF

        Dim TrisX As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Single(,) = Nothing
        Dim TrisY2 As Single(,) = Nothing
        Dim TrisZ2 As Single(,) = Nothing

        Dim m2 As MeasurementF = m.CloneBase()

        If Not (TrisX Is Nothing) Then TrisX2 = FillMissingInteriorPixels(TrisX, ReplacementValue, Rect)
        If Not (TrisY Is Nothing) Then TrisY2 = FillMissingInteriorPixels(TrisY, ReplacementValue, Rect)
        If Not (TrisZ Is Nothing) Then TrisZ2 = FillMissingInteriorPixels(TrisZ, ReplacementValue, Rect)

        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2)

        Return m2

    End Function

    Public Shared Function FillMissingInteriorPixels(ByVal m As Measurement, ByVal ReplacementValue As Single, ByVal Rect As Rectangle) As Measurement

        Dim TrisX As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
        Dim TrisY As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim TrisZ As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)

        Dim TrisX2 As Single(,) = Nothing
        Dim TrisY2 As Single(,) = Nothing
        Dim TrisZ2 As Single(,) = Nothing

        If Not (TrisX Is Nothing) Then TrisX2 = FillMissingInteriorPixels(TrisX, ReplacementValue, Rect)
        If Not (TrisY Is Nothing) Then TrisY2 = FillMissingInteriorPixels(TrisY, ReplacementValue, Rect)
        If Not (TrisZ Is Nothing) Then TrisZ2 = FillMissingInteriorPixels(TrisZ, ReplacementValue, Rect)


        ' The result is always float data wrapped in a Measurement, whatever storage m uses.
        Dim m2 As New MeasurementF(m.CloneBase())
        m2.SetTristimulusArrays(TrisX2, TrisY2, TrisZ2)

        Return New Measurement(m2, 0)

    End Function

    Public Shared Function FillMissingInteriorPixels(ByVal ImgArr(,) As Single, ByVal ReplacementValue As Single, ByVal Rect As Rectangle) As Single(,)

        Dim width As Integer = ImgArr.GetUpperBound(0) + 1
        Dim height As Integer = ImgArr.GetUpperBound(1) + 1
        Dim temp(width - 1, height - 1) As Single
        Array.Copy(ImgArr, temp, ImgArr.Length)

        ' Right and Bottom are used inclusively below, so the default rectangle of size width-1 by
        ' height-1 still reaches the last column and row. A passed rectangle must keep Right <
        ' width and Bottom < height, or indexing goes out of range.
        If Rect = Nothing Then
            Rect = New Rectangle(0, 0, width - 1, height - 1)
        End If

        Dim left, right, bottom, top As Integer

        ' Every pixel between the first and last non-zero pixel of a row is overwritten, the
        ' non-zero ones included. For example, 0 0 5 0 7 0 sets columns 2 to 4. A row with one
        ' non-zero pixel sets only that pixel, and an all-zero row is left untouched.
        For row As Integer = Rect.Top To Rect.Bottom

            left = -1
            right = -1

            ' find first non-zero pixel, moving to the right
            For col As Integer = Rect.Left To Rect.Right
                If ImgArr(col, row) <> 0 Then
                    left = col
                    Exit For
                End If
            Next

            ' find last non-zero pixel, moving to the left
            For col As Integer = Rect.Right To Rect.Left Step -1
                If ImgArr(col, row) <> 0 Then
                    right = col
                    Exit For
                End If
            Next

            ' if nonzero stuff found, fill in replacement values
            If (left <> -1 And right <> -1) Then
                For col As Integer = left To right
                    temp(col, row) = ReplacementValue
                Next
            End If

        Next

        ' The column pass also scans ImgArr, not temp, so it does not see the row fills. The
        ' result is the union of row spans and column spans.
        For col As Integer = Rect.Left To Rect.Right

            bottom = -1
            top = -1

            ' find first non-zero pixel, moving to the bottom
            For row As Integer = Rect.Top To Rect.Bottom
                If ImgArr(col, row) <> 0 Then
                    bottom = row
                    Exit For
                End If
            Next

            ' find last non-zero pixel, moving to the top
            For row As Integer = Rect.Bottom To Rect.Top Step -1
                If ImgArr(col, row) <> 0 Then
                    top = row
                    Exit For
                End If
            Next

            ' if nonzero stuff found, fill in replacement values
            If (bottom <> -1 And top <> -1) Then
                For row As Integer = bottom To top
                    temp(col, row) = ReplacementValue
                Next
            End If

        Next

        Return temp

    End Function

End Class
