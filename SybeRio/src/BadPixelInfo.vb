' Describes bad-pixel defects as rectangles in unbinned sensor coordinates, each with a repair
' mode, and repairs them in place in a subframed, binned Int16 image. For each entry,
' RemoveBadPixel scales the position and size by the binning, shifts them by the subframe origin
' and clamps them to the subframe. It then picks a repair by mode: a 3x3 median for a single
' pixel, the surrounding border average for an area, and neighbour interpolation for a column or
' row. Entries are handled in list order, so each repair reads pixels already changed by earlier
' ones.
Imports SybeRioCS

''' <summary>
''' Holds one defect in unbinned sensor coordinates; every value is fixed by the constructor and
''' exposed read-only.
''' </summary>
Public Class BadPixelInfo
    Private mColumn As Integer
    Private mRow As Integer
    Private mWidth As Integer
    Private mHeight As Integer
    Private mMode As BadPixelMode
    Public Sub New(ByVal mode As BadPixelMode, ByVal column As Integer, ByVal row As Integer, ByVal width As Integer, ByVal height As Integer)
        mColumn = column
        mRow = row
        mWidth = width
        mHeight = height
        mMode = mode
    End Sub
    Public ReadOnly Property Column() As Integer
        Get
            Return mColumn
        End Get
    End Property
    Public ReadOnly Property Row() As Integer
        Get
            Return mRow
        End Get
    End Property
    Public ReadOnly Property Width() As Integer
        Get
            Return mWidth
        End Get
    End Property
    Public ReadOnly Property Height() As Integer
        Get
            Return mHeight
        End Get
    End Property
    Public ReadOnly Property Mode() As BadPixelMode
        Get
            Return mMode
        End Get
    End Property
