''' <summary>
''' Builds a fixed 3x3 colour-conversion matrix for sRGB work, chosen by a direction (XYZ to RGB or
''' RGB to XYZ) and a transform method. The base class's parameterless constructor runs first and
''' sets C to a 3x3 identity. The constructor then fills a local 3x3 array with hard-coded
''' coefficients and puts it in place of C, so the result can use RiMatrix multiplication, Inverse
''' and Round.
''' </summary>
Public Class sRGBMatrix
    Inherits RiMatrix


    ''' <summary>
    ''' Selects which of the two coefficient sets the constructor loads; XYZtoRGB is the default
    ''' when no type is passed.
    ''' </summary>
    Public Enum SRGBTransformType
        XYZtoRGB
        RGBtoXYZ
    End Enum

#Region "Constructor"

    ''' <summary>
    ''' Generates a matrix for transforming color coordinates from/to sRGB.
    ''' </summary>
    ''' <param name="TransformMethod">Input sRGB transform method.</param>
    ''' <param name="TransformType">
    ''' SRGBTransformType.XYZtoRGB generates the TranformationMatrix<10> output from Tristimulus X, Y and Z<10>. SRGBTransformType.RGBtoXYZ generates the TranformationMatrix<10> output to Tristimulus X, Y and Z<10>.</param>
    Public Sub New(Optional ByVal TransformMethod As MeasurementBase.TransformMethod = MeasurementBase.TransformMethod.sRGB_D4500, Optional ByVal TransformType As SRGBTransformType = SRGBTransformType.XYZtoRGB)

        ' The transformation matrices are defined by IEC 61966-2-1, http://www.srgb.com/res/SRGB.pdf.

        If TransformType = SRGBTransformType.XYZtoRGB Then

            ' This local array shadows the inherited field C, so every assignment in this branch
            ' writes the local array, and MyBase.C is needed below to install it.
            Dim C(2, 2) As Double
            ' A TransformMethod that matches none of the three cases leaves the local array all
            ' zeros, and that zero matrix then becomes the result.
            Select Case TransformMethod
                Case MeasurementBase.TransformMethod.sRGB_D4500
                    C(0, 0) = 3.2406
                    C(0, 1) = -1.5372
                    C(0, 2) = -0.4986
                    C(1, 0) = -0.9689
                    C(1, 1) = 1.8758
                    C(1, 2) = 0.0415
                    C(2, 0) = 0.0557
                    C(2, 1) = -0.204
                    C(2, 2) = 1.057

                Case MeasurementBase.TransformMethod.sRGB_D6500
                    C(0, 0) = 3.1336
                    C(0, 1) = -1.6168
                    C(0, 2) = -0.4907
                    C(1, 0) = -0.9787
                    C(1, 1) = 1.9161
                    C(1, 2) = 0.03351
                    C(2, 0) = 0.07208
                    C(2, 1) = -0.2291
                    C(2, 2) = 1.4054

                ' Identity coefficients, so the matrix leaves any vector it multiplies unchanged.
                Case MeasurementBase.TransformMethod.sRGB_None
                    C(0, 0) = 1
                    C(0, 1) = 0
                    C(0, 2) = 0
                    C(1, 0) = 0
                    C(1, 1) = 1
                    C(1, 2) = 0
                    C(2, 0) = 0
                    C(2, 1) = 0
                    C(2, 2) = 1
            End Select
            ' Replaces the identity set up by the base constructor with the array filled above.
            MyBase.C = C

        Else
            ' Again a separate local array that shadows the field, installed through MyBase.C at
            ' the end of the branch.
            Dim C(2, 2) As Double

            'This is a true RGB -> XYZ matrix, but using it to calculate L* slightly overestimates L*
            Select Case TransformMethod
                ' Same three methods as the other branch, each with its own coefficients; an
                ' unmatched method again leaves all zeros.
                Case MeasurementBase.TransformMethod.sRGB_D4500
                    C(0, 0) = 0.4124
                    C(0, 1) = 0.3576
                    C(0, 2) = 0.1805
                    C(1, 0) = 0.2126
                    C(1, 1) = 0.7152
                    C(1, 2) = 0.0722
                    C(2, 0) = 0.0193
                    C(2, 1) = 0.1192
                    C(2, 2) = 0.9505

                Case MeasurementBase.TransformMethod.sRGB_D6500
                    C(0, 0) = 0.4361
                    C(0, 1) = 0.3851
                    C(0, 2) = 0.1431
                    C(1, 0) = 0.2225
                    C(1, 1) = 0.7169
                    C(1, 2) = 0.0606
                    C(2, 0) = 0.0139
                    C(2, 1) = 0.0971
                    C(2, 2) = 0.7141

                ' Identity here too, so with no method the two directions give the same matrix.
                Case MeasurementBase.TransformMethod.sRGB_None
                    C(0, 0) = 1
                    C(0, 1) = 0
                    C(0, 2) = 0
                    C(1, 0) = 0
                    C(1, 1) = 1
                    C(1, 2) = 0
                    C(2, 0) = 0
                    C(2, 1) = 0
                    C(2, 2) = 1
            End Select
            MyBase.C = C

        End If
    End Sub


#End Region


End Class
