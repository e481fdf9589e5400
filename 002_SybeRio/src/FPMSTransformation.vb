Imports System.Drawing
''' <summary>
''' Transformation for FPMS Ellipsoid Imagery
''' </summary>
Public Class FPMSTransformation
    Inherits Transformation
    ''' <summary>
    ''' FPMSRotationMatrix adds no members to RotationMatrix.
    ''' </summary>
    Private mRotationMatrix As FPMSRotationMatrix
    Private mGoniPosition As GoniPosition
    ''' <summary>
    ''' Both distances are in meters.
    ''' </summary>
    Private mCameraDistanceM As Single '(m)
    Private mDUTZOffsetM As Single '(m)
    Private mNormalCropRectangle As RectangleF
    Private mCropRectangle As RectangleF 'Best Fit Rectangle
    Private mBoundingBox As RectangleF

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    Public Sub New(ByVal CameraDistanceM As Single, _
                   ByVal DUTZOffsetM As Single, _
                   ByVal NormalCropRectangle As RectangleF)

    End Sub

    Public Property GoniPosition() As GoniPosition
        Get
            Return mGoniPosition
        End Get
        Set(ByVal value As GoniPosition)
            mGoniPosition = value
        End Set
    End Property

    ''' <summary>
    '''  Camera distance from the screen in meters
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CameraDistance() As Single
        Get
            ' The value is passed through in meters with no conversion, so callers must supply
            ' meters.
            Return mCameraDistanceM
        End Get
        Set(ByVal Value As Single)
            mCameraDistanceM = Value
        End Set
    End Property

    ''' <summary>
    ''' Z offset from the screen to the DUT (in meters)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DUTZOffsetM() As Single
        Get
            Return mDUTZOffsetM
        End Get
        Set(ByVal Value As Single)
            ' The value is stored as given, in meters.
            mDUTZOffsetM = Value
        End Set
    End Property

    ''' <summary>
    ''' Normalized Crop Rectangle
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NormalCropRectangle() As RectangleF
        Get

        End Get
        Set(ByVal Value As RectangleF)

        End Set
    End Property

    ''' <summary>
    ''' Unnormalized Crop Rectangle
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CropRectangle() As RectangleF
        Get

        End Get
        Set(ByVal Value As RectangleF)

        End Set
    End Property

    ''' <summary>
    ''' Computes the bounding box for all measurements.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetBoundingBox()

    End Sub

    ''' <summary>
    ''' Transforms to Screen Coordinates
    ''' </summary>
    ''' <param name="Point">Original Point</param>
    ''' <returns>Transformed Point</returns>
    ''' <remarks></remarks>
    Public Overrides Function Transform(ByVal Point As Vector) As Vector

    End Function

    ''' <summary>
    ''' Transforms to Screen Coordinates. Values shifted to prevent going off side of screen; 
    ''' scale to fit screen
    ''' </summary>
    ''' <param name="m">Original Measurement</param>
    ''' <returns>Transformed Measurement</returns>
    ''' <remarks></remarks>
    Public Overloads Function Transform(ByVal m As MeasurementF, ByVal EnlargeImageFactor As Single) As MeasurementF


    End Function

    ''' <summary>
    ''' Transforms to Screen Coordinates. Values shifted to prevent going off side of screen; 
    ''' scale to fit screen
    ''' </summary>
    ''' <param name="m">Original Measurement</param>
    ''' <returns>Transformed Measurement</returns>
    ''' <remarks></remarks>
    Public Overloads Function Transform(ByVal m As MeasurementF) As MeasurementF

    End Function

    ''' <summary>
    ''' Transforms to Screen Coordinates
    ''' </summary>
    ''' <param name="m">Original Measurement</param>
    ''' <returns>Transformed Measurement</returns>
    ''' <remarks></remarks>
    Public Overloads Function Transform(ByVal m As Measurement) As Measurement

    End Function

    ''' <summary>
    ''' Transforms to Screen Coordinates. Adjusts Transformation to Account for
    ''' Resized Regions
    ''' </summary>
    ''' <param name="m">Measurement to Transform</param>
    ''' <param name="NbrCols">Number of columns in the transformed Measurement</param>
    ''' <param name="NbrRows">Number of rows in the transformed Measurement</param>
    ''' <returns>Transformed Measurement</returns>
    ''' <remarks></remarks>
    Public Function TransformSpecial(ByVal m As Measurement, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Measurement

    End Function

End Class
