Option Explicit On
Option Strict On
Imports System
Imports System.Collections.Generic

Namespace XSection
    ''' <summary>
    ''' Holds the lists passed in by reference, not copies, so later changes to them show in the
    ''' series.
    ''' </summary>
    Public Class XSectionDataSeries
#Region "XSectionDataSeries: Declarations"

        Private mValues As List(Of Single)
        Private mValuesX As List(Of Single)
        Private mLabel As XSectionLabel
        Private mColor As Color

        Public ReadOnly Property Values() As List(Of Single)
            Get
                Return mValues
            End Get
        End Property

        Public ReadOnly Property ValuesX() As List(Of Single)
            Get
                Return mValuesX
            End Get

        End Property

        Public ReadOnly Property Color() As Color
            Get
                Return mColor
            End Get
        End Property

        Public Property Label() As XSectionLabel
            Get
                Return mLabel
            End Get
            Set(ByVal Value As XSectionLabel)
                mLabel = Value
            End Set
        End Property

#End Region

#Region "XSectionDataSeries: Constructor"

        Public Sub New(ByVal label As XSectionLabel, ByVal values As List(Of Single), ByVal valuesx As List(Of Single), ByVal color As Color)

            mValues = values
            mValuesX = valuesx
            mLabel = label
            mColor = color
        End Sub

