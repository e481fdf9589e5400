' Computes the illuminance that a light source casts on a flat rectangular grid and returns it as
' a SIGMeasurement. GenerateIllumOnAPlaneMeasurement has a SourceGenerator build a temporary model
' file carrying the plane's size and resolution. FinalizeIllumGen then opens that file in the ray
' engine, starts the rays and hands off to BuildIlluminanceMeasurement, which bins each ray
' crossing the plane, then smooths and scales the grid. The plane settings live in fields that the
' constructor or the properties set and that binning reads. Progress and cancellation flow back
' through the engine's UpdatingRayList event, an optional StatusForm and the Escape key.
Option Strict On

Imports SybeRio.CIEColor.eColorSpaces
Imports SybeRio

Public Class IllumOnAPlaneGenerator

    ''' <summary>
    ''' Created only when ShowStatusForm is set, and reset to Nothing after each run so the progress
    ''' handler stops writing to a closed form.
    ''' </summary>
    Private WithEvents Statusformobj As StatusForm
#Region "Private Members"
    Private WithEvents mRayEngine As RayEngine
    ''' <summary>
    ''' Set when Escape is seen during a progress event; it is passed back to the engine in the
    ''' event argument and also ends the binning loop.
    ''' </summary>
    Private mCancelRequested As Boolean
    Private mShowStatusForm As Boolean
    Private mSourceOffsetZ As Single
    Private mNbrSmooths As Integer
    Private mSourceFlux As Single
    ''' <summary>
    ''' Set by the status form's Cancel button and exposed through Cancelled; like mCancelRequested
    ''' it ends the binning loop, leaving a grid built from the rays read so far.
    ''' </summary>
    Private mCancelled As Boolean
    ''' <summary>
    ''' Height of the plane above the source along Z, in inches; it is subtracted from each ray's Z
    ''' position before the crossing is found.
    ''' </summary>
    Private mDistanceToPlane As Single
    ''' <summary>
    ''' Number of cells across PlaneWidth; together they fix the cell width, so 20 inches over 10
    ''' cells gives 2-inch cells.
    ''' </summary>
    Private mPlaneResolutionX As Integer
    Private mPlaneResolutionY As Integer
    Private mPlaneWidth As Single
    Private mPlaneHeight As Single
    ''' <summary>
    ''' Unit of the output grid; the lux result is converted for foot-candles, millilux, kilolux and
    ''' megalux, and any other value stays in lux.
    ''' </summary>
    Private mIlluminanceUnit As SybeRio.PhotometricUnitType
    ' the last word of the engine (StatusUpdate): why it generated no rays
    Private mLastStatus As String = ""
    ''' <summary>
    ''' Rays traced to the plane when the engine is not told another count.
    ''' </summary>
    Private Const DEFAULT_NBR_OF_RAYS As Long = 1000000
    ''' <summary>
    ''' Raised with each engine progress argument, whether or not a status form is shown.
    ''' </summary>
    Public Event StatusUpdate(ByVal AllStatus As RayStatusEventArg)
#End Region

