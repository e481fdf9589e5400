' Stand-in for the host program of the multi-color calibration (its measurement type descriptions,
' language strings, error handler and option tables), written for this project: one language,
' no help topics, errors shown in a message box, and the option "show exception details" on.

''' <summary>
''' The strings of the host's language table.
''' </summary>
Public Enum StringId
    ProgramName
End Enum

''' <summary>
''' What the host knows of a kind of measurement: its help topic (none in the stand-in).
''' </summary>
Public Class MeasurementTypeInfo
    Public Property HelpFileName As String = ""
End Class

''' <summary>
''' Reports a failed step to the user.
''' </summary>
Public NotInheritable Class ErrorHandler

    Private Sub New()
    End Sub

    Public Shared Sub ReportException(ByVal [Error] As ErrObject, ByVal ProgramName As String, ByVal ShowDetail As Object, ByVal StartupPath As String)
        Dim text As String = [Error].Description
        If CBool(ShowDetail) Then text &= " (error " & CStr([Error].Number) & ")"
        MessageBox.Show(text, ProgramName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class

Public Module MultiColorHost

    ''' <summary>
    ''' The folder the program started from.
    ''' </summary>
    Public ReadOnly Property gStartupPath As String = Application.StartupPath

    ''' <summary>
    ''' The host's option tables: UserOptions, one row.
    ''' </summary>
    Public ReadOnly Property gDataSet As Data.DataSet
        Get
            If mDataSet Is Nothing Then
                mDataSet = New Data.DataSet
                Dim options As Data.DataTable = mDataSet.Tables.Add("UserOptions")
                options.Columns.Add("ShowExceptionDetail", GetType(Boolean))
                options.Rows.Add(True)
            End If
            Return mDataSet
        End Get
    End Property
    Private mDataSet As Data.DataSet

    Public Function GetLanguageString(ByVal Id As StringId) As String
        Return Application.ProductName
    End Function

    ''' <summary>
    ''' The description of the kind of measurement numbered MeasurementType.
    ''' </summary>
    Public Function MeasurementTypeDescription(ByVal MeasurementType As Integer) As MeasurementTypeInfo
        Return New MeasurementTypeInfo
    End Function

End Module

''' <summary>
''' The parts of a measurement the user lets the host adjust by itself: the camera's exposure and
''' the multi-color check (MCC) readings.
''' </summary>
Public Enum ControlAdjustType
    Camera
    MCC
End Enum

Public Module HostMeasuringOptions

    Private ReadOnly mControlAdjust As New Dictionary(Of ControlAdjustType, Boolean) From {{ControlAdjustType.Camera, True}, {ControlAdjustType.MCC, True}}

    ''' <summary>
    ''' Whether the host adjusts that part itself (both are on unless turned off).
    ''' </summary>
    Public Function GetControlAdjust(ByVal Kind As ControlAdjustType) As Boolean
        Return mControlAdjust(Kind)
    End Function

    Public Sub SetControlAdjust(ByVal Kind As ControlAdjustType, ByVal Adjust As Boolean)
        mControlAdjust(Kind) = Adjust
    End Sub

    ''' <summary>
    ''' Whether the device measured through the detector is an OLED display, whose pixels need
    ''' their own exposure handling: the stand-in's display list holds none.
    ''' </summary>
    Public Function IsOLED(ByVal Detector As Object) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A location of the host's image window in the units of the color space (the window shows
    ''' image pixels, which are kept as they are).
    ''' </summary>
    Public Function ColorIn(ByVal Value As Double, ByVal ColorSpace As Object) As Single
        Return CSng(Value)
    End Function

End Module
