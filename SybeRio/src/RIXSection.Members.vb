Imports Xceed.Chart.Standard

Partial Public Class RIXSection

    ''' <summary>
    ''' The measurement whose cross sections are charted; it is shown in the bitmap control, where
    ''' the section lines are drawn. Setting one offers its quantities, places the section lines of
    ''' the grid on it and builds the chart.
    ''' </summary>
    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
            XSectionRiBitmapCtl.Measurement = value
            If value IsNot Nothing Then LoadQuantityComboBox()
            ' Until a detector size is entered, the sections sample single pixels.
            If mVirtualDetector Is Nothing Then mVirtualDetector = New ROIRectangle(DistanceScaleType.Pixels, 1, 1)
            LinePositionChanged()
            mInitialized = value IsNot Nothing
            GenerateGraph()
        End Set
    End Property

    ''' <summary>
    ''' Fills the quantity list with the sections charted for the measurement: its photometric
    ''' quantity (e.g. luminance) as it is and as percent of the centre and of the maximum, and for a
    ''' measurement with colour the CIE 1931 and 1976 chromaticities, delta uv, CCT and the
    ''' tristimulus values. The quantity kept in the settings is chosen when it is offered, else the
    ''' first.
    ''' </summary>
    Private Sub LoadQuantityComboBox()
        Dim Name As String = mMeasurement.PhotometricTermName()
        QuantityToolStripComboBox.Items.Clear()
        QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Luminance, Name))
        QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.PercentOfCenterLuminance, Name & " " & My.Resources.PercentOfCenterString))
        QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.PercentOfMaxLuminance, Name & " " & My.Resources.PercentOfMaxString))
        If mMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CIE1931xy, My.Resources.CIE1931String))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CIE1976uvPrime, My.Resources.CIE1976String))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.DeltaUV, My.Resources.DeltaUVString))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CCT, My.Resources.CCTString))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Tristimulus, My.Resources.TristimulusValuesString))
        End If
        QuantityToolStripComboBox.SelectedIndex = 0
        For i As Integer = 0 To QuantityToolStripComboBox.Items.Count - 1
            If CInt(CType(QuantityToolStripComboBox.Items(i), Quantity).ID) = mInitialQuantity Then QuantityToolStripComboBox.SelectedIndex = i
        Next
    End Sub

    ''' <summary>
    ''' A chart label at the top of the chart, VerticalMargin down from it, in 6 point text.
    ''' </summary>
    Private Function CreateChartLabel(ByVal text As String, ByVal verticalMargin As Single, ByVal alignment As ChartHorizontalAlignment) As ChartLabel
        Dim newLabel As New ChartLabel()
        newLabel.VerticalAlignment = ChartVerticalAlignment.Top
        newLabel.HorizontalAlignment = alignment
        newLabel.VerticalMargin = verticalMargin
        newLabel.Foreground = Color.Black
        newLabel.FontSize = 6
        newLabel.Text = text
        Return newLabel
    End Function

    ''' <summary>The title, centred above the chart.</summary>
    Private Function CreateHeader(ByVal text As String) As ChartLabel
        Return CreateChartLabel(text, 0, ChartHorizontalAlignment.Center)
    End Function

    ''' <summary>The title of the right axis, at the top right.</summary>
    Private Function CreateRightLabel(ByVal text As String) As ChartLabel
        Return CreateChartLabel(text, 5, ChartHorizontalAlignment.Far)
    End Function

    ''' <summary>The title of the value (left) axis, at the top left.</summary>
    Private Function CreateLeftLabel(ByVal text As String) As ChartLabel
        Return CreateChartLabel(text, 5, ChartHorizontalAlignment.Near)
    End Function

    ''' <summary>
    ''' Writes the charted cross sections: a line with the X and Y titles, then for each series its
    ''' label and one "x TAB y" line per point. Excel saves to filename and is shown; a text file
    ''' is written to filename; the clipboard (filename "") gets the text.
    ''' </summary>
    Private Sub ExportData(ByVal type As DataExport.ExportType, ByVal filename As String)
        If mAnalysisBase Is Nothing Then Exit Sub
        Dim Export As DataExport.IDataExport = DataExport.DataExportManager.CreateExportObj(type)
        If filename = "" Then
            Export.Open()
        Else
            Export.Open(filename)
        End If
        Export.AddLine(mXTitle & vbTab & mYTitle)
        Dim SeriesNumber As Integer = 0
        For Each Series As XSection.XSectionDataSeries In mAnalysisBase.ChartDataSeries
            SeriesNumber += 1
            If Series.Label IsNot Nothing Then
                Export.AddLine(Series.Label.Text)
            Else
                Export.AddLine(SeriesNumber.ToString)
            End If
            For i As Integer = 0 To Math.Min(Series.Values.Count, Series.ValuesX.Count) - 1
                Export.AddLine(Series.ValuesX(i).ToString & vbTab & Series.Values(i).ToString)
            Next
        Next
        If type = DataExport.ExportType.Excel OrElse type = DataExport.ExportType.Excel12 Then
            Export.Save()
            Export.Show()
        Else
            Export.Close()
        End If
    End Sub

End Class
