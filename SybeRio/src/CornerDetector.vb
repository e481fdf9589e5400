#Region " IMPORTS "

Imports System.Drawing
Imports System.Collections
Imports AForge.Imaging

#End Region

''' <summary>
''' Class to detect corners
''' </summary>
''' <remarks></remarks>
Public Class CornerDetector

#Region " FIELDS "

    ''' <summary>
    ''' A MergeDistance of 0 or less turns merging off.
    ''' </summary>
    Private mMergeDistance As Integer = 0
    ''' <summary>
    ''' This is the AForge SUSAN corner detector; its thresholds are set through the second
    ''' constructor.
    ''' </summary>
    Private mSusanCornersDetector As SusanCornersDetector

#End Region '"FIELDS"

#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Initialization
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        mSusanCornersDetector = New SusanCornersDetector
    End Sub

    ''' <summary>
    ''' Initialization
    ''' </summary>
    ''' <param name="differenceThreshold">Brightness difference threshold used for deciding if points have similar brightness.</param>
    ''' <param name="geometricalThreshold">Geometrical threshold used for deciding if nearby points lie inside smoothed area.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal differenceThreshold As Integer, ByVal geometricalThreshold As Integer)
        mSusanCornersDetector = New SusanCornersDetector(differenceThreshold, geometricalThreshold)
    End Sub

#End Region '"CONSTRUCTOR"

#Region " PROPERTIES "

    ''' <summary>
    ''' Minimum distance between 2 corners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MergeDistance() As Integer
        Get
            Return mMergeDistance
        End Get
        Set(ByVal value As Integer)
            mMergeDistance = value
        End Set
    End Property

#End Region

