Imports SybeRio

''' <summary>
''' The engine state the measurement information dialog works with: which engine it belongs to,
''' the engine's mode and current measurement, the goniometer type and the settings database.
''' </summary>
Partial Public Class PMEngine

    ''' <summary>
    ''' The kinds of measurement the engine takes: camera images, or intensities at points over
    ''' angles (which are shown as an intensity table).
    ''' </summary>
    Public Enum enumRadiantMode
        Image_Measurement
        Point_Measurement
    End Enum

    ''' <summary>
    ''' The engine a dialog opened from a measurement reports back to.
    ''' </summary>
    Public Property PMEngineRef As PMEngine

    Public Property Mode As enumRadiantMode = enumRadiantMode.Image_Measurement

    ''' <summary>
    ''' The measurement the engine is working on.
    ''' </summary>
    Public Property PMMeasurement As PMMeasurement

    Public Property GoniometerType As GoniometerType

    ''' <summary>
    ''' The settings database the engine's dialogs read and write.
    ''' </summary>
    Public Property DBSettings1 As DBSettings

End Class
