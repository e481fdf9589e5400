Partial Public Class Measurement

    ''' <summary>Guards the running minimum and maximum while rows are processed in parallel.</summary>
    Private ReadOnly mQuantityArrayLock As New Object

    ''' <summary>
    ''' One row of BuildQuantityArray for the colorimetric quantities, as MeasurementF builds them:
    ''' each pixel of the row is made a colour from X, Y and Z (times TrisScaleFactor) and QA gets
    ''' its Cx, Cy, u, v, CCT or DeltaUV (from CIEReference); any other quantity gives 0. The row's
    ''' smallest and largest values are merged into MinValue and MaxValue and returned as
    ''' {minimum, maximum}. RowX, RowY and RowZ may be given as buffers of one row; when Nothing, the
    ''' row makes its own.
    ''' </summary>
    Private Function ProcessQAArray(ByVal Quantity As QuantityEnum, ByVal Row As Integer, ByRef MinValue As Single, ByRef MaxValue As Single,
                                    ByVal QA As Single(,), ByVal RowX As Single(), ByVal RowY As Single(), ByVal RowZ As Single()) As Single()
        Dim NbrCols As Integer = mTrisY.GetUpperBound(0) + 1
        If RowX Is Nothing OrElse RowX.Length < NbrCols Then RowX = New Single(NbrCols - 1) {}
        If RowY Is Nothing OrElse RowY.Length < NbrCols Then RowY = New Single(NbrCols - 1) {}
        If RowZ Is Nothing OrElse RowZ.Length < NbrCols Then RowZ = New Single(NbrCols - 1) {}
        For Col As Integer = 0 To NbrCols - 1
            RowY(Col) = mTrisY(Col, Row) * mTrisScaleFactor
            If mTrisX IsNot Nothing Then RowX(Col) = mTrisX(Col, Row) * mTrisScaleFactor
            If mTrisZ IsNot Nothing Then RowZ(Col) = mTrisZ(Col, Row) * mTrisScaleFactor
        Next
        Dim RowMin As Single = Single.MaxValue
        Dim RowMax As Single = Single.MinValue
        Dim c As New CIEColor
        For Col As Integer = 0 To NbrCols - 1
            c.SetTristimulus(RowX(Col), RowY(Col), RowZ(Col))
            Dim Value As Single
            Select Case Quantity
                Case QuantityEnum.Cx
                    Value = c.Cx
                Case QuantityEnum.Cy
                    Value = c.Cy
                Case QuantityEnum.u
                    Value = c.u
                Case QuantityEnum.v
                    Value = c.v
                Case QuantityEnum.CCT
                    Value = c.CCTemp
                Case QuantityEnum.DeltaUV
                    Value = c.DeltaUV(mCIEReference)
                Case Else
                    Value = 0
            End Select
            QA(Col, Row) = Value
            RowMin = Math.Min(RowMin, Value)
            RowMax = Math.Max(RowMax, Value)
        Next
        SyncLock mQuantityArrayLock
            MinValue = Math.Min(MinValue, RowMin)
            MaxValue = Math.Max(MaxValue, RowMax)
        End SyncLock
        Return New Single() {RowMin, RowMax}
    End Function

    ''' <summary>
    ''' Merges one worker's {minimum, maximum} into MinValue and MaxValue.
    ''' </summary>
    Private Sub QuantityArrayFinally(ByVal Local As Single(), ByRef MinValue As Single, ByRef MaxValue As Single)
        SyncLock mQuantityArrayLock
            MinValue = Math.Min(MinValue, Local(0))
            MaxValue = Math.Max(MaxValue, Local(1))
        End SyncLock
    End Sub

End Class
