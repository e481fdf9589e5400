' Pairs a contour line with the pen used to draw it; BlobContours makes one per traced segment,
' all sharing one red pen, and sorts them by line length.
Imports System.Drawing

Public Class ContourLineF
	Private mLine As LineF
	Private mPen As Pen

	Public Sub New()

	End Sub

	Public Sub New(Line As LineF, Pen As Pen)
		mLine = Line
		mPen = Pen

	End Sub

	Public Property Line As LineF
		Get
			Return mLine

		End Get
		Set(value As LineF)
			mLine = value

		End Set
	End Property

	Public Property Pen As Pen
		Get
			Return mPen

		End Get
		Set(value As Pen)
			mPen = value

		End Set
	End Property

	''' <summary>
	''' The copy shares the same Pen object, so disposing either copy's pen affects both.
	''' </summary>
	Public Function Clone() As ContourLineF
		Return New ContourLineF(mLine, mPen)

	End Function

End Class
