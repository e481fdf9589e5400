Imports System.ComponentModel

''' <summary>
''' Entry settings of the box that TelriLor's calibration and camera forms set: input limits,
''' rounding, units, the values allowed, a warning before a change, and the value as the
''' database keeps it.
''' </summary>
Partial Public Class RiDouble

    ''' <summary>
    ''' Raised on each key released in the box, so a form can note that the user is editing.
    ''' </summary>
    Public Event KeyInput(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    Private mInputRestrictionHasLimits As Boolean = True
    Private mInputRestrictionMin As Double
    Private mInputRestrictionMax As Double = Double.MaxValue
    Private mBackColorDisplayOnly As Boolean
    Private mValueField As System.Windows.Forms.TextBox
    Private mUnits As EnumRiPropUnits
    Private mAllowableValues As New List(Of Nullable(Of Decimal))
    Private mValueOnEnter As String
    Private mToolTip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' When True, values outside InputRestriction_Min to InputRestriction_Max are refused; when
    ''' False, any number is taken.
    ''' </summary>
    Public Property InputRestriction_HasLimits As Boolean
        Get
            Return mInputRestrictionHasLimits
        End Get
        Set(ByVal value As Boolean)
            mInputRestrictionHasLimits = value
            ApplyInputRestriction()
        End Set
    End Property

    Public Property InputRestriction_Min As Double
        Get
            Return mInputRestrictionMin
        End Get
        Set(ByVal value As Double)
            mInputRestrictionMin = value
            ApplyInputRestriction()
        End Set
    End Property

    Public Property InputRestriction_Max As Double
        Get
            Return mInputRestrictionMax
        End Get
        Set(ByVal value As Double)
            mInputRestrictionMax = value
            ApplyInputRestriction()
        End Set
    End Property

    Private Sub ApplyInputRestriction()
        If mInputRestrictionHasLimits Then
            Minimum = mInputRestrictionMin
            Maximum = mInputRestrictionMax
        Else
            Minimum = Double.MinValue
            Maximum = Double.MaxValue
        End If
    End Sub

    ''' <summary>
    ''' The largest value, in the units the database keeps (those shown here).
    ''' </summary>
    Public WriteOnly Property RawMaxValue As Double
        Set(ByVal value As Double)
            Maximum = value
        End Set
    End Property

    ''' <summary>
    ''' The number of decimals the value is rounded to when shown.
    ''' </summary>
    Public Property OutputRounding As Integer
        Get
            Return DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            DecimalPlaces = value
        End Set
    End Property

    ''' <summary>
    ''' The number of digits the box is meant to show; the box takes that many characters, with
    ''' room for a sign and a decimal separator.
    ''' </summary>
    Public Property DigitsDisplayed As Integer
        Get
            Return Math.Max(0, MaxLength - 2)
        End Get
        Set(ByVal value As Integer)
            MaxLength = If(value > 0, value + 2, 32767)
        End Set
    End Property

    ''' <summary>
    ''' True shows the box with the colour of a display-only field.
    ''' </summary>
    Public Property BackColor_DisplayOnly As Boolean
        Get
            Return mBackColorDisplayOnly
        End Get
        Set(ByVal value As Boolean)
            mBackColorDisplayOnly = value
            BackColor = If(value, SystemColors.Control, SystemColors.Window)
        End Set
    End Property

    Public Property ControlEnabled As Boolean
        Get
            Return Enabled
        End Get
        Set(ByVal value As Boolean)
            Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The text box that shows the value: this box unless another one is set.
    ''' </summary>
    <Browsable(False)> Public Property valuefield As System.Windows.Forms.TextBox
        Get
            Return If(mValueField, Me)
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            mValueField = value
        End Set
    End Property

    ''' <summary>
    ''' The control whose choice the value is entered for (e.g. the light source list beside it).
    ''' </summary>
    <Browsable(False)> Public Property Document As Object

    ''' <summary>
    ''' The unit the value is in; setting it names the unit in UpperUnitsString.
    ''' </summary>
    Public Property Units As EnumRiPropUnits
        Get
            Return mUnits
        End Get
        Set(ByVal value As EnumRiPropUnits)
            mUnits = value
            UpperUnitsString = If(value = EnumRiPropUnits.linear_mm, "mm", "deg")
        End Set
    End Property

    ''' <summary>
    ''' The name of the value's unit, shown in the box's tool tip.
    ''' </summary>
    Public Property UpperUnitsString As String = ""

    ''' <summary>
    ''' The format of the value in the tool tip (e.g. "0.000"); Nothing shows the box's text.
    ''' </summary>
    Public Property ToolTipFmt As String

    ''' <summary>
    ''' True when up and down arrows step the value by one unit of its last decimal.
    ''' </summary>
    Public Property ShowUpDown As Boolean

    ''' <summary>
    ''' True empties the box when it is left holding zero.
    ''' </summary>
    Public Property BlankWhenZero As Boolean

    ''' <summary>
    ''' True lets the box be left empty; otherwise an empty box reads as zero.
    ''' </summary>
    Public Property AllowEmptyValue As Boolean

    ''' <summary>
    ''' True asks the user to confirm a changed value when the box is left.
    ''' </summary>
    Public Property WarnBeforeChanging As Boolean

    ''' <summary>
    ''' When it holds values, only these are taken; another value is put back to the one before.
    ''' </summary>
    Public Property AllowableValues As List(Of Nullable(Of Decimal))
        Get
            Return mAllowableValues
        End Get
        Set(ByVal value As List(Of Nullable(Of Decimal)))
            mAllowableValues = If(value, New List(Of Nullable(Of Decimal)))
        End Set
    End Property

    ''' <summary>
    ''' What a value's DisplayUnit is: saturation levels are shown in counts.
    ''' </summary>
    Public Enum DisplayUnits
        SaturationLevelCounts
    End Enum

    Public Property DisplayUnit As DisplayUnits

    ''' <summary>
    ''' The value as the database keeps it: the number shown, whatever its DisplayUnit (counts are
    ''' kept as counts).
    ''' </summary>
    <Browsable(False)> Public Property DBValue As Double
        Get
            Return Value
        End Get
        Set(ByVal value As Double)
            Me.Value = value
        End Set
    End Property

    Private Sub Entry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        RaiseEvent KeyInput(Me, e)
    End Sub

    Private Sub Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If ShowUpDown AndAlso (e.KeyCode = System.Windows.Forms.Keys.Up OrElse e.KeyCode = System.Windows.Forms.Keys.Down) Then
            Dim stepSize As Double = Math.Pow(10, -DecimalPlaces)
            Value = Value + If(e.KeyCode = System.Windows.Forms.Keys.Up, stepSize, -stepSize)
            e.Handled = True
        End If
    End Sub

    Private Sub Entry_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        mValueOnEnter = Text
    End Sub

    Private Sub Entry_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Validating
        If Text = "" AndAlso AllowEmptyValue Then Return
        If mAllowableValues.Count > 0 AndAlso IsNumeric(Text) AndAlso Not mAllowableValues.Contains(CDec(Text)) Then
            Text = mValueOnEnter
            Return
        End If
        If WarnBeforeChanging AndAlso mValueOnEnter IsNot Nothing AndAlso Text <> mValueOnEnter Then
            If System.Windows.Forms.MessageBox.Show("Change the value from " & mValueOnEnter & " to " & Text & "?", "Change value", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                Text = mValueOnEnter
                Return
            End If
        End If
        mValueOnEnter = Text
        If BlankWhenZero AndAlso IsNumeric(Text) AndAlso CDbl(Text) = 0 Then Text = ""
    End Sub

    Private Sub Entry_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        If ToolTipFmt Is Nothing AndAlso UpperUnitsString = "" Then Return
        Dim tip As String = If(ToolTipFmt Is Nothing OrElse Not IsNumeric(Text), Text, CDbl(Text).ToString(ToolTipFmt))
        If mToolTip Is Nothing Then mToolTip = New System.Windows.Forms.ToolTip
        mToolTip.SetToolTip(Me, (tip & " " & UpperUnitsString).Trim)
    End Sub

End Class

''' <summary>
''' The units a RiDouble's value can be in.
''' </summary>
Public Enum EnumRiPropUnits
    linear_mm
    linear_deg
End Enum
