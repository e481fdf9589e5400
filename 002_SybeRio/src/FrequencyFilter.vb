' Holds a 2D Single gain array indexed (row, column) and applies it through operators that pass
' the array to FrequencyFilters.Filter or Concatenate. Subclasses fill Data in their constructors.
' The Measurement properties wrap that same array with no other metadata.
Imports System.Drawing
Imports SybeRioCS.Fourier
Imports SybeRioCS.Fourier.FrequencyFilters
Public Class FrequencyFilter
    Private _data(,) As Single

    Public ReadOnly Property Pixels() As Size
        Get
            If _data Is Nothing Then Return Size.Empty
            ' GetLength(1) counts columns, so width comes first: a (4,6) array gives Size 6 by 4.
            Return New Size(_data.GetLength(1), _data.GetLength(0))
        End Get
    End Property
    Public ReadOnly Property MeasurementF() As MeasurementF
        Get
            Return New MeasurementF(Nothing, Nothing, _data, ApertureInfo.NullInstance)
        End Get
    End Property
    Public ReadOnly Property Measurement() As Measurement
        Get
            Return New Measurement(Nothing, Nothing, _data, ApertureInfo.NullInstance)
        End Get
    End Property

    Public Sub New()
    End Sub
    Public Sub New(ByVal Data(,) As Single)
        _data = Data
    End Sub
    Public Property Data() As Single(,)
        Get
            Return _data
        End Get
        Set(ByVal value As Single(,))
            _data = value
        End Set
    End Property
    ''' <summary>
    ''' H.Data must already be set, since it is passed straight to FrequencyFilters.Filter.
    ''' </summary>
    Public Shared Operator *(ByVal H As FrequencyFilter, ByVal m As MeasurementF) As MeasurementF
        Return FrequencyFilters.Filter(H.Data, m)
    End Operator
    Public Shared Operator *(ByVal H As FrequencyFilter, ByVal F As MeasurementComplexF) As MeasurementComplexF
        Return FrequencyFilters.Filter(H.Data, F).ComplexF
    End Operator
    ''' <summary>
    ''' Returns a new filter built from Concatenate of both arrays, and leaves both operands' Data
    ''' unchanged.
    ''' </summary>
    Public Shared Operator *(ByVal H1 As FrequencyFilter, ByVal H2 As FrequencyFilter) As FrequencyFilter
        Return New FrequencyFilter(FrequencyFilters.Concatenate(H1.Data, H2.Data))
    End Operator


End Class
