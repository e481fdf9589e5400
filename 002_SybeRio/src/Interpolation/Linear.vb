Imports System
Imports System.Drawing
Imports System.Collections.Generic
Imports RenlaDex

Namespace Interpolation

  ''' <summary> Provides support for 1 or 2 dimensional linear interpolations</summary>
  Public Class Linear

#Region "Fields"
    '''<summary>True if extrapolation is permitted</summary>
    Private mExtrapolate As Boolean = True
#End Region

#Region "Public Properties"
    '''<summary>True if extrapolation is permitted.</summary>
    Public Property Extrapolate As Boolean
      Get
        ' The field initializer makes this True by default, so extrapolation is permitted unless a
        ' caller turns it off.
        Return mExtrapolate
      End Get
      Set(value As Boolean)
        ' The flag is an instance field, so it affects only later calls on this Linear object.
        mExtrapolate = value
      End Set
    End Property

#End Region

#Region "Public Interpolation Functions "

    ''' <summary>Interpolate the x position of any point from Xmin to Xmax </summary>
    ''' <param name="Crv">Ordered array of X,Y values</param>
    ''' <param name="xbeg">Initial x value for the interpolation</param>
    ''' <param name="xend">Final x value for the interpolation (including or exceeding this point)</param>
    ''' <param name="xstep">Change in x</param>
    Public Function Interpolate(ByRef Crv As PointF(), xbeg As Single, xend As Single, xstep As Single) As PointF()
    End Function

    ''' <summary>Interpolate an ordered Set of X,Y Pairs</summary>
    '''<param name="Crv">Ordered set of Y values to be Interpolated at a specified X</param>
    '''<param name="x">Location (X coordinate) of value to be interpolated</param>
    Public Function Interpolate(ByRef Crv As PointF(), x As Single) As Single
    End Function

    '<summary>Interpolate a linear region X,Y as Double</summary>
    Public Function Interpolate(ByRef Crv As PointD(), x As Double) As Double
    End Function

    '''<summary>Interpolate the x position of any point </summary>
    '''<param name="Crv">Ordered List of X,Y Points</param>
    '''<param name="xbeg">Starting x value for the interpolation</param>
    '''<param name="xend">Final x value for the interpolation (including or exceeding this point</param>
    '''<param name="xstep">Change in X from one Y to the next</param>
    Public Function Interpolate(ByRef Crv As Point(),
    xbeg As Single,
    xend As Single,
    xstep As Single) As PointF()
    End Function

    ''' <summary>Bi-Linear Interpolation of an image from an image array</summary>
    Public Function Interpolate(
    ByRef ImgArr(,) As Single,
    Col As Single,
    Row As Single) As Single
    End Function

    '<summary>Bi-linear interpolation of an image from an image array </summary>
    '<param name="ImgArr">2 dimensional array of type Int16</param>
    '<param name="Col">Column value for the interpolation</param>
    '<param name="Row">Row value for the interpolation</param>
    '<returns>Interpolated value at the specified point</returns>
    Public Function Interpolate(
    ByRef ImgArr(,) As Int16,
    Col As Single,
    Row As Single) As Single
    End Function

    '''<summary>Bi-Linear Interpolation of an image array</summary>
    Public Function Interpolate(ByRef ImgArr(,) As Short, NewSize As Size) As Short(,)
    End Function

    '''<summary>Bi-Linear Interpolation of an image array</summary>
    Public Function Interpolate(ByRef ImgArr(,) As Single, NewSize As Size) As Single(,)
    End Function

#End Region

#Region "2D Bi-Linear Interpolation Functions"

    '''<summary>2D Linear Interpolation of a grid of values to an arbitrary location</summary>
    Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, Loc As PointF) As Single
    End Function

    '''<summary>2D Linear Interpolation of a grid of values to an arbitrary location</summary>
    Public Function Interpolate(ByRef GridPts() As InterpolationPoint, Loc As PointF) As Single
    End Function

    '''<summary>2D Linear Interpolate in a rectangular grid of values</summary>
    Public Function Interpolate(
    P1 As InterpolationPoint,
    P2 As InterpolationPoint,
    P3 As InterpolationPoint,
    P4 As InterpolationPoint,
    Loc As PointF) As Single
    End Function

#End Region

