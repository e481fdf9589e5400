' Keeps an ordered list of value bands, each with a color, a lower bound and an optional upper
' bound, and builds per-band statistics from measurements. PerformIsometricAnalysis matches a
' measurement against the bands in list order. When the measurement's value range crosses a band
' edge, it is cropped at that edge and the split-off piece is handled in another pass, so each
' piece is credited to the band that holds it. For each matched piece, one of two private
' routines, chosen by the measurement's photometric term, adds flux and pixel counts to the band's
' item and replaces its averages. LegendItem holds a band's bounds, label and those results, and
' all its constructors route through one that checks the bounds.
Imports System.Drawing.Drawing2D

Friend Class Legend
    Private mItems As New List(Of LegendItem)
    ''' <summary>
    ''' Returns the live list, so items that callers add or reorder take part directly in the
    ''' analysis. Its order decides which band a measurement is tested against first.
    ''' </summary>
    Public ReadOnly Property Items() As List(Of LegendItem)
        Get
            Return mItems
        End Get
    End Property
	Private TotalHeight As Integer
	''' <summary>
	''' The LegendItem constructor checks that LowerValue does not exceed UpperValue, so a reversed
	''' pair fails there.
	''' </summary>
	Public Sub AddItem(ByVal LegendColor As System.Drawing.Color, ByVal LowerValue As Single, ByVal UpperValue As Single)
		Items.Add(New LegendItem(LegendColor, LowerValue, UpperValue, "Value"))
    End Sub
    ''' <summary>
    ''' Leaves the upper bound as NaN, which makes an open-ended band covering every value from
    ''' LowerValue up.
    ''' </summary>
    Public Sub AddItem(ByVal LegendColor As System.Drawing.Color, ByVal LowerValue As Single)
        Items.Add(New LegendItem(LegendColor, LowerValue, Single.NaN, "Value"))
    End Sub
    Private mTitle As String
    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal value As String)
            mTitle = value
        End Set
    End Property
    ''' <summary>
    ''' Removing the items is the only shown way the accumulated flux and area totals are discarded,
    ''' since the analysis routines only add to them.
    ''' </summary>
    Public Sub Clear()
        Items.Clear()
        LegendDataGridView.Rows.Clear()
        TotalHeight = 0
        CheckSize()
    End Sub

    Private Sub Legend_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    Private Sub CheckSize()
    End Sub


    ''' <summary>
    ''' Adds all points within the Measurement to the points currently being tracked by the isometric plotter
    ''' </summary>
    Public Sub PerformIsometricAnalysis(ByVal m As MeasurementF)
        ' Each pass tries the bands in list order and handles at most one of them, because each
        ' branch ends with Exit For. A pass repeats only when a crop split off a non-empty piece,
        ' which becomes m for the next pass. If no band matches, the method returns after one pass
        ' without touching any item.
        Dim Keepgoing As Boolean = True
        While Keepgoing
            Keepgoing = False
            Dim Remaining As MeasurementF = Nothing
            For Each LegendItem As LegendItem In Items
                ' Comparisons with a NaN upper bound are false, so an open-ended band can match
                ' only in this branch, and only when its LowerValue is at or below the
                ' measurement's minimum. Example: a band from 0 upward takes a measurement
                ' spanning 5 to 15 whole.
                If LegendItem.LowerValue <= m.MinValue AndAlso (LegendItem.UpperValue >= m.MaxValue OrElse Double.IsNaN(LegendItem.UpperValue)) Then
                    'this measurement contains the entire range specified. All we have to do is add to the totals.
                    PerformIsoIlluminanceAnalysis(m, LegendItem)
                    PerformIsoIntensityAnalysis(m, LegendItem)
                    Exit For
                ElseIf LegendItem.LowerValue <= m.MinValue AndAlso LegendItem.UpperValue > m.MinValue AndAlso LegendItem.UpperValue < m.MaxValue Then
                    'only part of this measurement falls w/in the range, lower bound
                    Dim ToRight As New MeasurementF
                    ' Example: bands 0 to 10 and 10 to 20, and a measurement spanning 5 to 15. The
                    ' first band matches here and the crop is made at 10. m is credited to the
                    ' first band, and ToRight is carried into the next pass. If ToRight's minimum
                    ' is 10, the second band takes it through the first branch.
                    m.Crop(ToRightOf:=5, NewMeasurement:=ToRight, Value:=LegendItem.UpperValue)
                    If ToRight.Count > 0 Then
                        Remaining = ToRight
                        Keepgoing = True
                    End If
                    'this is the part of the measurement we're doing work with
                    PerformIsoIlluminanceAnalysis(m, LegendItem)
                    PerformIsoIntensityAnalysis(m, LegendItem)
                    Exit For
                ElseIf LegendItem.LowerValue < m.MaxValue AndAlso LegendItem.UpperValue > m.MaxValue AndAlso LegendItem.LowerValue > m.MinValue Then
                    'only part of this measurement falls w/in the range, upper bound
                    Dim ToLeft As New MeasurementF
                    ' Mirrors the branch above: the crop is made at the band's lower edge, and
                    ' ToLeft, the piece below it, goes into the next pass, where any band in the
                    ' list may claim it.
                    m.Crop(ToLeftOf:=1, NewMeasurement:=ToLeft, Value:=LegendItem.LowerValue)
                    If ToLeft.Count > 0 Then
                        Remaining = ToLeft
                        Keepgoing = True
                    End If
                    'this is the part of the measurement we're doing work with
                    PerformIsoIlluminanceAnalysis(m, LegendItem)
                    PerformIsoIntensityAnalysis(m, LegendItem)
                    Exit For
                End If
            Next
            ' Remaining is set only together with Keepgoing, so the next pass works on the
            ' split-off piece rather than re-testing the piece just credited.
            If Remaining IsNot Nothing Then m = Remaining
        End While

    End Sub

    ''' <summary>
    ''' Flux and area are added to, so they build up across pieces and calls until the items are
    ''' cleared. The two averages are replaced, so they reflect only the last piece processed for
    ''' the band. Flux is called with False here, where the intensity routine passes True.
    ''' </summary>
    Private Sub PerformIsoIlluminanceAnalysis(ByVal m As SybeRio.MeasurementF, ByVal LegendItem As LegendItem)
        If m.PhotometricTerm = PhotometricTermType.Intensity Then Exit Sub
        LegendItem.AvgValueBetween = m.AverageValueWithin(LegendItem.LowerValue, LegendItem.UpperValue)
        LegendItem.AvgValueAboveLowerValue = m.AverageValueWithin(LegendItem.LowerValue)

        LegendItem.FluxBetween += m.Flux(LegendItem.LowerValue, LegendItem.UpperValue, False)
        LegendItem.FluxAboveLowerValue += m.Flux(LegendItem.LowerValue, Nothing, False)

        LegendItem.AreaBetween += m.PixelsWithin(LegendItem.LowerValue, LegendItem.UpperValue)
        LegendItem.AreaAboveLowerValue += m.PixelsWithin(LegendItem.LowerValue, Nothing)
    End Sub
    Private Sub PerformIsoIntensityAnalysis(ByVal m As SybeRio.MeasurementF, ByVal LegendItem As SybeRio.LegendItem)
        ' Only an intensity measurement takes this pass and the illuminance pass skips it, so an
        ' item's figures are never overwritten or summed with those of the other kind.
        If m.PhotometricTerm <> PhotometricTermType.Intensity Then Exit Sub
        ' Runs before every read below, all of which use m after this call.
        m.DerivePixelIntensities()
        LegendItem.AvgValueBetween = m.AverageValueWithin(LegendItem.LowerValue, LegendItem.UpperValue)
        LegendItem.AvgValueAboveLowerValue = m.AverageValueWithin(LegendItem.LowerValue, Nothing)

        LegendItem.FluxBetween += m.Flux(LegendItem.LowerValue, LegendItem.UpperValue, True)
        LegendItem.FluxAboveLowerValue += m.Flux(LegendItem.LowerValue, Nothing, True)

        LegendItem.AreaBetween += m.PixelsWithin(LegendItem.LowerValue, LegendItem.UpperValue)
        LegendItem.AreaAboveLowerValue += m.PixelsWithin(LegendItem.LowerValue, Nothing)
    End Sub

