Imports System.Drawing

''' <summary>
''' Experimental class that formats contours in a simple list of PointFs. 
''' Each pair of pointfs defines a line of one unit in length
''' </summary>
Public Class ContourLinesF
	''' <summary>
	''' Same tracing as ContourLines, but on Single data. Level is compared directly, so a
	''' fractional Level such as 0.5 splits values 0 and 1.
	''' </summary>
	Private mLevel As Single
	Private mDataArray(,) As Single
	Private Found As Boolean
	Private mDirection As Direction
	Private mCurrentX As Integer
	Private mCurrentY As Integer
	Private cx As Single
	Private cy As Single
	Private mCoordList As List(Of PointF)
	Private mPosArray(,) As Byte
	Public Property Level As Single
		Get
			Return mLevel

		End Get
		Set(value As Single)
			mLevel = value

		End Set
	End Property
	Public Property DataArray() As Single(,)
		Get
			Return mDataArray

		End Get
		Set(Value(,) As Single)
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
	Public Sub GetContourPoints(CoordList As List(Of PointF))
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

		' Binary mask: 1 when the value is at least Level. With Level 0.5, a pixel of 1.0 is
		' inside and 0.0 is outside.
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

		' Rows are scanned from the top. Each row is searched for a left edge heading Up, then the
		' matching row from the bottom for a right edge heading Down, then a vertical edge against
		' the row above. Column 0 is never a start.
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

		Select Case mDirection
			Case Direction.Up
				mDirection = Direction.Left
				mCurrentY = mCurrentY - 1
			Case Direction.Down
				mDirection = Direction.Right
				mCurrentY = mCurrentY + 1
		End Select


		' The loop ends when the pen point is back at (mCurrentX + 0.5, mCurrentY), closing the
		' outline.
		Do Until cx = CSng(mCurrentX) + 0.5 AndAlso cy = CSng(mCurrentY)
			AddLineSegment(1)

			' Heading Down adds a half-step diagonal after the unit segment.
			If mDirection = Direction.Down Then
				AddLineSegment(2)
			End If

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

	''' <summary>
	''' Mode 1 moves one unit along the heading: Up +x, Down -x, Left -y, Right +y. Any other mode
	''' moves half a unit on each axis. For example, at (2.5, 4) heading Right, mode 1 adds (2.5,4)
	''' to (2.5,5). Points are added in pairs, and the pen moves to the end point.
	''' </summary>
	Private Sub AddLineSegment(LineMode As Integer)
		Dim x As Single
		Dim y As Single
		Dim P1 As PointF
		Dim P2 As PointF

		x = cx
		y = cy
		Select Case mDirection
			Case Direction.Up
				Select Case LineMode
					Case 1
						x += 1
					Case Else
						x += 0.5
						y -= 0.5
				End Select
			Case Direction.Down
				Select Case LineMode
					Case 1
						x -= 1
					Case Else
						x -= 0.5
						y += 0.5
				End Select

			Case Direction.Left
				Select Case LineMode
					Case 1
						y -= 1
					Case Else
						x -= 0.5
						y -= 0.5
				End Select
			Case Direction.Right
				Select Case LineMode
					Case 1
						y += 1
					Case Else
						x += 0.5
						y += 0.5
				End Select

		End Select

		P1 = New PointF(cx, cy)
		P2 = New PointF(x, y)

		mCoordList.Add(P1)
		mCoordList.Add(P2)

		cx = x
		cy = y

	End Sub

End Class
