Imports System
Imports System.Drawing
Imports System.Collections.Generic

''' <summary>Class for performing a linear regression on a list or array of data points </summary>
Public Class LinearRegression

#Region "Fields"

  '''<summary>Points for which the linear regression is performed </summary>
  Private mDataPoints as List(of PointF)

  '''<summary>Slope of the linear regression</summary>
  Private mSlope As Double

  '''<summary>Intercept of the linear regression</summary>
  Private mIntercept As Double

  '''<summary>The correlation coefficient</summary>
  Private mR As Double

#End Region

#Region "Constructors"

  '''<summary>Default Constructor</summary>
  Public Sub New()
  End Sub

  '''<summary>Create a linear regression from a List(of PointF) </summary>
  ''' <param name="DataPoints">The data used for the linear regression</param>
  Public Sub New(DataPoints As List(of PointF))
  End Sub

  '''<summary>Performs linear regression operation</summary>
  '''<param name="DataPoints">Array of data values to be used for a linear regression</param>
  Public Sub New(DataPoints() As PointF )
  End Sub

#End Region

#Region "Properties"

  '''<summary>Data points used in defining the linear regression</summary>
  Public Property DataPoints As List(Of PointF)
    Get
      ' Returns the stored list itself, not a copy, so changes made through it show up here.
      Return mDataPoints
    End Get
    Set(value As List(Of PointF))
      ' Only stores the list. Setting it does not recompute Slope, Intercept or R.
      mDataPoints = value
    End Set
  End Property

  '''<summary>The slope of the best fit line</summary>
  Public Property Slope As Double
    Get
      Return mSlope
    End Get
    Set(value As Double)
      ' Because Slope is settable, it need not match DataPoints once a caller assigns it.
      mSlope = value
    End Set
  End Property

  ''' <summary>Intercept for the regression line (value on the y axis for a value of x = 0)</summary>
  Public Property Intercept As Double
    Get
      Return mIntercept
    End Get
    Set(value As Double)
      ' Because Intercept is settable, it need not match DataPoints once a caller assigns it.
      mIntercept = value
    End Set
  End Property

  ''' <summary>The correlation coefficient </summary>
  Public Property R As Double
    Get
      Return mR
    End Get
    Set(value As Double)
      ' Because R is settable, it need not match DataPoints once a caller assigns it.
      mR = value
    End Set
  End Property

#End Region

#Region "Compute The Regression Line"
  ''' <summary>Fits a straight line from a set of data points </summary>
  ''' <para> Assumes series is contained with x and y members of the Data array.
  '''	Fits line by minimizing chi2  </para>
  Private Sub PerformRegression()
  End Sub

#End Region

End Class
