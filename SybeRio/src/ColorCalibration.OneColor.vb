Option Strict On
Option Explicit On

''' <summary>
''' One-color calibration: the color matrices worked out from one reference color of known
''' tristimulus values (measured with a photometer or colorimeter) and the camera's readings of it
''' through its filters. The filter positions follow ColorMatrix: green (Y) at position 1, red (the
''' red lobe of X) at 2, blue (Z) at 3 and XB (the blue lobe of X) at 4; a matrix column is a
''' filter position, its rows 1 to 3 give X, Y and Z.
''' </summary>
Partial Public Class ColorCalibration

    Private Const GreenColumn As Integer = 1
    Private Const RedColumn As Integer = 2
    Private Const BlueColumn As Integer = 3
    Private Const XBColumn As Integer = 4

    ''' <summary>
    ''' The name the user gave the calibration.
    ''' </summary>
    Public Property Name As String

    ''' <summary>
    ''' True once the calibration holds a point made from a reference color.
    ''' </summary>
    Public ReadOnly Property ColorSensor As Boolean

    ''' <summary>
    ''' The reference color's luminance (Y) and chromaticity (x, y) of the last point added.
    ''' </summary>
    Public ReadOnly Property MeasuredLuminance As Single
    Public ReadOnly Property CalibrationX As Single
    Public ReadOnly Property CalibrationY As Single

    ''' <summary>
    ''' Where, in the image, the reference color was measured.
    ''' </summary>
    Public ReadOnly Property ReferencePoint As PointF

    ''' <summary>
    ''' The reference photometer's distance, the color space the reference was given in, the
    ''' luminance term ("Y" luminance, "E" illuminance) and the camera type, as
    ''' AddOneColorMeasurementData recorded them.
    ''' </summary>
    Public ReadOnly Property PhotometerDistance As Single
    Public ReadOnly Property ReferenceColorSpace As ColorSpace
    Public ReadOnly Property LuminanceTerm As String
    Public ReadOnly Property CameraType As String

    ''' <summary>
    ''' Adds the matrix for the filters and ND filters that Setup uses. Each brightness array holds
    ''' the reference color's reading through one filter, indexed by the ND filter position the
    ''' reading was taken with; the reading with the ND position Setup gives that filter is used.
    ''' Y = Y(ref) * green / green(ref) and Z = Z(ref) * blue / blue(ref); X, which the red and XB
    ''' filters share, = X(ref) * (X1 * red + X2 * XB) / (X1 * red(ref) + X2 * XB(ref)), each term
    ''' only when Setup uses its filter.
    ''' </summary>
    Public Sub AddOneColorCalibrationPoint(ByVal RedBrightness() As Single, ByVal GreenBrightness() As Single, ByVal BlueBrightness() As Single, ByVal XBBrightness() As Single,
                                           ByVal RefColor As CIEColor, ByVal X1 As Single, ByVal X2 As Single, ByVal Setup As IColorFilterSetup, ByVal XCenter As Single, ByVal YCenter As Single)
        Dim usedFilters() As Boolean = Setup.ColorFilterArray
        Dim matrix(3, usedFilters.GetUpperBound(0)) As Single

        Dim green As Single = Reading(GreenBrightness, Setup, GreenColumn)
        If Used(usedFilters, GreenColumn) AndAlso green <> 0 Then matrix(2, GreenColumn) = RefColor.Y / green
        Dim blue As Single = Reading(BlueBrightness, Setup, BlueColumn)
        If Used(usedFilters, BlueColumn) AndAlso blue <> 0 Then matrix(3, BlueColumn) = RefColor.Z / blue

        Dim withRed As Boolean = Used(usedFilters, RedColumn)
        Dim withXB As Boolean = Used(usedFilters, XBColumn)
        Dim red As Single = If(withRed, Reading(RedBrightness, Setup, RedColumn), 0.0F)
        Dim xb As Single = If(withXB, Reading(XBBrightness, Setup, XBColumn), 0.0F)
        Dim xReading As Single = X1 * red + X2 * xb
        If xReading <> 0 Then
            If withRed Then matrix(1, RedColumn) = RefColor.X * X1 / xReading
            If withXB Then matrix(1, XBColumn) = RefColor.X * X2 / xReading
        End If
        ' Row 0, the monochromatic coefficient of each filter, maps its reading alone onto Y (for
        ' green, the Y row's own coefficient).
        matrix(0, GreenColumn) = matrix(2, GreenColumn)
        If red <> 0 Then matrix(0, RedColumn) = RefColor.Y / red
        If Used(usedFilters, BlueColumn) AndAlso blue <> 0 Then matrix(0, BlueColumn) = RefColor.Y / blue
        If xb <> 0 Then matrix(0, XBColumn) = RefColor.Y / xb

        Add(New ColorMatrix(matrix, Setup.ColorMatrixKey))
        For i As Integer = 1 To Math.Min(usedFilters.GetUpperBound(0), ColorFilters.GetUpperBound(0))
            If usedFilters(i) Then ColorFilters(i) = True
        Next

        _ColorSensor = True
        _MeasuredLuminance = RefColor.Y
        _CalibrationX = RefColor.Cx
        _CalibrationY = RefColor.Cy
        _ReferencePoint = New PointF(XCenter, YCenter)
    End Sub

    Private Shared Function Used(ByVal UsedFilters() As Boolean, ByVal Column As Integer) As Boolean
        Return Column <= UsedFilters.GetUpperBound(0) AndAlso UsedFilters(Column)
    End Function

    Private Shared Function Reading(ByVal Brightness() As Single, ByVal Setup As IColorFilterSetup, ByVal Column As Integer) As Single
        Dim nd As Integer = Setup.FilterND(Column)
        If Brightness Is Nothing OrElse nd > Brightness.GetUpperBound(0) Then Return 0
        Return Brightness(nd)
    End Function

    ''' <summary>
    ''' Finishes a one-color calibration: the readings were summed over the reference area, whose
    ''' pixel sum (or area) is RefPixSum (1 for readings that are already the area's average), so
    ''' every matrix is scaled by it to apply to single pixels; records how the reference was
    ''' measured.
    ''' </summary>
    Public Sub AddOneColorMeasurementData(ByVal RefPixSum As Double, ByVal PhotometerDistance As Single, ByVal ColorSpace As ColorSpace, ByVal LuminanceTerm As String, ByVal CameraType As String)
        For Each matrix As ColorMatrix In mMatrices.Values
            Dim values(,) As Single = matrix.Matrix
            For row As Integer = 0 To values.GetUpperBound(0)
                For column As Integer = 0 To values.GetUpperBound(1)
                    values(row, column) = CSng(values(row, column) * RefPixSum)
                Next
            Next
        Next
        _PhotometerDistance = PhotometerDistance
        _ReferenceColorSpace = ColorSpace
        _LuminanceTerm = LuminanceTerm
        _CameraType = CameraType
    End Sub

    ''' <summary>
    ''' The key rule of color matrices, one character for each filter position from 1 to 6: "0"
    ''' where no image is taken through the filter, otherwise the ND filter position of its image
    ''' plus one ("1": no ND filter), so "111000" is filters 1 to 3 without ND filter. A calibration
    ''' keeps each matrix under the key of the filters it was made for
    ''' (IColorFilterSetup.ColorMatrixKey), and a measurement looks its matrix up under the key of
    ''' its images (Measurement.CreateMeasurement). NDPosition gives, for a filter position, the ND
    ''' filter position of its image, or a negative number where no image is taken through it.
    ''' </summary>
    Public Shared Function ColorMatrixKey(ByVal NDPosition As Func(Of Integer, Integer)) As String
        Dim key As New System.Text.StringBuilder
        For position As Integer = 1 To 6
            Dim nd As Integer = NDPosition(position)
            key.Append(If(nd < 0, "0", CStr(nd + 1)))
        Next
        Return key.ToString
    End Function

End Class

''' <summary>
''' The filters a measurement setup takes images through, as a color calibration needs them.
''' Filter positions are numbered from 1, as in ColorCalBase.ColorFilters.
''' </summary>
Public Interface IColorFilterSetup

    ''' <summary>
    ''' For each filter position (index 0 unused), whether the setup uses the filter.
    ''' </summary>
    Function ColorFilterArray() As Boolean()

    ''' <summary>
    ''' The ND filter position the setup puts in front of the color filter at Position (0: none).
    ''' </summary>
    Function FilterND(ByVal Position As Integer) As Integer

    ''' <summary>
    ''' The key of the color matrix for the setup's filters and their ND filters, by the rule of
    ''' ColorCalibration.ColorMatrixKey.
    ''' </summary>
    Function ColorMatrixKey() As String

End Interface
