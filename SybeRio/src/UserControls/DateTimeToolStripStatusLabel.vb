Imports System.Threading.Timer
Imports System.Threading

Imports SybeRio.UserControls

Namespace UserControls
<ToolboxBitmap(GetType(ToolStripStatusLabel))> _
Public Class DateTimeToolStripStatusLabel
  Inherits ToolStripStatusLabel

  ''' <summary>
  ''' System.Threading.Timer calls back on a thread-pool thread, not the UI thread.
  ''' </summary>
  Private mTimer As System.Threading.Timer

  Sub New()
    Me.Text = GetLocalDateTimeString(DefaultDateTimeFormat, Now, Nothing)
    ' Due time 0 runs the first tick at once. &H1F4 is 500 ms, so the text updates twice a second.
    mTimer = New System.Threading.Timer(AddressOf Timer_Tick, Nothing, 0, &H1F4)
  End Sub

#Region "Clean up and dispose"
  ''' <summary>
  ''' We do this to clean up, release resources.
  ''' </summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not mTimer Is Nothing Then
        mTimer.Dispose()
        mTimer = Nothing
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
#End Region

  ''' <summary>
  ''' The format the label shows: the culture's short date and long time, e.g. "5/3/2024 2:07:09 PM".
  ''' </summary>
  Private Const DefaultDateTimeFormat As String = "G"

  ''' <summary>
  ''' Time as local time in the given format; a Provider of Nothing formats with the current culture.
  ''' </summary>
  Private Shared Function GetLocalDateTimeString(ByVal Format As String, ByVal Time As DateTime, ByVal Provider As IFormatProvider) As String
    Return Time.ToLocalTime().ToString(Format, Provider)
  End Function

  ''' <summary>
  ''' The timer has expired.
  ''' </summary>
  Private Sub Timer_Tick(ByVal state As Object)
    Dim owner As ToolStrip = Me.Owner
    If owner Is Nothing OrElse Not owner.IsHandleCreated OrElse owner.IsDisposed Then Return
    Try
      owner.BeginInvoke(New MethodInvoker(AddressOf UpdateText))
    Catch ex As InvalidOperationException
      ' The owner's handle went away between the check and the call.
    End Try
  End Sub

  ''' <summary>
  ''' Updates the text; runs on the UI thread.
  ''' </summary>
  Private Sub UpdateText()
    Me.Text = GetLocalDateTimeString(DefaultDateTimeFormat, Now, Nothing)
  End Sub

End Class
End Namespace
