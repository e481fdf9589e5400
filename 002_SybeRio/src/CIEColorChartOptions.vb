' Sets options for a CIE chart control. On load it copies the chart's luminance factor and two
' spectral power values into three text fields. It then builds a list of six named colour gamuts
' and shows their names in a checked list box. A button opens a gamut definer dialog with that
' same list and chart. OK and Cancel only hide the form, so the instance and its list persist.
Option Strict On
Option Explicit On
Option Infer Off

Friend Class CIEColorChartOptions

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be assigned before the form first loads, because the Load handler reads its properties.
    ''' </summary>
    Friend CIEChart As CIEColorChartCtl
    Private mColorGamutList As List(Of CIEColorGamut)

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Hide()

    End Sub


    Private Sub LoadColorGamutCheckedListBox()
        Dim colorGamutListIndex As Integer

        'Loads the color gamut names from the list
        'of standards.
        For colorGamutListIndex = 0 To (mColorGamutList.Count - 1)
            ColorGamutCheckedListBox.Items.Add(mColorGamutList(colorGamutListIndex).GamutName)
        Next

    End Sub

    Private Sub frmCIEChartOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.PictureBox1.Image = My.Resources.CIEColorSpaceAnimation
        Me.LVRiDouble.TextString = Me.CIEChart.LuminanceFactor.ToString
        Me.CxRiDouble.TextString = Me.CIEChart.SpectralPowerx.ToString
        Me.CyRiDouble.TextString = Me.CIEChart.SpectralPowery.ToString

        ' The list is built here on each Load, and WinForms raises Load once per instance, so
        ' reshowing a hidden form adds no duplicates.
        mColorGamutList = New List(Of CIEColorGamut)
        mColorGamutList.Add(New CIEColorGamut("Rec ITU-R BT.709", 0.64, 0.33, 0.219, 0.697, 0.06, 0.073))
        mColorGamutList.Add(New CIEColorGamut("Rec ITU-R BT.2020", 0.708, 0.292, 0.17, 0.797, 0.131, 0.046))
        mColorGamutList.Add(New CIEColorGamut("DCI P3", 0.68, 0.32, 0.265, 0.69, 0.15, 0.06))
        mColorGamutList.Add(New CIEColorGamut("CIE RGB 1931 (R=700nm, G=546nm, B=436nm)", 0.7347, 0.2653, 0.2737, 0.7174, 0.1669, 0.0089))
        mColorGamutList.Add(New CIEColorGamut("NTSC 1953 (RGB phosphor (obsolete))", 0.67, 0.33, 0.14, 0.46, 0.21, 0.71))
        mColorGamutList.Add(New CIEColorGamut("SMPTE C (today's phosphors coordinates)", 0.63, 0.34, 0.31, 0.595, 0.155, 0.07))
        Call LoadColorGamutCheckedListBox()

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Hide()

    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub ShowColorGamutMaintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowColorGamutMaintButton.Click
        ' The dialog gets the same list and chart objects, and Using disposes it when ShowDialog
        ' returns.
        Using newFrmCIEColorGamutDefiner As frmCIEGamutDefiner = New frmCIEGamutDefiner(Me.mColorGamutList, Me.CIEChart)
            newFrmCIEColorGamutDefiner.ShowDialog()
        End Using
    End Sub
End Class
