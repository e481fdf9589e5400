Imports System.ComponentModel

''' <summary>
''' Text box that holds a Double. Typed text is rounded to DecimalPlaces, clamped to
''' Minimum..Maximum and written back. ValueChanged fires on every text change, and once more when
''' typing ends by timer, Enter or validation.
''' </summary>
Public Class RiDouble
    Inherits TextBox
    Implements INotifyPropertyChanged

#Region " References "
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region " Events "
    Public Event ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
#End Region
#End Region

#Region " Attributes "

    Private isEntering As Boolean
    Private isEditing As Boolean
    Private savedText As String
    Private savedSelStart As Integer
    Private savedSelLength As Integer
    ''' <summary>
    ''' Minimum and Maximum both start at 0, so until they are set every parsed number clamps to 0.
    ''' </summary>
    Private mMinimum As Double
    Private mMaximum As Double
    Private mDecimalPlaces As Integer
    Private mTimerEnabled As Boolean
    Private mNoCommaSeparators As Boolean
    Private mAllowInvalidValues As Boolean

#End Region

#Region " Properties "

    Public Property Minimum() As Double
        Get
            Return mMinimum
        End Get
        Set(ByVal Value As Double)
            mMinimum = Value
        End Set
    End Property

    Public Property Maximum() As Double
        Get
            Return mMaximum
        End Get
        Set(ByVal Value As Double)
            mMaximum = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns or sets the value the number for this control.
    ''' </summary>
    ''' <value>Number</value>
    ''' <returns>Number</returns>
    ''' <remarks>This value is returned from the back-end textbox, so it will always
    ''' be accurate to how this control is displayed.</remarks>
    Public Property Value() As Double
        Get
            ' Re-parsed from the text on every read, so reading Value runs Validate and clears
            ' AllowInvalidValues.
            Return Validate(MyBase.Text)
        End Get
        Set(ByVal Value As Double)
            ' Each set raises TextChanged, and so ValueChanged, twice: once for the cleared text
            ' and once for the new one.
            MyBase.Text = Nothing 'ensures text will get set, even if it has the same value as is not set
            MyBase.Text = CStr(Value) 'this will call OnTextChanged which will call validate.
        End Set
    End Property

    ''' <summary>
    ''' CSng narrows to single precision after a second round and clamp.
    ''' </summary>
    Public ReadOnly Property SingleValue() As Single
        Get
            Return CSng(ValidateValue(CDbl(Value)))
        End Get
    End Property

    ''' <summary>
    ''' Returns or sets the number of decimal places allowed after the decimal point.
    ''' </summary>
    ''' <value>Number</value>
    ''' <returns>Number</returns>
    ''' <remarks></remarks>
    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            mDecimalPlaces = Value
        End Set
    End Property
    ''' <summary>
    ''' The timer is used when the user types in the textbox, this allows for
    ''' a minor delay that causes the text to be validated, and the valuechanged
    ''' event to fire in a timely manner.  However, if you need the control to
    ''' behave in a synchronous fashion (valuechanged always fires), then just
    ''' disable the timer, and the control works like a classic control.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property TimerEnabled() As Boolean
        Get
            Return mTimerEnabled
        End Get
        Set(ByVal Value As Boolean)
            mTimerEnabled = Value
            ' The designer starts Timer1 enabled at 500 ms while this flag starts False, so one
            ' tick follows construction; afterwards the timer runs only while TimerEnabled is
            ' True.
            Timer1.Enabled = Value
        End Set
    End Property

    Public Property TimerInterval() As Integer
        Get
            Return Timer1.Interval
        End Get
        Set(ByVal Value As Integer)
            ' Milliseconds; Timer throws ArgumentOutOfRangeException for values below 1.
            Timer1.Interval = Value
        End Set
    End Property

    ''' <summary>
    ''' If specified, than text will be entered in the textbox without formatting,
    ''' Default is False (formatted).
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NoCommaSeparators() As Boolean
        Get
            Return mNoCommaSeparators
        End Get
        Set(ByVal Value As Boolean)
            ' When True, typed text is left as entered; Value still validates it on every read.
            mNoCommaSeparators = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Saves the current text dimention info (cursor position, length of select text)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SaveTextInfo()

        savedText = Me.Text
        savedSelStart = Me.SelectionStart
        savedSelLength = Me.SelectionLength

    End Sub
    ''' <summary>
    ''' Restores the text dimension info (cursor pos, length of select text) from save
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub RestoreTextInfo()

        If savedText <> Me.Text Then
            'the lengths have changed, so the cursor position and length of
            'selected text has to be computed somehow...

            'a quick hack would be to add the difference to the start
            'difference to the sellength if there is a sellength, or append it to the selstart if its zero
            If savedSelLength = 0 Then
                savedSelStart += Me.Text.Length - savedText.Length
            Else
                savedSelLength += Me.Text.Length - savedText.Length
            End If
        End If

        Me.SelectionStart = Math.Max(0, savedSelStart)
        Me.SelectionLength = savedSelLength

    End Sub
    ''' <summary>
    ''' Enter commits at once; the first other key opens a typing session and starts the delay when
    ''' TimerEnabled is set.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            'user pressed the enter key, begin the ending process
            Timer1.Enabled = False
            ValueEnteringFinished()
            isEntering = False
        ElseIf Not isEntering Then
            'user has entered a non-enter key without previously entering a key
            isEntering = True
            Timer1.Enabled = TimerEnabled
        End If

        MyBase.OnKeyDown(e)

    End Sub

    ''' <summary>
    ''' Focus only resets the session flag; a new session starts on the next key.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)

        MyBase.OnEnter(e)

        'begin the editing process (on the control)
        isEditing = True
        isEntering = False

    End Sub

    ''' <summary>
    ''' A click cancels the pending delayed commit but keeps isEntering, so leaving the control
    ''' still commits.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseDown(e)

        Timer1.Enabled = False
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        Static updating As Boolean

        ' Blocks the re-entry caused by MyBase.Text below; the nested call exits before
        ' MyBase.OnTextChanged, so TextChanged is raised once per outer change.
        If updating Then Exit Sub
        updating = True
        If Not mNoCommaSeparators Then
            SaveTextInfo()

            Dim d As Double
            d = Validate(Me.Text)
            'd should allways return the same value as Value (exc. rounding)

            ' Text that is no number even with a digit added becomes d, and a number is written back
            ' only when rounding or clamping changes it, so partial entries such as "-", "1." or
            ' "1.0" stay as typed. Example: "1.257" with 2 places and the caret at 5 becomes "1.26",
            ' and the caret moves to 5 + (4 - 5) = 4.
            If Not IsNumeric(Me.Text & "0") OrElse (IsNumeric(Me.Text) AndAlso d <> CDbl(Me.Text)) Then MyBase.Text = CStr(d)
            RestoreTextInfo()
        End If
        updating = False

        ' Raised on every text change, keystrokes and programmatic sets alike, whether or not the
        ' number differs.
        OnValueChanged(e)

        If isEntering Then
            Timer1.Enabled = TimerEnabled
        End If

        MyBase.OnTextChanged(e)
    End Sub

    Private Sub ValueEnteringFinished()
        Timer1.Enabled = False
        Dim d As Double
        d = Validate(Me.Text)
        If d <> Me.Value Then
            MyBase.Text = CStr(Value)
        End If
        OnValueChanged(EventArgs.Empty)
        ' Lets the next Validate of unparseable text return NaN; any non-empty Validate clears it
        ' again, including the reads made by Value.
        mAllowInvalidValues = True 'signal we want to enter what we want.
    End Sub

    ''' <summary>
    ''' Runs after the base raises Validating, and commits even when a handler set e.Cancel.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        If isEntering Then
            ValueEnteringFinished()
            isEntering = False
        End If
    End Sub

    Public Property AllowInvalidValues() As Boolean
        Get
            Return mAllowInvalidValues
        End Get
        Set(ByVal Value As Boolean)
            mAllowInvalidValues = Value
        End Set
    End Property
    ''' <summary>
    ''' Given a string of text, validates and formats it as a number valid for this box based
    ''' on relevant settings.  
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks>If the string is unrecognizable as a number, dbl.nan is returned when
    ''' AllowInvalidValues is set, otherwise zero</remarks>
    Public Function Validate(ByVal text As String) As Double
        'Checks to make sure that the given string is valid given the settings of
        'Decimal places, min, max, etc.. and returns the properly rounded and valued new number.
        Dim v As Double
        Dim space, decp, format As String
        Static lastFormat As String
        Static lastdecp As String
        decp = mDecimalPlaces
        space = ""
        Static updating As Boolean

        ' A nested call returns 0 at once. The Static locals here and in OnTextChanged are kept
        ' per control instance.
        If updating Then Exit Function
        updating = True
        'set the format based on "standard" numeric formatting specifiers
        format = space & "#,##0." & StrDup(mDecimalPlaces, "0")
        If format <> lastFormat OrElse decp <> lastdecp Then
            lastFormat = format : lastdecp = decp
        End If
        Dim i As Integer

        'remove any default grouping symbols ...(12,345,998.33 == 12345998.33)
        text = text.Replace(System.Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator, "")
        Dim negative As Boolean
        ' Scans up to the first digit or "."; a "-" found before that point marks the number
        ' negative. Group separators of the current culture were already removed.
        For i = 0 To text.Length - 1
            If (IsNumeric(text.Substring(i, 1)) Or text.Substring(i, 1) = ".") Then
                'a number, so we start from here, and keep adding..
                Exit For
            End If

            If text.Substring(i, 1) = "-" Then
                'negative number...grab it
                negative = True
                Exit For
            End If
        Next
        text = text.Trim()

        ' Empty or all-space text returns 0 without clamping and leaves AllowInvalidValues as it
        ' was.
        If text Is Nothing OrElse text.Length = 0 Then
            updating = False
            Return 0
        End If

        'OK, now make sure we have a good String.. 
        If Not (IsNumeric(text)) Then
            'Try adding a dot...
            text += "."
            'Last try...
            If Not (IsNumeric(text)) Then
                'The text is not a number, so we handle the situation, and return a dblNan.
                'This makes it possible to distinguish if the user entered a valid
                'number, but also made it unavailable to use a dblNan value directly
                'in this control.
                'UNLESS, the AllowInvalidValues was set, to specify that
                'precise control over the number is allowed.  This allows the
                'actual value of the control to be set to NAN, while the reported
                'text will be the orginal value.
                Dim retvalue As Double
                ' Unparseable text gives NaN once after a commit set the flag, otherwise 0.
                ' Neither result is clamped, and the flag is cleared.
                If mAllowInvalidValues Then
                    retvalue = Double.NaN
                Else
                    retvalue = 0
                End If
                mAllowInvalidValues = False
                updating = False
                Return retvalue
            End If
        End If

        'First, convert this string to a double using CDbl, which accepts what IsNumeric
        'accepts and takes into acount regional settings
        v = CDbl(text)

        ' The sign is applied before ValidateValue, so a negated value is still checked against
        ' Minimum.
        If negative AndAlso v > 0 Then v *= -1.0#

        'Now, we validate the number using the defined properties to acomplish this.
        'this will take into acount minimum, maximum, decimal places, etc...
        v = ValidateValue(v)

        'Now,  return the new formatted value
        mAllowInvalidValues = False
        updating = False
        Return v


    End Function
    ''' <summary>
    ''' Rounds before clamping, so a bound is returned exactly. Math.Round rounds half to even (2.5
    ''' gives 2 at 0 places) and throws ArgumentOutOfRangeException unless DecimalPlaces is 0 to 15.
    ''' Maximum is checked last, so if Minimum exceeds Maximum the result is Maximum. NaN passes
    ''' through unchanged.
    ''' </summary>
    Private Function ValidateValue(ByVal Value As Double) As Double
        'first apply rounding
        Value = System.Math.Round(Value, mDecimalPlaces)
        'Next apply minmum and maximum
        If Value < mMinimum Then Value = mMinimum
        If Value > mMaximum Then Value = mMaximum
        Return Value
    End Function


    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected Overridable Sub OnValueChanged(ByVal e As System.EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub


#Region " Timer1_Tick event, allows key-by-key validation and control reponse "


    ''' <summary>
    ''' Commits after a typing pause. Value = d rewrites the text through the setter, raising
    ''' ValueChanged again before the call below.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Dim d As Double
        d = Validate(Me.Text)
        If d <> Value Then
            Value = d
        End If

        isEntering = False
        OnValueChanged(EventArgs.Empty)
        ' Same one-shot NaN permission as after Enter.
        mAllowInvalidValues = True 'signal we want to enter what we want.
    End Sub

