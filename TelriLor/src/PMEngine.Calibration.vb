Imports SybeRio

''' <summary>
''' What the calibration forms use of the engine: the current measurement setup, new measurements
''' taken with it, the color calibrations of the calibration database, and the bitmap controls the
''' engine draws into.
''' </summary>
Partial Public Class PMEngine

    Private mMeasurementSetup As New MeasurementSetup
    Private ReadOnly mBitmapCtlCollection As New BitmapCtlCollection

    ''' <summary>
    ''' The setup the engine measures with.
    ''' </summary>
    Public Property MeasurementSetup As MeasurementSetup
        Get
            Return mMeasurementSetup
        End Get
        Set(ByVal value As MeasurementSetup)
            mMeasurementSetup = value
        End Set
    End Property

    Public ReadOnly Property BitmapCtlCollection As BitmapCtlCollection
        Get
            Return mBitmapCtlCollection
        End Get
    End Property

    ''' <summary>
    ''' A new measurement taken with the current setup.
    ''' </summary>
    Public Function AddMeasurement() As PMMeasurement
        Dim measurement As New PMMeasurement(mMeasurementSetup)
        measurement.DoMeasurement()
        Return measurement
    End Function

    ''' <summary>
    ''' The color calibrations of the calibration database (ID and description).
    ''' </summary>
    Public ReadOnly Property ColorCalibrations As ColorCalibrations
        Get
            Dim result As New ColorCalibrations
            Using adapter As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
                For Each row As DataRow In adapter.GetData().Rows
                    Dim calibration As New ColorCalibration
                    calibration.ID = CInt(row("ID"))
                    calibration.Description = If(IsDBNull(row("Description")), "", CStr(row("Description")))
                    result.Add(calibration)
                Next
            End Using
            Return result
        End Get
    End Property

End Class

''' <summary>
''' The bitmap controls the engine shows measurements in.
''' </summary>
Public Class BitmapCtlCollection

    Private ReadOnly mControls As New List(Of RiBitmapCtl)

    Public Sub Add(ByVal Control As RiBitmapCtl)
        If Not mControls.Contains(Control) Then mControls.Add(Control)
    End Sub

    ''' <summary>
    ''' Clears the control and stops drawing into it.
    ''' </summary>
    Public Sub DestroyBitmapCtl(ByVal Control As RiBitmapCtl)
        Control.Cleanup()
        mControls.Remove(Control)
    End Sub

    ''' <summary>
    ''' Redraws the drawings over the images of all the controls.
    ''' </summary>
    Public Sub RebuildOverlay()
        For Each control As RiBitmapCtl In mControls
            control.Refresh()
        Next
    End Sub

End Class
