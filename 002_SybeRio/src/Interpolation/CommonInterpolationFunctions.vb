Imports System.Drawing
Namespace Interpolation
''' <summary>
''' Define Common Interpolation Functions
''' </summary>
''' <remarks></remarks>
Friend Class CommonInterpolationFunctions

    ''' <summary>
    ''' Locate the interval containing a given argument
    ''' </summary>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <param name="x">Argument</param>
    ''' <param name="jlo">Zero-based Lower Interpolation Bin index</param>
    ''' <returns>Zero-based Interpolation Index</returns>
    ''' <remarks></remarks>
    Public Shared Function Locate(ByRef Crv() As PointF, ByVal x As Double, Optional ByVal jlo As Integer = 0) As Integer
    End Function
    ''' <summary>
    ''' The double-precision overload takes the same optional starting bin jlo as the PointF
    ''' version.
    ''' </summary>
    Public Shared Function Locate(ByRef Crv() As PointD, ByVal x As Double, Optional ByVal jlo As Integer = 0) As Integer
    End Function

    ''' <summary>
    ''' Locate the appropriate grid bins for a gridded location
    ''' </summary>
    ''' <param name="Grid">Grid</param>
    ''' <param name="Loc">Grid Location</param>
    ''' <returns>Location in Grid Coordinates</returns>
    ''' <remarks></remarks>
    Public Shared Function Locate(ByRef Grid(,) As InterpolationPoint, ByRef Loc As PointF) As Point
        Return New Point
    End Function

    ''' <summary>
    ''' Retrieve a dobule precsion Curve
    ''' </summary>
    ''' <param name="Crv">Array of Discrete Points defining a curve</param>
    ''' <returns>Array of (x, y) Values of Y defined at given X</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertToFloat(ByRef Crv() As Point) As PointF()
    End Function

    ''' <summary>
    ''' Create a 2D Grid Array from unordered grid points
    ''' </summary>
    ''' <param name="GridPts">Unordered Grid points</param>
    ''' <param name="GridCols">Number of Columns in Grid</param>
    ''' <param name="GridRows">Number of Rows in Grid</param>
    ''' <param name="FixLocations">True to adjust locations to prevent Roundoff Errors</param>
    ''' <returns>Grid Array</returns>
    ''' <remarks></remarks>
    Public Shared Function MakeGrid(ByRef GridPts() As InterpolationPoint, ByVal GridCols As Integer, ByVal GridRows As Integer, Optional ByVal FixLocations As Boolean = True) As InterpolationPoint(,)
    End Function

    ''' <summary>
    ''' Check Proper Ordering of Grid Points
    ''' </summary>
    ''' <param name="Grid">2D Grid or Grid Points Defined by (x,y,z)</param>
    ''' <returns>True (Returns the Grid if False)</returns>
    ''' <remarks></remarks>
    Public Shared Function MakeGrid(ByRef Grid(,) As InterpolationPoint) As InterpolationPoint(,)
    End Function

    ''' <summary>
    ''' Frame the Grid with Missing Grid Values (for Interpolation, these should be reall
    ''' interpolation values
    ''' </summary>
    ''' <param name="Grid">2D Grid or Grid Points Defined by (x,y,z)</param>
    ''' <returns>The Grid Framed with Points with Nonzero Z-components</returns>
    ''' <remarks></remarks>
    Public Shared Function AugmentGrid(ByRef Grid(,) As InterpolationPoint, ByVal Rect As RectangleF) As InterpolationPoint(,)
    End Function

    ''' <summary>
    ''' The private constructor prevents instances, so every member is called through the class. As
    ''' a Friend class it is visible only inside this assembly.
    ''' </summary>
    Private Sub New()
    End Sub
End Class
End Namespace
