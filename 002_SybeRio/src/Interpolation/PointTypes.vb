Imports System
Imports System.Drawing

Namespace Interpolation

  ''' <summary>Use this class to sort points by columns and row</summary>
  Public Class GridComparer
    Implements IComparer

    ''' <summary>
    ''' Sort orders for GridComparer. The explicit values fix the integer each choice converts to,
    ''' so renumbering changes what a passed integer selects.
    ''' </summary>
    Enum GridCompareMethod
      AscendingRows = 0
      AscendingColumns = 1
      DescendingRows = 2
      DescendingColumns = 3
    End Enum

    ''' <summary>
    ''' Selects which of the four orders Compare applies.
    ''' </summary>
    Private mCompareMethod As GridCompareMethod

    '''<summary>Constructor Requires Method For Comparing Points</summary>
    Public Sub New(ByVal CompareMethod As GridCompareMethod)
    End Sub

    '''<summary>Compare Two Points based on Comparison Method Passed to</summary>
    '''<returns>1 if x greater than y, 0 if equal, and -1 if less than y </returns>
    ''' <param name="x">Point to be compared to</param>
    ''' <param name="y">Point to be compared with</param>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    End Function

  End Class
  ''' <summary>
  ''' Use this class to sort points by location
  ''' </summary>
  Public Class GridLocComparer
    Implements IComparer

    ''' <summary>
    ''' Reference location that GridLocComparer sorts points against.
    ''' </summary>
    Private mLoc As PointF
    ''' <summary>
    ''' Leaves Loc at the PointF default until it is set.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Loc As PointF)
    End Sub


    Public Property Loc As PointF
      Get
      End Get

      Set(ByVal value As PointF)
      End Set
    End Property

    ''' <summary>
    ''' Arguments arrive as Object because this implements the non-generic IComparer used by
    ''' Array.Sort.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    End Function

  End Class

  '''<summary>Defines a point by its location (PointF) and a value(Single)</summary>
  Public Class InterpolationPoint


#Region "Fields"
    '''<summary>Location (X,Y) of the point </summary>
    Private mLocation As PointF

    '''<summary>Value associated with the point</summary>
    Private mValue As Single

#End Region

#Region "Constructors"
    '''<summary>Create a default point</summary>
    Public Sub New()
    End Sub

    '''<summary>Create a specified point</summary>
    Public Sub New(ByVal Loc As PointF, ByVal Value As Single)
    End Sub

#End Region

#Region "Properties"
    '''<summary>Intensity (or value) of the point </summary>
    Public Property Value As Single
      Get
        Return mValue
      End Get
      Set(value As Single)
        mValue = value
      End Set
    End Property

    '''<summary>Location of the point (X,Y)</summary>
    Public Property Location As PointF
      Get
        ' PointF is a structure, so this returns a copy. To change the location, assign a whole
        ' new PointF rather than editing the copy.
        Return mLocation
      End Get
      Set(value As PointF)
        mLocation = value
      End Set
    End Property
#End Region

  End Class
End Namespace
