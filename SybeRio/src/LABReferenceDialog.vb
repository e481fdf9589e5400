' Lets the user view and edit a reference color's luminance and chromaticity. The constructor
' stores the given CIEColor, Load copies its Lv, Cx and Cy into the three numeric controls, and OK
' writes the edited values back through SetLxy before closing. RefCIEColor returns the stored
' color after the dialog closes.
Option Compare Binary
Public Class LABReferenceDialog
    Private mRefCIEColor As CIEColor

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The values are narrowed to Single for SetLxy. Cancel skips this step, so the stored
        ' color keeps the values it had when the dialog opened.
        mRefCIEColor.SetLxy(CSng(LVRiDouble.Value), CSng(CxRiDouble.Value), CSng(CyRiDouble.Value))
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LABReferenceDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LVRiDouble.Value = mRefCIEColor.Lv
        CxRiDouble.Value = mRefCIEColor.Cx
        CyRiDouble.Value = mRefCIEColor.Cy
    End Sub

    Public Sub New(ByVal RefCIEColor As CIEColor)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mRefCIEColor = RefCIEColor

    End Sub

    Public ReadOnly Property RefCIEColor As CIEColor
        Get
            Return mRefCIEColor
        End Get
    End Property
End Class
