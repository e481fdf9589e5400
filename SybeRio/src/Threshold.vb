' Applies floor or ceiling thresholds to the tristimulus channels of a measurement and returns the
' result as a modified clone. Each class keeps its settings in fields. EvaluateThresholdValue
' turns those settings into a CIEColor limit: either the stored value itself, or a percentage of a
' mean or peak read from the source measurement. Threshold converts that limit to the units of the
' channel arrays, runs it over each selected channel and writes the arrays back. Threshold works
' on Short arrays through ImageProcessUnsafe and can process the inside or outside of a rectangle,
' while ThresholdComplexF works on Single images paired with ComplexF data and zeroes both at the
' same pixels with its own private loops.
Imports SybeRioCS
''' <summary>
''' Settings for thresholding Short-valued measurements; an instance can be reused across calls
''' because Threshold restores mThresholdValue after borrowing it to evaluate the replacement.
''' </summary>
Public Class Threshold

#Region "Members"
  ''' <summary>
  ''' Limit read by EvaluateThresholdValue: an absolute value for AbsoluteValue, otherwise a
  ''' percentage that is divided by 100 there.
  ''' </summary>
  Private mThresholdValue As Single
  Private mMethod As ImageProcess.ThresholdMethod
  ''' <summary>
  ''' When nonzero, evaluated by the same method as the threshold to give the value written over
  ''' rejected pixels; zero leaves the replacement at 0 in every channel.
  ''' </summary>
  Private mReplacementValue As Short
  ''' <summary>
  ''' Only Floor is tested for; any other value takes the ceiling branch.
  ''' </summary>
  Private mType As ImageProcess.ThresholdType
  ''' <summary>
  ''' When set, the other two channels are passed along with the tested one; ignored for
  ''' monochromatic measurements.
  ''' </summary>
  Private mMaskImages As Boolean
#End Region

#Region "Constructors"
  ''' <summary>
  ''' Leaves every field at its type default (threshold 0, replacement 0, masking off) until the
  ''' properties are set.
  ''' </summary>
  Public Sub New()

  End Sub
  Public Sub New(ByVal ThresholdValue As Single, ByVal Method As ImageProcess.ThresholdMethod, ByVal Type As ImageProcess.ThresholdType, ByVal ReplacementValue As Short, Optional ByVal MaskImages As Boolean = False)
    mThresholdValue = ThresholdValue
    mMethod = Method
    mType = Type
    mReplacementValue = ReplacementValue
    mMaskImages = MaskImages
  End Sub
#End Region

#Region "Properties"
  Public Property Method() As ImageProcess.ThresholdMethod
    Get
      Return mMethod
    End Get
    Set(ByVal Value As ImageProcess.ThresholdMethod)
      mMethod = Value
    End Set
  End Property
  Public Property ThresholdValue() As Single
    Get
      Return mThresholdValue
    End Get
    Set(ByVal Value As Single)
      mThresholdValue = Value
    End Set
  End Property
  Public Property ReplacementValue() As Short
    Get
      Return mReplacementValue
    End Get
    Set(ByVal Value As Short)
      mReplacementValue = Value
    End Set
  End Property
  Public Property Type() As ImageProcess.ThresholdType
    Get
      Return mType
    End Get
    Set(ByVal Value As ImageProcess.ThresholdType)
      mType = Value
    End Set
  End Property
  Public Property MaskImages() As Boolean
    Get
      Return mMaskImages
    End Get
    Set(ByVal Value As Boolean)
      mMaskImages = Value
    End Set
  End Property
#End Region

#Region "Methods"
  ''' <summary>
  ''' Returns the limit as a CIEColor in the measurement's calibrated units, or Nothing when m is
  ''' Nothing. TristimlusType only matters for PercentOfMax, where it picks the channel searched for
  ''' the peak; the percentage scaling applies to all three components.
  ''' </summary>
  Public Function EvaluateThresholdValue(ByVal m As Measurement, ByVal TristimlusType As MeasurementBase.TristimlusType, ByVal Rect As System.Drawing.Rectangle) As CIEColor
    Dim ReturnValue As CIEColor
    If m Is Nothing Then Return Nothing
    ReturnValue = Nothing

    ' Monochromatic data is searched on Y regardless of the channel asked for.
    If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
      TristimlusType = MeasurementBase.TristimlusType.TrisY
    End If

    Dim RectangleToAnalyze As Rectangle
    ' Rect = Nothing compares against the all-zero Rectangle; that case and a zero-size rectangle
    ' at any position both mean the whole image, spanning NbrCols - 1 by NbrRows - 1.
    If Rect = Nothing Then
      RectangleToAnalyze = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
    Else
      If Rect.Width = 0 And Rect.Height = 0 Then
        RectangleToAnalyze = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
      Else
        RectangleToAnalyze = New Rectangle(Rect.X, Rect.Y, Rect.Width, Rect.Height)
      End If
    End If

    Select Case mMethod
      Case ImageProcess.ThresholdMethod.AbsoluteValue
        ' The same value is used for the X, Y and Z components.
        ReturnValue = New CIEColor(mThresholdValue, mThresholdValue, mThresholdValue)
      ' Mean inside a 10-pixel circle at the image centre, scaled by the percentage; e.g. a mean Y
      ' of 200 with ThresholdValue 25 gives a Y limit of 50.
      Case ImageProcess.ThresholdMethod.PercentOfMeanNearCenter
        Dim Circ As New ROICircle(DistanceScaleType.Pixels, 10.0F)
        ' The size stays in pixels while the centre is read as a fraction of the image, which
        ' keeps the circle in the middle whatever the image size.
        Circ.LocationDistanceScale = DistanceScaleType.Relative
        Circ.Center(m) = New System.Drawing.PointF(0.5F, 0.5F)
        Dim ROIColor As CIEColor = m.GetColor(Circ)
        ReturnValue = ROIColor * mThresholdValue / 100.0F
      Case ImageProcess.ThresholdMethod.PercentOfMax
        Dim PeakLocation As Drawing.Point
        Dim PeakValue As Single
        Dim MinLocation As Drawing.Point
        Dim MinValue As Single
        ' Searches the requested channel inside the rectangle with a 3 by 3 size; only
        ' PeakLocation is used afterwards.
        m.FindMinMax(TristimlusType, New Size(3, 3), RectangleToAnalyze, PeakValue, PeakLocation, MinValue, MinLocation)
        ' The limit is a percentage of the mean in a 10-pixel circle around the peak rather than
        ' of the peak pixel alone, so all three components come from the same area.
        Dim circ As New ROICircle(DistanceScaleType.Pixels, 10.0F)
        circ.LocationDistanceScale = DistanceScaleType.Pixels
        circ.Center(m) = New System.Drawing.PointF(PeakLocation.X, PeakLocation.Y)
        Dim ROIColor As CIEColor = m.GetColor(circ)
        ReturnValue = ROIColor * mThresholdValue / 100.0F
      Case ImageProcess.ThresholdMethod.PercentOfMean
        ' Mean over the whole analysed rectangle, scaled by the percentage.
        Dim RR As New ROIRectangle(RectangleToAnalyze)
        RR.LocationDistanceScale = DistanceScaleType.Pixels
        Dim ROIColor As CIEColor = m.GetColor(RR)
        ReturnValue = ROIColor * mThresholdValue / 100.0F
    End Select

    Return ReturnValue

  End Function
  ''' <summary>
  ''' Returns a clone of m whose X, Y and Z Short arrays have been thresholded; m is only read, to
  ''' evaluate limits. Region chooses whether the pixels inside Rect or outside it are processed.
  ''' </summary>
  Public Function Threshold(ByVal m As Measurement, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As System.Drawing.Rectangle, Optional ByVal Region As ImageProcess.ThresholdRegion = ImageProcess.ThresholdRegion.Inside_Rect) As Measurement
    Dim X As Short(,) = Nothing
    Dim Y As Short(,) = Nothing
    Dim Z As Short(,) = Nothing
    ' B is the effective masking flag, so the stored MaskImages setting is left unchanged for
    ' monochromatic input.
    Dim B As Boolean = mMaskImages

    If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
      TristimType = SybeRioCS.TristimType.TrisY
      B = False
    End If

    Dim Threshold1 As MeasurementBase.TristimlusType
    Dim Threshold2 As MeasurementBase.TristimlusType
    ' Picks the first and last channel for the loop below: XYZ spans TrisX to TrisZ, and a single
    ' channel gives a one-pass loop.
    Select Case TristimType
      Case SybeRioCS.TristimType.TrisXYZ
        Threshold1 = MeasurementBase.TristimlusType.TrisX
        Threshold2 = MeasurementBase.TristimlusType.TrisZ
      Case SybeRioCS.TristimType.TrisX
        Threshold1 = MeasurementBase.TristimlusType.TrisX
        Threshold2 = MeasurementBase.TristimlusType.TrisX
      Case SybeRioCS.TristimType.TrisY
        Threshold1 = MeasurementBase.TristimlusType.TrisY
        Threshold2 = MeasurementBase.TristimlusType.TrisY
      Case SybeRioCS.TristimType.TrisZ
        Threshold1 = MeasurementBase.TristimlusType.TrisZ
        Threshold2 = MeasurementBase.TristimlusType.TrisZ
    End Select
    ' All changes go to the clone's arrays, which are written back into it after the loop.
    Dim NewM As Measurement = m.Clone()
    X = NewM(MeasurementBase.TristimlusType.TrisX)
    Y = NewM(MeasurementBase.TristimlusType.TrisY)
    Z = NewM(MeasurementBase.TristimlusType.TrisZ)

    Dim ReplacementUse As CIEColor = Nothing
    Dim ReplacementSave As CIEColor = New CIEColor(0.0F, 0.0F, 0.0F)
    ' Outside PercentOfMax the limit does not depend on the channel, so it is evaluated once and
    ' the TrisX argument has no effect.
    If mMethod <> ImageProcess.ThresholdMethod.PercentOfMax Then
      ' Conversion to raw array units divides by the photometric conversion factor, then by
      ' TrisScaleFactor; e.g. a limit of 100 with factor 1 and scale 0.1 becomes 1000.
      ReplacementUse = EvaluateThresholdValue(m, MeasurementBase.TristimlusType.TrisX, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
      ReplacementUse = ReplacementUse / m.TrisScaleFactor
      If mReplacementValue <> 0 Then
        ' The replacement is evaluated by the same method by putting it in mThresholdValue for one
        ' call; the saved value must be restored, or later evaluations would use the replacement
        ' as the limit.
        Dim SingleSave As Single = mThresholdValue
        mThresholdValue = mReplacementValue
        ReplacementSave = EvaluateThresholdValue(m, MeasurementBase.TristimlusType.TrisX, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        ReplacementSave = ReplacementSave / m.TrisScaleFactor
        mThresholdValue = SingleSave
      End If
    End If

    ' Clamping to the Short range keeps the CShort conversions below from overflowing; e.g. a raw
    ' limit of 40000 becomes 32767.
    If mMethod <> ImageProcess.ThresholdMethod.PercentOfMax Then
      'Convert the threshold values to short values
      ReplacementUse.X = Math.Max(ReplacementUse.X, Short.MinValue)
      ReplacementUse.Y = Math.Max(ReplacementUse.Y, Short.MinValue)
      ReplacementUse.Z = Math.Max(ReplacementUse.Z, Short.MinValue)

      ReplacementUse.X = Math.Min(ReplacementUse.X, Short.MaxValue)
      ReplacementUse.Y = Math.Min(ReplacementUse.Y, Short.MaxValue)
      ReplacementUse.Z = Math.Min(ReplacementUse.Z, Short.MaxValue)
    End If

    ' Steps through the enum values one by one from Threshold1 to Threshold2.
    For ThresholdedType As MeasurementBase.TristimlusType = Threshold1 To Threshold2
      ' PercentOfMax depends on where each channel peaks, so its limit and replacement are
      ' evaluated per channel, from m rather than from the arrays being modified.
      If mMethod = ImageProcess.ThresholdMethod.PercentOfMax Then
        ReplacementUse = EvaluateThresholdValue(m, ThresholdedType, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        ReplacementUse = ReplacementUse / m.TrisScaleFactor
        If mReplacementValue <> 0 Then
          Dim SingleSave As Single = mThresholdValue
          mThresholdValue = mReplacementValue
          ReplacementSave = EvaluateThresholdValue(m, ThresholdedType, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
          ReplacementSave = ReplacementSave / m.TrisScaleFactor
          mThresholdValue = SingleSave
        End If
      End If
      ' Both values are clamped here as well because the PercentOfMax values are only computed
      ' inside the loop and ReplacementSave is not clamped above.
      ReplacementUse = ClampToShort(ReplacementUse)
      ReplacementSave = ClampToShort(ReplacementSave)

      ' Inside_Rect uses the Image routines and Outside_Rect the Border routines; Floor selects
      ' the Threshold variants and any other type the Ceiling ones.
      Select Case Region
        Case ImageProcess.ThresholdRegion.Inside_Rect
          Select Case ThresholdedType
            Case MeasurementBase.TristimlusType.TrisX
              ' With masking, the tested channel is passed first and the other two follow, each
              ' paired with its replacement component in the same order; without it only the
              ' tested channel is passed.
              If B Then
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdImage(X, Y, Z, CShort(ReplacementUse.X), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), CShort(ReplacementSave.Z), Rect)
                Else
                  ImageProcessUnsafe.CeilingImage(X, Y, Z, CShort(ReplacementUse.X), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), CShort(ReplacementSave.Z), Rect)
                End If
              Else
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdImage(X, CShort(ReplacementUse.X), CShort(ReplacementSave.X), Rect)
                Else
                  ImageProcessUnsafe.CeilingImage(X, CShort(ReplacementUse.X), CShort(ReplacementSave.X), Rect)
                End If
              End If
            Case MeasurementBase.TristimlusType.TrisY
              If B Then
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdImage(Y, X, Z, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), CShort(ReplacementSave.X), CShort(ReplacementSave.Z), Rect)
                Else
                  ImageProcessUnsafe.CeilingImage(Y, X, Z, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), CShort(ReplacementSave.X), CShort(ReplacementSave.Z), Rect)
                End If
              Else
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdImage(Y, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), Rect)
                Else
                  ImageProcessUnsafe.CeilingImage(Y, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), Rect)
                End If
              End If
            Case MeasurementBase.TristimlusType.TrisZ
              If B Then
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdImage(Z, X, Y, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), Rect)
                Else
                  ImageProcessUnsafe.CeilingImage(Z, X, Y, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), Rect)
                End If
              Else
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdImage(Z, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), Rect)
                Else
                  ImageProcessUnsafe.CeilingImage(Z, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), Rect)
                End If
              End If
          End Select
        Case ImageProcess.ThresholdRegion.Outside_Rect
          Select Case ThresholdedType
            Case MeasurementBase.TristimlusType.TrisX
              If B Then
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdBorder(X, Y, Z, CShort(ReplacementUse.X), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), CShort(ReplacementSave.Z), Rect)
                Else
                  ImageProcessUnsafe.CeilingBorder(X, Y, Z, CShort(ReplacementUse.X), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), CShort(ReplacementSave.Z), Rect)
                End If
              Else
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdBorder(X, CShort(ReplacementUse.X), CShort(ReplacementSave.X), Rect)
                Else
                  ImageProcessUnsafe.CeilingBorder(X, CShort(ReplacementUse.X), CShort(ReplacementSave.X), Rect)
                End If
              End If
            Case MeasurementBase.TristimlusType.TrisY
              If B Then
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdBorder(Y, X, Z, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), CShort(ReplacementSave.X), CShort(ReplacementSave.Z), Rect)
                Else
                  ImageProcessUnsafe.CeilingBorder(Y, X, Z, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), CShort(ReplacementSave.X), CShort(ReplacementSave.Z), Rect)
                End If
              Else
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdBorder(Y, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), Rect)
                Else
                  ImageProcessUnsafe.CeilingBorder(Y, CShort(ReplacementUse.Y), CShort(ReplacementSave.Y), Rect)
                End If
              End If
            Case MeasurementBase.TristimlusType.TrisZ
              If B Then
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdBorder(Z, X, Y, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), Rect)
                Else
                  ImageProcessUnsafe.CeilingBorder(Z, X, Y, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), CShort(ReplacementSave.X), CShort(ReplacementSave.Y), Rect)
                End If
              Else
                If mType = ImageProcess.ThresholdType.Floor Then
                  ImageProcessUnsafe.ThresholdBorder(Z, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), Rect)
                Else
                  ImageProcessUnsafe.CeilingBorder(Z, CShort(ReplacementUse.Z), CShort(ReplacementSave.Z), Rect)
                End If
              End If
          End Select
      End Select
    Next
    ' Writes the processed arrays back into the clone with its existing scale factor, so the raw
    ' values keep the scale they were converted with.
    NewM.SetTristimulusArrays(X, Y, Z, NewM.TrisScaleFactor)

    Return NewM


  End Function
  ''' <summary>
  ''' Limits each component of c to the Short range.
  ''' </summary>
  Private Shared Function ClampToShort(ByVal c As CIEColor) As CIEColor
    ' Max first raises values below -32768, then Min lowers values above 32767; e.g. -50000
    ' becomes -32768 while 1.5 stays 1.5, rounding being left to CShort.
    c.X = Math.Min(Math.Max(c.X, Short.MinValue), Short.MaxValue)
    c.Y = Math.Min(Math.Max(c.Y, Short.MinValue), Short.MaxValue)
    c.Z = Math.Min(Math.Max(c.Z, Short.MinValue), Short.MaxValue)
    Return c
  End Function


#End Region


End Class
''' <summary>
''' Settings for thresholding measurements whose channels are held both as Single images and as
''' ComplexF data; rejected pixels are set to zero in both.
''' </summary>
Public Class ThresholdComplexF

#Region "Members"
  Private mThresholdValue As Single
  Private mMethod As ImageProcess.ThresholdMethod
  Private mReplacementValue As Fourier.ComplexF
  Private mType As ImageProcess.ThresholdType
  Private mMaskImages As Boolean
#End Region

#Region "Constructors"
  Public Sub New()

  End Sub
  Public Sub New(ByVal ThresholdValue As Single, ByVal Method As ImageProcess.ThresholdMethod, ByVal Type As ImageProcess.ThresholdType, ByVal ReplacementValue As Fourier.ComplexF, Optional ByVal MaskImages As Boolean = False)
    mThresholdValue = ThresholdValue
    mMethod = Method
    mType = Type
    mReplacementValue = ReplacementValue
    mMaskImages = MaskImages
  End Sub
#End Region

#Region "Properties"
  Public Property Method() As ImageProcess.ThresholdMethod
    Get
      Return mMethod
    End Get
    Set(ByVal Value As ImageProcess.ThresholdMethod)
      mMethod = Value
    End Set
  End Property
  Public Property ThresholdValue() As Single
    Get
      Return mThresholdValue
    End Get
    Set(ByVal Value As Single)
      mThresholdValue = Value
    End Set
  End Property
  Public Property ReplacementValue() As Fourier.ComplexF
    Get
      Return mReplacementValue
    End Get
    Set(ByVal Value As Fourier.ComplexF)
      mReplacementValue = Value
    End Set
  End Property
  Public Property Type() As ImageProcess.ThresholdType
    Get
      Return mType
    End Get
    Set(ByVal Value As ImageProcess.ThresholdType)
      mType = Value
    End Set
  End Property
  Public Property MaskImages() As Boolean
    Get
      Return mMaskImages
    End Get
    Set(ByVal Value As Boolean)
      mMaskImages = Value
    End Set
  End Property
#End Region

#Region "Methods"
  ''' <summary>
  ''' Same evaluation as in Threshold, reading colours through MeasurementF, except that
  ''' PercentOfMax takes the colour of the single peak pixel instead of a circle around it.
  ''' </summary>
  Public Function EvaluateThresholdValue(ByVal m As MeasurementComplexF, ByVal TristimlusType As MeasurementBase.TristimlusType, ByVal Rect As System.Drawing.Rectangle) As CIEColor
    Dim ReturnValue As CIEColor
    If m Is Nothing Then Return Nothing
    ReturnValue = Nothing

    If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
      TristimlusType = MeasurementBase.TristimlusType.TrisY
    End If

    Dim RectangleToAnalyze As Rectangle
    If Rect = Nothing Then
      RectangleToAnalyze = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
    Else
      If Rect.Width = 0 And Rect.Height = 0 Then
        RectangleToAnalyze = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
      Else
        RectangleToAnalyze = New Rectangle(Rect.X, Rect.Y, Rect.Width, Rect.Height)
      End If
    End If

    Select Case mMethod
      Case ImageProcess.ThresholdMethod.AbsoluteValue
        ReturnValue = New CIEColor(mThresholdValue, mThresholdValue, mThresholdValue)
      Case ImageProcess.ThresholdMethod.PercentOfMeanNearCenter
        Dim Circ As New ROICircle(DistanceScaleType.Pixels, 10.0F)
        Circ.LocationDistanceScale = DistanceScaleType.Relative
        Circ.Center(m) = New System.Drawing.PointF(0.5F, 0.5F)
        ' m is converted to MeasurementF to read colours, so that conversion must succeed for
        ' every method except AbsoluteValue.
        Dim ROIColor As CIEColor = CType(m, MeasurementF).GetColor(Circ)
        ReturnValue = ROIColor * mThresholdValue / 100.0F
      Case ImageProcess.ThresholdMethod.PercentOfMax
        Dim PeakLocation As Drawing.Point
        Dim PeakValue As Single
        Dim MinLocation As Drawing.Point
        Dim MinValue As Single
        ' The peak is searched with a 1 by 1 size, and the colour is read at that exact pixel.
        CType(m, MeasurementF).FindMinMax(TristimlusType, New Size(1, 1), RectangleToAnalyze, PeakValue, PeakLocation, MinValue, MinLocation)
        Dim ROIColor As CIEColor = CType(m, MeasurementF).GetColor(PeakLocation.X, PeakLocation.Y)
        ReturnValue = ROIColor * mThresholdValue / 100.0F
      Case ImageProcess.ThresholdMethod.PercentOfMean
        Dim RR As New ROIRectangle(RectangleToAnalyze)
        RR.LocationDistanceScale = DistanceScaleType.Pixels
        Dim ROIColor As CIEColor = CType(m, MeasurementF).GetColor(RR)
        ReturnValue = ROIColor * mThresholdValue / 100.0F
    End Select

    Return ReturnValue

  End Function
  ''' <summary>
  ''' Returns a clone of m with Single images and ComplexF data zeroed wherever the tested channel
  ''' fails the limit inside Rect; this version has no outside-region option and writes zero rather
  ''' than a replacement value.
  ''' </summary>
  Public Function Threshold(ByVal m As MeasurementComplexF, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As System.Drawing.Rectangle) As MeasurementComplexF

    Dim X() As Fourier.ComplexF = Nothing
    Dim Y() As Fourier.ComplexF = Nothing
    Dim Z() As Fourier.ComplexF = Nothing
    ' Clamps each edge into the image so the helper loops, which run up to Right and Bottom
    ' inclusive, stay inside the arrays; e.g. Rect(-5, 10, 50, 20) on 40 columns gives Left 0,
    ' Right min(45, 39) = 39 and width 39.
    If Rect <> Nothing Then
      Dim Left As Integer = Rect.Left
      Left = Math.Max(Left, 0)
      Left = Math.Min(Left, m.NbrCols - 1)
      Dim Right As Integer = Rect.Right
      Right = Math.Max(Right, 0)
      Right = Math.Min(Right, m.NbrCols - 1)

      Dim Top As Integer = Rect.Top
      Top = Math.Max(Top, 0)
      Top = Math.Min(Top, m.NbrRows - 1)
      Dim Bottom As Integer = Rect.Bottom
      Bottom = Math.Max(Bottom, 0)
      Bottom = Math.Min(Bottom, m.NbrRows - 1)
      ' A rectangle lying entirely above and left of the image collapses to (0, 0, 0, 0), which
      ' equals Nothing again and is then treated as the whole image.
      Rect = New Rectangle(Left, Top, Right - Left, Bottom - Top)
    End If

    ' Effective masking flag, turned off below for monochromatic input without changing
    ' MaskImages.
    Dim B As Boolean = mMaskImages

    If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
      TristimType = SybeRioCS.TristimType.TrisY
      B = False
    End If
    Dim X4DS As Single(,) = Nothing
    Dim Y4DS As Single(,) = Nothing
    Dim Z4DS As Single(,) = Nothing
    Dim NewM As MeasurementComplexF = m.Clone(True)
    ' Two views of each channel are taken from the clone: the Single image used for the
    ' comparisons and the ComplexF data zeroed alongside it.
    X4DS = NewM(MeasurementBase.TristimlusType.TrisX)
    Y4DS = NewM(MeasurementBase.TristimlusType.TrisY)
    Z4DS = NewM(MeasurementBase.TristimlusType.TrisZ)


    ' GetData gives one flat array per channel, which the helpers address as row * columns +
    ' column.
    X = NewM.GetData(MeasurementBase.TristimlusType.TrisX)
    Y = NewM.GetData(MeasurementBase.TristimlusType.TrisY)
    Z = NewM.GetData(MeasurementBase.TristimlusType.TrisZ)


    Dim ReplacementUse As CIEColor = Nothing
    Dim ReplacementSave As CIEColor = New CIEColor(0.0F, 0.0F, 0.0F)
    ' Converted by the photometric factor only; unlike in Threshold, TrisScaleFactor is not
    ' applied.
    If mMethod <> ImageProcess.ThresholdMethod.PercentOfMax Then
      ReplacementUse = EvaluateThresholdValue(m, MeasurementBase.TristimlusType.TrisX, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
    End If

    Dim Threshold1 As MeasurementBase.TristimlusType
    Dim Threshold2 As MeasurementBase.TristimlusType
    Select Case TristimType
      Case SybeRioCS.TristimType.TrisXYZ
        Threshold1 = MeasurementBase.TristimlusType.TrisX
        Threshold2 = MeasurementBase.TristimlusType.TrisZ
      Case SybeRioCS.TristimType.TrisX
        Threshold1 = MeasurementBase.TristimlusType.TrisX
        Threshold2 = MeasurementBase.TristimlusType.TrisX
      Case SybeRioCS.TristimType.TrisY
        Threshold1 = MeasurementBase.TristimlusType.TrisY
        Threshold2 = MeasurementBase.TristimlusType.TrisY
      Case SybeRioCS.TristimType.TrisZ
        Threshold1 = MeasurementBase.TristimlusType.TrisZ
        Threshold2 = MeasurementBase.TristimlusType.TrisZ
    End Select
    For ThresholdedType As MeasurementBase.TristimlusType = Threshold1 To Threshold2
      ' PercentOfMax is evaluated per channel from m because its limit depends on that channel's
      ' peak.
      If mMethod = ImageProcess.ThresholdMethod.PercentOfMax Then
        ReplacementUse = EvaluateThresholdValue(m, ThresholdedType, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
      End If
      Select Case ThresholdedType
        Case MeasurementBase.TristimlusType.TrisX
          ' With masking, the tested channel's image and data go first, followed by the other two
          ' in the same order for both kinds of array.
          If B Then
            If mType = ImageProcess.ThresholdType.Floor Then
              ThresholdImage(X4DS, Y4DS, Z4DS, X, Y, Z, ReplacementUse.X, Rect)
            Else
              CeilingImage(X4DS, Y4DS, Z4DS, X, Y, Z, ReplacementUse.X, Rect)
            End If
          Else
            If mType = ImageProcess.ThresholdType.Floor Then
              ThresholdImage(X4DS, X, ReplacementUse.X, Rect)
            Else
              CeilingImage(X4DS, X, ReplacementUse.X, Rect)
            End If
          End If
        Case MeasurementBase.TristimlusType.TrisY
          If B Then
            If mType = ImageProcess.ThresholdType.Floor Then
              ThresholdImage(Y4DS, X4DS, Z4DS, Y, X, Z, ReplacementUse.Y, Rect)
            Else
              CeilingImage(Y4DS, X4DS, Z4DS, Y, X, Z, ReplacementUse.Y, Rect)
            End If
          Else
            If mType = ImageProcess.ThresholdType.Floor Then
              ThresholdImage(Y4DS, Y, ReplacementUse.Y, Rect)
            Else
              CeilingImage(Y4DS, Y, ReplacementUse.Y, Rect)
            End If
          End If
        Case MeasurementBase.TristimlusType.TrisZ
          If B Then
            If mType = ImageProcess.ThresholdType.Floor Then
              ThresholdImage(Z4DS, X4DS, Y4DS, Z, X, Y, ReplacementUse.Z, Rect)
            Else
              CeilingImage(Z4DS, X4DS, Y4DS, Z, X, Y, ReplacementUse.Z, Rect)
            End If
          Else
            If mType = ImageProcess.ThresholdType.Floor Then
              ThresholdImage(Z4DS, Z, ReplacementUse.Z, Rect)
            Else
              CeilingImage(Z4DS, Z, ReplacementUse.Z, Rect)
            End If
          End If
      End Select
    Next
    ' Writes the modified Single images back into the clone before it is returned.
    NewM.SetTristimulusArrays(X4DS, Y4DS, Z4DS)

    Return NewM
  End Function
  ''' <summary>
  ''' Floor for one channel: zeroes every pixel strictly below Threshold inside Rect, in both the
  ''' image and its data; a pixel equal to the limit is kept.
  ''' </summary>
  Private Sub ThresholdImage(ByVal ImgArr As Single(,), ByVal DataArr() As Fourier.ComplexF, ByVal Threshold As Single, ByVal Rect As System.Drawing.Rectangle)

    If Rect = Nothing Then
      ' Nothing means the whole image; width and height are the upper bounds because the loops
      ' include Right and Bottom.
      Rect = New Rectangle(0, 0, ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1))
    End If
    ' The first dimension holds columns, since images are indexed (column, row).
    Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1

    For iRow As Integer = Rect.Top To Rect.Bottom
      ' ilbb is the flat index of (Rect.Left, iRow) and advances by one per column; e.g. 100
      ' columns, row 3 and Left 10 give 310.
      Dim ilbb As Integer = iRow * (NbrCols) + Rect.Left
      For iColumn As Integer = Rect.Left To Rect.Right
        If ImgArr(iColumn, iRow) < Threshold Then
          ImgArr(iColumn, iRow) = 0
          DataArr(ilbb).Re = 0
          DataArr(ilbb).Im = 0
        End If
        ilbb = ilbb + 1
      Next iColumn
    Next iRow


  End Sub
  ''' <summary>
  ''' Masked floor: only ImgArr1 is tested, and a failing pixel is zeroed in all three images and
  ''' all three data arrays.
  ''' </summary>
  Private Sub ThresholdImage(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,), ByVal ImgArr3 As Single(,), ByVal DataArr1() As Fourier.ComplexF, ByVal DataArr2() As Fourier.ComplexF, ByVal DataArr3() As Fourier.ComplexF, ByVal Threshold As Single, ByVal Rect As System.Drawing.Rectangle)

    If Rect = Nothing Then
      Rect = New Rectangle(0, 0, ImgArr1.GetUpperBound(0), ImgArr1.GetUpperBound(1))
    End If
    Dim NbrCols As Integer = ImgArr1.GetUpperBound(0) + 1
    For iRow As Integer = Rect.Top To Rect.Bottom
      Dim ilbb As Integer = iRow * (NbrCols) + Rect.Left
      For iColumn As Integer = Rect.Left To Rect.Right
        If ImgArr1(iColumn, iRow) < Threshold Then
          ImgArr1(iColumn, iRow) = 0
          ImgArr2(iColumn, iRow) = 0
          ImgArr3(iColumn, iRow) = 0
          DataArr1(ilbb).Re = 0
          DataArr1(ilbb).Im = 0

          DataArr2(ilbb).Re = 0
          DataArr2(ilbb).Im = 0

          DataArr3(ilbb).Re = 0
          DataArr3(ilbb).Im = 0
        End If
        ilbb = ilbb + 1
      Next iColumn
    Next iRow


  End Sub
  ''' <summary>
  ''' Ceiling for one channel: zeroes pixels strictly above Threshold; equal values are kept.
  ''' </summary>
  Private Sub CeilingImage(ByVal ImgArr As Single(,), ByVal DataArr() As Fourier.ComplexF, ByVal Threshold As Single, ByVal Rect As System.Drawing.Rectangle)

    If Rect = Nothing Then
      Rect = New Rectangle(0, 0, ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1))
    End If
    Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
    For iRow As Integer = Rect.Top To Rect.Bottom
      Dim ilbb As Integer = iRow * (NbrCols) + Rect.Left
      For iColumn As Integer = Rect.Left To Rect.Right
        If ImgArr(iColumn, iRow) > Threshold Then
          ImgArr(iColumn, iRow) = 0
          DataArr(ilbb).Re = 0
          DataArr(ilbb).Im = 0
        End If
        ilbb = ilbb + 1
      Next iColumn
    Next iRow


  End Sub
  ''' <summary>
  ''' Masked ceiling: tests ImgArr1 only and zeroes the pixel in all six arrays when it is above
  ''' Threshold.
  ''' </summary>
  Private Sub CeilingImage(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,), ByVal ImgArr3 As Single(,), ByVal DataArr1() As Fourier.ComplexF, ByVal DataArr2() As Fourier.ComplexF, ByVal DataArr3() As Fourier.ComplexF, ByVal Threshold As Single, ByVal Rect As System.Drawing.Rectangle)

    If Rect = Nothing Then
      Rect = New Rectangle(0, 0, ImgArr1.GetUpperBound(0), ImgArr1.GetUpperBound(1))
    End If
    Dim NbrCols As Integer = ImgArr1.GetUpperBound(0) + 1
    For iRow As Integer = Rect.Top To Rect.Bottom
      Dim ilbb As Integer = iRow * (NbrCols) + Rect.Left
      For iColumn As Integer = Rect.Left To Rect.Right
        If ImgArr1(iColumn, iRow) > Threshold Then
          ImgArr1(iColumn, iRow) = 0
          ImgArr2(iColumn, iRow) = 0
          ImgArr3(iColumn, iRow) = 0
          DataArr1(ilbb).Re = 0
          DataArr1(ilbb).Im = 0

          DataArr2(ilbb).Re = 0
          DataArr2(ilbb).Im = 0

          DataArr3(ilbb).Re = 0
          DataArr3(ilbb).Im = 0
        End If
        ilbb = ilbb + 1
      Next iColumn
    Next iRow


  End Sub


#End Region



End Class
