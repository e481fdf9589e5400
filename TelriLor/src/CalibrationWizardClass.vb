' A flat field calibration that also carries two settings, a dark image option and a calibration
' method, each kept in a private field and returned unchanged by its property.
Imports MelroLia.Camera


Friend Class CalibrationWizardClass

    Inherits TelriLor.Calibration.FlatFieldCalibrationClass

#Region "Public Properties"

    Private mDarkImageOptions As MelroLia.Camera.CameraEnumerators.DarkImageOptions

    Public Property DarkImageOptions() As MelroLia.Camera.CameraEnumerators.DarkImageOptions
        Get
            Return mDarkImageOptions
        End Get
        Set(value As MelroLia.Camera.CameraEnumerators.DarkImageOptions)
            ' Stored as given, with no range check; reading the property before any set returns
            ' the field's default value.
            mDarkImageOptions = value
        End Set
    End Property


    Private mCalibrationMethod As CalibrationMethodType

    Public Property CalibrationMethod() As CalibrationMethodType
        Get
            Return mCalibrationMethod
        End Get
        Set(value As CalibrationMethodType)
            mCalibrationMethod = value
        End Set
    End Property


#End Region 'Public Properties

#Region "Constructor"

    ''' <summary>
    ''' Parameterless constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub


#End Region 'Constructor

End Class