#Region " PUBLIC "

    ''' <summary>
    ''' Returns the 4 mark corner for the rowMeanSharpnessMTF calculation, so that the outer edges have a right angle to each other and 
    ''' all edges have the same length
    ''' </summary>
    ''' <param name="m">The measurement to detect the corner to</param>
    ''' <returns>List of corners</returns>
    ''' <remarks></remarks>
    Public Function ProcessImage(ByVal m As Measurement) As List(Of PointF)

        ' The detector runs on a luminance false-colour rendering of the measurement, scaled from
        ' minimum to maximum.
        Dim bmp32 As Bitmap = m.CreateBitmapFalseColor(False, False, False, MeasurementBase.FalseColorOptions.MinToMax, 0, 0, 0, 0, QuantityEnum.Luminance, False, Nothing)
        Dim corners() As Point = mSusanCornersDetector.ProcessImage(bmp32)
        bmp32.Dispose()

        Dim corners2 As New List(Of PointF)
        For i As Integer = 0 To corners.GetUpperBound(0)
            ' Pixel corners become PointF so that merged midpoints can hold fractions.
            corners2.Add(New PointF(corners(i).X, corners(i).Y))
        Next

        If mMergeDistance > 0 Then
            ' merge corners
            If corners2.Count > 1 Then
                Dim distance As Double
                For i As Integer = 0 To corners2.Count - 1
                    If corners2(i) = Nothing Then Continue For
                    Dim p1 As PointF
                    ' Distances below are measured from p1, the current position of corners2(i)
                    ' during this run over j.
                    p1 = corners2(i)
                    For j As Integer = 0 To corners2.Count - 1
                        If i = j Then Continue For
                        ' Nothing on a PointF is the empty point (0,0), which marks a merged-away
                        ' entry. A corner found exactly at (0,0) is dropped the same way.
                        If corners2(j) = Nothing Then Continue For

                        Dim p2 As PointF
                        p2 = corners2(j)

                        ' The merge test is inclusive. (10,10) and (13,14) are 5 apart, so with
                        ' MergeDistance 5 they merge into (11.5,12).
                        distance = Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2)

                        If distance <= mMergeDistance Then
                            'merge
                            corners2(i) = New PointF(CSng((p1.X + p2.X) / 2), CSng((p1.Y + p2.Y) / 2))
                            p1 = corners2(i)
                            corners2(j) = Nothing
                        End If
                    Next
                Next
            End If
        End If

        Dim listofcorners As New List(Of PointF)

        For Each pt As PointF In corners2
            If pt <> Nothing Then
                listofcorners.Add(pt)
            End If
        Next

        'right angle

        If listofcorners.Count = 4 Then
            ' Ordering happens only for exactly four corners; any other count is returned in
            ' detection order. After sorting by X, the first two points are the left pair and the
            ' last two the right pair.
            listofcorners.Sort(New PointFComparer(PointFComparer.PointCompareMethod.x))

            corners2.Clear()
            For i As Integer = 0 To 3
                corners2.Add(Nothing)
            Next

            'left 
            If listofcorners(0).Y < listofcorners(1).Y Then
                ' Image Y grows downwards, so the smaller Y is the upper corner. The result runs
                ' clockwise: 0 top-left, 1 top-right, 2 bottom-right, 3 bottom-left.
                corners2(0) = New PointF(listofcorners(0).X, listofcorners(0).Y)
                corners2(3) = New PointF(listofcorners(1).X, listofcorners(1).Y)
            Else
                corners2(0) = New PointF(listofcorners(1).X, listofcorners(1).Y)
                corners2(3) = New PointF(listofcorners(0).X, listofcorners(0).Y)
            End If

            'right
            If listofcorners(2).Y < listofcorners(3).Y Then
                corners2(1) = New PointF(listofcorners(2).X, listofcorners(2).Y)
                corners2(2) = New PointF(listofcorners(3).X, listofcorners(3).Y)
            Else
                corners2(1) = New PointF(listofcorners(3).X, listofcorners(3).Y)
                corners2(2) = New PointF(listofcorners(2).X, listofcorners(2).Y)
            End If

            listofcorners.Clear()
            listofcorners = corners2
        End If

        Return listofcorners
    End Function

#End Region

End Class

#Region " POINT COMPARER CLASS "

#Region " POINT COMPARER CLASS "

''' <summary>
''' Helper class used for sorting of points by X or by Y, ascending
''' </summary>
''' <remarks></remarks>
Public Class PointComparer
    Implements IComparer

    Public Enum PointCompareMethod As Integer
        x = 0
        y = 1
    End Enum

    Private mCompareMethod As PointCompareMethod

    Public Sub New(ByVal CompareMethod As PointCompareMethod)
        mCompareMethod = CompareMethod
    End Sub

    ''' <summary>
    ''' Both arguments must be boxed Point values. The result is negative, zero or positive when the
    ''' first value is smaller, equal or larger.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim Point1 As Point = CType(x, Point)
        Dim Point2 As Point = CType(y, Point)

        Select Case mCompareMethod
            Case PointCompareMethod.x
                Return Point1.X.CompareTo(Point2.X)
            Case PointCompareMethod.y
                Return Point1.Y.CompareTo(Point2.Y)
        End Select
    End Function
End Class

Public Class PointFComparer
    Implements IComparer(Of PointF)

    Public Enum PointCompareMethod As Integer
        x = 0
        y = 1
    End Enum

    Private mCompareMethod As PointCompareMethod

    Public Sub New(ByVal CompareMethod As PointCompareMethod)
        mCompareMethod = CompareMethod
    End Sub

#Region "IComparer(Of PointF) Members"

    Public Function Compare(ByVal x As System.Drawing.PointF, ByVal y As System.Drawing.PointF) As Integer Implements System.Collections.Generic.IComparer(Of System.Drawing.PointF).Compare
        Dim Point1 As PointF = CType(x, PointF)
        Dim Point2 As PointF = CType(y, PointF)

        Select Case mCompareMethod
            Case PointCompareMethod.x
                Return Point1.X.CompareTo(Point2.X)
            Case PointCompareMethod.y
                Return Point1.Y.CompareTo(Point2.Y)
        End Select
    End Function

#End Region

End Class

#End Region

#End Region '"POINT COMPARER CLASS"''
