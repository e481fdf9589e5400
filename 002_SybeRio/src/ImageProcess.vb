Imports System.Drawing
Imports SybeRioCS

''' <summary>
''' Every member here is Shared. Call them through ImageProcess; an instance holds no state of its
''' own.
''' </summary>
Public Class ImageProcess

#Region " Masks, Smoothing, Sobel, Binning, Distortion and Convolution "

    ''' <summary>
    ''' FilterMask is the same ImageProcessUnSafe member type that the Convolution and FindBlemishes
    ''' overloads take as Mask, Mask1 and Mask2. The result is declared Single(,), the same array
    ''' type as the Kernel and MaskArr parameters of the array-based Convolution overloads. Inside
    ''' this method the parameter Mask hides the Shared Mask overloads, so code here must call them
    ''' as ImageProcess.Mask.
    ''' </summary>
    Public Shared Function GetMaskArray(ByVal Mask As ImageProcessUnSafe.FilterMask) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload takes MeasurementBase.TristimlusType, while most other members take
    ''' TristimType. A caller holding the other enum type needs a conversion to reach it.
    ''' </summary>
    Public Shared Sub FindMinMaxInRegion(ByRef Measurement As Measurement, ByVal TristimType As MeasurementBase.TristimlusType, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByRef MinVal As Single, ByRef MaxVal As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)

    End Sub

    ''' <summary>
    ''' Results come back only through the four ByRef parameters. Pass variables, since a property
    ''' passed ByRef is copied in and copied back out.
    ''' </summary>
    Public Shared Sub FindMinMaxInRegion(ByRef Measurement As MeasurementF, ByVal TristimType As MeasurementBase.TristimlusType, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByRef MinVal As Single, ByRef MaxVal As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)

    End Sub

    ''' <summary>
    ''' Measurement is ByRef, so the callee may assign a different object to the caller's variable.
    ''' A field or property passed here is written back on return. The parameter Threshold hides the
    ''' Shared Threshold overloads inside this body, so they must be called as
    ''' ImageProcess.Threshold. Here Threshold is Single, but in the Measurement overload below it
    ''' is Integer.
    ''' </summary>
    Public Shared Function Smooth(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Single) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The three JJJSmooth overloads are told apart by the array's element type and by argument
    ''' count. Short(,) and Single(,) arrays do not convert into one another. An array declared as
    ''' Integer(,) or Double(,) matches no overload and must first be copied into one of these
    ''' element types. The result array has the same element type as the input.
    ''' </summary>
    Public Shared Function JJJSmooth(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle) As Short(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' ImgArr is ByVal, but an array is a reference object, so element writes made by the callee
    ''' reach the caller's array. Reassigning ImgArr itself stays local to the call. A Short(,)
    ''' argument goes to the overload above, not here, even though Short widens to Single, because
    ''' arrays of value types do not convert element by element.
    ''' </summary>
    Public Shared Function JJJSmooth(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Rect As Rectangle) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' A Threshold parameter appears in the Short(,) form and in no Single(,) form of JJJSmooth.
    ''' Threshold is Single while the elements are Short, so a fractional value such as 99.5 can be
    ''' passed even though no element can equal it. The parameter also hides the Shared Threshold
    ''' overloads inside this body.
    ''' </summary>
    Public Shared Function JJJSmooth(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal Threshold As Single) As Short(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' JJJStDev has the same parameter list as the first two JJJSmooth overloads. It is overloaded
    ''' on Short(,) or Single(,) in the same way, and its result has the input's element type.
    ''' </summary>
    Public Shared Function JJJStDev(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle) As Short(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' With a Single(,) argument this overload runs. A Short(,) argument goes to the one above,
    ''' because the two array types have no conversion between them.
    ''' </summary>
    Public Shared Function JJJStDev(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Rect As Rectangle) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' Subtract takes both measurements ByVal, unlike most methods here, so the callee cannot
    ''' replace the caller's references. Each centre is given as column then row. All four
    ''' coordinates are Integer, so passing row before column by mistake compiles without a warning.
    ''' </summary>
    Public Shared Function Subtract(ByVal Measurement1 As MeasurementF, ByVal CenterCol1 As Integer, ByVal CenterRow1 As Integer, ByVal Measurement2 As MeasurementF, ByVal CenterCol2 As Integer, ByVal CenterRow2 As Integer) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' In this Smooth overload Threshold is Integer. Where implicit narrowing is allowed, a Single
    ''' argument is rounded half to even: 2.5 arrives as 2 and 3.5 as 4. Under Option Strict On the
    ''' caller needs an explicit CInt. Measurement is ByRef here, as in the MeasurementF form.
    ''' </summary>
    Public Shared Function Smooth(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Integer) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' MedianFilter has the same parameters as Smooth, but Threshold is Integer in both of its
    ''' overloads, this MeasurementF one included. The half-to-even rounding described for
    ''' Smooth(Measurement) applies here too, for example 4.5 becomes 4.
    ''' </summary>
    Public Shared Function MedianFilter(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Integer) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload and the one above differ only in the first parameter and the return type, so
    ''' the declared type of the variable passed as Measurement picks between them.
    ''' </summary>
    Public Shared Function MedianFilter(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Integer) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' Here Measurement is ByVal and Threshold is Short, so Threshold holds -32768 to 32767. A
    ''' constant such as 40000 is rejected at compile time. A variable holding 40000 raises an
    ''' OverflowException on conversion when integer overflow checks are on. The parameter Threshold
    ''' hides the Shared Threshold overloads inside this body.
    ''' </summary>
    Public Shared Function AdaptiveMedianFilter(ByVal Measurement As MeasurementF, ByVal BlockSize As Size, ByVal Threshold As Short, ByVal NumPixels As Integer) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' DefectList is ByRef List(Of DefectBase). Generic lists are invariant, so a List declared
    ''' with any other element type does not convert to it, and the call will not compile. Declare
    ''' the variable as List(Of DefectBase). Being ByRef, the caller's variable may also be left
    ''' pointing at a different list object after the call.
    ''' </summary>
    Public Shared Function AdaptiveMedianFilter(ByVal Measurement As MeasurementF, ByVal BlockSize As Size, ByVal Threshold As Short, ByVal NumPixels As Integer, ByRef DefectList As List(Of DefectBase)) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The threshold parameter here is named ThresholdValue, not Threshold. The Shared Threshold
    ''' overloads therefore stay reachable by their plain name inside this body, unlike in Smooth or
    ''' MedianFilter.
    ''' </summary>
    Public Shared Function FindCorners(ByRef Measurement As MeasurementF, ByVal ThresholdValue As Single, ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The RiImage and RiImageF forms of Sobel take no TristimType, and the image's declared type
    ''' chooses between them. NormalizeToLocalAvg defaults to False, so an omitted argument and an
    ''' explicit False arrive the same. The parameter Mask hides the Shared Mask overloads inside
    ''' this body.
    ''' </summary>
    Public Shared Function Sobel(ByRef Image As RiImage, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As RiImage
        Return Nothing
    End Function

    Public Shared Function Sobel(ByRef Image As RiImageF, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As RiImageF
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload is picked only when the argument's static type is MeasurementBase. The more
    ''' specific Measurement and MeasurementF overloads below take priority when they apply.
    ''' </summary>
    Public Shared Function Sobel(ByRef Measurement As MeasurementBase, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As MeasurementBase
        Return Nothing
    End Function

    ''' <summary>
    ''' When the first argument is declared as Measurement, this overload is chosen with three or
    ''' four arguments. Here too the parameter Mask hides the Shared Mask methods. Image is ByRef in
    ''' the RiImage forms, and Measurement is ByRef here, so the caller's variable can be replaced.
    ''' </summary>
    Public Shared Function Sobel(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As Measurement
        Return Nothing
    End Function

    Public Shared Function Sobel(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Being a Sub, MakeEvenDimensions hands its work back through the ByRef Measurement. It can
    ''' change the object that Measurement refers to, or assign a new object to the caller's
    ''' variable. Pass a variable: a parenthesised expression or a function result goes in as a
    ''' temporary, and a replacement written to it is lost.
    ''' </summary>
    Public Shared Sub MakeEvenDimensions(ByRef Measurement As MeasurementF)

    End Sub

    ''' <summary>
    ''' BinSize is a Size structure, so width and height are passed as one value. It is copied in,
    ''' and the callee's changes to it do not reach the caller. AveragePixels has no default and
    ''' must be given. The first argument's declared type chooses between the MeasurementF and
    ''' Measurement overloads.
    ''' </summary>
    Public Shared Function Bin(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BinSize As Size, ByVal AveragePixels As Boolean) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Bin(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal BinSize As Size, ByVal AveragePixels As Boolean) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' UpSample has Bin's BinSize parameter but no AveragePixels flag. So a call shaped like Bin's,
    ''' with four arguments, matches no UpSample overload.
    ''' </summary>
    Public Shared Function UpSample(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BinSize As Size) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function UpSample(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal BinSize As Size) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' This CorrectDistortion overload takes Measurement ByVal and no TristimType; the next one
    ''' adds TristimType and takes Measurement ByRef. Both take Offset before BinLevel and give
    ''' BinLevel as a Size. Size and Point are distinct System.Drawing structures with only explicit
    ''' conversions between them, so a Point needs CType to be passed as BinLevel here.
    ''' </summary>
    Public Shared Function CorrectDistortion(ByVal Measurement As MeasurementF, ByVal Coefficients As Double(), ByVal Offset As Point, ByVal BinLevel As Size, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Coefficients is a ByVal Double array. The callee cannot swap the caller's array, but any
    ''' element it writes changes the caller's array. NbrColsNew and NbrRowsNew are both Integer,
    ''' columns first, so swapping them compiles.
    ''' </summary>
    Public Shared Function CorrectDistortion(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Coefficients As Double(), ByVal Offset As Point, ByVal BinLevel As Size, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' In the four PointF(,) overloads, BinLevel comes before Offset and both are Point, the
    ''' reverse of the Coefficients forms. Swapped arguments therefore compile without complaint.
    ''' The parameter named Interpolate hides the Shared Interpolate overloads inside these bodies,
    ''' so they must be called as ImageProcess.Interpolate.
    ''' </summary>
    Public Shared Function CorrectDistortion(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function CorrectDistortion(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' The RiImageF and RiImage forms drop TristimType, and the image's declared type chooses
    ''' between them. DistortionArr is a ByVal two-dimensional array of PointF structures, so
    ''' element writes by the callee are seen by the caller.
    ''' </summary>
    Public Shared Function CorrectDistortion(ByRef Image As RiImageF, ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As RiImageF
        Return Nothing
    End Function

    Public Shared Function CorrectDistortion(ByRef Image As RiImage, ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As RiImage
        Return Nothing
    End Function

    ''' <summary>
    ''' MaskArr3x3 is declared only as Single(,). Its type fixes no dimensions, so an array of any
    ''' size compiles here.
    ''' </summary>
    Public Shared Function Convolution3x3WithPadding(ByRef Measurement As MeasurementF, ByVal MaskArr3x3 As Single(,), ByVal TristimType As TristimType) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' In the ConvolutionSpecial overloads Kernel comes third, after TristimType. In ListConvolve
    ''' and its relatives the kernel comes first, and in Convolve it comes second.
    ''' </summary>
    Public Shared Function ConvolutionSpecial(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Kernel As Single(,)) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' MaskArr here is Short(,) while Kernel is Single(,). A Single(,) array passed as the fourth
    ''' argument matches no ConvolutionSpecial overload, and the call fails to compile.
    ''' </summary>
    Public Shared Function ConvolutionSpecial(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Kernel As Single(,), ByVal MaskArr As Short(,)) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Convolution has twelve overloads: eight for MeasurementF and four for Measurement. They are
    ''' told apart by argument count and by whether the third argument is a Single(,) array, a
    ''' FilterMask or a SmoothingFilter. None of the Measurement overloads takes an array.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Kernel As Single(,)) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The parameter Mask hides the Shared Mask overloads inside this body, and also inside the
    ''' other single-FilterMask Convolution overloads.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal MaskArr As Single(,), ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Mask1 and Mask2 share one type, so passing them in the wrong order compiles. The two-mask
    ''' overloads without BlockSize and with BlockSize differ only in that last Size argument.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This is the only Convolution overload that takes a SmoothingFilter. Its six parameters end
    ''' with a Single Threshold and a Rect. Threshold hides the Shared Threshold overloads here, and
    ''' Rect is a structure copied in.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SmoothingFilter As ImageProcessUnSafe.SmoothingFilter, ByVal BlockSize As Size, ByVal Threshold As Single, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' MaskArr1 and MaskArr2 are both Single(,), so their order is not checked by the compiler.
    ''' Every two-array Convolution form takes a BlockSize; there is none without it.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,), ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The four Measurement overloads that start here take the same FilterMask arguments as the
    ''' matching MeasurementF forms. Passing a Single(,) kernel with a first argument declared as
    ''' Measurement finds no match.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask) As Measurement
        Return Nothing
    End Function

    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As Measurement
        Return Nothing
    End Function

    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask) As Measurement
        Return Nothing
    End Function

    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Image Processing Structures "

#Region " BrightnessCorrection "

    ''' <summary>
    ''' Values are set explicitly, so adding or reordering members leaves existing numbers
    ''' unchanged.
    ''' </summary>
    Public Enum BrightnessScales As Integer
        Zero_To_Max = 0
        Min_To_Max = 1
        Two_Std_Devs = 2
        Custom = 3
    End Enum

    ''' <summary>
    ''' The parameter Scale hides the Shared Scale overloads inside this body, so they must be
    ''' called there as ImageProcess.Scale. MinValue and MaxValue are Single and have no defaults,
    ''' so they must be given whatever BrightnessScales value is passed. Rect is a Rectangle
    ''' structure, copied in.
    ''' </summary>
    Public Shared Function BrightnessCorrection(ByRef Measurement As MeasurementF, _
                                                ByVal TristimType As TristimType, _
                                                ByVal Scale As BrightnessScales, _
                                                ByVal MinValue As Single, _
                                                ByVal MaxValue As Single, _
                                                ByVal LogScale As Boolean, _
                                                ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " EnhanceContrast "

    ''' <summary>
    ''' MinGray and MaxGray both default to 0, so an omitted argument and an explicit 0 reach this
    ''' method as the same value.
    ''' </summary>
    Public Shared Function EnhanceContrast(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Rect As Rectangle, Optional ByVal MinGray As Integer = 0, Optional ByVal MaxGray As Integer = 0) As Measurement
        Return Nothing
    End Function

#End Region

#Region " HistoEqualize "

    ''' <summary>
    ''' The Measurement overload of HistoEqualize is a Function. The RiImage and Short(,) overloads
    ''' are Subs whose results reach the caller only through their ByRef first parameter.
    ''' </summary>
    Public Shared Function HistoEqualize(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' Image is ByRef. A non-variable expression passed here goes in as a temporary, so a
    ''' replacement image written to it would be lost.
    ''' </summary>
    Public Shared Sub HistoEqualize(ByRef Image As RiImage, ByVal Rect As Rectangle)

    End Sub

    ''' <summary>
    ''' ImgArr is ByRef, so the callee may replace the caller's array with a new one, not just
    ''' change its elements.
    ''' </summary>
    Public Shared Sub HistoEqualize(ByRef ImgArr As Short(,), ByVal Rect As Rectangle)

    End Sub

#End Region

#Region " ColorLuminanceDifference "

    ''' <summary>
    ''' ColorLuminanceDifferenceParams is also the parameter type that selects the Params-based
    ''' FindBlemishes overload. The same settings value can therefore be passed to both methods.
    ''' </summary>
    Public Shared Function ColorLuminanceDifference(ByRef Measurement As MeasurementF, ByVal Params As ColorLuminanceDifferenceParams, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " CalcColorError "

    ''' <summary>
    ''' CalcColorError takes a Measurement but declares an RiImage result. The returned value must
    ''' be kept in an RiImage variable, not a Measurement one.
    ''' </summary>
    Public Shared Function CalcColorError(ByRef Measurement As Measurement, ByVal Params As ColorErrorParams, ByVal Rect As Rectangle) As RiImage
        Return Nothing
    End Function

#End Region

#Region " Shift "

    ''' <summary>
    ''' ShiftX and ShiftY are Single, so fractional offsets such as 0.5 can be passed. The image's
    ''' declared type picks the RiImage or RiImageF overload.
    ''' </summary>
    Public Shared Function Shift(ByRef Image As RiImage, ByVal ShiftX As Single, ByVal ShiftY As Single) As RiImage
        Return Nothing
    End Function

    Public Shared Function Shift(ByRef Image As RiImageF, ByVal ShiftX As Single, ByVal ShiftY As Single) As RiImageF
        Return Nothing
    End Function

    ''' <summary>
    ''' ShiftFast has a single overload, taking RiImageF with the same parameters as
    ''' Shift(RiImageF). An RiImage argument does not match it.
    ''' </summary>
    Public Shared Function ShiftFast(ByRef Image As RiImageF, ByVal ShiftX As Single, ByVal ShiftY As Single) As RiImageF
        Return Nothing
    End Function

#End Region

#Region " Scale "

    ''' <summary>
    ''' ScaleX and ScaleY are Single and passed separately. Scale shares its name with
    ''' BrightnessCorrection's Scale parameter, which hides these overloads inside that method.
    ''' </summary>
    Public Shared Function Scale(ByRef Image As RiImage, ByVal ScaleX As Single, ByVal ScaleY As Single) As RiImage
        Return Nothing
    End Function

    ''' <summary>
    ''' The RiImageF form mirrors the RiImage one. The declared image type picks between them, and
    ''' the result type follows the argument.
    ''' </summary>
    Public Shared Function Scale(ByRef Image As RiImageF, ByVal ScaleX As Single, ByVal ScaleY As Single) As RiImageF
        Return Nothing
    End Function

#End Region

#End Region

#Region " Dilate, Shrink, Remove Pixel Defects "

    ''' <summary>
    ''' This FindPixelDefects overload has nine parameters and declares a MeasurementF result from a
    ''' Measurement input. The eleven-parameter overload below returns Measurement and adds two
    ''' ByRef Integer counts. In both, the parameter Threshold hides the Shared Threshold overloads
    ''' inside the body.
    ''' </summary>
    Public Shared Function FindPixelDefects(ByRef Measurement As Measurement, _
                                            ByVal TristimType As TristimType, _
                                            ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                            ByVal AvgFilter As ImageProcessUnSafe.AverageFilter, _
                                            ByVal Threshold As Single, _
                                            ByVal BlockSize As Size, _
                                            ByVal Rect As Rectangle, _
                                            ByVal EdgeValue As Integer, _
                                            ByVal IgnoreDefectsNearEdge As Boolean) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' NbrDark and NbrBright are ByRef. Pass Integer variables to read the counts back; a literal
    ''' or an expression is accepted, but what is written to it is lost.
    ''' </summary>
    Public Shared Function FindPixelDefects(ByRef Measurement As Measurement, _
                                            ByVal TristimType As TristimType, _
                                            ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                            ByVal AvgFilter As ImageProcessUnSafe.AverageFilter, _
                                            ByVal Threshold As Single, _
                                            ByVal BlockSize As Size, _
                                            ByVal Rect As Rectangle, _
                                            ByVal EdgeValue As Integer, _
                                            ByVal IgnoreDefectsNearEdge As Boolean, _
                                            ByRef NbrDark As Integer, _
                                            ByRef NbrBright As Integer) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' RemovePixelDefects has exactly the parameter list and result type of the eleven-parameter
    ''' FindPixelDefects. Switching a call between them needs only the name changed.
    ''' </summary>
    Public Shared Function RemovePixelDefects(ByRef Measurement As Measurement, _
                                              ByVal TristimType As TristimType, _
                                              ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                              ByVal AvgFilter As ImageProcessUnSafe.AverageFilter, _
                                              ByVal Threshold As Single, _
                                              ByVal BlockSize As Size, _
                                              ByVal Rect As Rectangle, _
                                              ByVal EdgeValue As Integer, _
                                              ByVal IgnoreDefectsNearEdge As Boolean, _
                                              ByRef NbrDark As Integer, _
                                              ByRef NbrBright As Integer) As Measurement
        Return Nothing
    End Function

#End Region

#Region " ReplaceBlackPixels "

    ''' <summary>
    ''' GetGaussianKernel is Private, so only code inside ImageProcess can call it. Col and Row are
    ''' both Integer, column first, so the compiler cannot catch them swapped. ImgArr is Short(,),
    ''' passed ByVal, and the NumNonZeroPixels and MaxRadius names match those of
    ''' ReplaceBlackPixels.
    ''' </summary>
    Private Shared Function GetGaussianKernel(ByVal Col As Integer, _
                                              ByVal Row As Integer, _
                                              ByVal ImgArr As Short(,), _
                                              ByVal NumNonZeroPixels As Integer, _
                                              ByVal MaxRadius As Integer) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' ReplaceBlackPixels takes its Measurement ByVal, so the caller's variable keeps its object.
    ''' NumNonZeroPixels and MaxRadius have no defaults here and must be passed explicitly, unlike
    ''' in the four-argument CleanBlackMarks form.
    ''' </summary>
    Public Shared Function ReplaceBlackPixels(ByVal m As Measurement, _
                                              ByVal FilterSize As Size, _
                                              ByVal NumNonZeroPixels As Integer, _
                                              ByVal MaxRadius As Integer) As Measurement
        Return Nothing
    End Function

#End Region

#Region " CleanBlackMarks "

    ''' <summary>
    ''' This overload and the next one differ only in their fifth parameter. A Size there selects
    ''' this overload; an Integer selects the next.
    ''' </summary>
    Public Shared Function CleanBlackMarks(ByVal Measurement As Measurement, _
                                           ByVal Threshold As Single, _
                                           ByVal DetectorSize As Size, _
                                           ByVal DilateSize As Size, _
                                           ByVal GaussianFilterSize As Size, _
                                           Optional ByVal CropRect As Rectangle = Nothing) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' If only the first four arguments are given, this overload is chosen, because the one above
    ''' has no default for GaussianFilterSize. NumNonZeroPixels and MaxRadius then take 24 and 30.
    ''' </summary>
    Public Shared Function CleanBlackMarks(ByVal Measurement As Measurement, _
                                           ByVal Threshold As Single, _
                                           ByVal DetectorSize As Size, _
                                           ByVal DilateSize As Size, _
                                           Optional ByVal NumNonZeroPixels As Integer = 24, _
                                           Optional ByVal MaxRadius As Integer = 30, _
                                           Optional ByVal CropRect As Rectangle = Nothing) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' This private overload takes every setting, and only code inside ImageProcess can reach it.
    ''' Callers outside the class see only the two public forms above.
    ''' </summary>
    Private Shared Function CleanBlackMarks(ByVal Measurement As Measurement, _
                                            ByVal Threshold As Single, _
                                            ByVal DetectorSize As Size, _
                                            ByVal DilateSize As Size, _
                                            ByVal GaussianFilterSize As Size, _
                                            ByVal NumNonZeroPixels As Integer, _
                                            ByVal MaxRadius As Integer, _
                                            Optional ByVal CropRect As Rectangle = Nothing) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Dilate "

    ''' <summary>
    ''' DilateBlackPixels is overloaded on Short(,) and Single(,). The declared element type picks
    ''' the overload, and the result has the same element type.
    ''' </summary>
    Public Shared Function DilateBlackPixels(ByVal ImgArr As Short(,), ByVal BlockSize As Size) As Short(,)
        Return Nothing
    End Function

    Public Shared Function DilateBlackPixels(ByVal ImgArr As Single(,), ByVal BlockSize As Size) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' DilatePixelValue has one overload, for Single(,), with Value as Single. A Short(,) array
    ''' matches no overload here.
    ''' </summary>
    Public Shared Function DilatePixelValue(ByVal ImgArr As Single(,), ByVal Value As Single, ByVal BlockSize As Size) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' DilateNonZeroPixels has four overloads. The two that take a BlockSize return the input's
    ''' element type. The two that take four Integer margins return Single(,) even for a Short(,)
    ''' input.
    ''' </summary>
    Public Shared Function DilateNonZeroPixels(ByVal ImgArr As Short(,), ByVal BlockSize As Size) As Short(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' The margins come in the order nLeft, nRight, nTop, nBottom, unlike PadWithZeros, which takes
    ''' Left, Top, Right, Bottom. One pixel on the left and two on the right is (arr, 1, 2, 0, 0)
    ''' here but (m, 1, 0, 2, 0) for PadWithZeros. All are Integer, so a mix-up compiles.
    ''' </summary>
    Public Shared Function DilateNonZeroPixels(ByVal ImgArr As Short(,), ByVal nLeft As Integer, ByVal nRight As Integer, ByVal nTop As Integer, ByVal nBottom As Integer) As Single(,)
        Return Nothing
    End Function

    Public Shared Function DilateNonZeroPixels(ByVal ImgArr As Single(,), ByVal nLeft As Integer, ByVal nRight As Integer, ByVal nTop As Integer, ByVal nBottom As Integer) As Single(,)
        Return Nothing
    End Function

    Public Shared Function DilateNonZeroPixels(ByVal ImgArr As Single(,), ByVal BlockSize As Size) As Single(,)
        Return Nothing
    End Function

#End Region

#Region " Find Row and Col Defects "

    ''' <summary>
    ''' This FindLineDefects overload takes Measurement ByVal and ends with a Rect. The MeasurementF
    ''' overload has no Rect and adds a ByRef Difference before TristimType. LineType is the
    ''' LineDefectType enum declared in this class, and Threshold hides the Shared Threshold
    ''' methods.
    ''' </summary>
    Public Shared Function FindLineDefects(ByVal Measurement As Measurement, ByVal TristimType As TristimType, ByVal LineType As LineDefectType, ByVal Threshold As Single, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Return Nothing
    End Function

    ''' <summary>
    ''' Difference is ByRef MeasurementF. Pass a variable to receive whatever object the callee
    ''' leaves in it; an expression argument goes in as a temporary.
    ''' </summary>
    Public Shared Function FindLineDefects(ByVal Measurement As MeasurementF, ByRef Difference As MeasurementF, ByVal TristimType As TristimType, ByVal LineType As LineDefectType, ByVal Threshold As Single) As List(Of ROILineDefect)
        Return Nothing
    End Function

    ''' <summary>
    ''' FindRowDefects and FindColDefects have the same layout and take MeasurementBase ByVal. Their
    ''' block dimension is a single Integer, BlockHeight here and BlockWidth in FindColDefects, not
    ''' a Size.
    ''' </summary>
    Public Shared Function FindRowDefects(ByVal Measurement As MeasurementBase, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal Threshold As Single, ByVal BlockHeight As Integer, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Return Nothing
    End Function

    Public Shared Function FindColDefects(ByVal Measurement As MeasurementBase, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal Threshold As Single, ByVal BlockWidth As Integer, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Return Nothing
    End Function

#End Region

#Region " MakeDefectList and Segment (Measurement)  "

    ''' <summary>
    ''' Segment's three overloads return a count through the ByRef Integer NbrDefects. Pass a
    ''' variable to read it back. ClustSize is an Integer, not a Size.
    ''' </summary>
    Public Shared Function Segment(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ClustSize As Integer, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' The parameter is named MeasurementF, so inside this method that name refers to the parameter
    ''' and hides the MeasurementF type.
    ''' </summary>
    Public Shared Function Segment(ByRef MeasurementF As MeasurementF, ByVal TristimType As TristimType, ByVal ClustSize As Integer, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' In the array form ImgArr is ByRef and a Short(,) is also returned. The caller's array
    ''' variable can be replaced as well as its elements written. This overload has no TristimType.
    ''' </summary>
    Public Shared Function Segment(ByRef ImgArr As Short(,), ByVal ClustSize As Integer, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As Short(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' GetDefectList has five overloads, told apart by the first argument's type and by count. This
    ''' three-argument form takes a Measurement, TristimType and MinSize, with no ClustSize or Rect.
    ''' </summary>
    Public Shared Function GetDefectList(ByRef SegMeasurement As Measurement, ByVal TristimType As TristimType, ByVal MinSize As Integer) As List(Of ROIDotDefect)
        Return Nothing
    End Function

#Region " GetDefectList Function "

    ''' <summary>
    ''' This overload differs from the five-argument Measurement form only by the trailing
    ''' MaxDefectCount. Leaving that argument out selects the five-argument form.
    ''' </summary>
    Public Shared Function GetDefectList(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle, ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Return Nothing
    End Function

#End Region

#Region " GetDefectList Function Using Measurement Instance "

    Public Shared Function GetDefectList(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle) As List(Of ROIDotDefect)
        Return Nothing
    End Function

#End Region

#Region " GetROIDotDefectList Function "

    ''' <summary>
    ''' GetROIDotDefectList has four overloads taking four, six, seven and six arguments. The two
    ''' six-argument forms differ in their second parameter: Boolean ConvertToBlobNumber in one,
    ''' Integer ClustSize in the other. They also differ in where Rect sits.
    ''' </summary>
    Public Shared Function GetROIDotDefectList(ByRef Measurement As MeasurementF, _
                                               ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle) As List(Of ROIDotDefect)
        Return Nothing
    End Function

    Public Shared Function GetROIDotDefectList(ByRef PixelDefects As MeasurementF, _
                                               ByVal ConvertToBlobNumber As Boolean, _
                                               ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle, _
                                               ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Return Nothing
    End Function

    ''' <summary>
    ''' GroupHoughSpaceMaxima shares the PixelDefects, ClustSize, MinSize and MaxDefectCount
    ''' parameters of GetROIDotDefectList but takes no Rect. PixelDefects is ByRef.
    ''' </summary>
    Public Shared Function GroupHoughSpaceMaxima(ByRef PixelDefects As MeasurementF, ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Return Nothing
    End Function

    ''' <summary>
    ''' In this seven-argument form, MinDarkSize and MinBrightSize replace MinSize. All three size
    ''' parameters are Integer, so swapping the dark and bright values compiles.
    ''' </summary>
    Public Shared Function GetROIDotDefectList(ByRef PixelDefects As MeasurementF, _
                                               ByVal ConvertToBlobNumber As Boolean, _
                                               ByVal ClustSize As Integer, ByVal MinDarkSize As Integer, ByVal MinBrightSize As Integer, ByVal Rect As Rectangle, _
                                               ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Return Nothing
    End Function

    ''' <summary>
    ''' This form takes Rect fourth and an Objects Measurement last, ByVal. A sixth argument of type
    ''' Measurement therefore selects it over the ConvertToBlobNumber form.
    ''' </summary>
    Public Shared Function GetROIDotDefectList(ByRef PixelDefects As MeasurementF, _
                                               ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle, _
                                               ByVal MaxDefectCount As Integer, ByVal Objects As Measurement) As List(Of ROIDotDefect)
        Return Nothing
    End Function

#End Region

#Region " GetROIDotDefectList Measurement "

    ''' <summary>
    ''' These two MeasurementF overloads of GetDefectList have the same parameter lists as the five-
    ''' and six-argument Measurement forms. The declared type of the first argument picks between
    ''' them.
    ''' </summary>
    Public Shared Function GetDefectList(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle) As List(Of ROIDotDefect)
        Return Nothing
    End Function

    Public Shared Function GetDefectList(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal Rect As Rectangle, ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Return Nothing
    End Function

#End Region

#End Region

#Region " Get Defect Info Arr and List(Of ROIDefect) "

    ''' <summary>
    ''' GetROIDefectList has three overloads, each ending in a ByRef Blobs Measurement. Dropping
    ''' MaxDefectCount gives the second form, and dropping CalculateContours as well gives the
    ''' third.
    ''' </summary>
    Public Shared Function GetROIDefectList(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SmoothingBlockSize As Size, ByVal CalculateContours As Boolean, ByVal MaxDefectCount As Integer, ByRef Blobs As Measurement) As List(Of ROIDefect)
        Return Nothing
    End Function

    Public Shared Function GetROIDefectList(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SmoothingBlockSize As Size, ByVal CalculateContours As Boolean, ByRef Blobs As Measurement) As List(Of ROIDefect)
        Return Nothing
    End Function

    Public Shared Function GetROIDefectList(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SmoothingBlockSize As Size, ByRef Blobs As Measurement) As List(Of ROIDefect)
        Return Nothing
    End Function

#End Region

#Region " Local Contrast Functions "

    ''' <summary>
    ''' In LocalRange, NormalizeToLocalAvg has no default and must be passed. In the Sobel overloads
    ''' the same parameter is Optional and defaults to False.
    ''' </summary>
    Public Shared Function LocalRange(ByRef Measurement As MeasurementF, _
                                      ByVal TristimType As TristimType, _
                                      ByVal BlockSize As Size, _
                                      ByVal NormalizeToLocalAvg As Boolean) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' MTF and CalcLocalContrast take identical parameters: a ByRef MeasurementF, a TristimType and
    ''' a BlockSize.
    ''' </summary>
    Public Shared Function MTF(ByRef Measurement As MeasurementF, _
                               ByVal TristimType As TristimType, _
                               ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function CalcLocalContrast(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' CalcContrast has no BlockSize, so it takes just the measurement and the TristimType.
    ''' </summary>
    Public Shared Function CalcContrast(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Threshold "

    ''' <summary>
    ''' This enum is separate from RectangularMaskEnum. Both are explicit 0/1 enums, but they are
    ''' different types and do not convert implicitly.
    ''' </summary>
    Public Enum ThresholdRegion As Integer
        Inside_Rect = 0
        Outside_Rect = 1
    End Enum

    ''' <summary>
    ''' Values are explicit and start at 0. AbsoluteValue is therefore what an unassigned
    ''' ThresholdMethod variable holds.
    ''' </summary>
    Public Enum ThresholdMethod As Integer
        AbsoluteValue = 0
        PercentOfCenter = 1
        PercentOfMax = 2
        PercentOfAverage = 3
    End Enum

    ''' <summary>
    ''' Floor is 0 and is the default of a new ThresholdType variable.
    ''' </summary>
    Public Enum ThresholdType As Integer
        Floor = 0
        Ceiling = 1
    End Enum

#Region " Threshold Function "

    ''' <summary>
    ''' This Threshold overload takes a MeasurementBase.TristimlusType, while the MeasurementF and
    ''' Measurement overloads below take a TristimType. Its ThresholdMethod parameter shares its
    ''' name with the enum type declared above.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As Measurement, ByVal TristimType As MeasurementBase.TristimlusType, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' TriStimSelected is Private and returns a Boolean array built from a TristimType. Only
    ''' members of ImageProcess can call it.
    ''' </summary>
    Private Shared Function TriStimSelected(ByVal TristimType As TristimType) As Boolean()
        Return Nothing
    End Function

#End Region

#Region " Threshold ROIdefects And MeasurementF by tristimtype "

    ''' <summary>
    ''' MaskImages is a required Boolean here. Leaving it out, with Rect passed fifth, matches no
    ''' overload.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As MeasurementF, _
                                     ByVal TristimType As TristimType, _
                                     ByVal ThresholdMethod As ThresholdMethod, _
                                     ByVal ThresholdValue As Single, _
                                     ByVal MaskImages As Boolean, _
                                     ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Threshold MeasurementF Thresholdf thrsiltype "

    ''' <summary>
    ''' This overload takes a ThresholdF value in place of a ThresholdMethod and value pair.
    ''' Measurement is ByRef.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ThresholdF As ThresholdF, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Threshold Measurement by TristimType "

    ''' <summary>
    ''' ThresholdS carries the threshold settings in one argument. Rect is a Rectangle structure,
    ''' copied in.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ThresholdS As Threshold, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Threshold Image Array"

    ''' <summary>
    ''' ImgArr is ByRef. If the callee assigns a new array, the caller's variable then points to it,
    ''' and any other reference to the old array will not see the change.
    ''' </summary>
    Public Shared Sub Threshold(ByRef ImgArr As Short(,), ByVal ThresholdValue As Short, ByVal Rect As Rectangle)

    End Sub

#End Region

#Region " Threshold ImgArr By TristimType"

    ''' <summary>
    ''' ImgArr is ByRef, as in the Short overload above, so the caller's array variable can be
    ''' replaced.
    ''' </summary>
    Public Shared Sub Threshold(ByRef ImgArr As Single(,), ByVal ThresholdValue As Single, ByVal Rect As Rectangle)

    End Sub

#End Region

#End Region

#Region " FindBlemishes (Ringing)"

    ''' <summary>
    ''' The Threshold parameter hides the Shared Threshold methods inside this body. Call them as
    ''' ImageProcess.Threshold from here.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The Measurement form of FindBlemishes repeats the MeasurementF parameter list. The declared
    ''' type of the first argument picks between them.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' This FindBlemishes overload takes ColorLuminanceDifferenceParams and no TristimType. Its
    ''' Threshold parameter hides the Shared Threshold methods as in the other FindBlemishes forms.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal Params As ColorLuminanceDifferenceParams, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload takes SmoothnessParams, the same parameter type SmoothnessEvaluation uses, so
    ''' one settings value can be shared between the two calls.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Params As SmoothnessParams, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload takes NumSigmas in place of Threshold. Inside its body the Shared Threshold
    ''' overloads stay reachable by their plain name.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NumSigmas As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Find Dark Region Neighbor Defects"

    ''' <summary>
    ''' FindDarkNeighborDefects takes Measurement ByVal and puts its tristimulus argument last, as a
    ''' MeasurementBase.TristimlusType. Most methods here take a TristimType second.
    ''' </summary>
    Public Shared Function FindDarkNeighborDefects(ByVal Measurement As Measurement, ByVal LvThresholdValue As Single, ByVal TristimType As MeasurementBase.TristimlusType) As List(Of ROIDefect)
        Return Nothing
    End Function

#End Region

#Region " Find Bright Region Neighbor Defects "

    ''' <summary>
    ''' FindBrightNeighborDefects has the same parameter layout as FindDarkNeighborDefects.
    ''' Switching between them needs only the name changed.
    ''' </summary>
    Public Shared Function FindBrightNeighborDefects(ByVal Measurement As Measurement, ByVal LvThresholdValue As Single, ByVal TristimType As MeasurementBase.TristimlusType) As List(Of ROIDefect)
        Return Nothing
    End Function

#End Region

#Region " ROIDefect from a DefectList "

    ''' <summary>
    ''' Friend makes this method callable from anywhere in the same assembly but not from outside
    ''' it. DefectList is a List(Of SybeRioCS.Defect), and being invariant it accepts no list of
    ''' another element type.
    ''' </summary>
    Friend Shared Function MakeROIDefectListFromDefectList(ByVal DefectList As List(Of SybeRioCS.Defect), ByVal Measurement As MeasurementBase) As List(Of ROIDefect)
        Return Nothing
    End Function

#End Region

#Region " ReplaceValue "

    ''' <summary>
    ''' The parameter named ReplaceValue hides the Shared ReplaceValue overloads inside this body,
    ''' so they must be called there as ImageProcess.ReplaceValue. SearchValue and ReplaceValue are
    ''' Short.
    ''' </summary>
    Public Shared Sub ReplaceValue(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal SearchValue As Short, ByVal ReplaceValue As Short)

    End Sub

    ''' <summary>
    ''' The MeasurementF overload also takes Short search and replace values. A Single such as 1.5
    ''' must be narrowed: CShort rounds half to even, so 1.5 and 2.5 both become 2.
    ''' </summary>
    Public Shared Sub ReplaceValue(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SearchValue As Short, ByVal ReplaceValue As Short)

    End Sub

#End Region

#Region " SmoothnessEvaluation "

    ''' <summary>
    ''' BestFitMeasurement is a second ByRef output beside the returned MeasurementF. Pass a
    ''' variable to keep it.
    ''' </summary>
    Public Shared Function SmoothnessEvaluation(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Params As SmoothnessParams, ByVal Rect As Rectangle, ByRef BestFitMeasurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' GetMaskImageForMuraAnalysis is Private, and its ImgArr is ByRef. LocalThreshold and
    ''' GlobalThreshold are both Single in that order, so swapping them compiles.
    ''' </summary>
    Private Shared Function GetMaskImageForMuraAnalysis(ByRef ImgArr As Single(,), ByVal BlockSize As Size, ByVal LocalThreshold As Single, ByVal GlobalThreshold As Single) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' CalcSmoothness is Friend, and both ImgArr and BestFitImgArr are ByRef. Passing the same
    ''' array variable for both makes them aliases, so an assignment to one is seen through the
    ''' other.
    ''' </summary>
    Friend Shared Function CalcSmoothness(ByRef ImgArr As Single(,), ByVal Params As SmoothnessParams, ByVal Rect As Rectangle, ByRef BestFitImgArr As Single(,)) As Single(,)
        Return Nothing
    End Function

#End Region

#Region " Clip Range Calculations "

    ''' <summary>
    ''' CalcClipRangeDark has a single overload, taking a MeasurementF and a
    ''' MeasurementBase.TristimlusType. It returns a Rectangle structure, which is a copy and not
    ''' linked to the measurement.
    ''' </summary>
    Public Shared Function CalcClipRangeDark(ByVal Measurement As MeasurementF, _
                                             ByVal TristimType As MeasurementBase.TristimlusType, _
                                             ByVal ThresholdMethod As ThresholdMethod, _
                                             ByVal ThresholdValue As Single) As Rectangle
        Return Nothing
    End Function

    ''' <summary>
    ''' CalcClipRange has four overloads, one for each pair of measurement type and tristimulus enum
    ''' type. The declared types of both the first and second arguments decide which one runs.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As MeasurementF, _
                                         ByVal TristimType As TristimType, _
                                         ByVal ThresholdMethod As ThresholdMethod, _
                                         ByVal ThresholdValue As Single) As Rectangle
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload differs from the one above only in the TristimType parameter. TristimType and
    ''' MeasurementBase.TristimlusType must be distinct types, or these two signatures would clash.
    ''' The argument's type decides which one runs.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As MeasurementF, ByVal TristimType As MeasurementBase.TristimlusType, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle
        Return Nothing
    End Function

    ''' <summary>
    ''' The Measurement overloads repeat the MeasurementF pair, so the measurement's declared type
    ''' is the first thing that narrows the choice.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As Measurement, ByVal TristimType As MeasurementBase.TristimlusType, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle
        Return Nothing
    End Function

    Public Shared Function CalcClipRange(ByVal Measurement As Measurement, ByVal TristimType As TristimType, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle
        Return Nothing
    End Function

#End Region

#Region " Rotate, Mirror, Flip, Transpose, CropImage  "

    ''' <summary>
    ''' Crop is a Sub with a ByRef Measurement, so its result reaches the caller only through that
    ''' variable. CropOut is the Function counterpart.
    ''' </summary>
    Public Shared Sub Crop(ByRef Measurement As MeasurementF, ByVal Rect As Rectangle)

    End Sub

    Public Shared Sub Crop(ByRef Measurement As Measurement, ByVal Rect As Rectangle)

    End Sub

    ''' <summary>
    ''' CropOut also takes Measurement ByRef while returning a value. After the call, the caller's
    ''' variable and the result may refer to different objects.
    ''' </summary>
    Public Shared Function CropOut(ByRef Measurement As MeasurementF, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function CropOut(ByRef Measurement As Measurement, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' CropToNonZeroPixels takes its Measurement ByVal and needs no Rect.
    ''' </summary>
    Public Shared Function CropToNonZeroPixels(ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function CropToNonZeroPixels(ByVal Measurement As Measurement) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' FindActiveDisplayArea returns a Rectangle, the type that Crop and CropOut take as Rect.
    ''' AdditionalCropping is a Size.
    ''' </summary>
    Public Shared Function FindActiveDisplayArea(ByRef Measurement As MeasurementF, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single, ByVal AdditionalCropping As Size) As Rectangle
        Return Nothing
    End Function

    Public Shared Function FindActiveDisplayArea(ByRef Measurement As Measurement, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single, ByVal AdditionalCropping As Size) As Rectangle
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload resolution uses the static type. A variable declared as MeasurementBase reaches
    ''' this overload and not the MeasurementF or Measurement forms.
    ''' </summary>
    Public Shared Function Rotate(ByRef Measurement As MeasurementBase, ByVal RotAngleDeg As Single) As MeasurementBase
        Return Nothing
    End Function

    ''' <summary>
    ''' Rotate(MeasurementF) has a two-argument and a three-argument overload. RemoveBorder has no
    ''' default, so a two-argument call always goes to this overload.
    ''' </summary>
    Public Shared Function Rotate(ByRef Measurement As MeasurementF, ByVal RotAngleDeg As Single) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Rotate(ByRef Measurement As MeasurementF, ByVal RotAngleDeg As Single, ByVal RemoveBorder As Boolean) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Rotate(ByRef Measurement As Measurement, ByVal RotAngleDeg As Single) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' RotateSpecial takes an ImageProcessUnSafe.RotateAngle instead of a Single angle, so a
    ''' numeric angle does not select it.
    ''' </summary>
    Public Shared Function RotateSpecial(ByRef Measurement As MeasurementF, ByVal RotAngle As ImageProcessUnSafe.RotateAngle) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function RotateSpecial(ByRef Measurement As Measurement, ByVal RotAngle As ImageProcessUnSafe.RotateAngle) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' Mirror shares its name with TransformationOperations.Mirror. They do not clash, because the
    ''' enum member is always written with its type name.
    ''' </summary>
    Public Shared Function Mirror(ByRef Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Mirror(ByRef Measurement As Measurement) As Measurement
        Return Nothing
    End Function

    Public Shared Function FlipVertical(ByRef Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function FlipVertical(ByRef Measurement As Measurement) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' Transpose is likewise a member name of TransformationOperations. The declared type of the
    ''' argument picks the MeasurementF or Measurement form.
    ''' </summary>
    Public Shared Function Transpose(ByRef Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Transpose(ByRef Measurement As Measurement) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Vector Dispersion Function "

    ''' <summary>
    ''' BlockSize and RegionSize are both Size, so passing them in the wrong order compiles.
    ''' </summary>
    Public Shared Function VectorDispersion(ByRef Measurement As MeasurementF, _
                                            ByVal TristimType As TristimType, _
                                            ByVal BlockSize As Size, _
                                            ByVal RegionSize As Size) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " ApplyScaleFactor Function "

    ''' <summary>
    ''' ScaleFactor is Single in both ApplyScaleFactor overloads.
    ''' </summary>
    Public Shared Function ApplyScaleFactor(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ScaleFactor As Single) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function ApplyScaleFactor(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ScaleFactor As Single) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Abs, Invert and Negate "

    ''' <summary>
    ''' Overloads are picked by the argument's compile-time type. A value typed as MeasurementBase
    ''' comes here, even if a Measurement or MeasurementF overload exists for its runtime type.
    ''' </summary>
    Public Shared Function Abs(ByVal Measurement As MeasurementBase, ByVal TristimType As TristimType) As MeasurementBase
        Return Nothing
    End Function

    Public Shared Function Abs(ByVal Measurement As MeasurementBase, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As MeasurementBase
        Return Nothing
    End Function

    ''' <summary>
    ''' Inside ImageProcess, an unqualified Abs call binds to these overloads, so a numeric absolute
    ''' value there must be written as Math.Abs. Abs has six overloads: MeasurementBase ByVal,
    ''' Measurement ByRef and MeasurementF ByRef, each with and without a Rect.
    ''' </summary>
    Public Shared Function Abs(ByRef Measurement As Measurement, ByVal TristimType As TristimType) As Measurement
        Return Nothing
    End Function

    Public Shared Function Abs(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Abs(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    Public Shared Function Abs(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Invert and Negate take the same parameters, and each requires a Rect; neither has an
    ''' overload without one.
    ''' </summary>
    Public Shared Function Invert(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    Public Shared Function Invert(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Negate(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

    Public Shared Function Negate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Mura, StDev and PolynomialLeastSquaresFit "

    ''' <summary>
    ''' Mura and PolynomialLeastSquaresFit have the same parameter layout: a ByRef MeasurementF, a
    ''' TristimType, an Integer degree, then BlockSize and StepSize. BlockSize and StepSize are both
    ''' Size, so their order is not checked.
    ''' </summary>
    Public Shared Function Mura(ByRef Measurement As MeasurementF, _
                                ByVal TristimType As TristimType, _
                                ByVal PolynomialDegree As Integer, _
                                ByVal BlockSize As Size, _
                                ByVal StepSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The method name LocalContrast is reused as a parameter in CalcLocalContrastNearEdge and in
    ''' three FindAllPixelDefects overloads, which hides this method inside them. Here the parameter
    ''' Mask hides the Shared Mask overloads.
    ''' </summary>
    Public Shared Function LocalContrast(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.LocalContrastMask, ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' MeasureLocalContrast takes its measurement ByVal and a Size detector.
    ''' </summary>
    Public Shared Function MeasureLocalContrast(ByVal m As MeasurementF, ByVal LCDetectorsize As Size) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This Sub takes every argument ByVal, so it cannot replace the caller's references. Any
    ''' result must be written into the objects that were passed. Its LocalContrast parameter hides
    ''' the LocalContrast method.
    ''' </summary>
    Public Shared Sub CalcLocalContrastNearEdge(ByVal LocalContrast As MeasurementF, ByVal m As MeasurementF, ByVal DetectorSize As Size)

    End Sub

    ''' <summary>
    ''' GetEdgeDetectorSize is Private. Its five Integer parameters come in the order Col, Row,
    ''' NbrCols, NbrRows, Edge, and the compiler cannot catch them transposed.
    ''' </summary>
    Private Shared Function GetEdgeDetectorSize(ByVal Col As Integer, ByVal Row As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal Edge As Integer, ByVal DetectorSize As Size) As Size
        Return Nothing
    End Function

    ''' <summary>
    ''' LocalStdDev has LocalRange's parameter list, including the required NormalizeToLocalAvg.
    ''' </summary>
    Public Shared Function LocalStdDev(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NormalizeToLocalAvg As Boolean) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Measurement and Reference are both ByRef. Passing the same variable for both makes them
    ''' aliases, so an assignment to either is seen through the other.
    ''' </summary>
    Public Shared Function MeasureDeviation(ByRef Measurement As MeasurementF, ByRef Reference As MeasurementF, ByVal TristimType As TristimType) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Degree here and PolynomialDegree in Mura are both Integer, in the same position.
    ''' </summary>
    Public Shared Function PolynomialLeastSquaresFit(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Degree As Integer, ByVal BlockSize As Size, ByVal StepSize As Size) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Zoom "

    ''' <summary>
    ''' Linear is 0, so it is the value an unassigned InterpolationMethod holds.
    ''' </summary>
    Public Enum InterpolationMethod As Integer
        Linear = 0
        CubicSpline = 1
        Bezier = 2
    End Enum

#Region " MeasurementF Zoom function"

    ''' <summary>
    ''' The parameter InterpolationMethod has the same name as the enum type declared above. The
    ''' overload with the matching measurement type is chosen by the first argument.
    ''' </summary>
    Public Shared Function Zoom(ByRef Measurement As MeasurementF, _
                                ByVal TristimType As TristimType, _
                                ByVal InterpolationMethod As InterpolationMethod, _
                                ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Measurement Zoom function "

    Public Shared Function Zoom(ByRef Measurement As Measurement, _
                                ByVal TristimType As TristimType, _
                                ByVal InterpolationMethod As InterpolationMethod, _
                                ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Interpolate Method for measurement "

    ''' <summary>
    ''' Interpolate has six overloads. The third argument, a Size, a Single or a SizeF, picks among
    ''' them. An Integer literal such as 2 widens to Single but has no conversion to Size or SizeF,
    ''' so Interpolate(m, t, 2, method) selects a Single ResolutionFactor form.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal NewSize As Size, ByVal InterpolationMethod As InterpolationMethod) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Interpolate Method for MeasurementF "

    Public Shared Function Interpolate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal NewSize As Size, ByVal InterpolationMethod As InterpolationMethod) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " MeasurementF Interpolate function "

    ''' <summary>
    ''' A ResolutionFactor given as Single applies one value to both axes. The SizeF forms below
    ''' take separate width and height factors.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ResolutionFactor As Single, ByVal InterpolationMethod As InterpolationMethod) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Measurement Interpolate Method"

    Public Shared Function Interpolate(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ResolutionFactor As Single, ByVal InterpolationMethod As InterpolationMethod) As Measurement
        Return Nothing
    End Function

#End Region

#Region " MeasurementF Interpolate Function "

    ''' <summary>
    ''' System.Drawing has an implicit Size-to-SizeF conversion, but a Size argument still binds to
    ''' the NewSize overloads, which match it exactly.
    ''' </summary>
    Public Shared Function Interpolate(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ResolutionFactor As SizeF, ByVal InterpolationMethod As InterpolationMethod) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Measurement Interpolate Method "

    Public Shared Function Interpolate(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ResolutionFactor As SizeF, ByVal InterpolationMethod As InterpolationMethod) As Measurement
        Return Nothing
    End Function

#End Region

#End Region

#Region " PadWithZeros  "

#Region " Measurement "

    ''' <summary>
    ''' PadWithZeros takes its margins as Left, Top, Right, Bottom. That order differs from
    ''' DilateNonZeroPixels and ExtrapolateMeasurement, which take left, right, top, bottom. Four
    ''' pixels at the top is (m, 0, 4, 0, 0) here.
    ''' </summary>
    Public Shared Function PadWithZeros(ByVal m As Measurement, ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer) As Measurement
        Return Nothing
    End Function

#End Region

#Region " MeasurementF "

    ''' <summary>
    ''' The MeasurementF overload keeps the same margin order and takes its measurement ByVal.
    ''' </summary>
    Public Shared Function PadWithZeros(ByVal m As MeasurementF, ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer) As MeasurementF
        Return Nothing
    End Function

#End Region

#End Region

#Region " --- Convolution Emulators --- "

#Region " ListConvolve "

    ''' <summary>
    ''' ListConvolve takes the kernel first and the measurement second, the reverse of Convolve.
    ''' Both are Single(,) and MeasurementF, so the types do not convert either way and a swapped
    ''' call fails to compile.
    ''' </summary>
    Public Shared Function ListConvolve(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' ListConvolveWithExtend keeps ListConvolve's argument order, kernel first.
    ''' </summary>
    Public Shared Function ListConvolveWithExtend(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " FitMeasurement "

    ''' <summary>
    ''' NumSamples defaults to 200 and NonZeroOnly to False. Because these defaults are baked into
    ''' callers at compile time, changing them has no effect until callers are rebuilt.
    ''' </summary>
    Public Shared Function FitMeasurement(ByVal Measurement As MeasurementF, ByVal Degree As Integer, Optional ByVal NumSamples As Integer = 200, Optional ByVal NonZeroOnly As Boolean = False) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The Single(,) overload of FitMeasurement carries the same Optional defaults as the
    ''' MeasurementF one. The declared type of the first argument picks between them.
    ''' </summary>
    Public Shared Function FitMeasurement(ByVal ImgArr As Single(,), ByVal Degree As Integer, Optional ByVal NumSamples As Integer = 200, Optional ByVal NonZeroOnly As Boolean = False) As Single(,)
        Return Nothing
    End Function

#End Region

#Region " Extrapolate "

#Region " ExtrapolateMeasurement "

    ''' <summary>
    ''' NumSamples and MaxPixelsToExtrapolate both default to 0. Here 0 is the only way to mean
    ''' "omitted", so an explicit 0 has the same effect as leaving either one out.
    ''' </summary>
    Public Shared Function ExtrapolateMeasurement(ByVal Measurement As MeasurementF, ByVal Degree As Integer, ByVal nl As Integer, ByVal nr As Integer, ByVal nt As Integer, ByVal nb As Integer, Optional ByVal NumSamples As Integer = 0, Optional ByVal MaxPixelsToExtrapolate As Integer = 0) As MeasurementF
        Return Nothing
    End Function

#End Region

#End Region

#Region " Convolve "

    ''' <summary>
    ''' ExtrapolationDegree defaults to 6. Like every Optional default, this value is fixed into
    ''' each caller when that caller is compiled.
    ''' </summary>
    Public Shared Function Convolve(ByVal Measurement As MeasurementF, ByVal Kernel As Single(,), ByVal ConvolutionMethod As ConvolutionTypeEnum, Optional ByVal ExtrapolationDegree As Integer = 6) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " ListConvolveWithExtrapolate "

    ''' <summary>
    ''' Degree is required here, while Convolve's ExtrapolationDegree is Optional. The kernel again
    ''' comes first.
    ''' </summary>
    Public Shared Function ListConvolveWithExtrapolate(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF, ByVal Degree As Integer) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " AdjustMeasurement "

    ''' <summary>
    ''' AdjustMeasurement also takes the kernel before the measurement.
    ''' </summary>
    Public Shared Function AdjustMeasurement(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

#End Region

#End Region

#Region " Illuminance Functions "

    ''' <summary>
    ''' CreateIlluminanceMeasurement takes a MeasurementBase ByVal and declares a Measurement
    ''' result. resolutionX comes before resolutionY, and both are Integer.
    ''' </summary>
    Public Shared Function CreateIlluminanceMeasurement(ByVal m As MeasurementBase, ByVal newDistance As Single, ByVal resolutionX As Integer, ByVal resolutionY As Integer) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' GType is a GoniometerType, and the result is declared Measurement whatever kind of
    ''' MeasurementBase is passed in.
    ''' </summary>
    Public Shared Function CreateIntensityMeasurement(ByVal m As MeasurementBase, ByVal GType As GoniometerType) As Measurement
        Return Nothing
    End Function

#Region "Projection Functions"

    ''' <summary>
    ''' applyDUTOffset is a required Boolean; there is no default.
    ''' </summary>
    Public Shared Function CreateProjectionMeasurement(ByVal m As MeasurementBase, ByVal newDUTDistance As Single, ByVal applyDUTOffset As Boolean) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Road Illumination Measurement (Object Illumination, Vertical Targets, Road Illumination) "

    ''' <summary>
    ''' These values are explicit and negative. An uninitialised variable of this type holds 0,
    ''' which is not a member. Test against the named members rather than relying on a default.
    ''' </summary>
    Public Enum RoadIlluminationType As Integer
        Object_Illumination = -999
        Vertical_Targets = -998
        Road_Illumination = -997
    End Enum

    ''' <summary>
    ''' RoadIlluminationType is a nested enum, so code outside this class refers to it as
    ''' ImageProcess.RoadIlluminationType.
    ''' </summary>
    Public Shared Function CreateRoadIlluminationMeasurement(ByVal m As Measurement, _
                                                             ByVal x1 As Double, _
                                                             ByVal x2 As Double, _
                                                             ByVal h1 As Double, _
                                                             ByVal h2 As Double, _
                                                             ByVal xleft As Double, _
                                                             ByVal xright As Double, _
                                                             ByVal MaxDistance As Double, _
                                                             ByVal Resolution As Size, _
                                                             ByVal IlluminationType As RoadIlluminationType) As Measurement
        Return Nothing
    End Function

#End Region

#Region " Luminous Intensity Functions "

    ''' <summary>
    ''' GetLuminousIntensity is Private and returns a CIEColor for a Vector direction. DetectorSize
    ''' is a Single here, not a Size.
    ''' </summary>
    Private Shared Function GetLuminousIntensity(ByVal m As Measurement, ByVal v As Vector, ByVal DetectorSize As Single) As CIEColor
        Return Nothing
    End Function

    Private Shared Function CalculateTotalLuminousFluxFromIntensity(ByVal m As MeasurementBase) As Single
        Return 0
    End Function

    Private Shared Function CalculateTotalLuminousFluxFromIlluminance(ByVal m As MeasurementBase) As Single
        Return 0
    End Function

    ''' <summary>
    ''' CalculateTotalLuminousFlux is the public member of this group. The two flux helpers above
    ''' take the same MeasurementBase parameter but are Private, so callers outside ImageProcess
    ''' reach this one.
    ''' </summary>
    Public Shared Function CalculateTotalLuminousFlux(ByVal m As MeasurementBase) As Single
        Return 0
    End Function

#End Region

#End Region

    ''' <summary>
    ''' MakeBinary takes its measurement ByVal. The declared type picks the Measurement or
    ''' MeasurementF overload.
    ''' </summary>
    Public Shared Function MakeBinary(ByVal m As Measurement) As Measurement
        Return Nothing
    End Function

    Public Shared Function MakeBinary(ByVal m As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' RemoveNegatives has three overloads. A one-argument call with a MeasurementF goes to the
    ''' last one; adding a TristimlusType selects this one.
    ''' </summary>
    Public Shared Function RemoveNegatives(ByVal m As MeasurementF, ByVal TrisType As MeasurementBase.TristimlusType) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function RemoveNegatives(ByVal m As Measurement) As Measurement
        Return Nothing
    End Function

    Public Shared Function RemoveNegatives(ByVal m As MeasurementF) As MeasurementF
        Return Nothing
    End Function

#Region " ConnectPixels "

    ''' <summary>
    ''' ConnectPixels has four overloads, over Short(,), Single(,), Measurement and MeasurementF.
    ''' Each returns the same type it is given.
    ''' </summary>
    Public Shared Function ConnectPixels(ByVal ImgArr As Short(,), ByVal BlockSize As Size) As Short(,)
        Return Nothing
    End Function

    Public Shared Function ConnectPixels(ByVal ImgArr As Single(,), ByVal BlockSize As Size) As Single(,)
        Return Nothing
    End Function

    Public Shared Function ConnectPixels(ByVal m As Measurement, ByVal BlockSize As Size) As Measurement
        Return Nothing
    End Function

    Public Shared Function ConnectPixels(ByVal m As MeasurementF, ByVal BlockSize As Size) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " FillMissingInteriorPixels "

#Region " FillMissingInteriorPixels Function (MeasurementF) "

    ''' <summary>
    ''' ReplacementValue is Single for the MeasurementF, Measurement and Single(,) overloads of
    ''' FillMissingInteriorPixels, and Short for the Short(,) overload.
    ''' </summary>
    Public Shared Function FillMissingInteriorPixels(ByVal m As MeasurementF, ByVal ReplacementValue As Single, ByVal Rect As Rectangle) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " FillMissingInteriorPixels Function (Measurement) "

    ''' <summary>
    ''' The Measurement overload takes a Single ReplacementValue even though the Short(,) array
    ''' overload takes a Short.
    ''' </summary>
    Public Shared Function FillMissingInteriorPixels(ByVal m As Measurement, ByVal ReplacementValue As Single, ByVal Rect As Rectangle) As Measurement
        Return Nothing
    End Function

#End Region

#Region " FillMissingInteriorPixels Function (Single Array) "

    Public Shared Function FillMissingInteriorPixels(ByVal ImgArr As Single(,), ByVal ReplacementValue As Single, ByVal Rect As Rectangle) As Single(,)
        Return Nothing
    End Function

#End Region

#Region " FillMissingInteriorPixels Function (Short Array) "

    ''' <summary>
    ''' A Single value such as 1.5 passed here must be narrowed to Short. Rounding half to even
    ''' gives 2, and 2.5 also gives 2.
    ''' </summary>
    Public Shared Function FillMissingInteriorPixels(ByVal ImgArr As Short(,), ByVal ReplacementValue As Short, ByVal Rect As Rectangle) As Short(,)
        Return Nothing
    End Function

#End Region

#End Region

#Region " GetBoundingBox "

    ''' <summary>
    ''' GetBoundingBox returns a Rectangle structure for either measurement type or either array
    ''' type. The returned value is a copy.
    ''' </summary>
    Public Shared Function GetBoundingBox(ByVal m As MeasurementF) As Rectangle
        Return Nothing
    End Function

    Public Shared Function GetBoundingBox(ByVal m As Measurement) As Rectangle
        Return Nothing
    End Function

    Public Shared Function GetBoundingBox(ByVal ImgArr As Single(,)) As Rectangle
        Return Nothing
    End Function

    Public Shared Function GetBoundingBox(ByVal ImgArr As Short(,)) As Rectangle
        Return Nothing
    End Function

#End Region

#Region " Operate On Two Images "

    ''' <summary>
    ''' MergeAbsMax takes both measurements ByVal, so neither caller reference can be replaced.
    ''' </summary>
    Public Shared Function MergeAbsMax(ByVal m1 As MeasurementF, ByVal m2 As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Magnitude shares its name with DirectionType.Magnitude. They do not clash, because the enum
    ''' member is qualified.
    ''' </summary>
    Public Shared Function Magnitude(ByVal x As MeasurementF, ByVal y As MeasurementF) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " ExtractTristimulus functions "

    ''' <summary>
    ''' ExtractTristimulus takes a MeasurementBase.TristimlusType rather than a TristimType.
    ''' </summary>
    Public Shared Function ExtractTristimulus(ByVal m As Measurement, ByVal TristimulusType As MeasurementBase.TristimlusType) As Measurement
        Return Nothing
    End Function

    Public Shared Function ExtractTristimulus(ByVal m As MeasurementF, ByVal TristimulusType As MeasurementBase.TristimlusType) As MeasurementF
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' MakePhotopic is overloaded by measurement type and takes its argument ByVal.
    ''' </summary>
    Public Shared Function MakePhotopic(ByVal m As Measurement) As Measurement
        Return Nothing
    End Function

    Public Shared Function MakePhotopic(ByVal m As MeasurementF) As MeasurementF
        Return Nothing
    End Function

#Region " Find All Pixel Defects "

    ''' <summary>
    ''' FindAllPixelDefects has four overloads. This one ends with DarkColor and BrightColor, which
    ''' are Color structures copied in, and returns a List(Of ROIDotDefect). The nine-argument form
    ''' below returns a MeasurementF instead.
    ''' </summary>
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal ThresholdInterior As Single, ByVal ThresholdEdge As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal IgnoreDefectsNearEdge As Boolean, ByVal CornerMargin As Integer, ByVal DarkColor As Color, ByVal BrightColor As Color) As List(Of ROIDotDefect)
        Return Nothing
    End Function

    ''' <summary>
    ''' Leaving off the two Color arguments selects this overload. The overload at the end of this
    ''' group adds a ByRef LocalContrast.
    ''' </summary>
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal ThresholdInterior As Single, ByVal ThresholdEdge As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal IgnoreDefectsNearEdge As Boolean, ByVal CornerMargin As Integer) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' CalcLocalStdDevFast takes its measurement ByVal. FromMean has no default.
    ''' </summary>
    Public Shared Function CalcLocalStdDevFast(ByVal Measurement As MeasurementF, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal FromMean As Boolean) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload has no TristimType and takes four Single thresholds in the order DarkInterior,
    ''' DarkEdge, BrightInterior, BrightEdge. They can be swapped without a compile error.
    ''' </summary>
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, _
                                               ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                               ByVal DarkThresholdInterior As Single, ByVal DarkThresholdEdge As Single, _
                                               ByVal BrightThresholdInterior As Single, ByVal BrightThresholdEdge As Single, _
                                               ByVal DetectorSize As Size, ByVal Rect As Rectangle, _
                                               ByVal IgnoreDefectsNearEdge As Boolean, ByVal CornerMargin As Integer, ByRef LocalContrast As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' FindAllPixelDefectsFast takes Measurement ByVal, unlike the ByRef FindAllPixelDefects forms.
    ''' UseParallel and BuildLocalContrastImage are required Booleans, and LocalContrast is still
    ''' ByRef.
    ''' </summary>
    Public Shared Function FindAllPixelDefectsFast(ByVal Measurement As Measurement, _
                                                   ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                                   ByVal DarkThresholdInterior As Single, ByVal DarkThresholdEdge As Single, _
                                                   ByVal BrightThresholdInterior As Single, ByVal BrightThresholdEdge As Single, _
                                                   ByVal DetectorSize As Size, ByVal Rect As Rectangle, _
                                                   ByVal IgnoreDefectsNearEdge As Boolean, ByVal CornerMargin As Integer, _
                                                   ByVal UseParallel As Boolean, ByVal BuildLocalContrastImage As Boolean, _
                                                   ByRef LocalContrast As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload matches the nine-argument MeasurementF form plus a trailing ByRef
    ''' LocalContrast.
    ''' </summary>
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal ThresholdInterior As Single, ByVal ThresholdEdge As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal IgnoreDefectsNearEdge As Boolean, ByVal CornerMargin As Integer, ByRef LocalContrast As MeasurementF) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " FindEdgePixelDefects "

#Region " Find Edge Pixel Defects ROIDotDefectList"

    ''' <summary>
    ''' FindEdgePixelDefects has three overloads: one returns a List(Of ROIDotDefect), one builds a
    ''' Single(,) from a Short(,), and one is a Sub that writes into two caller arrays. Threshold
    ''' hides the Shared Threshold methods in the first two.
    ''' </summary>
    Public Shared Function FindEdgePixelDefects(ByVal Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal Threshold As Single, ByVal DetectorSize As Size, ByVal CornerMargin As Integer, ByVal Rect As Rectangle) As List(Of ROIDotDefect)
        Return Nothing
    End Function

#End Region

#Region " Find Edge Pixel Defects Short Array"

    ''' <summary>
    ''' Here the input is Short(,) and the result is Single(,), so the returned array's element type
    ''' differs from the input's.
    ''' </summary>
    Public Shared Function FindEdgePixelDefects(ByVal ImgArr As Short(,), ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal Threshold As Single, ByVal DetectorSize As Size, ByVal CornerMargin As Integer, ByVal Rect As Rectangle) As Single(,)
        Return Nothing
    End Function

#End Region

#Region " Find Edge Pixel Defects "

    ''' <summary>
    ''' The two result arrays are passed ByVal. The callee cannot replace them, but every element it
    ''' writes is seen by the caller, because arrays are reference types.
    ''' </summary>
    Public Shared Sub FindEdgePixelDefects(ByVal ImgArr As Short(,), ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, ByVal DetectorSize As Size, ByVal CornerMargin As Integer, ByVal Rect As Rectangle, ByVal PixelDefectsArr As Single(,), ByVal LocalContrastArr As Single(,))

    End Sub

    ''' <summary>
    ''' ScanLineForPixelDefects is Private and takes a one-dimensional Short line. DetectorSize is
    ''' an Integer here, where the public callers take a Size.
    ''' </summary>
    Private Shared Function ScanLineForPixelDefects(ByVal Line As Short(), ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal Threshold As Single, ByVal DetectorSize As Integer, ByVal CornerMargin As Integer) As List(Of PointF)
        Return Nothing
    End Function

    ''' <summary>
    ''' PixelDefectsArr and LocalContrastArr share their elements with the caller, so writes into
    ''' them outlive this call even though they are ByVal.
    ''' </summary>
    Private Shared Sub ScanLineForPixelDefects(ByVal Line As Short(), ByVal BeginPt As Point, ByVal EndPt As Point, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, ByVal DetectorSize As Integer, ByVal PixelDefectsArr As Single(,), ByVal LocalContrastArr As Single(,))

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Both BuildQuantityMeasurement overloads declare a MeasurementF result, including the one
    ''' that takes a Measurement.
    ''' </summary>
    Public Shared Function BuildQuantityMeasurement(ByVal Measurement As MeasurementF, ByVal Quantity As QuantityEnum) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function BuildQuantityMeasurement(ByVal Measurement As Measurement, ByVal Quantity As QuantityEnum) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Normalize takes its measurement ByVal, and the result type follows the argument type.
    ''' </summary>
    Public Shared Function Normalize(ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Normalize(ByVal Measurement As Measurement) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' Logarithm has a one-argument and a two-argument form for each measurement type. Base is a
    ''' Double.
    ''' </summary>
    Public Shared Function Logarithm(ByVal Measurement As MeasurementF, ByVal Base As Double) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Logarithm(ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function Logarithm(ByVal Measurement As Measurement, ByVal Base As Double) As Measurement
        Return Nothing
    End Function

    Public Shared Function Logarithm(ByVal Measurement As Measurement) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' The ByVal Measurement parameter and the class's Measurement type share a name. Inside this
    ''' method the name refers to the parameter.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As Measurement, ByVal MaskMeasurement As Measurement, Optional ByVal Inverse As Boolean = False) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' The MeasurementF form pairs with a MeasurementF mask. A mask of the other measurement type
    ''' does not match this overload.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As MeasurementF, ByVal MaskMeasurement As MeasurementF, Optional ByVal Inverse As Boolean = False) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' The array form for Measurement takes a Short(,) mask, and the one for MeasurementF takes a
    ''' Single(,). The mask array's element type must match the overload.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As Measurement, ByVal MaskArr As Short(,), Optional ByVal Inverse As Boolean = False) As Measurement
        Return Nothing
    End Function

    Public Shared Function Mask(ByVal Measurement As MeasurementF, ByVal MaskArr As Single(,), Optional ByVal Inverse As Boolean = False) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' Only this overload and the MeasurementF one take a RectangularMaskEnum. The Boolean Inverse
    ''' form is for mask images and arrays.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As Measurement, ByVal Rect As Rectangle, ByVal MaskType As RectangularMaskEnum) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' The MeasurementF rectangle form takes the same Rect and RectangularMaskEnum pair as the
    ''' Measurement one.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As MeasurementF, ByVal Rect As Rectangle, ByVal MaskType As RectangularMaskEnum) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' This enum is separate from ThresholdRegion, even though the member names line up. A value of
    ''' one type needs an explicit cast to be used as the other.
    ''' </summary>
    Public Enum RectangularMaskEnum As Integer
        InsideRectangle = 0
        OutsideRectangle = 1
    End Enum

#Region " FindColorMuraBlobs Function "

    ''' <summary>
    ''' The parameter named Rectangle hides the System.Drawing type inside this method. Use the
    ''' fully qualified name there to reach the type.
    ''' </summary>
    Public Shared Function FindColorMuraBlobs(ByVal Measurement As MeasurementF, ByVal Rectangle As Rectangle, ByVal MinBlobSize As Integer, ByVal LuminanceThreshold As Single, ByVal ReferenceColorSpace As CIEColorSpace, ByVal ColorPoints As CIEColor(), ByVal ReferenceMethod As ReferenceEnum, ByRef Reference As CIEColor, ByVal ColorSpace As ColorMuraSpace, ByVal ColorDifferenceThreshold As Single(), ByRef BlobColorEnumList As List(Of BlobColorEnum), ByRef BlobList As List(Of DefectBase), ByVal ColorScaleFactor As Single, ByVal LowerBlobPercentile As Single, ByVal UpperBlobPercentile As Single) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Make Blob Measurement "

    ''' <summary>
    ''' BlobUnit is Optional and ByRef. When a caller omits it, any value this method writes goes to
    ''' a hidden temporary and is lost. Pass a variable to read the result back.
    ''' </summary>
    Public Shared Function MakeBlobMeasurement(ByVal DefectList As List(Of DefectBase), ByVal m As MeasurementBase, Optional ByRef BlobUnit As BlobUnitEnum = BlobUnitEnum.None) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' BlobUnit behaves as in the single-list overload: if it is omitted, writes to it never reach
    ''' the caller.
    ''' </summary>
    Public Shared Function MakeBlobMeasurement(ByVal DefectList1 As List(Of DefectBase), ByVal DefectList2 As List(Of DefectBase), ByVal m As MeasurementBase, Optional ByRef BlobUnit As BlobUnitEnum = BlobUnitEnum.None) As MeasurementF
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' The values run 0 to 7, and None (0) is the default of an unassigned variable.
    ''' </summary>
    Public Enum BlobColorEnum As Integer
        None = 0
        Red = 1
        Green = 2
        Blue = 3
        Cyan = 4
        Magenta = 5
        Yellow = 6
        White = 7
    End Enum

    ''' <summary>
    ''' Center is 0 and is the default for an unassigned ReferenceEnum.
    ''' </summary>
    Public Enum ReferenceEnum As Integer
        Center = 0
        Average = 1
        UserDefined = 2
        RegionOfInterest = 3
    End Enum

    ''' <summary>
    ''' The numbering starts at 1, so the default value 0 is not a member. A field of this type that
    ''' is never assigned holds a value that matches none of the names.
    ''' </summary>
    Public Enum CIEColorSpace As Integer
        CIE1931xy = 1
        CIE1976uv = 2
    End Enum

    ''' <summary>
    ''' Values 3 and 4 are unused, and 0 is not a member. Casting from an integer outside {1, 2, 5}
    ''' gives a value that none of these names covers.
    ''' </summary>
    Public Enum ColorMuraSpace As Integer
        CIE1931xy = 1
        CIE1976uv = 2
        CIE1976Lab = 5
    End Enum

    ''' <summary>
    ''' None is -1, not 0. A new BlobUnitEnum variable therefore starts as BlobNumber, and "not set"
    ''' has to be written explicitly as None.
    ''' </summary>
    Public Enum BlobUnitEnum As Integer
        None = -1
        BlobNumber = 0
        Value = 1
        Contrast = 2
        LocalContrast = 3
        Semu = 4
    End Enum

    ''' <summary>
    ''' Dark is 0 and is the default for an unassigned BlobType.
    ''' </summary>
    Public Enum BlobType As Integer
        Dark = 0
        Bright = 1
        Both = 2
    End Enum

    ''' <summary>
    ''' BlockDefectType's Both is 2, as BlobType.Both is, but the two are separate enums, so one
    ''' needs an explicit cast to be used as the other. Horizontal is 0 and is the default of an
    ''' unassigned value.
    ''' </summary>
    Public Enum BlockDefectType As Integer
        Horizontal = 0
        Vertical = 1
        Both = 2
    End Enum

    ''' <summary>
    ''' PadWithZeros is 0 and is the default for an unassigned ConvolutionTypeEnum.
    ''' </summary>
    Public Enum ConvolutionTypeEnum As Integer
        PadWithZeros = 0
        Extend = 1
        Extrapolate = 2
    End Enum

    ''' <summary>
    ''' DirectionType runs from 0 to 4, and Horizontal (0) is the default of an unassigned variable.
    ''' </summary>
    Public Enum DirectionType As Integer
        Horizontal = 0
        Vertical = 1
        Magnitude = 2
        Sum = 3
        Average = 4
    End Enum

    ''' <summary>
    ''' Dark is 0 and is the default for an unassigned LineDefectMode.
    ''' </summary>
    Public Enum LineDefectMode As Integer
        Dark = 0
        Bright = 1
        Both = 2
        Gradient = 3
        Difference = 4
    End Enum

    ''' <summary>
    ''' LineDefectType is the type of FindLineDefects' LineType parameter. Row is 0 and is the
    ''' default of an unassigned value.
    ''' </summary>
    Public Enum LineDefectType As Integer
        Row = 0
        Column = 1
        Both = 2
    End Enum

    ''' <summary>
    ''' Mirror is 0 and is the default for an unassigned TransformationOperations value.
    ''' </summary>
    Public Enum TransformationOperations As Integer
        Mirror = 0
        Flip_Vertical = 1
        Transpose = 2
        Rotate_Clockwise_90 = 3
        Rotate_CounterClockwise_90 = 4
        Rotate_180 = 5
    End Enum

    ''' <summary>
    ''' StdDev is 0 and is the default for an unassigned VariationType.
    ''' </summary>
    Public Enum VariationType As Integer
        StdDev = 0
        Range = 1
        Modulation = 2
    End Enum

    ''' <summary>
    ''' MakeSyntheticMeasurement has two overloads, told apart by the fourth argument: a Single
    ''' DetectorSizeMM or a RegionOfInterest. ROIArray is a ByRef array, so the caller's variable
    ''' can be given a new array.
    ''' </summary>
    Public Shared Function MakeSyntheticMeasurement(ByVal m As MeasurementBase, ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal DetectorSizeMM As Single, ByVal POIOffsetMM As Single, ByRef ROIArray As RegionOfInterest()) As MeasurementF
        Return Nothing
    End Function

    Public Shared Function MakeSyntheticMeasurement(ByVal m As MeasurementBase, ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal VirtualDetector As RegionOfInterest, ByVal POIOffsetMM As Single, ByRef ROIArray As RegionOfInterest()) As MeasurementF
        Return Nothing
    End Function

    ''' <summary>
    ''' MakeSyntheticImgArr takes its detector size and offset as Integer pixel counts.
    ''' MakeSyntheticMeasurement takes Single values instead.
    ''' </summary>
    Public Shared Function MakeSyntheticImgArr(ByVal ImgArr As Single(,), ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal DetectorSizePixels As Integer, ByVal POIOffsetPixels As Integer) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' FindCircle takes nine parameters and ends with two ByRef MeasurementF outputs. DilatePixels
    ''' is an Integer, while the angle and threshold parameters are Single.
    ''' </summary>
    Public Shared Function FindCircle(ByVal m As MeasurementF, _
                                      ByVal DiameterMM As Single, _
                                      ByVal LocalContrastDetectorSize As Size, _
                                      ByVal DilatePixels As Integer, _
                                      ByVal LocalContrastThreshold As Single, _
                                      ByVal AngleResDeg As Single, _
                                      ByVal HoughSpaceThreshold As Single, _
                                      ByRef g As MeasurementF, _
                                      ByRef h As MeasurementF) As ROICircle
        Return Nothing
    End Function

    ''' <summary>
    ''' HoughCircleTransform shares FindCircle's Single DiameterMM parameter and takes AngleStepDeg
    ''' as Single.
    ''' </summary>
    Public Shared Function HoughCircleTransform(ByVal EdgePixels As MeasurementF, ByVal DiameterMM As Single, ByVal AngleStepDeg As Single) As MeasurementF
        Return Nothing
    End Function

#Region "------------------HOUGH LINE TRANSFORM--------------------------"

    ''' <summary>
    ''' PixelList is a ByRef two-dimensional array whose elements are List(Of Point), so the callee
    ''' can give the caller a new array. tmin, tmax, tstep and rstep are all Double.
    ''' </summary>
    Public Shared Function HoughLineTransform(ByVal Pixels As MeasurementF, ByVal tmin As Double, ByVal tmax As Double, ByVal tstep As Double, ByVal rstep As Double, ByRef PixelList As List(Of Point)(,)) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Parallel Processing "

    ''' <summary>
    ''' Execute takes its ImageProcessBase argument ByVal; the three-argument overload below takes
    ''' three of them.
    ''' </summary>
    Public Shared Sub Execute(ByVal IP As ImageProcessBase)

    End Sub

    ''' <summary>
    ''' The three arguments can be of different ImageProcessBase subtypes. Their order follows the
    ''' X, Y, Z naming of the parameters.
    ''' </summary>
    Public Shared Sub Execute(ByVal IPX As ImageProcessBase, ByVal IPY As ImageProcessBase, ByVal IPZ As ImageProcessBase)

    End Sub

#End Region

    ''' <summary>
    ''' This overload and the Short one below differ only in element type. The array's declared type
    ''' picks between them.
    ''' </summary>
    Public Shared Function GetHistogramAndQuartiles(ByVal ushortArr As UShort(,), ByRef Q1 As UShort, ByRef Q2 As UShort, ByRef Q3 As UShort) As Integer()
        Return Nothing
    End Function

    ''' <summary>
    ''' The Short overload returns quartiles as Short. InterquartileMean takes UShort Q1 and Q3, so
    ''' a negative Short quartile cannot be passed to it. CUShort of -5 raises an OverflowException
    ''' when overflow checks are on.
    ''' </summary>
    Public Shared Function GetHistogramAndQuartiles(ByVal shortArr As Short(,), ByRef Q1 As Short, ByRef Q2 As Short, ByRef Q3 As Short) As Integer()
        Return Nothing
    End Function

    ''' <summary>
    ''' GetQuartilesRefList is ByRef, so the callee may substitute a new list object as well as add
    ''' to the caller's list.
    ''' </summary>
    Public Shared Sub GetQuartiles(ByVal ushortArr As UShort(,), ByVal p As Point, ByVal radius As Single, ByRef Q1 As UShort, ByRef Q2 As UShort, ByRef Q3 As UShort, ByRef GetQuartilesRefList As List(Of Tuple(Of Integer, Integer, Integer)))

    End Sub

    ''' <summary>
    ''' InterquartileMean takes a histogram as an Integer array plus Q1 and Q3 as UShort; Q2 is not
    ''' part of its signature.
    ''' </summary>
    Public Shared Function InterquartileMean(ByVal histogram As Integer(), ByVal Q1 As UShort, ByVal Q3 As UShort) As Double
        Return 0
    End Function

    ''' <summary>
    ''' GetFractionalMedian takes a Short(,) array but returns a Double, so the result can hold a
    ''' non-integer value.
    ''' </summary>
    Public Shared Function GetFractionalMedian(ByVal shortArr As Short(,)) As Double
        Return 0
    End Function

End Class
