' Extends MeasurementF with a measurement built from three ComplexF arrays (DataX, DataY, DataZ)
' plus column and row counts. The data constructor runs in a fixed order: the base constructor,
' then SetDataArrays, then a size check, then SetTristimulusArrays with the chosen ComplexPart.
' The Original*, PaddingMethod and ComplexPart getters return private fields of this class. Shared
' operators combine two measurements with *, + and -, or scale one by a ComplexF, and private
' shared helpers of matching shape take ComplexF arrays by reference.
Imports SybeRioCS
Imports SybeRioCS.Fourier

Public Class MeasurementComplexF
    Inherits MeasurementF

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' NbrCols and NbrRows must each be even and at least 32, or construction throws; ComplexPart
    ''' defaults to AllParts, the same default GetMeasurementF uses.
    ''' </summary>
    Public Sub New(ByVal DataX() As ComplexF, ByVal DataY() As ComplexF, ByVal DataZ() As ComplexF, ByVal NbrCols As Integer, ByVal NbrRows As Integer, Optional ByVal ComplexPart As SybeRioCS.Fourier.ComplexPart = SybeRioCS.Fourier.ComplexPart.AllParts)
        MyBase.New()
        ' Note that no measurement valid flags are sent to the parent constructor, therefore they will
        ' initially be set to 0s, meaning "all valid".
        SetDataArrays(DataX, DataY, DataZ, NbrCols, NbrRows)

        ' The size is checked only after SetDataArrays has run, so a bad size still reaches that
        ' call first. For example, 64 by 48 passes, 30 by 64 fails (below 32) and 33 by 64 fails
        ' (33 Mod 2 = 1).
        If NbrCols < 32 OrElse NbrRows < 32 OrElse NbrCols Mod 2 = 1 OrElse NbrRows Mod 2 = 1 Then
            ' The message text comes from the localized resource key
            ' InvalidImagingMeasurementSize, so the wording depends on the current culture's
            ' resources.
            Throw New ArgumentException(Globals.LocRm.GetString("InvalidImagingMeasurementSize"))
        End If

        ' Runs only after the size check passes, and receives the ComplexPart argument given to
        ' this constructor.
        SetTristimulusArrays(ComplexPart)
    End Sub

    Public Property ComplexPart() As SybeRioCS.Fourier.ComplexPart
        Get
            Return mComplexPart
        End Get
        Set(ByVal value As SybeRioCS.Fourier.ComplexPart)
        End Set
    End Property

    Public Property Filter() As SpatialFilter
        Get
            Return Nothing
        End Get
        Set(ByVal value As SpatialFilter)
        End Set
    End Property

    ''' <summary>
    ''' Declared Overloads, so it adds to any inherited SetDataArrays with a different signature
    ''' instead of hiding them by name.
    ''' </summary>
    Public Overloads Sub SetDataArrays(ByVal DataX() As ComplexF, ByVal DataY() As ComplexF, ByVal DataZ() As ComplexF, ByVal NbrCols As Integer, ByVal NbrRows As Integer)

    End Sub

    Public Overloads Sub SetTristimulusArrays(ByVal ComplexPart As SybeRioCS.Fourier.ComplexPart)

    End Sub

    Private Function GetTristimulusValue(ByVal ComplexValue As ComplexF, ByVal ComplexPart As SybeRioCS.Fourier.ComplexPart) As Single

    End Function

    ''' <summary>
    ''' The horizontal and vertical interpolators take a flat ComplexF array plus a Col and Row and
    ''' return a single ComplexF.
    ''' </summary>
    Private Function InterpolateHorizontal(ByVal Data() As ComplexF, ByVal Col As Integer, ByVal Row As Integer) As ComplexF

    End Function

    Private Function InterpolateVertical(ByVal Data() As ComplexF, ByVal Col As Integer, ByVal Row As Integer) As ComplexF

    End Function

    Public Sub RemoveZeroFrequency()

    End Sub

    ''' <summary>
    ''' Type of RemoveFrequency's ReplacementMethod argument. InterpolateBoth's value 3 equals
    ''' InterpolateHorizontal Or InterpolateVertical (1 Or 2).
    ''' </summary>
    Public Enum ReplacementMethod As Integer
        ReplaceWithZero = 0
        InterpolateHorizontal = 1
        InterpolateVertical = 2
        InterpolateBoth = 3
    End Enum

    ''' <summary>
    ''' When no ReplacementMethod is passed, ReplaceWithZero (0) is used.
    ''' </summary>
    Public Sub RemoveFrequency(ByVal Col As Integer, ByVal Row As Integer, Optional ByVal ReplacementMethod As MeasurementComplexF.ReplacementMethod = MeasurementComplexF.ReplacementMethod.ReplaceWithZero)

    End Sub

    ''' <summary>
    ''' Gets the photometric term corresponding to the original uncropped data before padding
    ''' </summary>
    Public Property OriginalPhotometricTerm As PhotometricTermType
        Get
            Return mOriginalPhotometricTerm
        End Get
        Set(ByVal value As PhotometricTermType)
        End Set
    End Property

    ''' <summary>
    ''' Gets the size of the original uncropped data before padding
    ''' </summary>
    Public Property OriginalSize As Drawing.Size
        Get
            Return mOriginalSize
        End Get
        Set(ByVal value As Drawing.Size)
        End Set
    End Property

    ''' <summary>
    ''' Gets the center of the original uncropped data
    ''' </summary>
    Public Property OriginalCenter As Drawing.Point
        Get
            Return mOriginalCenter
        End Get
        Set(ByVal value As Drawing.Point)
        End Set
    End Property

    Public Property PaddingMethod As SybeRioCS.Fourier.PaddingMethod
        Get
            Return mPaddingMethod
        End Get
        Set(ByVal value As SybeRioCS.Fourier.PaddingMethod)
        End Set
    End Property

    Public Function GetData(ByVal TristimlusIndex As MeasurementBase.TristimlusType) As ComplexF()

    End Function

    ''' <summary>
    ''' CloneTristimulusArrays defaults to True, so a call with no argument passes True.
    ''' </summary>
    Public Overloads Function Clone(Optional ByVal CloneTristimulusArrays As Boolean = True) As MeasurementComplexF

    End Function

    Public Function CloneBase() As MeasurementComplexF
        Return Nothing
    End Function

    ''' <summary>
    ''' The private array forms take a whole flat ComplexF array and return a two-dimensional Single
    ''' array, while the Friend forms take one Col and Row pixel plus a TristimlusType.
    ''' </summary>
    Private Function GetModulus(ByVal Data() As ComplexF) As Single(,)

    End Function

    Friend Function GetModulus(ByVal Col As Integer, ByVal Row As Integer, ByVal type As MeasurementBase.TristimlusType) As Single

    End Function

    Private Function GetPhase(ByVal Data() As ComplexF) As Single(,)

    End Function

    Friend Function GetPhase(ByVal Col As Integer, ByVal Row As Integer, ByVal type As MeasurementBase.TristimlusType) As Single

    End Function

    ''' <summary>
    ''' Data is passed ByRef, so the callee may reassign the caller's array reference, not just read
    ''' its elements.
    ''' </summary>
    Private Function TakeRealPart(ByRef Data() As ComplexF) As Single(,)

    End Function

    Friend Function GetReal(ByVal Col As Integer, ByVal Row As Integer, ByVal type As MeasurementBase.TristimlusType) As Single

    End Function

    ''' <summary>
    ''' Whole-array setters take a two-dimensional Single array for one TristimlusType, and each has
    ''' a per-pixel partner taking Col and Row.
    ''' </summary>
    Public Sub SetRealPart(ByVal Data(,) As Single, ByVal type As MeasurementBase.TristimlusType)

    End Sub

    Public Sub SetRealPartPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Data As Single, ByVal type As MeasurementBase.TristimlusType)

    End Sub

    Private Function TakeImaginaryPart(ByRef Data() As ComplexF) As Single(,)

    End Function

    Friend Function GetImaginary(ByVal Col As Integer, ByVal Row As Integer, ByVal type As MeasurementBase.TristimlusType) As Single

    End Function

    Public Sub SetImaginaryPart(ByVal Data(,) As Single, ByVal type As MeasurementBase.TristimlusType)

    End Sub

    Public Sub SetImaginaryPartPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Data As Single, ByVal type As MeasurementBase.TristimlusType)

    End Sub

    ''' <summary>
    ''' Mask is optional and defaults to Nothing.
    ''' </summary>
    Public Sub SetMagnitudeAndPhase(ByVal Magnitude(,) As Single, ByVal Phase(,) As Single, ByVal type As MeasurementBase.TristimlusType, Optional ByVal Mask(,) As Single = Nothing)

    End Sub

    Public Sub SetMagnitudeAndPhasePixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Mag As Single, ByVal Phase As Single, ByVal type As MeasurementBase.TristimlusType)

    End Sub

    ''' <summary>
    ''' Takes only magnitudes, with no phase argument, unlike SetMagnitudeAndPhase; Mask again
    ''' defaults to Nothing.
    ''' </summary>
    Public Sub SetMagnitudeRandomPhase(ByVal Magnitude(,) As Single, ByVal type As MeasurementBase.TristimlusType, Optional ByVal Mask(,) As Single = Nothing)

    End Sub

    Public Sub SetMagnitudeRandomPhasePixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Mag As Single, ByVal type As MeasurementBase.TristimlusType)

    End Sub

    ''' <summary>
    ''' Computes the fourier transform of the complex measurement data
    ''' </summary>
    Public Function FourierTransform(Optional ByVal UseIpp As Boolean = True) As MeasurementF

    End Function

    ''' <summary>
    ''' Takes two MeasurementComplexF operands and returns a new MeasurementComplexF; + and - below
    ''' follow the same shape.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement1 As MeasurementComplexF, ByVal Measurement2 As MeasurementComplexF) As MeasurementComplexF

    End Operator

    ''' <summary>
    ''' Only the scalar-on-the-left form is declared, so ScaleFactor * Measurement resolves to this
    ''' operator but Measurement * ScaleFactor matches no operator shown here.
    ''' </summary>
    Public Shared Operator *(ByVal ScaleFactor As ComplexF, ByVal Measurement As MeasurementComplexF) As MeasurementComplexF

    End Operator

    Public Shared Operator +(ByVal Measurement1 As MeasurementComplexF, ByVal Measurement2 As MeasurementComplexF) As MeasurementComplexF

    End Operator

    Public Shared Operator -(ByVal Measurement1 As MeasurementComplexF, ByVal Measurement2 As MeasurementComplexF) As MeasurementComplexF

    End Operator

    ''' <summary>
    ''' These shared helpers take both arrays ByRef, so either reference may be reassigned by the
    ''' callee.
    ''' </summary>
    Private Shared Function ArrayAddComplexF(ByRef DataArr1() As ComplexF, ByRef DataArr2() As ComplexF) As ComplexF()

    End Function

    Private Shared Function ArraySubtractComplexF(ByRef DataArr1() As ComplexF, ByRef DataArr2() As ComplexF) As ComplexF()

    End Function

    Private Shared Function ArrayMultiplyComplexF(ByRef DataArr1() As ComplexF, ByRef DataArr2() As ComplexF) As ComplexF()

    End Function

    ''' <summary>
    ''' Overload of ArrayMultiplyComplexF told apart by its first parameter: a single ComplexF scale
    ''' factor instead of a second array.
    ''' </summary>
    Private Shared Function ArrayMultiplyComplexF(ByVal ScaleFactor As ComplexF, ByRef DataArr() As ComplexF) As ComplexF()

    End Function

    'Fields

    Protected mDataSize As Drawing.Size
