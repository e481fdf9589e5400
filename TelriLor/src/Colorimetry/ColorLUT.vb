Namespace Colorimetry

    ''' <summary>
    ''' A tone curve for the images of a color: the output level for each input level, linear
    ''' between the curve's points and continued along its end segments outside them. Target is the
    ''' color (chromaticity x, y and luminance Y) the curve was made for; none for images that are not
    ''' tristimulus.
    ''' </summary>
    Public Class ColorLUT

        Private ReadOnly mInputs() As Single
        Private ReadOnly mOutputs() As Single

        Friend Sub New(ByVal Target() As Single, ByVal Inputs() As Single, ByVal Outputs() As Single)
            If Inputs.Length < 2 OrElse Inputs.Length <> Outputs.Length Then Throw New ArgumentException("A tone curve needs two or more points.")
            Me.Target = Target
            mInputs = Inputs
            mOutputs = Outputs
        End Sub

        Public ReadOnly Property Target As Single()

        ''' <summary>
        ''' The output level of an input level.
        ''' </summary>
        Public Function Apply(ByVal Level As Single) As Single
            Dim i As Integer = 1
            While i < mInputs.Length - 1 AndAlso Level > mInputs(i)
                i += 1
            End While
            Dim x0 As Single = mInputs(i - 1)
            Dim x1 As Single = mInputs(i)
            Return mOutputs(i - 1) + (Level - x0) * (mOutputs(i) - mOutputs(i - 1)) / (x1 - x0)
        End Function

    End Class

    ''' <summary>
    ''' Brings the images of a measurement to the color they are matched against, through the tone
    ''' curve of that color.
    ''' </summary>
    Public NotInheritable Class RelativeColorMatching

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Applies to every pixel of a color filter's image the tone curve made for Target.
        ''' </summary>
        Public Shared Sub ColorShiftCorrectionFilterLIst(ByRef Image As SybeRio.RiImageF, ByVal LUT As ColorLUT, ByVal Target() As Single)
            If LUT.Target Is Nothing OrElse Not LUT.Target.SequenceEqual(Target) Then
                Throw New ArgumentException("The tone curve was not made for this target color.", "LUT")
            End If
            ApplyLUT(Image, LUT)
        End Sub

        ''' <summary>
        ''' Applies to every pixel of an image that is not tristimulus the tone curve made for such
        ''' images.
        ''' </summary>
        Public Shared Sub ColorShiftCorrectionNonTristimulus(ByRef Image As SybeRio.RiImageF, ByVal LUT As ColorLUT)
            ApplyLUT(Image, LUT)
        End Sub

        Private Shared Sub ApplyLUT(ByVal Image As SybeRio.RiImageF, ByVal LUT As ColorLUT)
            Dim pixels(,) As Single = Image.ImageArray
            For c As Integer = 0 To pixels.GetLength(0) - 1
                For r As Integer = 0 To pixels.GetLength(1) - 1
                    pixels(c, r) = LUT.Apply(pixels(c, r))
                Next
            Next
            Image.ImageArray = pixels
        End Sub

    End Class

End Namespace
