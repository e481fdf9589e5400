''' <summary>
''' A MeasurementF as a stack of images, as TelriLor's multi-point calibration builds its
''' sensitivity (SLC) measurements: the images in order, what kind of measurement they make, and
''' the information recorded with them.
''' </summary>
Partial Public Class MeasurementF

    Private ReadOnly mImageStack As New List(Of RiImageF)

    ''' <summary>
    ''' An empty monochrome measurement of NbrRows by NbrCols pixels.
    ''' </summary>
    Public Sub New(ByVal NbrRows As Integer, ByVal NbrCols As Integer)
        Me.New(NbrCols, NbrRows, MeasurementContentType.Monochromatic)
    End Sub

    Public Property MeasurementKind As MeasurementKindEnum

    ''' <summary>
    ''' True when the measurement holds sensitivity (SLC) calibration images.
    ''' </summary>
    Public Property isSLC As Boolean

    ''' <summary>
    ''' Bits per pixel of the images.
    ''' </summary>
    Public Property Bpp As Integer

    ''' <summary>
    ''' When the images were exposed.
    ''' </summary>
    Public Property ExpDateTime As Date

    Public ReadOnly Property Information As New MeasurementInformation

    ''' <summary>
    ''' Adds an image at the end of the stack.
    ''' </summary>
    Public Sub Add(ByVal Image As RiImageF)
        mImageStack.Add(Image)
    End Sub

    Public ReadOnly Property NbrImages As Integer
        Get
            Return mImageStack.Count
        End Get
    End Property

    ''' <summary>
    ''' The image at Index of the stack; setting it replaces that image.
    ''' </summary>
    Public Property ItemF(ByVal Index As Integer) As RiImageF
        Get
            Return mImageStack(Index)
        End Get
        Set(ByVal value As RiImageF)
            mImageStack(Index) = value
        End Set
    End Property

End Class

''' <summary>
''' Kinds of measurement: an ordinary one, or sensitivity (SLC) calibration images.
''' </summary>
Public Enum MeasurementKindEnum
    Measurement
    SLC
End Enum

''' <summary>
''' What is recorded with a measurement's images: the filters (names, type codes one character
''' each, magnifications, comma separated), the stage's target and actual temperature, the target
''' wavelength (nm), the electron multiplier offset image and the exposure time (ms).
''' </summary>
Public Class MeasurementInformation
    Public Property ImageFilters As String = ""
    Public Property ImageFilterTypes As String = ""
    Public Property FilterMagnification As String = ""
    Public Property StageTgtT As Double
    Public Property StageTemp As Double
    Public Property TargLambda As Double
    Public Property EmOffsetF As RiImageF
    Public Property ExposureTime As Double
End Class