End Class


''' <summary>
''' Holds one band's color, label and bounds, plus the figures that Legend's analysis writes into
''' it.
''' </summary>
Public Class LegendItem

    Private mColor As Drawing.Color
    Public Property Color() As System.Drawing.Color
        Get
            Return Me.mColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            mColor = value
        End Set
    End Property
    Private mText As String
    Public Property Text() As String
        Get
            Return Me.mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property
    Private mLowerValue As Single
    Public Property LowerValue() As Single
        Get
            Return mLowerValue
        End Get
        Set(ByVal value As Single)
            mLowerValue = value
        End Set
    End Property
    Private mUpperValue As Single
    Public Property UpperValue() As Single
        Get
            Return mUpperValue
        End Get
        Set(ByVal value As Single)
            mUpperValue = value
        End Set
    End Property
    Private mAvgValueBetween As Single
    Public Property AvgValueBetween() As Single
        Get
            Return mAvgValueBetween
        End Get
        Set(ByVal value As Single)
            mAvgValueBetween = value
        End Set
    End Property
    Private mAvgValueAboveLowerValue As Single
    Public Property AvgValueAboveLowerValue() As Single
        Get
            Return mAvgValueAboveLowerValue
        End Get
        Set(ByVal value As Single)
            mAvgValueAboveLowerValue = value
        End Set
    End Property
    Private mFluxBetween As Single
    Public Property FluxBetween() As Single
        Get
            Return mFluxBetween
        End Get
        Set(ByVal value As Single)
            mFluxBetween = value
        End Set
    End Property
    Private mFluxAboveLowerValue As Single
    Public Property FluxAboveLowerValue() As Single
        Get
            Return mFluxAboveLowerValue
        End Get
        Set(ByVal value As Single)
            mFluxAboveLowerValue = value
        End Set
    End Property
    Private mAreaBetween As Single
    Public Property AreaBetween() As Single
        Get
            Return mAreaBetween
        End Get
        Set(ByVal value As Single)
            mAreaBetween = value
        End Set
    End Property
    Private mAreaAboveLowerValue As Single
    Public Property AreaAboveLowerValue() As Single
        Get
            Return mAreaAboveLowerValue
        End Get
        Set(ByVal value As Single)
            mAreaAboveLowerValue = value
        End Set
    End Property
    Private mWidth As Single
    Public Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal value As Single)
            mWidth = value
        End Set
    End Property
    Private mHeight As Single
    Public Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal value As Single)
            mHeight = value
        End Set
    End Property
    Public Sub New(ByVal Color As System.Drawing.Color, ByVal LowerValue As Single, ByVal UpperValue As Single, ByVal Text As String)
        MyBase.New()
        'Precondition
        Precondition.Assert(LowerValue <= UpperValue OrElse Single.IsNaN(UpperValue), "The lower value exceeds the upper.", Signature:="sddds09e")
        Me.Color = Color
        Me.LowerValue = LowerValue
        Me.UpperValue = UpperValue
        Me.Text = Text

    End Sub
    ''' <summary>
    ''' The three shorter constructors all funnel into the four-argument one, so the bounds check
    ''' applies to each. Where an argument is omitted, they default the label to "Value" and the
    ''' upper bound to NaN.
    ''' </summary>
    Public Sub New(ByVal Color As System.Drawing.Color, ByVal LowerValue As Single, ByVal UpperValue As Single)
        Me.New(Color, LowerValue, UpperValue, "Value")
    End Sub
    Public Sub New(ByVal Color As System.Drawing.Color, ByVal LowerValue As Single, ByVal Text As String)
        Me.New(Color, LowerValue, Single.NaN, Text)
    End Sub
    Public Sub New(ByVal Color As System.Drawing.Color, ByVal LowerValue As Single)
        Me.New(Color, LowerValue, Single.NaN, "Value")
    End Sub
End Class
