''' <summary>
''' Adds nothing to ToolStripProfessionalRenderer. Inside SybeRio, this name hides the Windows
''' Forms ToolStripRenderer.
''' </summary>
Public Class ToolStripRenderer
  Inherits ToolStripProfessionalRenderer

  Public Sub New()


  End Sub

End Class
