Option Explicit On
Option Strict On
Imports System.Collections.Generic

Namespace XSection
    ''' <summary>
    ''' Samples CIE X, Y and Z along each present line and adds three series per line, in that
    ''' order.
    ''' </summary>
    Friend Class TristimulusXSection
        Inherits XSectionAnalysisBase

#Region "AVGXSection: Constructor"

        Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
            MyBase.New(measurement, line)
            YAxisTitle = My.Resources.TristimulusValuesString
        End Sub

#End Region

#Region "TristimulusXSection: Analysis"

        Public Overrides Sub Analyze()
            ' An upper bound of 4 gives five slots; only indices 0 to 3 are filled.
            Dim TrisXValues(4) As List(Of Single)
            Dim TrisYValues(4) As List(Of Single)
            Dim TrisZValues(4) As List(Of Single)
            Dim ValuesX(4) As List(Of Single)
            Dim Color As CIEColor = Nothing
            Dim AverageX As Single
            Dim AverageY As Single
            Dim AverageZ As Single

            mMaxValueY = Single.MinValue
            mMinValueY = Single.MaxValue

            ' Covers indices 0 to 3, so mLine needs at least four entries. A shorter array throws
            ' IndexOutOfRangeException.
            For L As Integer = 0 To 3
                If Not (mLine(L) Is Nothing) Then
                    TrisXValues(L) = New List(Of Single)
                    TrisYValues(L) = New List(Of Single)
                    TrisZValues(L) = New List(Of Single)
                    ValuesX(L) = New List(Of Single)

                    InitLine(mLine(L))
                    Do While (NextLinePoint(mLine(L), Color))
                        TrisXValues(L).Add(Color.X)
                        TrisYValues(L).Add(Color.Y)
                        TrisZValues(L).Add(Color.Z)
                        ' mLinePositionX was set by the NextLinePoint call that just returned, so
                        ' this position pairs with the colour sampled there.
                        ValuesX(L).Add(CSng(mLinePositionX))

                        If (L = 0) Then
                            'Calculate Avg of X, Y, Z for Line 1 for statistics
                            AverageX += Color.X
                            AverageY += Color.Y
                            AverageZ += Color.Z

                            'Calculate New Min & Max Values
                            If (Color.X < mMinValueY) Then mMinValueY = Color.X
                            If (Color.X > mMaxValueY) Then mMaxValueY = Color.X
                            If (Color.Y < mMinValueY) Then mMinValueY = Color.Y
                            If (Color.Y > mMaxValueY) Then mMaxValueY = Color.Y
                            If (Color.Z < mMinValueY) Then mMinValueY = Color.Z
                            If (Color.Z > mMaxValueY) Then mMaxValueY = Color.Z
                        End If
                    Loop

                    'Get Average of X, Y, Z for Line 1 for statistics
                    If (L = 0) Then
                        ' NextLinePoint always returns the point at iterator 0, so Count is at
                        ' least 1 here.
                        AverageX = AverageX / TrisXValues(L).Count
                        AverageY = AverageY / TrisYValues(L).Count
                        AverageZ = AverageZ / TrisZValues(L).Count
                    End If

                    '---------------------------------------------------------------------
                    ' Create points for CIE X,Y,Z values
                    '---------------------------------------------------------------------
                    ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("X"), TrisXValues(L), ValuesX(L), GetLineColor(System.Drawing.Color.FromArgb(128, 0, 0), L)))
                    ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("Y"), TrisYValues(L), ValuesX(L), GetLineColor(System.Drawing.Color.Green, L)))
                    ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("Z"), TrisZValues(L), ValuesX(L), GetLineColor(System.Drawing.Color.FromArgb(0, 0, 128), L)))
                End If
                If (L = 0) AndAlso Not (ValuesX(L) Is Nothing) Then
                    mMinValueX = ValuesX(L)(0)
                    mMaxValueX = ValuesX(L)(ValuesX(L).Count - 1)
                End If
            Next

            '---------------------------------------------------------------------
            ' Statistics
            '---------------------------------------------------------------------
            mLineStats1 = My.Resources.AverageString & " XBAR = " & FriendFunctions.RiFormat(AverageX)    ' -- 12.2.        ' KLUDGE: Consider AreaType
            mLineStats2 = My.Resources.AverageString & " YBAR = " & FriendFunctions.RiFormat(AverageY)    ' -- 12.2.        ' KLUDGE: Consider AreaType
            mlineStats3 = My.Resources.AverageString & " ZBAR = " & FriendFunctions.RiFormat(AverageZ)
        End Sub

#End Region

    End Class
End Namespace