#End Region
    End Class


    ''' <summary>
    ''' Text is fixed at construction; the cosine reference series use an empty label.
    ''' </summary>
    Public Class XSectionLabel
#Region "XSectionLabel: Declarataions"

        Private mText As String

        Public ReadOnly Property Text() As String
            Get
                Return mText
            End Get
        End Property
#End Region

#Region "XSectionLabel: Constructor"

        Public Sub New(ByVal text As String)
            mText = text
        End Sub

#End Region
    End Class

    Partial Friend MustInherit Class XSectionAnalysisBase

#Region "Constants"
        Protected Const MAX_LINES As Integer = 4
#End Region

#Region "Declarations"

        Protected mVirtualDetector As RegionOfInterest
        Protected mCenterValue As Double
        Protected mMaxValueY As Double
        Protected mMaxValueX As Double
        Protected mMinValueY As Double
        Protected mMinValueX As Double
        Protected mMeasurement As MeasurementBase
        ''' <summary>
        ''' The cross-section lines (up to MAX_LINES; unused entries are Nothing).
        ''' </summary>
        Protected mLine() As XSectionLine
        Private mYAxisTitle As String = ""
        ''' <summary>
        ''' TristimulusXSection.Analyze adds three series per present line here without clearing the
        ''' list first.
        ''' </summary>
        Private mChartDataSeries As New List(Of XSectionDataSeries)

        Protected mLineStats1 As String
        Protected mLineStats2 As String
        Protected mlineStats3 As String

        ' Property to display or hide the cosine curve for the X-Section graph
        '  NOT CURRENTLY USED
        Protected mShowCosineCurve As Boolean
        ' Line iterator. This value is modified by the NextLinePoint method
        ' to retrieve the next point in a particular scan line
        Private mLineIterator As Double = 0
        ''' <summary>
        ''' Number of steps taken since InitLine; the iterator is this count times the step size.
        ''' </summary>
        Private mLineStepCount As Integer = 0
        ''' <summary>
        ''' Fraction of the line per sample, set by InitLine.
        ''' </summary>
        Private mLineStepSize As Double
        ''' <summary>
        ''' Graph X position of the most recent point returned by NextLinePoint.
        ''' </summary>
        Protected mLinePositionX As Double


#End Region

    #Region "X-Section Properties"

        Public Property VirtualDetector() As RegionOfInterest
            Get
                Return mVirtualDetector
            End Get
            Set(ByVal value As RegionOfInterest)
                mVirtualDetector = value
            End Set
        End Property

        Public Property Measurement() As MeasurementBase
            Get
                Return mMeasurement
            End Get
            Set(ByVal Value As MeasurementBase)
                If Not (Value Is Nothing) Then
                    mMeasurement = Value
                Else
                    mMeasurement = Nothing
                End If
            End Set
        End Property

        Public Property YAxisTitle() As String
            Get
                Return mYAxisTitle
            End Get
            Set(ByVal Value As String)
                mYAxisTitle = Value
            End Set
        End Property

        Public Property ChartDataSeries() As List(Of XSectionDataSeries)
            Get
                Return mChartDataSeries
            End Get
            Set(ByVal Value As List(Of XSectionDataSeries))
                mChartDataSeries = Value
            End Set
        End Property


        ' Return the length of the first X-Section line
        Friend ReadOnly Property NbrOfPoints() As Integer
            Get
                ' Before InitLine the step is 0 and CInt of infinity throws OverflowException. The
                ' count includes the start point: step 0.3 gives 4, for points at 0, 0.3, 0.6
                ' and 0.9.
                Return CInt(Math.Floor(1 / mLineStepSize)) + 1
            End Get
        End Property

        ' Get the maximum value from all X-Section lines
        Friend ReadOnly Property MaxValueY() As Double
            Get
                Return mMaxValueY
            End Get
        End Property

        ' Get the minimum value from all X-Section lines
        Friend ReadOnly Property MinValueY() As Double
            Get
                Return mMinValueY
            End Get
        End Property

        ' Get the Max Value on the X axis
        Friend ReadOnly Property MaxValueX() As Double
            Get
                Return mMaxValueX
            End Get
        End Property
        ' Get the Min Value on the X axis
        Friend ReadOnly Property MinValueX() As Double
            Get
                Return mMinValueX
            End Get
        End Property

        ' Get the center value
        Friend ReadOnly Property CenterValue() As Double
            Get
                Return mCenterValue
            End Get
        End Property

        ' property that returns the string of mean+sigma+CV+FW50 for the first X-Section
        ' line for either the human or machine eye
        Friend ReadOnly Property LineStats1() As String
            Get
                Return mLineStats1
            End Get
        End Property

        ' property returns the string of mean+sigma+CV+FW50 for the second X-Section
        ' line for either the human or machine eye
        Friend ReadOnly Property LineStats2() As String
            Get
                Return mLineStats2
            End Get
        End Property

        ' property returns the third statistics string
        Friend ReadOnly Property LineStats3() As String
            Get
                Return mlineStats3
            End Get
        End Property

        ' property toggles the displaying of the cosine curve
        '  Not currently used
        Friend Property ShowCosineCurve() As Boolean
            Get
                Return mShowCosineCurve
            End Get
            Set(ByVal Value As Boolean)
                mShowCosineCurve = Value
            End Set
        End Property

#End Region

        ' This method initializes the iterator for working with scan lines
        Protected Sub InitLine(ByVal line As ROILine)

            ' Get the length of the line by using the absolute value of
            ' the larger of the horizontal and vertical components of the line
            mLineIterator = 0
            mLineStepCount = 0

            ' Uses the larger component, not the straight-line length: (0,0) to (30,40) counts as
            ' 40 pixels.
            Dim yLen As Single = Math.Abs(line.EndPoint.Y - line.Location.Y)
            Dim xLen As Single = Math.Abs(line.EndPoint.X - line.Location.X)

            Dim lineLen As Single = Math.Max(yLen, xLen) ' Length of the line in pixels
            Dim virtualDetectorSizePixels As Int32 = mVirtualDetector.SizePixels(mMeasurement)

            ' Set step size so that the pixel size of the detector will be used if
            ' the number of (steps + 1 ) * detector size is less than the line length.
            Dim numberOfSteps As Integer = Math.Min(CInt(lineLen / 10), virtualDetectorSizePixels) '12.7.
            ' A tenth of the detector, at least 1 pixel. A 50 pixel detector on a 40 pixel line
            ' gives 5/40 = 0.125, nine points; a zero-length line gives one point.
            Dim stepSize As Double = Math.Max(1, virtualDetectorSizePixels / 10) ' step size (1 = pixel size) 

            ' Step size as a percentage of the line length (0.0 to 1.0)
            mLineStepSize = stepSize / lineLen
        End Sub

        ' This method increments the iterator and returns the next point on a given scan line.
        Protected Function NextLinePoint(ByVal UserLine As XSectionLine, ByRef c As CIEColor) As Boolean
            'KLUDGE: Should be consolidated with the single version, except
            'PixelnDetectors points to the specific line in the XSectionLine array
            Dim x As Single
            Dim y As Single

            ' The iterator is shared, so InitLine must precede each scan. The end point is sampled
            ' only when a whole number of steps reaches 1.
            If (mLineIterator <= 1) Then

                ' Slope calculations for x and y using iterator
                x = CSng(UserLine.Location.X + (UserLine.EndPoint.X - UserLine.Location.X) * mLineIterator)
                y = CSng(UserLine.Location.Y + (UserLine.EndPoint.Y - UserLine.Location.Y) * mLineIterator)
                ' Runs from BegGraphPositionX to BegGraphPositionX + LineLength as the iterator
                ' goes from 0 to 1, independent of pixel coordinates.
                mLinePositionX = UserLine.BegGraphPositionX + (UserLine.LineLength * mLineIterator)

                mVirtualDetector.Center(mMeasurement) = New PointF(x, y)
                c = mVirtualDetector.GetColor(mMeasurement)

                ' Increment iterator
                mLineStepCount += 1
                mLineIterator = mLineStepCount * mLineStepSize

                Return True
            Else
                c = Nothing
                Return False
            End If
        End Function

        ''' <summary>
        ''' Index 0 keeps the base; 1 scales by 1.4, 2 by 0.7, 3 by 2, capped at 255; other indices
        ''' keep it. Red 128 becomes 179 at index 1 and 255 at index 3.
        ''' </summary>
        Protected Function GetLineColor(ByVal BaseColor As Color, ByVal Index As Integer) As Color
            Dim clrRed As Byte = BaseColor.R
            Dim clrGreen As Byte = BaseColor.G
            Dim clrBlue As Byte = BaseColor.B

            Select Case Index
                Case 0

                Case 1
                    ' Math.Min keeps each product at 255 or below, so CByte cannot overflow; CByte
                    ' rounds the fraction.
                    clrRed = CByte(Math.Min((clrRed * 1.4), 255))
                    clrGreen = CByte(Math.Min((clrGreen * 1.4), 255))
                    clrBlue = CByte(Math.Min((clrBlue * 1.4), 255))
                Case 2
                    clrRed = CByte(Math.Min((clrRed * 0.7), 255))
                    clrGreen = CByte(Math.Min((clrGreen * 0.7), 255))
                    clrBlue = CByte(Math.Min((clrBlue * 0.7), 255))
                Case 3
                    clrRed = CByte(Math.Min((clrRed * 2), 255))
                    clrGreen = CByte(Math.Min((clrGreen * 2), 255))
                    clrBlue = CByte(Math.Min((clrBlue * 2), 255))
            End Select

            Return Color.FromArgb(clrRed, clrGreen, clrBlue)
        End Function


        Public MustOverride Sub Analyze()

        ''' <summary>
        ''' mVirtualDetector is not set here, but InitLine and NextLinePoint use it, so
        ''' VirtualDetector must be assigned before Analyze.
        ''' </summary>
        Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
            mMeasurement = measurement
            mLine = line
        End Sub

        ''' <summary>
        ''' Adds a purple, unlabelled reference series scaled by mMaxValueY. ValuesX and lvValues
        ''' need equal length and MaxLocation a valid index; under two values adds nothing.
        ''' </summary>
        Protected Sub CreateCosineCurve(ByVal MaxLocation As Integer, ByVal ValuesX As List(Of Single), ByVal lvValues As List(Of Single))
            Dim Start As Single
            Dim Finish As Single
            Dim Midpt As Single
            Dim Value As Single
            Dim Threshold As Double
            Dim Radius As Double
            Dim ValuesY As List(Of Single)

            If (lvValues.Count < 2) Then Exit Sub
            ' Polar: X values are read as angles in degrees; 60 gives 0.5 × mMaxValueY.
            If (mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar) Then
                ' Create a cosine curve from the angle of each point
                '  Each point (Angle) in the curve is cos(angle) * maximum intensity.
                ValuesY = New List(Of Single)
                For N As Integer = 0 To (ValuesX.Count - 1)
                    Value = CSng(System.Math.Cos(ValuesX(N) * CSng(System.Math.PI / 180)) * mMaxValueY)

                    ValuesY.Add(Value)
                Next

                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel(""), ValuesY, ValuesX, Color.Purple))

            Else 'Planar
                ' Flatten the peak of the curve if its too peaked
                ' Find the radius of the cosine curve for THRESHOLD %
                Threshold = 0.1
                ' Tries thresholds 0.1, 0.2, … until a sample at or below Threshold × mMaxValueY
                ' turns up on either side of the peak. Start and Stop are sample indices, half a
                ' step inside that sample.
                Do While (Threshold < 1)
                    For N As Integer = MaxLocation To 0 Step -1
                        'either HV or TV could be used since they have the same values
                        If (lvValues(N) <= mMaxValueY * Threshold) Then
                            Start = N + 0.5!
                            Exit For
                        End If
                    Next

                    For N As Integer = MaxLocation To (ValuesX.Count - 1)
                        If (lvValues(N) <= mMaxValueY * Threshold) Then
                            Finish = N - 0.5!
                            Exit For
                        End If
                    Next

                    ' N ± 0.5 is never 0, so both at 0 means neither side was found.
                    If (Start = 0 And Finish = 0) Then
                        Threshold += 0.1
                    Else : Exit Do
                    End If
                Loop

                ' Draw cosine curve from start to stop, line values are set all to zero
                If (((Finish - Start > 2) And (Start > 1)) And (Finish < (ValuesX.Count - 2))) Then
                    ' Needs a span above 2 samples, clear of both ends. Radius makes the curve
                    ' equal Threshold × mMaxValueY at Start and Stop: 10.5 and 20.5 at 0.5 give
                    ' Midpt 15.5, Radius ≈ 4.77 and a widened range of 8 to 23.
                    Midpt = Start + (Finish - Start) / 2.0!
                    Radius = (Midpt - Start) / System.Math.Acos(Threshold)
                    Start = CSng(Midpt - (System.Math.PI / 2) * Radius)
                    Finish = CSng(Midpt + (System.Math.PI / 2) * Radius)
                    ValuesY = New List(Of Single)
                    For N As Integer = 0 To (ValuesX.Count - 1)
                        If (N < Start) Or (N > Finish) Then
                            ValuesY.Add(0)
                        Else
                            Value = CSng(System.Math.Max((System.Math.Cos((N - Midpt) / Radius) * mMaxValueY), 0))

                            ValuesY.Add(Value)
                        End If
                    Next
                    ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel(""), ValuesY, ValuesX, Color.Purple))
                End If
            End If
        End Sub


    End Class

End Namespace
