' Frequency-domain filters held as 2-D Single coefficient arrays indexed (column, row), with
' multiplication operators that apply a filter to an image or a spectrum or combine two filters.
' Applying a filter to a MeasurementF transforms the image with zero padding and checks that the
' filter matches the padded spectrum's size. It then filters each channel through
' FrequencyFilters.Convolve and turns the result back into a MeasurementF. The derived classes
' store their parameters and fill Data from a FrequencyFilters builder when constructed.
Option Explicit On
Imports SybeRioCS
Imports SybeRioCS.Fourier

Public Class FrequencyFilter
    ''' <summary>
    ''' Nothing until set. Pixels and the operators read it without checking.
    ''' </summary>
    Private _data As Single(,) = Nothing

    Public Sub New()

    End Sub

    Public Sub New(ByVal Data As Single(,))
        _data = Data
    End Sub

    Public ReadOnly Property Pixels() As Size
        Get
            ' Width comes from the first dimension and height from the second.
            Return New Size(_data.GetUpperBound(0) + 1, _data.GetUpperBound(1) + 1)
        End Get
    End Property

    Public ReadOnly Property MeasurementF() As MeasurementF
        Get
            Dim m As New MeasurementF(Nothing, _data, Nothing)
            m.Description = "Frequency Filter"
            m.MeasurementDateTime = Now
            ' The centre is the middle pixel: 256 columns give 128, and 255 give 127.
            m.CenterCol = m.NbrCols \ 2
            m.CenterRow = m.NbrRows \ 2
            Return m
        End Get
    End Property

    Public ReadOnly Property Measurement() As Measurement
        Get
            Return New Measurement(Me.MeasurementF, 0)
        End Get
    End Property

    Public Property Data() As Single(,)
        Get
            Return _data
        End Get
        Set(ByVal Value As Single(,))
            _data = Value
        End Set
    End Property
    Public Overloads Shared Operator *(ByVal H As FrequencyFilter, ByVal m As MeasurementF) As MeasurementF

        Dim F As MeasurementComplexF = m.FourierTransform(Fourier.PaddingMethod.ZeroPadding)

        'Check size
        If (H.Pixels.Width <> F.NbrCols) Then Return Nothing
        If (H.Pixels.Height <> F.NbrRows) Then Return Nothing

        Dim G As MeasurementComplexF = H * F
        Dim result As MeasurementF = G.FourierTransform()
        Return result

    End Operator
    Public Overloads Shared Operator *(ByVal H As FrequencyFilter, ByVal F As MeasurementComplexF) As MeasurementComplexF
        Dim result As MeasurementComplexF = F.CloneBase()

        Dim FDataX() As ComplexF = F.GetData(MeasurementComplexF.TristimlusType.TrisX)
        Dim FDataY() As ComplexF = F.GetData(MeasurementComplexF.TristimlusType.TrisY)
        Dim FDataZ() As ComplexF = F.GetData(MeasurementComplexF.TristimlusType.TrisZ)
        Dim GDataX() As ComplexF = result.GetData(MeasurementComplexF.TristimlusType.TrisX)
        Dim GDataY() As ComplexF = result.GetData(MeasurementComplexF.TristimlusType.TrisY)
        Dim GDataZ() As ComplexF = result.GetData(MeasurementComplexF.TristimlusType.TrisZ)


        ' Each tristimulus channel is filtered separately with the same coefficients.
        GDataX = FrequencyFilters.Convolve(H.Data, FDataX)
        GDataY = FrequencyFilters.Convolve(H.Data, FDataY)
        GDataZ = FrequencyFilters.Convolve(H.Data, FDataZ)

        ' The result keeps the spectrum's dimensions.
        result.SetDataArrays(GDataX, GDataY, GDataZ, F.NbrCols, F.NbrRows)


        Return result

    End Operator
    Public Overloads Shared Operator *(ByVal H1 As FrequencyFilter, ByVal H2 As FrequencyFilter) As FrequencyFilter
        ' Combines two filters into a single FrequencyFilter through
        ' FriendFunctions.ArrayMultiplySingle.
        Dim result As Single(,) = FriendFunctions.ArrayMultiplySingle(H1.Data, H2.Data, 0, 0)

        Return New FrequencyFilter(result)
    End Operator
End Class
Public Class IdealLowPassFilter

    Inherits FrequencyFilter


    Private _f0 As Single

    Public Sub New(ByVal size As Size, ByVal f0 As Single)

        _f0 = f0
        ' Data is built only here. f0 therefore describes the coefficients only as long as Data is
        ' not replaced through its public setter.
        Data = FrequencyFilters.BuildILPF(f0, size.Width, size.Height)
    End Sub


    Public ReadOnly Property f0() As Single

        Get
            Return _f0
        End Get

    End Property

End Class

Public Class IdealHighPassFilter

    Inherits FrequencyFilter


    Private _f0 As Single

    Public Sub New(ByVal size As Size, ByVal f0 As Single)

        _f0 = f0
        Data = FrequencyFilters.BuildIHPF(f0, size.Width, size.Height)
    End Sub


    Public ReadOnly Property f0() As Single

        Get
            Return _f0
        End Get

    End Property

End Class

Public Class ButterworthFilter

    Inherits FrequencyFilter

    Private _order As Integer

    Private _filtertype As FrequencyFilters.ButterworthFilters

    Private _f0 As Single

    Public Sub New(ByVal size As System.Drawing.Size, ByVal FilterType As FrequencyFilters.ButterworthFilters, ByVal Order As Integer, ByVal f0 As Single)

        _filtertype = FilterType

        _order = Order

        _f0 = f0

        ' The same rule applies here: Order, FilterType and CutoffFrequency describe Data only
        ' until Data is reassigned.
        Data = FrequencyFilters.BuildButterworthFilter(_order, _filtertype, _f0, size.Width, size.Height)
    End Sub


    Public ReadOnly Property Order() As Integer

        Get

            Return _order

        End Get
    End Property


    Public ReadOnly Property FilterType() As FrequencyFilters.ButterworthFilters

        Get

            Return _filtertype

        End Get
    End Property


    Public ReadOnly Property CutoffFrequency() As Single

        Get

            Return _f0

        End Get
    End Property

End Class
