Option Strict Off
Option Explicit On

'''<summary>
'''Typed DataSet of the RS7 source-model database.
'''Its table adapters are in LordeLio7DataSetTableAdapters; Data\LordeLio7DataSet.sql holds the schema.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("LordeLio7DataSet")>  _
Partial Public Class LordeLio7DataSet
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.DataSetName = "LordeLio7DataSet"
        Me.Tables.Add(New ImageDataTable())
        Me.Tables.Add(New ImageStatsDataTable())
        Me.Tables.Add(New MeasurementDataTable())
        Me.Tables.Add(New RadarImageDataTable())
        Me.Tables.Add(New SystemKeyDataTable())
    End Sub

    '''<summary>
    '''The ImageData table.
    '''</summary>
    Partial Public Class ImageDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("ImageData")
            Me.Columns.Add("ImageID", GetType(Integer))
            Me.Columns.Add("IntegrationMS", GetType(Short))
            Me.Columns.Add("Averages", GetType(Integer))
            Me.Columns.Add("GainFactor", GetType(Integer))
            Me.Columns.Add("MeasurementID", GetType(Integer))
            Me.Columns.Add("Image", GetType(Byte()))
            Me.Columns.Add("F", GetType(Double))
            Me.Columns.Add("ImageTimeStamp", GetType(Date))
        End Sub
    End Class

    '''<summary>
    '''The ImageStats table.
    '''</summary>
    Partial Public Class ImageStatsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("ImageStats")
            Me.Columns.Add("ImageID", GetType(Integer))
            Me.Columns.Add("IntegrationMS", GetType(Short))
            Me.Columns.Add("F", GetType(Double))
            Me.Columns.Add("GainFactor", GetType(Integer))
            Me.Columns.Add("Averages", GetType(Integer))
            Me.Columns.Add("MeasurementID", GetType(Integer))
            Me.Columns.Add("ImageTimeStamp", GetType(Date))
        End Sub
    End Class

    '''<summary>
    '''The Measurement table. Columns of type Object hold values whose type is not recorded in the
    '''source.
    '''</summary>
    Partial Public Class MeasurementDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("Measurement")
            Me.Columns.Add("MeasurementID", GetType(Object))
            Me.Columns.Add("MeasurementOrigID", GetType(Object))
            Me.Columns.Add("TypeID", GetType(Object))
            Me.Columns.Add("IsUserDefined", GetType(Object))
            Me.Columns.Add("ServerOrigID", GetType(Object))
            Me.Columns.Add("SensorID", GetType(Object))
            Me.Columns.Add("Freq", GetType(Object))
            Me.Columns.Add("Pulse", GetType(Object))
            Me.Columns.Add("StartRange", GetType(Object))
            Me.Columns.Add("StopRange", GetType(Object))
            Me.Columns.Add("NumAverages", GetType(Object))
            Me.Columns.Add("NumFFTPts", GetType(Object))
            Me.Columns.Add("IntegrationBW", GetType(Object))
            Me.Columns.Add("NDFilter", GetType(Object))
            Me.Columns.Add("UserAtten", GetType(Object))
            Me.Columns.Add("Threshold", GetType(Object))
            Me.Columns.Add("SpecThreshold", GetType(Object))
            Me.Columns.Add("BNThreshold", GetType(Object))
            Me.Columns.Add("LL1", GetType(Object))
            Me.Columns.Add("LL2", GetType(Object))
            Me.Columns.Add("LL3", GetType(Object))
            Me.Columns.Add("LL4", GetType(Object))
            Me.Columns.Add("UL1", GetType(Object))
            Me.Columns.Add("UL2", GetType(Object))
            Me.Columns.Add("UL3", GetType(Object))
            Me.Columns.Add("UL4", GetType(Object))
            Me.Columns.Add("LimitUL", GetType(Object))
            Me.Columns.Add("LimitBL", GetType(Object))
            Me.Columns.Add("LimitMax", GetType(Object))
            Me.Columns.Add("LimitBN", GetType(Object))
            Me.Columns.Add("MeasurementName", GetType(Object))
            Me.Columns.Add("InsertDateTime", GetType(Object))
            Me.Columns.Add("InsertUser", GetType(Object))
            Me.Columns.Add("ChangeDateTime", GetType(Object))
            Me.Columns.Add("IsNoTouchData", GetType(Object))
            Me.Columns.Add("ImagingIntervalCntrl", GetType(Object))
            Me.Columns.Add("ScanSpeedPreset", GetType(Object))
            Me.Columns.Add("ScanSpeedDistance", GetType(Object))
            Me.Columns.Add("ImagingThreshold", GetType(Object))
            Me.Columns.Add("TP6_ImgScanSpeedPreset", GetType(Object))
            Me.Columns.Add("TP6_ImgScanSpeedIn", GetType(Object))
            Me.Columns.Add("TP6_Dist2Hands_In", GetType(Object))
            Me.Columns.Add("TP6_ImgScanSpeedMin", GetType(Object))
            Me.Columns.Add("TP6_ImgScanSpeedMax", GetType(Object))
            Me.Columns.Add("TP6_ImgScanSpeedInterval", GetType(Object))
            Me.Columns.Add("TP6_CutOffDist_In", GetType(Object))
            Me.Columns.Add("TP6_MaxImagingDepth_In", GetType(Object))
            Me.Columns.Add("TP6_ImageDistPerLine_In", GetType(Object))
            Me.Columns.Add("TP6_Frequency", GetType(Object))
            Me.Columns.Add("TP6_ImgAppsConfigID", GetType(Object))
            Me.Columns.Add("alt_spec_password_no", GetType(Object))
        End Sub
    End Class

    '''<summary>
    '''The RadarImage table.
    '''</summary>
    Partial Public Class RadarImageDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("RadarImage")
            Me.Columns.Add("ImageNbr", GetType(Integer))
            Me.Columns.Add("MeasurementID", GetType(Short))
            Me.Columns.Add("RadarNbr", GetType(Integer))
            Me.Columns.Add("ChannelNbr", GetType(Integer))
            Me.Columns.Add("StartIndex", GetType(Integer))
            Me.Columns.Add("EndIndex", GetType(Integer))
            Me.Columns.Add("StartRange", GetType(Integer))
            Me.Columns.Add("StopRange", GetType(Integer))
            Me.Columns.Add("Image", GetType(Byte()))
            Me.Columns.Add("ThresholdIndex", GetType(Integer))
            Me.Columns.Add("SpecPeakIndex", GetType(Integer))
            Me.Columns.Add("TrendPeakIndex", GetType(Integer))
            Me.Columns.Add("Signature", GetType(Byte()))
            Me.Columns.Add("ImageDateTime", GetType(Date))
        End Sub
    End Class

    '''<summary>
    '''The SystemKey table.
    '''</summary>
    Partial Public Class SystemKeyDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("SystemKey")
            Dim columnEncodingType As Global.System.Data.DataColumn = Me.Columns.Add("EncodingType", GetType(Integer))
            Me.Columns.Add("Seed", GetType(Byte()))
            Me.PrimaryKey = New Global.System.Data.DataColumn() {columnEncodingType}
        End Sub
    End Class

End Class
