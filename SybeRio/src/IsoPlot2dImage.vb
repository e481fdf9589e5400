Option Strict On
Option Explicit On

''' <summary>
''' The image area of IsoPlot2dCtl: shows the measurement (see MeasurementImageBase), with contour
''' lines at the user level set's iso levels or, without one, at a quarter, half and three quarters
''' of the display range, and the road lines of RoadLines.
''' </summary>
Friend Class IsoPlot2dImage
    Inherits MeasurementImageBase

    Private mScaleMode As IsoPlot2dCtl.ImageScaleMode = IsoPlot2dCtl.ImageScaleMode.Fit

    Public Property ScaleMode() As IsoPlot2dCtl.ImageScaleMode
        Get
            Return mScaleMode
        End Get
        Set(ByVal value As IsoPlot2dCtl.ImageScaleMode)
            mScaleMode = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The left, centre and right road lines, in physical units across the image.</summary>
    Friend Property RoadLines() As RiBitmapCtl.RoadLinesType
        Get
            Return RoadLinesValue
        End Get
        Set(ByVal value As RiBitmapCtl.RoadLinesType)
            RoadLinesValue = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The value range the owner shows; kept for it.</summary>
    Public Property MinValue As Single
    Public Property MaxValue As Single

    Protected Overrides ReadOnly Property ScaleKind() As Integer
        Get
            Return CInt(mScaleMode)
        End Get
    End Property

    ''' <summary>
    ''' The user level set's iso values placed on the 0 to 255 grey scale of the display range, e.g.
    ''' 50 in a range of 0 to 200 is level 64; without a level set, 64, 128 and 192.
    ''' </summary>
    Protected Overrides ReadOnly Property ContourLevels() As IList(Of Byte)
        Get
            Dim levels As New List(Of Byte)
            If UserLevelSet Is Nothing Then
                levels.AddRange(New Byte() {64, 128, 192})
                Return levels
            End If
            Dim low As Single = UserLevelSet.GetMinLevelValue()
            Dim high As Single = UserLevelSet.GetMaxLevelValue()
            If high <= low Then Return levels
            For i As Integer = 0 To UserLevelSet.NbrIsoContours - 1
                Dim v As Single = (UserLevelSet.GetIsoContour(i) - low) / (high - low) * 255
                If v >= 0 AndAlso v <= 255 Then levels.Add(CByte(v))
            Next
            Return levels
        End Get
    End Property
End Class
