' Serves eight test color samples as PointF arrays, built once into a shared list on first indexed
' access.
Partial Public Class CRI_TestColorSample

    Private Shared CRI_TCS As List(Of PointF())

    Public ReadOnly Property Count As Integer
        Get
            Return 8
        End Get
    End Property

    Default Public ReadOnly Property TCS(ByVal SampleNbr As Integer) As PointF()
        Get
            If CRI_TCS Is Nothing Then InitializeTCSData()
            ' Sample numbers are one-based, so sample 1 reads list index 0; numbers above the list
            ' size give Nothing.
            If SampleNbr <= CRI_TCS.Count Then
                Return CRI_TCS(SampleNbr - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub InitializeTCSData()
        CRI_TCS = New List(Of PointF())

        LoadTCS1()
        LoadTCS2()
        LoadTCS3()
        LoadTCS4()
        LoadTCS5()
        LoadTCS6()
        LoadTCS7()
        LoadTCS8()
    End Sub

End Class
