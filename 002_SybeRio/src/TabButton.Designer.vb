<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabButton
    Inherits System.Windows.Forms.ToolStripItem

    'NOTE: The following procedure is required by the component designer
    'It can be modified using the component designer.  Do not modify it
    'using the code editor.

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        '
        'In a real world app, an instance would be added to this container, the 
        'Button class being derived from a WinControl, not a ToolStripItem.  This 
        'means that, since we don't have its benefit, we have to provide our own 
        'means for adding the instance to the container.
        '
        container.Add(Me)
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the component designer
    'It can be modified using the component designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub
End Class
