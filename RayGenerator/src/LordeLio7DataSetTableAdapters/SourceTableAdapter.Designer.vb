Namespace LordeLio7DataSetTableAdapters

    '''<summary>
    '''Adapter of the Source table of the RS7 source-model database (SourceModelClass.gRS7SourceTA).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true)>  _
    Public Class SourceTableAdapter
        Inherits Global.System.ComponentModel.Component
    End Class

End Namespace
