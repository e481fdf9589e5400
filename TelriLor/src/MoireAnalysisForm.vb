' Hosts MoireTestCtl1 for moire analysis of one measurement, using the database settings passed to
' the constructor. On load the form gives the control the measurement and the stored moire and
' RADA parameters, then redraws its bitmaps and sets the spectrum mode from the camera's sensor
' type. After that, the control drives the work by raising save events. Parameter events are
' written back through the moire and RADA property managers. Measurement events go to
' SaveMoireMeasureMent with a row from MeasurementData.MoireRegionTable.
Imports SybeRio

Public Class MoireAnalysisForm
    Private mOriginalMeasurement As MeasurementF
    Private mDBSettings As DBSettings

    Public Sub New(ByVal MeasurementF As MeasurementF, ByVal DBSettings As DBSettings)
        mOriginalMeasurement = MeasurementF
        mDBSettings = DBSettings
        InitializeComponent()
    End Sub
    Private Sub MoireAnalysisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MoireTestCtl1.Measurement = mOriginalMeasurement
        ' The moire and RADA parameters saved before are read back.
        MoireTestCtl1.MoireParameters = MoirePropertiesManager.GetMoireParamObj(mDBSettings)
        MoireTestCtl1.RADAParameters = RADAPropertiesManager.GetRADAParamObj(mDBSettings)
        MoireTestCtl1.RefreshBitmaps()
        Debug.Print("Camera Sensor Type=" & mOriginalMeasurement.CameraSettings.SensorType.ToString)
        ' Only CCD and CMOS sensors change SpectrumMode; any other sensor type leaves the mode as
        ' it was.
        Select Case mOriginalMeasurement.CameraSettings.SensorType
            Case enumSensorType.CCD
                SpectrumMode = enumSpectrumMode.MoireCCD400
            Case enumSensorType.CMOS
                SpectrumMode = enumSpectrumMode.MoireCMOS400
        End Select
    End Sub
    Private Sub MoireAnalysisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        ' The control is disposed here, once the form has closed, rather than being left to the
        ' form's own disposal.
        MoireTestCtl1.Dispose()
    End Sub

    Private Sub MoireTestCtl_SaveMoireParamsToDatabase(ByVal sender As Object, ByVal e As SaveMoireParamsToDBEventArg) Handles MoireTestCtl1.SaveMoireParamsToDatabase
        MoirePropertiesManager.SetMoireParamObj(mDBSettings, e.MoireParameters)
    End Sub
    Private Sub MoireTestCtl_SaveRADAParamsToDatabase(ByVal sender As Object, ByVal e As SaveRADAParamsToDBEventArg) Handles MoireTestCtl1.SaveRADAParamsToDatabase
        RADAPropertiesManager.SetRADAParamObj(mDBSettings, e.RADAParameters)
    End Sub

    ''' <summary>
    ''' The mask's moire parameters are saved with the others, and the mask itself as a moire
    ''' measurement of its own, with the device's first moire region if it has one.
    ''' </summary>
    Private Sub MoireTestCtl_SaveFrequencyMaskToDatabase(ByVal sender As Object, ByVal e As FreqMaskSaveToDBEventArg) Handles MoireTestCtl1.SaveFrequencyMaskToDatabase
        MoirePropertiesManager.SetMoireParamObj(mDBSettings, e.MoireParams)
        SaveMoireMeasureMent(e.MeasurementCF, "FrequencyMask", If(MeasurementData.MoireRegionTable.Rows.Count > 0, MeasurementData.MoireRegionTable.Rows(0), Nothing))
    End Sub

    Private Sub MoireTestCtl_SaveMeasurementToDB(ByVal sender As Object, ByVal e As MoireSaveMeasToDBEventArg) Handles MoireTestCtl1.SaveMeasurementToDatabase
        Dim MeasToSave As MeasurementF
        Dim MoireRegionRow As DeviceManagerDataSet.MoireRegionRow
        ' The Y tristimulus image is taken from a clone of the event's measurement, not from the
        ' event's object itself.
        MeasToSave = e.MeasurementF.Clone()
        ' Unlike the frequency-mask handler, this reads the first moire region row without
        ' checking the count, so the table must hold at least one row.
        MoireRegionRow = CType(MeasurementData.MoireRegionTable.Rows(0), DeviceManagerDataSet.MoireRegionRow)
        SaveMoireMeasureMent(MeasToSave.GetImageF(MeasurementBase.TristimlusType.TrisY), "Y", MoireRegionRow)
    End Sub
End Class
