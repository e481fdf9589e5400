' Derives new images from an existing measurement and its data. The blob functions paint the pixel
' footprint of each ROI defect from one or two defect lists into a zeroed grid the size of the
' measurement, then copy the source geometry onto a new MeasurementF. The synthetic-measurement
' functions lay a regular grid of detector regions over the source and read a CIE color from each.
' They build a smaller MeasurementF whose pixels are those readings, and hand the placed regions
' back through ROIArray. MakeSyntheticImgArr does the same grid averaging on a raw array, Execute
' runs up to three image processes in parallel and waits for them, and the histogram functions
' return per-value counts along with quartile values.
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
#If TARGET_OS = "WM" Then
#Else
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
#End If
Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Imports Xceed.Chart.GraphicsCore
Imports Xceed.Chart.Utilities
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports SybeRio.CommonFunctions

Partial Public Class ImageProcess

    ''' <summary>
    ''' Returns Nothing for a null or empty list or a null measurement; otherwise every grid cell
    ''' not covered by a defect stays 0. BlobUnit is ByRef, so the unit actually used is written
    ''' back to the caller: when None it comes from the first non-null ROIDefect's BlobOverlayUnit.
    ''' </summary>
    Public Shared Function MakeBlobMeasurement(ByVal DefectList As List(Of DefectBase), _
                                               ByVal m As MeasurementBase, _
                                               Optional ByRef BlobUnit As BlobUnitEnum = BlobUnitEnum.None) _
                                               As MeasurementF
        If DefectList Is Nothing Then Return Nothing
        If DefectList.Count = 0 Then Return Nothing
        If m Is Nothing Then Return Nothing
        ' The overlay grid is indexed (column, row) like the source measurement, so defect pixel
        ' coordinates can be used directly as indexes.
        Dim NbrCols As Integer = m.NbrCols
        Dim NbrRows As Integer = m.NbrRows
        Dim ImgArr As Single(,) = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        Dim MeasCount As Integer = 0
        ' If the list holds no ROIDefect, BlobUnit stays None and the Case Else branch below
        ' numbers blobs just as BlobNumber does.
        If BlobUnit = BlobUnitEnum.None Then
            For Each DefectBase As DefectBase In DefectList
                If DefectBase Is Nothing Then Continue For
                If DefectBase.DefectClassType = DefectBase.DefectClassTypeEnum.ROIDefect Then
                    BlobUnit = CType(DefectBase, ROIDefect).BlobOverlayUnit
                    ' A Semu unit is kept only if that first ROI defect carries a nonzero SEMU;
                    ' only that one defect is checked before Exit For.
                    If BlobUnit = BlobUnitEnum.Semu Then
                        If CType(DefectBase, ROIDefect).SEMU = 0 Then BlobUnit = BlobUnitEnum.BlobNumber
                    End If
                    Exit For
                End If
            Next
        Else
            ' For a caller-supplied Semu, only the first ROIDefect is tested, and its SEMU must be
            ' strictly positive, so zero or negative falls back to BlobNumber.
            If BlobUnit = BlobUnitEnum.Semu Then
                Dim Foundit As Boolean = False
                For Each d As DefectBase In DefectList
                    If d Is Nothing Then Continue For
                    If d.DefectClassType = DefectBase.DefectClassTypeEnum.ROIDefect Then
                        Foundit = CType(d, ROIDefect).SEMU > 0
                        Exit For
                    End If
                Next
                If Not Foundit Then BlobUnit = BlobUnitEnum.BlobNumber
            End If
        End If
        For Each DefectBase As DefectBase In DefectList
            ' MeasCount rises before the null and type checks, so a blob number is the 1-based
            ' position in the whole list, not a count of ROI defects; for [Nothing, ROI A, other
            ' defect, ROI B], A is painted 2 and B is painted 4.
            MeasCount += 1
            If DefectBase Is Nothing Then Continue For
            If DefectBase.DefectClassType <> DefectBase.DefectClassTypeEnum.ROIDefect Then Continue For
            Dim d As ROIDefect = CType(DefectBase, ROIDefect)
            ' FillInMissingPixels is called with m before the pixel list is read, so the defect is
            ' prepared against this measurement first.
            d.FillInMissingPixels(m)
            Dim Value As Single = 0
            Select Case BlobUnit
                Case BlobUnitEnum.Semu
                    Value = d.SEMU
                Case BlobUnitEnum.JND
                    Value = d.Value
                Case BlobUnitEnum.LocalContrast
                    Value = d.LocalContrast
                Case BlobUnitEnum.Contrast
                    Value = d.Contrast
                Case BlobUnitEnum.BlobNumber
                    Value = CType(MeasCount, Single)
                Case Else
                    Value = CType(MeasCount, Single)
            End Select
            ' Pixels are written in list order, so where two defects overlap the later one's value
            ' wins; points outside the grid are dropped rather than raising an index error.
            Dim BPArr As List(Of Point) = d.GetPixelListInPixelUnits(m)
            For Each p As Point In BPArr
                If p.X >= 0 AndAlso p.X < NbrCols AndAlso p.Y >= 0 AndAlso p.Y < NbrRows Then
                    ImgArr(p.X, p.Y) = Value
                End If
            Next
        Next
        If MeasCount = 0 Then Return Nothing
        ' Only the image array is passed to the constructor. Bin levels, center, scale and
        ' distance unit are copied from m so the overlay lines up with the source, and the
        ' photometric term and unit are set to Mura and Mura_JND whatever BlobUnit was chosen.
        Dim New_M As MeasurementF = New MeasurementF(Nothing, ImgArr, Nothing)
        New_M.BinLevelCol = m.BinLevelCol
        New_M.BinLevelRow = m.BinLevelRow
        New_M.CenterCol = m.CenterCol
        New_M.CenterRow = m.CenterRow
        New_M.ScaleFactorCol = m.ScaleFactorCol
        New_M.ScaleFactorRow = m.ScaleFactorRow
        New_M.DistanceUnit = m.DistanceUnit
        New_M.PhotometricTerm = PhotometricTermType.Mura
        New_M.PhotometricUnit = PhotometricUnitType.Mura_JND
        Return New_M
    End Function

    ''' <summary>
    ''' Paints two lists the same way as the single-list overload, and either one (but not both) may
    ''' be Nothing. The unit lookup scans only DefectList1 when it is not Nothing, so an empty
    ''' DefectList1 leaves BlobUnit as passed even if DefectList2 holds ROI defects.
    ''' </summary>
    Public Shared Function MakeBlobMeasurement(ByVal DefectList1 As List(Of DefectBase), _
                                               ByVal DefectList2 As List(Of DefectBase), _
                                               ByVal m As MeasurementBase, _
                                               Optional ByRef BlobUnit As BlobUnitEnum = BlobUnitEnum.None) _
                                               As MeasurementF

        If DefectList1 Is Nothing And DefectList2 Is Nothing Then Return Nothing
        If m Is Nothing Then Return Nothing
        Dim NbrCols As Integer = m.NbrCols
        Dim NbrRows As Integer = m.NbrRows
        Dim ImgArr As Single(,) = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        Dim MeasCount As Integer = 0
        If BlobUnit = BlobUnitEnum.None Then
            For Each DefectBase As DefectBase In If(DefectList1, DefectList2)
                If DefectBase Is Nothing Then Continue For
                If DefectBase.DefectClassType = DefectBase.DefectClassTypeEnum.ROIDefect Then
                    BlobUnit = CType(DefectBase, ROIDefect).BlobOverlayUnit
                    If BlobUnit = BlobUnitEnum.Semu Then
                        If CType(DefectBase, ROIDefect).SEMU = 0 Then BlobUnit = BlobUnitEnum.BlobNumber
                    End If
                    Exit For
                End If
            Next
        Else
            If BlobUnit = BlobUnitEnum.Semu Then
                Dim Foundit As Boolean = False
                For Each d As DefectBase In If(DefectList1, DefectList2)
                    If d Is Nothing Then Continue For
                    If d.DefectClassType = DefectBase.DefectClassTypeEnum.ROIDefect Then
                        Foundit = CType(d, ROIDefect).SEMU > 0
                        Exit For
                    End If
                Next
                If Not Foundit Then BlobUnit = BlobUnitEnum.BlobNumber
            End If
        End If
        If Not DefectList1 Is Nothing Then
            For Each DefectBase As DefectBase In DefectList1
                ' MeasCount is not reset between lists, so numbering in DefectList2 continues from
                ' DefectList1; with three entries in the first list, the first entry of the second
                ' list is number 4.
                MeasCount += 1
                If DefectBase Is Nothing Then Continue For
                If DefectBase.DefectClassType <> DefectBase.DefectClassTypeEnum.ROIDefect Then Continue For
                Dim d As ROIDefect = CType(DefectBase, ROIDefect)
                d.FillInMissingPixels(m)
                Dim Value As Single = 0
                Select Case BlobUnit
                    Case BlobUnitEnum.Semu
                        Value = d.SEMU
                    Case BlobUnitEnum.JND
                        Value = d.Value
                    Case BlobUnitEnum.LocalContrast
                        Value = d.LocalContrast
                    Case BlobUnitEnum.Contrast
                        Value = d.Contrast
                    Case BlobUnitEnum.BlobNumber
                        Value = CType(MeasCount, Single)
                    Case Else
                        Value = CType(MeasCount, Single)
                End Select
                Dim BPArr As List(Of Point) = d.GetPixelListInPixelUnits(m)
                For Each p As Point In BPArr
                    If p.X >= 0 AndAlso p.X < NbrCols AndAlso p.Y >= 0 AndAlso p.Y < NbrRows Then
                        ImgArr(p.X, p.Y) = Value
                    End If
                Next
            Next
        End If
        ' Painted after DefectList1, so on overlapping pixels DefectList2's values overwrite those
        ' of the first list.
        If Not DefectList2 Is Nothing Then
            For Each DefectBase As DefectBase In DefectList2
                MeasCount += 1
                If DefectBase Is Nothing Then Continue For
                If DefectBase.DefectClassType <> DefectBase.DefectClassTypeEnum.ROIDefect Then Continue For
                Dim d As ROIDefect = CType(DefectBase, ROIDefect)
                d.FillInMissingPixels(m)
                Dim Value As Single = 0
                Select Case BlobUnit
                    Case BlobUnitEnum.Semu
                        Value = d.SEMU
                    Case BlobUnitEnum.JND
                        Value = d.Value
                    Case BlobUnitEnum.LocalContrast
                        Value = d.LocalContrast
                    Case BlobUnitEnum.Contrast
                        Value = d.Contrast
                    Case BlobUnitEnum.BlobNumber
                        Value = CType(MeasCount, Single)
                    Case Else
                        Value = CType(MeasCount, Single)
                End Select
                Dim BPArr As List(Of Point) = d.GetPixelListInPixelUnits(m)
                For Each p As Point In BPArr
                    If p.X >= 0 AndAlso p.X < NbrCols AndAlso p.Y >= 0 AndAlso p.Y < NbrRows Then
                        ImgArr(p.X, p.Y) = Value
                    End If
                Next
            Next
        End If
        ' The count is zero here only when both lists are empty, or when one is empty and the
        ' other is Nothing.
        If MeasCount = 0 Then Return Nothing
        Dim New_M As MeasurementF = New MeasurementF(Nothing, ImgArr, Nothing)
        New_M.BinLevelCol = m.BinLevelCol
        New_M.BinLevelRow = m.BinLevelRow
        New_M.CenterCol = m.CenterCol
        New_M.CenterRow = m.CenterRow
        New_M.ScaleFactorCol = m.ScaleFactorCol
        New_M.ScaleFactorRow = m.ScaleFactorRow
        New_M.DistanceUnit = m.DistanceUnit
        New_M.PhotometricTerm = PhotometricTermType.Mura
        New_M.PhotometricUnit = PhotometricUnitType.Mura_JND
        Return New_M
    End Function

    ''' <summary>
    ''' Samples m on an NbrCols by NbrRows grid of ROICircle spots built with DetectorSizeMM in
    ''' millimeters, and returns a MeasurementF of those samples. ROIArray receives every placed
    ''' spot in row-major order, at index j * NbrCols + i. The result is Nothing when m is neither a
    ''' Measurement nor a MeasurementF, although ROIArray is still filled.
    ''' </summary>
    Public Shared Function MakeSyntheticMeasurement(ByVal m As MeasurementBase, _
                                                    ByVal NbrCols As Integer, _
                                                    ByVal NbrRows As Integer, _
                                                    ByVal DetectorSizeMM As Single, _
                                                    ByVal POIOffsetMM As Single, _
                                                    ByRef ROIArray As RegionOfInterest()) As MeasurementF
        ROIArray = New RegionOfInterest(0 To (NbrCols * NbrRows) - 1) {}
        ' Y is always produced; X and Z exist only for tristimulus content and are otherwise
        ' passed on as Nothing.
        Dim Y_Arr As Single(,) = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        Dim X_Arr As Single(,) = Nothing
        Dim Z_Arr As Single(,) = Nothing
        If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            X_Arr = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
            Z_Arr = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        End If
        ' The rectangle spans pixel coordinates 0 to NbrCols-1 and 0 to NbrRows-1, so a fraction
        ' of 0 lands on the first pixel and a fraction of 1 on the last.
        Dim SrcRect As Rectangle = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
        Dim XOffsetPercent As Double
        Dim YOffsetPercent As Double
        Dim Factor As Double
        Dim Height As Double
        ' With a positive offset, the first and last spots sit POIOffsetMM in from each edge and
        ' the remainder is split into NbrCols-1 equal steps, so this branch needs at least two
        ' columns and two rows. Example: an image 1000 mm wide with a 50 mm offset and 5 columns
        ' gives XOffsetPercent 0.05 and Factor 0.225, with centers at 0.05, 0.275, 0.5, 0.725 and
        ' 0.95 of the width.
        If POIOffsetMM > 0 Then
            'calculate location POI to upper left corner
            Dim Offset_CWMM As Single = (SrcRect.Width + 1) * m.ScaleFactorCol * 1000
            ' The pixel count times ScaleFactorCol times 1000 is taken as the image width in the
            ' same unit as POIOffsetMM, so this ratio is the margin as a fraction of the width.
            XOffsetPercent = POIOffsetMM / Offset_CWMM
            Factor = (1 - (2 * XOffsetPercent)) / (NbrCols - 1)
            Dim Offset_CHMM As Single = (SrcRect.Height + 1) * m.ScaleFactorRow * 1000
            YOffsetPercent = POIOffsetMM / Offset_CHMM
            Height = (1 - (2 * YOffsetPercent)) / (NbrRows - 1)
        Else
            ' Without an offset, the image is cut into equal cells and each spot sits at a cell
            ' middle; for 4 columns the centers are at 0.125, 0.375, 0.625 and 0.875.
            Factor = 1 / NbrCols
            Height = 1 / NbrRows
            XOffsetPercent = Factor / 2
            YOffsetPercent = Height / 2
        End If

        Dim PhysPoint As New PointF(0, 0)

        Dim spot As ROICircle = Nothing

        ' Fetched once for all spots; each reading is divided by it when it is not 1.
        Dim PhotConversionFactor As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)

        Dim ROIIndex As Integer = 0

        For j As Integer = 0 To NbrRows - 1
            Dim yPercent As Double
            yPercent = YOffsetPercent + j * Height
            ' PhysPoint holds a pixel position here; PixelFToPhysical turns it into physical
            ' coordinates before it is used as the spot center.
            PhysPoint.Y = CSng(SrcRect.Top + yPercent * SrcRect.Height)
            For i As Integer = 0 To NbrCols - 1
                Dim xPercent As Double
                xPercent = XOffsetPercent + i * Factor
                PhysPoint.X = CSng(SrcRect.Left + xPercent * SrcRect.Width)
                ' A new ROICircle is built for each grid point, so each ROIArray entry keeps its
                ' own center.
                spot = New ROICircle(DistanceScaleType.Physical, DetectorSizeMM)
                spot.DistanceUnit = DistanceUnitType.Millimeters
                spot.LocationDistanceScale = DistanceScaleType.Physical
                spot.LocationDistanceUnit = m.DistanceUnit

                Dim PhysPointsF As PointF = m.PixelFToPhysical(PhysPoint)
                ' Center is set through m, so the spot's location is resolved against this
                ' measurement before GetColor samples it.
                spot.Center(m) = PhysPointsF
                Dim pn As Pen = New Pen(Color.Yellow)
                spot.PenColor = pn
                Dim c As CIEColor = spot.GetColor(m)
                If PhotConversionFactor <> 1 Then
                    c /= PhotConversionFactor
                End If

                Y_Arr(i, j) = c.Y

                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    X_Arr(i, j) = c.X
                    Z_Arr(i, j) = c.Z
                End If
                ROIArray(ROIIndex) = spot
                ROIIndex += 1
            Next
        Next
        ' The result starts as a copy of m's base data: a Measurement's clone is wrapped in a new
        ' MeasurementF, while a MeasurementF is cloned directly.
        Dim Synth As MeasurementF
        If TypeOf (m) Is Measurement Then
            Dim m1 As Measurement = DirectCast(m, Measurement)
            Synth = New MeasurementF(m1.CloneBase)
        ElseIf TypeOf (m) Is MeasurementF Then
            Dim m1 As MeasurementF = DirectCast(m, MeasurementF)
            Synth = m1.CloneBase
        Else
            Return Nothing
        End If
        ' The center is the middle grid index by integer division; both 5 and 4 columns give 2.
        Synth.CenterCol = NbrCols \ 2
        Synth.CenterRow = NbrRows \ 2
        ' The grid step (Factor, Height), a fraction of the image, is converted to a physical size
        ' and then divided by the distance conversion factor to become the per-cell scale of the
        ' smaller image.
        Dim si As SizeF = m.RelativeToPhysical(New SizeF(CSng(Factor), CSng(Height)))
        Synth.ScaleFactorCol = si.Width / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        Synth.ScaleFactorRow = si.Height / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        ' Must come after the sampling loops because it hands over the filled arrays, with X and Z
        ' still Nothing for non-tristimulus content.
        Synth.SetTristimulusArrays(X_Arr, Y_Arr, Z_Arr)
        Return Synth
    End Function
    ''' <summary>
    ''' Uses the same grid sampling as the overload above, but each spot is a Clone(True) of
    ''' VirtualDetector moved to the grid point, so any region shape can serve as the detector.
    ''' Layout, photometric scaling, ROIArray order and the returned MeasurementF follow the same
    ''' rules.
    ''' </summary>
    Public Shared Function MakeSyntheticMeasurement(ByVal m As MeasurementBase, _
                                                    ByVal NbrCols As Integer, _
                                                    ByVal NbrRows As Integer, _
                                                    ByVal VirtualDetector As RegionOfInterest, _
                                                    ByVal POIOffsetMM As Single, _
                                                    ByRef ROIArray As RegionOfInterest()) As MeasurementF


        ROIArray = New RegionOfInterest(0 To (NbrCols * NbrRows) - 1) {}
        Dim Y_Arr As Single(,) = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        Dim X_Arr As Single(,) = Nothing
        Dim Z_Arr As Single(,) = Nothing
        If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            X_Arr = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
            Z_Arr = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        End If
        Dim SrcRect As Rectangle = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
        Dim XOffsetPercent As Double
        Dim YOffsetPercent As Double
        Dim Factor As Double
        Dim Height As Double
        If POIOffsetMM > 0 Then
            'calculate location POI to upper left corner
            Dim Offset_CWMM As Single = (SrcRect.Width + 1) * m.ScaleFactorCol * 1000
            XOffsetPercent = POIOffsetMM / Offset_CWMM
            Factor = (1 - (2 * XOffsetPercent)) / (NbrCols - 1)
            Dim Offset_CHMM As Single = (SrcRect.Height + 1) * m.ScaleFactorRow * 1000
            YOffsetPercent = POIOffsetMM / Offset_CHMM
            Height = (1 - (2 * YOffsetPercent)) / (NbrRows - 1)
        Else
            Factor = 1 / NbrCols
            Height = 1 / NbrRows
            XOffsetPercent = Factor / 2
            YOffsetPercent = Height / 2
        End If
        Dim PhysPoint As New PointF(0, 0)
        Dim spot As RegionOfInterest = Nothing
        Dim PhotConversionFactor As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        Dim ROIIndex As Integer = 0
        For j As Integer = 0 To NbrRows - 1
            Dim yPercent As Double
            yPercent = YOffsetPercent + j * Height
            PhysPoint.Y = CSng(SrcRect.Top + yPercent * SrcRect.Height)
            For i As Integer = 0 To NbrCols - 1
                Dim xPercent As Double
                xPercent = XOffsetPercent + i * Factor
                PhysPoint.X = CSng(SrcRect.Left + xPercent * SrcRect.Width)
                Dim PhysPointsF As PointF = m.PixelFToPhysical(PhysPoint)
                ' A fresh clone per grid point leaves VirtualDetector itself unmoved and gives
                ' each ROIArray entry its own center.
                spot = VirtualDetector.Clone(True)
                spot.Center(m) = PhysPointsF
                Dim pn As Pen = New Pen(Color.Yellow)
                spot.PenColor = pn
                Dim c As CIEColor = spot.GetColor(m)
                If PhotConversionFactor <> 1 Then
                    c /= PhotConversionFactor
                End If
                Y_Arr(i, j) = c.Y
                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    X_Arr(i, j) = c.X
                    Z_Arr(i, j) = c.Z
                End If
                ROIArray(ROIIndex) = spot
                ROIIndex += 1
            Next
        Next
        Dim Synth As MeasurementF
        If TypeOf (m) Is Measurement Then
            Dim m1 As Measurement = DirectCast(m, Measurement)
            Synth = New MeasurementF(m1.CloneBase)
        ElseIf TypeOf (m) Is MeasurementF Then
            Dim m1 As MeasurementF = DirectCast(m, MeasurementF)
            Synth = m1.CloneBase
        Else
            Return Nothing
        End If
        Synth.CenterCol = NbrCols \ 2
        Synth.CenterRow = NbrRows \ 2
        Dim si As SizeF = m.RelativeToPhysical(New SizeF(CSng(Factor), CSng(Height)))
        Synth.ScaleFactorCol = si.Width / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        Synth.ScaleFactorRow = si.Height / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        Synth.SetTristimulusArrays(X_Arr, Y_Arr, Z_Arr)
        Return Synth
    End Function

    ''' <summary>
    ''' Resamples ImgArr, indexed (column, row), into an NbrCols by NbrRows array in which each
    ''' output value is the mean of a square window DetectorSizePixels wide. The first window's
    ''' top-left corner sits POIOffsetPixels in from the top and left, and the step is chosen so the
    ''' last window ends POIOffsetPixels before the far edge. NbrCols and NbrRows must be at least
    ''' 2.
    ''' </summary>
    Public Shared Function MakeSyntheticImgArr(ByVal ImgArr As Single(,), _
                                          ByVal NbrCols As Integer, _
                                          ByVal NbrRows As Integer, _
                                          ByVal DetectorSizePixels As Integer, _
                                          ByVal POIOffsetPixels As Integer) As Single(,)
        ' A size of zero or less is treated as 1, so each output is then a single source pixel.
        If DetectorSizePixels <= 0 Then DetectorSizePixels = 1
        Dim NewImgArr As Single(,) = New Single(0 To NbrCols - 1, 0 To NbrRows - 1) {}
        ' Width and height here are the upper bounds, one less than the array dimensions.
        Dim SrcRect As Rectangle = New Rectangle(0, 0, ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1))

        Dim XOffsetPixels As Integer = POIOffsetPixels
        ' Holds the same pixel offset as XOffsetPixels, used for rows.
        Dim YOffsetPercent As Integer = POIOffsetPixels

        ' Example: 101 source columns (Width 100), a 10-pixel detector, offset 5 and 5 output
        ' columns give a step of (100 - 10 - 10) / 4 = 20. Windows then start at 5, 25, 45, 65 and
        ' 85, and the last covers columns 85 to 94.
        Dim Width As Double = CDbl(SrcRect.Width - DetectorSizePixels - 2 * XOffsetPixels) / (NbrCols - 1)

        Dim Height As Double = CDbl(SrcRect.Height - DetectorSizePixels - 2 * YOffsetPercent) / (NbrRows - 1)

        Dim IJ As New Point(0, 0)

        For j As Integer = 0 To NbrRows - 1
            Dim yPercent As Double
            yPercent = YOffsetPercent + j * Height
            ' CInt rounds the fractional position to the nearest pixel, with ties going to even,
            ' so window corners can shift by one pixel when the step is not a whole number.
            IJ.Y = CInt(SrcRect.Top + yPercent)
            For i As Integer = 0 To NbrCols - 1
                Dim xPercent As Double
                xPercent = XOffsetPixels + i * Width
                IJ.X = CInt(SrcRect.Left + xPercent)
                Dim YValue As Single = 0
                'Sum up the values over the DetectorSizePixels X DetectorSizePixels
                For y1 As Integer = 0 To DetectorSizePixels - 1
                    For x1 As Integer = 0 To DetectorSizePixels - 1
                        YValue += ImgArr(IJ.X + x1, IJ.Y + y1)
                    Next
                Next
                'Average it out
                NewImgArr(i, j) = YValue / (DetectorSizePixels * DetectorSizePixels)

            Next
        Next
        Return NewImgArr
    End Function

    ''' <summary>
    ''' Runs a single process synchronously on the calling thread.
    ''' </summary>
    Public Shared Sub Execute(ByVal IP As ImageProcessBase)
        IP.Execute()
    End Sub

    ''' <summary>
    ''' Starts Execute of each non-null process on its own task so the three run concurrently. It
    ''' returns only after every non-null process reports IsComplete, and a Nothing argument is
    ''' treated as already complete.
    ''' </summary>
    Public Shared Sub Execute(ByVal IPX As ImageProcessBase, ByVal IPY As ImageProcessBase, ByVal IPZ As ImageProcessBase)

        Dim TaskX As Task = Nothing
        Dim TaskY As Task = Nothing
        Dim TaskZ As Task = Nothing

        If Not IPX Is Nothing Then TaskX = Task.Factory.StartNew(Sub() IPX.Execute())
        If Not IPY Is Nothing Then TaskY = Task.Factory.StartNew(Sub() IPY.Execute())
        If Not IPZ Is Nothing Then TaskZ = Task.Factory.StartNew(Sub() IPZ.Execute())

        ' Completion is judged by each process's IsComplete flag rather than by task state, polled
        ' with Wait(10) between checks; And evaluates all three terms on every pass.
        Do While Not (If(IPX IsNot Nothing, IPX.IsComplete, True) And If(IPY IsNot Nothing, IPY.IsComplete, True) And If(IPZ IsNot Nothing, IPZ.IsComplete, True))
            Wait(10)
        Loop

        ' This second loop only releases the task objects once each reaches a final status, and it
        ' gives up after 2000 ms, leaving any task not yet finished undisposed.
        Dim sw As Stopwatch = New Stopwatch()
        sw.Start()

        Do
            If TaskX IsNot Nothing Then
                If TaskX.Status = TaskStatus.RanToCompletion OrElse TaskX.Status = TaskStatus.Canceled OrElse TaskX.Status = TaskStatus.Faulted Then
                    TaskX.Dispose()
                    TaskX = Nothing
                End If
            End If
            If TaskY IsNot Nothing Then
                If TaskY.Status = TaskStatus.RanToCompletion OrElse TaskY.Status = TaskStatus.Canceled OrElse TaskY.Status = TaskStatus.Faulted Then
                    TaskY.Dispose()
                    TaskY = Nothing
                End If
            End If
            If TaskZ IsNot Nothing Then
                If TaskZ.Status = TaskStatus.RanToCompletion OrElse TaskZ.Status = TaskStatus.Canceled OrElse TaskZ.Status = TaskStatus.Faulted Then
                    TaskZ.Dispose()
                    TaskZ = Nothing
                End If
            End If

            If sw.ElapsedMilliseconds > 2000 Then ' Just in case something goes wrong we'll break the wait.
                Exit Do
            End If

        Loop Until (TaskX Is Nothing AndAlso TaskY Is Nothing AndAlso TaskZ Is Nothing)

        sw.Stop()

    End Sub

    ''' <summary>
    ''' Counts every value of a 2-D UInt16 array into 65536 bins. Q1, Q2 and Q3 are set to the first
    ''' values whose running count reaches one quarter, one half and three quarters of all elements.
    ''' The returned histogram is trimmed to indexes 0 through the largest value found, so its
    ''' length is that maximum + 1.
    ''' </summary>
    Public Shared Function GetHistogramAndQuartiles(ByVal ushortArr As UInt16(,), ByRef Q1 As UInt16, _
                                                ByRef Q2 As UInt16, ByRef Q3 As UInt16) As Integer()
        Dim ArrCount As Integer
        Dim hist As Integer() = New Integer(&HFFFF) {}
        Dim maxJND As UInt16
        Dim sz As Integer = (ushortArr.GetUpperBound(0) + 1) * (ushortArr.GetUpperBound(1) + 1)
        maxJND = 0
        For i As Integer = 0 To ushortArr.GetUpperBound(0)
            For j As Integer = 0 To ushortArr.GetUpperBound(1)
                hist(ushortArr(i, j)) += 1
                maxJND = Math.Max(maxJND, ushortArr(i, j))
            Next
        Next

        ' CInt rounds to the nearest integer with ties to even, so 10 elements give targets 2, 5
        ' and 7. For 8 elements holding 1 to 8, the targets 2, 4 and 6 give Q1 = 2, Q2 = 4 and Q3
        ' = 6.
        Dim Q1offset As Integer = CInt(sz / 4)
        Dim Q2offset As Integer = CInt(sz / 2)
        Dim Q3offset As Integer = Q2offset + Q1offset
        ' For an empty array every target is 0 and is met at bin 0, so all three quartiles come
        ' out 0.
        ArrCount = 0
        For i As Integer = 0 To hist.GetUpperBound(0)
            ArrCount += hist(i)
            If ArrCount >= Q1offset Then
                Q1 = CUShort(i)
                ' Pushing the target past the total stops this quartile from being overwritten on
                ' later bins; reaching Q3 ends the walk.
                Q1offset = sz + 1
            End If
            If ArrCount >= Q2offset Then
                Q2 = CUShort(i)
                Q2offset = sz + 1
            End If
            If ArrCount >= Q3offset Then
                Q3 = CUShort(i)
                Exit For
            End If
        Next
        ' Array.Copy takes the first maxJND + 1 bins, which hold all counts because no value
        ' exceeds maxJND.
        Dim result(0 To maxJND) As Integer
        Array.Copy(hist, result, maxJND + 1)
        Return result
    End Function

    ''' <summary>
    ''' Works like the UInt16 overload but on Int16 data, across 32768 bins. Negative values are
    ''' skipped entirely: they are not counted, do not affect the maximum and are left out of
    ''' numpts, so the quartiles describe only the non-negative values.
    ''' </summary>
    Public Shared Function GetHistogramAndQuartiles(ByVal shortArr As Int16(,), ByRef Q1 As Int16, _
                                               ByRef Q2 As Int16, ByRef Q3 As Int16) As Integer()
        Dim ArrCount As Integer
        Dim hist As Integer() = New Integer(&H7FFF) {}
        Dim numpts As Integer = 0
        Dim maxJND As Int16
        maxJND = 0
        For i As Integer = 0 To shortArr.GetUpperBound(0)
            For j As Integer = 0 To shortArr.GetUpperBound(1)
                If shortArr(i, j) >= 0 Then
                    hist(shortArr(i, j)) += 1
                    maxJND = Math.Max(maxJND, shortArr(i, j))
                    numpts += 1
                End If
            Next
        Next

        ' Targets use numpts, the count of non-negative values, so they match the histogram total;
        ' with no such values all quartiles come out 0 and the result holds a single zero entry.
        Dim Q1offset As Integer = CInt(numpts / 4)
        Dim Q2offset As Integer = CInt(numpts / 2)
        Dim Q3offset As Integer = Q2offset + Q1offset
        ArrCount = 0
        For i As Integer = 0 To hist.GetUpperBound(0)
            ArrCount += hist(i)
            If ArrCount >= Q1offset Then
                Q1 = CShort(i)
                Q1offset = numpts + 1
            End If
            If ArrCount >= Q2offset Then
                Q2 = CShort(i)
                Q2offset = numpts + 1
            End If
            If ArrCount >= Q3offset Then
                Q3 = CShort(i)
                Exit For
            End If
        Next
        Dim result(0 To maxJND) As Integer
        Array.Copy(hist, result, maxJND + 1)
        Return result
    End Function
End Class
