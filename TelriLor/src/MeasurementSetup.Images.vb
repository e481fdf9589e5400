Imports PMEngine30.PMEngine

Partial Public Class MeasurementSetup

    ''' <summary>
    ''' The live images last taken with the setup (color shift correction).
    ''' </summary>
    Public ReadOnly Property ImageList As New List(Of LiveImage)

    ''' <summary>
    ''' The images a calibration was made from.
    ''' </summary>
    Public ReadOnly Property CalImageList As New List(Of LiveImage)

End Class
