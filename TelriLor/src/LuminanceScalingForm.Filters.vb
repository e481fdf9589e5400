Imports SybeRio

''' <summary>
''' The luminance scaling form's bookkeeping of ND filters and of the channel sums on the detector.
''' </summary>
Partial Class LuminanceScalingForm

    ''' <summary>
    ''' The ND filters in use when the form opened, by filter number.
    ''' </summary>
    Private OriginalNDFilterList() As Boolean

    ''' <summary>
    ''' The average of each channel (ColorSpace.CIE_X, CIE_Y, CIE_Z) on the detector.
    ''' </summary>
    Private Sum() As Single

    ''' <summary>
    ''' The last image of the instrument's camera through the filter at Position.
    ''' </summary>
    Private Function RiBitmap(ByVal Position As Integer) As RiBitmap
        Dim image As RiImageF = Instrument.Camera.LastImage(Position)
        If image Is Nothing Then Return Nothing
        Return New RiBitmap(image)
    End Function

    ''' <summary>
    ''' Takes images through the setup's green (luminance) filter; True when it is taken.
    ''' </summary>
    Private Function SetColorNDFiltersPositions() As Boolean
        Dim green As Integer = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Y)
        If green < 0 Then Return False
        mMeasurementSetup.FilterState(green) = EnumRiResourceState.rs_enabled
        Return True
    End Function

    ''' <summary>
    ''' Which filters the setup takes with an ND filter, by filter number.
    ''' </summary>
    Private Function GetNDFilters(ByVal Setup As MeasurementSetup) As Boolean()
        Dim filters(Configuration.MAXNDFILTERS - 1) As Boolean
        For i As Integer = 0 To filters.Length - 1
            filters(i) = Setup.NDPosition(i)
        Next
        Return filters
    End Function

    ''' <summary>
    ''' Counts the ND filters in use and finds the first; the luminance is scaled through exactly one.
    ''' </summary>
    Private Function CheckNDFilter(ByVal NDFilterArray() As Boolean, ByRef NDCount As Integer, ByRef NDFirst As Integer) As Boolean
        NDCount = NDFilterArray.Count(Function(used) used)
        NDFirst = Array.IndexOf(NDFilterArray, True)
        Return NDCount = 1
    End Function

End Class
