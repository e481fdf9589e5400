Option Strict On
Option Explicit On

''' <summary>
''' The reference colors of a multi-color calibration, by the number of their primary in the
''' calibration grid.
''' </summary>
Partial Public Class ColorCalibration

    Private ReadOnly mGridRef As New Dictionary(Of Integer, ColorXYY)

    ''' <summary>
    ''' The reference color of the primary numbered Index (x, y and luminance), or zeros when it has
    ''' none yet.
    ''' </summary>
    Public Property GridRef(ByVal Index As Integer) As ColorXYY
        Get
            Dim color As ColorXYY = Nothing
            If mGridRef.TryGetValue(Index, color) Then Return color
            Return New ColorXYY
        End Get
        Set(ByVal value As ColorXYY)
            mGridRef(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Adds the matrix that maps the readings of the reference colors through the filters Setup
    ''' uses (Readings(color, filter position)) onto the colors' X, Y and Z (References(color),
    ''' given as x, y and luminance), in the least-squares sense: for each of X, Y and Z, the
    ''' coefficients c minimize the sum over the colors of (c · reading - value)², with a vanishing
    ''' ridge term so that colors with proportional readings still give the smallest c that fits.
    ''' With LuminanceColor a color's index, the matrix is then scaled so that color's luminance
    ''' comes out exactly.
    ''' </summary>
    Public Sub AddMultiColorCalibration(ByVal Readings(,) As Single, ByVal References() As ColorXYY, ByVal LuminanceColor As Integer, ByVal Setup As IColorFilterSetup)
        Dim usedFilters() As Boolean = Setup.ColorFilterArray
        Dim positions As List(Of Integer) = Enumerable.Range(1, Math.Min(usedFilters.GetUpperBound(0), Readings.GetUpperBound(1))).Where(Function(position) usedFilters(position)).ToList
        Dim colors As Integer = References.Length
        Dim tristimulus(colors - 1, 2) As Double
        For color As Integer = 0 To colors - 1
            Dim reference As ColorXYY = References(color)
            Dim y As Double = If(reference.YBar = 0, 0, reference.ZBar / reference.YBar)
            tristimulus(color, 0) = reference.XBar * y
            tristimulus(color, 1) = reference.ZBar
            tristimulus(color, 2) = (1 - reference.XBar - reference.YBar) * y
        Next

        Dim n As Integer = positions.Count
        Dim normal(n - 1, n - 1) As Double
        Dim trace As Double = 0
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                For color As Integer = 0 To colors - 1
                    normal(i, j) += CDbl(Readings(color, positions(i))) * Readings(color, positions(j))
                Next
            Next
            trace += normal(i, i)
        Next
        For i As Integer = 0 To n - 1
            normal(i, i) += 0.000000001 * trace + Double.Epsilon
        Next

        Dim matrix(3, usedFilters.GetUpperBound(0)) As Single
        For row As Integer = 0 To 2
            Dim right(n - 1) As Double
            For i As Integer = 0 To n - 1
                For color As Integer = 0 To colors - 1
                    right(i) += Readings(color, positions(i)) * tristimulus(color, row)
                Next
            Next
            Dim coefficients() As Double = Solve(normal, right)
            For i As Integer = 0 To n - 1
                matrix(row + 1, positions(i)) = CSng(coefficients(i))
            Next
        Next

        If LuminanceColor >= 0 AndAlso LuminanceColor < colors Then
            Dim luminance As Double = positions.Sum(Function(position) CDbl(matrix(2, position)) * Readings(LuminanceColor, position))
            If luminance <> 0 Then
                Dim scale As Double = tristimulus(LuminanceColor, 1) / luminance
                For row As Integer = 1 To 3
                    For Each position As Integer In positions
                        matrix(row, position) = CSng(matrix(row, position) * scale)
                    Next
                Next
            End If
        End If

        Add(New ColorMatrix(matrix, Setup.ColorMatrixKey))
        For Each position As Integer In positions.Where(Function(used) used <= ColorFilters.GetUpperBound(0))
            ColorFilters(position) = True
        Next
    End Sub

    ''' <summary>
    ''' The solution x of A x = b (Gaussian elimination with partial pivoting; A is left as it was).
    ''' </summary>
    Private Shared Function Solve(ByVal A(,) As Double, ByVal b() As Double) As Double()
        Dim n As Integer = b.Length
        Dim m(n - 1, n) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                m(i, j) = A(i, j)
            Next
            m(i, n) = b(i)
        Next
        For column As Integer = 0 To n - 1
            Dim pivot As Integer = column
            For i As Integer = column + 1 To n - 1
                If Math.Abs(m(i, column)) > Math.Abs(m(pivot, column)) Then pivot = i
            Next
            For j As Integer = 0 To n
                Dim swap As Double = m(column, j)
                m(column, j) = m(pivot, j)
                m(pivot, j) = swap
            Next
            For i As Integer = 0 To n - 1
                If i = column OrElse m(column, column) = 0 Then Continue For
                Dim factor As Double = m(i, column) / m(column, column)
                For j As Integer = column To n
                    m(i, j) -= factor * m(column, j)
                Next
            Next
        Next
        Dim x(n - 1) As Double
        For i As Integer = 0 To n - 1
            x(i) = If(m(i, i) = 0, 0, m(i, n) / m(i, i))
        Next
        Return x
    End Function

End Class

''' <summary>
''' A color given as chromaticity x (XBar), y (YBar) and luminance Y (ZBar).
''' </summary>
Public Class ColorXYY
    Public Property XBar As Single
    Public Property YBar As Single
    Public Property ZBar As Single
End Class
