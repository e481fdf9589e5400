Imports System.ComponentModel
Imports System.Windows.Forms.Design

''' <summary>
''' Toolbar version of RiDouble with fewer rules: text is not rewritten on change, commas are not
''' stripped, there is no sign scan, and unparseable text always yields 0.
''' </summary>
<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.ToolStrip)> _
Public Class ToolStripRiDouble
    Inherits ToolStripTextBox
    Implements System.ComponentModel.INotifyPropertyChanged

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
    ''' Both bounds start at 0, so until they are set every parsed number clamps to 0.
    ''' </summary>
    Private mMinimum As Double
    Private mMaximum As Double
    Private mDecimalPlaces As Integer
    Private mTimerEnabled As Boolean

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

    Public Property Value() As Double
        Get
            ' Parsed from the text on each read; the displayed text stays as typed until a tick or
            ' a Value set rewrites it.
            Return Validate(MyBase.Text)
        End Get
        Set(ByVal Value As Double)
            ' Each set raises ValueChanged twice, once for the cleared text and once for the new
            ' value.
            MyBase.Text = Nothing 'ensures text will get set, even if it has the same value as is not set
            MyBase.Text = CStr(Value) 'this will call OnTextChanged
        End Set
    End Property

    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            mDecimalPlaces = Value
        End Set
    End Property

    Public Property TimerEnabled() As Boolean
        Get
            Return mTimerEnabled
        End Get
        Set(ByVal Value As Boolean)
            mTimerEnabled = Value
            ' The designer starts Timer1 enabled at 500 ms while this flag starts False, so one
            ' tick follows construction.
            Timer1.Enabled = Value
        End Set
    End Property

    Public Property TimerInterval() As Integer
        Get
            Return Timer1.Interval
        End Get
        Set(ByVal Value As Integer)
            Timer1.Interval = Value
        End Set
    End Property
#End Region

#Region " Methods "
    Protected Sub SaveTextInfo()

        savedText = Me.Text
        savedSelStart = Me.SelectionStart
        savedSelLength = Me.SelectionLength

    End Sub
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

        Me.SelectionStart = savedSelStart
        Me.SelectionLength = savedSelLength

    End Sub
    ''' <summary>
    ''' Enter commits at once; the first other key opens a session and starts the delay when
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

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)

        MyBase.OnEnter(e)

        'begin the editing process (on the control)
        isEditing = True
        isEntering = False

    End Sub

    ''' <summary>
    ''' A click cancels the pending commit; OnValidating still commits when focus leaves.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseDown(e)

        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Raises ValueChanged on every text change without validating or reformatting.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        OnValueChanged(e)

        If isEntering Then
            Timer1.Enabled = TimerEnabled
        End If
        MyBase.OnTextChanged(e)

    End Sub

    ''' <summary>
    ''' Only stops the timer and raises ValueChanged; the text is not rewritten here.
    ''' </summary>
    Private Sub ValueEnteringFinished()
        Timer1.Enabled = False
        OnValueChanged(EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        If isEntering Then
            ValueEnteringFinished()
            isEntering = False
        End If
    End Sub


    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)

    End Sub

#End Region

    Public Function Validate(ByVal text As String) As Double
        'Checks to make sure that the given string is valid given the settings of
        'Decimal places, min, max, etc..

        Dim v As Double
        Dim space, decp, format As String
        Static lastFormat As String
        Static lastdecp As String
        decp = mDecimalPlaces
        'set the format based on "standard" numeric formatting specifiers
        format = space & "#,##0." & StrDup(mDecimalPlaces, "0")
        If format <> lastFormat OrElse decp <> lastdecp Then
            lastFormat = format : lastdecp = decp
        End If

        text = text.Trim()

        'OK, now make sure we have a good String.. 

        If Not (IsNumeric(text)) Then
            'Try adding a dot...
            text += "."
            'Last try...
            If Not (IsNumeric(text)) Then
                ' Returned unclamped, so bad input reads the same as a typed 0, even when 0 lies
                ' outside Minimum..Maximum.
                Return 0
            End If
        End If

        'First, convert this string to a double using standard number formatting
        'using "CDbl" which takes into acount regional settings
        v = CDbl(text)

        'Now, we validate the number using the defined properties to acomplish this.
        'this will take into acount minimum, maximum, decimal places, etc...
        v = ValidateValue(v)

        'Now,  return the new formatted value
        Return v
    End Function


    ''' <summary>
    ''' Same order as RiDouble: round half to even, then clamp with Maximum checked last.
    ''' DecimalPlaces must be 0 to 15.
    ''' </summary>
    Public Function ValidateValue(ByVal value As Double) As Double
        'first apply rounding
        value = System.Math.Round(value, mDecimalPlaces)
        'Next apply minmum and maximum
        If value < mMinimum Then value = mMinimum
        If value > mMaximum Then value = mMaximum
        Return value
    End Function

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Timer1_Tick event, allows key-by-key validation and control reponse "


    ''' <summary>
    ''' Value = d is where typed text gets rewritten to its rounded, clamped form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Dim d As Double
        d = Validate(Me.Text)
        If CStr(d) <> Me.Text Then
            Value = d
        End If

        isEntering = False
        OnValueChanged(EventArgs.Empty)
    End Sub

#End Region


    ''' <summary>
    ''' Setters discard assignments.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never), Browsable(False)> _
        Public Overloads Property CharacterCasing() As System.Windows.Forms.CharacterCasing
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

End Class
