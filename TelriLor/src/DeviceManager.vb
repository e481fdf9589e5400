''' <summary>
''' Work on the device manager database that the device setup forms share.
''' </summary>
Module DeviceManager

    ''' <summary>
    ''' Deletes the spectral efficiency of every filter of the spectrometer named SpectrometerName,
    ''' so it is measured again with the spectrometer's new settings.
    ''' </summary>
    Friend Sub DeleteSpectralEfficiency(ByVal Spectrometers As DeviceManagerDataSetTableAdapters.SpectrometersTableAdapter,
                                        ByVal Filters As DeviceManagerDataSetTableAdapters.FiltersTableAdapter,
                                        ByVal SpectralEfficiency As DeviceManagerDataSetTableAdapters.SpectralEfficiencyTableAdapter,
                                        ByVal SpectrometerName As String)
        Dim spectrometerIDs As New HashSet(Of Integer)
        For Each spectrometer As DeviceManagerDataSet.SpectrometersRow In Spectrometers.GetData()
            If spectrometer.SpectrometerName = SpectrometerName Then spectrometerIDs.Add(spectrometer.SpectrometerID)
        Next
        Dim filterIDs As New HashSet(Of Integer)
        For Each filter As DeviceManagerDataSet.FiltersRow In Filters.GetData()
            If spectrometerIDs.Contains(filter.SpectrometerID) Then filterIDs.Add(filter.FilterID)
        Next
        Dim efficiency As DeviceManagerDataSet.SpectralEfficiencyDataTable = SpectralEfficiency.GetData()
        For Each row As DeviceManagerDataSet.SpectralEfficiencyRow In efficiency.ToList
            If filterIDs.Contains(row.FilterID) Then row.Delete()
        Next
        SpectralEfficiency.Update(efficiency)
    End Sub

End Module
