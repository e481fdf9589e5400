Option Strict On

Imports SybeRio.CIEColor.eColorSpaces

''' <summary>
''' Builds a planar illuminance source. It generates a lookup table into a temporary RSM file,
''' writes the plane size and resolution into its source definition, saves it and creates the
''' source. Status is relayed as in FarFieldGenerator.
''' </summary>
Public Class IllumOnAPlaneGenerator

    Private WithEvents Statusformobj As StatusForm
#Region "Private Members"
    Private WithEvents mRayEngine As RayEngine
    ''' <summary>
    ''' Set by the Escape key and never cleared. mCancelled is set only by the status form's Cancel
    ''' button.
    ''' </summary>
    Private mCancelRequested As Boolean
    Private mShowStatusForm As Boolean
    Private mSourceOffsetZ As Single
    Private mNbrSmooths As Integer
    Private mSourceFlux As Single
    Private mCancelled As Boolean
    Private mDistanceToPlane As Single
    Private mPlaneResolutionX As Integer
    Private mPlaneResolutionY As Integer
    Private mPlaneWidth As Single
    Private mPlaneHeight As Single
    Private mIlluminanceUnit As SybeRio.PhotometricUnitType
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
    Public Property NbrSmooths() As Integer
        Get
            Return mNbrSmooths
        End Get
        Set(ByVal Value As Integer)
            mNbrSmooths = Value
        End Set
    End Property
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
    ''' Plain settings holder; its setters accept any value.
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
    Public Sub New()

        mRayEngine = New RayEngine()
        mCancelRequested = False
    End Sub

    ''' <summary>
    ''' Smooths, flux and source offset are not set here and keep their defaults.
    ''' </summary>
    Public Sub New(ByVal DistanceToPlane As Single, ByVal PlaneResolutionX As Integer, _
                   ByVal PlaneResolutionY As Integer, ByVal PlaneWidth As Single, _
                   ByVal PlaneHeight As Single, ByVal IlluminanceUnit As SybeRio.PhotometricUnitType)

        mRayEngine = New RayEngine()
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
        ' The name is fixed and joined by plain concatenation, so LogDir must end with a path
        ' separator, and every run writes the same file.
        Dim filename As String = Form1.LogDir() & "tempmodel.rsm"

        ' Cancelled is wired with AddHandler because Statusformobj_Cancelled has no Handles
        ' clause. Without this line the Cancel button changes nothing.
        If ShowStatusForm Then
            Statusformobj = New StatusForm
            Statusformobj.Show()
            Statusformobj.Update()

            AddHandler Statusformobj.Cancelled, AddressOf Statusformobj_Cancelled
        Else
            mShowStatusForm = False
        End If


        'Update the status for non-worker thread updates
        AddHandler mRayEngine.UpdatingRayList, AddressOf mRayEngine_UpdatingRayList
        mRayEngine.TakeAsMuchMemoryAsPossible = Preferences.maximizeMemoryLoadingViewLUT


        ' ShowStatusForm is passed on so the source generator can report its own progress.
        success = SG.GenerateLookUpTable(enSolidModels.smPlanarIllumY, NewFileName:=filename, forUseToMeasureIlluminanceOnAPlane:=True, ShowStatusForm:=ShowStatusForm)   'Here is where you setup the source file for an illuminance measurement.

        If success Then
            mSourceDefinitionFile = SG.SourceDefinitionObject
            ' These go into the definition produced by GenerateLookUpTable. They are set only
            ' after it succeeds and are saved before CreateSource runs.
            mSourceDefinitionFile.plane_X_resolution = PlaneResolutionX
            mSourceDefinitionFile.plane_Y_resolution = PlaneResolutionY
            mSourceDefinitionFile.plane_height_inches = CSng(PlaneHeight)
            mSourceDefinitionFile.plane_width_inches = CSng(PlaneWidth)
            mSourceDefinitionFile.Save()

            ' A failed CreateSource throws with Form1.NO_STL_MODEL_MESSAGE instead of returning a
            ' status.
            If Not SG.CreateSource Then Throw New Exception(Form1.NO_STL_MODEL_MESSAGE)

            FinalizeIllumGen()

        End If

    End Sub

#End Region

#Region "Generate Illumination on a plane"
    ''' <summary>
    ''' Frees the traced rays; runs only after a successful CreateSource.
    ''' </summary>
    Private Sub FinalizeIllumGen()

        '
        ' Empty stuff
        '
        mRayEngine.ClearAllRays()

    End Sub
#End Region

#Region "Private Routines"
    ''' <summary>
    ''' Same rules as the far-field handler. A message starting with the first character of
    ''' Environment.NewLine, or a progress of -1, leaves that part unchanged, and empty messages
    ''' throw.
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
        e = New RayStatusEventArg(mCancelRequested)

    End Sub

    ''' <summary>
    ''' Only sets the flag exposed by Cancelled; nothing here stops work already in progress.
    ''' </summary>
    Private Sub Statusformobj_Cancelled(sender As Object, e As System.EventArgs)

        'Set the cancel bool
        mCancelled = True

    End Sub
    Private Sub UpdateStatus(ByVal StatusObj As RayStatusEventArg)
        'Update the status form
        RaiseEvent StatusUpdate(StatusObj)

    End Sub
#End Region

End Class
