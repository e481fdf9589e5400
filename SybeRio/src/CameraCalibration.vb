' Defines event arguments that hand moire parameters, RADA parameters, a float measurement, or a
' complex measurement with its moire parameters to a database-save handler. It also defines a
' panel-registration class that finds individual lit panels in a measurement. RegisterPanels first
' finds the overall active display area and its average luminance. It then walks a grid of crop
' windows, sized from the physical panel size plus a gap margin, column by column within each row.
' Each window is thresholded against its own peak luminance, and the lit region is kept as a red
' ROI when it is brighter than a percentage of the area average. Each detected panel edge
' re-anchors where the next window starts.
Imports SybeRio.RICpp.RadiantImageCpp
Imports System.Data.OleDb
Imports SybeRio.RadiantImage
Imports SybeRio.RICpp.RadiantCodeC

#Region "Events"
Public Class SaveMoireParamsToDBEventArg
    Inherits EventArgs
    Private mMoireParameters As MoireParameters
    Public Property MoireParameters() As MoireParameters
        Get
            Return mMoireParameters
        End Get
        Set(ByVal value As MoireParameters)
            mMoireParameters = value
        End Set
    End Property
    Public Sub New(ByVal MoireParameters As MoireParameters)
        mMoireParameters = MoireParameters
    End Sub
End Class

Public Class SaveRADAParamsToDBEventArg
    Inherits EventArgs
    Private mRADAParameters As RADAParams
    Public Property RADAParameters() As RADAParams
        Get
            Return mRADAParameters
        End Get
        Set(ByVal value As RADAParams)
            mRADAParameters = value
        End Set
    End Property
    Public Sub New(ByVal RADAParams As RADAParams)
        mRADAParameters = RADAParams
    End Sub
End Class
Public Class MoireSaveMeasToDBEventArg
    Inherits EventArgs
    Private mMeasurementF As MeasurementF
    Public Property MeasurementF() As MeasurementF
        Get
            Return mMeasurementF
        End Get
        Set(ByVal value As MeasurementF)
            mMeasurementF = value
        End Set
    End Property
    Public Sub New(ByVal MeasurementF As MeasurementF)
        mMeasurementF = MeasurementF
    End Sub
End Class

Public Class FreqMaskSaveToDBEventArg
    Inherits EventArgs
    ''' <summary>
    ''' The constructor does not set this, so it stays empty unless a caller assigns it.
    ''' </summary>
    Public Property Description As String = String.Empty
    ''' <summary>
    ''' The initial new instance is replaced by the caller's object in the constructor.
    ''' </summary>
    Public Property MoireParams As New MoireParameters

    Private mMeasurementCF As MeasurementComplexF
    Public Property MeasurementCF() As MeasurementComplexF
        Get
            Return mMeasurementCF
        End Get
        Set(ByVal value As MeasurementComplexF)
            mMeasurementCF = value
        End Set
    End Property
    Public Sub New(ByVal MeasurementCF As MeasurementComplexF, ByVal params As MoireParameters)
        mMeasurementCF = MeasurementCF
        Me.MoireParams = params
    End Sub

End Class
#End Region