#Region " Properties "

    Public Overrides ReadOnly Property NbrRows As Integer
        Get
            Return 0
        End Get
    End Property
#End Region

#Region " Layers "

    Public Overrides ReadOnly Property NbrCols As Integer
        Get
            Return 0
        End Get
    End Property
#End Region

#Region " Photometric Data "

    Public Overrides Function GetTristimulusArray(ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Single(,)

    End Function

    Public Overrides Function GetTristimulusArrayF(ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Single(,)

    End Function

    ''' <summary>
    ''' MinValue and MaxValue are ByRef, so any value assigned to them inside reaches the caller's
    ''' variables.
    ''' </summary>
    Public Overrides Function BuildQuantityArray(ByVal Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' Backing fields returned by the OriginalPhotometricTerm, OriginalSize, OriginalCenter,
    ''' PaddingMethod and ComplexPart getters.
    ''' </summary>
    Private mOriginalPhotometricTerm As PhotometricTermType
    Private mOriginalSize As Drawing.Size
    Private mOriginalCenter As Drawing.Point
    Private mPaddingMethod As SybeRioCS.Fourier.PaddingMethod
    Private mComplexPart As SybeRioCS.Fourier.ComplexPart
    Private mFilter As SpatialFilter
#End Region

    Public Overrides Function RemoveMoire() As FrequencyFilter
        Return Nothing
    End Function

    ''' <summary>
    ''' One RemoveMoirePoly overload produces a FrequencyFilter from MoireParameters, and the other
    ''' takes a FrequencyFilter as well and returns a MeasurementComplexF.
    ''' </summary>
    Public Function RemoveMoirePoly(ByVal MoireParameters As MoireParameters) As FrequencyFilter

    End Function

    Public Function RemoveMoirePoly(ByVal MoireParameters As MoireParameters, ByVal FreqFilter As FrequencyFilter) As MeasurementComplexF

    End Function

    ''' <summary>
    ''' FilterMask is ByRef, so the callee can replace the caller's filter reference as well as read
    ''' it.
    ''' </summary>
    Public Overloads Function RemoveMoire(ByRef FilterMask As FrequencyFilter) As MeasurementComplexF

    End Function

    Public Overloads Function RemoveMoire(ByRef FilterMask As FrequencyFilter, ByVal MoireParameters As MoireParameters) As MeasurementComplexF

    End Function

    Public Function MakeMoireFilterMask(ByVal MoireParameters As MoireParameters) As FrequencyFilter

    End Function

    Public Function MakeBinaryFilterMask() As MeasurementF

    End Function

    ''' <summary>
    ''' Magnitude, Phase, RealPart and ImaginaryPart each return a MeasurementF with no complex
    ''' type.
    ''' </summary>
    Public Function Magnitude() As MeasurementF

    End Function

    Public Function Phase() As MeasurementF

    End Function

    Public Function RealPart() As MeasurementF

    End Function

    Public Function ImaginaryPart() As MeasurementF

    End Function

    ''' <summary>
    ''' ComplexPart defaults to AllParts when omitted.
    ''' </summary>
    Public Function GetMeasurementF(Optional ByVal ComplexPart As SybeRioCS.Fourier.ComplexPart = SybeRioCS.Fourier.ComplexPart.AllParts) As MeasurementF

    End Function
End Class
