' Display-area registration, moire removal and per-pixel value extraction for a measurement.
' Registration hands the work to a RegisterActiveDisplayArea object built from the given
' thresholds and clipping. Moire removal runs a padded forward Fourier transform, filters the
' spectrum, transforms back and rebuilds a Measurement from the result. Some overloads write the
' processed tristimulus arrays back into this instance; the others return a new Measurement. The
' array getters convert tristimulus or colour data into caller-supplied arrays and signal unknown
' selectors with -1.
Imports SybeRioCS.Constants
Imports SybeRioCS.Common
Imports SybeRioCS.Matrix.xMatrix

Partial Public Class Measurement
    Inherits MeasurementBase

#Region " Public Methods "
    ''' <summary>
    ''' Builds a registrar with these settings and runs it on this measurement; the registered
    ''' result is a separate Measurement, and the registrar's corner points are copied out through
    ''' CornerPoints.
    ''' </summary>
    Public Function RegisterActiveDisplayArea(
       ByVal ClipThreshold As Single,
       ByVal AdditionalClipping As AdditionalClipping,
       ByVal Mode As RegisterActiveDisplayArea.ModeEnum,
       ByRef CornerPoints() As RegionOfInterest) As Measurement
        Dim RADA As New RegisterActiveDisplayArea(ClipThreshold, AdditionalClipping, Mode)
        RegisterActiveDisplayArea = RADA.Execute(Me)
        CornerPoints = RADA.CornerPoints
        ' The returned measurement gets DatabaseID 0, so it carries no identifier from this one.
        RegisterActiveDisplayArea.DatabaseID = 0
    End Function
    ''' <summary>
    ''' Same as the overload above, but the pre-filter size and corner search area factor are set on
    ''' the registrar before it executes.
    ''' </summary>
    Public Function RegisterActiveDisplayArea(
       ByVal ClipThreshold As Single,
       ByVal AdditionalClipping As AdditionalClipping,
       ByVal PreFilterSize As Drawing.Size,
       ByVal CornerSearchAreaFactor As Single,
       ByVal Mode As RegisterActiveDisplayArea.ModeEnum,
       ByRef CornerPoints() As RegionOfInterest) As Measurement
        Dim RADA As New RegisterActiveDisplayArea(ClipThreshold, AdditionalClipping, Mode)
        RADA.FilterSize = PreFilterSize
        RADA.CornerSearchAreaFactor = CornerSearchAreaFactor
        RegisterActiveDisplayArea = RADA.Execute(Me)
        CornerPoints = RADA.CornerPoints
        RegisterActiveDisplayArea.DatabaseID = 0
    End Function
    ''' <summary>
    ''' Registers in place: the registered result's X, Y and Z arrays and scale factor are copied
    ''' into this object. The registrar's corner points are not kept.
    ''' </summary>
    Public Sub RegisterActiveDisplayArea(ByVal RADAParams As RADAParams)
        ' Register this object:
        With RADAParams
            Dim Registered As Measurement = RegisterActiveDisplayArea(
                        ClipThreshold:=.ClipThreshold,
                        AdditionalClipping:=New AdditionalClipping(.AdditionalClippingLeft, .AdditionalClippingRight, .AdditionalClippingTop, .AdditionalClippingBottom),
                        Mode:=.Mode,
                        CornerPoints:=Nothing)
            With Registered
                ' Now update this object's tristimulus arrays:
                SetTristimulusArrays(.GetTristimulusArray(TristimlusType.TrisX),
                                     .GetTristimulusArray(TristimlusType.TrisY),
                                     .GetTristimulusArray(TristimlusType.TrisZ),
                                     .TrisScaleFactor)
                ' Be sure that this object retains all its properties and Dispositions:
                CloneBaseMembers(Me, Registered)
            End With
        End With
    End Sub
    ''' <summary>
    ''' Unpacks RADAParams into the basic overload, so FilterSize and CornerSearchAreaFactor stay at
    ''' the registrar's own values.
    ''' </summary>
    Public Function RegisterActiveDisplayArea(ByVal RADAParams As RADAParams, ByRef CornerPoints() As RegionOfInterest) As Measurement
        RegisterActiveDisplayArea = RegisterActiveDisplayArea(RADAParams.ClipThreshold,
                                                              New AdditionalClipping(RADAParams.AdditionalClippingLeft, RADAParams.AdditionalClippingRight, RADAParams.AdditionalClippingTop, RADAParams.AdditionalClippingBottom),
                                                              RADAParams.Mode, CornerPoints)
    End Function
    ' (2013-02-06)
    Public Function RemoveMoire() As FrequencyFilter
        ' (2015-03-13) Revised to avoid assumptions about sampling rate and camera pitch:
        Return RemoveMoire(New MoireParameters)
    End Function
    ''' <summary>
    ''' Filters this measurement in place. A Nothing argument returns Nothing and leaves the data
    ''' untouched.
    ''' </summary>
    Public Function RemoveMoire(ByVal MoireParameters As MoireParameters) As FrequencyFilter
        ' (2020-01-04) Added overload to permit more advanced moire removal area (ignored if Nothing):
        If MoireParameters Is Nothing Then Return Nothing
        Dim FilterMask As FrequencyFilter = Nothing
        ' First, we will apply a moire filter to each not-best display area:
        Dim FT As MeasurementComplexF = (New MeasurementF(Me)).FourierTransform(SybeRioCS.Fourier.PaddingMethod.EndAndMirror)
        ' I'm confident that MoireParameters is not Nothing:
        FilterMask = FT.RemoveMoirePoly(MoireParameters)
        ' FourierTransform on the complex spectrum gives the spatial MeasurementF that the new
        ' Measurement is built from.
        Dim IFT As MeasurementF = FT.FourierTransform
        ' Actually, update this measurement directly:
        Dim Measurement As New Measurement(IFT, 0)
        SetTristimulusArrays(Measurement.GetTristimulusArray(TristimlusType.TrisX),
                             Measurement.GetTristimulusArray(TristimlusType.TrisY),
                             Measurement.GetTristimulusArray(TristimlusType.TrisZ),
                             Measurement.TrisScaleFactor)
        ' Only this in-place path sets mMoireRemoved; the overload returning a new Measurement
        ' does not.
        mMoireRemoved = True
        Return FilterMask
    End Function
    ' (2014-02-06)
    Public Function RemoveMoire(ByRef FilterMask As FrequencyFilter) As Measurement
        ' (2015-03-13) Revised totally:
        Return RemoveMoire(New MoireParameters, FilterMask)
    End Function
    ' (2017-12-05) Revised to provide access to the FilterMask if desired by the caller
    Public Function RemoveMoire(ByVal MoireParameters As MoireParameters, ByRef FilterMask As FrequencyFilter) As Measurement
        ' (2020-01-04) Added overload to permit more advanced moire removal area (ignored if Nothing):
        If MoireParameters Is Nothing Then Return Nothing
        ' First, we will apply a moire filter to each not-best display area:
        Dim MIn As New MeasurementF(Me)
        ' Unlike the in-place overload, this one calls RemoveMoire rather than RemoveMoirePoly on
        ' the spectrum, and this object's data is not changed.
        Dim FT As MeasurementComplexF = MIn.FourierTransform(SybeRioCS.Fourier.PaddingMethod.EndAndMirror)
        ' I'm confident that MoireParameters is not Nothing:
        Dim FM As FrequencyFilter = FT.RemoveMoire(MoireParameters)
        ' The mask is handed back only when the caller passes a non-Nothing FilterMask; passing
        ' Nothing gets nothing back.
        If Not FilterMask Is Nothing Then FilterMask = FM
        Dim MOut As MeasurementF = FT.FourierTransform
        Dim Result As New Measurement(MOut, 0)
        With Result
            .DatabaseID = 0
            Return Result
        End With
    End Function
    ' (2013-02-06)
    Public Function GetPixelArray(ByVal FWPosition As Integer,
                                  ByVal ValueUnits As Integer,
                                  ByRef PixelArr As Double(,)) As Integer
        ' (2012-01-09)
        ' (2009-07-16) Optimized:
        Dim CvFac As Single
        Dim Tris(,) As Single = New Single(Me.NbrCols, Me.NbrRows) {}
        ' (2012-01-03) Rewrote:
        Select Case FWPosition
            ' Filter-wheel positions map as 1 to Y, 2 to X and 3 to Z. Any other value returns -1
            ' before PixelArr is written.
            Case 2
                Tris = GetTristimulusArrayF(TristimlusType.TrisX)
            Case 1
                Tris = GetTristimulusArrayF(TristimlusType.TrisY)
            Case 3
                Tris = GetTristimulusArrayF(TristimlusType.TrisZ)
            Case Else
                Return -1
        End Select
        ' The factor converts from this measurement's photometric term and unit into ValueUnits,
        ' and it scales every copied pixel.
        CvFac = UOM.GetPhotometricConversionFactor(ValueUnits, PhotometricTerm, PhotometricUnit)
        ' Bounds come from PixelArr, not from the measurement, and stop one short of each upper
        ' bound. For Double(9,9), indices 0 to 8 are filled and index 9 is left as it was.
        For iX As Integer = 0 To PixelArr.GetUpperBound(0) - 1
            For iY As Integer = 0 To PixelArr.GetUpperBound(1) - 1
                PixelArr(iX, iY) = CvFac * Tris(iX, iY)
            Next
        Next
        Return 0
    End Function
    ' (2009-07-16) Optimized:
    Public Function GetColorArray(ByVal ValueUnits As Integer, ByVal ColorValueUnits As Integer,
                                  ByRef Y(,) As Single, ByRef cX(,) As Single, ByRef cY(,) As Single) As Integer
        Dim CoColor As CIEColor
        Dim SavedSpectralResponse As SpectralResponseType
        ' SpectralResponse is switched to ValueUnits while GetColor runs, and the saved value is
        ' put back on both return paths.
        SavedSpectralResponse = SpectralResponse
        ' (2019-12-16) Quick hack to avoid generating ExceptionR9999 on Nothing.SpectralResponse in MeasurmentBase.Set SpectralResponse:
        SpectralResponse = ValueUnits
        ' The arrays are indexed (column, row), so each must be at least NbrCols by NbrRows.
        For iX As Integer = 0 To NbrCols - 1
            For iY As Integer = 0 To NbrRows - 1
                CoColor = GetColor(iX, iY)
                ' Y is written before the selector is checked. With an unknown ColorValueUnits,
                ' Y(0,0) is set before the function returns -1 on the first pixel.
                Y(iX, iY) = CoColor.Y
                Select Case ColorValueUnits
                    Case 0
                        cX(iX, iY) = CoColor.Cx
                        cY(iX, iY) = CoColor.Cy
                    Case 1
                        cX(iX, iY) = CoColor.u
                        cY(iX, iY) = CoColor.v
                    Case 2
                        ' X and Z are given as a percentage of Y; for example, X=40 and Y=50 gives
                        ' cX=80.
                        cX(iX, iY) = CoColor.X * 100 / CoColor.Y
                        cY(iX, iY) = CoColor.Z * 100 / CoColor.Y
                    Case 3
                        ' Mode 3 fills cX with the correlated colour temperature and leaves cY
                        ' unwritten.
                        cX(iX, iY) = CoColor.CCTemp
                    Case Else
                        SpectralResponse = SavedSpectralResponse
                        Return -1
                End Select
            Next
        Next
        SpectralResponse = SavedSpectralResponse
        Return 0
    End Function

#End Region

End Class
