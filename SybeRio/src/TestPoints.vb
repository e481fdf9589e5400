' Base for test-point layouts: holds one measurement and an array of regions, and gives each
' region's colour on that measurement and their average, caching the colour list for each array.
Imports System.Drawing

Public MustInherit Class TestPoints
#Region "Attributes"
    Protected mMeasurement As MeasurementBase
    Protected mROIArray() As RegionOfInterest
    ''' <summary>
    ''' Cache keyed on the array reference in mColorListSource; replacing the array clears it, but
    ''' changing an element in place does not.
    ''' </summary>
    Private mCIEColorList As List(Of CIEColor) = Nothing
    Private mColorListSource As RegionOfInterest() = Nothing

#End Region

#Region "Public Properties"
    Public Property ROIArray() As RegionOfInterest()
        Get
            Return mROIArray
        End Get
        Set(ByVal Value As RegionOfInterest())
            mROIArray = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The list is built on the first call and reused until a new ROI array is assigned.
    ''' </summary>
    Public Function GetColorList() As List(Of CIEColor)
        If mCIEColorList Is Nothing OrElse mColorListSource IsNot mROIArray Then
            mCIEColorList = New List(Of CIEColor)
            mColorListSource = mROIArray
            '' Loop through all of the ROIs
            For Each ROI As RegionOfInterest In mROIArray
                mCIEColorList.Add(ROI.GetColor(mMeasurement))
            Next
        End If

        Return mCIEColorList
    End Function

    Public Function GetAverageColor() As CIEColor
        Dim i1 As Integer


        If mCIEColorList Is Nothing OrElse mColorListSource IsNot mROIArray Then
            GetColorList()
        End If

        ' An empty region array leaves the list empty, so reading item 0 throws
        ' ArgumentOutOfRangeException; a single colour is returned without division.
        GetAverageColor = mCIEColorList(0)
        If mCIEColorList.Count > 1 Then
            For i1 = 1 To mCIEColorList.Count - 1
                GetAverageColor += mCIEColorList(i1)
            Next i1
            ' Example: three colours are summed and divided by 3, using CIEColor's addition and
            ' division operators.
            GetAverageColor /= CSng(mCIEColorList.Count)
        End If

    End Function
#End Region

End Class
