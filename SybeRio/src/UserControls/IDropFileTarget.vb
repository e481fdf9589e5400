' Lets an object take a set of dropped files, given as an untyped Array.
Imports System.Windows.Forms

Namespace UserControls
Public Interface IDropFileTarget
    Sub HandleFilesDropped(ByVal files As Array)
End Interface
End Namespace
