' Declares the types for tracing a ray against surfaces, along with the matrix arithmetic behind
' them. A Ray carries a position and a direction as Vector values, plus per-axis flux and a
' wavelength. The Surface subclasses for a sphere, a plane and a cylinder hold their geometry, and
' each overrides Intersect to return an IntersectionResult. RiMatrix keeps its entries in C and
' has an in-place LU decomposition, Matlud, whose factors and pivot record feed the solver Matlub,
' so the two run in that order on the same array and index. RotationMatrix and sRGBMatrix derive
' from RiMatrix, and Transformation is the abstract base for mapping one Vector to another.
Option Strict On

Imports System.Drawing
Imports System.Math

Public Class Ray

	Public Coordinate As Vector
	Public Direction As Vector
	Public FluxX As Single
	Public FluxY As Single
	Public FluxZ As Single
	Public WaveLength As Single

	Public Sub New()
	End Sub

	Public Sub New(ByVal Line As Line)
	End Sub

	Public Sub New(ByVal Line As LineF)
	End Sub

	Public Function Intersect(ByVal IntersectionSurface As Surface) As Surface.IntersectionResult
	End Function

	Public Function Intersect(ByVal Ray As Ray) As PointF

	End Function

	Public Function Intersect(ByVal Ray As Ray, ByRef IntPt As PointF) As Boolean

	End Function

	Public Function Intersect(ByVal Line As LineF, ByRef IntPt As PointF) As Boolean

	End Function

	Public Function GetBytes() As Byte()

	End Function

	Public Sub SetBytes(ByVal bytes() As Byte, ByVal index As Integer)

	End Sub

End Class

Public MustInherit Class Surface
	Public Enum IntersectionResult
		NormalIntersection = 0
		MissedSurface = 1
	End Enum

	Public MustOverride Function Intersect(ByVal RayObj As Ray) As IntersectionResult

End Class

Public Class SurfaceSphere
	Inherits Surface

	Private mCenter As Vector
	Private mRadius As Single

	Public Sub New(ByVal Center As Vector, ByVal Radius As Single)
		mCenter = Center
		mRadius = Radius
	End Sub

	Public Property Center() As Vector
		Get
			Return mCenter
		End Get
		Set(ByVal Value As Vector)
			mCenter = Value
		End Set
	End Property

	Public Property Radius() As Single
		Get
			Return mRadius
		End Get
		Set(ByVal Value As Single)
			mRadius = Value
		End Set
	End Property

	Public Overrides Function Intersect(ByVal RayObj As Ray) As IntersectionResult
	End Function

End Class

Public Class SurfacePlane
	Inherits Surface

	Private mNormal As Vector
	Private mD As Single

	Public Sub New(ByVal Normal As Vector, ByVal D As Single)
		mNormal = Normal
		mD = D
	End Sub

	Public Sub New(ByVal Normal As Vector, ByVal Point As Vector)
	End Sub

	Public Sub New(ByVal Point1 As Vector, ByVal Point2 As Vector, ByVal Point3 As Vector)
	End Sub

	Public Overrides Function Intersect(ByVal RayObj As Ray) As IntersectionResult
	End Function
End Class

Public Class SurfaceCylinderX
	Inherits Surface

	Private mCenter As Vector
	Private mRadius As Double

	Public Sub New(ByVal Center As Vector, ByVal Radius As Single)
		mCenter = Center
		' The radius arrives as a Single and is widened into the Double field.
		mRadius = Radius
	End Sub

	Public Property Center() As Vector
		Get
			Return mCenter
		End Get
		Set(ByVal Value As Vector)
			mCenter = Value
		End Set
	End Property

	Public Property Radius() As Double
		Get
			Return mRadius
		End Get
		Set(ByVal Value As Double)
			mRadius = Value
		End Set
	End Property

	Private Function SQR(ByVal a As Double) As Double
		Return a * a
	End Function

	Public Overrides Function Intersect(ByVal RayObj As Ray) As IntersectionResult
	End Function

End Class

