Option Strict Off
Option Explicit On

'''<summary>
'''Typed DataSet of the RS8 source-model database (the Measurement database of My.Settings.MeasurementDatabaseConnectionString).
'''Its table adapters are in MeasurementDataSetTableAdapters; Data\MeasurementDataSet.sql holds the schema.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("MeasurementDataSet")>  _
Partial Public Class MeasurementDataSet
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.DataSetName = "MeasurementDataSet"
        Me.Tables.Add(New ImageStatsDataTable())
        Me.Tables.Add(New MeasurementDataTable())
        Me.Tables.Add(New MeasurementQueueDataTable())
    End Sub

    '''<summary>
    '''The ImageStats table.
    '''</summary>
    Partial Public Class ImageStatsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("ImageStats")
            Dim columnImageStatsID As Global.System.Data.DataColumn = Me.Columns.Add("ImageStatsID", GetType(Integer))
            Me.Columns.Add("MeasurementID", GetType(Integer))
            Me.Columns.Add("ScanLine", GetType(Short))
            Me.Columns.Add("Stage", GetType(String))
            Me.Columns.Add("FrameID", GetType(Short))
            Me.Columns.Add("Camera", GetType(String))
            Me.Columns.Add("Exposure", GetType(Single))
            Me.Columns.Add("ImageRLE", GetType(Byte()))
            Me.Columns.Add("Date", GetType(Date))
            columnImageStatsID.AutoIncrement = True
            columnImageStatsID.AutoIncrementSeed = -1
            columnImageStatsID.AutoIncrementStep = -1
            Me.PrimaryKey = New Global.System.Data.DataColumn() {columnImageStatsID}
        End Sub
    End Class

    '''<summary>
    '''The Measurement table. Its columns are not recorded in the source; Fill adds them from the
    '''database.
    '''</summary>
    Partial Public Class MeasurementDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("Measurement")
        End Sub
    End Class

    '''<summary>
    '''The MeasurementQueue table. Columns of type Object hold values whose type is not recorded in the
    '''source.
    '''</summary>
    Partial Public Class MeasurementQueueDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("MeasurementQueue")
            Me.Columns.Add("Polar", GetType(Integer))
            Me.Columns.Add("PolarNum", GetType(Object))
            Me.Columns.Add("Azimuth", GetType(Object))
            Me.Columns.Add("AimAzimuth", GetType(Object))
            Me.Columns.Add("EstimatedFiberLength", GetType(Object))
            Me.Columns.Add("SrcDet", GetType(Object))
            Me.Columns.Add("ScanSortSeq", GetType(Object))
            Me.Columns.Add("AzimuthAngleDeg", GetType(Object))
            Me.Columns.Add("PolarBand", GetType(Single))
            Me.Columns.Add("CreationDate", GetType(Object))
            Me.Columns.Add("FilterBinCenterDeg", GetType(Object))
            Me.Columns.Add("FilterBinHalfWidthDeg", GetType(Object))
            Me.Columns.Add("FilterFWHMDeg", GetType(Object))
            Me.Columns.Add("FilterIntensity", GetType(Object))
            Me.Columns.Add("FilterIntensityError", GetType(Object))
            Me.Columns.Add("IntensityTotal", GetType(Object))
            Me.Columns.Add("ErrorTotal", GetType(Object))
            Me.Columns.Add("MeasurementQueueID", GetType(Integer))
        End Sub
    End Class

End Class
