Imports System.Drawing

''' <summary>
''' Experimental class that formats contours in a simple list of PointFs. 
''' Each pair of pointfs defines a line of one unit in length
''' </summary>
Partial Public Class ContourLines2
	''' <summary>
	''' Traces one boundary of the region where DataArray is at or above Level. The boundary is
	''' appended as LineF segments to the list passed in.
	''' </summary>
	Private mLevel As Single
	Private mDataArray(,) As Byte
	Private Found As Boolean
	Private mDirection As Direction
	Private mCurrentX As Integer
	Private mCurrentY As Integer
	Private cx As Single
	Private cy As Single
	Private mCoordList As List(Of LineF)
	Private mPosArray(,) As Byte
	Public Property Level As Single
		Get
			Return mLevel

		End Get
		Set(value As Single)
			mLevel = value

		End Set
	End Property
	Public Property DataArray() As Byte(,)
		Get
			Return mDataArray

		End Get
		Set(Value(,) As Byte)
			mDataArray = Value

		End Set
	End Property
	Private Enum Direction As Integer
		Down = 1
		Right = 2
		Up = 3
		Left = 4
	End Enum

	''' <summary>
	''' Create a list of PointFs that define short lines (segments) of length 1
	''' Each pair of PointFs in the list defines a segment.
	''' </summary>
	''' <param name="CoordList">a list of PointF's</param>
	Public Sub GetContourPoints(CoordList As List(Of LineF))
		''This block of code starts at the upper left corner of the scan area and looks for the first transition from white to black.  Once this is found the value of mCurrentX and mCurrentY will equal the x and y coordinates of the first black pixel found.

		''****************************************
		Dim i As Integer
		Dim j As Integer

		Dim NumCols As Integer
		Dim NumRows As Integer

		mCoordList = CoordList
		If mDataArray Is Nothing Then
			Exit Sub
		End If
		NumCols = mDataArray.GetUpperBound(0) + 1
		NumRows = mDataArray.GetUpperBound(1) + 1

		' Binary mask: 1 when the value is at least Level. With Level 100, a pixel of 100 is
		' inside and 99 is outside.
		ReDim mPosArray(mDataArray.GetUpperBound(0), mDataArray.GetUpperBound(1))

		For i = 0 To NumCols - 1
			For j = 0 To NumRows - 1
				If CSng(mDataArray(i, j)) >= mLevel Then
					mPosArray(i, j) = 1
				Else
					mPosArray(i, j) = 0
				End If
			Next
		Next

		' Rows are scanned from the top. Each row is searched in order for a left edge (0 then 1,
		' heading Up), then the matching row from the bottom for a right edge (1 then 0, heading
		' Down), then a vertical edge against the row above. Column 0 is never a start because j
		' begins at 1.
		Found = False
		For i = 0 To NumRows - 1
			For j = 1 To NumCols - 1
				If mPosArray(j, i) = 1 AndAlso mPosArray(j - 1, i) = 0 Then
					Found = True
					mCurrentX = j
					mCurrentY = i
					mDirection = Direction.Up
					Exit For
				End If
			Next
			If Found Then
				Exit For
			Else
				For j = 1 To NumCols - 1
					If mPosArray(j, NumRows - i - 1) = 0 AndAlso mPosArray(j - 1, NumRows - i - 1) = 1 Then
						Found = True
						mCurrentX = j
						mCurrentY = NumRows - i - 1
						mDirection = Direction.Down
						Exit For
					End If
				Next
			End If

			If Found Then
				Exit For
			Else
				''**New code

				''PURPOSE: This else block is present in case a protrusion from smooth blob is thin enough 
				''that the contour at the level indicated in this routine creates a closed loop at the tip of the
				''protrusion that doesn't touch the main, solid, portion of the blob.  Such a closed loop
				''will not be found if this else block is not present.  In that case the closed loop will be detached
				''from the main body of the solid blob and the loop will be larger than it should be.

				For j = 1 To NumCols - 1
					If i > 0 Then
						If mPosArray(j, i) = 0 AndAlso mPosArray(j, i - 1) = 1 Then
							mCurrentX = j
							mCurrentY = i
							mDirection = Direction.Up
							Found = True
							Exit For
						End If
					End If
				Next
				If Found Then Exit For
			End If
		Next

		' With no transition the list is left unchanged.
		If Not Found Then Exit Sub

		cx = CSng(mCurrentX) + 0.5
		cy = CSng(mCurrentY)
		AddLineSegment(1)
		If mCurrentX = 0 Then Exit Sub
		' A start in the last column stops after one segment instead of walking from the array
		' edge.
		If mCurrentX = NumCols - 1 Then Exit Sub
		If cy = 0 Then Exit Sub
		If cy = CSng(NumRows) Then Exit Sub

		' The first move turns the walk off the starting edge before the loop begins.
		Select Case mDirection
			Case Direction.Up
				mDirection = Direction.Left
				mCurrentY = mCurrentY - 1
			Case Direction.Down
				mDirection = Direction.Right
				mCurrentY = mCurrentY + 1
		End Select


		' The loop ends only when the pen point returns to the start cell's point (mCurrentX +
		' 0.5, mCurrentY), which closes the outline.
		Do Until cx = CSng(mCurrentX) + 0.5 AndAlso cy = CSng(mCurrentY)
			AddLineSegment(1)

			' Heading Down adds a half-step diagonal segment after the unit segment.
			If mDirection = Direction.Down Then
				AddLineSegment(2)
			End If

			' Each heading tests one neighbouring mask pixel to decide which way to turn next.
			Select Case mDirection
				Case Direction.Right
					If mPosArray(mCurrentX, mCurrentY - 1) = 0 Then
						mDirection = Direction.Up
						If mCurrentY > 0 Then mCurrentY -= 1
					Else
						mDirection = Direction.Down
						mCurrentY += 1
					End If

				Case Direction.Up
					If mPosArray(mCurrentX - 1, mCurrentY) = 0 Then
						mDirection = Direction.Left
						If mCurrentX > 0 Then mCurrentX -= 1
					Else
						mDirection = Direction.Right
						mCurrentX += 1
					End If

				Case Direction.Left
					If mPosArray(mCurrentX, mCurrentY) = 0 Then
						mDirection = Direction.Down
						mCurrentY += 1
					Else
						mDirection = Direction.Up
						mCurrentY -= 1
					End If

				Case Direction.Down
					If mPosArray(mCurrentX - 1, mCurrentY - 1) = 0 Then
						mDirection = Direction.Right
						If mCurrentX <= NumCols - 2 Then mCurrentX += 1
					Else
						mDirection = Direction.Left
						mCurrentX -= 1
					End If

			End Select

		Loop

	End Sub
End Class
