Imports System.Diagnostics

''' <summary>
''' Helpers and shared state of the engine that its classes and forms use by name: list binding
''' names, filter and camera lists, the measurement name separator, the master database copy and
''' the window settings of the calibration list forms.
''' </summary>
Module PMEngineGlobals

#Region "Lists"

    ''' <summary>
    ''' The ListItem properties a list control shows and returns.
    ''' </summary>
    Friend Const LIST_LABEL_PROPERTY_NAME As String = "Label"
    Friend Const LIST_ITEM_PROPERTY_NAME As String = "Item"

    ''' <summary>
    ''' The units an exposure limit can be given in.
    ''' </summary>
    Friend Enum ExposureLimitUnit
        PERCENT
        DN
    End Enum

    ''' <summary>
    ''' The text of an exposure limit unit; the default one is marked as such.
    ''' </summary>
    Friend Function GetExposureLimitLabel(ByVal IsDefault As Boolean, ByVal Unit As ExposureLimitUnit) As String
        Dim label As String
        If Unit = ExposureLimitUnit.PERCENT Then
            label = "Percent of saturation (%)"
        Else
            label = "Digital numbers (DN)"
        End If
        If IsDefault Then label &= " (default)"
        Return label
    End Function

    ''' <summary>
    ''' The position on the default camera's color filter wheel that holds a filter of the given
    ''' type, or -1 when no position does.
    ''' </summary>
    Friend Function GetFilterPosition(ByVal Type As SybeRio.FilterType) As Integer
        Dim camera As RadiantImaging.Camera.CameraBase = RadiantImaging.Camera.CameraBase.GetDefaultCamera
        For Each position As RadiantImaging.Camera.CameraEnumerators.FilterPosition In [Enum].GetValues(GetType(RadiantImaging.Camera.CameraEnumerators.FilterPosition))
            If String.Equals(camera.ColorFilterDescription(position), Type.ToString, StringComparison.OrdinalIgnoreCase) Then
                Return CInt(position)
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' One entry per camera type the camera driver knows: its description, and the type number
    ''' as the value.
    ''' </summary>
    Friend Sub GetCamerasList(ByRef Cameras() As ListItem)
        Dim types() As Integer = RadiantImaging.Camera.CameraBase.GetCameraTypes
        ReDim Cameras(types.Length - 1)
        For i As Integer = 0 To types.Length - 1
            Cameras(i).Label = RadiantImaging.Camera.CameraBase.GetCameraDescription(types(i))
            Cameras(i).Item = types(i)
        Next
    End Sub

#End Region

#Region "Measurements"

    ''' <summary>
    ''' Separates a measurement's name from the suffix added when it is saved under a new name.
    ''' </summary>
    Friend Const char_limiter As Char = "~"c

    ''' <summary>
    ''' The values a new measurement starts with: not yet saved, no name, description, technician
    ''' or model, and unscaled flux.
    ''' </summary>
    Friend Sub CreateMeasurementDefaults(ByVal Measurement As PMMeasurement)
        With Measurement
            .IsNew = True
            .Name = ""
            .Technician = ""
            .ModelNumber = ""
            .MeasurementSetupDescription = ""
            .FluxScalingFactor = 1.0F
            .SourceRatedFlux = 0.0F
            .CompressSaveType = SybeRio.CompressedFormat.PNG
        End With
    End Sub

#End Region

#Region "Master database and list forms"

    ''' <summary>
    ''' The host's main window; list forms without saved window settings open inside it.
    ''' </summary>
    Friend frmMDIMain As Form

    ''' <summary>
    ''' The engine's copy of the system master database.
    ''' </summary>
    Friend gPMSystem_MasterDataSet As New PMSystem_MasterDataSet

    ''' <summary>
    ''' Where the image scaling calibration list was last shown; an empty size means never.
    ''' </summary>
    Friend gImageScalingCalListFormSize As Size
    Friend gImageScalingCalListFormLocation As Point

    ''' <summary>
    ''' Reloads the engine's copy of the image scaling calibrations from the database, so it holds
    ''' what a list form has just saved.
    ''' </summary>
    Friend Sub ReloadImageScalingCalibrations()
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
            adapter.Fill(gPMSystem_MasterDataSet.ImageScalingCalibration)
        End Using
    End Sub

    Private mPreviousPriority As ProcessPriorityClass = ProcessPriorityClass.Normal

    ''' <summary>
    ''' Remembers the process priority, so SetPriorityToPrevious can restore it.
    ''' </summary>
    Friend Sub GetCurrentProcessPriority()
        mPreviousPriority = Process.GetCurrentProcess.PriorityClass
    End Sub

    Friend Sub SetPriorityNormal()
        SetPriority(ProcessPriorityClass.Normal)
    End Sub

    Friend Sub SetPriorityToPrevious()
        SetPriority(mPreviousPriority)
    End Sub

    Private Sub SetPriority(ByVal priority As ProcessPriorityClass)
        Dim current As Process = Process.GetCurrentProcess
        If current.PriorityClass <> priority Then current.PriorityClass = priority
    End Sub

    ''' <summary>
    ''' Shows the help topic of a form, named after the form, from the engine's help file.
    ''' </summary>
    Friend Sub ShowHelp(ByVal Form As Form)
        Dim helpFile As String = HelpPath()
        If String.IsNullOrEmpty(helpFile) Then Return
        Help.ShowHelp(Form, helpFile, HelpNavigator.Topic, HelpTopicPrefix() & Form.Name & ".htm")
    End Sub

#End Region

End Module
