' Turns a tool strip text box into an entry field for a double with a fixed number of decimal
' places and a Minimum–Maximum range. Before each key press the text and selection are saved, and
' OnTextChanged rolls back to that snapshot when the new text is not an acceptable partial number.
' An edit is committed by Enter, by leaving or validating, by the Value setter, or by a timer tick
' after a typing pause. A commit parses, clamps and reformats the text, then raises ValueChanged
' once per editing round, tracked by isEditing.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design


Public Class ToolStripRiDouble
    Inherits ToolStripTextBox

    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Restarted on every text change while TimerEnabled, so a pause of Interval milliseconds (5000
    ''' by default) commits the pending edit through Timer1_Tick.
    ''' </summary>
    Friend WithEvents Timer1 As Timer
    Private components As IContainer
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As IContainer)
        ' Runs InitializeComponent before registering with the container, so the timer exists
        ' before anything can dispose this item.
        Me.New()
        Container.Add(Me)
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' From the finalizer the hosted text box is not touched (Mono's host would dispose it and
        ' lay out its tool strip, which fails once the display is gone).
        If disposing Then MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Timer1 = New Timer(components)
        Me.Timer1.Interval = 5000
    End Sub

    ''' <summary>
    ''' Set when focus arrives and cleared by the next key or mouse press, so the first click after
    ''' entering selects all the text instead of placing the caret.
    ''' </summary>
    Private isEntering As Boolean = False
    ''' <summary>
    ''' Set by every text change and cleared when ValueEnteringFinished raises ValueChanged, so that
    ''' event fires only if the text changed since the last commit.
    ''' </summary>
    Private isEditing As Boolean = False

    ''' <summary>
    ''' Snapshot that OnTextChanged rolls back to; taken in OnKeyDown and once in the constructor.
    ''' </summary>
    Private savedText As String
    Private savedSelStart As Integer
    Private savedSelLength As Integer

    Dim mMinimum As Double
    Public Property Minimum() As Double

        Get
            Return mMinimum
        End Get
        Set(ByVal value As Double)
            mMinimum = value
        End Set
    End Property
    ''' <summary>
    ''' Minimum defaults to 0, so negative input is clamped up to 0 unless Minimum is lowered.
    ''' </summary>
    Dim mMaximum As Double = Double.MaxValue
    Public Property Maximum() As Double
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Double)
            mMaximum = value
        End Set
    End Property

    Public Property Value() As Double
        Get
            ' Reading the value has a side effect: non-numeric text is replaced by a formatted
            ' zero before conversion.
            If Not IsNumeric(Me.Text) Then
                Me.Text = FormatNumber(0, Me.DecimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            End If
            Return CDbl(Me.Text)
        End Get
        Set(ByVal value As Double)
            ' Clamps and formats first, then commits, so ValueChanged is raised when this
            ' assignment changed the text or an edit was pending.
            Me.Text = FormatNumber(Me.ValidateValue(value), Me.DecimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            Me.ValueEnteringFinished()
        End Set
    End Property

    Dim mDecimalPlaces As Integer = 2
    Public Property DecimalPlaces() As Integer

        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            mDecimalPlaces = value
            ' Reformats the current text to the new precision, rounding rather than rolling back,
            ' e.g. going from 2 places to 0 turns "3.14" into "3".
            Me.Text = FormatNumber(Me.Text, value, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        End Set
    End Property

    Dim mTimerEnabled As Boolean = True
    Public Property TimerEnabled() As Boolean
        Get
            Return mTimerEnabled
        End Get
        Set(ByVal value As Boolean)
            mTimerEnabled = value
        End Set
    End Property


    Public Property TimerInterval() As Integer
        Get
            Return Timer1.Interval
        End Get
        Set(ByVal value As Integer)
            Timer1.Interval = value
        End Set
    End Property

    Protected Sub SaveTextInfo()
        savedText = Me.Text
        savedSelStart = Me.SelectionStart
        savedSelLength = Me.SelectionLength

    End Sub

    Protected Sub RestoreTextInfo()
        Me.Text = savedText
        Me.SelectionStart = savedSelStart
        Me.SelectionLength = savedSelLength
    End Sub

    ''' <summary>
    ''' The snapshot is taken before the base handler, so a character this key inserts can still be
    ''' undone in OnTextChanged.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        Me.isEntering = False

        SaveTextInfo()

        If (e.KeyCode = Keys.OemPeriod And DecimalPlaces = 0) Then
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Enter Then
            ValueEnteringFinished()
            ' Enter is consumed after committing, so it is not passed on to the text box as input.
            e.SuppressKeyPress = True
        End If

        MyBase.OnKeyDown(e)

    End Sub

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)
        ' Focus by keyboard ends here; isEntering lets a focusing mouse click keep this selection.
        Me.SelectAll()

        isEntering = True
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        If Me.isEntering Then
            Me.SelectAll()
            Me.isEntering = False
        End If
    End Sub
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)

        ' Accepts only text that can still grow into a valid number: empty, a lone sign or
        ' separator, or a number not above Maximum. Minimum is applied only at commit. With
        ' Maximum 100, typing a fourth digit into "100" restores "100".
        If (Me.Text = String.Empty) OrElse
            (Me.Text = "-") OrElse
            (Me.Text = "+") OrElse
            (Me.Text = My.Application.Culture.NumberFormat.NumberDecimalSeparator) OrElse
            (IsNumeric(Me.Text) AndAlso Not (Value > Me.Maximum)) Then
        Else
            RestoreTextInfo()

        End If
        ' Counts digits after the culture's decimal separator. With 2 places, "12.345" is
        ' rolled back where the separator is '.'.
        Dim separatorchar As Char = My.Application.Culture.NumberFormat.NumberDecimalSeparator

        If Me.Text.IndexOf(separatorchar) >= 0 Then
            If (Me.Text.Length - Me.Text.IndexOf(separatorchar) - 1) > Me.DecimalPlaces Then
                RestoreTextInfo()
            End If
        End If

        ' Disabling then enabling restarts the countdown, so the commit waits for a pause after
        ' the last change.
        If Me.mTimerEnabled Then
            Me.Timer1.Enabled = False
            Me.Timer1.Enabled = True
        End If
        Me.isEditing = True
        ' Raised for every change, including rollbacks and commit reformatting.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Text"))
        MyBase.OnTextChanged(e)
    End Sub

    Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Single commit path shared by Enter, Leave, Validating, the Value setter and the timer tick.
    ''' A repeated call after a commit normally raises nothing, because isEditing is already
    ''' cleared.
    ''' </summary>
    Private Sub ValueEnteringFinished()
        Me.Text = FormatNumber(Me.Validate(Me.Text), Me.DecimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If Me.isEditing Then
            RaiseEvent ValueChanged(Me, New EventArgs)
            Me.isEditing = False
            If Me.mTimerEnabled Then
                Me.Timer1.Enabled = False
            End If
        End If


    End Sub

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ValueEnteringFinished()
        MyBase.OnValidating(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ValueEnteringFinished()
        MyBase.OnLeave(e)
    End Sub

    ''' <summary>
    ''' Non-numeric text becomes 0 before clamping, e.g. "" with Minimum 5 yields 5.
    ''' </summary>
    Public Function Validate(ByVal text As String) As Double
        Dim dblValue As Double
        If Not IsNumeric(text) Then
            dblValue = 0.0R
        Else
            dblValue = CDbl(text)
        End If
        Return ValidateValue(dblValue)
    End Function
    Public Function ValidateValue(ByVal value As Double) As Double
        ' Limits are truncated to DecimalPlaces so the clamped value survives formatting: Maximum
        ' 9.999 with 2 places gives 9.99. With the default Double.MaxValue the product overflows
        ' to infinity, so no upper clamp takes effect.
        Dim max As Double = Math.Truncate(Me.Maximum * 10 ^ Me.DecimalPlaces) / 10 ^ Me.DecimalPlaces
        Dim min As Double = Math.Truncate(Me.Minimum * 10 ^ Me.DecimalPlaces) / 10 ^ Me.DecimalPlaces
        If value > max Then
            value = max
        End If
        If value < min Then
            value = min
        End If
        Return value
    End Function

    Public Sub New()
        InitializeComponent()
        ' Starts at a formatted zero and takes a snapshot, so the first rollback has a target.
        Me.Text = FormatNumber(0, Me.DecimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Me.TextBoxTextAlign = HorizontalAlignment.Right
        Me.Size = New System.Drawing.Size(50, 25)
        SaveTextInfo()
    End Sub

    ''' <summary>
    ''' Shadowed and hidden from the designer and editor; reads return the default value, and writes
    ''' are ignored.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Shadows Property CharacterCasing As System.Windows.Forms.CharacterCasing
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Windows.Forms.CharacterCasing)

        End Set
    End Property


    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Shadows Property Lines As String()
        Get
            Return Nothing
        End Get
        Set(value As String())

        End Set
    End Property

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Commits after the typing pause; ValueEnteringFinished also stops the timer.
        ValueEnteringFinished()
    End Sub
End Class
