Imports System.Drawing
''' <summary>
'''   Used to pass additional clipping information about a ROI.
''' </summary>
Public Class AdditionalClipping
  ''' <summary>
  ''' Margins are in pixels and all default to 0, which Apply treats as no clipping. Negative values
  ''' are kept here, and Apply clamps the result back to the measurement bounds.
  ''' </summary>
  Private mLeft As Integer = 0
  Private mRight As Integer = 0
  Private mTop As Integer = 0
  Private mBottom As Integer = 0

  ''' <summary>
  ''' This creates a method for adding additional clipping information to a
  ''' ROI.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  '''   Creates a method for applying Additional clipping to a ROI.
  ''' </summary>
  ''' <param name="Left">The number of pixels to remove from the left side of the ROI.</param>
  ''' <param name="Right">The number of Pixels to removed from the right side of the ROI.</param>
  ''' <param name="Top">The number of pixels to remove from the top of the ROI.</param>
  ''' <param name="Bottom">The number of pixels to remove from the bottom of the ROI.</param>
  Public Sub New(ByVal Left As Integer, ByVal Right As Integer, ByVal Top As Integer, ByVal Bottom As Integer)

    mLeft = Left
    mRight = Right
    mTop = Top
    mBottom = Bottom

  End Sub

  ''' <summary>
  '''   Creates a method for applying additional clipping to a ROI.
  ''' </summary>
  ''' <param name="CommaDelimitedString">comma delimited string.</param>
  Public Sub New(ByVal CommaDelimitedString As String)

    ' The string fields are in the order Left, Right, Top, Bottom, not left, top, right, bottom.
    ' One value sets all four sides, so "3" gives 3 on every side. "2,4" gives Left 2 and Right 4
    ' and leaves Top and Bottom at 0. Entries after the fourth are ignored.
    Dim SplitStr() As String
    Dim I As Integer

    If CommaDelimitedString IsNot Nothing Then CommaDelimitedString = CommaDelimitedString.Trim

    If CommaDelimitedString = Nothing Or CommaDelimitedString = "" Then

      mLeft = 0
      mRight = 0
      mTop = 0
      mBottom = 0

    Else

      SplitStr = CommaDelimitedString.Split(","c)

      ' Val reads the leading number and yields 0 for text that does not start with one, and CInt
      ' rounds fractions, so a malformed entry becomes 0 instead of raising an error.
      mLeft = CInt(Val(SplitStr(0)))

      If SplitStr.GetUpperBound(0) = 0 Then

        mRight = mLeft
        mTop = mLeft
        mBottom = mLeft

      Else

        For I = 1 To SplitStr.GetUpperBound(0)

          Select Case I

            Case 1
              mRight = CInt(Val(SplitStr(I)))
            Case 2
              mTop = CInt(Val(SplitStr(I)))
            Case 3
              mBottom = CInt(Val(SplitStr(I)))

          End Select

        Next I

      End If

    End If

  End Sub

  ''' <summary>
  '''   Applies additional clipping to a measurement by shrinking its existing ROI.
  ''' </summary>
  ''' <param name="m">The measurement to be clipped.</param>
  Public Sub Apply(ByVal m As Measurement)

    If mLeft = 0 And mRight = 0 And mTop = 0 And mBottom = 0 Then Exit Sub

    ' ClipRight and ClipBottom start at the last column and row index. For example, 100 x 80 with
    ' 1 on each side gives ClipLeft 1, ClipRight 98, ClipTop 1 and ClipBottom 78, and a crop of
    ' Rectangle(1, 1, 97, 77).
    Dim ClippingRect As Rectangle = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
    Dim ClipLeft As Integer = ClippingRect.Left
    Dim ClipRight As Integer = ClippingRect.Right
    Dim ClipTop As Integer = ClippingRect.Top
    Dim ClipBottom As Integer = ClippingRect.Bottom

    ClipLeft += mLeft
    ClipRight -= mRight
    ClipTop += mTop
    ClipBottom -= mBottom

    ' Clamping stops negative margins from reaching outside the measurement.
    ClipLeft = Math.Max(ClipLeft, 0)
    ClipRight = Math.Min(ClipRight, m.NbrCols - 1)
    ClipTop = Math.Max(ClipTop, 0)
    ClipBottom = Math.Min(ClipBottom, m.NbrRows - 1)

    ' If clamping restored the full frame, nothing is cropped.
    If ClipLeft = 0 And ClipTop = 0 And ClipRight = (m.NbrCols - 1) And ClipBottom = (m.NbrRows - 1) Then

      ClippingRect = Nothing

    ElseIf ClipLeft < ClipRight And ClipTop < ClipBottom Then

      ClippingRect = New Rectangle(ClipLeft, ClipTop, ClipRight - ClipLeft, ClipBottom - ClipTop)

    Else

      ' Margins that meet or cross leave the measurement uncropped instead of failing. For
      ' example, 100 columns with Left 60 and Right 50 put ClipLeft 60 past ClipRight 49.
      ClippingRect = Nothing

    End If

    ' Assigning Nothing to a Rectangle gives Rectangle.Empty, which is the value this test checks
    ' for.
    If ClippingRect <> Rectangle.Empty Then m.Crop(ClippingRect)

  End Sub

  ''' <summary>
  '''   Applies additional clipping to a measurement by shrinking its existing ROI.
  ''' </summary>
  ''' <param name="m">The measurement to be clipped.</param>
  Public Sub Apply(ByVal m As MeasurementF)

    ' These are the same steps as the Measurement overload, so change both together.
    If mLeft = 0 And mRight = 0 And mTop = 0 And mBottom = 0 Then Exit Sub

    Dim ClippingRect As Rectangle = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)

    Dim ClipLeft As Integer = ClippingRect.Left
    Dim ClipRight As Integer = ClippingRect.Right
    Dim ClipTop As Integer = ClippingRect.Top
    Dim ClipBottom As Integer = ClippingRect.Bottom

    ClipLeft += mLeft
    ClipRight -= mRight
    ClipTop += mTop
    ClipBottom -= mBottom

    ClipLeft = Math.Max(ClipLeft, 0)
    ClipRight = Math.Min(ClipRight, m.NbrCols - 1)
    ClipTop = Math.Max(ClipTop, 0)
    ClipBottom = Math.Min(ClipBottom, m.NbrRows - 1)

    If ClipLeft = 0 And ClipTop = 0 And ClipRight = (m.NbrCols - 1) And ClipBottom = (m.NbrRows - 1) Then

      ClippingRect = Nothing

    ElseIf ClipLeft < ClipRight And ClipTop < ClipBottom Then

      ClippingRect = New Rectangle(ClipLeft, ClipTop, (ClipRight - ClipLeft), (ClipBottom - ClipTop))

    Else

      ClippingRect = Nothing

    End If

    If ClippingRect <> Rectangle.Empty Then m.Crop(ClippingRect)

  End Sub


  ''' <summary>
  '''   Number of pixels need to left crop.
  ''' </summary>
  ''' <returns>The number of pixels.</returns>
  Public Property Left As Integer
    Get
      Return mLeft
    End Get
    Set(value As Integer)
      mLeft = value
    End Set
  End Property

  ''' <summary>
  '''   Number of pixels need to right crop.
  ''' </summary>
  Public Property Right As Integer
    Get
      Return mRight
    End Get
    Set(value As Integer)
      mRight = value
    End Set
  End Property

  ''' <summary>
  ''' Number of pixels need to top crop.
  ''' </summary>
  Public Property Top As Integer
    Get
      Return mTop
    End Get
    Set(value As Integer)
      mTop = value
    End Set
  End Property

  ''' <summary>
  ''' Number of pixels need to bottom crop.
  ''' </summary>
  Public Property Bottom As Integer
    Get
      Return mBottom
    End Get
    Set(value As Integer)
      mBottom = value
    End Set
  End Property

End Class
