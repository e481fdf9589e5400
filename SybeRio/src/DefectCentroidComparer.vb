' Orders defects by centroid Y and, within a row, by centroid X. With a zero tolerance a row means
' an exactly equal Y. With a positive tolerance, two centroids count as one row when their Y
' values differ by less than the tolerance.
Imports SybeRioCS

Public Class DefectCentroidComparer
    Implements System.Collections.Generic.IComparer(Of Defect)

    Private mYTolerance As Single = 0

    Public Sub New()
    End Sub
    ''' <param name="YTolerance">Y distance between defect centroids that is considered to be identical</param>
    Public Sub New(ByVal YTolerance As Single)
        mYTolerance = YTolerance
    End Sub

    Public Property YTolerance() As Single
        Get
            Return mYTolerance
        End Get
        Set(ByVal Value As Single)
            mYTolerance = Value
        End Set
    End Property

    Public Function Compare(x As Defect, y As Defect) As Integer _
        Implements System.Collections.Generic.IComparer(Of Defect).Compare
        If (mYTolerance = 0) Then
            If (x.Centroid.Y = y.Centroid.Y) Then
                Return x.Centroid.X.CompareTo(y.Centroid.X)
            Else
                Return x.Centroid.Y.CompareTo(y.Centroid.Y)
            End If
        Else
            ' Example: with tolerance 2, centroids at Y 10 and Y 11.5 count as one row and are
            ' ordered by X.
            If (Math.Abs(x.Centroid.Y - y.Centroid.Y) < mYTolerance) Then
                Return x.Centroid.X.CompareTo(y.Centroid.X)
            Else
                Return x.Centroid.Y.CompareTo(y.Centroid.Y)
            End If
        End If
    End Function
End Class