''' <summary>
''' Panel registration parameters
''' </summary>
''' <remarks></remarks>
Public Class PanelRegistration
    ''' <summary>
    ''' Width is the number of columns (first array index i) and Height the number of rows (second
    ''' index j).
    ''' </summary>
    Private mGridSize As Size
    Private mPanelSize As SizeF
    Private mPitch As SizeF
    Private mSubstrateSize As SizeF
    ''' <summary>
    ''' Percentage of the spacing between panels (pitch minus panel size) added as a margin on each
    ''' side of a crop window.
    ''' </summary>
    Private mGapFactor As Single
    ''' <summary>
    ''' Percentage used twice: of the area's average Lv to accept a panel, and of each window's peak
    ''' Lv to outline it.
    ''' </summary>
    Private mPanelThreshold As Single
    Private mSubstrateThreshold As Single
    ''' <summary>
    ''' Size in pixels of the circle ROI used when reading each window's max and min Lv.
    ''' </summary>
    Private mDetectorPixels As Integer

    Public Property GridSize() As Size
        Get
            Return mGridSize
        End Get
        Set(ByVal Value As Size)
            mGridSize = Value
        End Set
    End Property

    Public Property Pitch() As SizeF
        Get
            Return mPitch
        End Get
        Set(ByVal value As SizeF)
            mPitch = value
        End Set
    End Property

    Public Property PanelSize() As SizeF
        Get
            Return mPanelSize
        End Get
        Set(ByVal value As SizeF)
            mPanelSize = value
        End Set
    End Property

    Public Property SubstrateSize() As SizeF
        Get
            Return mSubstrateSize
        End Get
        Set(ByVal value As SizeF)
            mSubstrateSize = value
        End Set
    End Property
    Public Property GapFactor() As Single
        Get
            Return mGapFactor
        End Get
        Set(ByVal value As Single)
            mGapFactor = value
        End Set
    End Property
    Public Property PanelThreshold() As Single
        Get
            Return mPanelThreshold
        End Get
        Set(ByVal value As Single)
            mPanelThreshold = value
        End Set
    End Property
    Public Property SubstrateThreshold() As Single
        Get
            Return mSubstrateThreshold
        End Get
        Set(ByVal value As Single)
            mSubstrateThreshold = value
        End Set
    End Property


    Public Property DetectorPixels() As Integer
        Get
            Return mDetectorPixels
        End Get
        Set(ByVal value As Integer)
            mDetectorPixels = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a Width by Height array where cells with no panel bright enough stay Nothing, so
    ''' callers must check each cell.
    ''' </summary>
    Public Function RegisterPanels(ByVal Measurement As Measurement) As ROIRectangle(,)
        Dim CountX As Integer = 0
        Dim i As Integer
        Dim j As Integer
        Dim Panels(mGridSize.Width - 1, mGridSize.Height - 1) As ROIRectangle
        Dim ADARect As Rectangle
        Dim ADARoi As ROIRectangle
        Dim PanelRect As Rectangle
        Dim PanelRectWithGap As Size
        Dim NewPanel As Rectangle
        Dim PanelWithGap As Measurement
        Dim InnerRect As Rectangle
        Dim StartX As Integer
        Dim StartY As Integer
        Dim tempX As Integer
        Dim tempY As Integer
        Dim AreaAvgLv As Single
        Dim ThresholdInPanel As Single
        Dim InnerColor As CIEColor
        Dim ThereIsAPanel As Boolean
        Dim TmpSize As Size
        Dim pitchInPixel As Size

        Dim ZeroOffset As New Size(0, 0)

        ' The substrate threshold drives a median iterative search for the whole lit area that
        ' bounds the grid.
        ADARect = ImageProcess.FindActiveDisplayArea(Measurement, ImageProcess.ThresholdMethod.MedianIterativeThreshold, Me.mSubstrateThreshold, ZeroOffset)
       
        pitchInPixel = Measurement.PhysicalToPixel(mPitch)

        ADARoi = New ROIRectangle(ADARect)

        ' Example: an area average of 200 with PanelThreshold 50 gives ThresholdInPanel 100.
        AreaAvgLv = Measurement.GetThresholdedColorInRectangle(ADARect, 0.02F, False).Lv
        ThresholdInPanel = AreaAvgLv * mPanelThreshold / 100

        ' Example: pitch 10, panel 8 and GapFactor 50 give a gap of (10 - 8) * 50 / 100 = 1 unit
        ' per side.
        Dim GapInUnit As New SizeF((mPitch.Width - mPanelSize.Width) * mGapFactor / 100, (mPitch.Height - mPanelSize.Height) * mGapFactor / 100)
        Dim GapInPixel As Size = Measurement.PhysicalToPixel(GapInUnit)

        TmpSize = Measurement.PhysicalToPixel(mPanelSize)

        'Add the gap to the panel size so we can register the panel with gap. 
        PanelRectWithGap = New Drawing.Size(TmpSize.Width + (2 * GapInPixel.Width), TmpSize.Height + (2 * GapInPixel.Height))
        ' The first window starts one gap above and left of the active area, so the first panel
        ' has margin on every side.
        StartX = ADARect.X - GapInPixel.Width
        StartY = ADARect.Y - GapInPixel.Height

        CountX = 0
        For j = 0 To (mGridSize.Height - 1)
            For i = 0 To (mGridSize.Width - 1)
                ' The size is reset on each pass so that clipping done for an earlier window does
                ' not shrink later ones.
                TmpSize = PanelRectWithGap

                ' Near the image edge, the window is shortened by the overflow and pinned to 0.
                ' The Y check below builds on this clipped size, so both clips combine.
                If StartX < 0 Then
                    TmpSize = New Size(PanelRectWithGap.Width + StartX, PanelRectWithGap.Height)
                    StartX = 0
                End If

                If StartY < 0 Then
                    TmpSize = New Size(TmpSize.Width, TmpSize.Height + StartY)
                    StartY = 0
                End If

                'Crop the measuremnet to detect the panel edge
                PanelRect = New Rectangle(New Point(StartX, StartY), TmpSize)
                PanelWithGap = Measurement.CropOut(PanelRect)

                'Find the panel size with gap 
                'First find the max lv of the panel with gap 
                Dim RoiArea As New ROIEntireImage()
                Dim maxlv As Single
                Dim minlv As Single
                RoiArea.GetMaxMinInRegion(PanelWithGap, New ROICircle(DistanceScaleType.Pixels, CSng(Me.mDetectorPixels)), maxlv, minlv, ROIThresholdTypeEnum.None, 0.0F)
                ' The outline threshold is relative to this window's own peak, so a dim panel
                ' still gets a rectangle. Acceptance is decided separately against the area
                ' average.
                Dim areathreshold As Single = maxlv * mPanelThreshold / 100
                ZeroOffset = New Size(0, 0)
                InnerRect = ImageProcess.FindActiveDisplayArea(PanelWithGap, ImageProcess.ThresholdMethod.FixedThreshold, areathreshold, ZeroOffset)

                'Find the panel color inside the panel with gap 
                InnerColor = PanelWithGap.GetColorInRectangle(InnerRect)

                ' InnerRect is relative to the crop, so it is shifted by the window origin back
                ' into full-image coordinates.
                NewPanel = New Rectangle(StartX + InnerRect.X, StartY + InnerRect.Y, InnerRect.Width, InnerRect.Height)
                ThereIsAPanel = (InnerColor.Lv > ThresholdInPanel)

                If ThereIsAPanel Then
                    Panels(i, j) = New ROIRectangle(NewPanel)
                    Panels(i, j).PenColor = Drawing.Pens.Red

                End If


                'We found the active area of the panel with gap, now we need to reduce the gap size to get the panel size.
                If (InnerRect.X < (GapInPixel.Width * 2)) And ThereIsAPanel Then
                    ' A panel found within two gaps of the window edge snaps StartX to its
                    ' detected left edge. Otherwise StartX moves one gap to the nominal edge.
                    ' Example: gap 5, StartX 95, InnerRect.X 4 gives 99. With no panel it gives
                    ' 100.
                    StartX = StartX + InnerRect.X
                Else
                    StartX = StartX + GapInPixel.Width
                End If

                If (InnerRect.Y < (GapInPixel.Height * 2)) And ThereIsAPanel Then
                    StartY = StartY + InnerRect.Y
                Else
                    StartY = StartY + GapInPixel.Height
                End If

                'Move to next panel, leave a gap near the end of the column
                Dim x As Integer = pitchInPixel.Width - GapInPixel.Width
                ' After the snap StartY sits at the panel top, so subtracting one gap puts the
                ' next window in the row back at the margin above it.
                Dim y As Integer = 0 - GapInPixel.Height
                ' The first column's anchored position is saved, so the next row starts from a
                ' measured edge rather than from the last column.
                If (i = 0) Then
                    tempX = StartX
                    tempY = StartY
                End If

                ' With pitch 50 and gap 5, the next window starts 45 pixels on, one gap before the
                ' next panel's expected left edge.
                StartX = StartX + x
                StartY = StartY + y
                CountX = CountX + 1
            Next i

            'Move to next Column 
            StartX = tempX - GapInPixel.Width
            StartY = tempY + pitchInPixel.Height - GapInPixel.Height
        Next j

        Return Panels

    End Function
End Class
