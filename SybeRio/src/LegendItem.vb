''' <summary>
''' Base object for every item in the legend.
''' </summary>
Public Class LegendItem

    Private mColor As Color
    Private mText As String
    Private mLowerValue As Single
    Private mUpperValue As Single

    Private mAvgValueBetween As Single
    Private mAvgValueAboveLowerValue As Single

    Private mFluxBetween As Single
    Private mFluxAboveLowerValue As Single

    Private mAreaBetween As Single
    Private mAreaAboveLowerValue As Single

    Private mWidth As Single
    Private mHeight As Single

    ''' <summary>
    ''' Stores the given text as is and does not check that LowerValue is at most UpperValue, so an
    ''' inverted range is kept unchanged.
    ''' </summary>
    Public Sub New(ByVal Color As Color, ByVal LowerValue As Single, ByVal UpperValue As Single, ByVal Text As String)
        mColor = Color
        mLowerValue = LowerValue
        mUpperValue = UpperValue
        mText = Text
    End Sub
    ''' <summary>
    ''' Builds the label from the two bounds, giving RiFormat(LowerValue) followed by " - " and then
    ''' RiFormat(UpperValue). The label is fixed here, so later changes to LowerValue or UpperValue
    ''' through the properties leave Text as it was.
    ''' </summary>
    Public Sub New(ByVal Color As Color, ByVal LowerValue As Single, ByVal UpperValue As Single)
        mColor = Color
        mLowerValue = LowerValue
        mUpperValue = UpperValue
        mText = RiFormat(mLowerValue) & " - " & RiFormat(mUpperValue)
    End Sub
    ''' <summary>
    ''' Makes an open-ended item: UpperValue becomes Single.PositiveInfinity, so every finite value
    ''' at or above LowerValue lies below the upper bound.
    ''' </summary>
    Public Sub New(ByVal Color As Color, ByVal LowerValue As Single, ByVal Text As String)
        mColor = Color
        mLowerValue = LowerValue
        mUpperValue = Single.PositiveInfinity
        mText = Text
    End Sub
    ''' <summary>
    ''' Open-ended like the constructor above, but the label is RiFormat(LowerValue) followed by " -
    ''' " with nothing after it, because no upper bound is shown.
    ''' </summary>
    Public Sub New(ByVal Color As Color, ByVal LowerValue As Single)
        mColor = Color
        mLowerValue = LowerValue
        mUpperValue = Single.PositiveInfinity
        mText = RiFormat(mLowerValue) & " - "
    End Sub
    Public Property Color() As Color
        Get
            Return mColor
        End Get
        Set(ByVal Value As Color)
            mColor = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the field changes here; Text is not rebuilt, so a label made by a constructor can drift
    ''' from the bounds unless Text is also set.
    ''' </summary>
    Public Property LowerValue() As Single
        Get
            Return mLowerValue
        End Get
        Set(ByVal value As Single)
            mLowerValue = value
        End Set
    End Property
    Public Property UpperValue() As Single
        Get
            Return mUpperValue
        End Get
        Set(ByVal value As Single)
            mUpperValue = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class computes the average, flux or area values. They stay 0 until a caller
    ''' assigns them through these properties, and the Between and AboveLowerValue forms are stored
    ''' separately.
    ''' </summary>
    Public Property AvgValueBetween() As Single
        Get
            Return mAvgValueBetween
        End Get
        Set(ByVal value As Single)
            mAvgValueBetween = value
        End Set
    End Property
    Public Property AvgValueAboveLowerValue() As Single
        Get
            Return mAvgValueAboveLowerValue
        End Get
        Set(ByVal value As Single)
            mAvgValueAboveLowerValue = value
        End Set
    End Property

    Public Property FluxBetween() As Single
        Get
            Return mFluxBetween
        End Get
        Set(ByVal value As Single)
            mFluxBetween = value
        End Set
    End Property
    Public Property FluxAboveLowerValue() As Single
        Get
            Return mFluxAboveLowerValue
        End Get
        Set(ByVal value As Single)
            mFluxAboveLowerValue = value
        End Set
    End Property

    Public Property AreaBetween() As Single
        Get
            Return mAreaBetween
        End Get
        Set(ByVal value As Single)
            mAreaBetween = value
        End Set
    End Property
    Public Property AreaAboveLowerValue() As Single
        Get
            Return mAreaAboveLowerValue
        End Get
        Set(ByVal value As Single)
            mAreaAboveLowerValue = value
        End Set
    End Property

    ''' <summary>
    ''' Width and Height start at 0 and are only stored here; no constructor sets them.
    ''' </summary>
    Public Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal value As Single)
            mWidth = value
        End Set
    End Property
    Public Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal value As Single)
            mHeight = value
        End Set
    End Property


End Class
