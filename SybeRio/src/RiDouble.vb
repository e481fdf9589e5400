' Turns a TextBox into a numeric entry field that keeps its text a formatted number within Minimum
' and Maximum and with at most DecimalPlaces decimals. Each keystroke first saves the text and
' caret in OnKeyDown, and OnTextChanged either restores that snapshot or greys the text when the
' edit is not acceptable. A value is committed through ValueEnteringFinished on Enter, on
' validation, on a Timer1 tick, or when Value changes the number. Committing clamps and reformats
' the text, and raises ValueChanged only if the text changed since the last commit. The isEditing
' flag is shared by these paths, and PropertyChanged fires on every text change.
Imports System.ComponentModel

Public Class RiDouble
    Inherits System.Windows.Forms.TextBox
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' True from focus entry until the first mouse click or key press, so that click keeps the
    ''' whole text selected.
    ''' </summary>
    Private isEntering As Boolean
    ''' <summary>
    ''' Set by any text change, including programmatic ones, and cleared by ValueEnteringFinished.
    ''' It decides whether a commit raises ValueChanged.
    ''' </summary>
    Private isEditing As Boolean

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Snapshot of the text and selection taken before each key is processed; RestoreTextInfo rolls
    ''' back to it when an edit is rejected.
    ''' </summary>
    Private savedText As String
    Private savedSelStart As Integer
    Private savedSelLength As Integer
    Public Event PropertyChanged( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.PropertyChangedEventArgs _
    ) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Defaults to 0. Clamping rounds this bound toward zero at DecimalPlaces, so with 2 places,
    ''' -1.239 acts as -1.23.
    ''' </summary>
    Private mMinimum As Double
    Public Property Minimum() As Double
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Double)
            mMinimum = value
        End Set
    End Property
    ''' <summary>
    ''' With the default of Double.MaxValue, ValidateValue's scaling by 10^DecimalPlaces overflows
    ''' to infinity, so no upper clamp takes effect.
    ''' </summary>
    Private mMaximum As Double = Double.MaxValue
    Public Property Maximum() As Double
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Double)
            mMaximum = value
        End Set
    End Property
    Public Overloads Property Value() As Double
        Get
            ' A non-numeric text is replaced by a formatted zero before conversion, so reading
            ' Value can itself change Text and fire OnTextChanged.
            If Not IsNumeric(Text) Then
                Text = FormatNumber(0, DecimalPlaces)
            End If
            Return CDbl(Text)
        End Get
        Set(ByVal Value As Double)
            Dim NewValue As Double

            Try
                Dim oldTextValue As String = Text
                ' Non-numeric old text counts as 0 for the change comparison below.
                If Not IsNumeric(oldTextValue) Then
                    oldTextValue = "0"
                End If

                Dim oldValue As Double = CDbl(oldTextValue)
                If NoCommaSeparators Then
                    ' TriState.False turns off digit grouping, so 1234.5 with 2 places becomes
                    ' "1234.50" rather than "1,234.50".
                    Text = FormatNumber(ValidateValue(Value), DecimalPlaces, , , TriState.False)
                Else
                    Text = FormatNumber(ValidateValue(Value), DecimalPlaces)
                End If

                ' The comparison uses the reformatted value, so 1.234 set over "1.23" with 2
                ' places counts as unchanged and triggers no commit.
                NewValue = CDbl(Text)
                ' Assigning Text above already set isEditing through OnTextChanged, so the commit
                ' here also raises ValueChanged. Any exception in the setter is swallowed and
                ' leaves the text as it was at that point.
                If oldValue <> NewValue AndAlso Not Me.Parent Is Nothing _
                   AndAlso Me.Parent.Created Then  'stops exception when designer open
                    ValueEnteringFinished()
                End If
            Catch ex As Exception

            End Try

        End Set
    End Property

    ''' <summary>
    ''' Same zero fallback as Value, converted to Single.
    ''' </summary>
    Public ReadOnly Property SingleValue() As Single
        Get
            If Not IsNumeric(Text) Then
                Text = FormatNumber(0, DecimalPlaces)
            End If
            Return CSng(Text)
        End Get
    End Property


    Private mDecimalPlaces As Integer = 2
    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            ' The current text is reformatted to the new precision at once, so "1.5" becomes
            ' "1.500" when DecimalPlaces is set to 3. Non-numeric text is left alone.
            mDecimalPlaces = value
            If IsNumeric(Text) Then
                If NoCommaSeparators Then
                    Text = FormatNumber(Text, value, , , TriState.False)
                Else
                    Text = FormatNumber(Text, value)
                End If
            End If
        End Set
    End Property

    Private mTimerEnabled As Boolean = False
    Public Property TimerEnabled() As Boolean
        Get
            Return mTimerEnabled
        End Get
        Set(ByVal value As Boolean)
            mTimerEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Delay after the last text change before Timer1_Tick commits the value, used only when
    ''' TimerEnabled is True.
    ''' </summary>
    Public Property TimerInterval() As Integer
        Get
            Return Timer1.Interval
        End Get
        Set(ByVal value As Integer)
            Timer1.Interval = value
        End Set
    End Property
    Private mNoCommaSeparators As Boolean = False
    Public Property NoCommaSeparators() As Boolean
        Get
            Return mNoCommaSeparators
        End Get
        Set(ByVal value As Boolean)
            mNoCommaSeparators = value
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
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Any key ends the select-all-on-first-click state.
        isEntering = False        'reset so first click on controll will highlight everything
        ' Snapshot taken before the base class applies the key, so OnTextChanged can restore the
        ' text and caret as they were before this keystroke.
        SaveTextInfo()

        ' With no decimals allowed, the main keyboard period key is swallowed before it reaches
        ' the text.
        If e.KeyCode = Keys.OemPeriod And DecimalPlaces = 0 Then
            e.SuppressKeyPress = True
        End If
        ' Enter commits the value immediately and is kept out of the text box.
        If e.KeyCode = Keys.Return Then
            ValueEnteringFinished()
            e.SuppressKeyPress = True
        End If
        MyBase.OnKeyDown(e)

    End Sub
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        ' Focusing the box selects its whole contents, and isEntering lets the first mouse click
        ' keep that selection instead of placing the caret.
        MyBase.SelectAll()
        isEntering = True
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If isEntering Then
            MyBase.SelectAll()
            isEntering = False
        End If
    End Sub

    ''' <summary>
    ''' Runs after every change to Text, whether typed or set in code, and is where rejected edits
    ''' are rolled back.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        Dim isValueInvalid As Boolean = False


        'Make sure it's a valid double (OR between -,+ or ,)
        If Text <> String.Empty AndAlso Text <> "-" AndAlso Text <> "+" _
           AndAlso Text <> My.Application.Culture.NumberFormat.NumberDecimalSeparator _
           AndAlso Text <> "-" & My.Application.Culture.NumberFormat.NumberDecimalSeparator Then


            ' IsNumeric is checked first, so the Value getter never rewrites non-numeric text
            ' here.
            ' Non-negative values below Minimum may still be partial input, so they pass here and
            ' the commit clamps them.
            If Not IsNumeric(Text) OrElse Value > Maximum OrElse _
                    (Value < Minimum AndAlso Value < 0) Then
                ' Rather than rejecting the edit, AllowInvalidValues keeps the text and only marks
                ' it grey further below.
                If mAllowInvalidValues Then
                    isValueInvalid = True
                Else
                    RestoreTextInfo()
                End If

            End If

        End If
        ' Counts digits after the culture's decimal separator. With "." as separator and 2 places,
        ' "1.234" gives 5 - 1 - 1 = 3 > 2, so the third decimal is undone.
        If Text.IndexOf(My.Application.Culture.NumberFormat.NumberDecimalSeparator) >= 0 Then
            If Text.Length - Text.IndexOf(My.Application.Culture.NumberFormat.NumberDecimalSeparator) - 1 > DecimalPlaces Then
                If mAllowInvalidValues Then
                    isValueInvalid = True
                Else
                    RestoreTextInfo()
                End If

            End If
        End If

        If mAllowInvalidValues Then
            If isValueInvalid Then
                ForeColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.GrayText)
            Else
                ForeColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.WindowText)
            End If

        End If

        ' Any change, including a restore, marks the field as edited so the next commit raises
        ' ValueChanged.
        isEditing = True

        If mTimerEnabled Then
            ' Switching the timer off and on restarts its interval, so the tick comes
            ' TimerInterval after the last change, not the first.
            Timer1.Enabled = False
            Timer1.Enabled = True
        End If

        ' Bindings use OnPropertyChanged mode (set in the constructor), so this notification
        ' pushes each change to the data source.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Text"))
        MyBase.OnTextChanged(e)
    End Sub
    ''' <summary>
    ''' Commit step: parses and clamps the text through Validate, writes it back formatted, and
    ''' raises ValueChanged only if an edit happened since the last commit. Writing Text here sets
    ''' isEditing again through OnTextChanged, which is why the flag is cleared after
    ''' OnValueChanged.
    ''' </summary>
    Private Sub ValueEnteringFinished()
        If NoCommaSeparators Then
            Text = FormatNumber(Validate(Text), DecimalPlaces, , , TriState.False)
        Else
            Text = FormatNumber(Validate(Text), DecimalPlaces)
        End If
        If isEditing Then
            OnValueChanged(New EventArgs)
            isEditing = False
            If mTimerEnabled Then
                Timer1.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaving the control commits its value before validation handlers run.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ValueEnteringFinished()
        MyBase.OnValidating(e)
    End Sub

    Private mAllowInvalidValues As Boolean = False
    Public Property AllowInvalidValues() As Boolean
        Get
            Return mAllowInvalidValues
        End Get
        Set(ByVal value As Boolean)
            mAllowInvalidValues = value
        End Set
    End Property

    ''' <summary>
    ''' Non-numeric text, including empty or a lone "-", becomes 0 and is then clamped. With Minimum
    ''' 5 it becomes 5.
    ''' </summary>
    Public Function Validate(ByVal text As String) As Double

        Dim newValue As Double
        If Not IsNumeric(text) Then
            newValue = 0
        Else
            newValue = CDbl(text)
        End If

        Return ValidateValue(newValue)

    End Function

    ''' <summary>
    ''' Clamps to the bounds after cutting them toward zero at DecimalPlaces. With Maximum 12.345
    ''' and 2 places, 1234.5 truncates to 1234, giving 12.34, so 12.345 is clamped to 12.34. With
    ''' AllowInvalidValues the value is returned unchanged and only the colour shows it is out of
    ''' range.
    ''' </summary>
    Private Function ValidateValue(ByVal Value As Double) As Double

        Dim isValueInvalid As Boolean = False

        'Round it to decimal places
        Dim maxDouble As Double = Maximum * (Math.Pow(10, DecimalPlaces))
        maxDouble = Math.Truncate(maxDouble) / Math.Pow(10, DecimalPlaces)

        Dim minDouble As Double = Minimum * (Math.Pow(10, DecimalPlaces))
        minDouble = Math.Truncate(minDouble) / Math.Pow(10, DecimalPlaces)

        If Value > maxDouble Then
            If mAllowInvalidValues Then
                isValueInvalid = True
            Else
                Value = maxDouble
            End If
        End If

        If Value < minDouble Then
            If mAllowInvalidValues Then
                isValueInvalid = True
            Else
                Value = minDouble

            End If
        End If

        If mAllowInvalidValues Then
            If isValueInvalid Then
                ForeColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.GrayText)
            Else
                ForeColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.WindowText)
            End If
        End If

        Return Value
    End Function


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        isEntering = False
        isEditing = False
        ' Starts as a formatted zero with the default 2 places ("0.00" where the culture uses a
        ' point) and saves it as the first snapshot, so a rejected first keystroke has something
        ' to restore.
        Text = FormatNumber(0, DecimalPlaces)
        TextAlign = HorizontalAlignment.Right
        SaveTextInfo()

        ' Makes bound data sources update on PropertyChanged instead of on validation.
        DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
    End Sub

    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Overridable Sub OnValueChanged(ByVal e As System.EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

    ''' <summary>
    ''' These multi-line and text-box-specific members are hidden from the designer and
    ''' IntelliSense. Their getters return the type's default and their setters discard the value.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property CharacterCasing() As System.Windows.Forms.CharacterCasing
        Get
        End Get
        Set(ByVal Value As System.Windows.Forms.CharacterCasing)
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property Lines() As String()
        Get
        End Get
        Set(ByVal value As String())
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property Multiline() As Boolean
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property PasswordChar() As String
        Get
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property ScrollBars() As System.Windows.Forms.ScrollBars
        Get
            ' Reports no scroll bars, since the shadowed setter never applies one.
            Return System.Windows.Forms.ScrollBars.None
        End Get
        Set(ByVal Value As System.Windows.Forms.ScrollBars)
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property UseSystemPasswordChar() As Boolean
        Get
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property WordWrap() As Boolean
        Get
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Commits the value after typing pauses when TimerEnabled is True. ValueEnteringFinished
    ''' switches the timer off once it has raised ValueChanged.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ValueEnteringFinished()

    End Sub
End Class
