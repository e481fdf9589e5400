Imports System.ComponentModel
Imports System.Drawing

''' <summary>
''' Base for panel registration. It finds or receives four corner points, computes a registration
''' from them and can reapply it to further measurements. Corner lists are taken in the order upper
''' left, upper right, lower right, lower left.
''' </summary>
Public MustInherit Class RegisterBase

#Region "Events"
  ''' <summary>
  ''' Signals that the corners of the device under test are found.
  ''' </summary>
  ''' <remarks></remarks>
  Event CornersFound(ByVal sender As Object)

  ''' <summary>
  ''' Signals that a registration has been applied (calculated) in the parameters.
  ''' </summary>
  ''' <remarks></remarks>
  Event RegistrationApplied(ByVal sender As Object)

  Protected Sub OnCornersFound()
    RaiseEvent CornersFound(Me)
  End Sub

  Protected Sub OnRegistrationApplied()
    RaiseEvent RegistrationApplied(Me)
  End Sub
#End Region

#Region "Public Methods and Properties"

  Protected mCornerPoints As RegionOfInterest()
  ''' <summary>
  ''' Written by the physical corner conversion, by PerformRegistrationBase and by
  ''' ApplyNegativeAdditionalClipping; the latest writer wins.
  ''' </summary>
  Protected mCornerPointList As Generic.List(Of Drawing.Point)
  Protected mRotationAngleDeg As Single
  Protected mPhysicalCorners As Drawing.PointF()

  Public Enum ModeEnum As Integer
    CorrectDistortion = 0
    ClipInside = 1
    ClipOutside = 2
    RegisterInside = 3
  End Enum

  Public Enum CropModeEnum As Integer
    AbsoluteValue = 0
    PercentOfCenter = 1
    PercentOfMax = 2
    PercentOfAverage = 3
  End Enum

  Public ReadOnly Property ClipRectangle() As ROIRectangle
    Get
      Return Nothing
    End Get
  End Property


  Public Property CornerPoints() As RegionOfInterest()
    Get
      Return mCornerPoints
    End Get
    Set(
      ByVal Value As RegionOfInterest()
    )
      mCornerPoints = Value
    End Set
  End Property
  ''' <summary>
  ''' Built from the locations of the first four ROIs in CornerPoints, rounded to whole pixels. If
  ''' CornerPoints is Nothing or has fewer than four ROIs, this throws. The result is not tied to
  ''' mCornerPointList.
  ''' </summary>
  Public ReadOnly Property CornerPointList() As Generic.List(Of Drawing.Point)
    Get
      Dim CornerList As New Generic.List(Of Drawing.Point)
      For i As Integer = 0 To 3
        CornerList.Add(Drawing.Point.Round(CornerPoints(i).Location))
      Next
      Return CornerList
    End Get
  End Property
  ' Returns the measured rotation angle of the image
  Public ReadOnly Property RotationAngleDeg() As Single
    Get
      Return mRotationAngleDeg
    End Get
  End Property
  ''' <summary>
  ''' The mode is always CorrectDistortion, whatever mode created this object. The
  ''' AdditionalClipping instance is shared with the result.
  ''' </summary>
  Public ReadOnly Property RADAParams() As RADAParams
    Get
      Return New RADAParams(ClipThreshold, AdditionalClipping, ModeEnum.CorrectDistortion)
    End Get
  End Property


