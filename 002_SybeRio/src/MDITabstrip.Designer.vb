Partial Class MDITabstrip
  Inherits System.Windows.Forms.ToolStrip

  Private components As System.ComponentModel.IContainer


  <System.Diagnostics.DebuggerNonUserCode()> _
      Public Sub New(ByVal container As System.ComponentModel.IContainer)
    MyClass.New()

    'Required for Windows.Forms Class Composition Designer support
    If (container IsNot Nothing) Then
      container.Add(Me)
    End If

  End Sub

  'MDITabstrip overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    '
    'MDITabstrip
    '
    Me.Location = New System.Drawing.Point(0, 0)
    Me.Size = New System.Drawing.Size(310, 200)

  End Sub

End Class
