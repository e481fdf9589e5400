Imports System.Drawing

Namespace Global.SybeRioCS

    ''' <summary>
    ''' One connected group of pixels found in an image (a dot, spot or blob). All positions are in
    ''' pixels of the searched array, (Col, Row). The defect searches of ImageProcessUnSafe fill
    ''' every member through SetPixels; a Defect built by hand carries only what its maker sets.
    ''' </summary>
    Public Class Defect
        Private mPixelList As New List(Of Point)
        Private mBoundingBox As Rectangle
        Private mPenColor As Pen
        Private mValue As Single
        Private mTristimulusType As TristimType = TristimType.Y
        Private mCentroid As PointF
        Private mLocation As PointF

        Public Sub New()
        End Sub

        ''' <summary>The pixels of the defect.</summary>
        Public Property PixelList() As List(Of Point)
            Get
                Return mPixelList
            End Get
            Set(ByVal Value As List(Of Point))
                mPixelList = Value
            End Set
        End Property

        ''' <summary>
        ''' Smallest rectangle holding every pixel, with Right and Bottom on the last pixel: a
        ''' single pixel at (4, 7) gives (4, 7, 0, 0).
        ''' </summary>
        Public Property BoundingBox() As Rectangle
            Get
                Return mBoundingBox
            End Get
            Set(ByVal Value As Rectangle)
                mBoundingBox = Value
            End Set
        End Property

        ''' <summary>Pen used when the defect's contours are drawn.</summary>
        Public Property PenColor() As Pen
            Get
                Return mPenColor
            End Get
            Set(ByVal Value As Pen)
                mPenColor = Value
            End Set
        End Property

        ''' <summary>
        ''' The pixel value of largest magnitude in the defect, with its sign, so a dark defect in a
        ''' contrast image has a negative Value.
        ''' </summary>
        Public Property Value() As Single
            Get
                Return mValue
            End Get
            Set(ByVal Value As Single)
                mValue = Value
            End Set
        End Property

        ''' <summary>The channel the defect was found in.</summary>
        Public Property TristimulusType() As TristimType
            Get
                Return mTristimulusType
            End Get
            Set(ByVal Value As TristimType)
                mTristimulusType = Value
            End Set
        End Property

        ''' <summary>
        ''' Centre of the pixels weighted by the magnitude of their values; pixels of equal value
        ''' give the plain mean position.
        ''' </summary>
        Public Property Centroid() As PointF
            Get
                Return mCentroid
            End Get
            Set(ByVal Value As PointF)
                mCentroid = Value
            End Set
        End Property

        ''' <summary>Unweighted mean position of the pixels.</summary>
        Public Property Location() As PointF
            Get
                Return mLocation
            End Get
            Set(ByVal Value As PointF)
                mLocation = Value
            End Set
        End Property

        ''' <summary>Column of the centroid.</summary>
        Public ReadOnly Property PosX() As Single
            Get
                Return mCentroid.X
            End Get
        End Property

        ''' <summary>Row of the centroid.</summary>
        Public ReadOnly Property PosY() As Single
            Get
                Return mCentroid.Y
            End Get
        End Property

        ''' <summary>Area in pixels, that is the number of pixels.</summary>
        Public ReadOnly Property Area() As Single
            Get
                If mPixelList Is Nothing Then Return 0
                Return mPixelList.Count
            End Get
        End Property

        ''' <summary>
        ''' SEMU weight of the defect in pixel units: |Value| / (1.97 / Area^0.33 + 0.72), the SEMI
        ''' just-noticeable contrast formula with the area counted in pixels. 0 for an empty defect.
        ''' </summary>
        Public ReadOnly Property SEW() As Single
            Get
                If Area <= 0 Or mValue = 0 Then Return 0
                Return CSng(Math.Abs(mValue / (1.97 / Math.Pow(Area, 0.33) + 0.72)))
            End Get
        End Property

        ''' <summary>
        ''' Sets the pixel list and derives the bounding box, Value, centroid and location from the
        ''' pixels and their values (Values(i) belongs to Pixels(i)).
        ''' </summary>
        Friend Sub SetPixels(ByVal Pixels As List(Of Point), ByVal Values As List(Of Single))
            mPixelList = Pixels
            If Pixels.Count = 0 Then Return
            Dim MinX As Integer = Integer.MaxValue, MinY As Integer = Integer.MaxValue
            Dim MaxX As Integer = Integer.MinValue, MaxY As Integer = Integer.MinValue
            Dim SumX As Double = 0, SumY As Double = 0
            Dim WSumX As Double = 0, WSumY As Double = 0, WSum As Double = 0
            Dim Peak As Single = 0
            For i As Integer = 0 To Pixels.Count - 1
                Dim p As Point = Pixels(i)
                Dim v As Single = Values(i)
                If p.X < MinX Then MinX = p.X
                If p.X > MaxX Then MaxX = p.X
                If p.Y < MinY Then MinY = p.Y
                If p.Y > MaxY Then MaxY = p.Y
                SumX += p.X
                SumY += p.Y
                Dim w As Double = Math.Abs(v)
                WSumX += w * p.X
                WSumY += w * p.Y
                WSum += w
                If Math.Abs(v) > Math.Abs(Peak) Then Peak = v
            Next
            mBoundingBox = New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
            mValue = Peak
            mLocation = New PointF(CSng(SumX / Pixels.Count), CSng(SumY / Pixels.Count))
            If WSum > 0 Then
                mCentroid = New PointF(CSng(WSumX / WSum), CSng(WSumY / WSum))
            Else
                mCentroid = mLocation
            End If
        End Sub
    End Class

End Namespace