#End Region

#Region " Hide some properties"

    ''' <summary>
    ''' These setters discard assignments, keeping the box single-line plain text.
    ''' </summary>
    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
        Public Shadows Property CharacterCasing() As System.Windows.Forms.CharacterCasing
        Get
            Return MyBase.CharacterCasing
        End Get
        Set(ByVal Value As System.Windows.Forms.CharacterCasing)
            'do nothing
        End Set
    End Property

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
        Public Overloads Property Lines() As String()
        Get
            Return MyBase.Lines
        End Get
        Set(ByVal Value As String())
            'do nothing
        End Set
    End Property

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
        Public Overloads Property Multiline() As Boolean
        Get
            Return MyBase.Multiline
        End Get
        Set(ByVal Value As Boolean)
            'do nothing
        End Set
    End Property

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Overloads Property PasswordChar() As String
        Get
            Return MyBase.PasswordChar()
        End Get
        Set(ByVal Value As String)
            'do nothing
        End Set
    End Property

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
        Public Overloads Property ScrollBars() As System.Windows.Forms.ScrollBars
        Get
            Return MyBase.ScrollBars
        End Get
        Set(ByVal Value As System.Windows.Forms.ScrollBars)
            'do nothing
        End Set
    End Property

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
        Public Overloads Property UseSystemPasswordChar() As Boolean
        Get
            Return MyBase.UseSystemPasswordChar
        End Get
        Set(ByVal Value As Boolean)
            'do nothing
        End Set
    End Property

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Overloads Property WordWrap() As Boolean
        Get
            Return MyBase.WordWrap
        End Get
        Set(ByVal Value As Boolean)
            'do nothing
        End Set
    End Property

#End Region

End Class
