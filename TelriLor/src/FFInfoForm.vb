' Shows the details of a flat field calibration object passed to the constructor, which the load
' handler reads directly. On load, the caption is built from the object's description, and the
' camera settings group and Label4 are hidden when the object reports averaged camera info. Then a
' helper control fills the unit labels from the object's distance and offset values.
Option Explicit On
Option Strict Off

Imports RIHWSty30.WinForm
Imports SybeRio.Utilities

Friend Class FFInfoForm
    Inherits Form

    'Accessor
    Private FFCalObj As TelriLor.Calibration.FlatFieldCalibrationClass

#Region " Windows Form Designer generated code "

    '****************************************************************************************
    '** Post: Initializes Me.
    ' 
    '****************************************************************************************
    Public Sub New(ByVal FFObj As TelriLor.Calibration.FlatFieldCalibrationClass)

        'Call the base class constructor.
        MyBase.New()

        'The Windows Form Designer requires this call.
        InitializeComponent()

        'Initialize accessors.
        FFCalObj = FFObj

    End Sub

#End Region


    'Form load event.
    Private Sub FFInfoForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        With Me
            .Text = FFCalObj.CalibrationDesc & " Flat Field Calibration Info"

            ' With averaged camera info set, the camera settings are not shown.
            If FFCalObj.AverageCameraInfoBool = True Then
                .CameraSettingsGroupBox.Visible = False
                .Label4.Visible = False
            End If

            'Do the distance labels.
            SetDistanceLabels()
        End With

    End Sub

    'Distance labels.
    Private Sub SetDistanceLabels()

        ' A new helper is created on each call, and each SetDistanceLabel call pairs one label
        ' with one value from the calibration object.
        Dim distancinglabels As onetouchutils_ctl

        'Set if some of the distance labels exist and are visisble.
        distancinglabels = New onetouchutils_ctl

        'Distances.
        With distancinglabels
            .SetDistanceLabel(DUTDistanceLabel, FFCalObj.DUTDistance)

            .SetDistanceLabel(CalibrationDistanceUnitLabel, FFCalObj.SourceDist)
            .SetDistanceLabel(CalibrationHorzOffsetUnitLabel, FFCalObj.CalOffsetHorz)
            .SetDistanceLabel(CalibrationVertOffsetUnitLabel, FFCalObj.CalOffsetVert)

            .SetDistanceLabel(CameraDistanceUnitLabel, FFCalObj.CameraDist)
            .SetDistanceLabel(CameraHorzOffsetUnitLabel, FFCalObj.CamOffsetHoriz)
            .SetDistanceLabel(CameraVertOffsetUnitLabel, FFCalObj.CamOffsetVert)

            ' ScreenRadius feeds the cylinder radius label.
            .SetDistanceLabel(CylRadiusUnitLabel, FFCalObj.ScreenRadius)

        End With

    End Sub
End Class
