Imports SybeRio

''' <summary>
''' The images a measurement was made from, one per filter taken, with the information recorded
''' with them; the multi-point calibration corrects them one by one.
''' </summary>
Partial Public Class PMMeasurement

    Private ReadOnly mImageStack As New List(Of PMImageF)

    Public ReadOnly Property Information As New MeasurementInformation

    ''' <summary>
    ''' The binning across and down.
    ''' </summary>
    Public ReadOnly Property Binning As Point
        Get
            Return New Point(BinLevelCol, BinLevelRow)
        End Get
    End Property

    Public ReadOnly Property NbrImages As Integer
        Get
            Return mImageStack.Count
        End Get
    End Property

    Public Function GetImage(ByVal Index As Integer) As PMImageF
        Return mImageStack(Index)
    End Function

    ''' <summary>
    ''' The image at Index of the measurement's images.
    ''' </summary>
    Public Property Image(ByVal Index As Integer) As PMImageF
        Get
            Return mImageStack(Index)
        End Get
        Set(ByVal value As PMImageF)
            mImageStack(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the images the measurement is made from (in filter order) and the exposure of the
    ''' first.
    ''' </summary>
    Friend Sub KeepImages(ByVal Images As IEnumerable(Of RiImageF))
        mImageStack.Clear()
        For Each taken As RiImageF In Images
            If taken IsNot Nothing Then mImageStack.Add(New PMImageF(taken))
        Next
        If mImageStack.Count > 0 Then Information.ExposureTime = mImageStack(0).Exposure
    End Sub

End Class

''' <summary>
''' An image of a PMMeasurement; arithmetic with another image works pixel by pixel.
''' </summary>
Public Class PMImageF
    Inherits RiImageF

    ''' <summary>
    ''' A copy of the image's pixels and settings.
    ''' </summary>
    Public Sub New(ByVal Image As RiImageF)
        MyBase.New(CType(Image.GetImageArray.Clone, Single(,)))
        FilterPosition = Image.FilterPosition
        FilterPositionND = Image.FilterPositionND
        Exposure = Image.Exposure
    End Sub

    Public Shared Operator -(ByVal Image1 As PMImageF, ByVal Image2 As RiImageF) As PMImageF
        Return New PMImageF(CType(Image1, RiImageF) - Image2)
    End Operator

    Public Shared Operator +(ByVal Image1 As PMImageF, ByVal Image2 As RiImageF) As PMImageF
        Return New PMImageF(CType(Image1, RiImageF) + Image2)
    End Operator

    Public Shared Operator /(ByVal Image1 As PMImageF, ByVal Image2 As RiImageF) As PMImageF
        Return New PMImageF(CType(Image1, RiImageF) / Image2)
    End Operator

End Class

Partial Public Class MeasurementSetup

    ''' <summary>
    ''' How the multi-point calibration interpolates between its sensitivity images: 0 default,
    ''' 1 or 2 linear, 3 clamped linear, 4 nearest, 5 spline, 6 hold.
    ''' </summary>
    Public Property MPCInterpMethod As Integer

End Class
