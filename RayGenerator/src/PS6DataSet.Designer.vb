Option Strict Off
Option Explicit On

'''<summary>
'''Typed DataSet of the RS6 source-model database (My.Settings.PS6ConnectionString).
'''Its table adapters are in PS6DataSetTableAdapters; Data\PS6DataSet.sql holds the schema.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("PS6DataSet")>  _
Partial Public Class PS6DataSet
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.DataSetName = "PS6DataSet"
        Me.Tables.Add(New SourceAlignmentImageDataTable())
        Me.Tables.Add(New SourceFilterDataTable())
        Me.Tables.Add(New SourceImageDataTable())
        Me.Tables.Add(New SystemDataTable())
    End Sub

    '''<summary>
    '''The SourceAlignmentImage table.
    '''</summary>
    Partial Public Class SourceAlignmentImageDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("SourceAlignmentImage")
            Me.Columns.Add("SourceAlignmentImageID", GetType(Integer))
            Me.Columns.Add("Xoffset", GetType(Single))
            Me.Columns.Add("Yoffset", GetType(Single))
            Me.Columns.Add("ImageType", GetType(Integer))
            Me.Columns.Add("ImageLevel", GetType(Integer))
            Me.Columns.Add("SourceID", GetType(Integer))
            Me.Columns.Add("CountIndex", GetType(Integer))
            Me.Columns.Add("Rotation", GetType(Single))
            Me.Columns.Add("Translation", GetType(Double))
            Me.Columns.Add("TimeIndex", GetType(Integer))
            Me.Columns.Add("Dataset", GetType(String))
            Me.Columns.Add("Image", GetType(Byte()))
            Me.Columns.Add("Date", GetType(Date))
        End Sub
    End Class

    '''<summary>
    '''The SourceFilter table.
    '''</summary>
    Partial Public Class SourceFilterDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("SourceFilter")
            Me.Columns.Add("SourceFilterID", GetType(Integer))
            Me.Columns.Add("FilterIndex", GetType(Short))
            Me.Columns.Add("Active", GetType(Byte))
            Me.Columns.Add("SourceID", GetType(Integer))
            Me.Columns.Add("Name", GetType(String))
            Me.Columns.Add("X", GetType(Single))
            Me.Columns.Add("Y", GetType(Single))
            Me.Columns.Add("Time", GetType(Date))
        End Sub
    End Class

    '''<summary>
    '''The SourceImage table. Its columns are not recorded in the source; Fill adds them from the
    '''database.
    '''</summary>
    Partial Public Class SourceImageDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("SourceImage")
        End Sub
    End Class

    '''<summary>
    '''The System table. Its columns are not recorded in the source; Fill adds them from the
    '''database.
    '''</summary>
    Partial Public Class SystemDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("System")
        End Sub
    End Class

End Class
