Partial Public Class CommonFunctions
    ''' <summary>
    ''' Sample standard deviation of the per-pixel difference between two equally sized images,
    ''' using n - 1. Differences 1 and 3 give a mean of 2 and a squared sum of 2, so the result is
    ''' the square root of 2. A one-pixel image gives 0/0, which is NaN.
    ''' </summary>
    Public Shared Function CalculateRMSNoise(ByVal image1 As RiImage, ByVal image2 As RiImage) As Double
        Dim image1Array(,) As Short = image1.GetImageArray
        Dim image2Array(,) As Short = image2.GetImageArray
        Dim averageDifference As Double
        Dim totalNumberOfPixels As Integer
        Dim pixelDifferenceArray(,) As Integer = New Integer(image1Array.GetUpperBound(0), image1Array.GetUpperBound(1)) {}
        Dim i, j As Integer
        Dim rmsNoise As Double
        Dim rmsNoiseSum As Double

        averageDifference = 0

        For i = 0 To image1Array.GetUpperBound(0)
            For j = 0 To image1Array.GetUpperBound(1)

                pixelDifferenceArray(i, j) = image1Array(i, j) - image2Array(i, j)

                ' Sum the width and length of the mean list for calculations

                averageDifference += pixelDifferenceArray(i, j)

                totalNumberOfPixels += 1
            Next
        Next


        ' Calculate the average pixel difference

        averageDifference = averageDifference / totalNumberOfPixels

        ' Calculate the rms noise

        rmsNoiseSum = 0

        For i = 0 To image1Array.GetUpperBound(0)

            For j = 0 To image1Array.GetUpperBound(1)

                ' Add the sum of all pixels minus the average pixel value

                rmsNoiseSum += (pixelDifferenceArray(i, j) - averageDifference) ^ 2

            Next

        Next

        ' Divide the total average by the number of pixels minus 1

        rmsNoise = rmsNoiseSum / (totalNumberOfPixels - 1)

        ' Take the square root to restore the noise values to unsquared magnitudes

        rmsNoise = Math.Sqrt(rmsNoise)

        Return rmsNoise

    End Function

    Public Shared Function RandomInteger(ByVal MinNumber As Integer, ByVal MaxNumber As Integer) As Integer
        ' A new generator is seeded from the current millisecond on each call, so calls within the
        ' same millisecond return the same value. MaxNumber is exclusive: (1, 6) returns 1 to 5.
        Dim RadGen As New Random(DateTime.Now.Millisecond)
        Dim temp As Integer

        If MinNumber > MaxNumber Then
            temp = MinNumber
            MinNumber = MaxNumber
            MaxNumber = temp
        End If

        Return RadGen.Next(MinNumber, MaxNumber)
    End Function

    Public Shared Function RandomDouble(ByVal MinNumber As Double, ByVal MaxNumber As Double) As Double
        Dim RadGen As New Random(DateTime.Now.Millisecond)
        Dim temp As Double

        If MinNumber > MaxNumber Then
            temp = MinNumber
            MinNumber = MaxNumber
            MaxNumber = temp
        End If

        ' The result lies in the range from MinNumber up to but not including MaxNumber.
        Return MinNumber + RadGen.NextDouble * (MaxNumber - MinNumber)

    End Function

End Class
