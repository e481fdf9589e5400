#Region "Imports statements"

Imports AI_Core
Imports SybeRioCS

#End Region

''' <summary>
''' This process can be used to execute a FourierTransform operation on image data.
''' </summary>
Public Class FourierTransform
	Inherits ImageProcessBase

	''' <summary>
	''' The constructor's default padding is whichever Fourier.PaddingMethod member has the value
	''' zero. Reordering that enum changes the default.
	''' </summary>
	Private mPaddingMethod As Fourier.PaddingMethod
	Private mNewSize As Size

	''' <summary>
	''' This routine does the data validation and assignment of private variables.
	''' </summary>
	''' <param name="ImgArr">The data to be transformed.</param>
	Public Sub New(ByVal ImgArr As Single(,), _
				   Optional ByVal PaddingMethod As Fourier.PaddingMethod = CType(0, Fourier.PaddingMethod))

	End Sub

	Public Overrides Sub Execute()

	End Sub

	''' <summary>
	''' This Routine calculates the smallest power of two rectangle that could contain an image of the original size.
	''' </summary>
	''' <param name="OriginalSize">The original image size</param>
	''' <returns>A Hopefully smaller image size</returns>
	Public Shared Function CalculateFFTSize(ByVal OriginalSize As Size) As Size

		Return Nothing
	End Function

	'The results complex number version of the Fourier Transform
	Public ReadOnly Property Data As Fourier.ComplexF()
		Get
			Return Nothing
		End Get
	End Property

	Public Property PaddingMethod As Fourier.PaddingMethod
		Get
			Return mPaddingMethod
		End Get

		Set(value As Fourier.PaddingMethod)
			mPaddingMethod = value
		End Set
	End Property

	''' <summary>
	''' Callers can only read the padded size. Only this class can assign mNewSize.
	''' </summary>
	Public ReadOnly Property NewSize As Size
		Get
			Return mNewSize
		End Get
	End Property

End Class
