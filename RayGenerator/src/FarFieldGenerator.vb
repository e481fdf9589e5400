Option Strict On

Imports System.IO
Imports System.Data.SqlServerCe
Imports ICSharpCode.SharpZipLib
Imports SybeRio

Imports SybeRio.CIEColor.eColorSpaces


''' <summary>
''' Drives a RayEngine to produce forward and rearward far-field measurements from an RSM model, and
''' reads back a stored far field for sampling. Engine status is relayed through StatusUpdate and an
''' optional StatusForm.
''' </summary>
Public Class FarFieldGenerator

    Public Event StatusUpdate(ByVal AllStatus As RayStatusEventArg)
    Dim WithEvents mRayEngine As RayEngine

    Private mCancelled As Boolean
    Private mShowStatusForm As Boolean
    Private WithEvents Statusformobj As StatusForm
    Dim mCancelRequested As Boolean

    '
    ' Properties
    '


    '
    ' Private Functions
    '
    Private Sub UpdateStatus(ByVal StatusObj As RayStatusEventArg)
        'Update the status form and the parent form is one was passed
        RaiseEvent StatusUpdate(StatusObj)

    End Sub

    '********************************************************************************************************************
    'Public Constructor
    '********************************************************************************************************************
    Public Sub New(Optional ByVal rayEng As RayEngine = Nothing)

        If IsNothing(rayEng) Then
            mRayEngine = New RayEngine
        Else
            mRayEngine = rayEng
        End If
    End Sub
#Region "Public Functions"

    '********************************************************************************************************************
    'Public function to generate a radar with specified illumination in a particular direction and set of parameters.
    '********************************************************************************************************************
    ''' <summary>
    ''' Generates a radar with specified illumination in a particular direction and set of parameters.
    ''' </summary>
    ''' <param name="rsmName">Name of the RSM file</param>
    ''' <param name="connection">SQL connection</param>
    ''' <param name="showUIDelegate">Show UI delegate</param>
    ''' <param name="hideUIDelegate">Hide UI delegate</param>
    ''' <param name="direction">Enum, either front or back</param>
    ''' <param name="sourceFlux">Source Flux</param>
    ''' <param name="numberOfRays">Number of Rays to be generated</param>
    ''' <param name="numberOfSmooths">Number of Smooths</param>
    ''' <param name="maxInclinationDegree">Maximum inclination angle for data collection</param>
    ''' <param name="showStatusForm">Boolean showing whether to display status form</param>
    ''' <param name="ForwardMeas">Measurement in Forward Direction</param>
    ''' <param name="RearwardMeas">Measurement in Rearward Direction</param>
    ''' <returns>Boolean value setting pass or fail condition</returns>
    Public Shared Function GenerateFarFieldMeasurements(ByVal rsmName As String, _
                                                        ByVal connection As SqlCeConnection, _
                                                        ByVal showUIDelegate As RayEngine.UpdatingLUTEventHandler, _
                                                        ByVal hideUIDelegate As RayEngine.LUTInitializedEventHandler, _
                                                        ByVal direction As RadarPlotViewEnum, _
                                                        ByVal sourceFlux As Single, _
                                                        ByVal numberOfRays As Integer, _
                                                        ByVal numberOfSmooths As Integer, _
                                                        ByVal maxInclinationDegree As Single, _
                                                        ByVal showStatusForm As Boolean, _
                                                        ByRef ForwardMeas As SIGMeasurement, _
                                                        ByRef RearwardMeas As SIGMeasurement) As Boolean
        '
        ' Variable Declarations
        '
        Dim Success As Boolean
        ' The engine built by this constructor is replaced below by one bound to the connection
        ' and UI delegates.
        Dim NewFarField As New FarFieldGenerator()

        'Check if the rsm file has been loaded.  If not check if
        'the file name passed was a valid one and try to load the build
        'the lookuptable.
        If Not File.Exists(Form1.ZipRsmDir & rsmName) Then
            ' The path is plain concatenation, so ZipRsmDir must end with a path separator.
            MessageBox.Show("RSM file " & rsmName & " cannot be found", "RSM file not found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Now we have a valid model and a lookup table. Continue to generate a far field.
        NewFarField.mRayEngine = New RayEngine(connection, showUIDelegate, hideUIDelegate)

        'NEED TO make sure the model is closed.  Even after model files are
        'extracted, they will not be closed.  These files need to be
        'closed before they can be deleted.
        'Close Model
        NewFarField.mRayEngine.CloseModel()

        ' Attached before opening so status from opening and from building the lookup table is
        ' relayed. It is removed below on every path that gets past the file check.
        AddHandler NewFarField.mRayEngine.UpdatingRayList, AddressOf NewFarField.mRayEngine_UpdatingRayList

        'Open the model
        Success = NewFarField.mRayEngine.OpenModel(Form1.ZipRsmDir & rsmName, IncludeXmasList:=Preferences.UseXMASListAsDefault, _
                                                   UseAbsoluteMeasSystem:=Preferences.UseAbsoluteMeasurementsAsDefault, ColorMode:=False)

        'Build the lookup table (this will extract all the necessary
        'files if needed)
        If Success Then Success = NewFarField.mRayEngine.BuildLookupTable(numberOfRays)

        'Check to determine whether we need to generate a 
        'radar picture, otherwise just build the lookup tabe.
        If Success Then

            'If illumination is set then generate a far field
            'This will automatically save the far field model and get
            'rid of all the rays.
            '
            'This if statement also be used later for effiency if we have
            'a radar only option.  If the option is run, then only the
            '3D radar model (no illumination) will be generated.
            Success = NewFarField.generateFFMeasurements(direction, sourceFlux, numberOfRays, numberOfSmooths, _
                                                                 maxInclinationDegree, showStatusForm, ForwardMeas, RearwardMeas)

        End If

        RemoveHandler NewFarField.mRayEngine.UpdatingRayList, AddressOf NewFarField.mRayEngine_UpdatingRayList

        'Make sure the files are no longer open for access
        NewFarField.mRayEngine.CloseModel()

        'Release the memory
        NewFarField.mRayEngine.CleanUp()

        ' False when opening, building the lookup table or generation failed, or when the status
        ' form was cancelled.
        Return Success

    End Function

    ''' <summary>
    ''' Shows the optional status form, aims the source, builds the outgoing rays and traces once.
    ''' It then fills both measurements, normalizes them to sourceFlux and saves the far field.
    ''' </summary>
    Private Function generateFFMeasurements(ByVal direction As RadarPlotViewEnum, _
                                        ByVal sourceFlux As Single, _
                                        ByVal numberOfRays As Integer, _
                                        ByVal numberOfSmooths As Integer, _
                                        ByVal maxInclinationDegree As Single, _
                                        ByVal showStatusForm As Boolean, _
                                        ByRef ForwardMeas As SIGMeasurement, _
                                        ByRef RearwardMeas As SIGMeasurement) As Boolean


        Dim CancelStatus As Boolean
        Dim ReturnVal As Boolean = True

        'Init the status form.  This must be done before any other status updating calls.
        If showStatusForm Then
            'Init the status form
            Statusformobj = New StatusForm()
            ' Update paints the form now, because the trace below holds the UI thread until
            ' DoEvents runs in the status handler.
            Statusformobj.Show()
            Statusformobj.Update()
        Else
            showStatusForm = False
        End If

        '
        ' Add a delegates to get status and perform cancelling
        '
        'This event will get the status of the thread as it is generated.
        AddHandler mRayEngine.UpdatingRayList, AddressOf mRayEngine_UpdatingRayList
        mRayEngine.TakeAsMuchMemoryAsPossible = Preferences.maximizeMemoryLoadingViewLUT

        If showStatusForm Then
            'This event is raised when a cancel event is generated on the status form.
            AddHandler Statusformobj.Cancelled, AddressOf Statusformobj_Cancelled
        End If

        'Create the progress form and get the final settings to be used in generating
        'the radar
        '
        'This dialog will store all the parameters used to build the IPR model
        Dim mFarFieldSettingsDialog As Generate3DOptions

        'Create the dialog passing in the defaults chosen on the main form
        mFarFieldSettingsDialog = New Generate3DOptions(numberOfRays, numberOfSmooths, sourceFlux, _
                                                              DefaultDirectionForFarField2:=0, IsFarField:=True)

        ' A disposed options dialog ends the run early and reports success without tracing.
        If (mFarFieldSettingsDialog).IsDisposed Then
            Return True
        End If

        'Since the default is the Down direction
        mRayEngine.ChangeSourceDirection(Displacement:=direction)

        'Build the look up table and pass in the number of rays for illumination
        'If anything goes wrong building the lookup table, return the error.
        If Not buildOutgoingRayList(direction, sourceFlux, numberOfRays, numberOfSmooths, mFarFieldSettingsDialog.mSourceOffset, mFarFieldSettingsDialog.mNbrSmooths, mFarFieldSettingsDialog.mSourceFlux) Then
            CloseStatusForm(showStatusForm)
            Return False
        End If

        'Now we have a valid model and a lookup table
        'Continue to generate a far field.

        mRayEngine.TraceAllRaysOnce(TraceRaysType.trFlashRays)

        If showStatusForm Then
            Statusformobj.Update()
        End If

        'Create the empty measurement object
        Form1.EmptySIGMeasurement(sourceFlux, RearwardMeas)
        ' Both measurements must exist before GenerateImageArrays, which writes into their
        ' mRiImage arrays and reads ForwardMeas.CIEColor.
        Form1.EmptySIGMeasurement(sourceFlux, ForwardMeas)

        ' When a cancel was already requested, imaging, flux scaling and saving are all skipped;
        ' the form is still closed below.
        If Not CancelRequested Then
            '
            ' Generate the image arrays
            '
            If Not GenerateImageArrays(direction, False, ForwardMeas.mRiImage, RearwardMeas.mRiImage, _
                                       maxInclinationDegree, numberOfSmooths, ForwardMeas.CIEColor, sourceFlux) Then
                CloseStatusForm(showStatusForm)
                Return False
            End If
            If (maxInclinationDegree > 50 And RearwardMeas Is Nothing) Then
                'Add this to the visible warning of during imaging of the file.  If there are no collimator rays from the hemisphere,
                'then there is no rearward radar.  Therefore, it is assumed that the forward direction the extend of the object.
                'The reason this is set is due to the fact that the returning ray list may not be void of collimators rays, but if
                'there are not enough, the results can cause problems.
                RearwardMeas.LastRayListBeforeResultGenerata = STLtriangleMesh.rayListEnum.rlCol1


            ElseIf (RearwardMeas Is Nothing AndAlso mCancelled) Then
                Return False
            End If

            '
            ' Calculate total flux
            '
            mRayEngine.PCalcTotalFlux(ForwardMeas.Flux_Sr_TAllMaterials, False)
            ' Worked example: a raw engine flux of 50 with mGlobal 2 is stored here as 100. With
            ' sourceFlux 400 the next step makes mGlobal 2 × 400 / 100 = 8, so the raw 50 now
            ' scales to 400. Flux_Sr_TAllMaterials keeps the pre-normalization 100.
            ForwardMeas.Flux_Sr_TAllMaterials = ForwardMeas.Flux_Sr_TAllMaterials * ForwardMeas.mRiImage.Scaling.mGlobal
            ' Skipped when sourceFlux is zero, which leaves the images at the normalized scale
            ' produced with the temporary flux of 100. Also skipped when no flux was collected,
            ' which avoids dividing by zero.
            If sourceFlux > 0 AndAlso ForwardMeas.Flux_Sr_TAllMaterials > 0 Then
                ForwardMeas.mRiImage.Scaling.mGlobal = ForwardMeas.mRiImage.Scaling.mGlobal * sourceFlux / ForwardMeas.Flux_Sr_TAllMaterials
            End If

            ' The rearward hemisphere takes the forward total and scale so both images share one
            ' normalization; rearward flux is never computed on its own.
            RearwardMeas.Flux_Sr_TAllMaterials = ForwardMeas.Flux_Sr_TAllMaterials
            RearwardMeas.mRiImage.Scaling.mGlobal = ForwardMeas.mRiImage.Scaling.mGlobal
            ' Runs even after a status-form cancel; FinalizeFarField then discards the result.
            FinalizeFarField()
        End If

        'Close the status form here and remove the handler from status update calls
        CloseStatusForm(showStatusForm)

        ' Only the status form's Cancel button sets mCancelled. An Escape-key request sets
        ' mCancelRequested instead and does not by itself make this False.
        ReturnVal = Not mCancelled

        Return ReturnVal

    End Function

    ''' <summary>
    ''' Closes the status form, when one is shown, and removes the handlers of the run: at the end of
    ''' generateFFMeasurements and where building the rays or the images fails.
    ''' </summary>
    Private Sub CloseStatusForm(ByVal showStatusForm As Boolean)
        If showStatusForm Then
            RemoveHandler Statusformobj.Cancelled, AddressOf Statusformobj_Cancelled
            Statusformobj.Close()
            Statusformobj.Dispose()
        End If
        RemoveHandler mRayEngine.UpdatingRayList, AddressOf mRayEngine_UpdatingRayList
    End Sub

    ''' <summary>
    ''' Smooths m in place with the engine's smooth count. A success code is then replaced by a
    ''' not-done code when any cell is still unfilled.
    ''' </summary>
    Private Sub SmoothMeasurement(ByRef m As Measurement, ByVal otherHemisphereMeasurement As Measurement)

        m.ErrorCode = mRayEngine.PSmoothMeasurement(m, mRayEngine.NumberOfSmooths)

        'If smoothing failed and smoothing was requested then show some information about the failure
        If m.ErrorCode = MeasErrEnum.meNoError Then
            ' Reached only when smoothing reported no error. Any zero or BAD_DATA cell in any
            ' color still downgrades the result.
            Dim unFilledPoints As Integer = 0
            For i As Integer = 0 To m.NbrHorzAng - 1
                For j As Integer = 0 To m.NbrVertAng - 1
                    ' Intensity is indexed as (color, horizontal angle, vertical angle).
                    For k As Integer = 0 To NumColors - 1
                        'Smoothing works only when every 45 degrees
                        'there is a value in the array.  Otherwise
                        'the value is an external point and can't
                        'be smoothed.
                        If m.Intensity(k, i, j) = 0 Or m.Intensity(k, i, j) = BAD_DATA Then
                            unFilledPoints += 1
                        End If

                    Next
                Next
            Next

            ' One unfilled cell is enough. The caller picks the code: Nothing marks the forward
            ' pass, and a forward measurement marks the rearward pass.
            If unFilledPoints > 0 Then
                If otherHemisphereMeasurement Is Nothing Then
                    m.ErrorCode = MeasErrEnum.meSmoothNotDoneHemisphere
                Else
                    m.ErrorCode = MeasErrEnum.meSmoothNotDoneBackscatter
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The far field model is saved first, even on a cancel. Only afterwards does a cancel reset
    ''' the far field type and clear the rays and the mesh.
    ''' </summary>
    Private Sub FinalizeFarField()
        ' If no surface was defined, store parameters for far field in the database.
        mRayEngine.STLModel.SaveFarFieldModel()

        If mCancelled Then
            'If we just created this model, we'll delete it as we won't be using it.
            mRayEngine.CurrentFarFieldType = enFARFIELDTYPE.ffNone
            mRayEngine.ClearAllRays()
            Form1.EmptySTLMesh()
        End If

    End Sub

#End Region

#Region "Private Functions"

#Region "Create Radar Functions"

    ''' <summary>
    ''' Collects the traced rays into measurements, smooths forward then rearward, and writes the
    ''' images through ForwardImage and BackwardImage. A cancel between the smoothing passes returns
    ''' before any image is generated.
    ''' </summary>
    Private Function GenerateImageArrays(ByVal ViewType As RadarPlotViewEnum, _
                                         ByVal Color As Boolean, _
                                     ByRef ForwardImage() As RiImageF, _
                                     ByRef BackwardImage() As RiImageF, _
                                     ByVal MaxInclinationDegree As Single, _
                                      ByVal NbrSmooths As Integer, _
                                      ByVal CalcFlux As CIEColor, ByVal sourceFlux As Single) As Boolean

        Dim MeasurementList() As Measurement = Nothing
        Dim CancelStatus As Boolean
        Dim VView(NumMaterials - 1) As Single
        Dim RearwardMeasurement As Measurement
        Dim ForwardMeasurement As Measurement
        Dim ErrorCode As MeasErrEnum

        If Not CancelRequested Then

            '
            ' Generate the image arrays
            '
            UpdateStatus(New RayStatusEventArg("Collecting Resulting Rays....", 5))

            Dim MeasStruct As New stMeasurementGenerationOptions
            ' Left off here because each hemisphere is smoothed afterwards with SmoothMeasurement.
            MeasStruct.Smooth = False
            If sourceFlux = 0 Then
                'Temporarily set source flux to 100 so that normalized intensities are produced
                mRayEngine.SourceFlux = 100
            End If
            mRayEngine.PCreateMeasurementArray(MeasurementList, MeasStruct, CalcFlux)

            RearwardMeasurement = Nothing
            ForwardMeasurement = Nothing

            ' When no list comes back, both measurements stay Nothing and are still passed to
            ' PGenerateImageArrays.
            If MeasurementList IsNot Nothing Then

                UpdateStatus(New RayStatusEventArg("Smoothing...Forward Hemisphere", 50))
                ForwardMeasurement = MeasurementList(enMeasurementQuadrant.mqTransmittedForwardHemisphere)
                SmoothMeasurement(ForwardMeasurement, Nothing)
                ErrorCode = Form1.CheckForSmoothErrors(ForwardMeasurement)

                If CancelRequested Then Return False


                UpdateStatus(New RayStatusEventArg("Smoothing...Backward Hemisphere", 50))
                RearwardMeasurement = MeasurementList(enMeasurementQuadrant.mqTransmittedBackwardHemisphere)
                ' Passing the forward measurement makes a rearward failure report as backscatter
                ' rather than hemisphere.
                SmoothMeasurement(RearwardMeasurement, ForwardMeasurement)

                ErrorCode = Form1.CheckForSmoothErrors(RearwardMeasurement)

                If CancelRequested Then Return False
            End If


            'Generate image arrays for the smoothed measurement.
            Form1.Measurements.PGenerateImageArrays(ForwardMeasurement, RearwardMeasurement, mRayEngine, ForwardImage, BackwardImage, _
                                     MaxInclinationDegree, sourceFlux, CalcFlux)

            ' Restores the caller's flux after the temporary 100 used for a zero flux.
            mRayEngine.SourceFlux = sourceFlux

        End If

        Return Not CancelStatus

    End Function

    ''' <summary>
    ''' Only sets a flag. Tracing continues, and the flag is read once tracing and imaging return.
    ''' </summary>
    Private Sub Statusformobj_Cancelled(sender As Object, e As System.EventArgs) Handles Statusformobj.Cancelled
        mCancelled = True
    End Sub

    ''' <summary>
    ''' Runs on the UI thread during tracing. It forwards the status, updates the form if one
    ''' exists, polls Escape, and pumps messages so the Cancel button can be clicked. DoEvents can
    ''' also run other UI handlers while the trace is in progress.
    ''' </summary>
    Private Sub mRayEngine_UpdatingRayList(sender As Object, e As System.EventArgs) Handles mRayEngine.UpdatingRayList
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This event is used when a status event is raised during any point
        'of the 3D modeling process.
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim StatusObj As RayStatusEventArg = CType(e, RayStatusEventArg)

        If Not IsNothing(StatusObj) Then
            'Pass the event up the chain
            RaiseEvent StatusUpdate(StatusObj)

            If Not IsNothing(Statusformobj) Then
                If StatusObj.mUpdateAll Then
                    'Update the progress in all fields
                    Statusformobj.UpdateStatusAll(StatusObj.mMessage, StatusObj.mColorMessage, StatusObj.minProgress, _
                                                  StatusObj.maxProgress, StatusObj.mCurProgress)
                Else


                    ' A message whose first character matches the first character of
                    ' Environment.NewLine means leave this label as it is. An empty mMessage or
                    ' mColorMessage throws here, so senders must pass at least one character.
                    If Not (StatusObj.mMessage(0) = Environment.NewLine(0)) Then
                        'Update just the bottom text
                        Statusformobj.UpdateStatusLabel(StatusObj.mMessage)
                    End If

                    If Not (StatusObj.mColorMessage(0) = Environment.NewLine(0)) Then
                        'Update just the color label
                        Statusformobj.UpdateStatusColorLabel(StatusObj.mColorMessage)
                    End If

                    ' A current progress of -1 means leave the progress bar as it is.
                    If Not (StatusObj.mCurProgress = -1) Then
                        'Update just the progress bar
                        Statusformobj.UpdateStatusProgress(StatusObj.minProgress, StatusObj.maxProgress, StatusObj.mCurProgress)
                    End If
                End If
            End If

        End If

        'Check to see if the cancel button was hit
        '
        ' check for cancel via Escape key
        '
        If KeysDown.find(Keys.Escape) >= 0 Then
            ' Nothing in this class clears mCancelRequested once it is set.
            mCancelRequested = True
        End If

        'Need to call this so that the mouse and other events can happen
        Application.DoEvents()

        If Not IsNothing(StatusObj) Then StatusObj.mCancelRequested = mCancelRequested

    End Sub