#Region "User configurable properties"

  Private _DisplaySize As SizeF
  Public Property DisplaySize() As Drawing.SizeF
    Get
      Return _DisplaySize
    End Get
    Set(ByVal Value As Drawing.SizeF)
      _DisplaySize = Value
    End Set
  End Property

  Private _PanelNumber As Single
  <DefaultValue(0)> _
  Public Property PanelNumber() As Single
    Get
      Return _PanelNumber
    End Get
    Set(ByVal Value As Single)
      _PanelNumber = Value
    End Set
  End Property

  Private _MinPanelLuminance As Single
  <DefaultValue(0)> _
  Public Property MinPanelLuminance() As Single
    Get
      Return _MinPanelLuminance
    End Get
    Set(ByVal Value As Single)
      _MinPanelLuminance = Value
    End Set
  End Property

  Private _RegionsOfInterest As Integer
  Public Property RegionsOfInterest() As Integer
    Get
      Return _RegionsOfInterest
    End Get
    Set(ByVal Value As Integer)
      _RegionsOfInterest = Value
    End Set
  End Property

  Private _CropMode As CropModeEnum
  Public Property CropMode() As CropModeEnum
    Get
      Return _CropMode
    End Get
    Set(ByVal Value As CropModeEnum)
      _CropMode = Value
    End Set
  End Property

  Private _ClipThreshold As Single
  Public Property ClipThreshold() As Single
    Get
      Return _ClipThreshold
    End Get
    Set(ByVal Value As Single)
      _ClipThreshold = Value
    End Set
  End Property

  Private _BrightSpotCropThreshold As Single
  Public Property BrightSpotCropThreshold() As Single
    Get
      Return _BrightSpotCropThreshold
    End Get
    Set(ByVal Value As Single)
      _BrightSpotCropThreshold = Value
    End Set
  End Property

  Private _FilterSize As Drawing.Size
  Public Property FilterSize() As Drawing.Size
    Get
      Return _FilterSize
    End Get
    Set(ByVal Value As Drawing.Size)
      _FilterSize = Value
    End Set
  End Property

  Private _CornerSearchAreaFactor As Single
  Public Property CornerSearchAreaFactor() As Single
    Get
      Return _CornerSearchAreaFactor
    End Get
    Set(ByVal Value As Single)
      _CornerSearchAreaFactor = Value
    End Set
  End Property

  Private _AddBorderPercentage As Single
  <DefaultValue(0)> _
  Public Property AddBorderPercentage() As Single
    Get
      Return _AddBorderPercentage
    End Get
    Set(ByVal Value As Single)
      _AddBorderPercentage = Value
    End Set
  End Property

  Private _AdditionalClipping As AdditionalClipping
  <TypeConverterAttribute(GetType(ExpandableObjectConverter))>
  Public Property AdditionalClipping() As AdditionalClipping
    Get
      Return _AdditionalClipping
    End Get
    Set(ByVal Value As AdditionalClipping)
      _AdditionalClipping = Value
    End Set
  End Property

  Private _UseKnownDisplaySize As Boolean
  <DefaultValue(True)> _
  Public Property UseKnownDisplaySize() As Boolean
    Get
      Return _UseKnownDisplaySize
    End Get
    Set(ByVal Value As Boolean)
      _UseKnownDisplaySize = Value
    End Set
  End Property

#End Region

#End Region

