''' <summary>
''' Options dialog for the CIE chart control. On load it copies the chart's display flags,
''' plot-point count, LAB reference color and color gamut selection into its controls. OK pushes the
''' edited values back into the chart and saves them when DBSettings is present. CIEChart must be
''' assigned before the form first loads, because the Load handler reads from it. Both buttons hide
''' the form rather than close it, so one instance can be shown again.
''' </summary>
Friend Class CIEColorChartOptions
    Friend CIEChart As CIEColorChartCtl
    ''' <summary>
    ''' Holds the list returned by GetColorGamuts, in the same order as the list box items, because
    ''' OK maps checked indices straight into it.
    ''' </summary>
    Private mColorGamutList As List(Of CIEColorGamut)

    Private Sub butOK_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        CIEChart.bShowBBCurve = chkDrawBBCurve.Checked
        CIEChart.bShowIlluminants = chkDrawIlluminants.Checked
        CIEChart.bPlotPoints = intPlotPoints.Value
        CIEChart.bShowLAB = LABCheckBox.Checked
        ' The reference is built from luminance plus x,y chromaticity in the CIE 1931 xy space.
        CIEChart.bLABReferenceColor = New SybeRio.CIEColor(LVRiDouble.Value, CxRiDouble.Value, CyRiDouble.Value, ColorSpace.CIE1931xy)

        'Reset all color gumut checked
        For Each color_gamut As CIEColorGamut In mColorGamutList
            ' Clearing every flag first means a gamut ends deselected unless its index is among
            ' the checked ones below.
            color_gamut.Selected = False
        Next

        'Get the checked color gamuts and check them
        For Each checkedIndex As Object In ColorGamutCheckedListBox.CheckedIndices
            mColorGamutList(CInt(checkedIndex)).Selected = True
        Next
        CIEChart.SetColorGamuts(mColorGamutList)

        CIEChart.bShowCCT = chkShowCCT.Checked
        CIEChart.bShowDeltaUV = chkShowDeltaUV.Checked
        CIEChart.bShowDominantWavelength = ShowDominantWavelengthCheckBox.Checked

        ' Each save is guarded on its own; with no DBSettings the chart still takes the new
        ' values, but nothing persists.
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "ShowBBCurve", CIEChart.bShowBBCurve.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "ShowIlluminants", CIEChart.bShowIlluminants.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "NbrPlotPoints", CIEChart.bPlotPoints)
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "ShowCCT", CIEChart.bShowCCT.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "ShowDeltaUV", CIEChart.bShowDeltaUV.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "ShowDominantWavelength", CIEChart.bShowDominantWavelength.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "ShowLABValues", CIEChart.bShowLAB.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "LABLvRef", CIEChart.bLABReferenceColor.Lv.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "LABCxRef", CIEChart.bLABReferenceColor.Cx.ToString())
        If (CIEChart.DBSettings IsNot Nothing) Then CIEChart.DBSettings.SaveSetting("CIEColorChart", "LABCyRef", CIEChart.bLABReferenceColor.Cy.ToString())
        ' Hiding keeps the form and its control state alive for the next showing.
        Me.Hide()
    End Sub

    Private Sub LoadColorGamutCheckedListBox()

        'Load color gamut 
        ColorGamutCheckedListBox.Items.Clear()
        ' Reloading the list together with the items keeps indices aligned.
        mColorGamutList = CIEChart.GetColorGamuts()
        For Each color_gamut As SybeRio.CIEColorGamut In mColorGamutList
            ColorGamutCheckedListBox.Items.Add(color_gamut.Name, color_gamut.Selected)
        Next
    End Sub

    Private Sub frmCIEChartOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        chkDrawBBCurve.Checked = CIEChart.bShowBBCurve
        chkDrawIlluminants.Checked = CIEChart.bShowIlluminants
        ' The maximum is at least 1000 and rises to gMaxPlotPoints when that is larger, so 5000
        ' gives 5000 and 600 gives 1000. It is set before Value so that a stored count above 1000
        ' fits.
        If (CIEChart.gMaxPlotPoints > 1000) Then
            intPlotPoints.Maximum = CIEChart.gMaxPlotPoints
        Else
            intPlotPoints.Maximum = 1000
        End If
        intPlotPoints.Value = CIEChart.bPlotPoints


        LoadColorGamutCheckedListBox()

        chkShowCCT.Checked = CIEChart.bShowCCT
        chkShowDeltaUV.Checked = CIEChart.bShowDeltaUV
        ShowDominantWavelengthCheckBox.Checked = CIEChart.bShowDominantWavelength
        LABCheckBox.Checked = CIEChart.bShowLAB
        LVRiDouble.Value = CIEChart.bLABReferenceColor.Lv
        CxRiDouble.Value = CIEChart.bLABReferenceColor.Cx
        CyRiDouble.Value = CIEChart.bLABReferenceColor.Cy

    End Sub

    Private Sub butCancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' Rerunning the Load handler refills the controls from the chart's current values,
        ' discarding unsaved edits.
        frmCIEChartOptions_Load(Me, System.EventArgs.Empty)
        Me.Hide()
    End Sub

    Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

    Private Sub ShowColorGamutMaintButton_Click(sender As System.Object, e As System.EventArgs) Handles ShowColorGamutMaintButton.Click
        Dim frmColorGamutMaint = New SybeRio.ColorGamutMaintForm
        frmColorGamutMaint.ShowDialog()
        frmColorGamutMaint.Dispose()

        ' The list is refreshed after the maintenance dialog so that added or removed gamuts
        ' appear and the indices still match.
        LoadColorGamutCheckedListBox()
    End Sub

End Class
