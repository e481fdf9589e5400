Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The message texts of the calibration forms (Strings.resx).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Strings

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TelriLor.Strings", GetType(Strings).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ExposureAdjustment_MeasurementSetupNotLoaded() As String
            Get
                Return ResourceManager.GetString("ExposureAdjustment_MeasurementSetupNotLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureAdjustment_MeasurementFailed() As String
            Get
                Return ResourceManager.GetString("ExposureAdjustment_MeasurementFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureAdjustment_DetectorNotSet() As String
            Get
                Return ResourceManager.GetString("ExposureAdjustment_DetectorNotSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AverageColor_LenthTooLong_Message() As String
            Get
                Return ResourceManager.GetString("AverageColor_LenthTooLong_Message", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AverageColor_LenthTooLong_Title() As String
            Get
                Return ResourceManager.GetString("AverageColor_LenthTooLong_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_() As String
            Get
                Return ResourceManager.GetString("Error_", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CantConnectToDatabase_() As String
            Get
                Return ResourceManager.GetString("CantConnectToDatabase_", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnsupportedMPCType() As String
            Get
                Return ResourceManager.GetString("UnsupportedMPCType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NullReferenceMeasurement() As String
            Get
                Return ResourceManager.GetString("NullReferenceMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EmptyMeasurement() As String
            Get
                Return ResourceManager.GetString("EmptyMeasurement", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
