' Holds one spectrum as PointF points (X wavelength, Y irradiance) with measurement metadata, and
' derives colour values from it through CIEColor. Points come from raw arrays spread evenly over a
' range, a Gaussian peak, a LightSourceEnum generator, a reference source chosen by temperature,
' or an XML file. WavelengthBeg, WavelengthEnd and NbrWavelengths read mIrradiance directly, but
' Cx, Cy, CCTemp, DominantWavelength and Purity read mCIEColor, which only CalculateCIEColor()
' computes from the points. TransformSPD cuts the spectrum at centroid indices and rescales a
' clone pass by pass toward a target colour, raising MeasurementDisplay after each pass.
' WriteToXML and readFromXML map the points to and from nested XML elements.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing


''' <summary>
''' Marked Serializable, so serializers that honour the attribute copy its fields; the enums and the
''' event-args class below are nested inside it.
''' </summary>
<Serializable()> _
Public Class SpectrometerMeasurement
    ''' <summary>
    ''' Raised by AdjustSpectrumByIteration once per pass, on the instance TransformSPD was called
    ''' on, carrying the working clone and the pass number counted from 1. The clone is the same
    ''' object on every pass, so a handler that keeps it sees later passes change it.
    ''' </summary>
    Public Event MeasurementDisplay(ByVal e As SpectrometerMeasurementDisplayEventArgs)

#Region "Class Instance Variables"
    ''' <summary>
    ''' Set by the generators that build a gamut from RadiantConstants values (F1, F4, H38HT100 and
    ''' LuxilonWW2880); every other construction path leaves it Nothing unless ColorGamut is
    ''' assigned.
    ''' </summary>
    Private mColorGamut As SpectrometerColorGamut
    ''' <summary>
    ''' True only after GenerateF1Spectrum runs, which the DaylightFL light source reaches; the
    ''' LightSourceEnum constructor sets it False before choosing a generator, and the other gamut
    ''' generators leave it False.
    ''' </summary>
    Private mIsColorGamut As Boolean

    ''' <summary>
    ''' Plain flag behind isXMLRead; none of this class's methods, readFromXML included, assign it.
    ''' </summary>
    Private _isXMLRead As Boolean

    ''' <summary>
    ''' Filled by InitializeTestColorSampleArrays with 14 curves of 15 points each, X from 380 to
    ''' 725, and rebuilt on each pass of the CalculateSpecialCRI loop.
    ''' </summary>
    Private StandardSamples As List(Of PointF())
    'This stores the value in the description tag of an spectrometer XML file
    Private mCRI As Single 'Holds CRI
    ''' <summary>
    ''' Sized to 14 entries by Initialize; CalculateSpecialCRI copies this reference into a local
    ''' but builds and returns separate arrays.
    ''' </summary>
    Private mSpecialCRI() As Single 'Holds special CRI

    Public Property ColorGamut As SpectrometerColorGamut
        Get
            Return mColorGamut
        End Get
        Set(ByVal value As SpectrometerColorGamut)
            mColorGamut = value
        End Set
    End Property

    Public ReadOnly Property IsColorGamut As Boolean
        Get
            Return mIsColorGamut
        End Get
    End Property

    Public Property isXMLRead As Boolean
        Get
            Return _isXMLRead
        End Get
        Set(ByVal value As Boolean)
            _isXMLRead = value
        End Set
    End Property

    Private _description As String
    Public Property description As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            Me._description = value
        End Set
    End Property

    Private _OverExposed As Boolean
    Public Property OverExposed As Boolean
        Get
            Return _OverExposed
        End Get
        Set(ByVal value As Boolean)
            _OverExposed = value
        End Set
    End Property

    ''' <summary>
    ''' The spectrum itself: X is the wavelength and Y the value there. Points are expected in
    ''' ascending X, because WavelengthBeg, WavelengthEnd, FindCentroid, Intensity and
    ''' InterpolateSPD treat the first and last points as the range ends. Members that read point 0
    ''' throw on an empty array.
    ''' </summary>
    Private mIrradiance() As PointF 'Measured radiance
    Private mExposureTime As Single
    Private mMeasurementDateTime As Date
    Private mDatabaseID As Integer 'If this measurement comes from the database, this sets the ID
    Private mSaturationLevel As Single 'Sets the maximum counts for a given CCD array
    ''' <summary>
    ''' Initialize sets WattPerSterad; WriteToXML writes the enum name of this value twice, under
    ''' settings and under info.
    ''' </summary>
    Private mUOM As PhotometricUnitType
    Private mUOMQuantity As PhotometricTermType
    Private mSpectrometerDistance As Single 'Sets distance from target to spectromter
    ''' <summary>
    ''' Colour computed from the points. Only CalculateCIEColor() fills it from the spectrum, so it
    ''' goes stale when the points change until that runs again. Initialize puts a blank CIEColor
    ''' here, and constructors that skip Initialize leave it Nothing.
    ''' </summary>
    Private mCIEColor As CIEColor 'Holds color space resulting from measurment
    ''' <summary>
    ''' Empty after Initialize; readFromXML replaces it with the measurement's notes text when that
    ''' element exists. WriteToXML does not write it.
    ''' </summary>
    Private mNotes As String
#End Region

#Region "Class Constants"
    ''' <summary>
    ''' The LightSourceEnum constructor maps each member to a generator. CIEF1 through CIEF12 are
    ''' matched there as a range, so they must stay consecutive here; Mercury and IllumA have no
    ''' case and fall through to Case Else.
    ''' </summary>
    Public Enum LightSourceEnum
        WhiteLED
        LED3
        LED4
        Phosphor
        CoolWhiteFL
        DaylightFL
        TriPhosphorFL
        MetalHalide
        Mercury
        HPS
        SuperHPS
        Incandescent
        NEODIMIUMIncandescent
        LPS
        LED3_457_540_605
        LED3_473_545_616
        LED3_465_546_614
        LED3_455_547_623
        LED3_Yellow
        LED4_461_526_576_624
        LED4_447_512_573_627
        LED4_NoYellow
        LED4_WithYellow
        Ph_LED_YAG
        LuxilonWW2880
        PHOS_1
        PHOS_2
        PHOS_3
        PHOS_4
        IllumA
        D65
        EEW
        IdealPrimeColor
        PlanckVariableT
        CIEF1
        CIEF2
        CIEF3
        CIEF4
        CIEF5
        CIEF6
        CIEF7
        CIEF8
        CIEF9
        CIEF10
        CIEF11
        CIEF12
        AW
        C100S54
        C100S54C
        F32T8_TL830
        F32T8_TL835
        F32T8_TL841
        F32T8_TL850
        F32T8_TL865_PLUS
        F34CW_RS_EW
        F34T12WW_RS_EW
        F40C50
        F40C75
        F40CWX
        F40DX
        F40DXTP
        F40N
        F34T12_LW_RS_EW
        H38HT100   'Metal Halide
        H38JA100DX
        MHC100_U_MP_3K
        MHC100_U_MP_4K
        SDW_T_100W_LV
    End Enum

    Public Enum SourceTypeEnum
        Unknown
        BlackBody
        WhiteLED
        MonochromeLED
        ThreeColorLED
        Fluourescent
    End Enum

    ''' <summary>
    ''' GetMeasurementTypeString turns each value into the text of the XML measurementtype element.
    ''' </summary>
    Public Enum SpectrometerMeasurementType
        OneColor
        FourColor
        DarkFrame
    End Enum

    ''' <summary>
    ''' Chooses which CIE x and y WriteToXML records and the collection type letter: Red, Green and
    ''' Blue take stored ColorimetricInfo points, White takes this measurement's own stored colour.
    ''' </summary>
    Public Enum SpectrometerColorType
        Red
        Green
        Blue
        White
    End Enum
#End Region

#Region "Public Fields"
    ''' <summary>
    ''' Finds two centroid indices over the whole spectrum with FindCentroidThirds, then passes them
    ''' to TransformSPDGeneric as the outer cutoffs; the result is a reshaped clone, and this
    ''' instance's points are left as they are.
    ''' </summary>
    Public Function TransformSPD(ByVal TargetColor As CIEColor, ByVal SourceType As SourceTypeEnum, ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement
        'This routine attempts to transform the SPD for the "current" measurement into another SPD, which has a given
        'CIEColor target.
        'It first assumes that the SPD consists of a small number of unique peaks.  It thens finds the centroids of each
        'peak and tries to match the peaks one for one in the target SPD, without changing the location
        '(i.e. wavelength) of the peaks
        'It then widens the base of each peak, if necessary, to achieve the correct dominant wavelength without negatively
        'effecting the luminous efficacy.

        If MaxIterations <= 0 Then
            ' A pass limit of 0 or less returns Nothing before any centroid search.
            Return Nothing
        End If

        Dim Indices(1) As Integer
        ' Indices(0) receives the centroid of the lower part and Indices(1) that of the upper
        ' part; array elements passed ByRef are written in place.
        FindCentroidThirds(mIrradiance, 0, Indices(0), Indices(1), mIrradiance.Length - 1)

        Return TransformSPDGeneric(TargetColor, Indices(0), Indices(1), MaxDUV, MaxIterations)

    End Function

    Private Function TransformSPDGeneric(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement
        'Use generic algorithm when no other method is applicable.
        Dim SM As SpectrometerMeasurement
        SM = Me.Clone
        ' CutoffIndex4 / 3 and 2 * CutoffIndex4 / 3 are Double values rounded into Integer
        ' parameters: CutoffIndex4 = 200 gives 67 and 133. Both are thirds of CutoffIndex4 counted
        ' from 0, not from CutoffIndex1, and the starting smooth factor is 1.
        SM = Me.AdjustSpectrumByIteration(TargetColor, CutoffIndex1, CutoffIndex4 / 3, 2 * CutoffIndex4 / 3, CutoffIndex4, 1.0, MaxDUV, MaxIterations)
        Return SM

    End Function
    Private Function TransformSPD3ColorLED(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement
        'Adjust all three primary colors and then inter-adjust for best match to DUV (i.e. power to intensity ratio for each color
        'known)
        Dim SM As SpectrometerMeasurement
        Return Nothing
    End Function
    Private Function TransformSPDWhiteLED(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement
        Return Nothing
    End Function
    Private Function TransformSPDWhiteBlackBody(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex4 As Integer, ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement
        Return Nothing
    End Function
    ''' <summary>
    ''' Works on a clone SM, never on this instance's points. Each pass rescales SM through
    ''' AdjustSpectrum, tracks how each of the four scale factors moved relative to 1, raises
    ''' MeasurementDisplay, recomputes SM's colour and grows SmoothFactor. Passes repeat until SM's
    ''' DUV is within MaxDUV of the target's or MaxIterations passes have run; at least one pass
    ''' always runs.
    ''' </summary>
    Private Function AdjustSpectrumByIteration(ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex2 As Integer, ByVal CutoffIndex3 As Integer, ByVal CutoffIndex4 As Integer, ByVal InitialSmoothFactor As Single, ByVal MaxDUV As Single, ByVal MaxIterations As Integer) As SpectrometerMeasurement
        'Iteratively adjust the spectrum beginning with large smoothing factor and then imposing smaller smoothing factors in
        'later iterations
        Dim SmoothFactor As Single
        Dim SmoothFactor5 As Single
        Dim IterNbr As Integer
        Dim SM As SpectrometerMeasurement
        Dim Event1 As SpectrometerMeasurementDisplayEventArgs
        Dim ir As PointF()
        Dim ssm As SpectrometerMeasurement
        Dim ScaleFactor() As Single
        Dim ScaleFactorNew() As Single
        Dim ScaleFactorMax As Single
        Dim ScaleFactorMin As Single
        ' One crossing counter per scale-factor index, 0 to 3.
        Dim ToggleCounter(3) As Integer

        SM = Me.Clone
        ssm = Me.Clone

        ReDim ScaleFactor(3)
        SmoothFactor = InitialSmoothFactor

        IterNbr = 1
        ReDim ScaleFactor(3)
        ' ScaleFactorNew must hold four entries, because AdjustSpectrum writes indexes 0 to 3 into
        ' it.
        ReDim ScaleFactorNew(3)


        Do

            ' SM.Irradiance is a property passed ByRef, so VB copies the array reference in and
            ' writes it back through the setter after the call; the element edits AdjustSpectrum
            ' makes land in SM's points either way. ScaleFactorNew comes back with entry 0 set to
            ' 1 and entries 1 to 3 set to section y ratios.
            SM.AdjustSpectrum(SM.Irradiance, TargetColor, CutoffIndex1, CutoffIndex2, CutoffIndex3, CutoffIndex4, SmoothFactor, ScaleFactorNew)

            If IterNbr = 1 Then
                SM.CalculateCIEColor()
                ' On the first pass only, a target whose DUV sign is opposite to SM's (SM at
                ' -0.002, target at 0.003) is swapped for what CIEColor.CreateSymmetric returns
                ' for it; a DUV of exactly 0 on either side keeps the original. TargetColor is
                ' ByVal, so the swap stays inside this call and is what the loop test compares
                ' against.
                If (SM.CIEColor.DUV < 0 And TargetColor.DUV > 0) Or (SM.CIEColor.DUV > 0 And TargetColor.DUV < 0) Then
                    TargetColor = CIEColor.CreateSymmetric(TargetColor)
                End If
            End If

            ' Handles the four factors in order, 0 to 3; entry 0 is always 1 as returned by
            ' AdjustSpectrum.
            For i = 0 To 3
                If IterNbr = 1 Then
                    ' On the first pass each index resets the bracket to its returned factor and
                    ' that factor's reciprocal. On later passes ScaleFactorMax and ScaleFactorMin
                    ' are not reset, so each index starts from what the previous index left.
                    ScaleFactorMax = ScaleFactorNew(i)
                    ScaleFactorMin = 1 / ScaleFactorMax
                End If
                ' A count that reached 3 is reset to 0 before this pass's crossing is tallied, so
                ' each counter cycles between 0 and 3.
                If ToggleCounter(i) >= 3 Then
                    SmoothFactor5 = SmoothFactor5 * 0.8
                    ToggleCounter(i) = 0
                End If
                ' And binds tighter than Or, so this counts a crossing of 1 between the previous
                ' pass and this one. On the first pass ScaleFactor(i) is still 0, so a first
                ' factor above 1 already counts once.
                If ScaleFactorNew(i) > 1 And ScaleFactor(i) < 1 Or ScaleFactorNew(i) < 1 And ScaleFactor(i) > 1 Then
                    ToggleCounter(i) += 1
                End If
                ' A factor above 1 raises the lower bound to that factor, and any other factor
                ' lowers the upper bound to it.
                If ScaleFactorNew(i) > 1 Then
                    'Scale up has occurred
                    ScaleFactorMin = ScaleFactorNew(i)
                Else
                    'Scale down has occurred
                    ScaleFactorMax = ScaleFactorNew(i)
                End If
                ScaleFactor(i) = ScaleFactorNew(i)
                ' Example on a first pass: a factor of 0.8 sets Max 0.8 and Min 1.25, the factor
                ' keeps Max at 0.8, and the midpoint is 1.025. ScaleFactor(i) keeps the raw 0.8
                ' for the next crossing test, while the midpoint is what ScaleFactorNew holds when
                ' it goes back to AdjustSpectrum.
                ScaleFactorNew(i) = (ScaleFactorMin + ScaleFactorMax) / 2
            Next

            ' Handlers get SM itself, not a copy. On passes after the first, SM's colour at this
            ' point is still the one computed at the end of the previous pass, because the
            ' recomputation comes after the event.
            Event1 = New SpectrometerMeasurementDisplayEventArgs(SM, IterNbr)
            RaiseEvent MeasurementDisplay(Event1)

            ' Recomputed so the loop test compares the colour of this pass's points.
            SM.CalculateCIEColor()

            ' The divisor 1 - 0.7 * IterNbr / MaxIterations stays at least 0.3 because IterNbr
            ' never exceeds MaxIterations, and it is below 1, so SmoothFactor only grows: with
            ' MaxIterations 10 it goes 1, 1.075, 1.25, 1.58 over the first three passes.
            SmoothFactor = SmoothFactor / (1 - 0.7 * IterNbr / MaxIterations)

            IterNbr = IterNbr + 1
        Loop While IterNbr <= MaxIterations AndAlso (Math.Abs(SM.CIEColor.DUV - TargetColor.DUV) > MaxDUV)


        ' Returns the clone even when the pass limit ends the loop with the DUV gap still above
        ' MaxDUV; callers that need the match must compare SM.CIEColor.DUV themselves.
        Return SM

    End Function
    ''' <summary>
    ''' Returns an index into ir, counted from the array start, near the irradiance-weighted mean
    ''' wavelength of points StartIndex to EndIndex. Example: X 400 to 404 with Y 0, 1, 2, 1, 0 at
    ''' indexes 0 to 4 gives a centroid of 1608 / 4 = 402; the search checks 400 and 404, then 401
    ''' and 403, then finds 402 at index 2.
    ''' </summary>
    Private Function FindCentroid(ByVal ir() As PointF, ByVal StartIndex As Integer, ByVal EndIndex As Integer) As Integer
        Dim Peak As Single
        Dim PeakIndex As Integer
        Dim SumWavelengthWeightedIrradiance As Double
        Dim SumIrradiance As Double
        Dim WeightedCentroidWavelength As Double
        Dim i As Integer
        Dim c As Single

        SumWavelengthWeightedIrradiance = 0D
        SumIrradiance = 0D
        Peak = 0
        ' Each point adds X times Y to one sum and Y to the other, both kept in Double.
        For i = StartIndex To EndIndex
            If ir(i).Y > Peak Then
                Peak = ir(i).Y
                PeakIndex = i
            End If
            c = ir(i).X
            SumWavelengthWeightedIrradiance += c * ir(i).Y
            SumIrradiance += ir(i).Y
        Next i

        ' If every irradiance in the range is zero, the centroid is NaN, no X value matches it,
        ' and the search below runs past EndIndex.
        WeightedCentroidWavelength = SumWavelengthWeightedIrradiance / SumIrradiance

        Dim LowIndex As Integer

        ' The search steps up from StartIndex and down from EndIndex until an X value falls on
        ' the right side of the centroid.
        For i = 0 To EndIndex - StartIndex + 1
            ' On each step the upward candidate is tested first, so when both ends reach the
            ' centroid on the same step the lower index wins.
            LowIndex = StartIndex + i
            If ir(LowIndex).X >= WeightedCentroidWavelength Then
                Exit For
            End If
            LowIndex = EndIndex - i
            If ir(LowIndex).X <= WeightedCentroidWavelength Then
                Exit For
            End If
        Next

        ' The index is absolute, so a caller passing a sub-range gets a position in the full
        ' array, not an offset from StartIndex.
        Return LowIndex


    End Function
    ''' <summary>
    ''' Splits points Cutoff1 to Cutoff4 at their centroid B, then returns through the ByRef
    ''' parameters the centroid of Cutoff1 to B as Cutoff2 and of B to Cutoff4 as Cutoff3. Both
    ''' outputs are set before the low-edge scan below.
    ''' </summary>
    Private Sub FindCentroidThirds(ByVal ir() As PointF, ByVal Cutoff1 As Integer, ByRef Cutoff2 As Integer, ByRef Cutoff3 As Integer, ByVal Cutoff4 As Integer)
        Dim CentroidWavlengthA As Integer
        Dim CentroidWavlengthB As Integer
        Dim CentroidWavlengthC As Integer

        CentroidWavlengthB = FindCentroid(ir, Cutoff1, Cutoff4)
        CentroidWavlengthA = FindCentroid(ir, Cutoff1, CentroidWavlengthB)
        CentroidWavlengthC = FindCentroid(ir, CentroidWavlengthB, Cutoff4)
        Cutoff2 = CentroidWavlengthA
        Cutoff3 = CentroidWavlengthC

        ' The edge scan runs only when the value at Cutoff1 is above 1% of the value at centroid
        ' A; with 50 at A the threshold is 0.5.
        If ir(Cutoff1).Y > 0.01 * ir(CentroidWavlengthA).Y Then
            Dim i As Integer
            Dim Slope As Single
            Dim d, e, dd, bb As Single

            ' Walks up from Cutoff1 + 1 while the curve keeps rising, stopping at A, at Cutoff4,
            ' at a value at or below the 1% threshold, or where the next point is lower. Or
            ' evaluates both of its sides, so the first two tests always run.
            i = Cutoff1 + 1
            Do Until i >= CentroidWavlengthA Or ir(i).Y <= 0.01 * ir(CentroidWavlengthA).Y OrElse _
                i >= Cutoff4 OrElse ir(i).Y <= 0.01 * ir(CentroidWavlengthA).Y OrElse ir(i).Y > ir(i + 1).Y
                i += 1
            Loop

            d = ir(i).X
            e = ir(i).Y

            ' Leaves unless the walk stopped where the rise ends, still above the threshold and
            ' before both A and Cutoff4.
            If i >= Cutoff4 OrElse e <= 0.01 * ir(CentroidWavlengthA).Y OrElse i >= CentroidWavlengthA Then
                Exit Sub
            End If

            ' bb is the wavelength where the straight line through points i and i + 1 reaches
            ' zero: points (400, 2) and (401, 4) give 400 - 2 / 2 * 1 = 399. A flat pair makes the
            ' divisor 0, which in Single gives an infinite or NaN result rather than an exception.
            bb = d - e / (ir(i + 1).Y - ir(i).Y) * (ir(i + 1).X - ir(i).X)
            dd = ir(i + 1).X

            i = i + 1
            Do
                Do Until i >= CentroidWavlengthA Or ir(i).Y <= 0.01 * ir(CentroidWavlengthA).Y OrElse _
                    i >= Cutoff4 OrElse ir(i).Y <= 0.01 * ir(CentroidWavlengthA).Y OrElse ir(i).Y > ir(i + 1).Y OrElse _
                    ir(i).Y < ir(i - 1).Y
                    i += 1
                Loop
                If i >= Cutoff4 OrElse ir(i).Y <= 0.01 * ir(CentroidWavlengthA).Y OrElse i >= CentroidWavlengthA OrElse ir(i).Y < ir(i - 1).Y OrElse ir(i).Y > ir(i + 1).Y Then
                    Exit Do
                End If

                Slope = (ir(i).Y - e) / (ir(i).X - d)
                bb = d - e / (ir(i + 1).Y - ir(i).Y) * (ir(i + 1).X - ir(i).X)
                dd = ir(i + 1).X

            Loop


        End If
    End Sub
    ''' <summary>
    ''' Copies the points from CutoffIndex1 to CutoffIndex4 into ir2, re-finds the inner cutoffs
    ''' inside that copy by centroid, searches for a divisor p that brings the copy's chromaticity y
    ''' to the target, writes the divided copy ir3 back into ir and fills ScaleFactor with each
    ''' section's y over the target y. ScaleFactor must have four entries, and entry 0 is always 1.
    ''' </summary>
    Private Sub AdjustSpectrum(ByRef ir() As PointF, ByVal TargetColor As CIEColor, ByVal CutoffIndex1 As Integer, ByVal CutoffIndex2 As Integer, ByVal CutoffIndex3 As Integer, ByVal CutoffIndex4 As Integer, ByVal SmoothFactor As Single, ByRef ScaleFactor() As Single)
        'This just scales the SPD.  Don't smooth
        Static CalcPurity, CalcDominantWavelength As Double

        Dim Mask() As Single
        Dim ir2() As PointF
        Dim ir3() As PointF

        Dim MaskedCalculateColor As CIEColor
        Dim ScaleFactorDivisor As Single
        Dim ir5() As PointF
        Dim SFErrorMax As Double
        Dim SFErrorMin As Double
        Dim FWHM As Integer

        'find preliminary boundaries for adjacent peaks
        'first assume Target dominant wavelength is between wavelengths that correspond to cutoffs
        'adjust by moving peaks (and minima) to center using gaussian mask
        'widen based on new FWHM
        'normalize to original visible area (or 1 for visible range) (based on ratio of FWHM to original FWHM,
        'i.e. ratio of areas under curves)
        'calculate purity and adjust peak heights to get purity projected as ratio of peak heights above highest trough
        'just peak heights to reach original visible area by assuming heights change linearly with FWHM

        Static UseMask As Boolean = True

        ScaleFactor(0) = 1

        'find dominant wavelength and purity
        Dim ntempcolor As New CIEColor(ir, Me.WavelengthBeg, Me.WavelengthEnd, New Single(,) {})

        ReDim ir2(3)


        ' UseMask is a Static that starts True and is not changed here, so the masked branch runs
        ' on every call.
        If UseMask Then

            ' A tenth of the point count, rounded down: 201 points give 20.
            FWHM = Math.Floor(Me.NbrWavelengths / 10)

            ' ComputeGaussianMask caches by width, so repeated calls on the same instance with the
            ' same point count reuse one array.
            Mask = ComputeGaussianMask(FWHM)

            ' Skip and Take copy the inclusive slice into a new array, leaving ir untouched until
            ' the write-back: cutoffs 5 and 150 give 146 points, and Take returns fewer if ir ends
            ' first.
            ir2 = (From i In ir Skip CutoffIndex1 Take CutoffIndex4 - CutoffIndex1 + 1).ToArray
            ReDim ir3(ir2.Length - 1)

            Dim CentroidWavelength As Integer
            Dim CentroidCount As Integer = 0

            ' From here the cutoffs are positions inside ir2: the centroid searches run in ir2, so
            ' their results are ir2 positions, and CutoffIndex4 then becomes ir2's last index.
            CutoffIndex1 = 0
            CutoffIndex2 = FindCentroid(ir2, 0, CutoffIndex3)
            CutoffIndex3 = FindCentroid(ir2, CutoffIndex2, CutoffIndex4)
            CutoffIndex4 = ir2.Length - 1  'Corresponds to index CutoffIndex4


            For i = 1 To ScaleFactor.Length - 1
                ScaleFactor(i) = 1
            Next

            ' Each section's factor is 1 plus the target's y minus the section's y, raised to
            ' SmoothFactor: target y 0.35, section y 0.30 and SmoothFactor 1 give 1.05, and a
            ' section already above the target gets a factor below 1.
            MaskedCalculateColor = CalculateCIEColor(ir2, CutoffIndex1, CutoffIndex2)
            ScaleFactor(1) = ScaleFactor(1) * (1 + TargetColor.y - MaskedCalculateColor.y) ^ SmoothFactor
            MaskedCalculateColor = CalculateCIEColor(ir2, CutoffIndex2, CutoffIndex3)
            ScaleFactor(2) = ScaleFactor(2) * (1 + TargetColor.y - MaskedCalculateColor.y) ^ SmoothFactor
            MaskedCalculateColor = CalculateCIEColor(ir2, CutoffIndex3, CutoffIndex4)
            ScaleFactor(3) = ScaleFactor(3) * (1 + TargetColor.y - MaskedCalculateColor.y) ^ SmoothFactor

            Dim p As Single
            Dim q, r As Single
            Dim A1, A2, A3, A4 As Integer

            ' A1 to A4 freeze the cutoffs for the divisor search, which covers the whole slice
            ' from A1 to A4.
            A1 = CutoffIndex1
            A2 = CutoffIndex2
            A3 = CutoffIndex3
            A4 = CutoffIndex4

            ' Runs once per section index 1 to 3; ir2 and the bounds A1 and A4 do not change
            ' between rounds, but the inner cutoffs are recomputed from ir3 at the end of each
            ' round.
            For j = 1 To ScaleFactor.Length - 1
                p = 1
                q = 0
                r = 0
                ' SFErrorMin and SFErrorMax bracket p: Max takes the smallest p whose y was at or
                ' above the target, Min the largest p whose y was at or below it.
                SFErrorMin = 1
                SFErrorMax = SFErrorMin

                Do
                    ' ir3 is the slice with every value divided by p; a p of 1 copies it
                    ' unchanged.
                    For i = A1 To A4
                        ir3(i - A1) = New PointF(ir2(i).X, ir2(i).Y / p)
                    Next
                    MaskedCalculateColor = CalculateCIEColor(ir3, A1, A4)

                    ' 1 * 10 ^ -3 is 0.001, the accepted gap in chromaticity y.
                    If Math.Abs(TargetColor.y - MaskedCalculateColor.y) <= 1 * 10 ^ -3 Then
                        Exit Do
                    End If

                    If MaskedCalculateColor.y >= TargetColor.y AndAlso p < SFErrorMax Then
                        SFErrorMax = p
                    Else
                        If MaskedCalculateColor.y <= TargetColor.y AndAlso p > SFErrorMin Then
                            SFErrorMin = p
                        End If
                    End If

                    ' While the bracket is still empty (both ends 1), no step is taken: q is zero and
                    ' the search ends with p unchanged. Dividing the whole slice by p cannot change
                    ' its chromaticity y, so a step from there could never reach the target.
                    q = If(SFErrorMax = SFErrorMin, 0, (TargetColor.y - MaskedCalculateColor.y) / (SFErrorMax - SFErrorMin))
                    r = p
                    p = p + q
                Loop While q <> 0 AndAlso TargetColor.y <> MaskedCalculateColor.y
                'p should be the desired scaling factor

                'scale the peak in range
                ScaleFactor(j) = p

                'calculate center of scaling factor

                CutoffIndex2 = FindCentroid(ir3, 0, CutoffIndex2 - CutoffIndex1)
                ' CutoffIndex1 is already 0, so the two searches cover 0 to CutoffIndex2 and the
                ' new CutoffIndex2 to the last point; later rounds start from the narrowed values.
                CutoffIndex3 = FindCentroid(ir3, CutoffIndex2, CutoffIndex4 - CutoffIndex1)
                CutoffIndex1 = 0
                CutoffIndex4 = ir3.Length - 1  'Corresponds to index CutoffIndex4

                'Adjacent minima and maxima must be determined before scaling factor centers can be determined.

                MaskedCalculateColor = CalculateCIEColor(ir3, CutoffIndex1, CutoffIndex2)
                ' These ratios replace the p stored above: a section y of 0.30 against a target y
                ' of 0.35 gives 0.857, and a target y of 0 gives an infinite or NaN Single.
                ScaleFactor(1) = MaskedCalculateColor.y / TargetColor.y
                MaskedCalculateColor = CalculateCIEColor(ir3, CutoffIndex2, CutoffIndex3)
                ScaleFactor(2) = MaskedCalculateColor.y / TargetColor.y
                MaskedCalculateColor = CalculateCIEColor(ir3, CutoffIndex3, CutoffIndex4)
                ScaleFactor(3) = MaskedCalculateColor.y / TargetColor.y


            Next


            ' ir is the caller's array (SM's points in AdjustSpectrumByIteration), so this
            ' write-back changes that measurement in place.
            For i = 0 To ir3.Length - 1
                ir(i + CutoffIndex1) = ir3(i)
            Next
        End If

        ' The final ratios are measured on the full array with the last cutoffs, and these are
        ' what the caller reads back in ScaleFactor.
        MaskedCalculateColor = CalculateCIEColor(ir, CutoffIndex1, CutoffIndex2)
        ScaleFactor(1) = MaskedCalculateColor.y / TargetColor.y
        MaskedCalculateColor = CalculateCIEColor(ir, CutoffIndex2, CutoffIndex3)
        ScaleFactor(2) = MaskedCalculateColor.y / TargetColor.y
        MaskedCalculateColor = CalculateCIEColor(ir, CutoffIndex3, CutoffIndex4)
        ScaleFactor(3) = MaskedCalculateColor.y / TargetColor.y

    End Sub
    ''' <summary>
    ''' Builds a Gaussian of 6 × FWHM + 1 entries centred on index 3 × FWHM, so it spans 3 FWHM,
    ''' about 7 sigma, on each side. The array and its width are Static, so each instance keeps one
    ''' cached mask and hands out the same array object while the width repeats; a caller that edits
    ''' it alters later results.
    ''' </summary>
    Private Function ComputeGaussianMask(ByVal FWHM As Integer) As Single()
        'Just compute mask within 3 standard deviations for
        '+-3 FWHM wrt central wavelength
        'Mask array i range from 0 to 6 FWHM
        'The mask is created from a Gaussian curve which is symmetric in the wavelength range of -3 FWHM to +3 FWHM
        'FWHM must be odd because it will be the mask for a single peak separated on either side by an adjacent peak
        'or a minimum


        Static MaskFWHM As Integer
        Static Mask() As Single
        Dim Sigma As Single
        Dim Arg As Single
        Dim MaskArg As Single
        Const ln2 As Single = 0.693147180559945
        Dim SumMask As Double
        Dim i As Integer

        ' MaskFWHM starts at 0 with no array, so a first request for width 0 returns Nothing.
        If FWHM = MaskFWHM Then
            Return Mask
        End If


        MaskFWHM = FWHM


        ' The standard FWHM to sigma relation, FWHM / 2.3548: width 20 gives sigma about 8.49, and
        ' the entries 10 either side of the centre come out at 0.5 before scaling.
        Sigma = FWHM / (2 * Math.Sqrt(2 * ln2))
        ReDim Mask(6 * FWHM)
        SumMask = 0D

        For i = 0 To 6 * FWHM
            ' Arg is the Gaussian exponent for the offset i - 3 × FWHM from the centre.
            Arg = -1 / (2 * Sigma * Sigma) * (i - 3 * FWHM) * (i - 3 * FWHM)
            MaskArg = Math.Exp(Arg)
            Mask(i) = MaskArg
            SumMask += MaskArg
        Next i

        ' Divides by twice the full sum less the first entry, so the scaled entries add up to just
        ' over one half; the end entries are around 1e-11 of the centre.
        SumMask = 2 * SumMask - Mask(0)

        For i = 0 To 6 * FWHM
            Mask(i) /= SumMask
        Next i

        Return Mask

    End Function

    Private Function CalculateSourceFractions(ByVal Target As CIEColor, ByVal Primary() As CIEColor) As Single()
        'given a specified color space and a number of primary colors, find what proportion each primary is the total of
        'adding the primaries to best match the target color space

        'The intensity of each source is modulated by the percentage of the total to be derived from that source and then
        'the resulting SPDs are added.  Then, the resulting irradiance is analyzed

        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilds the points on an even grid of NewStepSize from the first to the last wavelength. A
    ''' first pass holds each old value across the new points up to the next old wavelength; when
    ''' the grid grows, a second pass recomputes each point from its neighbours by a straight-line
    ''' formula. When the grid shrinks or stays the same size, the held values stand. Points must be
    ''' ascending in X.
    ''' </summary>
    Public Sub InterpolateSPD(ByVal NewStepSize As Single)
        'Given a spectrometer measurement and a new irradiance intialized to the original irradiance, interpolate the new
        'irradiance based on the step size of the spectrometer measurement.

        Dim a As Single
        Dim NewNbrWavelengths As Integer
        Dim mda() As PointF
        Dim OldWavelengthBeg As Single
        Dim OldNbrWavelengths As Integer

        mda = mIrradiance
        With Me
            ' The span divided by the step, rounded down, plus one: 380 to 780 at step 1 gives 401
            ' points, and at step 3, 400 / 3 floors to 133 and gives 134.
            NewNbrWavelengths = CInt(Math.Floor((.WavelengthEnd - .WavelengthBeg) / NewStepSize)) + 1
            OldWavelengthBeg = .WavelengthBeg
            OldNbrWavelengths = .NbrWavelengths

            ReDim .mIrradiance(NewNbrWavelengths - 1)
            ' From here on, NbrWavelengths reports the new grid size, because it reads
            ' mIrradiance.Length. Also, WavelengthBeg now reads the new array's first X, which is
            ' 0 until that slot is written. The old start and count were saved above.
            For i = 0 To OldNbrWavelengths - 2
                ' a is a Single, so each a += NewStepSize keeps fractional steps.
                a = Math.Floor(mda(i).X)


                ' Example with old points 380 (Y 2), 382 (Y 6), 384 (Y 4) and step 1: this pass
                ' writes 380 and 381 with 2, then 382 and 383 with 6, and the tail loop writes 384
                ' with 4.
                While a < mda(i + 1).X
                    ' The target index is the distance from the old start in steps, rounded by
                    ' CInt to the even integer on halves; when the grid shrinks, several old
                    ' points can land on one index and the last write stays.
                    .mIrradiance(CInt((a - OldWavelengthBeg) / NewStepSize)) = New PointF(a, mda(i).Y)
                    a += NewStepSize
                End While
            Next

            ' After the loop a has reached or passed the last old point's start, so this fills
            ' from there up to the last old wavelength with the last old value.
            While a <= mda(OldNbrWavelengths - 1).X
                .mIrradiance(CInt((a - OldWavelengthBeg) / NewStepSize)) = New PointF(a, mda(OldNbrWavelengths - 1).Y)
                a += NewStepSize
            End While

            ReDim mda(.mIrradiance.Length - 1)
            ' Only a grid that grew gets the second pass.
            If .mIrradiance.Length > OldNbrWavelengths Then
                For i = 0 To .NbrWavelengths - 2
                    a = Math.Floor(.mIrradiance(i).X)
                    While a < .mIrradiance(i + 1).X
                        ' Straight-line value between new points i and i + 1, with the slope taken
                        ' over one NewStepSize; at a equal to point i's X it returns that point's
                        ' own Y.
                        mda(CInt((a - .mIrradiance(0).X) / NewStepSize)) = New PointF(a, (a - .mIrradiance(i).X) * (.mIrradiance(i + 1).Y - .mIrradiance(i).Y) / NewStepSize + .mIrradiance(i).Y)
                        a += NewStepSize
                    End While
                Next
                While a <= .mIrradiance(.NbrWavelengths - 1).X
                    mda(CInt((a - .mIrradiance(0).X) / NewStepSize)) = New PointF(a, (a - .mIrradiance(.NbrWavelengths - 2).X) * (.mIrradiance(.NbrWavelengths - 1).Y - .mIrradiance(.NbrWavelengths - 2).Y) / NewStepSize + .mIrradiance(.NbrWavelengths - 2).Y)
                    a += NewStepSize
                End While

                ' The new length is read before the array is replaced, then mda's values are
                ' copied in.
                ReDim mIrradiance(.mIrradiance.Length - 1)
                For i = 0 To .mIrradiance.Length - 1
                    mIrradiance(i) = mda(i)
                Next
            End If
        End With
    End Sub
#End Region

#Region "Class Properties"

    ''' <summary>
    ''' First point's X; throws on an empty array and reads 0 if point 0 was never written.
    ''' </summary>
    Public ReadOnly Property WavelengthBeg As Single
        Get
            Return mIrradiance(0).X
        End Get
    End Property
    ''' <summary>
    ''' Last point's X, the top of the range for ascending points.
    ''' </summary>
    Public ReadOnly Property WavelengthEnd As Single
        Get
            Return mIrradiance(mIrradiance.Length - 1).X
        End Get
    End Property


    ''' <summary>
    ''' The setter stores the caller's array itself, so later edits on either side are shared, and
    ''' it does not refresh CIEColor.
    ''' </summary>
    Public Property Irradiance() As PointF()
        Get
            Return mIrradiance
        End Get
        Set(ByVal value As PointF())
            mIrradiance = value
        End Set
    End Property

    ''' <summary>
    ''' The array length, so it follows any ReDim or replacement of the points at once.
    ''' </summary>
    Public ReadOnly Property NbrWavelengths As Integer
        'Gets the number of wavelengths
        Get
            Return mIrradiance.Length
        End Get
    End Property

    Public Property ExposureTime() As Single
        Get
            Return mExposureTime
        End Get
        Set(ByVal Time As Single)
            mExposureTime = Time
        End Set
    End Property
    Public Property MeasurementDateTime() As Date
        Get
            Return Me.mMeasurementDateTime
        End Get
        Set(ByVal value As Date)
            Me.mMeasurementDateTime = value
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
    Public Property SaturationLevel() As Single
        Get
            Return mSaturationLevel
        End Get
        Set(ByVal Level As Single)
            mSaturationLevel = Level
        End Set
    End Property
    Public Property UOM() As PhotometricUnitType
        Get
            Return mUOM
        End Get
        Set(ByVal value As PhotometricUnitType)
            mUOM = value
        End Set
    End Property
    Public Property UOMQuantity() As PhotometricTermType
        Get
            Return Me.mUOMQuantity
        End Get
        Set(ByVal value As PhotometricTermType)
            Me.mUOMQuantity = value
        End Set
    End Property
    Public Property SpectrometerDistance() As Single
        Get
            Return mSpectrometerDistance
        End Get
        Set(ByVal Dist As Single)
            mSpectrometerDistance = Dist
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored colour object, which changes only when CalculateCIEColor() runs or
    ''' Initialize resets it.
    ''' </summary>
    Public ReadOnly Property CIEColor() As CIEColor
        Get
            Return mCIEColor
        End Get

    End Property
    Public Property Notes As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

#End Region

#Region "Private Subroutines"
    ''' <summary>
    ''' Passing Nothing for both indexes makes them 0, which the overload below widens to the whole
    ''' array.
    ''' </summary>
    Private Sub CalculateCIEColor()
        'Calculate visible light CIEColor and assign optical power calculated from spectrum to mCIEColor.watts
        mCIEColor = Me.CalculateCIEColor(mIrradiance, Nothing, Nothing)
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Computes a fresh colour over the whole array on every call, so it reflects the current
    ''' points even when mCIEColor is stale.
    ''' </summary>
    Public Function TotalWatts() As Single
        Return Me.CalculateCIEColor(mIrradiance, Nothing, Nothing).watts
    End Function
    ''' <summary>
    ''' Clamps the indexes before building the colour: a negative start becomes 0, and an end at or
    ''' below the start or past the array becomes the last index. With 201 points, (0, 0) and (50,
    ''' 300) both end at index 200, while (50, 120) stays as given. The range passed on is the X
    ''' values at those indexes, with an empty mask.
    ''' </summary>
    Private Function CalculateCIEColor(ByRef ir As PointF(), ByVal StartWaveIndex As Integer, ByVal EndWaveIndex As Integer) As CIEColor
        Dim StartIndex As Integer
        Dim EndIndex As Integer

        If StartWaveIndex < 0 Then
            StartIndex = 0
        Else
            StartIndex = StartWaveIndex
        End If

        If EndWaveIndex <= StartIndex OrElse EndWaveIndex >= ir.Length Then
            EndIndex = ir.Length - 1
        Else
            EndIndex = EndWaveIndex
        End If

        Return New CIEColor(ir, ir(StartIndex).X, ir(EndIndex).X, New Single(,) {})
    End Function

    ''' <summary>
    ''' Unlike the overload above this one does not clamp, so both indexes must lie inside the
    ''' array; it always reads this instance's points and passes the given mask through.
    ''' </summary>
    Private Function CalculateCIEColor(ByVal StartWaveIndex As Integer, ByVal EndWaveIndex As Integer, ByVal Mask(,) As Single, ByVal MaskIndex As Integer) As CIEColor
        Return New CIEColor(mIrradiance, Me.Wavelength(StartWaveIndex), Me.Wavelength(EndWaveIndex), Mask)
    End Function
    ''' <summary>
    ''' Average spacing between the first and last points: 380 to 780 over 401 points gives 1. A
    ''' single point gives 0 / 0, which is NaN in Single.
    ''' </summary>
    Public Function WavelengthStep() As Single
        Return (Me.Wavelength(mIrradiance.Length - 1) - Me.Wavelength(0)) / (mIrradiance.Length - 1)
    End Function
    Public Function Wavelength(ByVal index As Integer) As Single
        Return mIrradiance(index).X
    End Function
    ''' <summary>
    ''' Initialize gives 201 zero points at 387 to 587.
    ''' </summary>
    Public Sub New()
        'Instantiates instance array to "all zeros"
        Call Initialize()
    End Sub

    ''' <summary>
    ''' Does not call Initialize, so mCIEColor, mSpecialCRI and mNotes stay Nothing. BlackBodyTemp
    ''' only chooses the source inside GenerateReferenceSPD: below 1997 a default measurement,
    ''' otherwise the CIEF6 light source.
    ''' </summary>
    Public Sub New(ByVal BlackBodyTemp As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single, ByVal NbrWavelengths As Integer)
        'Instantiates waveLength and Irradiance to represent a blackbody temp BlackBodytemp
        mIrradiance = GenerateReferenceSPD(BlackBodyTemp, WaveLengthBeg, WaveLengthEnd, NbrWavelengths, Nothing).ToArray
    End Sub
    ''' <summary>
    ''' Builds one normalised peak of NbrPoints points: each value is a Gaussian around
    ''' DominantWavelength multiplied by a Planck-law shape, and all values are then divided by
    ''' their total so they sum to 1.
    ''' </summary>
    Public Sub New(ByVal DominantWavelength As Single, ByVal FWHM As Single, ByVal NbrPoints As Integer)
        Dim FWHM2 As Integer
        Dim Sigma As Single
        Dim JthArg As Single
        Dim Jthpt As Double
        Dim SumJthPt As Double
        Dim j As Integer
        Dim hcOverK As Double = New PlanckConstants().hcOverK

        ' Half the width, rounded to even on .5: 30 gives 15 and 25 gives 12. It offsets the index
        ' so the curve variable is j + FWHM2.
        FWHM2 = CInt(FWHM / 2)
        ' Sigma from the width by the FWHM relation: 30 gives about 12.74.
        Sigma = FWHM / (2 * Math.Sqrt(2 * Math.Log(2)))
        Me.Initialize()
        ReDim mIrradiance(NbrPoints - 1)
        SumJthPt = 0
        For j = 0 To NbrPoints - 1
            JthArg = -(j + FWHM2 - DominantWavelength) * (j + FWHM2 - DominantWavelength) / (2 * Sigma * Sigma)
            ' The Gaussian is weighted by 1 / λ^5 / (e^(hcOverK / λ) - 1), with λ = j + FWHM2 and
            ' hcOverK taken from PlanckConstants.
            Jthpt = Math.Exp(JthArg) / (j + FWHM2) ^ 5 / (Math.Exp(hcOverK / (j + FWHM2)) - 1)
            SumJthPt += Jthpt
            ' WavelengthBeg reads point 0 of the array being filled, which is still (0, 0) when j
            ' is 0, so X runs 0, 1, 2 and so on.
            mIrradiance(j) = New PointF(Me.WavelengthBeg + j, CSng(Jthpt))
        Next
        For j = 0 To NbrPoints - 1

            ' Divides by the Double total; a total of 0 gives NaN values.
            mIrradiance(j) = New PointF(mIrradiance(j).X, CSng(mIrradiance(j).Y / SumJthPt))

        Next
    End Sub

    ''' <summary>
    ''' Initialize's placeholder points are replaced by the given values spread evenly between the
    ''' two wavelengths.
    ''' </summary>
    Public Sub New(ByVal Irradiance() As Double, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single)
        Call Initialize()
        Call ConvertDoubleSPDtoPointF(Irradiance, WaveLengthBeg, WaveLengthEnd)
    End Sub

    ''' <summary>
    ''' Same as the Double overload, with the values kept as Single.
    ''' </summary>
    Public Sub New(ByVal Irradiance() As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single)
        Call Initialize()
        Call ConvertSingleSPDtoPointF(Irradiance, WaveLengthBeg, WaveLengthEnd)
    End Sub

    Public Sub New(ByVal SpectralDistributionFileName As String)
        'SPD files are one column per color
        'Each column has one row for each wavelength
        'no irradiance header
        Call Initialize()
        Call ReadSPD(SpectralDistributionFileName)
    End Sub

    Private Sub ReadSPD(ByVal FileName As String)
        'SPD files are one column per color
        'Each column has one row for each wavelength
        'no irradiance header

    End Sub

    ''' <summary>
    ''' Resets the points to 201 zeros and sets up 14 special-index slots, a blank colour, empty
    ''' notes and the default units. Exposure time, distance, the gamut and the other fields are
    ''' left as they are.
    ''' </summary>
    Private Sub Initialize()
        Dim i As Integer
        With Me
            ReDim .mIrradiance(200)
            ReDim mSpecialCRI(13)
            For i = LBound(.mIrradiance) To UBound(.mIrradiance)
                ' X runs from 387 to 587 in steps of 1.
                .mIrradiance(i).X = 387 + i
                .mIrradiance(i).Y = 0
            Next
            ' A blank colour rather than Nothing, so reading Cx, Cy and CCTemp does not hit
            ' Nothing before CalculateCIEColor() runs.
            .mCIEColor = New CIEColor
            .mNotes = String.Empty
            .UOM = PhotometricUnitType.WattPerSterad
            .UOMQuantity = PhotometricTermType.EnergyFlux
        End With
    End Sub

    ''' <summary>
    ''' Linear blend between the two points around Wavelength, assuming points exactly 1 apart from
    ''' the first X: with X starting at 380, 500.25 reads index 120 at 500 and gives 0.75 × Y(120) +
    ''' 0.25 × Y(121). Wavelength must be at least the first X and below the last, since index i + 1
    ''' is read.
    ''' </summary>
    Public Function Intensity(ByVal Wavelength As Single) As Single
        Dim i As Integer
        Dim Fraction As Single
        i = Math.Floor(Wavelength - mIrradiance(0).X)
        Fraction = Wavelength - mIrradiance(i).X
        Return (1 - Fraction) * mIrradiance(i).Y + Fraction * mIrradiance(i + 1).Y
    End Function


    ''' <summary>
    ''' Copies only the points, into a new array on a fresh instance, so the clone has Initialize's
    ''' defaults for colour, notes and units, none of the other metadata and no event handlers. Its
    ''' mCIEColor is blank until CalculateCIEColor() runs on it.
    ''' </summary>
    Public Function Clone() As SpectrometerMeasurement
        Dim sm As SpectrometerMeasurement

        sm = New SpectrometerMeasurement
        With sm
            ReDim .mIrradiance(mIrradiance.Length - 1)
            For i = 0 To mIrradiance.Length - 1
                ' sm.Irradiance returns the clone's own array, so assigning an element through it
                ' writes into the clone.
                .Irradiance(i) = New PointF(Me.Irradiance(i).X, Me.mIrradiance(i).Y)
            Next
        End With
        Return sm

    End Function

    Public Function RatioX1X2() As Single
        'computes ratio of integral of x-bar value over wavelengths 390 to 410 to integral from 410 to 430
        Return CalculateX1X2Ratio()
    End Function
    ''' <summary>
    ''' Reads two three-point combinations around the indexes for 430 and 410 and combines them with
    ''' fixed constants. The index formula assumes points 2 apart: with the first X at 380, X1 is 25
    ''' and X2 is 15.
    ''' </summary>
    Private Function CalculateX1X2Ratio() As Single
        Const A1 As Single = 1.336
        Const e461 As Single = 0.1361
        Const e441 As Single = 0.099
        Const W20 As Single = 4017.863
        Dim W461 As Single
        Dim W441 As Single
        Dim X1 As Integer
        Dim X2 As Integer
        Dim ir As New PointF

        With ir
            .X = 2
            X1 = Math.Floor((430 - mIrradiance(0).X) / 2)
            X2 = Math.Floor((410 - mIrradiance(0).X) / 2)
            ' Each W is twice the centre value plus the point below minus the point above, so X1
            ' and X2 need a neighbour on each side.
            W441 = mIrradiance(X1).Y * 2 + (mIrradiance(X1 - 1).Y - mIrradiance(X1 + 1).Y)
            W461 = mIrradiance(X2).Y * 2 + (mIrradiance(X2 - 1).Y - mIrradiance(X2 + 1).Y)
        End With

        Dim X1X2ToralMinuse461TimesZRatio As Single
        Dim e441TimesZRatio As Single
        Dim Z31TimesA1 As Single


        ' W461 is a divisor twice, so a zero there gives an infinite or NaN result rather than an
        ' exception.
        X1X2ToralMinuse461TimesZRatio = W20 / W461 * (0.332 * W461 - e461 / e441 * W441)
        e441TimesZRatio = e441 * (W20 / W461)
        Z31TimesA1 = 96.1125 * A1
        Return X1X2ToralMinuse461TimesZRatio / (Z31TimesA1 + X1X2ToralMinuse461TimesZRatio + e441TimesZRatio)

    End Function

    Public Function GetCompressedIrradianceArray(ByRef Format As CompressedFormat,
         Optional ByRef actualStepsSaved As Integer = 0) As Byte()
        Dim d As Byte()
        Dim FormatArray As CompressedFormat()
        Dim BinArrayWaveNbr As Integer
        Dim DataArray As Byte()
        Dim WavelengthStep As Single

        BinArrayWaveNbr = mIrradiance.Length

        Select Case True
            Case 765 * 3 > BinArrayWaveNbr
                ReDim FormatArray(0)
                FormatArray(0) = CompressedFormat.NinetyWavelengthLinear
            Case 255 * 3 > BinArrayWaveNbr
                ReDim FormatArray(1)
                FormatArray(0) = CompressedFormat.NinetyWavelengthLinear
                FormatArray(1) = CompressedFormat.ThreeWavelengthExponential
            Case 85 * 3 > BinArrayWaveNbr
                ReDim FormatArray(2)
                FormatArray(0) = CompressedFormat.NinetyWavelengthLinear
                FormatArray(1) = CompressedFormat.TwentyEightWavelengthExponential
                FormatArray(2) = CompressedFormat.ThreeWavelengthExponential
            Case Else

        End Select


        For Each f In FormatArray
            WavelengthStep = CInt(Format)
            ReDim DataArray(255) 'Max length for 3 wavelengths compressed per byte.
            ReDim mIrradiance(DataArray.Length / 3 - 1)


            Call d.CopyTo(DataArray, 0)
            Return DataArray
        Next

        Return Nothing 'Compressed format failed!

    End Function
    Public Function GetCompressedIrradianceArray(ByRef Format As CompressedFormat, WavelengthStep As Single) As Byte()
        Return Nothing
    End Function


    Public Sub SetIrradianceArray(Format As CompressedFormat, CompressedBytes As Byte(), NbrWavelengths As Integer, _
                                  WavelengthBeg As Single, WavelengthEnd As Single)
        Dim OneAndTwoBytes() As Byte

    End Sub

    Public Sub CreateTestSpectrometerData()
        Select Case Me.WavelengthBeg
            Case Is < 200
                'Humv2_40v60_1
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Recomputed on every read; nothing is cached in a field.
    ''' </summary>
    Public ReadOnly Property CRI() As Single
        Get
            Return CalculateCRI()
        End Get
    End Property
    ''' <summary>
    ''' Builds a new array on every read.
    ''' </summary>
    Public ReadOnly Property SpecialCRI() As Single()
        Get
            Return CalculateSpecialCRI()
        End Get
    End Property

    ''' <summary>
    ''' Cx, Cy and CCTemp read the stored colour, so they show the last CalculateCIEColor() result
    ''' and throw when mCIEColor is Nothing, as after the XML or black-body constructors.
    ''' </summary>
    Public ReadOnly Property Cx As Single
        Get
            Return mCIEColor.x
        End Get
    End Property

    Public ReadOnly Property Cy As Single
        Get
            Return mCIEColor.y
        End Get
    End Property

    Public ReadOnly Property CCTemp As Single
        Get
            Return mCIEColor.correlatedColorTemperature
        End Get
    End Property


    ''' <summary>
    ''' Averages eight entries, indices 0 to 7. Returning Nothing from a Single function
    ''' yields 0, so a missing set of special indices reads as a CRI of 0.
    ''' </summary>
    Private Function CalculateCRI() As Single
        'Computes General CRI
        Dim SpecialCRI() As Single

        SpecialCRI = CalculateSpecialCRI()
        If SpecialCRI Is Nothing Then
            Return Nothing
        Else
            Return (SpecialCRI(0) + SpecialCRI(1) + SpecialCRI(2) + SpecialCRI(3) + SpecialCRI(4) + SpecialCRI(5) + SpecialCRI(6) + SpecialCRI(7)) / 8
        End If

    End Function
    ''' <summary>
    ''' Picks a reference spectrum, takes a normalised copy of the points and repeats a delta E
    ''' comparison until the computed and reference values are within 5% of each other or ten passes
    ''' have run, then returns the 14-entry DeltaEReference array.
    ''' </summary>
    Private Function CalculateSpecialCRI() As Single()

        'Corrected Color Temperature
        'Reference: Light Measurement Handbook by Alex Ryer

        Dim SpecialCRI() As Single  'stores special CRI values
        Dim oldSpecialCRI() As Single      'stores old special CRI values
        Dim ircopy() As PointF
        Dim ir() As PointF
        Dim indices() As Integer        'Contains indices into reference spectral distribution by data value and not by wavelength
        Dim DeltaEComputed() As Single 'Delta E calculated from ciexy color
        Dim DeltaEReference() As Single    'Delta E calculated from reference color

        oldSpecialCRI = mSpecialCRI


        'Calculate intensity spectrum

        ReDim SpecialCRI(13)
        ReDim DeltaEComputed(13)
        ReDim DeltaEReference(13)

        ' With DeltaEReference(0) at 0, the start value 1 makes the relative gap 1, above 0.05, so
        ' the loop body runs at least once.
        DeltaEComputed(0) = 1 'initialize value to more than 0 so the while loop below gets executed once
        Dim IterationCounter As Integer = 0

        ' The whole-spectrum colour decides the branch, while GenerateReferenceSPD is given
        ' CCTemp, the stored colour's temperature, with which it makes its own source choice at
        ' the same 1997 boundary.
        If CalculateCIEColor(mIrradiance, 0, 0).correlatedColorTemperature < 1997 Then
            'Compute CRI based on Planckian radiator
            ir = GenerateReferenceSPD(CCTemp, Me.WavelengthBeg, Me.WavelengthEnd, Me.NbrWavelengths, mCIEColor)
        Else
            'Compute CRI based on Daylight SPD
            ir = GenerateReferenceSPD(CCTemp, Me.WavelengthBeg, Me.WavelengthEnd, Me.NbrWavelengths, mCIEColor)
        End If

        ' For a 331-point spectrum this is the points array itself, not a copy.
        ircopy = Me.GetNormalizedSPD

        ' The gap is relative to DeltaEComputed(0): a value of 0 there gives infinity, which
        ' continues the loop, or NaN when the reference is also 0, which compares false and ends
        ' it.
        Do While IterationCounter < 10 AndAlso Math.Abs(DeltaEComputed(0) - DeltaEReference(0)) / DeltaEComputed(0) > 0.05
            IterationCounter += 1
            If IterationCounter > 1 Then
                'Adjust icopy

            End If
            ' The sample list is rebuilt on every pass.
            InitializeTestColorSampleArrays()
            ' Arguments follow CalcuateDeltaE's order: the normalised points, the reference
            ' spectrum, this measurement's points as the sample, a freshly computed colour as the
            ' reference source and the stored colour as the test source.
            DeltaEComputed(0) = CalcuateDeltaE(ircopy, ir, mIrradiance, CalculateCIEColor(mIrradiance, 0, 0), Me.mCIEColor)
        Loop

        Return DeltaEReference
    End Function

    ''' <summary>
    ''' Returns the points themselves when there are 331 of them; otherwise a slice of the D65 light
    ''' source's points starting at index X0 - 380 and as long as this spectrum.
    ''' </summary>
    Private Function GetNormalizedSPD() As PointF()

        Static CurrentLightSource As LightSourceEnum

        Dim SC As SpectrometerMeasurement
        Dim i As Integer

        Dim newir As PointF()

        If mIrradiance.Length = 331 Then
            newir = mIrradiance
        Else
            ' A new D65 measurement is built through the LightSourceEnum constructor on every
            ' call.
            SC = New SpectrometerMeasurement(LightSourceEnum.D65)


            ' Example: a first X of 400 skips 20 points; Take stops early if the D65 points run
            ' out.
            newir = (From i1 In SC.mIrradiance Skip CInt(mIrradiance(0).X - 380) Take mIrradiance.Length).ToArray

        End If

        Dim totalir As Double
        Dim totalir2 As Double


        For i = 1 To mIrradiance.Length - 2
            totalir += mIrradiance(i).Y
            totalir2 += newir(i).Y
        Next

        totalir /= newir.Length - 2
        totalir2 /= newir.Length - 2

        Return newir

    End Function
    ''' <summary>
    ''' Rebuilds StandardSamples as 14 fixed curves, each with 15 points at X 380, 400 and then
    ''' every 25 up to 725.
    ''' </summary>
    Private Sub InitializeTestColorSampleArrays()
        'Creates arrays that are required for CRI calculations

        StandardSamples = New List(Of PointF())(New PointF(13)() {})

        ' The list was seeded from a 14-slot array of Nothing entries, which gives it a Count of
        ' 14; without that, assigning by index would throw. The D-suffixed literals are Decimal in
        ' VB and narrow to Single for PointF.
        StandardSamples(0) = New PointF() {New PointF(380D, 1.06D), New PointF(400D, 1.24D), New PointF(425D, 1.38D), New PointF(450D, 1.16D), New PointF(475D, 1.16D), New PointF(500D, 1.18D), New PointF(525D, 1.13D), New PointF(550D, 1.04D), New PointF(575D, 0.91D), New PointF(600D, 0.84D), New PointF(625D, 0.81D), New PointF(650D, 0.77D), New PointF(675D, 0.76D), New PointF(700D, 0.8D), New PointF(725D, 0.83D)}
        StandardSamples(1) = New PointF() {New PointF(380D, 1.19D), New PointF(400D, 1.53D), New PointF(425D, 1.67D), New PointF(450D, 1.49D), New PointF(475D, 1.28D), New PointF(500D, 1.16D), New PointF(525D, 1.11D), New PointF(550D, 1.02D), New PointF(575D, 0.93D), New PointF(600D, 0.93D), New PointF(625D, 0.92D), New PointF(650D, 0.87D), New PointF(675D, 0.82D), New PointF(700D, 0.89D), New PointF(725D, 0.91D)}
        StandardSamples(2) = New PointF() {New PointF(380D, 0.31D), New PointF(400D, 0.37D), New PointF(425D, 0.47D), New PointF(450D, 0.62D), New PointF(475D, 0.64D), New PointF(500D, 0.64D), New PointF(525D, 0.63D), New PointF(550D, 0.68D), New PointF(575D, 0.78D), New PointF(600D, 0.87D), New PointF(625D, 0.92D), New PointF(650D, 0.93D), New PointF(675D, 0.9D), New PointF(700D, 0.9D), New PointF(725D, 0.92D)}
        StandardSamples(3) = New PointF() {New PointF(380D, 0.38D), New PointF(400D, 0.45D), New PointF(425D, 0.59D), New PointF(450D, 0.63D), New PointF(475D, 0.63D), New PointF(500D, 0.69D), New PointF(525D, 0.8D), New PointF(550D, 0.84D), New PointF(575D, 0.82D), New PointF(600D, 0.74D), New PointF(625D, 0.7D), New PointF(650D, 0.7D), New PointF(675D, 0.69D), New PointF(700D, 0.7D), New PointF(725D, 0.7D)}
        StandardSamples(4) = New PointF() {New PointF(380D, 0.18D), New PointF(400D, 0.23D), New PointF(425D, 0.26D), New PointF(450D, 0.22D), New PointF(475D, 0.17D), New PointF(500D, 0.16D), New PointF(525D, 0.17D), New PointF(550D, 0.23D), New PointF(575D, 0.33D), New PointF(600D, 0.48D), New PointF(625D, 0.64D), New PointF(650D, 0.83D), New PointF(675D, 0.95D), New PointF(700D, 0.98D), New PointF(725D, 0.99D)}
        StandardSamples(5) = New PointF() {New PointF(380D, 0.5D), New PointF(400D, 0.54D), New PointF(425D, 0.54D), New PointF(450D, 0.45D), New PointF(475D, 0.39D), New PointF(500D, 0.35D), New PointF(525D, 0.34D), New PointF(550D, 0.34D), New PointF(575D, 0.39D), New PointF(600D, 0.56D), New PointF(625D, 0.84D), New PointF(650D, 1.07D), New PointF(675D, 1.16D), New PointF(700D, 1.14D), New PointF(725D, 1.12D)}
        StandardSamples(6) = New PointF() {New PointF(380D, 0.71D), New PointF(400D, 0.85D), New PointF(425D, 0.9D), New PointF(450D, 0.81D), New PointF(475D, 0.75D), New PointF(500D, 0.71D), New PointF(525D, 0.67D), New PointF(550D, 0.68D), New PointF(575D, 0.73D), New PointF(600D, 0.83D), New PointF(625D, 0.98D), New PointF(650D, 1.08D), New PointF(675D, 1.09D), New PointF(700D, 1.1D), New PointF(725D, 1.08D)}
        StandardSamples(7) = New PointF() {New PointF(380D, 0.48D), New PointF(400D, 0.52D), New PointF(425D, 0.52D), New PointF(450D, 0.45D), New PointF(475D, 0.39D), New PointF(500D, 0.35D), New PointF(525D, 0.34D), New PointF(550D, 0.34D), New PointF(575D, 0.39D), New PointF(600D, 0.57D), New PointF(625D, 0.87D), New PointF(650D, 1.12D), New PointF(675D, 1.25D), New PointF(700D, 1.27D), New PointF(725D, 1.27D)}
        StandardSamples(8) = New PointF() {New PointF(380D, 0.36D), New PointF(400D, 0.35D), New PointF(425D, 0.28D), New PointF(450D, 0.28D), New PointF(475D, 0.32D), New PointF(500D, 0.34D), New PointF(525D, 0.36D), New PointF(550D, 0.51D), New PointF(575D, 0.91D), New PointF(600D, 1.1D), New PointF(625D, 1.14D), New PointF(650D, 0.99D), New PointF(675D, 0.86D), New PointF(700D, 0.79D), New PointF(725D, 0.77D)}
        StandardSamples(9) = New PointF() {New PointF(380D, 0.27D), New PointF(400D, 0.29D), New PointF(425D, 0.34D), New PointF(450D, 0.39D), New PointF(475D, 0.41D), New PointF(500D, 0.43D), New PointF(525D, 0.51D), New PointF(550D, 0.79D), New PointF(575D, 1.06D), New PointF(600D, 1.13D), New PointF(625D, 1.12D), New PointF(650D, 1.04D), New PointF(675D, 0.97D), New PointF(700D, 0.94D), New PointF(725D, 0.94D)}
        StandardSamples(10) = New PointF() {New PointF(380D, 0.39D), New PointF(400D, 0.49D), New PointF(425D, 0.61D), New PointF(450D, 0.7D), New PointF(475D, 0.76D), New PointF(500D, 0.83D), New PointF(525D, 0.89D), New PointF(550D, 0.91D), New PointF(575D, 0.94D), New PointF(600D, 0.97D), New PointF(625D, 0.96D), New PointF(650D, 0.94D), New PointF(675D, 0.9D), New PointF(700D, 0.89D), New PointF(725D, 0.89D)}
        StandardSamples(11) = New PointF() {New PointF(380D, 1D), New PointF(400D, 1.12D), New PointF(425D, 1.13D), New PointF(450D, 1.13D), New PointF(475D, 1.12D), New PointF(500D, 1.11D), New PointF(525D, 1.11D), New PointF(550D, 1.11D), New PointF(575D, 1.12D), New PointF(600D, 1.1D), New PointF(625D, 1.08D), New PointF(650D, 0.95D), New PointF(675D, 0.71D), New PointF(700D, 0.53D), New PointF(725D, 0.49D)}
        StandardSamples(12) = New PointF() {New PointF(380D, 1D), New PointF(400D, 1.04D), New PointF(425D, 1.02D), New PointF(450D, 1.01D), New PointF(475D, 1D), New PointF(500D, 0.99D), New PointF(525D, 0.99D), New PointF(550D, 1D), New PointF(575D, 1D), New PointF(600D, 0.96D), New PointF(625D, 0.89D), New PointF(650D, 0.78D), New PointF(675D, 0.64D), New PointF(700D, 0.51D), New PointF(725D, 0.49D)}
        StandardSamples(13) = New PointF() {New PointF(380D, 0.22D), New PointF(400D, 0.36D), New PointF(425D, 0.72D), New PointF(450D, 0.93D), New PointF(475D, 0.97D), New PointF(500D, 0.98D), New PointF(525D, 0.98D), New PointF(550D, 0.97D), New PointF(575D, 0.96D), New PointF(600D, 0.97D), New PointF(625D, 0.98D), New PointF(650D, 0.96D), New PointF(675D, 0.92D), New PointF(700D, 0.91D), New PointF(725D, 0.88D)}


    End Sub

    ''' <summary>
    ''' Below 1997 K the source is a plain measurement, as the PlanckVariableT generator itself asks
    ''' for a reference spectrum (at its blank colour's 0 K), and otherwise CIEF6.
    ''' The source is interpolated to the step that spreads NbrWavelengths points from WaveLengthBeg
    ''' to WaveLengthEnd (1 nm for 401 points from 380 to 780), and its values are taken from its own
    ''' first wavelength on; points past the source's last one stay zero.
    ''' </summary>
    Private Function GenerateReferenceSPD(ByVal BlackBodyTemp As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single, ByVal NbrWavelengths As Integer, ByRef SPDColor As CIEColor) As PointF()
        Dim ir As PointF()
        'creates new PLBr with blackbody spectrum based on CCT of PLBn with resolution determined by the NbrWaves measurement.  Every measurement has a wavelength nbr for a given Irradiance that is calculated from this data
        ReDim ir(NbrWavelengths - 1)
        Dim i As Integer
        Dim SPD As SpectrometerMeasurement

        ' Below 1997 the source is a default measurement: 201 zero points from 387.
        If BlackBodyTemp < 1997 Then

            SPD = New SpectrometerMeasurement


        Else
            'Reference SPDs are Daylight
            'SAMPLE SPD SHOULD BE RGB (IN ENGINES)
            SPD = New SpectrometerMeasurement(SpectrometerMeasurement.LightSourceEnum.CIEF6)

        End If

        ' SPD is a fresh local, so resampling it changes nothing shared. A request for 201 points
        ' from 380 to 780 uses a step of 2.
        SPD.InterpolateSPD((WaveLengthEnd - WaveLengthBeg) / (NbrWavelengths - 1))

        For i = 0 To NbrWavelengths - 1
            ' Output X values start at the source's own first wavelength and advance by the
            ' requested step, so they match WaveLengthBeg only when the source starts there.
            ir(i) = New PointF(SPD.WavelengthBeg + i * (WaveLengthEnd - WaveLengthBeg) / (NbrWavelengths - 1), If(i < SPD.NbrWavelengths, SPD.Irradiance(i).Y, 0))
        Next

        Return ir

    End Function
    Private Function CalcuateDeltaE(ByVal Irradiance() As PointF, ByVal ReferenceSPD() As PointF, ByVal SampleReflectance() As PointF, ByVal RefSource As CIEColor, ByVal TestSource As CIEColor) As Single
        'Calculates the delta E for a "test" source with SPD "Irradiance (test)" and "reference source with an SPD given by "ReferenceSPD"
        'computes the CIE Color in engines of Irradiance (Sample), SampleReflectance, TestSource then Irradiance (Sample}, SampleReflectance, ReferenceSPD.  The difference is then the Delta E.

        Return 0.0
    End Function


    ''' <summary>
    ''' Sums three peaks from the Gaussian constructor, blue, yellow and red, into 201 points, with
    ''' yellow and red placed above the blue centre by a fraction of their mean width with blue.
    ''' </summary>
    Private Sub GenerateWhiteLEDSpectrum()

        Dim PeakPosition As Single
        Dim PeakHeight As Single
        Dim FWHMBlue As Single
        Dim FWHMYellow As Single
        Dim FWHMRed As Single
        Dim YellowPeakPositionFraction As Single
        Dim YellowPeakHeightFraction As Single
        Dim RedPeakPositionFraction As Single
        Dim RedPeakHeightFraction As Single
        Dim BlueSPD As SpectrometerMeasurement
        Dim BluePeak As Single
        Dim YellowSPD As SpectrometerMeasurement
        Dim YellowPeak As Single
        Dim RedSPD As SpectrometerMeasurement
        Dim RedPeak As Single
        Dim A() As PointF

        'compute blue
        BlueSPD = New SpectrometerMeasurement(PeakPosition, FWHMBlue, 200)
        ' Blue takes PeakHeight shared over all three so the three weights add up to PeakHeight:
        ' height 1 with yellow fraction 0.5 and red 0.25 gives blue 1 / 1.75 = 0.571, yellow 0.286
        ' and red 0.143.
        BluePeak = PeakHeight / (1 + RedPeakHeightFraction + YellowPeakHeightFraction)

        ' Yellow's centre sits YellowPeakPositionFraction of the mean of the blue and yellow
        ' widths above the blue centre: centre 450, fraction 1 and widths 20 and 100 give 510.
        YellowSPD = New SpectrometerMeasurement(PeakPosition + YellowPeakPositionFraction * (FWHMBlue + FWHMYellow) / 2, FWHMYellow, 200)
        RedSPD = New SpectrometerMeasurement(PeakPosition + RedPeakPositionFraction * (FWHMBlue + FWHMRed) / 2, FWHMRed, 200)


        YellowPeak = YellowPeakHeightFraction * BluePeak
        RedPeak = RedPeakHeightFraction * BluePeak

        ReDim mIrradiance(200)
        For i = 0 To 200
            Me.mIrradiance(i) = New PointF(Me.WavelengthBeg + i, BluePeak * BlueSPD.mIrradiance(i).Y + YellowPeak * YellowSPD.mIrradiance(i).Y + RedPeak * RedSPD.mIrradiance(i).Y)
        Next

    End Sub
    ''' <summary>
    ''' Spreads the values evenly: 201 values from 380 to 780 land 2 apart. A single value makes the
    ''' spacing a division by zero, so its X is NaN.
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
    ''' Spreads the values evenly from WaveLengthBeg to WavelengthEnd, as ConvertSingleSPDtoPointF
    ''' does. 401 values from 380 to 780 land on 380, 381, ..., 780.
    ''' </summary>
    Private Sub ConvertDoubleSPDtoPointF(ByVal SPD() As Double, ByVal WaveLengthBeg As Single, ByVal WavelengthEnd As Single)
        Dim arg As Integer

        ReDim Me.mIrradiance(SPD.Length - 1)

        For arg = 0 To SPD.Length - 1
            ' Values are narrowed to Single with CSng, so precision beyond Single is lost.
            Me.mIrradiance(arg) = New PointF((WavelengthEnd - WaveLengthBeg) / (SPD.Length - 1) * arg + WaveLengthBeg, CSng(SPD(arg)))
        Next arg

    End Sub

    Private Function ConvertPointFtoSingleSPD(ByVal pointFSPD() As PointF) As Single()
        Return Nothing
    End Function

    ''' <summary>
    ''' Initialize runs first, so a generator that does not touch the points leaves 201 zeros at 387
    ''' to 587; the colour is then computed from whatever points remain.
    ''' </summary>
    Public Sub New(ByVal LightSource As LightSourceEnum)
        Initialize()
        mIsColorGamut = False
        Select Case LightSource
            Case LightSourceEnum.WhiteLED
                Call GenerateWhiteLEDSpectrum()
            Case LightSourceEnum.H38HT100
                Call GenerateH38HT100Spectrum()
            Case LightSourceEnum.LuxilonWW2880
                Call GenerateLuxilonWW2880()
            Case LightSourceEnum.LED3
                Call GenerateLED3()
            Case LightSourceEnum.D65
                Call GenerateD65()
            Case LightSourceEnum.Incandescent
                Call GenerateIncandescent()
            Case LightSourceEnum.LED4
                Call GenerateLED4()
            Case LightSourceEnum.Phosphor
                Call GeneratePhosphor()
            Case LightSourceEnum.CoolWhiteFL
                Call GenerateCoolWhiteFL()
            Case LightSourceEnum.DaylightFL
                Call GenerateDaylightFL()
            Case LightSourceEnum.TriPhosphorFL
                Call GenerateTriPhosphorFL()
            Case LightSourceEnum.MetalHalide
                Call GenerateMetalHalide()
            Case LightSourceEnum.HPS
                Call GenerateHPS()
            Case LightSourceEnum.SuperHPS
                Call GenerateSuperHPS()
            Case LightSourceEnum.NEODIMIUMIncandescent
                Call GenerateNEODIMIUMIncandescent()
            Case LightSourceEnum.LPS
                Call GenerateLPS()
            Case LightSourceEnum.LED3_457_540_605
                Call GenerateLED3_457_540_605()
            Case LightSourceEnum.LED3_473_545_616
                Call GenerateLED3_473_545_616()
            Case LightSourceEnum.LED3_465_546_614
                Call GenerateLED3_465_546_614()
            Case LightSourceEnum.LED3_455_547_623
                Call GenerateLED3_455_547_623()
            Case LightSourceEnum.LED3_Yellow
                Call GenerateLED3_Yellow()
            Case LightSourceEnum.LED4_461_526_576_624
                Call GenerateLED4_461_526_576_624()
            Case LightSourceEnum.LED4_447_512_573_627
                Call GenerateLED4_447_512_573_627()
            Case LightSourceEnum.LED4_NoYellow
                Call GenerateLED4_NoYellow()
            Case LightSourceEnum.LED4_WithYellow
                Call GenerateLED4_WithYellow()
            Case LightSourceEnum.Ph_LED_YAG
                Call GeneratePh_LED_YAG()
            Case LightSourceEnum.PHOS_1
                Call GeneratePHOS_1()
            Case LightSourceEnum.PHOS_2
                Call GeneratePHOS_2()
            Case LightSourceEnum.PHOS_3
                Call GeneratePHOS_3()
            Case LightSourceEnum.PHOS_4
                Call GeneratePHOS_4()
            Case LightSourceEnum.AW
                Call GenerateAW()
            Case LightSourceEnum.EEW
                Call GenerateEEW()
            Case LightSourceEnum.C100S54
                Call GenerateC100S54()
            Case LightSourceEnum.C100S54C
                Call GenerateC100S54C()
            Case LightSourceEnum.PlanckVariableT
                Call GeneratePlanckVariableT()
            ' The range relies on CIEF1 to CIEF12 being consecutive in the enum; all twelve reach
            ' the same generator.
            Case LightSourceEnum.CIEF1 To LightSourceEnum.CIEF12
                Call GenerateCIEF12()
            Case LightSourceEnum.IdealPrimeColor
                Call GenerateIdealPrimeColor()
            Case LightSourceEnum.F32T8_TL830
                Call GenerateF32T8_TL830()
            Case LightSourceEnum.F32T8_TL835
                Call GenerateF32T8_TL835()
            Case LightSourceEnum.F32T8_TL841
                Call GenerateF32T8_TL841()
            Case LightSourceEnum.F32T8_TL850
                Call GenerateF32T8_TL850()
            Case LightSourceEnum.F32T8_TL865_PLUS
                Call GenerateF32T8_TL865_PLUS()
            Case LightSourceEnum.F34CW_RS_EW
                Call GenerateF34CW_RS_EW()
            Case LightSourceEnum.F34T12WW_RS_EW
                Call GenerateF34T12WW_RS_EW()
            Case LightSourceEnum.F40C50
                Call GenerateF40C50()
            Case LightSourceEnum.F40C75
                Call GenerateF40C75()
            Case LightSourceEnum.F40CWX
                Call GenerateF40CWX()
            Case LightSourceEnum.F40DX
                Call GenerateF40DX()
            Case LightSourceEnum.F40DXTP
                Call GenerateF40DXTP()
            Case LightSourceEnum.F40N
                Call GenerateF40N()
            Case LightSourceEnum.F34T12_LW_RS_EW
                Call GenerateF34T12_LW_RS_EW()
            Case LightSourceEnum.H38JA100DX
                Call GenerateH38JA100DX()
            Case LightSourceEnum.MHC100_U_MP_3K
                Call GenerateMHC100_U_MP_3K()
            Case LightSourceEnum.MHC100_U_MP_4K
                Call GenerateMHC100_U_MP_4K()
            Case LightSourceEnum.SDW_T_100W_LV
                Call GenerateSDW_T_100W_LV()
            ' Members without a case, Mercury and IllumA, keep Initialize's zero points.
            Case Else
        End Select
        ' Refreshes mCIEColor so Cx, Cy and CCTemp match the new points.
        Me.CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Builds the gamut from three RadiantConstants values and is the only generator here that sets
    ''' mIsColorGamut; the points are untouched.
    ''' </summary>
    Private Sub GenerateF1Spectrum()
        'Intantiates a generated Fluorescent 1 spectrum.  This type of spectrum is a cool tailored lamp (presumably) for the viewing
        'of art.
        mColorGamut = New SpectrometerColorGamut(RadiantConstants.XEWBluePointArIndex, RadiantConstants.XEWRedPointArIndex, RadiantConstants.XEWColorGamutArIndex)
        mIsColorGamut = True

    End Sub
    Private Sub GenerateF4Spectrum()
        'Intantiates a generated Fluorescent 1 spectrum.  This type of spectrum is a cool tailored lamp (presumably) for the viewing
        'of art.
        mColorGamut = New SpectrometerColorGamut(RadiantConstants.TL85_F4ColorGamut)

    End Sub

    ''' <summary>
    ''' Sets a gamut from RadiantConstants but leaves mIsColorGamut False and the points untouched;
    ''' MetalHalide reaches it too.
    ''' </summary>
    Private Sub GenerateH38HT100Spectrum()
        'Intantiates a generated Fluorescent 1 spectrum.  This type of spectrum is a cool tailored lamp (presumably) for the viewing
        'of art.
        mColorGamut = New SpectrometerColorGamut(RadiantConstants.H38HT100ArIndex, RadiantConstants.H38HT100ColorGamut)

    End Sub

    Private Sub GenerateLuxilonWW2880()
        mColorGamut = New SpectrometerColorGamut(RadiantConstants.LuxilonWW2880ArIndex, RadiantConstants.LuxilonWW2880CapECF)

    End Sub

    ''' <summary>
    ''' Builds three primaries from RadiantConstants and hands their points, the X, Y and Z of a
    ''' default measurement's colour and weights that start at 0 to CreateMixImage, together with
    ''' this instance's points.
    ''' </summary>
    Private Sub GenerateLED3()
        'Uses Xceed coefficients
        Dim D65 As SpectrometerMeasurement
        Dim RedPoint As SpectrometerMeasurement
        Dim GreenPoint As SpectrometerMeasurement
        Dim BluePoint As SpectrometerMeasurement
        Dim w1, w2, w3 As Single

        D65 = New SpectrometerMeasurement

        D65.CreateTestSpectrometerData()
        RedPoint = New SpectrometerMeasurement(RadiantConstants.Red)
        GreenPoint = New SpectrometerMeasurement(RadiantConstants.Green)
        BluePoint = New SpectrometerMeasurement(RadiantConstants.Blue)

        CreateMixImage(RedPoint.mIrradiance, GreenPoint.mIrradiance, BluePoint.mIrradiance, D65.CIEColor.X, D65.CIEColor.Y, D65.CIEColor.Z, w1, w2, w3, mIrradiance)

    End Sub

    Private Sub GenerateD65()
        'Generated internally to be same as SPD in Xceed 4.3.
        'Some values still available from main menu tools
        Call CreateTestSpectrometerData()

    End Sub

    Private Sub GenerateIncandescent()
        'Get data
    End Sub

    Private Sub GenerateLED4()

    End Sub

    Private Sub GeneratePhosphor()

    End Sub

    Private Sub GenerateCoolWhiteFL()
        'Generates F40C50.  Requires interpolation of SPD (open Excel spreadsheet) because spectrometer measurements are rarely
        'exactly 380 to 780 at even intervals so a Sample Basis needs to be created wrt Bin Size.  Bin Size = 1

    End Sub

    Private Sub GenerateDaylightFL()
        Me.GenerateF1Spectrum()

    End Sub

    Private Sub GenerateTriPhosphorFL()

    End Sub

    Private Sub GenerateMetalHalide()
        Call GenerateH38HT100Spectrum()
    End Sub

    Private Sub GenerateMercury()

    End Sub

    Private Sub GenerateHPS()

    End Sub

    Private Sub GenerateSuperHPS()

    End Sub

    Private Sub GenerateNEODIMIUMIncandescent()

    End Sub

    Private Sub GenerateLPS()

    End Sub

    Private Sub GenerateLED3_457_540_605()

    End Sub

    Private Sub GenerateLED3_473_545_616()

    End Sub

    Private Sub GenerateLED3_465_546_614()

    End Sub

    Private Sub GenerateLED3_455_547_623()

    End Sub

    Private Sub GenerateLED3_Yellow()

    End Sub

    Private Sub GenerateLED4_461_526_576_624()

    End Sub

    Private Sub GenerateLED4_447_512_573_627()

    End Sub

    ''' <summary>
    ''' Same mix as GenerateLED3 with a fourth, yellow primary built by the Gaussian constructor at
    ''' 586 with width 30 over 200 points; GenerateLED4_WithYellow uses 573.
    ''' </summary>
    Private Sub GenerateLED4_NoYellow()
        Dim D65 As SpectrometerMeasurement
        Dim RedPoint As SpectrometerMeasurement
        Dim GreenPoint As SpectrometerMeasurement
        Dim BluePoint As SpectrometerMeasurement
        Dim YellowPoint As SpectrometerMeasurement
        Dim w1, w2, w3, w4 As Single

        D65 = New SpectrometerMeasurement

        D65.CreateTestSpectrometerData()
        RedPoint = New SpectrometerMeasurement(RadiantConstants.Red)
        GreenPoint = New SpectrometerMeasurement(RadiantConstants.Green)
        BluePoint = New SpectrometerMeasurement(RadiantConstants.Blue)
        YellowPoint = New SpectrometerMeasurement(586, 30, 200)

        CreateMixImage(RedPoint.mIrradiance, GreenPoint.mIrradiance, BluePoint.mIrradiance, YellowPoint.Irradiance, D65.CIEColor.X, D65.CIEColor.Y, D65.CIEColor.Z, w1, w2, w3, w4, mIrradiance)

    End Sub

    Private Sub GenerateLED4_WithYellow()
        Dim D65 As SpectrometerMeasurement
        Dim RedPoint As SpectrometerMeasurement
        Dim GreenPoint As SpectrometerMeasurement
        Dim BluePoint As SpectrometerMeasurement
        Dim YellowPoint As SpectrometerMeasurement
        Dim w1, w2, w3, w4 As Single

        D65 = New SpectrometerMeasurement

        D65.CreateTestSpectrometerData()
        RedPoint = New SpectrometerMeasurement(RadiantConstants.Red)
        GreenPoint = New SpectrometerMeasurement(RadiantConstants.Green)
        BluePoint = New SpectrometerMeasurement(RadiantConstants.Blue)
        YellowPoint = New SpectrometerMeasurement(573, 30, 200)

        CreateMixImage(RedPoint.mIrradiance, GreenPoint.mIrradiance, BluePoint.mIrradiance, YellowPoint.Irradiance, D65.CIEColor.X, D65.CIEColor.Y, D65.CIEColor.Z, w1, w2, w3, w4, mIrradiance)

    End Sub

    Private Sub GeneratePh_LED_YAG()

    End Sub

    Private Sub GeneratePHOS_1()

    End Sub

    Private Sub GeneratePHOS_2()

    End Sub

    Private Sub GeneratePHOS_3()

    End Sub

    Private Sub GeneratePHOS_4()

    End Sub

    ''' <summary>
    ''' Replaces the points with the reference spectrum for the stored colour's temperature, sized
    ''' to the current point count and range.
    ''' </summary>
    Private Sub GenerateIllumA()
        Dim ir As PointF()

        ir = GenerateReferenceSPD(CCTemp, Me.WavelengthBeg, Me.WavelengthEnd, Me.NbrWavelengths, Nothing)
        Me.mIrradiance = ir
        'Created new PLBr with a blackbody spectrum based on CCT of PLBn with resolution determined by NbrWaves measurement.  Every measurement has wavelength meter for a given intensity that is calculated from this data
    End Sub

    Private Sub GenerateEEW()

    End Sub

    Private Sub GenerateIdealPrimeColor()

    End Sub

    Private Sub GeneratePlanckVariableT()
        Dim i As Integer
        Dim ir As PointF()
        Dim IrradianceArray() As Single

        ReDim IrradianceArray(Me.mIrradiance.Length - 1)
        For i = 0 To Me.mIrradiance.Length - 1
            IrradianceArray(i) = Me.mIrradiance(i).Y
        Next
        ' Requests a range starting at 380 with a 0.5 step over the current count: 201 points end
        ' at 480.
        ir = Me.GenerateReferenceSPD(Me.mCIEColor.colorTemperature, 380, (Me.mIrradiance.Length - 1) * 0.5 + 380, Me.mIrradiance.Length, Nothing)
        Call ConvertPointFtoSingleSPD(ir)
    End Sub

    Private Sub GenerateCIEF2()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF3()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF5()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF6()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF7()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF8()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF9()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF10()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF11()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateCIEF12()
        'Get Irradiance data from CIE15.2

    End Sub

    Private Sub GenerateAW()
        'Mercury
        Dim sm As SpectrometerMeasurement

        sm = New SpectrometerMeasurement

    End Sub

    Private Sub GenerateC100S54()

    End Sub

    Private Sub GenerateC100S54C()

    End Sub

    Private Sub GenerateF32T8_TL830()

    End Sub


    Private Sub GenerateF32T8_TL835()

    End Sub

    Private Sub GenerateF32T8_TL841()

    End Sub

    Private Sub GenerateF32T8_TL850()

    End Sub

    Private Sub GenerateF32T8_TL865_PLUS()

    End Sub

    Private Sub GenerateF34CW_RS_EW()

    End Sub

    Private Sub GenerateF34T12WW_RS_EW()

    End Sub

    Private Sub GenerateF40C50()

    End Sub

    Private Sub GenerateF40C75()

    End Sub

    Private Sub GenerateF40CWX()

    End Sub

    Private Sub GenerateF40DX()

    End Sub

    Private Sub GenerateF40DXTP()

    End Sub

    Private Sub GenerateF40N()

    End Sub

    Private Sub GenerateF34T12_LW_RS_EW()

    End Sub

    Private Sub GenerateH38JA100DX()

    End Sub

    Private Sub GenerateMHC100_U_MP_3K()

    End Sub

    Private Sub GenerateMHC100_U_MP_4K()

    End Sub

    Private Sub GenerateSDW_T_100W_LV()

    End Sub

    ''' <summary>
    ''' Builds a new document through the Friend overload as a white single-colour record and saves
    ''' it to FilePath, replacing any file there; the result is that overload's return value.
    ''' </summary>
    Public Function WriteToXML(ByVal FilePath As String, Optional ByVal MeasurementType As SpectrometerMeasurementType = SpectrometerMeasurementType.OneColor) As Boolean
        Dim xml As New XmlDocument


        WriteToXML = WriteToXML(xml, MeasurementType, SpectrometerColorType.White)

        xml.Save(FilePath)
    End Function
    ''' <summary>
    ''' Fills doc with an akroot, root, measurement, sensor chain, reusing it when the document
    ''' already has content, then adds settings, info and data under sensor. A reused document must
    ''' already contain that chain, and everything else under measurement is dropped.
    ''' </summary>
    Friend Function WriteToXML(ByRef doc As XmlDocument, ByVal MeasurementType As SpectrometerMeasurementType, ByVal ColorType As SpectrometerColorType) As Boolean
        Dim akroot As XmlElement
        Dim aroot As XmlElement
        Dim mroot As XmlElement

        Dim sensor As XmlElement


        If doc.HasChildNodes Then
            akroot = doc.DocumentElement
            aroot = akroot.Item("root")
            mroot = aroot.Item("measurement")
            sensor = mroot.Item("sensor")
            ' XmlElement.RemoveAll drops attributes as well as children, which is why sensor is
            ' appended again here and the id attribute is set again below.
            mroot.RemoveAll()
            sensor.RemoveAll()
            mroot.AppendChild(sensor)
            ' The version and id attributes are written the same way on both branches.
            akroot.SetAttribute("version", "1.9")

            aroot.SetAttribute("id", "AKROOT")

        Else

            akroot = doc.CreateElement("akroot")
            doc.AppendChild(akroot)
            aroot = doc.CreateElement("root")
            mroot = doc.CreateElement("measurement")
            sensor = doc.CreateElement("sensor")
            akroot.AppendChild(aroot)
            aroot.AppendChild(mroot)
            mroot.AppendChild(sensor)
            akroot.SetAttribute("version", "1.9")

            aroot.SetAttribute("id", "AKROOT")


        End If

        Dim root As XmlElement = doc.CreateElement("root")

        mroot.SetAttribute("id", "MEASUREMENT ROOT")

        Dim Settings As XmlElement = doc.CreateElement("settings")
        sensor.AppendChild(Settings)
        Settings.SetAttribute("name", "Sensor settings")

        Dim XValue As Single
        Dim YValue As Single
        Select Case ColorType
            Case SpectrometerColorType.Red
                ' The ColorimetricInfo values go through ToString and back into Single by implicit
                ' conversion, which uses the current culture both ways.
                XValue = ColorimetricInfo.RedPoint.X.ToString
                YValue = ColorimetricInfo.RedPoint.Y.ToString
            Case SpectrometerColorType.Green
                XValue = ColorimetricInfo.GreenPoint.X.ToString
                YValue = ColorimetricInfo.GreenPoint.Y.ToString
            Case SpectrometerColorType.Blue
                XValue = ColorimetricInfo.BluePoint.X.ToString
                YValue = ColorimetricInfo.BluePoint.Y.ToString
            Case SpectrometerColorType.White
                ' White takes the stored colour, so it is only as current as the last
                ' CalculateCIEColor().
                XValue = Me.CIEColor.x
                YValue = Me.CIEColor.y
        End Select

        Dim CIEx As XmlElement = doc.CreateElement("CIEx")
        Settings.AppendChild(CIEx)
        CIEx.InnerText = XValue.ToString

        Dim CIEy As XmlElement = doc.CreateElement("CIEy")
        Settings.AppendChild(CIEy)
        CIEy.InnerText = YValue.ToString

        Dim UOMElement As XmlElement = doc.CreateElement("UOM")
        Settings.AppendChild(UOMElement)
        UOMElement.InnerText = ([Enum].GetName(GetType(PhotometricUnitType), mUOM))

        Dim info As XmlElement = doc.CreateElement("info")
        sensor.AppendChild(info)
        Dim name As XmlElement = doc.CreateElement("name")
        info.AppendChild(name)
        name.InnerText = ColorimetricInfo.SpectrometerName

        Dim modelName As XmlElement = doc.CreateElement("model_name")
        info.AppendChild(modelName)
        modelName.InnerText = ColorimetricInfo.SpectrometerModel

        Dim serialNumber As XmlElement = doc.CreateElement("serial_number")
        info.AppendChild(serialNumber)
        serialNumber.InnerText = ColorimetricInfo.SerialNumber

        Dim Uom1 As XmlElement = doc.CreateElement("UOM")
        info.AppendChild(Uom1)
        Uom1.InnerText = ([Enum].GetName(GetType(PhotometricUnitType), mUOM))


        Dim date2 As XmlElement = doc.CreateElement("date")
        info.AppendChild(date2)
        ' The date is written in the current culture's default format.
        date2.InnerText = mMeasurementDateTime.ToString

        Dim data As XmlElement = doc.CreateElement("data")
        sensor.AppendChild(data)

        Dim measurementtype2 As XmlElement = doc.CreateElement("measurementtype")
        data.AppendChild(measurementtype2)
        ' A type outside the enum gives an empty element.
        measurementtype2.InnerText = GetMeasurementTypeString(MeasurementType)

        Dim collection As XmlElement = doc.CreateElement("collection")
        data.AppendChild(collection)
        collection.SetAttribute("type", GetColorTypeString(ColorType))

        Dim single2 As XmlElement = doc.CreateElement("single")
        collection.AppendChild(single2)
        ' Flux values come from the stored colour, like CIEx and CIEy.
        single2.SetAttribute("radiantflux", Me.CIEColor.radiantFlux.ToString)
        single2.SetAttribute("photopicflux", Me.CIEColor.lumens.ToString)

        ' One pair per point, in array order.
        For i = 0 To mIrradiance.Length - 1
            Dim pair As XmlElement = doc.CreateElement("pair")
            collection.AppendChild(pair)
            pair.SetAttribute("wavelength", mIrradiance(i).X.ToString)
            ' Single.ToString here and Single.Parse in readFromXML both follow the current
            ' culture, so a file must be read under a culture with the same decimal separator it
            ' was written with.
            pair.SetAttribute("irradiance", mIrradiance(i).Y.ToString)
        Next
        Dim adjustvalue As XmlElement
        adjustvalue = doc.CreateElement("adjust-value")
        data.AppendChild(adjustvalue)
        ' Always written as the fixed value 1.282.
        adjustvalue.InnerText = (1.282).ToString

        'create generation

        Dim generation As XmlElement = doc.CreateElement("generation")
        ' Software name, model, version and operating system all come from ColorimetricInfo.
        data.AppendChild(generation)

        Dim software As XmlElement = doc.CreateElement("software")
        generation.AppendChild(software)

        Dim name3 As XmlElement = doc.CreateElement("name")
        software.AppendChild(name3)

        name3.InnerText = (ColorimetricInfo.SoftwareName)

        Dim modelname3 As XmlElement = doc.CreateElement("modelname")
        software.AppendChild(modelname3)
        modelname3.InnerText = (ColorimetricInfo.SoftwareModel)

        Dim versionA3 As XmlElement = doc.CreateElement("version")
        software.AppendChild(versionA3)
        versionA3.InnerText = (ColorimetricInfo.Version)

        Dim environment As XmlElement = doc.CreateElement("environment")
        generation.AppendChild(environment)

        Dim opsys As XmlElement = doc.CreateElement("opsys")
        environment.AppendChild(opsys)
        opsys.InnerText = (ColorimetricInfo.OperatingSystem)


        Return True
    End Function
    ''' <summary>
    ''' Does not call Initialize: the points come from the file, and mCIEColor stays Nothing.
    ''' </summary>
    Public Sub New(ByVal filePath As String, ByVal colorType As SpectrometerColorType)
        'Reads an EyeScale XML file.
        readFromXML(filePath, colorType)

    End Sub
    Public Sub New(ByVal filePath As String, ByVal canBeColorGamut As Boolean)
        'Reads an EyeScale XML file.
        readFromXML(filePath, SpectrometerColorType.White, canBeColorGamut)

    End Sub
    ''' <summary>
    ''' Follows akroot, root, measurement, sensor, data and collection, reads the optional notes
    ''' element and turns each child of collection into one point. A missing element on that path
    ''' throws when its child is looked up, and the colour is not computed.
    ''' </summary>
    Private Sub readFromXML(ByVal filePath As String, ByVal colortype As SpectrometerColorType, Optional ByVal canBeColorGamut As Boolean = False)
        Dim irradianceArr() As PointF
        Dim CCTemp As Single
        Dim Cx As Single
        Dim Cy As Single
        Dim doc As XmlDocument
        Dim root As XmlNode
        Dim mroot As XmlNode
        Dim sensor As XmlNode
        Dim data As XmlNode
        Dim collection As XmlNode
        Dim searchList As XmlNodeList

        Dim searchResult As XmlNode


        Dim notes As XmlElement

        doc = New XmlDocument
        ' No external resources named in the file are resolved while loading.
        doc.XmlResolver = Nothing
        doc.Load(filePath)
        Dim akroot As XmlElement
        akroot = doc.DocumentElement

        'Get info from spectrometer factory XML
        root = akroot.Item("root")

        mroot = root.Item("measurement")
        notes = mroot.Item("notes")
        ' notes is optional; without it mNotes keeps its current value.
        If Not notes Is Nothing Then
            mNotes = notes.InnerText
        End If
        sensor = mroot.Item("sensor")
        data = sensor.Item("data")

        collection = data.Item("collection")
        searchList = collection.ChildNodes
        ' One point per child node, so the point count equals the number of children.
        ReDim irradianceArr(searchList.Count - 1)
        For i As Integer = 0 To (searchList.Count - 1)
            searchResult = searchList.Item(i)

            ' Each child needs wavelength and irradiance attributes; a missing one makes
            ' Attributes return Nothing and .Value throws. Parsing follows the current culture.
            irradianceArr(i).X = Single.Parse(searchResult.Attributes("wavelength").Value)
            irradianceArr(i).Y = Single.Parse(searchResult.Attributes("irradiance").Value)

        Next

        ' The parsed array replaces the points wholesale.
        Me.mIrradiance = irradianceArr

    End Sub

    ''' <summary>
    ''' Text for the XML measurementtype element; a value outside the enum gives an empty string.
    ''' </summary>
    Private Function GetMeasurementTypeString(ByVal MeasurementType As SpectrometerMeasurementType) As String

        Select Case MeasurementType
            Case SpectrometerMeasurementType.OneColor
                Return "single color"
            Case SpectrometerMeasurementType.FourColor
                Return "four colors"
            Case SpectrometerMeasurementType.DarkFrame
                Return "dark frame"
            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Letter for the collection type attribute; a value outside the enum gives an empty string.
    ''' </summary>
    Private Function GetColorTypeString(ByVal ColorType As SpectrometerColorType) As String

        Select Case ColorType
            Case SpectrometerColorType.Red
                Return "r"
            Case SpectrometerColorType.Green
                Return "g"
            Case SpectrometerColorType.Blue
                Return "b"
            Case SpectrometerColorType.White
                Return "w"
            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Strict &gt; keeps the first of equal maxima: Y values 1, 3, 3 return the X of index 1. At
    ''' least one point is needed.
    ''' </summary>
    Public Function PeakWavelength() As Double
        Dim PeakIndex As Integer = 0

        For i = 1 To mIrradiance.Length - 1
            If mIrradiance(i).Y > mIrradiance(PeakIndex).Y Then
                PeakIndex = i
            End If
        Next

        Return mIrradiance(PeakIndex).X
    End Function

    ''' <summary>
    ''' DominantWavelength and Purity read the stored colour, like Cx and Cy.
    ''' </summary>
    Public Function DominantWavelength() As Double
        Return mCIEColor.dominantWavelength
    End Function

    Public Function Purity() As Double
        Return mCIEColor.purity
    End Function

#End Region

    ''' <summary>
    ''' Carries the measurement and pass number for MeasurementDisplay.
    ''' </summary>
    Public Class SpectrometerMeasurementDisplayEventArgs
        Inherits EventArgs

        Private _Measurement As SpectrometerMeasurement
        Private _IterationNbr As Integer

        ''' <summary>
        ''' Leaves Measurement as Nothing and IterationNbr as 0.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the reference to sm, not a copy.
        ''' </summary>
        Public Sub New(ByVal sm As SpectrometerMeasurement, ByVal Iteration As Integer)
            _Measurement = sm
            _IterationNbr = Iteration
        End Sub

        Public Property Measurement As SpectrometerMeasurement
            Get
                Return _Measurement
            End Get
            Set(ByVal value As SpectrometerMeasurement)
                _Measurement = value
            End Set
        End Property

        Public Property IterationNbr As Integer
            Get
                Return _IterationNbr
            End Get
            Set(ByVal value As Integer)
                _IterationNbr = value
            End Set
        End Property
    End Class

End Class
