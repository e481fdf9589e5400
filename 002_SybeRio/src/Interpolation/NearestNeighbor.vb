Imports System
Imports System.Drawing
Imports System.Collections.Generic

Namespace Interpolation

  ''' <summary>
  ''' Nearest-neighbour counterpart of Linear, with the same Interpolate overload shapes for curves,
  ''' point lists and grids. Each result comes from the closest sample rather than a blend of
  ''' neighbours.
  ''' </summary>
  Public Class NearestNeighbor

    '<summary>Permit Extrapolations</summary>
    Private mExtrapolate As Boolean = True

    '<summary>Permit Extrapolations from interpolation region to the edges of x range</summary>
    Public Property Extrapolate As Boolean
      Get
        ' True by default from the field initializer.
        Return mExtrapolate
      End Get
      Set(value As Boolean)
        ' The flag is held per instance, so it affects only later calls on this object.
        mExtrapolate = value
      End Set
    End Property

#Region "Public Interpolation Functions"

    '''<summary>2D Interpolation of a grid of a set of grid points</summary>
    '''<param name="GridPts">Set of grid points for interpolation</param>
    '''<param name="ImgCols">Number of columns in the image grid</param>
    '''<param name="ImgRows">Number of rows in the end image</param>
    '''<param name="Rect">Region of image array to interpolate</param>
    Public Function Interpolate(
    ByRef GridPts As InterpolationPoint(),
    ImgCols As Integer,
    ImgRows As Integer,
    Rect As Rectangle) As Single(,)
    End Function

    ''' <summary>2D interpolation of an irregularly spaced grid of points </summary>
    ''' <param name="Grid">Region defined in terms of rectangles defined by 4 points</param>
    ''' <param name="ImgCols">Number of columns in image</param>
    ''' <param name="ImgRows">Number of rows in image</param>
    Public Function Interpolate(
    ByRef Grid As InterpolationPoint(,),
    ImgCols As Integer,
    ImgRows As Integer,
    Rect As Rectangle) As Single(,)
    End Function

    ''' <summary> 1D Interpolation of an ordered set of Data Points </summary>
    Public Function Interpolate(
    ByRef Crv As PointF(),
    xbeg As Single,
    xend As Single,
    xstep As Single) As PointF()
    End Function

    ''' <summary>1D Interpolation of an ordered set of points</summary>
    ''' <param name="Crv">Set of points to be used for 1 dimensional interpolation</param>
    Public Function Interpolate(
    ByRef Crv As PointF(),
    x As Single) As Single
    End Function

    '''<summary>Interpolate the x position of any point </summary>
    '''<param name="Crv">Ordered List of X,Y Points</param>
    '''<param name="xbeg">Starting x value for the interpolation</param>
    '''<param name="xend">Final x value</param>
    '''<param name="xstep">Change in X from one Y to the next</param>
    Public Function Interpolate(
    ByRef Crv As Point(),
    xbeg As Single,
    xend As Single,
    xstep As Single) As PointF()
    End Function

#End Region

#Region "2D Bi-Linear Interpolation Functions"

    ''' <summary>
    ''' 2D Nearest Neighbor interpolation of an arbitrary point from
    ''' the nearest neighbor in the Grid of points
    ''' </summary>
    ''' <param name="Grid">Grid of values from which the nearest neighbor is found</param>
    ''' <param name="Loc">Location to be interpolated</param>
    ''' <returns>Nearest neighbor</returns>
    Public Function Interpolate(
    ByRef Grid As InterpolationPoint(,),
    Loc As PointF) As Single
    End Function

    ''' <summary>
    ''' 2D Nearest Neighbor interpolation of an arbitrary point from
    ''' the nearest neighbor in the Grid of points
    ''' </summary>
    ''' <param name="GridPts">Set of points from which the nearest neighbor is found</param>
    ''' <param name="Loc">Location to be interpolated</param>
    ''' <returns>Nearest neighbor</returns>
    Public Function Interpolate(
    ByRef GridPts As InterpolationPoint(),
    Loc As PointF) As Single
    End Function

#End Region

#Region "Private Functions"

    ''' <summary>Nearest neighbor interpolation within an ordered X,Y crv data set</summary>
    ''' <param name="Crv">Ordered set of X,Y data points</param>
    ''' <param name="xbeg">Initial x value for the interpolation</param>
    ''' <param name="xend">Final x value for the interpolation</param>
    ''' <param name="xstep">Change in X position during the interpolation</param>
    Private Function NearestNeighborInterpolateCurve(
    ByRef Crv As PointF(),
    xbeg As Double,
    xend As Double,
    xstep As Double) As PointF()
    End Function

    ''' <summary>Nearest neighbor interpolation within an ordered X,Y crv data set</summary>
    ''' <param name="Crv">Ordered set of X,Y data points</param>
    ''' <param name="x">X Location to be interpolated</param>
    ''' <param name="klo">Position where x was found (value returned from function)</param>
    Private Function NearestNeighborIntCrv(
    ByRef Crv As PointF(),
    x As Double,
    ByRef klo As Integer) As Double
    End Function

#End Region

#Region "Private 2D Interpolation Functions"

    ''' <summary>
    ''' Find the nearest neighbor to point x,y using linear search
    ''' </summary>
    Private Function FindNearestNeighbor(
    GridPts As InterpolationPoint(),
    x As Single,
    y As Single) As Single
    End Function

    ''' <summary>
    ''' Grid overload of the linear search above. It takes the same x,y and returns a Single, like
    ''' the array overload.
    ''' </summary>
    Private Function FindNearestNeighbor(
    Grid As InterpolationPoint(,),
    x As Single,
    y As Single) As Single
    End Function

#End Region

  End Class

End Namespace
