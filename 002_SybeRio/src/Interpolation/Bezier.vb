Imports System.Drawing
Imports System.Math
Namespace Interpolation
''' <summary>
''' Bezier counterpart of CubicSpline, with the same overload set for curves, grids and images.
''' SmoothFactor, Accuracy and Extrapolate are per-instance settings shared by all calls.
''' </summary>
Public Class Bezier
    Private mSmoothFactor As Single
    Private mAccuracy As Single
    ''' <summary>
    ''' Read and written only through the Extrapolate property.
    ''' </summary>
    Private mExtrapolate As Boolean
    ''' <summary>
    ''' Eight Vector fields are held per instance, so their contents persist between calls on the
    ''' same object.
    ''' </summary>
    Private mWorkVector1 As Vector
    Private mWorkVector2 As Vector
    Private mWorkVector3 As Vector
    Private mWorkVector4 As Vector
    Private mWorkVector5 As Vector
    Private mWorkVector6 As Vector
    Private mWorkVector7 As Vector
    Private mWorkVector8 As Vector

#Region "  Bezier Interpolating Functions      "

    ''' <summary>
    ''' Smoothing Factor to Override Calculated Smoothness as a Function of Discrete Values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Smooth Factor (1 replaces the default smoothing factor)</returns>
    ''' <remarks></remarks>
    Public Property SmoothFactor() As Single
        Get

        End Get
        Set(ByVal Value As Single)

        End Set
    End Property

    ''' <summary>
    ''' Desired Calculation Accuracy
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Accuracy() As Single
        Get

        End Get
        Set(ByVal Value As Single)

        End Set
    End Property

    ''' <summary>
    ''' True to Extrapolate the Curve Beyond the Discrete Points
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Extrapolate() As Boolean
        Get
            Return mExtrapolate
        End Get
        Set(ByVal Value As Boolean)
            mExtrapolate = Value
        End Set
    End Property

    ''' <summary>
    ''' Interpolate a Single Precision Curve as a List of Ordered Points
    ''' </summary>
    ''' <param name="Xbeg">Interpolation Range Beginning X Value</param>
    ''' <param name="Xend">Interpolation Range Ending X Value</param>
    ''' <param name="Xstep">Interpolation Range Step</param>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <returns>List of Interpolated (x, y) Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As PointF, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
    End Function

    ''' <summary>
    ''' Interpolate a Curve at a Given Point
    ''' </summary>
    ''' <param name="Crv">Curve to Interpolate</param>
    ''' <param name="x">Interpolation Points X Coordinate</param>
    ''' <returns>Interpolated Point</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As PointF, ByVal x As Single) As Single
    End Function

    ''' <summary>
    ''' Interpolate a Curve at a Given Point
    ''' </summary>
    ''' <param name="Crv">Curve to Interpolate</param>
    ''' <param name="x">Interpolation Points X Coordinate</param>
    ''' <returns>Interpolated Point</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As PointD, ByVal x As Double) As Double
    End Function

    ''' <summary>
    ''' Interpolate an Integer Precision Curve as a List of Ordered Points
    ''' </summary>
    ''' <param name="Xbeg">Interpolation Range Beginning X Value</param>
    ''' <param name="Xend">Interpolation Range Ending X Value</param>
    ''' <param name="Xstep">Interpolation Range Step Size</param>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <returns>List of Interpolated (x, y) Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As Point, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
    End Function

    ''' <summary>
    ''' Interpolate a 2D-Grid (or on an area defied by associated location as a list
    ''' of given points)
    ''' </summary>
    ''' <param name="GridPts">Grid Defined as an Unordered List of Points</param>
    ''' <param name="GridCols">Number of Grid Columns</param>
    ''' <param name="GridRows">Number of Grid Rows</param>
    ''' <param name="ImgCols">Number of Interpolation Image Columns</param>
    ''' <param name="ImgRows">Number of Interpolation Image Rows</param>
    ''' <param name="Rect">Interpolation Rectangle</param>
    ''' <returns>Interpolation Image</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef GridPts() As InterpolationPoint, ByVal GridCols As Integer, ByVal GridRows As Integer, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)
    End Function

    ''' <summary>
    ''' Interpolate Grid on a 2D-Grid Array to an Image of Specified Dimensions
    ''' </summary>
    ''' <param name="Grid">2D Interpolation Grid</param>
    ''' <param name="ImgCols">Number of Interpolation Image Columns</param>
    ''' <param name="ImgRows">Number of Interpolation Image Rows</param>
    ''' <param name="Rect">Interpolation Rectangle</param>
    ''' <returns>Interpolation Image</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)
    End Function

    ''' <summary>
    ''' Interpolate Image to Produce an Image of Larger Dimensions
    ''' </summary>
    ''' <param name="ImgArr">Array of Spot Values</param>
    ''' <param name="NewSize">New Size</param>
    ''' <returns>An Array of Interpolated Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef ImgArr(,) As Single, ByVal NewSize As Size) As Single(,)
    End Function

    ''' <summary>
    ''' Interpolate Image to Produce an Image of Larger Dimensions
    ''' </summary>
    ''' <param name="ImgArr">Array of Spot Values</param>
    ''' <param name="NewSize">New Size</param>
    ''' <returns>An Array of Interpolated Values or Nothing</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef ImgArr(,) As Short, ByVal NewSize As Size) As Short(,)

    End Function

#End Region

#Region "  Bezier Interpoating Private Functions     "

    ''' <summary>
    ''' Interpolates with Bezier Curves
    ''' </summary>
    ''' <param name="Grid">2D Grid</param>
    ''' <param name="ImgCols">Number of Image Columns</param>
    ''' <param name="ImgRows">Number of Image Rows</param>
    ''' <param name="Rect">Source Interpolation Rectangle</param>
    ''' <returns>2D Interpolated Grid</returns>
    ''' <remarks></remarks>
    Private Function BezierInterpolateGrid(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)
    End Function

    ''' <summary>
    ''' Make Horizontal Bezier Curves
    ''' </summary>
    ''' <param name="Grid">2D Grid</param>
    ''' <param name="ImgCols">Number of Image Columns</param>
    ''' <param name="ImgRows">Number of Image Rows</param>
    ''' <param name="Rect">Source Interpolation Rectangle</param>
    ''' <returns>Array of Bezier Curves</returns>
    ''' <remarks></remarks>
    Private Function MakeHorizBezierCurves(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As PointF()()
    End Function

    ''' <summary>
    ''' Make Vertical Bezier Curves
    ''' </summary>
    ''' <param name="ImgArr">Image Array</param>
    ''' <param name="NbrColsNew">New Number of Columns</param>
    ''' <param name="NbrRowsNew">New Number of Rows</param>
    ''' <returns>Array of Bezier Curves</returns>
    ''' <remarks></remarks>
    Private Function MakeVertBezierCurves(ByRef ImgArr(,) As Single, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As PointF()()
    End Function
    ''' <summary>
    ''' The Short image overload takes the same parameters as the Single version.
    ''' </summary>
    Private Function MakeVertBezierCurves(ByRef ImgArr(,) As Short, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As PointF()()
    End Function
    ''' <summary>
    ''' Spline Interpolate a Curve as over a List of Ordered Points
    ''' </summary>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <param name="xbeg">Interpolation Range Beginning X Value</param>
    ''' <param name="xend">Interpolation Range Ending X Value</param>
    ''' <param name="xstep">Interpolation Range Step</param>
    ''' <returns>List of Points</returns>
    ''' <remarks></remarks>
    Private Function BezierInterpolateCurve(ByRef Crv() As PointF, ByVal xbeg As Double, ByVal xend As Double, ByVal xstep As Double) As PointF()
    End Function

    ''' <summary>
    ''' Bezier Interpolate for a Given Point
    ''' </summary>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <param name="x">X Argument</param>
    ''' <param name="klo">Zero-based Bin Location for Last Interpolate Function Call</param>
    ''' <returns>Interpolated Value</returns>
    ''' <remarks></remarks>
    Private Function BezierIntCrv(ByRef Crv() As PointF, ByVal x As Double, ByRef klo As Integer) As Double
    End Function
    ''' <summary>
    ''' The PointD overload. klo is ByRef, so the bin found is handed back to the caller.
    ''' </summary>
    Private Function BezierIntCrv(ByRef Crv() As PointD, ByVal x As Double, ByRef klo As Integer) As Double
    End Function

    ''' <summary>
    ''' Bezier Interpolate in Coordinate Space
    ''' </summary>
    ''' <param name="P1">Curve Point 1</param>
    ''' <param name="C1">Curve Control 1</param>
    ''' <param name="C2">Curve Control 2</param>
    ''' <param name="P2">Curve Point 2</param>
    ''' <param name="Accuracy">Desired Interpolation Accuracy</param>
    ''' <param name="x">Interpolation Point</param>
    ''' <returns>Interpolated Y Coordinate</returns>
    ''' <remarks></remarks>
    Private Function BezInt(ByRef P1 As Vector, ByRef C1 As Vector, ByRef C2 As Vector, ByRef P2 As Vector, ByVal Accuracy As Single, ByVal x As Double) As Double
    End Function

#End Region

End Class
End Namespace