End Class
Friend Class BadPixelRemoval
    ''' <summary>
    ''' The image is indexed as (x, y), column first, and is changed in place; a null or empty list
    ''' returns at once with no change.
    ''' </summary>
    Public Shared Sub RemoveBadPixel(ByVal imageArray(,) As Int16, ByVal badPixels As List(Of BadPixelInfo), ByVal subFrameRegion As Rectangle, ByVal binning As Point)

        If badPixels Is Nothing OrElse badPixels.Count <= 0 Then Exit Sub
        For Each badPixel As BadPixelInfo In badPixels
            ' Sizes are divided by the binning and rounded away from zero, so a width of 3 with
            ' binning 2 gives 1.5, which rounds to 2.
            Dim pixelSizeX As Integer = Math.Round(badPixel.Width / binning.X, MidpointRounding.AwayFromZero)
            Dim pixelSizeY As Integer = Math.Round(badPixel.Height / binning.Y, MidpointRounding.AwayFromZero)
            ' Integer division truncates the binned start, which is then made relative to the
            ' subframe; column 101 with binning 2 and subframe X 10 gives 50 - 10 = 40, and EndX
            ' is 40 + 2 - 1 = 41.
            Dim StartX As Integer = badPixel.Column \ binning.X - subFrameRegion.X
            Dim startY As Integer = badPixel.Row \ binning.Y - subFrameRegion.Y
            Dim EndX As Integer = StartX + pixelSizeX - 1
            Dim endY As Integer = startY + pixelSizeY - 1

            'bound Start and end to the size of the image
            StartX = Math.Max(0, (Math.Min(StartX, subFrameRegion.Width)))
            startY = Math.Max(0, (Math.Min(startY, subFrameRegion.Height)))
            EndX = Math.Max(0, (Math.Min(EndX, subFrameRegion.Width)))
            endY = Math.Max(0, (Math.Min(endY, subFrameRegion.Height)))
            Select Case badPixel.Mode
                Case BadPixelMode.SinglePixelsMedian
                    pixelSizeX = 1
                    pixelSizeY = 1
                    If StartX >= 0 And startY >= 0 Then
                        ' The bad value is zeroed before the 3x3 block starting one pixel up and
                        ' left is passed to GetBlockMedian, and the returned median is converted
                        ' back to Int16.
                        imageArray(StartX, startY) = 0
                        Dim badPixelRect As New Rectangle(StartX - 1, startY - 1, 3, 3)
                        Dim BadPixelAverage As Integer
                        Dim BadPixelMedian As Single
                        BadPixelMedian = UnSafe.GetBlockMedian(imageArray, badPixelRect, 1, BadPixelAverage)
                        imageArray(StartX, startY) = CType(BadPixelMedian, Int16)
                    End If
                Case BadPixelMode.Area
                    ' Start and end are inclusive, so the span is end minus start and the loops
                    ' cover start to end; for 40..41 this gives pixelSizeX 1 and two columns.
                    pixelSizeX = EndX - StartX 'adjust the pixelsize to the size of the image as stored in the array (could be smaller or bigger then the starting size)
                    pixelSizeY = endY - startY
                    Dim rawBlockValue As Double = 0
                    For x As Integer = StartX To StartX + pixelSizeX
                        For y As Integer = startY To startY + pixelSizeY
                            ' Each pixel is summed before it is zeroed, so the block's own mean is
                            ' kept for the fallback below.
                            rawBlockValue += imageArray(x, y) 'use the original larger value to calculate the average
                            imageArray(x, y) = 0
                        Next
                    Next
                    ' The divisor is the count of pixels visited; with pixelSizeX 1 and pixelSizeY
                    ' 0 the sum is divided by 2 * 1 = 2.
                    Dim BadPixelAverage As Single = rawBlockValue / ((pixelSizeX + 1) * (pixelSizeY + 1)) 'calculate the average
                    'expand the search area by 1 to get the surrounding pixels mean
                    Dim BadPixelRect As New Rectangle(StartX - 1, startY - 1, pixelSizeX + 2, pixelSizeY + 2)
                    Dim SurroundingCount As Integer
                    Dim SurroundingAverage As Single
                    Dim limit As Int16 = 1
                    SurroundingAverage = UnSafe.GetBlockAvg(imageArray, BadPixelRect, limit, SurroundingCount)

                    For x As Integer = StartX To StartX + pixelSizeX
                        For y As Integer = startY To startY + pixelSizeY
                            ' A nonzero surrounding average fills the whole block; otherwise the
                            ' block's own mean from before zeroing is used.
                            If SurroundingAverage <> 0 Then
                                imageArray(x, y) = CType(SurroundingAverage, Int16)
                            Else
                                imageArray(x, y) = CType(BadPixelAverage, Int16)
                            End If
                        Next
                    Next
                Case BadPixelMode.Column
                    ' An image only one column wide has no left or right neighbour, so nothing is
                    ' changed.
                    If imageArray.GetUpperBound(0) = 0 Then Exit Select ' check to see if the image is one dimensional, don't do the column/row processing in this case.
                    pixelSizeX = 1
                    pixelSizeY = endY - startY
                    For y As Integer = startY To startY + pixelSizeY
                        ' For each row from startY to endY, a defect on the left or right edge
                        ' copies its single neighbour, and an inner column takes the mean of its
                        ' left and right neighbours.
                        If StartX = 0 Then   'left edge need the pixel to the right 
                            imageArray(StartX, y) = imageArray(StartX + 1, y)
                        ElseIf StartX = imageArray.GetUpperBound(0) Then ' right edge so use pixel to the left
                            imageArray(StartX, y) = imageArray(StartX - 1, y)
                        Else
                            imageArray(StartX, y) = CType(imageArray(StartX - 1, y) + imageArray(StartX + 1, y), Int16) / 2
                        End If
                    Next
                Case BadPixelMode.Row
                    ' An image only one row high has no pixel above or below, so nothing is
                    ' changed.
                    If imageArray.GetUpperBound(1) = 0 Then Exit Select 'same as above
                    pixelSizeX = EndX - StartX
                    pixelSizeY = 1
                    ' For each column from StartX to EndX, the top or bottom edge copies the one
                    ' neighbour row, and an inner row takes the mean of the rows above and below.
                    For x As Integer = StartX To StartX + pixelSizeX
                        If startY = 0 Then   'top edge need the pixel below
                            imageArray(x, startY) = imageArray(x, startY + 1)
                        ElseIf startY = imageArray.GetUpperBound(1) Then ' bottom edge so use pixel above
                            imageArray(x, startY) = imageArray(x, startY - 1)
                        Else
                            imageArray(x, startY) = CType(imageArray(x, startY - 1) + imageArray(x, startY + 1), Int16) / 2 'pixel above + the pixel below / 2
                        End If

                    Next
            End Select
        Next
    End Sub
End Class