#Region "Linear Regression for a set of Points"
    '''<summary>Compute the slope of the best fit line through a set of points</summary>
    '''<param name="points">Set of points along a straight line</param>
    Public Function Slope(ByVal points As PointF()) As Double
    End Function

    '''<summary>Compute the intercept of the best fit line through a set of points</summary>
    '''<param name="points">Set of points along a straight line</param>
    Public Function Intercept(ByVal points As PointF()) As Double
    End Function

#End Region

#Region "Private Functions"

    ''' <summary>Linearly interpolate a curve relative to the x position </summary>
    ''' <param name="Crv">Ordered Set of X,Y Points to be Interpolated</param>
    ''' <param name="xbeg">Starting X value for interpolation</param>
    ''' <param name="xend">Final X value </param>
    ''' <param name="xstep">Increment for X</param>
    Private Function LinearInterpolateCurve(
    ByRef Crv As PointF(),
    xbeg As Double,
    xend As Double,
    xstep As Double) As PointF()
    End Function

    '''<summary>Perform's a linear interpolation/extrapolation within an ordered X,Y crv data set</summary>
    ''' <param name="Crv">Ordered set of X,Y data points</param>
    ''' <param name="x">X value to be Linearly Interpolated</param>
    ''' <param name="m1">Slope of the curve at beginning of crv</param>
    ''' <param name="m2">Slope of the curve at the end of crv</param>
    ''' <param name="klo">Curve position for performing an interpolation</param>
    ''' <returns>Linearly interpolated Y value for curve at x</returns>
    Private Function LinearIntCrv(
    ByRef Crv As PointF(),
    x As Double,
    m1 As Double,
    m2 As Double,
    ByRef klo As Integer) As Double
    End Function

    '''<summary>Linear interpolation performed within Ordered X,Y Points of double</summary>
    Private Function LinearIntCrv(
    ByRef Crv As PointD(),
    x As Double,
    m1 As Double,
    m2 As Double,
    ByRef klo As Integer) As Double
    End Function
#End Region

#Region "Private Bi-Linear Interpolation Functions"

    '''<summary>Bilinear interpolation of an image from an image array</summary>
    '''<param name="ImgArr">2 dimensional image passed by reference</param>
    '''<param name="Col">X location to be interpolated</param>
    '''<param name="Row">Y location to be interpolated</param>
    '''<returns>Interpolated image value at (x,y)</returns>
    Private Function LinearIntImgArr(
    ByRef ImgArr(,) As Int16,
    Col As Single,
    Row As Single) As Double
    End Function

    '''<summary>Bilinear interpolation of an image from an image array</summary>
    '''<param name="ImgArr">2 dimensional image passed by reference</param>
    '''<param name="Col">X location to be interpolated</param>
    '''<param name="Row">Y location to be interpolated</param>
    '''<returns>Interpolated image value at (col,row)</returns>
    Private Function LinearIntImgArr(
    ByRef ImgArr(,) As Single,
    Col As Single,
    Row As Single) As Double
    End Function

    '''<summary>Bi-Linear Interpolation of a points on a rectangular grid</summary>
    Private Function LinearIntGrid(
    ByRef Grid as InterpolationPoint(,), Loc as PointF) as Double
    End Function

    '''<summary>Bi-Linear Interpolation using no more than 4 Interpolation Neighbors</summary>
    '''<param name="NearestNeighbors">4 points that form the corners of a rectangle</param>
    Private Function LinearInt4NearestNeighbors(
    ByRef NearestNeighbors() As InterpolationPoint,
    Loc As PointF) As Double
    End Function

    ''' <summary>Bilinear interpolation of an image from an image array</summary>
    '''<param name="ImgArr">2 dimensional Single array passed by reference</param>
    '''<param name="Col">X location to be interpolated</param>
    '''<param name="Row">Y location to be interpolated</param>
    Private Function LinearInt4NearestNeighbors(
    ByRef ImgArr(,) As Single,
    Col As Single,
    Row As Single) As Double
    End Function

    ''' <summary>Bilinear interpolation of an image from an image array</summary>
    '''<param name="ImgArr">2 dimensional image passed by reference</param>
    '''<param name="Col">X location to be interpolated</param>
    '''<param name="Row">Y location to be interpolated</param>
    Private Function LinearInt4NearestNeighbors(
    ByRef ImgArr(,) As Int16,
    Col As Single,
    Row As Single) As Double
    End Function

#End Region

  End Class
End Namespace
