Imports System.Windows.Forms
Imports System.ComponentModel


Namespace UserControls

  Public Class DragDropManager

    Private m_parent As Form

    ''' <summary>
    ''' parentform must not be Nothing. AllowDrop is switched on here so that DragEnter and DragDrop
    ''' get raised.
    ''' </summary>
    Public Sub New(ByVal parentform As Form)
      m_parent = parentform
      m_parent.AllowDrop = True
      AddHandler m_parent.DragEnter, AddressOf Me.OnDragEnter
      AddHandler m_parent.DragDrop, AddressOf Me.OnDragDrop
    End Sub

    ''' <summary>
    ''' The delegate that is used to report a file.
    ''' </summary>
    ''' <param name="filepath">The full path to the file this event is about
    ''' </param>
    Public Delegate Sub DelegateOpenFiles(ByVal filepath As String)
    Private m_DelegateOpenFiles As DelegateOpenFiles


'''<summary>
'''Set a reference back to the parent form, so this object can be 
'''notified of events.
'''</summary>
    Private WriteOnly Property Parent() As Form
      Set(value As Form)
        ' Each assignment adds another pair of handlers; handlers on an earlier form are not
        ' removed.
        m_parent = value
        m_parent.AllowDrop = True
        AddHandler m_parent.DragEnter, AddressOf Me.OnDragEnter
        AddHandler m_parent.DragDrop, AddressOf Me.OnDragDrop
      End Set
    End Property

    Private Sub OnDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
      ' Effect 0 is DragDropEffects.None, which refuses the drop, so DragDrop fires only for file
      ' drops.
      If e.Data.GetDataPresent(DataFormats.FileDrop) Then
        e.Effect = DragDropEffects.Copy
      Else
        e.Effect = 0
      End If
    End Sub

    Private Sub OnDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

      ' Extract the data from the DataObject-Container into a string list
      Dim FileList As String() = e.Data.GetData(DataFormats.FileDrop)

    End Sub

  End Class
End Namespace
