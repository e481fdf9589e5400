Imports SybeRio

''' <summary>
''' Handles the measurements RayEngine works on (mMeasurementHandler): the views read from the source
''' model with their importance arrays and spectra, at most RRTBufferSize of them in memory at once.
''' </summary>
Friend Class MeasurementHandler
    Private ReadOnly mEngine As RayEngine
    Private ReadOnly mMeasurements As New Dictionary(Of Integer, SIGMeasurement)
    Private ReadOnly mImportance As New Dictionary(Of Integer, Double())
    Private ReadOnly mSpectra As New Dictionary(Of Integer, SpectralPowerDistribution)

    Friend Sub New(ByVal engine As RayEngine)
        mEngine = engine
    End Sub

    ''' <summary>
    ''' The view with its image of the tristimulus value, read from the open source model when not held.
    ''' </summary>
    Friend Function GetMeasurement(ByVal id As UShort, ByVal tris As MeasurementBase.TristimlusType) As SIGMeasurement
        Dim m As SIGMeasurement = Nothing
        If Not mMeasurements.TryGetValue(Key(id, tris), m) Then
            If mMeasurements.Count >= Math.Max(1, mEngine.RRTBufferSize) Then Clear()
            m = New SIGMeasurement
            m.ReadFromDatabase(id, tris)
            ' the Y image too: it gives the measurement its size
            If tris <> MeasurementBase.TristimlusType.TrisY Then m.ReadFromDatabase(id, MeasurementBase.TristimlusType.TrisY)
            mMeasurements(Key(id, tris)) = m
        End If
        Return m
    End Function

    ''' <summary>
    ''' The running sum of the view's pixels (RayEngine.CreateImportanceWeghtedArray); Nothing before it is set.
    ''' </summary>
    Friend Function Importance(ByVal id As Integer) As Double()
        Dim sums() As Double = Nothing
        mImportance.TryGetValue(id, sums)
        Return sums
    End Function

    Friend Sub SetImportance(ByVal id As Integer, ByVal sums() As Double)
        mImportance(id) = sums
    End Sub

    ''' <summary>
    ''' The distribution of the view's own spectrum between the two wavelengths.
    ''' </summary>
    Friend Function GetSpectralPowerDistribution(ByVal m As SIGMeasurement, ByVal minWavelength As Single, ByVal maxWavelength As Single) As SpectralPowerDistribution
        Dim spd As SpectralPowerDistribution = Nothing
        If Not mSpectra.TryGetValue(m.DatabaseID, spd) Then
            spd = New SpectralPowerDistribution(m.SpectrometerMeasurement, minWavelength, maxWavelength)
            mSpectra(m.DatabaseID) = spd
        End If
        Return spd
    End Function

    Friend Sub Clear()
        mMeasurements.Clear()
        mImportance.Clear()
        mSpectra.Clear()
    End Sub

    Private Shared Function Key(ByVal id As UShort, ByVal tris As MeasurementBase.TristimlusType) As Integer
        Return id * 4 + tris
    End Function
End Class
