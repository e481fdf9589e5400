' AdditionalClipping holds four pixel margins, given as integers or parsed from a delimited
' string, and turns them into a crop rectangle for a measurement or crops a measurement with them.
' RADAParams bundles a clip threshold, a registration mode and one AdditionalClipping instance,
' and exposes its margins as read-only values.
Imports System.ComponentModel
Imports System.Drawing

Public Class AdditionalClipping
  Public Property Left As Integer
  Public Property Right As Integer
  Public Property Top As Integer
  Public Property Bottom As Integer

  Public Sub New()

  End Sub

  Public Sub New(Left As Integer, Right As Integer, Top As Integer, Bottom As Integer)
    Me.Left = Left
    Me.Right = Right
    Me.Top = Top
    Me.Bottom = Bottom
  End Sub

  Public Sub New(CommaDelimitedString As String)
    Initialize(CommaDelimitedString, False)
  End Sub

  Public Sub New(CommaDelimitedString As String, AllowNegativeValues As Boolean)
    Initialize(CommaDelimitedString, AllowNegativeValues)
  End Sub

  ''' <summary>
  ''' Missing or short input is padded with zeros to exactly four values, and anything past the
  ''' fourth is ignored. Unless AllowNegativeValues is set, each value is clamped up to zero, so a
  ''' parsed -2 becomes 0.
  ''' </summary>
  Private Sub Initialize(CommaDelimitedString As String, AllowNegativeValues As Boolean)

    If CommaDelimitedString Is Nothing Then CommaDelimitedString = "" ' Ensure we can't get an exception from this.

    Dim vnums As List(Of Integer) = MathRcs.StringToVectorOfInteger(CommaDelimitedString, "0" & DefaultListSeparator & "0" & DefaultListSeparator & "0" & DefaultListSeparator & "0")
    ' Guarantee 4 ordinates.
    While vnums.Count < 4
      vnums.Add(0)
    End While
    If Not AllowNegativeValues Then
      For i As Integer = 0 To 3
        vnums(i) = Math.Max(0, vnums(i))
      Next
    End If

    Left = vnums(0)
    Right = vnums(1)
    Top = vnums(2)
    Bottom = vnums(3)

  End Sub

  ''' <summary>
  ''' Margins count inward from index 0 and from the last index of YData and ZData. With YData
  ''' length 100, ZData length 50 and margins L2 R3 T4 B5, the rectangle spans left 2, top 4, right
  ''' 96 and bottom 44 before MapIn is applied.
  ''' </summary>
  Public ReadOnly Property Rectangle(m As MeasurementBase) As Rectangle
    Get
      With Rectangle.FromLTRB(0 + Left,
                              0 + Top,
                              m.YData.Length - 1 - Right,
                              m.ZData.Length - 1 - Bottom)
        Return .MapIn(m)
      End With
    End Get
  End Property

  Public Function Apply(Rect As Rectangle) As Rectangle
    Return EnlargeBy(Rect, Left, Right, Top, Bottom)
  End Function

  Public Sub Apply(m As MeasurementBase)
    m.CropInPlace(Rectangle(m))
  End Sub
End Class

Public Class RADAParams
  Private _ClipThreshold As Single
  Private _Mode As RegisterBase.ModeEnum
  Private mAdditionalClipping As AdditionalClipping

  Public Property ClipThreshold() As Single
    Get
      Return _ClipThreshold
    End Get
    Set(ByVal Value As Single)
      _ClipThreshold = Value
    End Set
  End Property
  Public Property Mode() As RegisterBase.ModeEnum
    Get
      Return _Mode
    End Get
    Set(ByVal Value As RegisterBase.ModeEnum)
      _Mode = Value
    End Set
  End Property

  ''' <summary>
  ''' These getters read mAdditionalClipping directly. The parameterless constructor leaves it as
  ''' Nothing, so the setter or the three-argument constructor must run first.
  ''' </summary>
  Public ReadOnly Property AdditionalClippingLeft As Integer
    Get
      Return mAdditionalClipping.Left
    End Get
  End Property

  Public ReadOnly Property AdditionalClippingRight As Integer
    Get
      Return mAdditionalClipping.Right
    End Get
  End Property

  Public ReadOnly Property AdditionalClippingTop As Integer
    Get
      Return mAdditionalClipping.Top
    End Get
  End Property

  Public ReadOnly Property AdditionalClippingBottom As Integer
    Get
      Return mAdditionalClipping.Bottom
    End Get
  End Property

  ''' <summary>
  ''' The integer is converted to a string and parsed with negative values disallowed, so a negative
  ''' input ends up as zero.
  ''' </summary>
  Public WriteOnly Property AdditionalClipping As Integer
    Set(value As Integer)
      mAdditionalClipping = New AdditionalClipping(CStr(value))
    End Set
  End Property

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal NewClipThreshold As Single, ByVal NewAdditionalClipping As AdditionalClipping, ByVal NewMode As RegisterBase.ModeEnum)
    ClipThreshold = NewClipThreshold
    mAdditionalClipping = NewAdditionalClipping
    Mode = NewMode
  End Sub

End Class
