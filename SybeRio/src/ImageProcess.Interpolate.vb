' Resamples a measurement's tristimulus arrays to a new grid, and pads them, as shared members of
' ImageProcess. Each Interpolate overload first works out a target Size, from an explicit size or
' from a uniform or per-axis resolution factor. It then runs the chosen Linear, CubicSpline or
' Bezier interpolator over only the X, Y and Z channels that TristimType and the measurement's
' content call for. The result is built from Measurement.CloneBase, with its center multiplied and
' its scale factors divided by the same factor. The MeasurementF overloads use Single arrays; the
' Measurement overloads use Short arrays and carry the source TrisScaleFactor into the result.
Imports System
Imports System.Math
Imports System.Drawing
Imports SybeRio.Interpolation
Imports SybeRioCS
Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Imports Xceed.Chart.Utilities
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core


Partial Public Class ImageProcess


#Region " Interpolate "

    ''' <summary>
    ''' Resamples to an explicit pixel size. The column and row factors used for the center and
    ''' scale updates are the ratio of the requested size to the current column and row counts,
    ''' computed separately for each axis.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal NewSize As Size, ByVal InterpolationMethod As InterpolationMethod) As MeasurementF
        ' For a Size structure, Nothing is the default 0 by 0 value. So this returns Nothing only
        ' when both width and height are zero; a size such as 0 by 50 passes on.
        If NewSize = Nothing Then Return Nothing
        ' Copy of the requested size, kept because NewSize is overwritten in the Else branch
        ' below.
        Dim ActualSize As Size = NewSize
        ' A requested size of 1 by 1 does not shrink the data. It returns Measurement.Clone with
        ' the original dimensions, center and scale factors.
        If ActualSize = New Size(1, 1) Then
            Return Measurement.Clone
        Else
            ' Interpolators are given the target size minus one in each dimension, the same
            ' convention the resolution-factor overloads use with NewNbrCols - 1. The scale
            ' factors below are taken from the requested size, not from this reduced one.
            NewSize = New Size(NewSize.Width - 1, NewSize.Height - 1)
        End If
        ' VB "/" divides in floating point, so no integer truncation happens here. Example:
        ' 100 source columns resized to width 200 gives 200 / 100 = 2.0.
        Dim ScaleFactorCol As Single = ActualSize.Width / Measurement.NbrCols
        ' Same ratio for rows. Example: 80 source rows resized to height 40 gives 0.5, so
        ' CenterRow 30 becomes 15 and a ScaleFactorRow of 0.1 becomes 0.2 further down.
        Dim ScaleFactorRow As Single = ActualSize.Height / Measurement.NbrRows
        ' Each channel array stays Nothing unless the selection below fills it. In that case it is
        ' passed to SetTristimulusArrays as Nothing.
        Dim X(,) As Single = Nothing, Y(,) As Single = Nothing, Z(,) As Single = Nothing
        ' Only the interpolator for the chosen method is created. The other two variables are
        ' never assigned during that call.
        Dim LinearInterp As Linear, SplineInterp As CubicSpline, BezierInterp As Bezier
        ' There is no Case Else. A method value other than these three leaves all three arrays
        ' Nothing, while the center and scale updates below still run.
        Select Case InterpolationMethod
            Case InterpolationMethod.Linear
                LinearInterp = New Linear
                ' Y is produced when Y or ALL is requested, and also for Monochromatic content
                ' whatever TristimType says. So a monochromatic measurement asked for X still gets
                ' its Y channel resampled. VB Or evaluates all three tests, and none of them has
                ' side effects here.
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                ' X and Z are only considered for TriStimulus content. For any other content they
                ' stay Nothing, even when ALL is requested.
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            ' Same channel selection as the Linear branch, with the CubicSpline interpolator given
            ' the same reduced NewSize.
            Case InterpolationMethod.CubicSpline
                SplineInterp = New CubicSpline
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            ' Same channel selection again, this time with the Bezier interpolator.
            Case InterpolationMethod.Bezier
                BezierInterp = New Bezier
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
        End Select
        ' The result is built from Measurement.CloneBase, and only that object is modified below.
        ' Measurement is passed ByRef but is never reassigned by these methods.
        Dim MeasurementOut As MeasurementF = Measurement.CloneBase
        ' The center moves with the grid. Example: a CenterCol of 40 with a column factor of 2.0
        ' becomes 80.
        MeasurementOut.CenterCol = MeasurementOut.CenterCol * ScaleFactorCol
        MeasurementOut.CenterRow = MeasurementOut.CenterRow * ScaleFactorRow
        ' The per-pixel scale shrinks in proportion to the added pixels. Example: a ScaleFactorCol
        ' of 0.5 becomes 0.25 when the column factor is 2.0.
        MeasurementOut.ScaleFactorCol /= ScaleFactorCol
        MeasurementOut.ScaleFactorRow /= ScaleFactorRow
        ' All three arrays are handed over together, including any left as Nothing by the
        ' selection above.
        MeasurementOut.SetTristimulusArrays(X, Y, Z)
        Return MeasurementOut
    End Function

    ''' <summary>
    ''' Uniform resolution factor for Single data, applied to both axes. A factor of zero or below
    ''' returns Nothing, and exactly 1 returns a clone.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ResolutionFactor As Single, ByVal InterpolationMethod As InterpolationMethod) As MeasurementF
        If ResolutionFactor <= 0 Then Return Nothing
        ' Only exactly 1 skips the interpolator. A value near 1, such as 1.0001, still goes
        ' through the full resampling path.
        If ResolutionFactor = 1 Then Return Measurement.Clone
        Dim X(,) As Single = Nothing, Y(,) As Single = Nothing, Z(,) As Single = Nothing
        ' Integer times Single gives a Single, and assigning it to an Integer rounds to the
        ' nearest whole number, with halves going to the even neighbour. Example: 75 columns times
        ' 1.5 is 112.5, which becomes 112; 101 times 0.5 is 50.5, which becomes 50.
        Dim NewNbrCols As Integer = Measurement.NbrCols * ResolutionFactor
        Dim NewNbrRows As Integer = Measurement.NbrRows * ResolutionFactor
        ' The interpolators receive one less than the target count in each dimension. Example: 100
        ' by 80 with factor 2 gives 200 by 160 counts and a NewSize of 199 by 159.
        Dim NewSize As New Size(NewNbrCols - 1, NewNbrRows - 1)
        Dim LinearInterp As Linear, SplineInterp As CubicSpline, BezierInterp As Bezier
        ' Each branch builds one interpolator and runs it on every selected channel with the same
        ' NewSize, so all produced channels share one grid.
        Select Case InterpolationMethod
            Case InterpolationMethod.Linear
                LinearInterp = New Linear
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.CubicSpline
                SplineInterp = New CubicSpline
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.Bezier
                BezierInterp = New Bezier
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
        End Select
        Dim MeasurementOut As MeasurementF = Measurement.CloneBase
        ' Unlike the explicit-size overload, center and scale use ResolutionFactor itself rather
        ' than the ratio of the rounded counts. Example: 75 columns at 1.5 give 112 columns, a
        ' grid ratio of about 1.493, yet CenterCol is still multiplied by 1.5.
        MeasurementOut.CenterCol = MeasurementOut.CenterCol * ResolutionFactor
        MeasurementOut.CenterRow = MeasurementOut.CenterRow * ResolutionFactor
        ' Both scale factors are divided by the same value. Example: 0.2 with a factor of 4
        ' becomes 0.05.
        MeasurementOut.ScaleFactorCol /= ResolutionFactor
        MeasurementOut.ScaleFactorRow /= ResolutionFactor
        MeasurementOut.SetTristimulusArrays(X, Y, Z)
        Return MeasurementOut
    End Function

    ''' <summary>
    ''' Short-array counterpart of the uniform-factor overload. It uses the same checks, rounding,
    ''' NewSize and channel selection, but the interpolator results are stored in Short arrays.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ResolutionFactor As Single, ByVal InterpolationMethod As InterpolationMethod) As Measurement
        If ResolutionFactor <= 0 Then Return Nothing
        If ResolutionFactor = 1 Then Return Measurement.Clone
        Dim X(,) As Short = Nothing, Y(,) As Short = Nothing, Z(,) As Short = Nothing
        Dim NewNbrCols As Integer = Measurement.NbrCols * ResolutionFactor
        Dim NewNbrRows As Integer = Measurement.NbrRows * ResolutionFactor
        Dim NewSize As New Size(NewNbrCols - 1, NewNbrRows - 1)
        Dim LinearInterp As Linear, SplineInterp As CubicSpline, BezierInterp As Bezier
        Select Case InterpolationMethod
            Case InterpolationMethod.Linear
                LinearInterp = New Linear
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.CubicSpline
                SplineInterp = New CubicSpline
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.Bezier
                BezierInterp = New Bezier
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
        End Select
        Dim MeasurementOut As Measurement = Measurement.CloneBase
        MeasurementOut.CenterCol = MeasurementOut.CenterCol * ResolutionFactor
        MeasurementOut.CenterRow = MeasurementOut.CenterRow * ResolutionFactor
        MeasurementOut.ScaleFactorCol /= ResolutionFactor
        MeasurementOut.ScaleFactorRow /= ResolutionFactor
        ' The source TrisScaleFactor goes along with the new arrays, so the output uses the same
        ' factor as the input. No step in this method changes it.
        MeasurementOut.SetTristimulusArrays(X, Y, Z, Measurement.TrisScaleFactor)
        Return MeasurementOut
    End Function


    ''' <summary>
    ''' Per-axis factor for Single data, where Width scales columns and Height scales rows. Either
    ''' component at zero or below returns Nothing.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ResolutionFactor As SizeF, ByVal InterpolationMethod As InterpolationMethod) As MeasurementF
        If ResolutionFactor.Width <= 0 Or ResolutionFactor.Height <= 0 Then Return Nothing
        ' The clone shortcut needs both components to be exactly 1. A factor such as 1 by 2 still
        ' resamples both axes, with the column count unchanged.
        If ResolutionFactor.Width = 1 And ResolutionFactor.Height = 1 Then Return Measurement.Clone
        Dim X(,) As Single = Nothing, Y(,) As Single = Nothing, Z(,) As Single = Nothing
        ' Each axis rounds separately. Example: 64 by 48 with a factor of 1.5 by 0.5 gives 96
        ' columns and 24 rows, so NewSize is 95 by 23.
        Dim NewNbrCols As Integer = Measurement.NbrCols * ResolutionFactor.Width
        Dim NewNbrRows As Integer = Measurement.NbrRows * ResolutionFactor.Height
        Dim NewSize As New Size(NewNbrCols - 1, NewNbrRows - 1)
        Dim LinearInterp As Linear, SplineInterp As CubicSpline, BezierInterp As Bezier
        Select Case InterpolationMethod
            Case InterpolationMethod.Linear
                LinearInterp = New Linear
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.CubicSpline
                SplineInterp = New CubicSpline
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.Bezier
                BezierInterp = New Bezier
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
        End Select
        Dim MeasurementOut As MeasurementF = Measurement.CloneBase
        ' Width goes with columns and Height with rows. Example: CenterCol 20 and CenterRow 30
        ' with a factor of 2 by 0.5 become 40 and 15.
        MeasurementOut.CenterCol = MeasurementOut.CenterCol * ResolutionFactor.Width
        MeasurementOut.CenterRow = MeasurementOut.CenterRow * ResolutionFactor.Height
        MeasurementOut.ScaleFactorCol /= ResolutionFactor.Width
        MeasurementOut.ScaleFactorRow /= ResolutionFactor.Height
        MeasurementOut.SetTristimulusArrays(X, Y, Z)
        Return MeasurementOut
    End Function


    ''' <summary>
    ''' Short-array version of the per-axis overload. Apart from the array type and passing
    ''' TrisScaleFactor to SetTristimulusArrays, it follows the same steps as the Single version
    ''' above.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ResolutionFactor As SizeF, ByVal InterpolationMethod As InterpolationMethod) As Measurement
        If ResolutionFactor.Width <= 0 Or ResolutionFactor.Height <= 0 Then Return Nothing
        If ResolutionFactor.Width = 1 And ResolutionFactor.Height = 1 Then Return Measurement.Clone
        ' Short arrays here, matching what GetTristimulusArray on a Measurement returns and what
        ' the four-argument SetTristimulusArrays receives below.
        Dim X(,) As Short = Nothing, Y(,) As Short = Nothing, Z(,) As Short = Nothing
        Dim NewNbrCols As Integer = Measurement.NbrCols * ResolutionFactor.Width
        Dim NewNbrRows As Integer = Measurement.NbrRows * ResolutionFactor.Height
        Dim NewSize As New Size(NewNbrCols - 1, NewNbrRows - 1)
        Dim LinearInterp As Linear, SplineInterp As CubicSpline, BezierInterp As Bezier
        Select Case InterpolationMethod
            Case InterpolationMethod.Linear
                LinearInterp = New Linear
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = LinearInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.CubicSpline
                SplineInterp = New CubicSpline
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = SplineInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
            Case InterpolationMethod.Bezier
                BezierInterp = New Bezier
                If TristimType = TristimType.Y Or TristimType = TristimType.ALL Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = TristimType.X Or TristimType = TristimType.ALL Then
                        X = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = TristimType.Z Or TristimType = TristimType.ALL Then
                        Z = BezierInterp.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If
        End Select
        Dim MeasurementOut As Measurement = Measurement.CloneBase
        MeasurementOut.CenterCol = MeasurementOut.CenterCol * ResolutionFactor.Width
        MeasurementOut.CenterRow = MeasurementOut.CenterRow * ResolutionFactor.Height
        MeasurementOut.ScaleFactorCol /= ResolutionFactor.Width
        MeasurementOut.ScaleFactorRow /= ResolutionFactor.Height
        ' TrisScaleFactor is read from the source Measurement, not from MeasurementOut.
        MeasurementOut.SetTristimulusArrays(X, Y, Z, Measurement.TrisScaleFactor)
        Return MeasurementOut
    End Function

#End Region


#Region "Pad With Zero"

    ''' <summary>
    ''' Returns a clone of m with each of its three tristimulus arrays passed through
    ''' FriendFunctions.PadArray. The variable m is not reassigned.
    ''' </summary>
    Public Shared Function PadWithZeros(ByVal m As Measurement, ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer) As Measurement
        Dim rslt As Measurement = m.Clone
        ' All three channels are padded whatever the measurement's content, unlike Interpolate,
        ' which skips X and Z for content other than TriStimulus.
        Dim sX(,) As Short = rslt.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim sY(,) As Short = rslt.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim sZ(,) As Short = rslt.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
        ' This method's parameters are ordered Left, Top, Right, Bottom, but PadArray is called
        ' with Left, Right, Top, Bottom. Keep that mapping in step if either signature changes.
        FriendFunctions.PadArray(sX, Left, Right, Top, Bottom)
        FriendFunctions.PadArray(sY, Left, Right, Top, Bottom)
        FriendFunctions.PadArray(sZ, Left, Right, Top, Bottom)
        ' The three variables are stored back after padding, so whatever PadArray leaves in them
        ' ends up in the result. The clone's own TrisScaleFactor goes with them.
        rslt.SetTristimulusArrays(sX, sY, sZ, rslt.TrisScaleFactor)
        Return rslt
    End Function

    ''' <summary>
    ''' Single-array counterpart of the Short version above. It uses the same clone and the same
    ''' argument order to PadArray.
    ''' </summary>
    Public Shared Function PadWithZeros(ByVal m As MeasurementF, ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer) As MeasurementF
        Dim rslt As MeasurementF = m.Clone
        Dim sX(,) As Single = rslt.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim sY(,) As Single = rslt.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim sZ(,) As Single = rslt.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
        FriendFunctions.PadArray(sX, Left, Right, Top, Bottom)
        FriendFunctions.PadArray(sY, Left, Right, Top, Bottom)
        FriendFunctions.PadArray(sZ, Left, Right, Top, Bottom)
        ' No TrisScaleFactor argument here, matching how the Single Interpolate overloads store
        ' their arrays.
        rslt.SetTristimulusArrays(sX, sY, sZ)
        Return rslt
    End Function

#End Region


End Class
