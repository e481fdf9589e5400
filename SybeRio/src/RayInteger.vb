''' <summary>
''' A ray in whole numbers, as Ray.createIntegers makes it for the integer ray-file formats: six
''' Int32 values for position and direction, then a 16-bit flux.
''' </summary>
Public Structure RayInteger
    Public XPos As Integer
    Public YPos As Integer
    Public ZPos As Integer
    Public XDir As Integer
    Public YDir As Integer
    Public ZDir As Integer
    Public Flux As Short
End Structure
