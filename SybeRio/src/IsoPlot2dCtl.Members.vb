''' <summary>
''' State of the iso plot and the two steps every refresh goes through: the low-resolution copy of
''' the measurement that is plotted, and the legend for the current false colour range.
''' </summary>
Partial Public Class IsoPlot2dCtl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private mInitialized As Boolean
    ''' <summary>
    ''' Set when the plotted copy must be rebuilt (resolution or colour reference changed).
    ''' </summary>
    Private mRefreshCIEArray As Boolean = True
    Private mSelectedQuantity As Quantity
    Private mFalseColorOption As MeasurementBase.FalseColorOptions = MeasurementBase.FalseColorOptions.ZeroToMax
    ''' <summary>
    ''' Range of the plotted quantity on the low-resolution copy.
    ''' </summary>
    Private mMinValue As Single
    Private mMaxValue As Single
    ''' <summary>
    ''' Pixel of the low-resolution copy whose colour is the reference for colour differences.
    ''' </summary>
    Private mReferencePixelLocation As Point
    ''' <summary>
    ''' The user level sets offered for the current quantity.
    ''' </summary>
    Private LevelList As ListItem()
    Private HelpButtonVisible As Boolean
    ''' <summary>
    ''' Offers the isometric analysis (the areas, fluxes and sizes of each level in the legend)
    ''' through its check box; set it before the control is shown.
    ''' </summary>
    Public Property EnableIsometricAnalysis As Boolean
    Private mPerformIsometricAnalysis As Boolean

    ''' <summary>
    ''' When set, the legend lists the area of every level of the plotted copy.
    ''' </summary>
    Private Property PerformIsometricAnalysis As Boolean
        Get
            Return mPerformIsometricAnalysis
        End Get
        Set(ByVal Value As Boolean)
            mPerformIsometricAnalysis = Value
            SetUpLegend()
        End Set
    End Property

    ''' <summary>
    ''' The measurement plotted. Setting one offers its quantities, shows the road options of a
    ''' road measurement and builds the plot: the low-resolution copy, the limits, the legend and
    ''' the image.
    ''' </summary>
    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
            mInitialized = False
            mRefreshCIEArray = True
            SetShowRoadOption()
            If value Is Nothing Then
                ImageCtl.Measurement = Nothing
                Legend.Clear()
                Exit Property
            End If
            LoadQuantityComboBox()
            mInitialized = True
            UpdateColorDifference()
        End Set
    End Property

    ''' <summary>
    ''' Fills the quantity list: the measurement's photometric quantity (e.g. luminance) and, for a
    ''' measurement with colour, the chromaticities x, y, u', v' and the CCT. The quantity kept in
    ''' the settings is chosen when it is offered, else the first.
    ''' </summary>
    Private Sub LoadQuantityComboBox()
        QuantityToolStripComboBox.Items.Clear()
        QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Luminance, mMeasurement.PhotometricTermName()))
        If mMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Cx, "Cx"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Cy, "Cy"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.u, "u'"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.v, "v'"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CCT, "CCT"))
        End If
        Dim Index As Integer = 0
        For i As Integer = 0 To QuantityToolStripComboBox.Items.Count - 1
            If CInt(CType(QuantityToolStripComboBox.Items(i), Quantity).ID) = mInitialQuantity Then Index = i
        Next
        QuantityToolStripComboBox.SelectedIndex = Index
    End Sub

    ''' <summary>
    ''' Plots the chosen quantity with the user level sets made for it offered, and keeps the
    ''' choice in the settings.
    ''' </summary>
    Private Sub QuantityToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles QuantityToolStripComboBox.SelectedIndexChanged
        mSelectedQuantity = CType(QuantityToolStripComboBox.SelectedItem, Quantity)
        If mSelectedQuantity Is Nothing Then Exit Sub
        ImageCtl.Quantity = mSelectedQuantity.ID
        LoadCustomLevels()
        RefreshesImageControlBitmap()
        If mDBSettings IsNot Nothing Then mDBSettings.SaveSetting("IsoPlot2D", "Quantity", CInt(mSelectedQuantity.ID).ToString)
        UpdateColorDifference()
    End Sub

    ''' <summary>
    ''' Makes the plotted copy: the measurement binned down to at most the X and Y resolution of the
    ''' tool bar (the measurement itself when it is already that small), its colour at every pixel,
    ''' the reference pixel at its centre, and the range of the selected quantity.
    ''' </summary>
    Private Sub BuildLowResMeasurement()
        If mMeasurement Is Nothing Then Exit Sub
        Dim Full As MeasurementF = TryCast(mMeasurement, MeasurementF)
        If Full Is Nothing Then Full = New MeasurementF(CType(mMeasurement, Measurement))
        Dim ResX As Integer = Math.Max(1, CInt(ResolutionXToolStripRiNumericUpDown.Value))
        Dim ResY As Integer = Math.Max(1, CInt(ResolutionYToolStripRiNumericUpDown.Value))
        Dim BinCols As Integer = CInt(Math.Ceiling(Full.NbrCols / ResX))
        Dim BinRows As Integer = CInt(Math.Ceiling(Full.NbrRows / ResY))
        If BinCols <= 1 AndAlso BinRows <= 1 Then
            mMeasurementLowRes = If(TypeOf mMeasurement Is MeasurementF, Full, Full)
        Else
            mMeasurementLowRes = Full.Clone()
            mMeasurementLowRes.Bin(New Size(Math.Max(1, BinCols), Math.Max(1, BinRows)))
        End If
        If mRefreshCIEArray OrElse mCIEColorArray Is Nothing Then
            ReDim mCIEColorArray(mMeasurementLowRes.NbrCols - 1, mMeasurementLowRes.NbrRows - 1)
            For x As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                For y As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                    mCIEColorArray(x, y) = mMeasurementLowRes.GetColor(x, y)
                Next
            Next
            mReferencePixelLocation = New Point(mMeasurementLowRes.NbrCols \ 2, mMeasurementLowRes.NbrRows \ 2)
        End If
        Dim Quantity As QuantityEnum = If(mSelectedQuantity Is Nothing, QuantityEnum.Luminance, mSelectedQuantity.ID)
        mMeasurementLowRes.BuildQuantityArray(Quantity, mMinValue, mMaxValue)
        If mMinValue > mMaxValue Then mMinValue = 0
    End Sub

    ''' <summary>
    ''' Fills the legend with ten bands of the false colour scale between the lower and upper limit
    ''' shown, titled with the quantity; with isometric analysis on, the legend also gets the areas.
    ''' The box shows the upper limit rounded (0.79128 for a maximum of 0.791284), so the top band
    ''' reaches up to the image's maximum at least, and the brightest pixels fall in it.
    ''' </summary>
    Private Sub SetUpLegend()
        Legend.Clear()
        If mSelectedQuantity IsNot Nothing Then Legend.Title = mSelectedQuantity.Description
        Dim Lower As Single = CSng(MinValueRiDouble.Value)
        Dim Upper As Single = CSng(MaxValueRiDouble.Value)
        If Upper <= Lower Then
            Lower = mMinValue
            Upper = mMaxValue
        End If
        Const NbrBands As Integer = 10
        Dim BandWidth As Single = (Upper - Lower) / NbrBands
        For i As Integer = 0 To NbrBands - 1
            Dim ColorIndex As Integer = CInt((i + 0.5) * 255 / NbrBands)
            Dim BandTop As Single = If(i = NbrBands - 1, Math.Max(Upper, mMaxValue), Lower + (i + 1) * BandWidth)
            Legend.AddItem(FalseColorMap.FalseColorTable(ColorIndex), Lower + i * BandWidth, BandTop)
        Next
        If mPerformIsometricAnalysis AndAlso mMeasurementLowRes IsNot Nothing Then Legend.PerformIsometricAnalysis(mMeasurementLowRes)
    End Sub

End Class