Public Class RiMatrix
	Const VX As Integer = 0
	Const VY As Integer = 1
	Const VZ As Integer = 2

	Public C(,) As Double

	Public Function Clone() As RiMatrix
	End Function

	Public Shared Operator =(ByVal m1 As RiMatrix, ByVal m2 As RiMatrix) As Boolean
	End Operator

	Public Shared Operator <>(ByVal m1 As RiMatrix, ByVal m2 As RiMatrix) As Boolean
	End Operator

	Public Sub CreateRotationMatrix(ByVal RotationAngle As Vector)
	End Sub

	Public ReadOnly Property DimensionN() As Integer
		Get
		End Get
	End Property

	Public ReadOnly Property DimensionM() As Integer
		Get
		End Get
	End Property

	Public Shared Operator *(ByVal A As RiMatrix, ByVal B As RiMatrix) As RiMatrix
	End Operator

	Public Sub New(ByVal RotationAngle As Vector)
	End Sub

	Public Sub New(ByVal DimensionM As Integer, ByVal DimensionN As Integer)

	End Sub

	Public Sub New()
	End Sub

	Public Sub New(ByVal Arr(,) As Double)

	End Sub

	Public Sub New(ByVal Arr(,) As Single)

	End Sub

	''' <summary>
	''' Solves a·x = b using the factors and row permutation that Matlud left in a and index, and
	''' overwrites b with the solution. For n = 1, a = [[4]], index = [0] and b = [8], the forward
	''' pass keeps 8 and back substitution gives 8 / 4 = 2.
	''' </summary>
	Private Sub Matlub(ByVal a(,) As Double, ByVal n As Integer, ByRef index() As Integer, ByRef b() As Double)

		Dim i As Integer
		Dim ii As Integer
		Dim ir As Integer
		Dim j As Integer
		Dim sum As Double

		' ii marks the first nonzero entry of the permuted b. Until one appears, the forward sum
		' is skipped because every earlier term is zero.
		ii = -1
		For i = 0 To n - 1
			' Applies each recorded row interchange as the element is used, so b need not be
			' permuted beforehand.
			ir = index(i)
			sum = b(ir)
			b(ir) = b(i)
			If ii >= 0 Then
				' L has an implied unit diagonal, so the forward pass needs no division.
				For j = ii To i - 1
					sum = sum - a(i, j) * b(j)
				Next j
			ElseIf sum <> 0 Then
				ii = i
			End If
			b(i) = sum
		Next i

		For i = n - 1 To 0 Step -1
			sum = b(i)
			For j = i + 1 To n - 1
				sum = sum - a(i, j) * b(j)
			Next j
			b(i) = sum / a(i, i)
		Next i
	End Sub

	''' <summary>
	''' Replaces a with its LU factors by Crout's method with scaled partial pivoting, leaving U on
	''' and above the diagonal and L below it with an implied unit diagonal. index(j) records the
	''' row swapped into position j. d ends as +1 or -1 by the parity of the swaps, so the
	''' determinant is d times the product of the diagonal. Returns True, with d = 0, only when a
	''' row is entirely zero, and index must already hold n elements.
	''' </summary>
	Private Function Matlud(ByRef a(,) As Double, ByVal n As Integer, ByRef index() As Integer, ByRef d As Double) As Boolean

		Dim big As Double
		Dim dum As Double
		Dim sum As Double
		Dim temp As Double
		Dim imact As Integer

		Dim vv(0 To n - 1) As Double

		d = 1

		For i As Integer = 0 To n - 1
			big = 0
			For j As Integer = 0 To n - 1
				temp = Abs(a(i, j))
				If temp > big Then big = temp
			Next
			If big = 0 Then
				d = 0
				Return True
			End If
			' vv holds the reciprocal of each row's largest magnitude, so candidate pivots are
			' compared relative to their row's scale rather than by absolute size.
			vv(i) = 1 / big
		Next

		' Loop over columns of Crout's method.
		For j As Integer = 0 To n - 1
			For i As Integer = 0 To j - 1
				sum = a(i, j)
				For k As Integer = 0 To i - 1
					sum = sum - a(i, k) * a(k, j)
				Next
				a(i, j) = sum
			Next

			' initialize for search for largest pivot element. 
			big = 0
			For i As Integer = j To n - 1
				sum = a(i, j)
				For k As Integer = 0 To j - 1
					sum = sum - a(i, k) * a(k, j)
				Next
				a(i, j) = sum
				dum = vv(i) * Abs(sum)
				' Because big starts at 0 and the comparison uses >=, imact is always assigned for
				' this column, even when every candidate is zero.
				If dum >= big Then
					big = dum
					imact = i
				End If
			Next
			If j <> imact Then
				' Do we need to interchange rows? Yes, do so...
				For k As Integer = 0 To n - 1
					dum = a(imact, k)
					a(imact, k) = a(j, k)
					a(j, k) = dum
				Next
				' ...and change the parity of d.
				d = -d
				' The scale factor moves with the row that now sits at imact; row j's own factor
				' is no longer needed.
				vv(imact) = vv(j)
			End If
			index(j) = imact
			' The last column has no rows below the diagonal, so it needs no division by its
			' pivot.
			If j <> n - 1 Then
				' Now, finally, divide by the pivot element.
				dum = 1 / a(j, j)
				For i As Integer = j + 1 To n - 1
					a(i, j) = a(i, j) * dum
				Next
			End If
		Next
		Return False
	End Function

	Public Function Inverse() As RiMatrix
	End Function

	Private Function Get2x2Inverse(ByRef A(,) As Double) As Double(,)
	End Function

	Private Function Get3x3Inverse(ByRef A(,) As Double) As Double(,)
	End Function

	Public Shared Function Identity(ByVal Dimension As Integer) As RiMatrix
	End Function

	Public Function Round(Optional ByVal NumDecimalPlaces As Integer = 0) As RiMatrix
	End Function

End Class

Public Class RotationMatrix
	Inherits RiMatrix

	Public Sub New(ByVal RotationAngle As Double, ByVal RotationAxis As Vector)
	End Sub

	Public Shared Operator *(ByVal RotMat1 As RotationMatrix, ByVal RotMat2 As RotationMatrix) As RotationMatrix
	End Operator

	''' <summary>
	''' This is declared without Overrides, so it hides RiMatrix.Inverse, and which one runs depends
	''' on the declared type of the variable it is called through.
	''' </summary>
	Public Function Inverse() As RotationMatrix
	End Function
End Class

Public Class RotationX
	Inherits RotationMatrix
End Class

Public Class RotationY
	Inherits RotationMatrix
End Class

Public Class RotationZ
	Inherits RotationMatrix
End Class

Public Class sRGBMatrix
	Inherits RiMatrix

	Enum SRGBTransformType
		XYZtoRGB = 0
		RGBtoXYZ = 1
	End Enum

	''' <summary>
	''' When arguments are omitted, the transform uses the sRGB_D4500 method and the XYZ-to-RGB
	''' direction.
	''' </summary>
	Public Sub New(Optional ByVal TransformMethod As MeasurementBase.TransformMethod = MeasurementBase.TransformMethod.sRGB_D4500, Optional ByVal TransformType As SRGBTransformType = SRGBTransformType.XYZtoRGB)
	End Sub

End Class

Public MustInherit Class Transformation
	Public MustOverride Function Transform(ByVal v As Vector) As Vector
	Public Overridable Function Clone() As Transformation
	End Function
End Class
