' Keeps a list of colored value bands and shows each one as a row in a grid, with a solid color
' swatch and a range label. Adding or clearing bands changes the list and the grid together,
' recomputes the grid's content height, and then calls CheckSize to fit the grid and its scrollbar
' to the control. PerformIsometricAnalysis runs each band against a measurement, choosing an
' intensity or illuminance calculation, and writes the results into the band and into the grid row
' with the same index. That index match holds because AddItem and Clear always change the list and
' the rows together.
Partial Class Legend

    'private members
    Private mItems As List(Of LegendItem) = New List(Of LegendItem)
    ''' <summary>
    ''' Column header height plus the height of every row. CheckSize compares the control's height
    ''' against it.
    ''' </summary>
    Private TotalHeight As Integer
    Private mTitle As String

    'public properties
    Public ReadOnly Property Items() As List(Of LegendItem)
        Get
            ' Returns the live list itself. Adding to it directly adds no grid row, so item i
            ' would no longer match row i, which PerformIsometricAnalysis depends on.
            Return mItems
        End Get
    End Property

    ''' <summary>
    ''' The label is the formatted lower value, " - ", then the formatted upper value. The same text
    ''' goes into the stored item and into the grid row.
    ''' </summary>
    Public Sub AddItem(ByVal LegendColor As Color, ByVal LowerValue As Single, ByVal UpperValue As Single)
        Dim s As String = FriendFunctions.RiFormat(LowerValue) + " - " + FriendFunctions.RiFormat(UpperValue)
        mItems.Add(New LegendItem(LegendColor, LowerValue, UpperValue, s))

        'add a new band to the datagridview for this color
        Dim b As New Bitmap(10, 10)
        ' Paints every pixel of a 10x10 bitmap so the first grid column shows a solid swatch of
        ' the band color.
        For i As Integer = 0 To 9
            For j As Integer = 0 To 9
                b.SetPixel(i, j, LegendColor)
            Next
        Next

        ' Cell order is swatch, then label, so the grid's first two columns must be the image and
        ' text columns.
        LegendDataGridView.Rows.Add(b, s)

        'keep track of the datagridview's total height
        TotalHeight = LegendDataGridView.ColumnHeadersHeight
        For count As Integer = 0 To LegendDataGridView.RowCount - 1
            TotalHeight += LegendDataGridView.Rows(count).Height
        Next

        CheckSize()
    End Sub

    ''' <summary>
    ''' An open-ended band: no upper value is passed, and the label ends in " - " with nothing after
    ''' it.
    ''' </summary>
    Public Sub AddItem(ByVal LegendColor As Color, ByVal LowerValue As Single)
        Dim s As String = FriendFunctions.RiFormat(LowerValue) + " - "
        mItems.Add(New LegendItem(LegendColor, LowerValue, s))

        'add a new band to the datagridview for this color
        Dim b As New Bitmap(10, 10)
        For i As Integer = 0 To 9
            For j As Integer = 0 To 9
                b.SetPixel(i, j, LegendColor)
            Next
        Next

        LegendDataGridView.Rows.Add(b, s)

        'keep track of the datagridview's total height
        TotalHeight = LegendDataGridView.ColumnHeadersHeight
        For count As Integer = 0 To LegendDataGridView.RowCount - 1
            TotalHeight += LegendDataGridView.Rows(count).Height
        Next

        CheckSize()
    End Sub

    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal value As String)
            mTitle = value
            ' Column 1 is the range label column, so the title appears above the band labels.
            LegendDataGridView.Columns(1).HeaderText = mTitle
        End Set
    End Property

    'public subroutines
    Public Sub Clear()
        mItems.Clear()
        LegendDataGridView.Rows.Clear()
        ' With no rows left, the content height is only the header height.
        TotalHeight = LegendDataGridView.ColumnHeadersHeight
        CheckSize()
    End Sub

    Private Sub Legend_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        CheckSize()
    End Sub

    ''' <summary>
    ''' If the control is shorter than the content, the grid fills the control and scrolls
    ''' vertically, and the control stays enabled so the scrollbar can be used. Otherwise the grid
    ''' shrinks to its content with no scrollbar, and the control is disabled.
    ''' </summary>
    Private Sub CheckSize()
        If Me.Height < TotalHeight Then
            LegendDataGridView.ScrollBars = ScrollBars.Vertical
            LegendDataGridView.Height = Me.Height
            Me.Enabled = True
        Else
            LegendDataGridView.ScrollBars = ScrollBars.None
            LegendDataGridView.Height = TotalHeight
            Me.Enabled = False
        End If
    End Sub

    Public Sub PerformIsometricAnalysis(ByVal m As MeasurementF)

        ' With no measurement, neither the items nor the grid are changed.
        If m Is Nothing Then Exit Sub

        For i As Integer = 0 To Items.Count - 1

            'perform the analysis for this item
            If m.PhotometricTerm = PhotometricTermType.Intensity Then
                PerformIsoIntensityAnalysis(m, Items(i))
            Else
                PerformIsoIlluminanceAnalysis(m, Items(i))
            End If

            'update this item in the data grid view
            LegendDataGridView.Rows(i).Cells(AvgValueBetweenColumn.Index).Value = Items(i).AvgValueBetween
            LegendDataGridView.Rows(i).Cells(AvgValueAboveLowerValueColumn.Index).Value = Items(i).AvgValueAboveLowerValue
            LegendDataGridView.Rows(i).Cells(FluxBetweenColumn.Index).Value = Items(i).FluxBetween
            LegendDataGridView.Rows(i).Cells(FluxAboveLowerValueColumn.Index).Value = Items(i).FluxAboveLowerValue

            LegendDataGridView.Rows(i).Cells(AreaBetweenColumn.Index).Value = Items(i).AreaBetween
            LegendDataGridView.Rows(i).Cells(AreaAboveLowerValueColumn.Index).Value = Items(i).AreaAboveLowerValue
            LegendDataGridView.Rows(i).Cells(WidthColumn.Index).Value = Items(i).Width
            LegendDataGridView.Rows(i).Cells(HeightColumn.Index).Value = Items(i).Height
        Next

        'show the units on the column headers
        LegendDataGridView.Columns(WidthColumn.Index).HeaderText = "Width " & UOM.GetDistanceUOMLabel(m.DistanceUnit, m.PhotometricTerm, True, True)
        LegendDataGridView.Columns(HeightColumn.Index).HeaderText = "Height " & UOM.GetDistanceUOMLabel(m.DistanceUnit, m.PhotometricTerm, True, True)
    End Sub

    Private Sub PerformIsoIlluminanceAnalysis(ByVal m As MeasurementF, ByVal LegendItem As LegendItem)
        If m Is Nothing Then Exit Sub

        Dim IlluminanceArray(,) As Single = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim FluxBetween_Counts As Double = 0.0
        Dim FluxAboveLower_Counts As Double = 0.0
        Dim NbrAreaBetween As Integer = 0
        Dim NbrAreaAbove As Integer = 0
        Dim LowerValue As Single = LegendItem.LowerValue
        Dim UpperValue As Single
        ' An infinite upper bound is replaced by Single.MaxValue. No finite sample is greater than
        ' that, so every finite value at or above LowerValue counts as "between".
        If LegendItem.UpperValue = Single.PositiveInfinity Then
            UpperValue = Single.MaxValue
        Else
            UpperValue = LegendItem.UpperValue
        End If
        ' The column and row bounds start inverted: the minimums start at the last index and the
        ' maximums start at 0. The first matching cell then sets both ends.
        Dim Col1 As Integer = m.NbrCols - 1
        Dim Col2 As Integer = 0
        Dim Row1 As Integer = m.NbrRows - 1
        Dim Row2 As Integer = 0

        Dim z As Single
        For i As Integer = 0 To IlluminanceArray.GetUpperBound(0)           'NbrCols
            For j As Integer = 0 To IlluminanceArray.GetUpperBound(1)       'NbrRows
                z = IlluminanceArray(i, j)
                ' Lower 10 and upper 20: z=25 counts only toward "above lower", z=15 counts toward
                ' both totals, and z=5 counts toward neither. Only "between" cells extend the
                ' bounding box.
                If z > UpperValue Then
                    ' Add to the above lower flux
                    FluxAboveLower_Counts += z
                    NbrAreaAbove += 1

                ElseIf z >= LowerValue Then
                    ' Add to the between flux and the above lower flux
                    FluxBetween_Counts += z
                    NbrAreaBetween += 1
                    FluxAboveLower_Counts += z
                    NbrAreaAbove += 1

                    ' update our outermost border points in terms of cell # (not distance)
                    Col1 = Math.Min(i, Col1)
                    Col2 = Math.Max(i, Col2)
                    Row1 = Math.Min(j, Row1)
                    Row2 = Math.Max(j, Row2)
                End If
            Next
        Next

        ' With no matching cells, Col2 and Row2 are set equal to Col1 and Row1, which are still at
        ' the last index. Width and Height then come out as 0.
        If NbrAreaBetween = 0 Then
            LegendItem.FluxBetween = 0
            LegendItem.AvgValueBetween = 0
            Col2 = Col1
            Row2 = Row1
        Else
            ' Flux is the summed counts times the area of one cell (ScaleFactorCol *
            ' ScaleFactorRow). The average is the mean count times the photometric conversion
            ' factor.
            LegendItem.FluxBetween = CSng(m.ScaleFactorCol * m.ScaleFactorRow * FluxBetween_Counts)
            LegendItem.AvgValueBetween = CSng(FluxBetween_Counts / NbrAreaBetween) * (UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit))
        End If

        If NbrAreaAbove = 0 Then
            LegendItem.FluxAboveLowerValue = 0
            LegendItem.AvgValueAboveLowerValue = 0
        Else
            LegendItem.FluxAboveLowerValue = CSng(m.ScaleFactorCol * m.ScaleFactorRow * FluxAboveLower_Counts)
            LegendItem.AvgValueAboveLowerValue = CSng(FluxAboveLower_Counts / NbrAreaAbove) * (UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit))
        End If

        ' Area is a percentage of all cells. For example, 50 matching cells out of 200 gives 25.
        LegendItem.AreaBetween = 100.0 * NbrAreaBetween / (m.NbrCols * m.NbrRows)
        LegendItem.AreaAboveLowerValue = 100.0 * NbrAreaAbove / (m.NbrCols * m.NbrRows)
        ' Width spans the extreme cell indices, not the cell edges. Col1=3 and Col2=7 gives 4
        ' times the column scale, and a single-column band gives 0.
        LegendItem.Width = (Col2 - Col1) * m.ScaleFactorCol * UOM.GetDistanceConversionFactor(m.DistanceUnit)
        LegendItem.Height = (Row2 - Row1) * m.ScaleFactorRow * UOM.GetDistanceConversionFactor(m.DistanceUnit)
    End Sub

    ''' <summary>
    ''' Like the illuminance path, but each sample is weighted by the solid angle of its cell. This
    ''' gives lumens for flux and solid-angle percentages for area.
    ''' </summary>
    Private Sub PerformIsoIntensityAnalysis(ByVal m As MeasurementF, ByVal LegendItem As LegendItem)
        If m Is Nothing Then Exit Sub

        'initialization
        Dim IntensityArray(,) As Single = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim FluxBetween_Candelas As Double = 0.0
        Dim FluxAbovLower_Candelas As Double = 0.0
        Dim NbrAreaBetween As Integer = 0
        Dim NbrAreaAbove As Integer = 0
        Dim SolidAngleAreaBetween As Double = 0.0
        Dim SolidAngleAreaAbovLower As Double = 0.0
        Dim SolidAngleArea As Double = 0.0
        Dim FluxBetween_Lumens As Double = 0.0
        Dim FluxAboveLower_Lumens As Double = 0.0
        Dim TempDeltaFluxBetween As Double

        Dim ScaleFactorCol As Double = m.ScaleFactorCol
        Dim ScaleFactorRow As Double = m.ScaleFactorRow
        Dim LowerValue As Single = LegendItem.LowerValue
        Dim UpperValue As Single
        If LegendItem.UpperValue = Single.PositiveInfinity Then
            UpperValue = Single.MaxValue
        Else
            UpperValue = LegendItem.UpperValue
        End If
        Dim Col1 As Integer = m.NbrCols - 1
        Dim Col2 As Integer = 0
        Dim Row1 As Integer = m.NbrRows - 1
        Dim Row2 As Integer = 0
        ' TypeA loops over the array's second dimension on the outside and takes theta from the
        ' offset to CenterRow. TypeB loops over the first dimension and takes theta from the
        ' offset to CenterCol. The solid angle depends only on theta, so it is computed once per
        ' outer step.
        Select Case m.GoniType
            Case GoniometerType.TypeA
                For i As Integer = 0 To IntensityArray.GetUpperBound(1)
                    Dim Theta As Double = (m.CenterRow - i) * m.ScaleFactorRow * UOM.GetDistanceConversionFactor(m.DistanceUnit)
                    Dim delta_SolidAngle As Double = PointTypeA.SolidAngle(Theta, ScaleFactorCol, ScaleFactorRow)
                    For j As Integer = 0 To IntensityArray.GetUpperBound(0)
                        Dim candelas As Single = IntensityArray(j, i)
                        If candelas > UpperValue Then
                            ' Add to the above lower flux
                            FluxAbovLower_Candelas += candelas
                            NbrAreaAbove += 1
                            SolidAngleAreaAbovLower += delta_SolidAngle
                            FluxAboveLower_Lumens += candelas * delta_SolidAngle

                        ElseIf candelas >= LowerValue Then
                            ' Add to the between flux and the above lower flux
                            FluxBetween_Candelas += candelas
                            NbrAreaBetween += 1
                            FluxAbovLower_Candelas += candelas
                            NbrAreaAbove += 1
                            SolidAngleAreaBetween += delta_SolidAngle
                            SolidAngleAreaAbovLower += delta_SolidAngle
                            TempDeltaFluxBetween = candelas * delta_SolidAngle
                            FluxBetween_Lumens += TempDeltaFluxBetween
                            FluxAboveLower_Lumens += TempDeltaFluxBetween

                            ' update our outermost border points in terms of cell # (not distance)
                            Col1 = Math.Min(j, Col1)
                            Col2 = Math.Max(j, Col2)
                            Row1 = Math.Min(i, Row1)
                            Row2 = Math.Max(i, Row2)
                        End If

                        ' Every sample adds to the total solid angle, whatever its band. This
                        ' total is the denominator of the area percentages below.
                        SolidAngleArea += delta_SolidAngle
                    Next
                Next

            Case GoniometerType.TypeB
                For i As Integer = 0 To IntensityArray.GetUpperBound(0)
                    Dim Theta As Double = (i - m.CenterCol) * m.ScaleFactorCol * UOM.GetDistanceConversionFactor(m.DistanceUnit)
                    Dim delta_SolidAngle As Double = PointTypeB.SolidAngle(Theta, ScaleFactorCol, ScaleFactorRow)
                    For j As Integer = 0 To IntensityArray.GetUpperBound(1)

                        Dim candelas As Single = IntensityArray(i, j)
                        If candelas > UpperValue Then
                            ' Add to the above lower flux
                            FluxAbovLower_Candelas += candelas
                            NbrAreaAbove += 1
                            SolidAngleAreaAbovLower += delta_SolidAngle
                            FluxAboveLower_Lumens += candelas * delta_SolidAngle

                        ElseIf candelas >= LowerValue Then
                            ' Add to the between flux and the above lower flux
                            FluxBetween_Candelas += candelas
                            NbrAreaBetween += 1
                            FluxAbovLower_Candelas += candelas
                            NbrAreaAbove += 1
                            SolidAngleAreaBetween += delta_SolidAngle
                            SolidAngleAreaAbovLower += delta_SolidAngle
                            TempDeltaFluxBetween = candelas * delta_SolidAngle
                            FluxBetween_Lumens += TempDeltaFluxBetween
                            FluxAboveLower_Lumens += TempDeltaFluxBetween

                            ' update our outermost border points in terms of cell # (not distance)
                            Col1 = Math.Min(i, Col1)
                            Col2 = Math.Max(i, Col2)
                            Row1 = Math.Min(j, Row1)
                            Row2 = Math.Max(j, Row2)
                        End If

                        SolidAngleArea += delta_SolidAngle
                    Next
                Next

            Case GoniometerType.TypeC
                ' For TypeC and any other type, the item keeps its earlier values, and the caller
                ' still copies them into the grid.
                Exit Sub
            Case Else
                Exit Sub
        End Select

        If NbrAreaBetween = 0 Then
            LegendItem.FluxBetween = 0
            LegendItem.AvgValueBetween = 0
            Col2 = Col1
            Row2 = Row1
        Else
            ' The average is an unweighted mean of candelas times the conversion factor. The flux
            ' is the solid-angle weighted sum, with no conversion factor applied.
            LegendItem.AvgValueBetween = CSng(FluxBetween_Candelas / NbrAreaBetween) * (UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit))
            LegendItem.FluxBetween = FluxBetween_Lumens
        End If

        If NbrAreaAbove = 0 Then
            LegendItem.FluxAboveLowerValue = 0
            LegendItem.AvgValueAboveLowerValue = 0
        Else
            LegendItem.AvgValueAboveLowerValue = CSng(FluxAbovLower_Candelas / NbrAreaAbove) * (UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit))
            LegendItem.FluxAboveLowerValue = FluxAboveLower_Lumens
        End If

        ' A band covering 0.5 sr out of 2 sr sampled gives 25 percent.
        LegendItem.AreaBetween = 100.0 * SolidAngleAreaBetween / SolidAngleArea
        LegendItem.AreaAboveLowerValue = 100.0 * SolidAngleAreaAbovLower / SolidAngleArea
        ' Width and Height use the same cell-span formula as the illuminance path, so a band that
        ' is one cell wide gives 0.
        LegendItem.Width = (Col2 - Col1) * m.ScaleFactorCol * UOM.GetDistanceConversionFactor(m.DistanceUnit)
        LegendItem.Height = (Row2 - Row1) * m.ScaleFactorRow * UOM.GetDistanceConversionFactor(m.DistanceUnit)
    End Sub
End Class
