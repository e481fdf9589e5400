Namespace MeasurementDataSetTableAdapters

    '''<summary>
    '''Adapter of the Version table of the RS8 source-model database (SourceModelClass.gVersionTA).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true)>  _
    Public Class VersionTableAdapter
        Inherits Global.System.ComponentModel.Component
    End Class

End Namespace
