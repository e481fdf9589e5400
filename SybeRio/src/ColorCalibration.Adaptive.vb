Option Strict On
Option Explicit On

''' <summary>
''' The colors an adaptive color calibration chooses from: each color calibration of a set is a
''' color, with its intensity relative to the brightest one; a calibration can take over the
''' matrices of one of them.
''' </summary>
Partial Public Class ColorCalibration
    Implements IDisposable

    Private mColors As ColorCalibrations
    Private mCameraCalibrations As CameraCalibrations

    ''' <summary>
    ''' A calibration that chooses among the calibrations of Colors, for a camera with the given
    ''' calibrations.
    ''' </summary>
    Public Sub New(ByVal Colors As ColorCalibrations, ByVal CameraCalibrations As CameraCalibrations)
        mColors = Colors
        mCameraCalibrations = CameraCalibrations
    End Sub

    ''' <summary>
    ''' The colors that can be chosen in the color space (a ColorSpace value): the calibrations
    ''' whose reference was given in it, or given in none, in the order of the set.
    ''' </summary>
    Public Function ColorParameters(ByVal ColorSpace As Integer) As ColorParameters()
        If mColors Is Nothing Then Return New ColorParameters() {}
        Dim colors As List(Of ColorCalibration) = mColors.Where(Function(cal) cal.ReferenceColorSpace = 0 OrElse CInt(cal.ReferenceColorSpace) = ColorSpace).ToList
        Dim brightest As Single = If(colors.Count = 0, 0, colors.Max(Function(cal) cal.MeasuredLuminance))
        Return colors.Select(Function(cal) New ColorParameters With {
            .ID = cal.ID,
            .Description = cal.Description,
            .IntensityFactor = If(brightest > 0 AndAlso cal.MeasuredLuminance > 0, cal.MeasuredLuminance / brightest, 1.0F),
            .NDPosFilter = cal.StrongestFilter}).ToArray
    End Function

    Public Function ColorParameters(ByVal ColorSpace As Integer, ByVal Index As Integer) As ColorParameters
        Return ColorParameters(ColorSpace)(Index)
    End Function

    ''' <summary>
    ''' The index, among the colors of the color space, of the one that relies most on the filter
    ''' at Position (the largest sum of its matrix coefficients for the filter), or -1 when none
    ''' uses it.
    ''' </summary>
    Public Function GetHighestColorByFilter(ByVal ColorSpace As Integer, ByVal Position As Integer) As Integer
        Dim colors() As ColorParameters = ColorParameters(ColorSpace)
        Dim best As Integer = -1
        Dim bestWeight As Single = 0
        For i As Integer = 0 To colors.Length - 1
            Dim weight As Single = mColors.First(Function(cal) cal.ID = colors(i).ID).FilterWeight(Position)
            If weight > bestWeight Then
                best = i
                bestWeight = weight
            End If
        Next
        Return best
    End Function

    ''' <summary>
    ''' Takes over the matrices and filters of the color at Index of the color space.
    ''' </summary>
    Public Sub ApplyColorParameters(ByVal ColorSpace As Integer, ByVal Index As Integer)
        Dim chosen As ColorCalibration = mColors.First(Function(cal) cal.ID = ColorParameters(ColorSpace, Index).ID)
        mMatrices.Clear()
        For Each pair As KeyValuePair(Of String, ColorMatrix) In chosen.mMatrices
            mMatrices.Add(pair.Key, pair.Value.Clone)
        Next
        ColorFilters = chosen.ColorFilters
    End Sub

    ''' <summary>
    ''' The sum, over X, Y and Z, of the first matrix's coefficients for the filter at Position.
    ''' </summary>
    Private Function FilterWeight(ByVal Position As Integer) As Single
        If mMatrices.Count = 0 Then Return 0
        Dim values(,) As Single = mMatrices.Values.First.Matrix
        If Position < 0 OrElse Position > values.GetUpperBound(1) Then Return 0
        Return Math.Abs(values(1, Position)) + Math.Abs(values(2, Position)) + Math.Abs(values(3, Position))
    End Function

    ''' <summary>
    ''' The filter position the calibration relies on most, or 0 when it has no matrix.
    ''' </summary>
    Private Function StrongestFilter() As Integer
        Dim best As Integer = 0
        For position As Integer = 1 To ColorFilters.GetUpperBound(0)
            If FilterWeight(position) > FilterWeight(best) Then best = position
        Next
        Return best
    End Function

    ''' <summary>
    ''' Lets go of the matrices and of the colors it chose from.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mMatrices.Clear()
        mColors = Nothing
        mCameraCalibrations = Nothing
    End Sub

End Class

''' <summary>
''' A set of color calibrations.
''' </summary>
Public Class ColorCalibrations
    Inherits List(Of ColorCalibration)
End Class

''' <summary>
''' The calibrations of a camera a color calibration depends on: the number of ND filter positions.
''' </summary>
Public Class CameraCalibrations
    Public Property NDCount As Integer
End Class

''' <summary>
''' One color of an adaptive color calibration: its calibration's ID and description, its
''' intensity relative to the brightest color (1 for the brightest), and the filter position its
''' calibration relies on most.
''' </summary>
Public Class ColorParameters
    Public Property ID As Integer
    Public Property Description As String
    Public Property IntensityFactor As Single
    Public Property NDPosFilter As Integer
End Class

Partial Public Class AdaptiveColorCalibration

    ''' <summary>
    ''' An adaptive calibration choosing among the color calibrations ColorCalibrationIDs, made on
    ''' the date given with a detector of the given size (diameter), height and width.
    ''' </summary>
    Public Sub New(ByVal Description As String, ByVal ColorCalibrationIDs() As Integer, ByVal CalibrationDate As Date, ByVal DetectorSize As Single, ByVal DetectorHeight As Single, ByVal DetectorWidth As Single)
        Me.Description = Description
        Me.ColorCalibrationIDs = ColorCalibrationIDs
        Me.CalibrationDate = CalibrationDate
        Me.DetectorSize = DetectorSize
        Me.DetectorHeight = DetectorHeight
        Me.DetectorWidth = DetectorWidth
    End Sub

    Public Property CalibrationDate As Date
    Public Property DetectorSize As Single
    Public Property DetectorHeight As Single
    Public Property DetectorWidth As Single

End Class
