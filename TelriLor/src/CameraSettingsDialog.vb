Imports SybeRio
Imports MelbeviaCamera30
Imports Spectrometer30

Friend Class CameraSettingsDialog

    Private mCameraID As Integer
    Private ofd As OpenFileDialog
    Private MakingChanges As Boolean

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' SaveCameraSettings catches its own exceptions, so the dialog closes even when saving
        ' failed.
        SaveCameraSettings()
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.Close()

    End Sub


    Private Sub SaveCameraSettings()

        Try
            Dim dt As System.Data.DataTable
            Dim dtChanges As System.Data.DataTable
            Dim query As String
            Dim SavedSerialNumber As String 'Used to update the PM position hash table if the SN changes

            ' Nothing is saved unless the hardware database connection is open.
            If TheExec Is Nothing OrElse _
               TheExec.hwDB Is Nothing OrElse _
               TheExec.hwDB.hwDBConn Is Nothing OrElse _
               TheExec.hwDB.hwDBConn.State <> ConnectionState.Open Then
                TheExec.Log.WriteToUIMessageQueue(ThePMBackgroundWorker, LogMessage.TheMessageType.txt, _
                                                  My.Resources.Error_, _
                                                  My.Resources.CantConnectToDatabase_, "", mLogLevels.Errors)
                Exit Sub
            End If

            'In this section, check to see if there are existing transactions in the database.
            'Only return records which are old and are the same PMPosition as what we are working with now.
            Dim PMPosition As PMAttributePosition = TheController.pmTypeCollection.PMPositionNumber(mPMIndex).PMAttribute
            ' Returns only changes collected at or after this position's time stamp, for this
            ' position alone.
            query = "SELECT XShift,YShift,Collected FROM ChangeFilterOffset WHERE " & _
                    "Collected >=  '" & PMPosition.PM_Time_Stamp.Ri_Date.date_Sql & "' AND " & _
                    "Position = " & PMPosition.PMPositionID.ToString

            dtChanges = TheExec.EstablishDataTable(query, TheExec.hwDB.hwDBConn)

            'Loop through all the recent changes
            For Each RowView As DataRowView In dtChanges.DefaultView
                With RowView

                    Dim XShift As Integer = CInt(.Item("XShift"))
                    Dim YShift As Integer = CInt(.Item("YShift"))
                    Dim Collected As Date = CDate(.Item("Collected"))

                    ' Each later row whose shifts match the position's current filter shifts moves
                    ' the time stamp forward. Because the comparison uses the updated stamp, it
                    ' ends at the latest matching Collected time.
                    If PMPosition.FilterXShift = XShift AndAlso PMPosition.FilterYShift = YShift AndAlso Collected > PMPosition.PM_Time_Stamp.Ri_Date Then
                        PMPosition.PM_Time_Stamp.DBValue = Collected
                    End If

                End With
            Next

            'Force the new position to be saved 
            SavedSerialNumber = PMPosition.CheckOutSerNum 'Save SN incase we need to update the PM position HT

            'refresh the set temperature
            TheController.CameraSetTemp = CInt(CameraSetTempRiDouble.DBValue)

            'refresh the masking values
            TheController.DiscardedBottomRows = CInt(DiscardedBottomRowsRiInt.DBValue)
            TheController.DiscardedTopRows = CInt(DiscardedTopRowsRiInt.DBValue)
            TheController.DiscardedLeftCols = CInt(DiscardedLeftColsRiInt.DBValue)
            TheController.DiscardedRightCols = CInt(DiscardedRightColsRiInt.DBValue)

            'We want to be working with DBValues when doing the Rls unit conversions
            PMPosition.MaximumExposure.DBValue = MaximumExposureRiDouble.DBValue
            PMPosition.SaturationLevel.DBValue = SaturationLevelRiDouble.DBValue
            PMPosition.PercentHotPixelsLimit.DBValue = PercentHotPixelsLimitRiDouble.DBValue


            'Set up the filter settings
            'First, transfer the contents of the Filter datagridview to the filter datatable
            dt = PMSystem_MasterDataSet.Filter
            Dim NewDR As PMSystem_MasterDataSet.FilterRow
            Dim NewNDDR As PMSystem_MasterDataSet.FilterNDRow
            Dim ctr As Integer
            ' Grid columns are read by index: 0 FilterID, 4 XShift, 5 YShift, 6 Magnification.
            ' Reordering the designer columns breaks these reads.
            For ctr = 0 To FilterDataGridView.Rows.Count - 1
                With Me.FilterDataGridView(0, ctr)
                    Dim queryText As String = "FilterID = " & CInt(.Value)
                    Dim filteredRows() As DataRow = dt.Select(queryText)
                    ' A grid row with no matching FilterID is skipped. Only the first matching
                    ' table row is updated.
                    If filteredRows.Length > 0 Then
                        NewDR = filteredRows(0)
                        NewDR.XShift = CInt(Me.FilterDataGridView(4, ctr).Value)
                        NewDR.YShift = CInt(Me.FilterDataGridView(5, ctr).Value)
                        NewDR.Magnification = CDbl(Me.FilterDataGridView(6, ctr).Value)
                    End If
                End With
            Next ctr

            'Second transfer the contents of the ND filter datagridview to the filter datatable
            dt = PMSystem_MasterDataSet.FilterND
            ' ND grid columns are read by index: 0 FilterID, 3 Transmission, 4 XShift, 5 YShift.
            For ctr = 0 To FilterNDDataGridView.Rows.Count - 1
                With Me.FilterNDDataGridView(0, ctr)
                    Dim queryText As String = "FilterID = " & CInt(.Value)
                    Dim filteredRows() As DataRow = dt.Select(queryText)
                    If filteredRows.Length > 0 Then
                        NewNDDR = filteredRows(0)
                        NewNDDR.XShift = CInt(Me.FilterNDDataGridView(4, ctr).Value)
                        NewNDDR.YShift = CInt(Me.FilterNDDataGridView(5, ctr).Value)
                        NewNDDR.Transmission = CInt(Me.FilterNDDataGridView(3, ctr).Value)
                    End If
                End With
            Next ctr

            Me.SuspendLayout()
            Me.Cursor = Cursors.WaitCursor
            'Clear the previous filters
            PMPosition.ClearFilters()

            Me.ResumeLayout()
            Me.Cursor = Cursors.Default

            ' Saturation and hot-pixel limits go to the configuration as well as to the position.
            TheExec.SetConfigItemValue(mCameraConfigGroup, "SystemTbl.SaturationLevel", SaturationLevelRiDouble.DBValue, "DB")
            TheExec.SetConfigItemValue(mCameraConfigGroup, "SystemTbl.PercentHotPixelsLimit", PercentHotPixelsLimitRiDouble.DBValue, "DB")

            Dim MainCam As CameraController = TheController
            ''**********************
            ''SaveCamera Object Setup
            ''**********************
            If WarnonMissingCheckBox.Checked Then
                TheExec.SetConfigItemValue(mCameraConfigGroup, "SystemTbl.IDBeforeExposureFlag", True)
            Else
                TheExec.SetConfigItemValue(mCameraConfigGroup, "SystemTbl.IDBeforeExposureFlag", False)
            End If

            If WarnonerrorCheckBox.Checked Then
                TheExec.SetConfigItemValue(mCameraConfigGroup, "SystemTbl.WarnOnErrorFlag", True)
            Else
                TheExec.SetConfigItemValue(mCameraConfigGroup, "SystemTbl.WarnOnErrorFlag", False)
            End If

            TheExec.SetConfigItemValue(mCameraConfigGroup, "ErrorReport.GratingSerNum", SpectrometerInstallComboBox.SelectedValue)

            If MainCam Is Nothing = False Then MainCam.ShowTriggerIn = ShowTriggerInCheckBox.Checked

            'Don't allow the user to set this flag to false for the Edge.
            If MainCam Is Nothing = False Then
                ' Edge cameras always keep trigger out on, whatever the check box shows.
                If MainCam.CameraType.StartsWith("Edge") Then
                    MainCam.ShowTriggerOut = True
                Else
                    MainCam.ShowTriggerOut = ShowTriggerOutCheckBox.Checked
                End If
            End If


            PMPosition.CheckOutSerNum = SavedSerialNumber
            PMPosition.FilterStackCurrSerNum = ""

            'Make a new hash table for PM Position numbers that change
            'This is used by the UpdateSQLPositionChangeLog procedure.
            TheExec.PMPositionNumberHash.Remove(SavedSerialNumber)
            ' The key removed and the key added are the same serial number. Removing first keeps
            ' the Add from meeting an existing entry.
            TheExec.PMPositionNumberHash.Add(PMPosition.CheckOutSerNum, PMPosition.PMPositionID)

            TheExec.SetConfigItemValue(mCameraConfigGroup, "CameraTbl.SoftwareFocusControlCapable", SoftwareFocusControlCapableCheckBox.Checked, "DB")

            ' Flags the camera row so the dataset update records a switch change.
            PMSystem_MasterDataSet.Camera(mCamIndex).SwitchChange = True
            TableAdapterManager20.UpdateAll(Me.PMSystem_MasterDataSet)
            Me.PMSystem_MasterDataSet.AcceptChanges()

            'Upload the new position to the Camera shift DB
            TheExec.SetCameraPosition(PMPosition, True)

            MainCam.ClearFilterStack()

            ' Reloaded after the filters are cleared and the camera position is uploaded, so the
            ' collection picks up the new values.
            TheController.ReloadPMTypeCollection()

            MakingChanges = False

            ' The camera object is torn down and rebuilt so the new temperature, masking and
            ' trigger settings reach it.
            If MainCam Is Nothing = False Then
                MainCam.CameraReInitialized = True
                MainCam.CleanUpCameraObject()
                MainCam.InitializeCameraObject()
            End If

            If MainCam Is Nothing = False Then
                ' These flags are applied to the camera object after it is re-initialized.
                MainCam.WarnOnError = WarnonerrorCheckBox.Checked
                MainCam.IDBeforeExposure = WarnonMissingCheckBox.Checked
            End If

            'Set spectrometer and camdev-related configs.
            TheExec.SetConfigItemValue(mCameraConfigGroup, "CameraTbl.SpectrometerID", SpectrometerComboBox.SelectedValue)


            TheExec.SetConfigItemValue(mCameraConfigGroup, "CameraTbl.SpectrometerConfigID", SpectrometerInstallComboBox.SelectedValue)

            'Except the HR2000, the REL spectrometers use serial numbers in all settings programs instead of the cryptic internal ID.
            If TheSpectrometerDevice.GetType() Is GetType(Spectrometer30.PhotoResearchSpectrometerDevice) Then
                TheExec.SetConfigItemValue(mCameraConfigGroup, "ErrorReport.SpectrometerCalSerNum", SpectrometerInstallComboBox.SelectedValue)
            Else
                TheExec.SetConfigItemValue(mCameraConfigGroup, "ErrorReport.SpectrometerCalSerNum", SpectrometerInstallComboBox.Text)
            End If

        Catch ex As Exception
            ' Settings written before a failure stay written. Nothing already saved is rolled
            ' back.
            TheExec.ExceptionLogAndMsgBox("Failure in CameraSetupDialog.vb, SaveCameraSettings():", ex)
        End Try
    End Sub

    Private Sub CameraSettingsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set to True for the whole load. Cleared at the end so values filled in during load do
        ' not count as user edits.
        MakingChanges = True
        Me.SuspendLayout()
        LoadMasterDataSet()

        ' All five numeric fields share one handler. It only marks that a change was made.
        AddHandler CameraSetTempRiDouble.KeyInput, AddressOf CameraSetTempRiDouble_KeyUp
        AddHandler DiscardedBottomRowsRiInt.KeyInput, AddressOf CameraSetTempRiDouble_KeyUp
        AddHandler DiscardedTopRowsRiInt.KeyInput, AddressOf CameraSetTempRiDouble_KeyUp
        AddHandler DiscardedLeftColsRiInt.KeyInput, AddressOf CameraSetTempRiDouble_KeyUp
        AddHandler DiscardedRightColsRiInt.KeyInput, AddressOf CameraSetTempRiDouble_KeyUp

        'Create the spectrometer and its associated interface object.  Set the 
        'CheckPosition property to False to avoid locking up the PMController class when
        'the spectrometer checks the position, as the PMController wants to open the 
        'camera settings dialog.
        TheSpectrometerDevice = New PhotoResearchSpectrometerObject
        With TheSpectrometerDevice
            .AllowSimulation = False
            .CheckPosition = False
        End With

        ' Kept so the spectrometer combo handler can refill the calibration list.
        sender_ = sender

        ShowTriggerOutCheckBox.Checked = TheController.ShowTriggerOut
        ShowTriggerInCheckBox.Checked = TheController.ShowTriggerIn()


        'Set the camera SN and database SN for this camera type.
        CameraSerialNumberTextBox.Text = TheExec.IniFile.ReadString(mCameraSettingsTransferIniFileSectionName & cam_type_name_, "SerialNumber", "N/A")
        DatabaseSerialNumberTextBox.Text = TheExec.CameraDBSerialNumbersHash(TheController.CameraType) ' if user has opened this dialog then there must be at least 1 camera installed.
        CameraTypeComboBox.Text = PMSystem_MasterDataSet.Camera(TheController.CameraTypeIndex).CameraType

        'Get an updated dataset
        TheController.ReloadFilterDataSets()

        ' The upper bound of the exposure field comes from the device DLL's integration limit,
        ' divided by the seconds-to-milliseconds constant.
        MaximumExposureRiDouble.RawMaxValue = TheExec.DevMgr.DllMaxIntegrationLimit / mMULTIPLIER_FOR_SECONDS_TO_MILLISECONDS

        ' Saturation is shown in counts.
        SaturationLevelRiDouble.DisplayUnit = RiDouble.DisplayUnits.SaturationLevelCounts


        ShowCameraValues()
        Me.ResumeLayout()

        MakingChanges = False

    End Sub

    Private Sub FilterNDBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.FilterNDBindingSource.EndEdit()

    End Sub

    Private Sub CameraSetTempRiDouble_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        MakingChanges = True
    End Sub

    Private Sub CameraSettingsDialog_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Private Sub FilterDataGridView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FilterDataGridView.CellEndEdit, FilterNDDataGridView.CellEndEdit

        MakingChanges = True

    End Sub

    Private Sub FilterDataGridView_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterDataGridView.Validated, FilterNDDataGridView.Validated

        ' Runs FilterLabels only after a grid edit, then clears the flag.
        If MakingChanges Then FilterLabels()
        MakingChanges = False

    End Sub

    Private Sub FilterLabels()

    End Sub

    Private Sub FilterDataGridView_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles FilterDataGridView.RowsAdded, FilterNDDataGridView.RowsAdded

        ' RowsAdded also fires while bound rows are filled in. Clearing here keeps those rows from
        ' counting as edits.
        MakingChanges = False

    End Sub

    Private Sub CameraSettingsDialog_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)

    End Sub

    Private Sub ConfigureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureButton.Click

        Dim dr As DialogResult
        ' The dialog is hidden while the device's own configuration dialog is open. The returned
        ' result is not used.
        Me.Visible = False
        dr = TheSpectrometerDevice.ConfigureCharDevice()
        Me.Visible = True
    End Sub

    Private Sub SpectrometerComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpectrometerComboBox.SelectedIndexChanged

        'Get the spectrometer ID 
        TheExec.IsNothingWrapper(SpectrometerComboBox.SelectedValue, "SpectrometerCombo.SelectedValue")
        ' SelectedValue must hold a spectrometer ID that converts to Integer.
        Dim specId As Integer = CInt(SpectrometerComboBox.SelectedValue)
        'Refill the combo box
        sender_.FillSpectrometerCalSerNumComboBox(specId)
        ' Selects the first calibration entry when the refilled list has any.
        If SpectrometerInstallComboBox.Items.Count > 0 Then
            SpectrometerInstallComboBox.SelectedIndex = 0
        End If


    End Sub

    Private Sub btnUploadLensData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUploadLensData.Click
        TheExec.DevMgr.CamDevice.SendLensInfoToQSI()
    End Sub

End Class
