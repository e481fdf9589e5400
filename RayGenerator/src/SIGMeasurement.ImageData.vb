Option Strict On
Option Explicit On
Option Infer Off

Imports SybeRio

''' <summary>
''' The members of SIGMeasurement that its database readers use beside those in SIGMeasurement.vb.
''' </summary>
Partial Public Class SIGMeasurement

  ''' <summary>
  ''' The kind of source-model database (RS6, RS7 or RS8) the measurement was read from.
  ''' </summary>
  Friend RSTypeNumber As RSMType

  ''' <summary>
  ''' The RS7 image rows (ImageData) of the measurement read by ReadImageData.
  ''' </summary>
  Private mRS7ImageData As LordeLio7DataSet.ImageDataTable

  ''' <summary>
  ''' Reads the RS7 image rows of the measurement through the source model's image adapter.
  ''' </summary>
  Private Sub ReadImageData(ByVal MeasurementID As Integer)
    mRS7ImageData = SIGApplication.SourceModel.gRS7ImageTA.GetDataByMeasurementID(MeasurementID)
  End Sub

  ''' <summary>
  ''' RS7: takes the image data of one tristimulus value. Part of the RS7 reader, filled with it
  ''' (ReadRS7BasicInfo).
  ''' </summary>
  Private Sub GetRS7DataFromTV(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType)
  End Sub

  ''' <summary>
  ''' RS8: the measurement's image table for one tristimulus value.
  ''' </summary>
  Private Overloads Function GetImage(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType) As MeasurementDataSet.MeasurementDataTable
    Dim MeasurementTA As MeasurementDataSetTableAdapters.MeasurementTableAdapter = SIGApplication.SourceModel.gMeasurementTA
    Select Case TristimulusValue
      Case MeasurementBase.TristimlusType.TrisX
        Return MeasurementTA.GetDataByTrisX(MeasurementID)
      Case MeasurementBase.TristimlusType.TrisZ
        Return MeasurementTA.GetDataByTrisZ(MeasurementID)
      Case Else
        Return MeasurementTA.GetDataByTrisY(MeasurementID)
    End Select
  End Function

End Class