#Region "Public Members"
    Public Property ShowStatusForm() As Boolean
        Get
            Return mShowStatusForm
        End Get
        Set(ByVal value As Boolean)
            mShowStatusForm = value
        End Set
    End Property
    ''' <summary>
    ''' Lets callers set the ray count or source options before generating; FinalizeIllumGen fills
    ''' in the ray count only when it is not positive.
    ''' </summary>
    Public ReadOnly Property RayEngine() As RayEngine
        Get
            Return mRayEngine
        End Get
    End Property
    Public Property SourceOffsetZ() As Single
        Get
            Return mSourceOffsetZ
        End Get
        Set(ByVal Value As Single)
            mSourceOffsetZ = Value
        End Set
    End Property
    ''' <summary>
    ''' Number of 3x3 averaging passes over the grid; zero or less skips smoothing.
    ''' </summary>
    Public Property NbrSmooths() As Integer
        Get
            Return mNbrSmooths
        End Get
        Set(ByVal Value As Integer)
            mNbrSmooths = Value
        End Set
    End Property
    ''' <summary>
    ''' Applied to the engine only when greater than zero; zero or less leaves the engine's own
    ''' source flux in place.
    ''' </summary>
    Public Property SourceFlux() As Single
        Get
            Return mSourceFlux
        End Get
        Set(ByVal Value As Single)
            mSourceFlux = Value
        End Set
    End Property
    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return mCancelled
        End Get
    End Property
    Public Property DistanceToPlane() As Single
        Get
            Return mDistanceToPlane
        End Get
        Set(ByVal Value As Single)
            mDistanceToPlane = Value
        End Set
    End Property

    Public Property PlaneResolutionX() As Integer
        Get
            Return mPlaneResolutionX
        End Get
        Set(ByVal Value As Integer)
            mPlaneResolutionX = Value
        End Set
    End Property

    Public Property PlaneResolutionY() As Integer
        Get
            Return mPlaneResolutionY
        End Get
        Set(ByVal Value As Integer)
            mPlaneResolutionY = Value
        End Set
    End Property

    Public Property PlaneWidth() As Single
        Get
            Return mPlaneWidth
        End Get
        Set(ByVal Value As Single)
            mPlaneWidth = Value
        End Set
    End Property

    Public Property PlaneHeight() As Single
        Get
            Return mPlaneHeight
        End Get
        Set(ByVal Value As Single)
            mPlaneHeight = Value
        End Set
    End Property

    Public Property IlluminanceUnit() As SybeRio.PhotometricUnitType
        Get
            Return mIlluminanceUnit
        End Get
        Set(ByVal Value As SybeRio.PhotometricUnitType)
            mIlluminanceUnit = Value
        End Set
    End Property
#End Region

#Region "Create Far Field Functions"
    ''' <summary>
    ''' Records the inputs a measurement was built from; BuildIlluminanceMeasurement fills it, with
    ''' NumberOfRays holding the rays actually read and PlaneFlux the summed flux of rays that
    ''' landed in the grid before smoothing.
    ''' </summary>
    Public Class IllumOnAPlaneSettings
        Private mNumberOfRays As Integer
        Private mNumberOfSmooths As Integer
        Private mPlaneDistance As Single
        Private mPlaneWidth As Single
        Private mPlaneHeight As Single
        Private mPlaneResolutionX As Integer
        Private mPlaneResolutionY As Integer
        Private mPlaneFlux As Double
        Public Property NumberOfRays() As Integer
            Get
                Return mNumberOfRays
            End Get
            Set(ByVal Value As Integer)
                mNumberOfRays = Value
            End Set
        End Property
        Public Property NumberOfSmooths() As Integer
            Get
                Return mNumberOfSmooths
            End Get
            Set(ByVal Value As Integer)
                mNumberOfSmooths = Value
            End Set
        End Property
        Public Property PlaneDistance() As Single
            Get
                Return mPlaneDistance
            End Get
            Set(ByVal Value As Single)
                mPlaneDistance = Value
            End Set
        End Property
        Public Property PlaneWidth() As Single
            Get
                Return mPlaneWidth
            End Get
            Set(ByVal Value As Single)
                mPlaneWidth = Value
            End Set
        End Property
        Public Property PlaneHeight() As Single
            Get
                Return mPlaneHeight
            End Get
            Set(ByVal Value As Single)
                mPlaneHeight = Value
            End Set
        End Property
        Public Property PlaneResolutionX() As Integer
            Get
                Return mPlaneResolutionX
            End Get
            Set(ByVal Value As Integer)
                mPlaneResolutionX = Value
            End Set
        End Property
        Public Property PlaneResolutionY() As Integer
            Get
                Return mPlaneResolutionY
            End Get
            Set(ByVal Value As Integer)
                mPlaneResolutionY = Value
            End Set
        End Property
        Public Property PlaneFlux() As Double
            Get
                Return mPlaneFlux
            End Get
            Set(ByVal Value As Double)
                mPlaneFlux = Value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Leaves the plane distance, size and resolution at zero, so they must be set through the
    ''' properties before generating.
    ''' </summary>
    Public Sub New()

        mRayEngine = New RayEngine()
        ' Rays carry only the Y tristimulus value, which is the one grid the measurement stores.
        mRayEngine.RayColorType = RayEngine.RayColorTypeEnum.TrisY
        mCancelRequested = False
    End Sub

    ''' <summary>
    ''' Same engine setup as the default constructor, plus the plane geometry and output unit;
    ''' smooths and source flux stay at zero until set.
    ''' </summary>
    Public Sub New(ByVal DistanceToPlane As Single, ByVal PlaneResolutionX As Integer, _
                   ByVal PlaneResolutionY As Integer, ByVal PlaneWidth As Single, _
                   ByVal PlaneHeight As Single, ByVal IlluminanceUnit As SybeRio.PhotometricUnitType)

        mRayEngine = New RayEngine()
        mRayEngine.RayColorType = RayEngine.RayColorTypeEnum.TrisY
        mCancelRequested = False

        mDistanceToPlane = DistanceToPlane
        mPlaneHeight = PlaneHeight
        mPlaneResolutionX = PlaneResolutionX
        mPlaneResolutionY = PlaneResolutionY
        mPlaneWidth = PlaneWidth
        mIlluminanceUnit = IlluminanceUnit

    End Sub

    Public Sub GenerateIllumOnAPlaneMeasurement(ByRef IllumMeas As SIGMeasurement)

        Dim SG As New SourceGenerator
        Dim success As Boolean
        Dim mSourceDefinitionFile As SourceDefinitionFile
        ' Temporary model written by the source generator and later reopened by FinalizeIllumGen
        ' as the engine's model and database.
        Dim filename As String = Form1.LogDir() & "tempmodel.rsm"

        If ShowStatusForm Then
            Statusformobj = New StatusForm
            Statusformobj.Show()
            Statusformobj.Update()

            AddHandler Statusformobj.Cancelled, AddressOf Statusformobj_Cancelled
        Else
            mShowStatusForm = False
        End If


        'Update the status for non-worker thread updates
        RemoveHandler mRayEngine.UpdatingRayList, AddressOf mRayEngine_UpdatingRayList
        AddHandler mRayEngine.UpdatingRayList, AddressOf mRayEngine_UpdatingRayList
        mRayEngine.TakeAsMuchMemoryAsPossible = Preferences.maximizeMemoryLoadingViewLUT


        Try
        success = SG.GenerateLookUpTable(enSolidModels.smPlanarIllumY, NewFileName:=filename, forUseToMeasureIlluminanceOnAPlane:=True, ShowStatusForm:=ShowStatusForm)   'Here is where you setup the source file for an illuminance measurement.

        ' Without a source from the host there is nothing to measure.
        If Not success Then Throw New Exception(Form1.NO_STL_MODEL_MESSAGE)
        If success Then
            mSourceDefinitionFile = SG.SourceDefinitionObject
            ' The plane size and resolution are written into the source definition and saved
            ' before CreateSource, so the created source carries them.
            mSourceDefinitionFile.plane_X_resolution = PlaneResolutionX
            mSourceDefinitionFile.plane_Y_resolution = PlaneResolutionY
            mSourceDefinitionFile.plane_height_inches = CSng(PlaneHeight)
            mSourceDefinitionFile.plane_width_inches = CSng(PlaneWidth)
            mSourceDefinitionFile.Save()

            If Not SG.CreateSource Then Throw New Exception(Form1.NO_STL_MODEL_MESSAGE)

            FinalizeIllumGen(filename, IllumMeas)

        End If
        Finally
            ' Runs on success and on any exception, so the status form is closed however the run
            ' ends.
            If Statusformobj IsNot Nothing Then Statusformobj.Close()
            Statusformobj = Nothing
        End Try

    End Sub

