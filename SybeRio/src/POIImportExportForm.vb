' Manages two POI databases side by side: the current one on the left and one opened for import or
' export on the right, each listing its POI sets as rows of ID and description. Opening the
' right-hand database can first convert an unrecognised file into a .sdf file next to it. Copying
' in either direction reads each selected set through one POISets object, clears its ID, writes it
' through the other, and then reloads the target grid with LoadPOISets. mIEPOISets is Nothing
' until a right-hand database has been opened, so the export, import and right-hand delete buttons
' are only enabled after that succeeds.
Imports SybeRio.CommonFunctions

Public Class POIImportExportForm

    ''' <summary>
    ''' Set to True by SetupStandalone, so it is True only when the form was built with the
    ''' parameterless constructor.
    ''' </summary>
    Dim mStandalone As Boolean = False
    ''' <summary>
    ''' The left-hand database, created by both constructors.
    ''' </summary>
    Dim mCurrentPOISets As POISets
    ''' <summary>
    ''' The right-hand database, replaced each time OpenImportPOIDBButton_Click gets past detection
    ''' and conversion.
    ''' </summary>
    Dim mIEPOISets As POISets

    ''' <summary>
    ''' With no database name, the form opens in standalone mode on the POI database that POISets
    ''' opens by default.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        '
        SetupStandalone()
        ' Without a name, the POI database that POISets opens by default is used, and its
        ' POIDBName fills the text box.
        mCurrentPOISets = New POISets
        CurrentPOIDBTextBox.Text = mCurrentPOISets.POIDBName
        LoadPOISets(mCurrentPOISets, CurrentPOISetDataGrid)
    End Sub

    ''' <summary>
    ''' Embedded use: SetupStandalone is not called, so the open button and close caption keep their
    ''' designer settings.
    ''' </summary>
    Public Sub New(ByVal CurrentPOIDatabaseName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        '
        CurrentPOIDBTextBox.Text = CurrentPOIDatabaseName
        '
        mCurrentPOISets = New POISets
        ' The text box gets the same path, and the copy handlers later re-point mCurrentPOISets at
        ' that text.
        mCurrentPOISets.SetPOIDatabase(CurrentPOIDatabaseName)
        '
        LoadPOISets(mCurrentPOISets, CurrentPOISetDataGrid)
        '


    End Sub

    ''' <summary>
    ''' Empty handler, so clicking this button has no effect.
    ''' </summary>
    Private Sub OpenCurrentPOIDBButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCurrentPOIDBButton.Click


    End Sub

    ''' <summary>
    ''' Picks a database file, converts it if its type is Undefined, then loads its sets into the
    ''' right-hand grid.
    ''' </summary>
    Private Sub OpenImportPOIDBButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenImportPOIDBButton.Click

        Dim OpenFileDlg As New OpenFileDialog
        Dim sPOIDBInputName As String
        Dim sPOIDBOutputName As String
        '
        OpenFileDlg.Filter = "POIDb (*.sdf;*.rdb;*.mdb)|*.sdf;*.rdb;*.mdb|All Files (*.*)|*.*"


        ' Cancelling the dialog leaves the right-hand database and grid as they were.
        If OpenFileDlg.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' May be replaced by the converted file's path further down.
        sPOIDBInputName = OpenFileDlg.FileName

        Try

            ' Undefined means the file is not recognised, so the user is offered a conversion to a
            ' new .sdf file.
            If CommonFunctions.GetDatabaseType(sPOIDBInputName) = DatabaseType.Undefined Then

                If MessageBox.Show("Database is not of the current specifications.  We can attempt to convert database to the current specifications.  Do you wish to continue?", "Convert Database", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                    'Determine new file name
                    sPOIDBOutputName = System.IO.Path.GetDirectoryName(sPOIDBInputName) & "\" & System.IO.Path.GetFileNameWithoutExtension(sPOIDBInputName) & ".sdf"

                    ' The output keeps the folder and base name but has a .sdf extension, so
                    ' C:\data\pois.mdb becomes C:\data\pois.sdf. An existing file there is never
                    ' overwritten. An unrecognised file that already ends in .sdf maps to its own
                    ' path and is always refused here.
                    If System.IO.File.Exists(sPOIDBOutputName) Then
                        MessageBox.Show("A file exists at the conversion destination path '" & sPOIDBOutputName & "', if you wish to convert " & System.IO.Path.GetFileName(sPOIDBInputName) & " please delete, move, or rename the corresponding file with the .sdf extension from the files directory.", "Convert Database", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    'Run conversion process
                    CommonFunctions.ConvertDatabaseToSqlCE(sPOIDBInputName, My.Settings.CERiPointsMasterConnectionString)

                    'Check that new file exists
                    If Not System.IO.File.Exists(sPOIDBOutputName) Then
                        ' Success is judged only by whether the output file now exists.
                        MessageBox.Show("Error converting database.", "Convert Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    Else
                        MessageBox.Show("Database conversion successful.", "Convert Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Everything from here on opens the converted file, not the one that was
                        ' picked.
                        sPOIDBInputName = sPOIDBOutputName
                    End If

                Else
                    ' Declining the conversion stops the open, and the previous right-hand
                    ' database stays loaded.
                    MessageBox.Show("File not imported.", "Convert Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If


            End If

            'Set Screen components
            ImportPOIDBTextBox.Text = sPOIDBInputName


            ' A fresh POISets is built for each open, replacing any earlier one.
            mIEPOISets = New POISets
            mIEPOISets.SetPOIDatabase(sPOIDBInputName)
            '

            LoadPOISets(mIEPOISets, ImportPOISetDataGrid)
            '
            ExportPOISetButton.Enabled = True
            ImportPOISetButton.Enabled = True
            DeleteImportPOISetButton.Enabled = True
        Catch ex As Exception
            ' Errors from type detection, conversion or loading end up here, and the buttons keep
            ' their earlier enabled state.
            Dim Msg As String
            Msg = ("Error opening POI database:" & vbNewLine & ex.Message)
            MessageBox.Show(Msg, "Open Database Error")
        End Try

    End Sub


    ''' <summary>
    ''' Copies the selected left-hand sets into the right-hand database.
    ''' </summary>
    Private Sub ExportPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPOISetButton.Click

        Dim fromRowCollection As DataGridViewSelectedRowCollection = CurrentPOISetDataGrid.SelectedRows
        Dim fromRow As DataGridViewRow
        Dim setID As Integer
        Dim desc As String
        Dim thisPOISet As POISet

        ' With no rows selected, nothing is copied and the user is told how to select.
        If fromRowCollection.Count > 0 Then

            Me.Cursor = Cursors.WaitCursor

            For Each fromRow In fromRowCollection

                ' LoadPOISets puts the ID in cell 0 and the description in cell 1.
                setID = fromRow.Cells(0).Value
                desc = fromRow.Cells(1).Value
                '
                If CheckForDuplicateDesc(desc, ImportPOISetDataGrid) Then
                    Continue For
                End If

                Try
                    ' Before each set, both objects are pointed at the paths shown in their text
                    ' boxes, then the set is read from one and written to the other.
                    mCurrentPOISets.SetPOIDatabase(CurrentPOIDBTextBox.Text)
                    thisPOISet = mCurrentPOISets.GetPOISet(setID)
                    ' The ID is cleared before writing, so the source database's ID is not carried
                    ' into the target.
                    thisPOISet.ID = 0
                    mIEPOISets.SetPOIDatabase(ImportPOIDBTextBox.Text)
                    mIEPOISets.WritePOISet(thisPOISet)
                Catch ex As Exception
                    ' A failed set is reported and the loop moves on to the next selected row.
                    MessageBox.Show("Unaqble to copy POI Set " & setID.ToString & vbNewLine & ex.Message, "Error Exporting POI Set")
                End Try

            Next

            'refresh the import list
            LoadPOISets(mIEPOISets, ImportPOISetDataGrid)

            ' The target grid has already been reloaded, so the new copies are visible when the
            ' cursor returns.
            Me.Cursor = Cursors.Default

        Else

            NoPOIsSelectedMsgBox("export")

        End If

    End Sub

    ''' <summary>
    ''' Mirror of the export handler: copies the selected right-hand sets into the current database.
    ''' </summary>
    Private Sub ImportPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPOISetButton.Click

        Dim fromRowCollection As DataGridViewSelectedRowCollection = ImportPOISetDataGrid.SelectedRows
        Dim fromRow As DataGridViewRow
        Dim setID As Integer
        Dim desc As String
        Dim thisPOISet As POISet

        If fromRowCollection.Count > 0 Then

            Me.Cursor = Cursors.WaitCursor

            For Each fromRow In fromRowCollection

                ' Cell 0 holds the ID and cell 1 the description, as laid out by LoadPOISets.
                setID = fromRow.Cells(0).Value
                desc = fromRow.Cells(1).Value
                '
                If CheckForDuplicateDesc(desc, CurrentPOISetDataGrid) Then
                    Continue For
                End If

                Try
                    mIEPOISets.SetPOIDatabase(ImportPOIDBTextBox.Text)
                    thisPOISet = mIEPOISets.GetPOISet(setID)
                    ' The ID is cleared so the right-hand database's ID is not carried into the
                    ' current database.
                    thisPOISet.ID = 0
                    mCurrentPOISets.SetPOIDatabase(CurrentPOIDBTextBox.Text)
                    mCurrentPOISets.WritePOISet(thisPOISet)
                Catch ex As Exception
                    ' Each failure is reported on its own, and the remaining rows are still
                    ' copied.
                    MessageBox.Show("Unable to copy POI Set " & setID.ToString & vbNewLine & ex.Message, "Error Exporting POI Set")
                End Try

            Next

            'refresh the current list
            LoadPOISets(mCurrentPOISets, CurrentPOISetDataGrid)

            Me.Cursor = Cursors.Default

        Else

            NoPOIsSelectedMsgBox("import")

        End If
       

    End Sub

    ''' <summary>
    ''' Shows the button for opening the current database and relabels the close button as Exit.
    ''' </summary>
    Private Sub SetupStandalone()

        OpenCurrentPOIDBButton.Visible = True
        CloseButton.Text = "E&xit"
        mStandalone = True

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from GetPOISetList, skipping entries whose ID is 0. For example, a list
    ''' with IDs 0, 3 and 7 gives two rows, 3 and 7, and row 3 ends up selected.
    ''' </summary>
    Private Sub LoadPOISets(ByRef POISetsObj As POISets, ByRef DataGrid As DataGridView)

        Dim POISetList() As ListItem = {}
        Dim ThisSet As ListItem
        Dim DataCell As DataGridViewCell
        Dim Row As DataGridViewRow

        POISetsObj.GetPOISetList(POISetList, True)

        'Clear the Grid
        DataGrid.Rows.Clear()

        For Each ThisSet In POISetList

            ' Entries with ID 0 never reach the grid, so no row can carry ID 0.
            If ThisSet.ID <> 0 Then

                Row = New DataGridViewRow
                DataCell = New DataGridViewTextBoxCell
                DataCell.Value = ThisSet.ID
                Row.Cells.Add(DataCell)

                DataCell = New DataGridViewTextBoxCell
                DataCell.Value = ThisSet.Description
                Row.Cells.Add(DataCell)

                DataGrid.Rows.Add(Row)

            End If

        Next

        'Highlight first set
        If DataGrid.Rows.Count > 0 Then
            ' Selecting the first row lets a button be used straight away without clicking a row
            ' first.
            DataGrid.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Scans column 1 for an exact match with a case-sensitive String.Equals. Each match prompts
    ''' the user, and the function returns True only if the user answers No. Answering Yes keeps
    ''' scanning, so a description that appears twice can prompt twice.
    ''' </summary>
    Private Function CheckForDuplicateDesc(ByVal sDesc As String, ByRef DataGrid As DataGridView) As Boolean

        Dim DataGridRow As DataGridViewRow
        Dim ExitFlag As Boolean = False

       
        For Each DataGridRow In DataGrid.Rows
            If DataGridRow.Cells(1).Value.ToString.Equals(sDesc) Then
                If MessageBox.Show("POI Set '" & sDesc & "' is already in the target POI Set List." & vbNewLine & "Do you want to continue creating a new POI Set?", "Duplicate POI Set", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    ExitFlag = True
                    Return ExitFlag
                End If
            End If

        Next

        ' Reached with False when there is no match or the user answered Yes to every prompt.
        Return ExitFlag

    End Function

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    'Delete Selected POI Sets from Current Database
    Private Sub DeleteCurrentPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCurrentPOISetButton.Click

        Dim SelectedRowCollection As DataGridViewSelectedRowCollection = CurrentPOISetDataGrid.SelectedRows
        Dim selectedRow As DataGridViewRow
        Dim setID As Integer

        ' When every row is selected, the user gets an extra warning before the usual
        ' confirmation, so there are two prompts.
        If SelectedRowCollection.Count > 0 AndAlso SelectedRowCollection.Count = CurrentPOISetDataGrid.Rows.Count Then
            If MessageBox.Show(My.Resources.DeleteAllRowsMsg, My.Resources.DeleteAllRowsString, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        If SelectedRowCollection.Count > 0 Then

            If Not ConfirmDelete() Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            For Each selectedRow In SelectedRowCollection
                setID = selectedRow.Cells(0).Value
                ' Deletes by the ID in cell 0. No text box path is re-applied first, unlike in the
                ' copy handlers.
                Me.mCurrentPOISets.DeletePOISetfromDatabase(setID)
            Next

            'refresh the list
            LoadPOISets(mCurrentPOISets, CurrentPOISetDataGrid)
            Me.Cursor = Cursors.Default


        Else

            NoPOIsSelectedMsgBox("delete")

        End If

    End Sub

    'Delete Selected POI Sets from Import Database
    Private Sub DeleteImportPOISetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteImportPOISetButton.Click

        Dim SelectedRowCollection As DataGridViewSelectedRowCollection = ImportPOISetDataGrid.SelectedRows
        Dim selectedRow As DataGridViewRow
        Dim setID As Integer

        ' Same two-step confirmation as the left-hand delete, applied to the right-hand grid.
        If SelectedRowCollection.Count > 0 AndAlso SelectedRowCollection.Count = ImportPOISetDataGrid.Rows.Count Then
            If MessageBox.Show(My.Resources.DeleteAllRowsMsg, My.Resources.DeleteAllRowsString, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If


        If SelectedRowCollection.Count > 0 Then

            If Not ConfirmDelete() Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            For Each selectedRow In SelectedRowCollection
                setID = selectedRow.Cells(0).Value
                ' Uses mIEPOISets. The button that calls this is only enabled after a right-hand
                ' database has been opened.
                Me.mIEPOISets.DeletePOISetfromDatabase(setID)
            Next

            'refresh the list
            LoadPOISets(mIEPOISets, Me.ImportPOISetDataGrid)
            Me.Cursor = Cursors.Default


        Else

            NoPOIsSelectedMsgBox("delete")

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the user answers Yes, and False for any other result.
    ''' </summary>
    Private Function ConfirmDelete() As Boolean

        ConfirmDelete = False
        If MessageBox.Show("Are you sure you want to delete the selected POI Sets?", "Confirm Delete", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ConfirmDelete = True
        End If

    End Function

    ''' <summary>
    ''' With an action of "export", the message ends in " to export". With the default empty string,
    ''' no suffix is added.
    ''' </summary>
    Private Sub NoPOIsSelectedMsgBox(Optional ByVal sActionMsg As String = "")

        If sActionMsg.Length > 0 Then
            sActionMsg = " to " & sActionMsg
        End If

        MessageBox.Show("Click in the gray cell to select a POI Set" & sActionMsg, "No POI Sets Selected")
    End Sub

    ''' <summary>
    ''' Centres the transfer buttons and fits the grids around them. For example, a form 800 wide
    ''' with an 80-wide button puts the button at 400 - 40 - 10 = 350, makes each grid 330 wide, and
    ''' starts the right-hand grid at 350 + 80 + 10 = 440.
    ''' </summary>
    Private Sub POIImportExportForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize


        ImportPOISetButton.Left = (Me.Width \ 2) - (ImportPOISetButton.Width \ 2) - 10
        ExportPOISetButton.Left = ImportPOISetButton.Left

        CurrentPOISetDataGrid.Width = ImportPOISetButton.Left - 20
        ImportPOISetDataGrid.Width = CurrentPOISetDataGrid.Width
        ImportPOISetDataGrid.Left = ImportPOISetButton.Left + ImportPOISetButton.Width + 10

        ' The delete buttons stay right-aligned under their grids.
        DeleteCurrentPOISetButton.Left = CurrentPOISetDataGrid.Right - DeleteCurrentPOISetButton.Width
        DeleteImportPOISetButton.Left = ImportPOISetDataGrid.Right - DeleteImportPOISetButton.Width


        ImportPOISetsLabel.Left = ImportPOISetDataGrid.Left
        ImportPOIDBLabel.Left = ImportPOISetDataGrid.Left

        ImportPOIDBTextBox.Left = ImportPOISetDataGrid.Left
        ' The 30 pixels left over hold the open button placed just after the text box.
        ImportPOIDBTextBox.Width = ImportPOISetDataGrid.Width - 30
        OpenImportPOIDBButton.Left = ImportPOIDBTextBox.Right

        CurrentPOIDBTextBox.Width = CurrentPOISetDataGrid.Width - 30

    End Sub

    ''' <summary>
    ''' Re-selects the current row after a click so that a second click cannot clear the selection.
    ''' </summary>
    Private Sub CurrentPOISetDataGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CurrentPOISetDataGrid.CellClick

        'stops user from deselecting a row by clicking a second time
        If CurrentPOISetDataGrid.CurrentRow IsNot Nothing Then
            CurrentPOISetDataGrid.CurrentRow.Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Clears the selection on the current row and cell when the cell content is double-clicked.
    ''' </summary>
    Private Sub CurrentPOISetDataGrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CurrentPOISetDataGrid.CellContentDoubleClick

        'stops user from beginning to edit each row
        CurrentPOISetDataGrid.CurrentRow.Selected = False
        CurrentPOISetDataGrid.CurrentCell.Selected = False

    End Sub

    ''' <summary>
    ''' Same re-selection as the left-hand grid, applied to the right-hand grid.
    ''' </summary>
    Private Sub ImportPOISetDataGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles ImportPOISetDataGrid.CellClick

        'stops user from deselecting a row by clicking a second time
        If ImportPOISetDataGrid.CurrentRow IsNot Nothing Then
            ImportPOISetDataGrid.CurrentRow.Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Same double-click handling as the left-hand grid, applied to the right-hand grid.
    ''' </summary>
    Private Sub ImportPOISetDataGrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ImportPOISetDataGrid.CellContentDoubleClick

        'stops user from beginning to edit each row
        ImportPOISetDataGrid.CurrentRow.Selected = False
        ImportPOISetDataGrid.CurrentCell.Selected = False

    End Sub
End Class