#Region "Public Methods"

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Fills mCornerPointList from physical corners. Unlike Execute with physical corners, it leaves
  ''' mPhysicalCorners unset.
  ''' </summary>
  Public Sub New(ByVal PhysicalCorners As Drawing.PointF(), ByVal m As MeasurementBase)
    ConvertPhysicalCornersToPixelCoordinates(PhysicalCorners, m)
  End Sub

  Public Sub New(ByVal ClipThreshold As Single)
    Me.ClipThreshold = ClipThreshold
  End Sub

  Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping)
    Me.ClipThreshold = ClipThreshold
    Me.AdditionalClipping = AdditionalClipping
  End Sub

  ''' <summary>
  ''' The clip modes yield RegisterDisplayClip with the matching clip option; RegisterInside and
  ''' CorrectDistortion yield RegisterInsideDisplayArea, which corrects the distortion only in the
  ''' latter. An undefined enum value throws InvalidOperationException.
  ''' </summary>
  Public Shared Function CreateNew(ByVal Mode As ModeEnum, ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping) As RegisterBase
    'Factory method for creating the correct RegisterXxxxxx Object

    Dim ReturnObject As RegisterBase
    Select Case Mode
      Case ModeEnum.ClipInside
        ReturnObject = New RegisterDisplayClip(ClipThreshold, AdditionalClipping, RegisterDisplayClip.ClipOptionEnum.ClipInside)
      Case ModeEnum.ClipOutside
        ReturnObject = New RegisterDisplayClip(ClipThreshold, AdditionalClipping, RegisterDisplayClip.ClipOptionEnum.ClipOutside)
      Case ModeEnum.RegisterInside
        ReturnObject = New RegisterInsideDisplayArea(ClipThreshold, AdditionalClipping) With {.CorrectDistortion = False}
      Case ModeEnum.CorrectDistortion
        ReturnObject = New RegisterInsideDisplayArea(ClipThreshold, AdditionalClipping)
      Case Else
        Throw New InvalidOperationException("Invalid Mode = " & Mode.ToString)
    End Select

    Return ReturnObject

  End Function

  Public Shared Function CreateNew(ByVal RADAParams As RADAParams) As RegisterBase
    ' Builds a new AdditionalClipping from the four margins, so the register does not share the
    ' instance held by RADAParams. That instance must be set.
    Return CreateNew(RADAParams.Mode, RADAParams.ClipThreshold, New AdditionalClipping(RADAParams.AdditionalClippingLeft, RADAParams.AdditionalClippingRight, RADAParams.AdditionalClippingTop, RADAParams.AdditionalClippingBottom))
  End Function

  Public MustOverride Function PerformRegistration(m As MeasurementBase, CornerPoints As Generic.List(Of Drawing.Point)) As MeasurementBase

  Protected MustOverride Function PerformRegistrationAgain(m As MeasurementBase) As MeasurementBase

  Protected Overridable Sub PreCalculate(ByVal m As MeasurementBase, ByVal CornerPoints As Generic.List(Of Drawing.Point))

  End Sub

  ''' <summary>
  ''' Throws ApplicationException when the corner search does not give exactly four points.
  ''' </summary>
  Public Overridable Function Execute(Measurement As MeasurementBase) As MeasurementBase
    'currently only called by PEDAT. Result can be applied to a measurement, e.g. via ApplyRegistration(meas)

    Dim RotMeas As MeasurementBase = CloneMeasurementBaseTrisY(Measurement)
    Return _
      PerformRegistrationBase(RotMeas,
                              FindCorners(RotMeas))
  End Function

  Public Function Execute(Measurement As MeasurementBase, CornerPointList As Generic.List(Of Drawing.Point)) As MeasurementBase
    Return _
      PerformRegistrationBase(CloneMeasurementBaseTrisY(Measurement),
                              CornerPointList)
  End Function

  ''' <summary>
  ''' The conversion uses the caller's measurement before it is cloned. It overwrites both
  ''' mCornerPointList and mPhysicalCorners.
  ''' </summary>
  Public Function Execute(Measurement As MeasurementBase,
                          PhysicalCorners As Drawing.PointF()) As MeasurementBase
    ConvertPhysicalCornersToPixelCorners(PhysicalCorners, Measurement)
    Return _
      PerformRegistrationBase(CloneMeasurementBaseTrisY(Measurement),
                              mCornerPointList)
  End Function

  ''' <summary>
  ''' Reuses the registration computed by the last Execute, so Execute must have run first.
  ''' </summary>
  Public Overridable Function ApplyRegistration(m As MeasurementBase) As MeasurementBase
    Return PerformRegistrationAgain(CloneMeasurementBase(m))
  End Function

  ''' <summary>
  ''' The typed overloads cast the result back. A subclass must return the same measurement type it
  ''' received, or the cast throws InvalidCastException.
  ''' </summary>
  Public Function Execute(Measurement As Measurement) As Measurement
    Return DirectCast(Execute(CType(Measurement, MeasurementBase)), Measurement)
  End Function

  Public Function Execute(Measurement As MeasurementF) As MeasurementF
    Return DirectCast(Execute(CType(Measurement, MeasurementBase)), MeasurementF)
  End Function

  Public Function Execute(Measurement As Measurement, ByVal CornerPointList As Generic.List(Of Drawing.Point)) As Measurement
    Return DirectCast(Execute(CType(Measurement, MeasurementBase), CornerPointList), Measurement)
  End Function

  Public Function Execute(Measurement As MeasurementF, ByVal CornerPointList As Generic.List(Of Drawing.Point)) As MeasurementF
    Return DirectCast(Execute(CType(Measurement, MeasurementBase), CornerPointList), MeasurementF)
  End Function

  Public Function Execute(Measurement As Measurement,
                          PhysicalCorners As Drawing.PointF()) As Measurement
    Return DirectCast(Execute(CType(Measurement, MeasurementBase), PhysicalCorners), Measurement)
  End Function

  Public Function Execute(Measurement As MeasurementF,
                          PhysicalCorners As Drawing.PointF()) As MeasurementF
    Return DirectCast(Execute(CType(Measurement, MeasurementBase), PhysicalCorners), MeasurementF)
  End Function

  Public Function ApplyRegistration(m As Measurement) As Measurement
    Return DirectCast(ApplyRegistration(CType(m, MeasurementBase)), Measurement)
  End Function

  Public Function ApplyRegistration(m As MeasurementF) As MeasurementF
    Return DirectCast(ApplyRegistration(CType(m, MeasurementBase)), MeasurementF)
  End Function

#End Region

#Region "Private Methods"

  Protected Function CloneMeasurementBaseTrisY(ByVal Measurement As MeasurementBase) As MeasurementBase
    'Clones the Measurement for registration

    ' Measurement and MeasurementF each clone with their pixel data.
    Dim NewMeasurement As MeasurementBase = CType(CObj(Measurement).Clone(), MeasurementBase)

    Return NewMeasurement

  End Function
  ''' <summary>
  ''' Measurements are always held in the standard orientation, so the clone needs no rotation.
  ''' </summary>
  Protected Function CloneMeasurementBase(ByVal Measurement As MeasurementBase) As MeasurementBase

    'first clone active measurement
    Dim CloneMeasurement As MeasurementBase = CloneMeasurementBaseTrisY(Measurement)

    Return CloneMeasurement

  End Function

  Protected Function CropOutMeasurementBase(ByVal Measurement As MeasurementBase, ByVal CropRect As Drawing.Rectangle) As MeasurementBase

    Measurement = CloneMeasurementBaseTrisY(Measurement)
    Measurement.Crop(CropRect)
    Return Measurement

  End Function

  ''' <summary>
  ''' Finds the corners from specified measurement. 
  ''' Function searches the corners in every panel ROI and returns 4 corner points. 
  ''' </summary>
  ''' <param name="m">A measurement</param>
  ''' <returns>Four corners</returns>
  ''' <remarks>
  ''' Function operates on ROI 0, ROI 1, ... If the ROI number is not present in LoadMeasurementLite(), 
  ''' then the whole measurement result returns.
  ''' </remarks>
  Public Overridable Function FindCorners(ByVal m As MeasurementBase, ByRef ROIArray As RegionOfInterest()) As Generic.List(Of Drawing.Point)
    Return FindCorners(m)
  End Function

  ''' <summary>
  ''' The corner search is RegisterActiveDisplayArea's, run with this object's threshold settings on
  ''' a copy of m: the pixels at or above the clip threshold are cropped to, and the four corners of
  ''' the lit area are returned, upper left first, clockwise.
  ''' </summary>
  Public Overridable Function FindCorners(m As MeasurementBase) As Generic.List(Of Drawing.Point)

    Dim Search As New RegisterActiveDisplayArea(ClipThreshold, AdditionalClipping, RegisterActiveDisplayArea.ModeEnum.ClipOutside)
    Search.CropMode = CType(CropMode, RegisterActiveDisplayArea.CropModeEnum)
    Search.BrightSpotCropThreshold = BrightSpotCropThreshold
    If FilterSize.Width > 0 AndAlso FilterSize.Height > 0 Then Search.FilterSize = FilterSize
    If CornerSearchAreaFactor > 0 Then Search.CornerSearchAreaFactor = CornerSearchAreaFactor
    ' Execute takes a Measurement or a MeasurementF; the search leaves m itself unchanged.
    CObj(Search).Execute(CObj(m))

    Dim CornerList As New Generic.List(Of Drawing.Point)
    If Search.CornerPointList IsNot Nothing Then
      For Each p As Drawing.PointF In Search.CornerPointList
        CornerList.Add(Drawing.Point.Round(p))
      Next
    End If
    Return CornerList

  End Function


  ''' <summary>
  ''' ImgArr is indexed (column, row), and nonzero means lit. Rows are scanned top to bottom. A lit
  ''' pixel in the right column starts a leftward scan; otherwise the row only updates the column
  ''' heights.
  ''' </summary>
  Private Function FindCornersFromThresholdedImage(ByVal ImgArr As Single(,), ByVal cropRect As Drawing.Rectangle) As Generic.List(Of Drawing.Point)
    Dim CornerList As Generic.List(Of Drawing.Point)

    ' Both bounds count as inclusive here.
    Dim ImageHeight As Integer = cropRect.Bottom - cropRect.Top + 1, ImageWidth As Integer = cropRect.Right - cropRect.Left + 1
    ' Heights measured from first optical boundary (black -> white) encountered when moving up or down a column.
    Dim Height(), MaxHeight As Integer
    Height = New Integer(ImageHeight - 1) {}
    ' List of right isolated pixels
    Dim Pos As New Drawing.Point
    Dim ArrFindPanels As New Generic.List(Of Drawing.Point)
    Dim ArrUpperLeft As New Generic.List(Of Drawing.Point)
    Dim ArrUpperRight As New Generic.List(Of Drawing.Point)
    Dim ArrLowerLeft As New Generic.List(Of Drawing.Point)
    Dim ArrLowerRight As New Generic.List(Of Drawing.Point)

    Dim row, col As Integer
    Dim searchRow, searchCol As Integer
    Dim DistanceUL, DistanceUR, DistanceLL, DistanceLR As Double
    Dim UL, UR, LL, LR As Drawing.Point
    ' Find upper most panel pixel on the right edge of the Buffer
    ' Uses rising threshold and returns first good row found
    For row = cropRect.Top To cropRect.Bottom
      If ImgArr(cropRect.Right, row) > 0 Then

        For col = cropRect.Right To cropRect.Left Step -1
          If ImgArr(col, row) = 0 Then
            ' A dark pixel after a lit run jumps the row forward by the height of the column to
            ' its right.
            If col < cropRect.Right Then row += Height(col + 1)

          Else
            If (row + Height(col) - Height(col + 1)) < cropRect.Bottom Then
              Pos = New Drawing.Point(cropRect.Right, row - 1)
              ' Recurses on the band of MaxHeight rows just above the row found.
              ArrFindPanels = DirectCast(FindCornersFromThresholdedImage(ImgArr, New Drawing.Rectangle(cropRect.Left, Pos.Y - MaxHeight, cropRect.Width, MaxHeight)), Generic.List(Of Drawing.Point))
              ' Find lower left and lower right corners

              ' Upper right corner is the first one encountered on the top
              ' Searching from left to right
              UR = ArrFindPanels(0)
              For Each pixel In ArrFindPanels
                If (pixel.Y < UR.Y) Then UR = pixel
                ' Lower left corner is the first one encountered on the left,
                ' Searching from top to bottom.
                LL = pixel
                For searchRow = cropRect.Top To cropRect.Bottom
                  If ImgArr(pixel.X, searchRow) > 0 Then
                    For searchCol = pixel.X To cropRect.Right
                      If ImgArr(searchCol, searchRow) = 0 Then
                        LL = New Drawing.Point(searchCol - 1, searchRow)
                        ' Setting both loop variables to their end values makes Next leave both
                        ' loops.
                        searchRow = cropRect.Bottom
                        searchCol = cropRect.Right
                      End If
                    Next
                  End If
                Next
                ' Upper left corner is the first one encountered on the left,
                ' Searching from bottom to top.
                UL = LL
                For searchRow = cropRect.Bottom To cropRect.Top Step -1
                  If ImgArr(pixel.X, searchRow) > 0 Then
                    For searchCol = pixel.X To cropRect.Right
                      If ImgArr(searchCol, searchRow) = 0 Then
                        UL = New Drawing.Point(searchCol - 1, searchRow)
                        searchRow = cropRect.Top
                        searchCol = cropRect.Right
                      End If
                    Next
                  End If
                Next
                ' Lower right corner is the first one encountered on the right,
                ' Searching from bottom to top.
                LR = UR
                For searchRow = cropRect.Bottom To cropRect.Top Step -1
                  If ImgArr(pixel.X, searchRow) > 0 Then
                    For searchCol = pixel.X To cropRect.Left Step -1
                      If ImgArr(searchCol, searchRow) = 0 Then
                        LR = New Drawing.Point(searchCol + 1, searchRow)
                        searchRow = cropRect.Top
                        searchCol = cropRect.Left
                      End If
                    Next
                  End If
                Next

                ' Detect the four corner points.
                ' Rank by closeness to the buffer top and buffer left edge
                If pixel.X <> UL.X Then
                  ' Distance from the buffer origin; for example, (3,4) gives 5. The smallest
                  ' value is the point nearest the top left.
                  DistanceUL = Math.Sqrt(UL.X * UL.X + UL.Y * UL.Y)
                  DistanceUR = Math.Sqrt(UR.X * UR.X + UR.Y * UR.Y)
                  DistanceLL = Math.Sqrt(LL.X * LL.X + LL.Y * LL.Y)
                  DistanceLR = Math.Sqrt(LR.X * LR.X + LR.Y * LR.Y)
                End If
                ArrUpperLeft.Add(UL)
                ArrUpperRight.Add(UR)
                ArrLowerLeft.Add(LL)
                ArrLowerRight.Add(LR)

              Next

              '' Move Buffer pointer to the non-panel area after till the next pulse
              row += 1
            Else
              ' Row + Height(col) - Height(col + 1) = 1992 = above the uppermost panel
              row = cropRect.Bottom
              ' Together with row set to Bottom, this ends both loops.
              col = cropRect.Left - 1
            End If
          End If
        Next

      Else
        ' Height counts consecutive lit rows per column and resets to 0 on a dark pixel. For
        ' example, a column with three lit rows in a row gives 3. MaxHeight keeps the largest run
        ' seen.
        Height(0) = 0
        For col = cropRect.Right To cropRect.Left + 1 Step -1
          If ImgArr(col, row) > 0 Then
            Height(col - cropRect.Left) += 1
            ' If the first pixel encountered is white, the column height
            ' must be 1. Assigned to 2 just for convenience.  
            If col = cropRect.Right AndAlso Height(cropRect.Right - cropRect.Left) = 1 Then Height(cropRect.Right - cropRect.Left) = 2
            MaxHeight = Math.Max(MaxHeight, Height(col - cropRect.Left))
          Else
            Height(col - cropRect.Left) = 0
          End If
        Next
      End If
    Next

    CornerList = New Generic.List(Of Drawing.Point)

    Return CornerList

  End Function
  ''' <summary>
  ''' Check if the pixel is an isolated pixel.
  ''' </summary>
  ''' <param name="ImgArr">1 for lit pixel; 0 for dark pixel.</param>
  ''' <param name="col">Column pixel</param>
  ''' <param name="row">Row pixel</param>
  ''' <returns></returns>
  ''' <remarks>Check if the (col, row) pixel is an isolated pixel.</remarks>
  Private Function IsIsolatedPixel(ByVal ImgArr As Single(,), ByVal col As Integer, ByVal row As Integer) As Boolean

    ' Pixel on the extreme edge of the buffer is considered an isolated pixel
    If col = 0 OrElse col = (ImgArr.GetLength(0) - 1) OrElse row = 0 OrElse row = (ImgArr.GetLength(1) - 1) Then
      Return True
    Else
      If (ImgArr(col, row) = 0) Then
        Return True
      Else
        ' A lit pixel counts as isolated only when all eight neighbours are dark. The border check
        ' above keeps the neighbour indexes inside the buffer.
        If ImgArr(col - 1, row - 1) = 0 AndAlso ImgArr(col - 1, row) = 0 AndAlso ImgArr(col - 1, row + 1) = 0 Then
          If ImgArr(col, row - 1) = 0 AndAlso ImgArr(col, row + 1) = 0 Then
            If ImgArr(col + 1, row - 1) = 0 AndAlso ImgArr(col + 1, row) = 0 AndAlso ImgArr(col + 1, row + 1) = 0 Then
              Return True
            End If
          End If
        End If
      End If
    End If
    Return False
  End Function

  ''' <summary>
  ''' After this, mCornerPointList and the caller's list are the same object. The additional
  ''' clipping itself is applied to the registered measurement, not to corner lists.
  ''' </summary>
  Private Sub ApplyNegativeAdditionalClipping(CornerPoints As Generic.List(Of Drawing.Point))
    Dim CornerPointsCopyForNegativeAdditionalClipping As New Generic.List(Of System.Drawing.Point)(CornerPoints)
    mCornerPointList = CornerPoints
    CornerPoints = CornerPointsCopyForNegativeAdditionalClipping
  End Sub

  ''' <summary>
  ''' Unlike ConvertPhysicalCornersToPixelCoordinates, this also records the physical corners.
  ''' </summary>
  Private Sub ConvertPhysicalCornersToPixelCorners(ByVal PhysicalCorners As Drawing.PointF(), ByVal m As MeasurementBase)

    mPhysicalCorners = PhysicalCorners
    ConvertPhysicalCornersToPixelCoordinates(PhysicalCorners, m)

  End Sub

  Private Sub ConvertPhysicalCornersToPixelCoordinates(ByVal PhysicalCorners As Drawing.PointF(), ByVal m As MeasurementBase)
    mCornerPointList = PhysicalCorners.Select(Function(p) m.PhysicalToPixel(p)).ToList()

  End Sub

  ''' <summary>
  ''' The corner check raises CornersFound first, then PreCalculate stores the coefficients.
  ''' RegistrationApplied is raised only after the registered measurement exists. Without four
  ''' corners, the clipping is applied and ApplicationException is thrown.
  ''' </summary>
  Private Function PerformRegistrationBase(ByVal m As MeasurementBase, ByVal CornerPoints As Generic.List(Of Drawing.Point)) As MeasurementBase

    If CornersAreFound(CornerPoints, m) Then

      PreCalculate(m, CornerPoints)

      mCornerPointList = CornerPoints

      Dim RegisteredMeas As MeasurementBase = PerformRegistration(m, CornerPoints)

      OnRegistrationApplied()

      Return RegisteredMeas

    Else
      ApplyNegativeAdditionalClipping(CornerPoints)

      Throw New ApplicationException("Cannot locate enough pattern corners")

    End If

  End Function

  Private Function CornersAreFound(ByVal CornerPoints As Generic.List(Of Drawing.Point), ByVal m As MeasurementBase) As Boolean

    ' Exactly four points count as found; Nothing, three or five do not.
    If Not CornerPoints Is Nothing AndAlso CornerPoints.Count = 4 Then

      'The corners are found at this point.
      OnCornersFound()

      ' Runs after CornersFound is raised, so handlers see the event before any size measurement.
      If Me.UseKnownDisplaySize Then MeasureDisplaySize(CornerPoints, m)

      Return True

    End If

    Return False

  End Function

  Private Function MeasureDisplaySize(ByVal CornerList As Generic.List(Of Drawing.Point), ByVal meas As MeasurementBase) As Drawing.SizeF

    If CornerList Is Nothing Then Return Nothing

    ' Each side averages two opposite edges. For example, a left edge of 100 and a right edge of
    ' 102 give a height of 101.
    Dim DisplayHeight As Double = 0.5 * (DistanceBetween2Points(CornerList.Item(3), CornerList.Item(0)) + DistanceBetween2Points(CornerList.Item(2), CornerList.Item(1)))
    Dim DisplayWidth As Double = 0.5 * (DistanceBetween2Points(CornerList.Item(0), CornerList.Item(1)) + DistanceBetween2Points(CornerList.Item(3), CornerList.Item(2)))

    Dim ClosestDisplaySize As Drawing.SizeF

    Return ClosestDisplaySize

  End Function
  Private Function DistanceBetween2Points(ByVal P1 As Drawing.PointF, ByVal P2 As Drawing.PointF) As Double

    ' Points widen implicitly to PointF here.
    Return Math.Sqrt((P1.X - P2.X) ^ 2 + (P1.Y - P2.Y) ^ 2)

  End Function

  ''' <summary>
  ''' Averages the four edge angles, in degrees. An edge with equal X at both ends divides by zero
  ''' and gives plus or minus 90 degrees; a zero-length edge gives NaN. For example, a top edge from
  ''' (0,0) to (100,2) gives atan(0.02), about 1.15 degrees.
  ''' </summary>
  Private Function MeasureImageRotation(ByVal CornerList As Generic.List(Of Drawing.Point)) As Double
    Dim AngleLeft, AngleRight, AngleTop, AngleBottom, Angle As Double

    AngleLeft = Math.Atan(CDbl(CornerList(3).Y - CornerList(0).Y) / CDbl(CornerList(3).X - CornerList(0).X))
    AngleRight = Math.Atan(CDbl(CornerList(2).Y - CornerList(1).Y) / CDbl(CornerList(2).X - CornerList(1).X))
    AngleTop = Math.Atan(CDbl(CornerList(1).Y - CornerList(0).Y) / CDbl(CornerList(1).X - CornerList(0).X))
    AngleBottom = Math.Atan(CDbl(CornerList(2).Y - CornerList(3).Y) / CDbl(CornerList(2).X - CornerList(3).X))

    Angle = ((AngleLeft + AngleRight + AngleTop + AngleBottom) * (180 / Math.PI)) / 4

    Return Angle

  End Function

#End Region

End Class
