' Working replacement for AForge.Imaging's SusanCornersDetector, written for this project from its
' callers (CornerDetector) and the published SUSAN method (Smith and Brady, 1997): for every pixel the
' brightness of a 37-pixel circular mask is compared with the centre ("nucleus"); the pixels within
' the difference threshold form the USAN area. A small area (below the geometrical threshold) whose
' centre of gravity lies away from the nucleus, with the pixels between them all in the area, marks a
' corner; the strongest response in each neighbourhood is kept.
Option Strict On

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace AForge.Imaging

    Public Class SusanCornersDetector
        ''' <summary>The circular mask: rows of 3, 5, 7, 7, 7, 5 and 3 pixels around the nucleus.</summary>
        Private Shared ReadOnly MaskOffsets As Point() = BuildMask()
        ''' <summary>Half width of the window in which only the strongest corner is kept.</summary>
        Private Const SuppressionRadius As Integer = 3

        Private ReadOnly mDifferenceThreshold As Integer
        Private ReadOnly mGeometricalThreshold As Integer

        ''' <summary>Thresholds 25 (brightness) and 18 (half of the 37-pixel mask), as SUSAN suggests.</summary>
        Public Sub New()
            Me.New(25, 18)
        End Sub

        ''' <param name="differenceThreshold">Brightness difference up to which a mask pixel counts as similar to the nucleus.</param>
        ''' <param name="geometricalThreshold">USAN area below which a pixel can be a corner.</param>
        Public Sub New(ByVal differenceThreshold As Integer, ByVal geometricalThreshold As Integer)
            mDifferenceThreshold = differenceThreshold
            mGeometricalThreshold = geometricalThreshold
        End Sub

        ''' <summary>
        ''' Returns the corners found in the image, in pixel coordinates. Colour images are taken by
        ''' their luminance (0.2125 R + 0.7154 G + 0.0721 B).
        ''' </summary>
        Public Function ProcessImage(ByVal image As Bitmap) As Point()
            Dim gray(,) As Integer = ToGray(image)
            Dim width As Integer = gray.GetLength(0)
            Dim height As Integer = gray.GetLength(1)
            Dim response(width - 1, height - 1) As Integer

            For y As Integer = 3 To height - 4
                For x As Integer = 3 To width - 4
                    Dim nucleus As Integer = gray(x, y)
                    Dim area As Integer = 0
                    Dim sumX As Integer = 0
                    Dim sumY As Integer = 0
                    For Each o As Point In MaskOffsets
                        If Math.Abs(gray(x + o.X, y + o.Y) - nucleus) <= mDifferenceThreshold Then
                            area += 1
                            sumX += o.X
                            sumY += o.Y
                        End If
                    Next
                    If area >= mGeometricalThreshold Then Continue For
                    ' False positives: the USAN's centre of gravity must lie away from the nucleus,
                    ' and every mask pixel on the way to it must belong to the USAN.
                    Dim cx As Double = sumX / area
                    Dim cy As Double = sumY / area
                    Dim distance As Double = Math.Sqrt(cx * cx + cy * cy)
                    If distance < 1 Then Continue For
                    Dim contiguous As Boolean = True
                    For stepNbr As Integer = 1 To 3
                        Dim px As Integer = CInt(Math.Round(cx / distance * stepNbr))
                        Dim py As Integer = CInt(Math.Round(cy / distance * stepNbr))
                        If px * px + py * py > 11 Then Exit For
                        If Math.Abs(gray(x + px, y + py) - nucleus) > mDifferenceThreshold Then
                            contiguous = False
                            Exit For
                        End If
                    Next
                    If contiguous Then response(x, y) = mGeometricalThreshold - area
                Next
            Next

            Dim corners As New List(Of Point)
            For y As Integer = 0 To height - 1
                For x As Integer = 0 To width - 1
                    If response(x, y) > 0 AndAlso IsLocalMaximum(response, x, y) Then corners.Add(New Point(x, y))
                Next
            Next
            Return corners.ToArray()
        End Function

        ''' <summary>
        ''' True when no neighbour in the window answers more strongly; of equal answers the first in
        ''' reading order wins, so a plateau gives one corner.
        ''' </summary>
        Private Shared Function IsLocalMaximum(ByVal response(,) As Integer, ByVal x As Integer, ByVal y As Integer) As Boolean
            Dim value As Integer = response(x, y)
            For j As Integer = Math.Max(0, y - SuppressionRadius) To Math.Min(response.GetUpperBound(1), y + SuppressionRadius)
                For i As Integer = Math.Max(0, x - SuppressionRadius) To Math.Min(response.GetUpperBound(0), x + SuppressionRadius)
                    If i = x AndAlso j = y Then Continue For
                    Dim other As Integer = response(i, j)
                    If other > value Then Return False
                    If other = value AndAlso (j < y OrElse (j = y AndAlso i < x)) Then Return False
                Next
            Next
            Return True
        End Function

        Private Shared Function BuildMask() As Point()
            Dim offsets As New List(Of Point)
            For dy As Integer = -3 To 3
                For dx As Integer = -3 To 3
                    ' Radius 3.4 gives the 37-pixel disc.
                    If dx * dx + dy * dy <= 11.56 AndAlso Not (dx = 0 AndAlso dy = 0) Then offsets.Add(New Point(dx, dy))
                Next
            Next
            offsets.Add(New Point(0, 0))
            Return offsets.ToArray()
        End Function

        ''' <summary>Brightness 0 to 255 of every pixel, first index the column.</summary>
        Private Shared Function ToGray(ByVal image As Bitmap) As Integer(,)
            Dim width As Integer = image.Width
            Dim height As Integer = image.Height
            Dim gray(width - 1, height - 1) As Integer
            Using copy As New Bitmap(width, height, PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(copy)
                    g.DrawImage(image, New Rectangle(0, 0, width, height))
                End Using
                Dim data As BitmapData = copy.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                Try
                    Dim row(width * 4 - 1) As Byte
                    For y As Integer = 0 To height - 1
                        Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), row, 0, row.Length)
                        For x As Integer = 0 To width - 1
                            ' Bytes are stored blue, green, red, alpha.
                            gray(x, y) = CInt(0.2125 * row(4 * x + 2) + 0.7154 * row(4 * x + 1) + 0.0721 * row(4 * x))
                        Next
                    Next
                Finally
                    copy.UnlockBits(data)
                End Try
            End Using
            Return gray
        End Function
    End Class

End Namespace