#End Region

#Region "Caclulate Far Field"
    ''' <summary>
    ''' Reloads the stored forward far field. The matching rearward radar is loaded only when the
    ''' forward-and-backward option is checked on the main form.
    ''' </summary>
    Private Function getBestExistingFarFieldMeasurement(ByRef forwardMeas As SIGMeasurement, ByRef rearwardMeas As SIGMeasurement, globalScaling As Single) As Boolean
        Dim success As Boolean
        Dim rearwardRadarID As Integer
        Dim forwardMeasurement As Measurement
        Dim rearwardMeasurement As Measurement

        'Initialize measurements for storing readin values
        Form1.EmptySIGMeasurement(Form1.SourceFlux, forwardMeas)
        Form1.EmptySIGMeasurement(Form1.SourceFlux, rearwardMeas)

        'Load forward measurement
        forwardMeasurement = New Measurement(success, forwardMeas.DatabaseID, True, globalScaling, mRayEngine.SourceModel)

        'Check for completeness of forward measurement
        If success Then

            'Mark the forwardMeas object as loaded
            forwardMeas.IsLoaded = success

            'Save scaling information
            forwardMeas.mRiImage.Scaling.mGlobal = forwardMeasurement.GlobalScaling
            forwardMeas.mRiImage.Scaling.mX = forwardMeasurement.AxisScaling(0)
            forwardMeas.mRiImage.Scaling.mY = forwardMeasurement.AxisScaling(1)

            forwardMeas.Flux_Sr_TAllMaterials_DataBase = forwardMeas.Flux_Sr_TAllMaterials

            forwardMeas.RsmFileName = forwardMeasurement.RsmFileName

            forwardMeas.MeasurementEnteredInDatabase = forwardMeasurement.MeasurementEnteredInDatabase

            forwardMeas.MeasurementStartTime = forwardMeasurement.MeasurementStartTime
            forwardMeas.LastRayListBeforeResultGenerata = forwardMeasurement.LastRayListBeforeGenerationOfImage


            'Verify that a rearward radar exists.  If sucha radar does not exist then we will create one.  
            rearwardRadarID = -1  'Initialize value.

            'Only generate a rearward radar if it was requested.
            If Form1.radioFarFieldForwarddandBackwardDirection.Checked Then
                ' Integer division: 7 panels passes 3.
                rearwardRadarID = getRearwardRadarID(forwardMeasurement.NbrColors, forwardMeasurement.NumberOfPanels \ 2, forwardMeasurement.MeasurementStartTime)

                'If a rearwardradarID was found then we must read in the measurement.
                If rearwardRadarID > -1 Then
                    rearwardMeasurement = New Measurement(success, rearwardRadarID, True, globalScaling, mRayEngine.SourceModel)

                    ' A rearward radar is accepted only when its start time equals the forward
                    ' one; otherwise rearwardMeas is not filled or marked loaded. An accepted
                    ' rearward scale is then multiplied by the panel ratio, e.g. mGlobal 2.0 with
                    ' 8 forward and 4 rearward panels becomes 2.0 × 8 / 4 = 4.0.
                    If success Then
                        'A rearward radar exists in the database for the far field.
                        '
                        'Double check the two measureents have the same time value.  This is done, because it is possible to generate a far field over and over
                        'again with the same forward radar, but with different rearward radars.  This will cause a mixed file and should avoided.
                        'When a forward field is generated, then all over field radars with forward hemispheres greater than 50 degrees
                        'should be deleted.
                        If forwardMeasurement.MeasurementStartTime = rearwardMeasurement.MeasurementStartTime Then
                            'Load the measurement
                            'Mark the rearwardMeas object as loaded
                            rearwardMeas.IsLoaded = success
                            'Save scaling information
                            rearwardMeas.mRiImage.Scaling.mGlobal = rearwardMeasurement.GlobalScaling
                            rearwardMeas.mRiImage.Scaling.mX = rearwardMeasurement.AxisScaling(0)
                            rearwardMeas.mRiImage.Scaling.mY = rearwardMeasurement.AxisScaling(1)

                            rearwardMeas.Flux_Sr_TAllMaterials_DataBase = rearwardMeas.Flux_Sr_TAllMaterials

                            rearwardMeas.RsmFileName = rearwardMeasurement.RsmFileName

                            rearwardMeas.MeasurementEnteredInDatabase = rearwardMeasurement.MeasurementEnteredInDatabase

                            rearwardMeas.MeasurementStartTime = rearwardMeasurement.MeasurementStartTime
                            rearwardMeas.LastRayListBeforeResultGenerata = rearwardMeasurement.LastRayListBeforeGenerationOfImage

                            'Set the number of panels to be the same too.
                            rearwardMeas.mRiImage.Scaling.mGlobal = rearwardMeas.mRiImage.Scaling.mGlobal * forwardMeasurement.NumberOfPanels / rearwardMeasurement.NumberOfPanels
                        End If
                    End If
                End If
            End If
        End If

        ' success is reused by the rearward read, so False here can come from either measurement.
        ' A missing or time-mismatched rearward radar still gives True, with rearwardMeas not
        ' marked loaded by this method.
        Return success

    End Function

    ''' <summary>
    ''' Returns the first matching simulated radar at infinite distance for the current RSM and
    ''' lookup table, entered on or after the given time. Returns -1 when nothing matches or the
    ''' connection is Nothing. The query has no ORDER BY, so which of several matches comes first is
    ''' not fixed.
    ''' </summary>
    Private Function getRearwardRadarID(ByVal numberOfRays As Integer, ByVal numberOfSmooths As Integer, ByVal onOrAfterDateTime As DateTime) As Integer

        Dim databaseSTLconnection As SqlCeConnection
        Dim sqlCmd As SqlCeCommand
        Dim sqlReader As SqlCeDataReader
        Dim iOpenedTheConnection As Boolean
        Dim sqlCmdStr As String

        'Build the SQL query
        sqlCmdStr = "Select Radar.RadarID " & _
                    "  From Radar , IPRRadarFields " & _
                    " Where Radar.RadarID = IPRRadarFields.radarID " & _
                    "   And Radar.actuallyMeasured = 0 " & _
                    "   And Radar.simulatedNumberOfRays = @NumberOfRays " & _
                    "   And Radar.simulatedNumberOfSmooths = @NumberOfSmooths " & _
                    "   And Radar.RadarEnteredInDataBase >= @MeasureTime " & _
                    "   And Radar.SimulationDistance = " & Radar.PreDefinedSimulationDistanceEnum.eSimulatedInfinity & _
                    "   And IPRRadarFields.RsmID = @RsmID " & _
                    "   And IPRRadarFields.LuxfileID = @LuxfileID"


        databaseSTLconnection = Form1.mDatabaseInfo.connection

        ' check if db connection obj has been set to nothing, this indicates a db re-connect
        If databaseSTLconnection Is Nothing Then
            MessageBox.Show("Couldn't open a database connection to the database.  Lost connection.", "Lost Connection.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        'Make sure the connection is open
        Call opengSourceModelConnectionIfItsClosed(iOpenedTheConnection)

        sqlCmd = databaseSTLconnection.CreateCommand
        sqlCmd.CommandText = sqlCmdStr

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add("@MeasureTime", System.Data.SqlDbType.DateTime)
        ' Index 0 is @MeasureTime only because it is the first parameter added after Clear. The
        ' time is typed explicitly, while the others take their type from the value.
        sqlCmd.Parameters(0).Value = onOrAfterDateTime
        sqlCmd.Parameters.AddWithValue("@NumberOfRays", numberOfRays)
        sqlCmd.Parameters.AddWithValue("@NumberOfSmooths", numberOfSmooths)
        sqlCmd.Parameters.AddWithValue("@RsmID", mRayEngine.STLModel.mRsmId)
        sqlCmd.Parameters.AddWithValue("@LuxfileID", mRayEngine.STLModel.lookUpTableID)

        'Actually run the command
        sqlReader = sqlCmd.ExecuteReader()

        'Setup readWorker so that a try/finally block can be used
        Try
            'Now once we have all the measurement information for any measurement, add it to the
            'list box.  Don't forget to dispose of the object once we are finished.
            If sqlReader.Read Then
                getRearwardRadarID = sqlReader.GetInt32(0)
            Else
                getRearwardRadarID = -1
            End If
        Finally
            sqlReader.Dispose()
            sqlCmd.Dispose()
        End Try

        ' Closes the connection only if this call opened it, so a caller's open connection stays
        ' open.
        If iOpenedTheConnection Then Form1.mDatabaseInfo.connection.Close()

    End Function

    ''' <summary>
    ''' Opens the shared connection only when its state lacks the Open flag, and reports that
    ''' through iOpenedTheConnection. The flag is only ever set to True here, so callers must pass
    ''' False. Returns False, leaving the flag alone, when the connection is Nothing.
    ''' </summary>
    Private Function opengSourceModelConnectionIfItsClosed(ByRef iOpenedTheConnection As Boolean) As Boolean
        ' check if db connection obj has been set to nothing, this indicates a db re-connect
        If Form1.mDatabaseInfo.connection Is Nothing Then
            Return False
        Else
            If Not (Form1.mDatabaseInfo.connection.State And ConnectionState.Open) = ConnectionState.Open Then
                Form1.mDatabaseInfo.connection.Open()
                iOpenedTheConnection = True
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fills only the entry date, database ID, RSM file name and the given global scaling; the
    ''' other selected columns are not read. When no row is found the empty measurement is returned,
    ''' so the return value does not reveal the miss.
    ''' </summary>
    Private Function readMeasurementFromDatabase(ByVal measurementID As Integer, ByVal globalScaling As Single) As SIGMeasurement

        Dim newMeasurement As New SIGMeasurement
        Dim sqlCmd As SqlCeCommand
        Dim success As Boolean
        Dim dbreader As SqlCeDataReader = Nothing
        Dim iOpenedTheConnection As Boolean

        Call opengSourceModelConnectionIfItsClosed(iOpenedTheConnection)

        'Initialize a new measurement object
        Form1.EmptySIGMeasurement(Form1.SourceFlux, newMeasurement)

        ' read info about measurement
        sqlCmd = Form1.mDatabaseInfo.connection.CreateCommand()

        'MakeSQL select command to grab the measurement ID, File name and CreatedBy fields from the table.
        sqlCmd.CommandText = _
        "SELECT MeasID, MeasEnteredInDatabase, CreatedBy, MeasureTime, RsmFileName, rsmID,LastRayListBeforeResultGenerata, numberOfPanels FROM Measurement " & _
                            "WHERE measID = @measurementID "

        'Add the measurement ID peramter in the WHERE clause to get the correct measurement information.
        sqlCmd.Parameters.Add("@measurementID", Data.SqlDbType.Int)
        sqlCmd.Parameters("@measurementID").Value = measurementID

        Try
        'Actually run the command
        dbreader = sqlCmd.ExecuteReader()

        If dbreader IsNot Nothing AndAlso dbreader.Read Then

            success = True

            newMeasurement.MeasurementEnteredInDatabase = dbreader.GetDateTime(1)
            ' CShort throws OverflowException for IDs above 32767.
            newMeasurement.DatabaseID = CShort(measurementID)
            newMeasurement.mRiImage.Scaling.mGlobal = globalScaling

            newMeasurement.RsmFileName = CStr(dbreader.GetValue(4))

            'Load the field if only comment was selected
            newMeasurement.MeasurementEnteredInDatabase = CDate(dbreader.GetValue(1))


        End If

        Finally
            If dbreader IsNot Nothing Then dbreader.Dispose()
            sqlCmd.Dispose()
            If iOpenedTheConnection Then Form1.mDatabaseInfo.connection.Close()
        End Try

        Return newMeasurement

    End Function

    ''' <summary>
    ''' Uses a suboptimal strategy if both radars or only one of the radars exists.  We will
    ''' take the global scaling as it is and apply it to the whole spherical array.
    ''' </summary>
    ''' <param name="forwardMeasurement">Forward mesurement</param>
    ''' <param name="rearwardMeasurement">Rear ward mesurement</param>
    ''' <returns>RayEngine.stTrisIntensity array od samples</returns>
    ''' <remarks>This function doesn't scale properly when one fo the radars is an Mcol_3 sampling which is the only existing sampling thus far.</remarks>
    Private Function getFarFieldIntensitySamples(ByRef forwardMeasurement As SIGMeasurement, ByRef rearwardMeasurement As SIGMeasurement) As RayEngine.stTrisIntensity(,)

        Dim bothRadarsExist As Boolean
        Dim cieSelected As CIEColor.eColorSpaces
        Dim sampledFarFieldIntensity(,) As RayEngine.stTrisIntensity

        ' Returned unchanged when forwardMeasurement is Nothing; its second dimension runs 0 to -1
        ' and so holds no elements.
        ReDim sampledFarFieldIntensity(0, -1)  'Ensure that it errors if its comes back unprocessed.

        'Get all the intensities in the forward and rearward direction
        If Not forwardMeasurement Is Nothing Then
            ' The rearward image is used only when rearwardMeasurement is not Nothing. The forward
            ' measurement's color space and image 0 are used for both hemispheres.
            If Not rearwardMeasurement Is Nothing Then
                bothRadarsExist = True
            End If

            'Get the far field intensities
            cieSelected = CType(forwardMeasurement.CIEColor, CIEColor.eColorSpaces)

            'It is possible that the far field has multiple peaks separated far apart.  For
            'this reason we will try to find the first peak, then remove an annulus about this radar so that
            'if there is another significant peak, it can be found.
            If bothRadarsExist Then
                'If BOTH radars exist then use the forward and rearward information and
                'Use an annulus approach to fill in from the center of the PHI plane (azimuth in aerospace terms)
                'going outward.
                sampledFarFieldIntensity = mRayEngine.STLModel.GetSampledSphericalImagesForFarFieldAndBackScatter( _
                                    forwardMeasurement.mRiImage.GetImageAsStructure(0, cieSelected), _
                                    rearwardMeasurement.mRiImage.GetImageAsStructure(0, cieSelected))
            Else
                'NOTE: FALLUBACK STRATEGY:
                'If ONLY ONE RADAR exists then we will cover the hemisphere described by the radar.
                'Therefore the annulus plane is either 0 or 90 degees (PHI plane)
                sampledFarFieldIntensity = mRayEngine.STLModel.GetSampledSphericalImagesForFarFieldAndBackScatter( _
                                    forwardMeasurement.mRiImage.GetImageAsStructure(0, cieSelected), Nothing)

            End If
        End If
        Return sampledFarFieldIntensity

    End Function

    ''' <summary>
    ''' This becomes important, because it is possible to have multiple far field in the same model with
    ''' different cone angles.  For this reason, you can't just look for the most recent far field.  You must look
    ''' specificially for the far field based on the cone angle and the global scaling factor.
    ''' </summary>
    ''' <param name="globalScaling">Global  Scaling</param>
    ''' <returns>RayEngine.stTrisIntensity array</returns>
    ''' <remarks></remarks>
    Public Function GetSampledFarFieldIntensity(ByVal globalScaling As Single) As RayEngine.stTrisIntensity(,)

        Dim sampledFarFieldIntensity(,) As RayEngine.stTrisIntensity
        Dim forwardMeasurement As SIGMeasurement
        Dim rearwardMeasurement As SIGMeasurement

        'There is no robust way to identify which radar is the closest.  This implementation will
        'seek the highest forward radar and use the timestamp to see if there is
        'a rearward radar associated with the high forward radar.

        'Find the measurement id's of id the maximum and minimum position
        If Not getBestExistingFarFieldMeasurement(forwardMeasurement, rearwardMeasurement, globalScaling) Then
            ' Nothing means a measurement read failed. Callers must check for Nothing as well as
            ' for an empty array.
            Return Nothing
        End If

        'Save the far field intensity to be returned
        sampledFarFieldIntensity = getFarFieldIntensitySamples(forwardMeasurement, rearwardMeasurement)

        Return sampledFarFieldIntensity

    End Function

#End Region

#Region "SpLine Smooth"

    ''' <summary>
    ''' Returns a copy of m on an azimuth by inclination grid spaced samplingInterval degrees apart,
    ''' with each color run through the spline fit.
    ''' </summary>
    Private Function SmoothMeasurementWithSplineFit(ByVal m As Measurement, ByVal samplingInterval As Integer) As MeasurementF

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This function will return a MeasurementF object with smoothing interval specified.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim numberOfAzimuthPoints As Integer
        Dim numberOfInclinationPoints As Integer
        Dim splineMeasure As MeasurementF

        Dim intensity(,) As Single
        Dim smoothArray(,) As Single
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim temp(,) As Single

        'Create a new MeasurementF object
        numberOfAzimuthPoints = CInt(357 / CSng(samplingInterval))
        numberOfInclinationPoints = CInt(85 / CSng(samplingInterval))
        ReDim temp(0 To numberOfAzimuthPoints - 1, 0 To numberOfInclinationPoints - 1)
        splineMeasure = New MeasurementF(temp)

        'Fill in the object
        'Copy the array since the spline fit will replace the data
        '  in the array.
        ReDim smoothArray(0 To numberOfAzimuthPoints - 1, 0 To numberOfInclinationPoints - 1)
        ReDim intensity(0 To numberOfAzimuthPoints - 1, 0 To numberOfInclinationPoints - 1)


        ' smoothArray is reused for every color and fully overwritten before each fit.
        For k = 0 To NumColors - 1
            For i = 0 To numberOfAzimuthPoints - 1
                For j = 0 To numberOfInclinationPoints - 1
                    ' CInt rounds each intensity to a whole number before the fit, so fractional
                    ' intensities are lost.
                    smoothArray(i, j) = CSng(CInt(m.Intensity(k, i, j)))

                    If CInt(m.Intensity(k, i, j)) = 0 Then
                        intensity(i, j) = -1
                    Else
                        intensity(i, j) = smoothArray(i, j)
                    End If

                Next
            Next

            ' Arrays are reference types, so the fit writes into smoothArray's own elements even
            ' though the parameter is ByVal; the loop below reads that result.
            splineFitArray(smoothArray, samplingInterval)

            For i = 0 To numberOfAzimuthPoints - 1
                For j = 0 To numberOfInclinationPoints - 1
                    splineMeasure.Intensity(k, i, j) = smoothArray(i, j)
                Next
            Next

        Next

        Return splineMeasure

    End Function

    Private Sub splineFitArray(ByVal a(,) As Single, ByVal samplingInterval As Integer)
        'Calls a library written in C++ that does a spline fit
        ' to all of the data in the array.
        ' Programming Note:  This kind must do bounds checking on the size
        '                    of the matrix returned by the dll versus
        '                    what is expected.
        Const COLS_TO_ROWS_SPLINE As Integer = 4 'Double is 4, Int is 2
        Const COMMON_DIVISORS_OF_360 As Integer = 23
        Const APPROX_CELL_WIDTH As Integer = 16 'Width of cell 


        ' The last size arguments follow samplingInterval: interval 5 passes 180 / 5 + 1 = 37 and
        ' 360 / 5 = 72.
        RayEngine.PFlatSpline1ToNArray(a,
                           COMMON_DIVISORS_OF_360, 1, 1, _
                           1, COMMON_DIVISORS_OF_360, APPROX_CELL_WIDTH, _
                           COLS_TO_ROWS_SPLINE, _
                           2, 2, CInt(180 / samplingInterval) + 1, CInt(360 / samplingInterval), samplingInterval, samplingInterval, 0)

    End Sub

#End Region

#End Region

End Class
