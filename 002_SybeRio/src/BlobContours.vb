Imports System.Drawing
Imports SybeRioCS

''' <summary>
''' Collects contour segments of the given defects at every gray level, sorted by ascending length
''' so the shortest come first.
''' </summary>
Public Class BlobContours
	Private mDefectList As List(Of Defect)
	Private mm As Measurement
	Private mContourList As List(Of ContourLineF)
	Private mObjArray(,) As Short


	''' <summary>
	''' Construct the BlobContours object and find the indivdual contours.
	''' </summary>
	Public Sub New(ROIDefect As ROIDefect, m As Measurement)
		Dim DefectList As New List(Of Defect)
		DefectList.Add(ROIDefect)
		InitializeContours(DefectList, m)
	End Sub

	''' <summary>
	''' Construct the BlobContours object and find the indivdual contours for each defect in the list of ROIDefects.
	''' </summary>
	Public Sub New(ROIDefectList As List(Of ROIDefect), m As Measurement, Optional MakeContours As Boolean = False)
		Dim DefectList As New List(Of Defect)
		Dim Defect As Defect
		Dim i As Integer
		For i = 0 To ROIDefectList.Count - 1
			Defect = ROIDefectList.Item(i)
			If MakeContours Then
				' With MakeContours the outline is first built from the first image record and the
				' selected ROI's layer. Defects still without Contours are left out.
				SybeRioCS.Blob.GetContourOutlineF(Defect, m.mSourceImageSet.ImageData(0).ImageRecordList.Item(0), m.mWorkingROIDefs.SelectedROI.LayerIndex)
			End If
			If Defect.Contours IsNot Nothing Then DefectList.Add(Defect)
		Next
		InitializeContours(DefectList, m)
	End Sub

	''' <summary>
	''' Construct the BlobContours object and find the indivdual contours for each DefectBase in the list of DefectBases.
	''' </summary>
	Public Sub New(DefectBaseList As List(Of DefectBase), m As Measurement, Optional MakeContours As Boolean = False)
		Dim DefectList As New List(Of Defect)
		' Each DefectBase is cast to Defect, so an element of another type throws
		' InvalidCastException. Round defects are also left out.
		For Each Defect As Defect In DefectBaseList
			If MakeContours Then Blob.GetContourOutlineF(Defect, m.mSourceImageSet.ImageData(0).ImageRecordList.Item(0), m.mWorkingROIDefs.SelectedROI.LayerIndex)
			If Defect.Contours IsNot Nothing AndAlso Not Defect.IsRoundDefect Then DefectList.Add(Defect)
		Next
		InitializeContours(DefectList, m)

	End Sub

	''' <summary>
	''' Construct the BlobContours object and find the indivdual contours for each defect in DefectList
	''' </summary>
	Public Sub New(DefectList As List(Of Defect), m As Measurement)
		InitializeContours(DefectList, m)

	End Sub

	Private Sub InitializeContours(DefectList As List(Of Defect), m As Measurement)
		Dim RonPen As New Pen(Color.Red)
		Dim GonPen As New Pen(Color.Green)
		Dim mContourLineFList As List(Of LineF)
		Dim ContourList As New List(Of ContourLineF)
		Dim ContourLineF As ContourLineF
		Dim LineF As LineF

		' With no measurement 256 levels are assumed. GetContourLines returns Nothing when mm is
		' Nothing, so no segments are added. With GrayLevels 256, mObjArray is (255,1) and levels
		' 0 to 255 are traced.
		Dim MaxLevel As Short = 256
		If m IsNot Nothing Then MaxLevel = m.mSourceImageSet.ImageData(0).ImageRecordList.Item(0).GrayLevels
		ReDim mObjArray(MaxLevel - 1, 1)
		mDefectList = DefectList
		mm = m

		For i As Integer = 0 To MaxLevel - 1
			mObjArray(i, 0) = 0
			mObjArray(i, 1) = 0
			mContourLineFList = GetContourLines(i)
			If mContourLineFList IsNot Nothing Then
				For j As Integer = 0 To mContourLineFList.Count - 1
					LineF = mContourLineFList.Item(j)
					' i runs from 0 upward and is never negative, so every segment gets the red
					' pen.
					If i >= 0 Then
						ContourLineF = New ContourLineF(LineF, RonPen)
					Else
						ContourLineF = New ContourLineF(LineF, GonPen)
					End If
					ContourList.Add(ContourLineF)
				Next
			End If
		Next
		GonPen.Dispose()
		' The sort is ascending by Line.Length. List.Sort is not stable, so equal lengths keep no
		' fixed order.
		ContourList.Sort(Function(tt1, tt2) tt1.Line.Length.CompareTo(tt2.Line.Length))
		mContourList = ContourList

	End Sub

	Public ReadOnly Property ContourList As List(Of ContourLineF)
		Get
			Return mContourList

		End Get
	End Property

	''' <summary>
	''' Returns a new list of the non-Nothing entries, or Nothing when there are none, so callers
	''' must test for Nothing.
	''' </summary>
	Public ReadOnly Property ContourList(Index As Integer) As List(Of ContourLineF)
		Get
			Dim ContourLineF As ContourLineF
			Dim List As List(Of ContourLineF) = New List(Of ContourLineF)
			For i As Integer = 0 To mContourList.Count - 1
				ContourLineF = mContourList.Item(i)
				If ContourLineF IsNot Nothing Then List.Add(ContourLineF)
			Next
			If List.Count = 0 Then List = Nothing
			Return List

		End Get
	End Property

	''' <summary>
	''' Get contours of all defects at the gray level specified by Level.
	''' </summary>
	''' <returns>A list of coordinate points that define the countours of the defects</returns>
	Private Function GetContourLines(Level As Short) As List(Of LineF)
		Dim Rect As Rectangle
		Dim CoordList As List(Of LineF)
		If mm IsNot Nothing Then
			' The rectangle covers the whole chip array, so any defect overlapping it is copied
			' into the test image.
			Rect = New Rectangle(0, 0, SybeRioCS.GlobalData.ChipMaxArrayWidth, SybeRioCS.GlobalData.ChipMaxArrayHeight)
			CoordList = GetContourLines(Level, Rect)
		Else
			CoordList = Nothing
		End If
		Return CoordList
	End Function

	''' <summary>
	''' Get contours of all defects at the gray level specified by Level
	''' within a rectangular region
	''' </summary>
	''' <returns>A list of coordinate points that define the countours of the defects
	''' within a rectangular region
	''' </returns>
	Private Function GetContourLines(Level As Short, Rect As Rectangle) As List(Of LineF)
		Dim TestLevel As Short
		Dim TestLevelF As Single
		Dim TestImage(,) As Short
		Dim TestByteImage(,) As Byte
		Dim mByteDataArray(,) As Byte
		Dim mFloatDataArray(,) As Single
		Dim FloatContourLines As List(Of LineF)
		Dim i, j, k, l, xOffset, yOffset As Integer
		Dim SaveRon As Short
		Dim SaveGon As Short
		Dim g As Blob
		Dim CoordList As List(Of LineF)
		Dim TestLevelRemainder As Short
		Dim BlobWidth As Integer
		Dim BlobHeight As Integer
		Dim Contours As ContourLines2

		' With no defects the level gives Nothing, and InitializeContours adds no segments for it.
		If mDefectList Is Nothing Then Return Nothing
		If mDefectList.Count = 0 Then Return Nothing

		mObjArray(Level, 0) = 0
		mObjArray(Level, 1) = 0
		' One test image per level is shared by all defects. A later defect overwrites pixels it
		' shares with an earlier one.
		ReDim TestImage(Rect.Width - 1, Rect.Height - 1)
		ReDim TestByteImage(TestImage.GetUpperBound(0), TestImage.GetUpperBound(1))

		For Each mDefect As Defect In mDefectList

			' ReDim bounds are inclusive, so the buffer is (Width+1) by (Height+1).
			ReDim mByteDataArray(mDefect.Bounds.Width, mDefect.Bounds.Height)

			' Non-blob defects are cloned before conversion. A blob is used as-is, so its
			' conversion below acts on the listed object itself.
			Select Case mDefect.isBlob
				Case True
					g = mDefect
				Case False
					g = mDefect.Clone
			End Select

			If mDefect.isBlot Then
				g = mDefect.Clone
				g.ConvertToBlob()
				g.ConvertToSourceCoordinates()
			End If

			If mDefect.isBlob Then g.ConvertToSourceCoordinates()

			TestLevel = Level
			' The remainder is zero when Level+1 is a multiple of MaxThreshLevels. For example,
			' with 256 thresholds and Level 255 it is 256 Mod 256 = 0.
			TestLevelRemainder = (Level + 1) Mod SybeRioCS.GlobalData.MaxThreshLevels

			' Normally the threshold is one above Level. With a saturated LUT at the top band it
			' stays at Level.
			If Level >= 0 Then	'' Recall that the negative levels are the gons.
				TestLevel += 1

				If mm.mSourceImageSet.ImageData(0).ImageRecordList.Item(0).LUT.IsSaturated = True AndAlso TestLevelRemainder = 0 Then
					TestLevel = Level
				End If
			End If

			With g.Bounds
				' Defects whose bounds do not overlap Rect add nothing to the test image.
				If .Left < Rect.Right AndAlso .Right > Rect.Left AndAlso .Top < Rect.Bottom AndAlso .Bottom > Rect.Top Then
					xOffset = .Left
					yOffset = .Top
					BlobWidth = g.Bounds.Width
					BlobHeight = g.Bounds.Height

					''**New test code is below:

					g.GetExtendedGrayLevels(TestLevel, mByteDataArray)
					For j = 0 To BlobWidth - 1
						If j + xOffset >= Rect.Left AndAlso j + xOffset < Rect.Right Then
							For k = 0 To BlobHeight - 1
								If k + yOffset >= Rect.Top AndAlso k + yOffset < Rect.Bottom Then
									' Pixels outside Rect are clipped. Because Rect starts at 0,0,
									' the image index equals the source coordinate.
									TestByteImage(j + xOffset - Rect.Left, k + yOffset - Rect.Top) = CByte(mByteDataArray(j, k))
								End If
							Next
						End If
					Next

					''***End new test code
				End If
			End With
		Next

		' TestLevel depends only on Level and the LUT, so it is the same for every defect in the
		' loop.
		If TestLevel >= GlobalData.MaxThreshLevels Then
			''This case is only true when a blob is being dealt with.  In this case values
			''in the tset image can be as large as 255, but at this level a value of
			''256 is needed for a contour segment

			SaveRon = mm.Ron
			SaveGon = mm.Gon
			mm.Ron = CShort(TestLevel - 1)
			mm.Gon = CShort(TestLevel - 2)
			FloatContourLines = New List(Of LineF)
			Contours = New ContourLines2
			' A byte cannot reach 256. For example, TestLevel 256 traces at threshold 255.
			Contours.Level = CSng(TestLevel - 1)
			Contours.DataArray = TestByteImage
			' The trace follows only the first outline found, so each level gives at most one
			' closed contour across all defects.
			Contours.GetContourPoints(FloatContourLines)
			mm.Ron = SaveRon
			mm.Gon = SaveGon
			Return FloatContourLines
		ElseIf TestLevel = 0 Then
			''This case is only true when a blob is being dealt with.  In this case
			''a value of -1 needed for a contour segment.

			SaveRon = mm.Ron
			SaveGon = mm.Gon
			mm.Ron = CShort(TestLevel + 1)
			mm.Gon = CShort(TestLevel - 1)
			FloatContourLines = New List(Of LineF)
			Contours = New ContourLines2
			' Threshold 1 is used because a threshold of 0 would mark every byte pixel as inside.
			Contours.Level = CSng(TestLevel + 1)
			Contours.DataArray = TestByteImage
			Contours.GetContourPoints(FloatContourLines)
			mm.Ron = SaveRon
			mm.Gon = SaveGon
			Return FloatContourLines
		Else
			''This case is only true when a blob is being dealt with.


			SaveRon = mm.Ron
			SaveGon = mm.Gon
			mm.Ron = CShort(TestLevel)
			mm.Gon = CShort(TestLevel - 2)
			FloatContourLines = New List(Of LineF)
			Contours = New ContourLines2
			' For example, Level 99 gives TestLevel 100, and pixels of 100 or more count as
			' inside.
			Contours.Level = CSng(TestLevel)
			Contours.DataArray = TestByteImage
			Contours.GetContourPoints(FloatContourLines)
			mm.Ron = SaveRon
			mm.Gon = SaveGon

			Return FloatContourLines
		End If


	End Function

End Class