#End Region

#Region "Generate Illumination on a plane"
    ''' <summary>
    ''' Runs only after a successful CreateSource: the host's source (the model file it made) is read through
    ''' the engine, its rays make the illuminance on the plane, and the traced rays are freed.
    ''' </summary>
    Private Sub FinalizeIllumGen(ByVal fileName As String, ByRef IllumMeas As SIGMeasurement)

        ' The model file is opened both as the engine's model and as a SQL Server Compact database
        ' through a connection string naming the same file.
        mRayEngine.RSMOpenAndConnect(fileName, New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & fileName))
        If mSourceFlux > 0 Then mRayEngine.SourceFlux = mSourceFlux
        ' A count the caller never set falls back to DEFAULT_NBR_OF_RAYS; a positive count set
        ' through RayEngine is kept.
        If mRayEngine.NbrOfRaysToGenerate <= 0 Then mRayEngine.NbrOfRaysToGenerate = DEFAULT_NBR_OF_RAYS
        ' The engine asks for the licence; without it no ray, and no illuminance, is made.
        If mRayEngine.InitializeRaySet() = 0 Then Throw New InvalidOperationException("No illuminance on the plane: " & mLastStatus)
        ' The new measurement replaces whatever the caller passed by reference.
        IllumMeas = BuildIlluminanceMeasurement()
        ' Rays are released once the grid is built; the returned measurement holds only the binned
        ' values.
        mRayEngine.ClearAllRays()

    End Sub

    ''' <summary>
    ''' The engine's rays (started by InitializeRaySet) crossing the plane DistanceToPlane above the source (its
    ''' normal +Z; lengths in inches), summed on PlaneResolutionX x PlaneResolutionY cells over PlaneWidth x
    ''' PlaneHeight centred on the Z axis and smoothed NbrSmooths times: the illuminance in IlluminanceUnit.
    ''' </summary>
    Friend Function BuildIlluminanceMeasurement() As SIGMeasurement
        ' Plane lengths are in inches, so the engine is switched to inches before any ray is read.
        mRayEngine.DistanceUnit = SybeRio.DistanceUnitType.Inches
        Dim plane As RotationMatrix = RayEngine.getPlaneRotationMatrix(0, 0)
        Dim cellWidth As Double = mPlaneWidth / mPlaneResolutionX, cellHeight As Double = mPlaneHeight / mPlaneResolutionY
        Dim flux(mPlaneResolutionX - 1, mPlaneResolutionY - 1) As Double
        Dim planeFlux As Double = 0
        Dim rays As Integer = 0
        Dim ray As Ray = mRayEngine.GetNextRay()
        ' Reads rays one at a time until the engine returns Nothing or either cancel flag is set;
        ' a cancelled run still produces a measurement from the rays read so far.
        While ray IsNot Nothing AndAlso Not mCancelled AndAlso Not mCancelRequested
            rays += 1
            ' Shifting the ray down by the plane distance puts the plane at Z = 0 for the crossing
            ' test below.
            ray.mZPosition -= mDistanceToPlane
            Dim point As PointF
            ' Rays that do not cross the plane are still counted in rays but add no flux.
            If RayEngine.getPointInPlane(ray, plane, point) Then
                ' The plane is centred on the axis, so X is offset by half the width before
                ' dividing: with width 20 and 10 cells, X = -10 gives cell 0, X = 9.9 gives
                ' floor(19.9 / 2) = 9, and X = 10 gives 10, which the range test drops.
                Dim ix As Integer = CInt(Math.Floor((point.X + mPlaneWidth / 2) / cellWidth))
                Dim iy As Integer = CInt(Math.Floor((point.Y + mPlaneHeight / 2) / cellHeight))
                If ix >= 0 AndAlso ix < mPlaneResolutionX AndAlso iy >= 0 AndAlso iy < mPlaneResolutionY Then
                    flux(ix, iy) += ray.mFlux
                    ' planeFlux sums only hits inside the grid and is taken before smoothing, so
                    ' smoothing does not change it.
                    planeFlux += ray.mFlux
                End If
            End If
            ray = mRayEngine.GetNextRay()
        End While

        ' lumens per square metre (lux), in the unit asked for
        Dim factor As Double = 1 / (cellWidth * 0.0254 * cellHeight * 0.0254)
        ' The factor divides by the cell area in square metres: 2 x 2 inch cells are 0.0508 x
        ' 0.0508 m, about 0.00258 m², so the factor is about 387.5; foot-candles then divide by
        ' 10.7639 lux per foot-candle.
        Select Case mIlluminanceUnit
            Case PhotometricUnitType.Illuminance_FtCandles : factor /= 10.7639104
            Case PhotometricUnitType.Illuminance_MilliLux : factor *= 1000
            Case PhotometricUnitType.Illuminance_KiloLux : factor /= 1000
            Case PhotometricUnitType.Illuminance_Megalux : factor /= 1000000
        End Select
        ' Each pass replaces every cell with the mean of its 3x3 neighbourhood clipped at the
        ' edges, so a corner averages 4 cells and an edge cell 6; a fresh array per pass stops a
        ' pass from reading values it has already changed.
        For smooth As Integer = 1 To mNbrSmooths
            Dim smoothed(mPlaneResolutionX - 1, mPlaneResolutionY - 1) As Double
            For ix As Integer = 0 To mPlaneResolutionX - 1
                For iy As Integer = 0 To mPlaneResolutionY - 1
                    Dim sum As Double = 0, count As Integer = 0
                    For jx As Integer = Math.Max(0, ix - 1) To Math.Min(mPlaneResolutionX - 1, ix + 1)
                        For jy As Integer = Math.Max(0, iy - 1) To Math.Min(mPlaneResolutionY - 1, iy + 1)
                            sum += flux(jx, jy) : count += 1
                        Next
                    Next
                    smoothed(ix, iy) = sum / count
                Next
            Next
            flux = smoothed
        Next
        ' The largest cell value in output units sets the storage scale below.
        Dim maxValue As Double = 0
        For Each value As Double In flux
            maxValue = Math.Max(maxValue, value * factor)
        Next
        ' held as the measurement's whole numbers times its scale factor
        Dim scale As Single = CSng(If(maxValue > 0, maxValue / 32767, 1))
        ' The peak cell maps to 32767, the largest Short: a peak of 655.34 lux gives a scale of
        ' 0.02, and each stored whole number times the scale recovers its value; an all-zero grid
        ' uses scale 1.
        Dim Y(mPlaneResolutionX - 1, mPlaneResolutionY - 1) As Short
        For ix As Integer = 0 To mPlaneResolutionX - 1
            For iy As Integer = 0 To mPlaneResolutionY - 1
                Y(ix, iy) = CShort(Math.Round(flux(ix, iy) * factor / scale))
            Next
        Next

        Dim meas As New SIGMeasurement
        meas.SetTristimulusArrays(Nothing, Y, Nothing, scale)
        ' The cell size in inches becomes the column and row scale, matching DistanceUnit below.
        meas.ScaleFactorCol = CSng(cellWidth)
        meas.ScaleFactorRow = CSng(cellHeight)
        meas.DistanceUnit = DistanceUnitType.Inches
        ' Integer division picks the centre cell: both 10 and 11 cells give 5.
        meas.CenterCol = mPlaneResolutionX \ 2
        meas.CenterRow = mPlaneResolutionY \ 2
        meas.PhotometricTerm = PhotometricTermType.Illuminance
        meas.PhotometricUnit = mIlluminanceUnit
        meas.Category = SIGMeasurement.CatagoryEnum.IllumOnAPlaneData
        meas.IllumOnAPlaneSettings = New IllumOnAPlaneSettings With {.NumberOfRays = rays, .NumberOfSmooths = mNbrSmooths, .PlaneDistance = mDistanceToPlane,
            .PlaneWidth = mPlaneWidth, .PlaneHeight = mPlaneHeight, .PlaneResolutionX = mPlaneResolutionX, .PlaneResolutionY = mPlaneResolutionY, .PlaneFlux = planeFlux}
        Return meas
    End Function

    ''' <summary>
    ''' Keeps the engine's latest status text, which FinalizeIllumGen adds to its error when no rays
    ''' are started.
    ''' </summary>
    Private Sub mRayEngine_StatusUpdate(ByVal Sender As Object, ByVal Status As String) Handles mRayEngine.StatusUpdate
        mLastStatus = Status
    End Sub
#End Region

#Region "Private Routines"
    ''' <summary>
    ''' Forwards each engine progress argument to StatusUpdate and to the status form when one
    ''' exists, then checks Escape and pumps the message loop so the form's Cancel button can be
    ''' clicked during a long run.
    ''' </summary>
    Private Sub mRayEngine_UpdatingRayList(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim StatusObj As RayStatusEventArg = CType(e, RayStatusEventArg)

        If Not IsNothing(StatusObj) Then
            'Pass the event up the chain
            RaiseEvent StatusUpdate(StatusObj)

            If Not IsNothing(Statusformobj) Then
                If StatusObj.mUpdateAll Then
                    'Update the progress in all fields
                    Statusformobj.UpdateStatusAll(StatusObj.mMessage, StatusObj.mColorMessage, StatusObj.minProgress, StatusObj.maxProgress, StatusObj.mCurProgress)

                Else

                    ' A message whose first character matches the first newline character means
                    ' leave that label unchanged; a progress of -1 likewise leaves the bar alone.
                    If Not (StatusObj.mMessage(0) = Environment.NewLine(0)) Then
                        'Update just the bottom text
                        Statusformobj.UpdateStatusLabel(StatusObj.mMessage)
                    End If

                    If Not (StatusObj.mColorMessage(0) = Environment.NewLine(0)) Then
                        'Update just the color label
                        Statusformobj.UpdateStatusColorLabel(StatusObj.mColorMessage)
                    End If

                    If Not (StatusObj.mCurProgress = -1) Then
                        'Update just the progress bar
                        Statusformobj.UpdateStatusProgress(StatusObj.minProgress, StatusObj.maxProgress, StatusObj.mCurProgress)
                    End If
                End If
            End If

        End If

        '
        ' check for cancel via Escape key
        '
        If KeysDown.find(Keys.Escape) >= 0 Then
            mCancelRequested = True
        End If

        'Need to call this so that the mouse and other events can happen
        Application.DoEvents()
        ' The cancel request goes back to the engine on the same argument object the engine
        ' raised.
        If Not IsNothing(StatusObj) Then StatusObj.mCancelRequested = mCancelRequested

    End Sub

    ''' <summary>
    ''' Attached in GenerateIllumOnAPlaneMeasurement through AddHandler, since it has no Handles
    ''' clause.
    ''' </summary>
    Private Sub Statusformobj_Cancelled(sender As Object, e As System.EventArgs)

        'Set the cancel bool
        mCancelled = True

    End Sub
    ''' <summary>
    ''' Raises StatusUpdate directly, without touching the status form.
    ''' </summary>
    Private Sub UpdateStatus(ByVal StatusObj As RayStatusEventArg)
        'Update the status form
        RaiseEvent StatusUpdate(StatusObj)

    End Sub
#End Region

End Class
