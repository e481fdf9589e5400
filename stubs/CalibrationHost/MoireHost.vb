' Stand-in for the host program of the moire analysis (its measurement data, spectrum mode and the
' saving of moire measurements into its device database), written for this project: the data
' holds no serial numbers and no moire regions, and a saved measurement is only kept in memory.

''' <summary>
''' The spectrum the host's moire analysis works on.
''' </summary>
Public Enum enumSpectrumMode
    MoireCCD400
    MoireCMOS400
End Enum

''' <summary>
''' The host's data of the device it measures.
''' </summary>
Public Class HostMeasurementData
    Public Property ULISSerialNumber As String = ""
    Public Property CameraSerialNumber As String = ""

    ''' <summary>
    ''' The moire regions of the device's camera (none in the stand-in).
    ''' </summary>
    Public Property MoireRegionTable As New Data.DataTable("MoireRegion")
End Class

Public Module MoireHost

    Public ReadOnly Property MeasurementData As New HostMeasurementData

    ''' <summary>
    ''' The spectrum the moire analysis works on.
    ''' </summary>
    Public Property SpectrumMode As enumSpectrumMode

    ''' <summary>
    ''' The last measurement saved: its image, filter and moire region.
    ''' </summary>
    Public Property SavedMoireImage As Object
    Public Property SavedMoireFilterName As String
    Public Property SavedMoireRegion As Data.DataRow

    ''' <summary>
    ''' Saves a moire measurement's image, taken through the named filter, with its moire region.
    ''' </summary>
    Public Sub SaveMoireMeasureMent(ByVal Image As Object, ByVal FilterName As String, ByVal Region As Data.DataRow)
        SavedMoireImage = Image
        SavedMoireFilterName = FilterName
        SavedMoireRegion = Region
    End Sub

End Module
