' Stand-in for the host program's help window (FormEx), written for this project: it opens the
' topic in the product's help file (<product>.chm beside the program) with Windows Forms help.

''' <summary>
''' Shows a topic of the product's help.
''' </summary>
Public Class FormEx

    Private ReadOnly mHelpFile As String

    Public Sub New(ByVal ProductName As String)
        mHelpFile = IO.Path.Combine(Application.StartupPath, ProductName & ".chm")
    End Sub

    ''' <summary>
    ''' Opens the help at Url (a topic or an anchor of the help's start page) in front of the window
    ''' Owner.
    ''' </summary>
    Public Sub FromURL(ByVal Url As String, ByVal Owner As IntPtr)
        Dim parent As Control = Control.FromHandle(Owner)
        Help.ShowHelp(parent, mHelpFile, HelpNavigator.Topic, Url)
    End Sub

End Class
