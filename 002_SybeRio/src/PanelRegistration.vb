Imports System.Drawing

Public Class PanelRegistration

  Private mGridSize As Size
  Private mPanelSize As SizeF
  Private mPitch As SizeF
  Private mSubstrateSize As SizeF
  Private mGapFactor As Single
  Private mPanelThreshold As Single
  Private mSubstrateThreshold As Single
  Private mDetectorPixels As Integer

  Public Property GridSize As Size
    Get
      Return mGridSize
    End Get
    Set(value As Size)
      mGridSize = value
    End Set
  End Property

  Public Property Pitch As SizeF
    Get
      Return mPitch
    End Get
    Set(value As SizeF)
      mPitch = value
    End Set
  End Property

  Public Property PanelSize As SizeF
    Get
      Return mPanelSize
    End Get
    Set(value As SizeF)
      mPanelSize = value
    End Set
  End Property

  Public Property SubstrateSize As SizeF
    Get
      Return mSubstrateSize
    End Get
    Set(value As SizeF)
      mSubstrateSize = value
    End Set
  End Property

  Public Property GapFactor As Single
    Get
      Return mGapFactor
    End Get
    Set(value As Single)
      mGapFactor = value
    End Set
  End Property

  Public Property PanelThreshold As Single
    Get
      Return mPanelThreshold
    End Get
    Set(value As Single)
      mPanelThreshold = value
    End Set
  End Property

  Public Property SubstrateThreshold As Single
    Get
      Return mSubstrateThreshold
    End Get
    Set(value As Single)
      mSubstrateThreshold = value
    End Set
  End Property

  Public Property DetectorPixels As Integer
    Get
      Return mDetectorPixels
    End Get
    Set(value As Integer)
      mDetectorPixels = value
    End Set
  End Property

#Region "Registration"
  ''' <summary>
  ''' Crops the measurement down to the active panel area in three steps. It first cuts at the panel
  ''' edge found in the inverted Y maximum profile, then cuts after the last bright pulse, then cuts
  ''' to one segment.
  ''' </summary>
  Public Function RegisterPanels(Measurement As Measurement) As ROIRectangle(,)
    ' Register the whole panel array

    Dim m As New Measurement(Measurement)
    m.ClearMaskArrays()

    ' First crop away most of the substrate
    Dim EdgeThresholdX As Single = mPanelThreshold
    Dim YData As YData

    Dim MaxYDataY = New YData(MathUcs.Max(m.YData))
    Dim MaxYDataZ = New YData(MathUcs.Max(m.ZData))
    YData = MathUcs.Invert(MaxYDataY)

    Dim RightEdge As Integer = MathUcs.FindEdge(YData, EdgeThresholdX, TrisYFindEdgeMode.UseRelativeThreshold)
    ' Extends the crop by DetectorPixels - 1 so the full detector width past the edge is kept. For
    ' example, an edge at 500 with 12 detector pixels crops at 511.
    RightEdge = RightEdge + (DetectorPixels - 1)
    m.CropInPlace(m.Point(0), m.Point(RightEdge))

    ' Search for the correct triangle pulse (group of 12 pixels
    ' resembling the top of the largest panel size
    Dim IsActiveY(11), IsActiveZ(11) As Byte


    ' Set last pulse position to the left edge 
    Dim ActivePulsePositionY(2) As Integer
    Dim ActivePulsePositionZ(2) As Integer

    ' The search covers 30 pixels per grid column. For example, a grid width of 4 scans from
    ' RightEdge down to RightEdge - 120.
    Dim StartPixel As Integer = RightEdge - GridSize.Width * 30
    ' Stays 0 when no dark window is found, and the crop after the last pulse is then skipped.
    Dim EndPixel As Integer
    For i As Integer = RightEdge To StartPixel Step -1
      ' Window entry j holds sample i + 11 - j, so entry 0 is the rightmost of the 12 samples. A
      ' sample is active when it is not below the threshold.
      For j As Integer = 11 To 0 Step -1
        IsActiveY(j) = Not MaxYDataY(11 - j + i) < EdgeThresholdX
        IsActiveZ(j) = Not MaxYDataZ(11 - j + i) < EdgeThresholdX
      Next

      'Is last pulse active but not the current?
      If ActivePulsePositionY(2) <> 0 AndAlso (Not IsActiveY.Any(Function(b) b <> 0) AndAlso Not IsActiveZ.Any(Function(b) b <> 0)) Then
        'Since first pixel in IsActive array is the last, 
        'we need to subtract the offset in the IsActive array, here 1
        EndPixel = i - 1
        ' Reached at the first window that is dark in both channels, but only after three Y pulses
        ' are stored. A pulse found at pixel 0 reads as not stored.
        Exit For
      End If

      'Store the last three active pulses
      If IsActiveY.Any(Function(b) b <> 0) Then
        ActivePulsePositionY(2) = ActivePulsePositionY(1)
        ActivePulsePositionY(1) = ActivePulsePositionY(0)
        ActivePulsePositionY(0) = i
      End If
      If IsActiveZ.Any(Function(b) b <> 0) Then
        ActivePulsePositionZ(2) = ActivePulsePositionZ(1)
        ActivePulsePositionZ(1) = ActivePulsePositionZ(0)
        ActivePulsePositionZ(0) = i
      End If
    Next

    'Crop away pixels after the last active pulse
    If EndPixel <> 0 Then m.CropInPlace(m.Point(0), m.Point(EndPixel))
    'Crop away the tip
    m.CropInPlace(m.Point(0), m.Point(m.TrisY.PixelsPerSegment - 1))

    Return Nothing
  End Function

#End Region

End Class
