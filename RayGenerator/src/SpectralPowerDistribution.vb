Imports SybeRio

''' <summary>
''' A spectral power distribution: the global one and the queue of per-ray spectra held by
''' RayEngine (mSpectralPowerDistribution, mSPDQueue). It draws wavelengths by their share of the
''' power between two wavelengths.
''' </summary>
Friend Class SpectralPowerDistribution
    Private mWavelengths() As Single
    Private mCumulative() As Double
    Private mStep As Single
    Private mMin As Single
    Private mMax As Single
    Friend ReadOnly TotalPower As Double
    ''' <summary>
    ''' 683 lm/W times the share of the power the eye sees (CIE 1931 y bar).
    ''' </summary>
    Friend ReadOnly LumensPerWatt As Single

    Friend Sub New(ByVal spectrum As SpectrometerMeasurement, ByVal minWavelength As Single, ByVal maxWavelength As Single)
        Dim wavelengths As New List(Of Single), cumulative As New List(Of Double)
        Dim luminous As Double = 0
        For Each point As PointF In spectrum.Irradiance
            If point.X < minWavelength OrElse point.X > maxWavelength Then Continue For
            Dim power As Double = Math.Max(0, point.Y)
            TotalPower += power
            luminous += power * 683 * CIE1931.YBar(point.X)
            wavelengths.Add(point.X)
            cumulative.Add(TotalPower)
        Next
        mWavelengths = wavelengths.ToArray()
        mCumulative = cumulative.ToArray()
        mStep = spectrum.WavelengthStep()
        mMin = minWavelength
        mMax = maxWavelength
        If TotalPower > 0 Then LumensPerWatt = CSng(luminous / TotalPower)
    End Sub

    ''' <summary>
    ''' The wavelength at the share r (0 to 1) of the power, spread evenly over its sample's step.
    ''' </summary>
    Friend Function SelectWavelength(ByVal r As Double) As Single
        Dim target As Double = r * TotalPower
        Dim index As Integer = Array.BinarySearch(mCumulative, target)
        If index < 0 Then index = Not index
        index = Math.Min(index, mCumulative.Length - 1)
        Dim below As Double = If(index = 0, 0, mCumulative(index - 1))
        Dim share As Double = If(mCumulative(index) > below, (target - below) / (mCumulative(index) - below), 0.5)
        Return CSng(Math.Max(mMin, Math.Min(mMax, mWavelengths(index) + (share - 0.5) * mStep)))
    End Function
End Class
