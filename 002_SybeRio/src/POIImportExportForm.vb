''' <summary>
''' The idea here was to have the standard import and export form that is used in
''' programs. This will be used to import POI from other POI xml data bases. It should
''' not create a POI set of geometry. It coiuld create a TestResultGeom as well.
''' The idea is to overload the new member call so this can be run standalone in the test
''' 
'''  This is still a work in progress
''' </summary>
Public Class POIImportExportForm

    Private mStandalone As Boolean
    Private mCurrentPOISets As POISets
    Private mIEPOISets As POISets

#Region "Startup"

    ''' <summary>
    ''' Neither constructor sets the POISets fields, so handlers must not assume a database is
    ''' loaded when the form opens.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' this will start it up with the current POI data file to import
    ''' and export to use
    ''' </summary>
    ''' <param name="CurrentPOIDatabaseName"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CurrentPOIDatabaseName As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub
#End Region

    Private Sub OpenCurrentPOIDBButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub OpenImportPOIDBButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ExportPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ImportPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub SetupStandalone()

    End Sub
    ''' <summary>
    ''' Both parameters are ByRef, so this can replace the caller's POISets and grid references, not
    ''' only fill them. Pass the form's own fields.
    ''' </summary>
    Private Sub LoadPOISets(ByRef POISetsObj As POISets, ByRef DataGrid As DataGridView)

    End Sub
    ''' <summary>
    ''' The grid to check is a parameter, so the same test serves both the current grid and the
    ''' import grid.
    ''' </summary>
    Private Function CheckForDuplicateDesc(ByVal sDesc As String, ByRef DataGrid As DataGridView) As Boolean
    End Function
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub DeleteCurrentPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DeleteImportPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Both delete buttons use this, so either grid asks the same confirmation before a set is
    ''' removed.
    ''' </summary>
    Private Function ConfirmDelete() As Boolean
    End Function
    Private Sub NoPOIsSelectedMsgBox(Optional sActionMsg As String = "")
    End Sub

#Region "Form Resizing"
    Private Sub POIImportExportForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region


    Private Sub CurrentPOISetDataGrid_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    Private Sub CurrentPOISetDataGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    Private Sub ImportPOISetDataGrid_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    Private Sub ImportPOISetDataGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub


End Class
