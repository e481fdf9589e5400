Namespace PS6DataSetTableAdapters

    '''<summary>
    '''Adapter of the Source table of the RS6 source-model database (SourceModelClass.gRS6SourceTA).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true)>  _
    Public Class SourceTableAdapter
        Inherits Global.System.ComponentModel.Component
    End Class

End Namespace
