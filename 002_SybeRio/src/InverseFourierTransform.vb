#Region "Imports statements"

Imports AI_Core
Imports SybeRioCS

#End Region

''' <summary>
''' This process can be used to execute the Inverse Fourier Transform Operation on complex data.
''' </summary>
Public Class InverseFourierTransform
	Inherits ImageProcessBase

	''' <summary>
	''' The column and row counts are stored apart from OriginalSize, so the data's layout and the
	''' original image size are independent values.
	''' </summary>
	Private mNbrCols, mNbrRows As Integer
	Private mOriginalSize As Size
	Private mPaddingMethod As Fourier.PaddingMethod

	''' <summary>
	''' This routine does the data validation and assignment of private variables.
	''' </summary>
	''' <param name="Data">The data to be transformed.</param>
	Public Sub New(ByVal Data As Fourier.ComplexF(), _
				   ByVal NbrCols As Integer, ByVal NbrRows As Integer, _
				   ByVal OriginalSize As Size, ByVal PaddingMethod As Fourier.PaddingMethod)

	End Sub

	Public Overrides Sub Execute()

	End Sub

	Public Property Data As Fourier.ComplexF()
		Get
			Return Nothing
		End Get

		Set(value As Fourier.ComplexF())
		End Set
	End Property

	''' <summary>
	''' Data is passed ByRef, so the caller's array variable can be replaced, not only read.
	''' </summary>
	Private Function TakeRealPart(ByRef Data As Fourier.ComplexF()) As Single(,)

		Return Nothing
	End Function

End Class
