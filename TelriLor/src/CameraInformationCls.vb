Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports RadiantImaging
Imports RadiantImaging.Camera
Imports RadiantImaging.Camera.CameraEnumerators
Imports RadiantImaging.Spectrometer.SpectrometerBase.SpectrometerInstallationTypes
Imports ContentAlignment = System.Drawing.ContentAlignment
Imports System.Collections.Specialized
Imports SybeRio

''' <summary>
''' Singleton holding the camera's filter tables, cooler and exposure settings, discarded edge
''' sizes, subframe helpers, and loaders for filter and digitizing speed lists. Cooler and
''' exposure properties pass straight to the camera object in mCameraObj.
''' </summary>
Public Class CameraInformationCls

    Public Enum AdjustExposureResult
        Successful
        OverExposed
        UnderExposed
        Unknown
    End Enum

#Region " Members "

    Friend Const EdgeBuffer As Integer = 5

    ''' <summary>
    ''' Set only in Initialize, which runs once for the singleton, so this is the camera that
    ''' was the default when the instance was first requested. Members that call
    ''' GetDefaultCamera directly may see a different camera.
    ''' </summary>
    Private mCameraObj As CameraBase
    ' Filters
    Private mBlueFilterPosition As Integer ' position index of the Blue filter
    Private mCameraID As Integer
    Private mCameraSerialNumber As String
    ''' <summary>
    ''' Sized in SetupFilters to mNbrColorFilters entries. The indexed properties below throw
    ''' IndexOutOfRangeException for numbers outside 0 to mNbrColorFilters - 1.
    ''' </summary>
    Private mColorFilterInstalled() As Boolean ' true if color filter is installed
    Private mColorFilterMagnification() As Single ' ColorMagnification is the filter's effect on the sensitivity of the color channel.
    Private mColorFilterShift() As PointF
    Private mColorFilterType() As FilterType

    Private mDiscardedBottomRows As Integer
    Private mDiscardedLeftCols As Integer
    Private mDiscardedRightCols As Integer
    Private mDiscardedTopRows As Integer
    Private mGreenFilterPosition As Integer 'position of the green filter
    ' max allowed color filters in camera
    Private mNbrColorFilters As Integer
    ' max allowed ND filters in camera
    Private mNbrNDFilters As Integer
    ''' <summary>
    ''' Sized in SetupFilters to mNbrNDFilters entries, with the same index range rule as the
    ''' color arrays.
    ''' </summary>
    Private mNDFilterDescription() As String
    Private mNDFilterInstalled() As Boolean
    Private mNDFilterLevel() As Single
    Private mNDFilterShift() As PointF
    Private mRedFilterPosition As Integer
    ' ----------------------------------------
    ' --- TEC Related Information
    Private mCameraBusy As Boolean

    Private mLastTemperature As Double
    Private mLastTemperatureStatus As TemperatureStatus

    Private Shared mSingleton As CameraInformationCls
    Private Shared mMu As New Mutex
    Private mXBFilterPosition As Integer
    Private mWarnOnCommunicationErrorImage As Boolean

    Private mWarnOnOutofMemoryorMissingImage As Boolean

    Private mTriggerInEnabled As Boolean

    Private mTriggerOutEnabled As Boolean
    ' Spectrometer
    ''' <summary>
    ''' Get the name of the Spectrometer.
    ''' </summary>
    ''' <value>String: Spectrometer Name</value>
    ''' <returns>String: Spectrometer Name</returns>
    Private mSpectrometerName As String
    Private mSpectrometerInstallationType As Spectrometer.SpectrometerBase.SpectrometerInstallationTypes
    Private mSoftwareFocusControlCapable As Boolean

#End Region

#Region " Public Interface "

    Public ReadOnly Property BlueFilterPosition As Integer
        Get
            Return mBlueFilterPosition
        End Get
    End Property

    ''' <summary>
    ''' Always True, whatever the camera type.
    ''' </summary>
    Public ReadOnly Property SupportMultipleDigitizingSpeed As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property CameraDescription As String
        Get
            Return CameraBase.GetCameraDescription(mCameraObj.CameraType)
        End Get
    End Property

    Public ReadOnly Property CameraType As Integer
        Get
            Return mCameraObj.CameraType
        End Get
    End Property

    Friend Property CameraID As Integer
        Get
            Return mCameraID
        End Get
        Set(value As Integer)
            mCameraID = value
        End Set
    End Property

    Public ReadOnly Property CameraSerialNumber As String
        Get
            Return mCameraSerialNumber
        End Get
    End Property

    ''' <summary>
    ''' Write-only and Friend, so code outside the assembly can read the serial number but
    ''' cannot set it.
    ''' </summary>
    Friend WriteOnly Property SetCameraSerialNumber As String
        Set(value As String)
            mCameraSerialNumber = value
        End Set
    End Property

    '*****************START OF FILTER INFORMATION*****************
    Default Public Property ColorFilterInstalled(ByVal FilterNumber As Integer) As Boolean
        Get
            ' Individual filters are either installed (true) or
            ' not installed (false).
            Return mColorFilterInstalled(FilterNumber)
        End Get
        Set(ByVal value As Boolean)
            ' Individual filters are either installed (true) or
            ' not installed (false).
            mColorFilterInstalled(FilterNumber) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the backing array itself, so a caller that changes an element also changes the
    ''' installed flags held here.
    ''' </summary>
    Public Function InstalledStandardColorFilters() As Boolean()
        Return mColorFilterInstalled
    End Function


    ''' <summary>
    ''' Returns the color filter's magnification value in photons per unit charge
    ''' </summary>
    ''' <returns>The filter's effect on the sensitivity of the color channel. A "good" photon is one that reaches the detector pixel and is counted. Higher sensitivity filters give an electronic gain factor higher than 1, such as 2 or 3.</returns>
    Friend Property ColorFilterMagnification(ByVal FilterNumber As Integer) As Single
        Get
            Return mColorFilterMagnification(FilterNumber)
        End Get
        Set(ByVal value As Single)
            mColorFilterMagnification(FilterNumber) = value
        End Set
    End Property

    Friend Property ColorFilterShift(ByVal FilterNumber As Integer) As PointF
        Get
            Return mColorFilterShift(FilterNumber)
        End Get
        Set(ByVal value As PointF)
            mColorFilterShift(FilterNumber) = value
        End Set
    End Property

    Public Property ColorFilterType(ByVal FilterNumber As Integer) As FilterType
        Get
            Return mColorFilterType(FilterNumber)
        End Get
        Set(ByVal value As FilterType)
            mColorFilterType(FilterNumber) = value
        End Set
    End Property

    Friend Property DiscardedBottomRows As Integer
        Get
            Return mDiscardedBottomRows
        End Get
        Set(ByVal value As Integer)
            mDiscardedBottomRows = value
        End Set
    End Property

    Friend Property DiscardedLeftCols As Integer
        Get
            Return mDiscardedLeftCols
        End Get
        Set(ByVal value As Integer)
            mDiscardedLeftCols = value
        End Set
    End Property

    Friend Property DiscardedRightCols As Integer
        Get
            Return mDiscardedRightCols
        End Get
        Set(ByVal value As Integer)
            mDiscardedRightCols = value
        End Set
    End Property

    Friend Property DiscardedTopRows As Integer
        Get
            Return mDiscardedTopRows
        End Get
        Set(ByVal value As Integer)
            mDiscardedTopRows = value
        End Set
    End Property

    Public ReadOnly Property GreenFilterPosition As Integer
        Get
            Return mGreenFilterPosition
        End Get
    End Property

    Public ReadOnly Property NbrColorFilters As Integer
        Get
            Return mNbrColorFilters
        End Get
    End Property

    Public ReadOnly Property NbrNDFilters As Integer
        Get
            Return mNbrNDFilters
        End Get
    End Property

    ''' <summary>
    ''' The number is cast to FilterPosition without a range check. The description comes from
    ''' the camera object, not from a local array.
    ''' </summary>
    Public ReadOnly Property ColorFilterDescription(ByVal FilterNumber As Integer) As String
        Get
            Return mCameraObj.ColorFilterDescription(CType(FilterNumber, FilterPosition))
        End Get
    End Property

    Public Property NDFilterDescription(ByVal FilterNumber As Integer) As String
        Get
            Return mNDFilterDescription(FilterNumber)
        End Get
        Set(ByVal value As String)
            mNDFilterDescription(FilterNumber) = value
        End Set
    End Property

    Public Property NDFilterInstalled(ByVal FilterNumber As Integer) As Boolean
        Get
            ' Individual filters are either installed (true) or
            ' not installed (false).
            Return mNDFilterInstalled(FilterNumber)
        End Get
        Set(ByVal value As Boolean)
            mNDFilterInstalled(FilterNumber) = value
        End Set
    End Property

    Public Property NDFilterLevel(ByVal FilterNumber As Integer) As Single
        Get
            Return mNDFilterLevel(FilterNumber)
        End Get
        Set(ByVal value As Single)
            mNDFilterLevel(FilterNumber) = value
        End Set
    End Property

    Public Property NDFilterShift(ByVal FilterNumber As Integer) As PointF
        Get
            Return mNDFilterShift(FilterNumber)
        End Get
        Set(ByVal value As PointF)
            mNDFilterShift(FilterNumber) = value
        End Set
    End Property

    Public ReadOnly Property RedFilterPosition As Integer
        Get
            Return mRedFilterPosition
        End Get
    End Property

    '*****************END OF FILTER INFORMATION*****************

    '*****************START OF TEC INFORMATION*****************
    Friend Property CameraBusy As Boolean
        Get
            Return mCameraBusy
        End Get
        Set(ByVal value As Boolean)
            mCameraBusy = value
        End Set
    End Property

    ''' <summary>
    ''' Get the current temperature and temperature status of the TEC
    ''' </summary>
    ''' <param name="Status">The status of the TEC</param>
    ''' <returns>The temperature (Celsius)</returns>
    Public Function TemperatureCurrent(ByRef Status As TemperatureStatus) As Double
        If mLastTemperatureStatus <> TemperatureStatus.READY Then
            ' Set this based on status.
            Status = TemperatureStatus.READY
        Else
            Status = TemperatureStatus.READY
        End If
        Return mLastTemperature
    End Function

    ' Set or get the Set point of the TEC.
    ' The set point is requested temperature of the Thermoelectic Cooler.
    '
    ''' <summary>
    ''' Sets or gets the requested temperature of the thermoelectric cooler.
    ''' </summary>
    ''' <value>Celcius</value>
    ''' <returns>Celcius</returns>
    Public Property TemperatureTarget As Double
        Get
            ' No range check is made here; the value goes straight to the camera object.
            Return mCameraObj.TemperatureTarget
        End Get
        Set(ByVal value As Double)
            mCameraObj.TemperatureTarget = value
        End Set
    End Property


    'Applies to Nova cameras, and Gen-5/Gen4 FPA (focal plane array) cameras with shutters (i.e., not Gen3 or Gen4 RIMA)
    Public Property MaximumExposure As Double
        Get
            ' Exposure, saturation and hot pixel limits are held by the camera object, and
            ' this class keeps no copy of them.
            Return mCameraObj.MaximumExposure
        End Get
        Set(ByVal value As Double)
            mCameraObj.MaximumExposure = value
        End Set
    End Property

    'Applies to Nova cameras, and Gen-3/4/5 RIMA cameras
    Public Property SaturationLevel As Integer
        Get
            Return mCameraObj.SaturationLevel
        End Get
        Set(ByVal value As Integer)
            mCameraObj.SaturationLevel = value
        End Set
    End Property

    'Applies to Nova cameras, and Gen-3/4/5 RIMA cameras
    Public Property PercentHotPixelsLimit As Double
        Get
            Return mCameraObj.PercentHotPixelsLimit
        End Get
        Set(ByVal value As Double)
            mCameraObj.PercentHotPixelsLimit = value
        End Set
    End Property

    '*****************END OF TEC INFORMATION*****************

    Friend Sub CameraObject(ByRef CameraObj As CameraBase)
        CameraObj = mCameraObj
    End Sub

    Public ReadOnly Property Camera As CameraBase
        Get
            Return mCameraObj
        End Get
    End Property

    ''' <summary>
    ''' Resets all filter tables to three color and three ND positions. ND entries start not
    ''' installed, with level 1.0, zero shift and a description of "ND" plus the FilterPosition
    ''' name. Color type, installed, magnification and shift entries keep their default values.
    ''' </summary>
    Private Sub SetupFilters()
        Dim i As Integer

        ' Cameras have up to three filter wheels. The first two are color, ND, XB, custom and in general universal.
        ' The number of filters available in a wheel depends on the camera type. Be careful modifying these
        ' as the camera drivers used filters 0, 2, and 3 by default.
        mNbrColorFilters = 3
        mNbrNDFilters = 3
        ' ReDim makes new zeroed arrays, so calling this again discards any types, flags,
        ' levels or shifts set earlier.
        ReDim mColorFilterType(mNbrColorFilters - 1)
        ReDim mColorFilterInstalled(mNbrColorFilters - 1)
        ReDim mColorFilterMagnification(mNbrColorFilters - 1)
        ReDim mColorFilterShift(mNbrColorFilters - 1)

        ReDim mNDFilterInstalled(mNbrNDFilters - 1)
        ReDim mNDFilterDescription(mNbrNDFilters - 1)
        ReDim mNDFilterLevel(mNbrNDFilters - 1)
        ReDim mNDFilterShift(mNbrNDFilters - 1)

        mGreenFilterPosition = GetFilterPosition(FilterType.Green)
        mRedFilterPosition = GetFilterPosition(FilterType.Red)
        mBlueFilterPosition = GetFilterPosition(FilterType.Blue)
        mXBFilterPosition = GetFilterPosition(FilterType.XB)

        For i = 0 To mNbrNDFilters - 1
            ' For example, position 0 gives "ND" followed by the name of FilterPosition 0.
            mNDFilterDescription(i) = "ND" & CType(i, FilterPosition).ToString
            mNDFilterLevel(i) = 1.0F
            mNDFilterShift(i) = New PointF(0, 0)
            mNDFilterInstalled(i) = False
        Next
    End Sub

    ''' <summary>
    ''' Private so the only instance comes from GetInstance.
    ''' </summary>
    Private Sub New()
        Initialize()
    End Sub


    ''' <summary>
    ''' The camera starts marked busy, with a stored temperature of 0.0 and status READY.
    ''' </summary>
    Private Sub Initialize()
        mCameraObj = CameraBase.GetDefaultCamera
        Dim spectrometer As New MelbeviaImaging.Spectrometer.SpectrometerBase
        mSpectrometerName = spectrometer.Name
        mSpectrometerInstallationType = spectrometer.InstallationType

        ' Filter initialization
        SetupFilters()

        ' --- TEC Related Information ---
        mCameraBusy = True
        mLastTemperature = 0.0
        mLastTemperatureStatus = TemperatureStatus.READY
    End Sub

    ''' <summary>
    ''' Construction, including GetDefaultCamera and SetupFilters, runs while the mutex is held,
    ''' so other first callers wait until it finishes.
    ''' </summary>
    Public Shared Function GetInstance() As CameraInformationCls
        mMu.WaitOne()
        If mSingleton Is Nothing Then
            mSingleton = New CameraInformationCls()
        End If
        mMu.ReleaseMutex()
        Return mSingleton
    End Function

    Public Sub ShowCameraSettingsDialog()
        ' This method will display the camera dialog box.

        Using dialog As New CameraSettingsDialog
            dialog.ShowDialog()
        End Using

    End Sub

    Public Sub ShowFilterShiftAdjustTool(ByVal MeasurementSetup As MeasurementSetup)
        Dim comboBoxInfo As StringDictionary
        Dim ComboBoxOrder As New Collection

        comboBoxInfo = New StringDictionary()
        comboBoxInfo.Add("Color Filters", "C")
        ComboBoxOrder.Add("Color Filters", "Color Filters")
        comboBoxInfo.Add("ND Filters", "N")
        ComboBoxOrder.Add("ND Filters", "ND Filters")
        comboBoxInfo.Add("XB Filter", "X")
        ComboBoxOrder.Add("XB Filter", "XB Filter")

        Using tool As New FilterShiftAdjustForm(Me, comboBoxInfo, ComboBoxOrder, MeasurementSetup.SystemMeasurementSetup.CalibrationColorXBPosition)
            tool.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' Adds one entry for each FilterType value, Unknown included, in the value order
    ''' Enum.GetValues returns. Item holds the enum value here, whereas GetColorFilterLabelsList
    ''' stores the position.
    ''' </summary>
    Public Shared Sub GetColorFilterLabelNames(ByRef ColorFilterLabels() As ListItem)
        Dim FilterTypes() As SybeRio.FilterType
        Dim i As Integer
        FilterTypes = CType([Enum].GetValues(GetType(FilterType)), SybeRio.FilterType())
        ' Resizing to no elements first means the Preserve that follows keeps none of the
        ' caller's old entries.
        ReDim ColorFilterLabels(-1)
        ReDim Preserve ColorFilterLabels(FilterTypes.Length - 1)
        For i = 0 To FilterTypes.Length - 1
            ColorFilterLabels(i).Label = GetColorFilterLabel(FilterTypes(i))
            ColorFilterLabels(i).Item = CInt(FilterTypes(i))
        Next
    End Sub

    ''' <summary>
    ''' The label is the enum member name. A value with no member gives its number as text.
    ''' </summary>
    Public Shared Function GetColorFilterLabel(ByVal FilterType As FilterType) As String
        Return FilterType.ToString
    End Function

    ''' <summary>
    ''' One entry per ND position. Item is the position index, and Label is the description set
    ''' in SetupFilters or through NDFilterDescription.
    ''' </summary>
    Public Sub GetNDFilterLabelsList(ByRef NDFilterLabels() As ListItem)
        Dim i As Integer
        ReDim NDFilterLabels(-1)
        ReDim Preserve NDFilterLabels(mNDFilterDescription.Length - 1)
        For i = 0 To mNDFilterDescription.Length - 1
            NDFilterLabels(i).Label = mNDFilterDescription(i)
            NDFilterLabels(i).Item = i
        Next
    End Sub

    ''' <summary>
    ''' One entry per color position. Item is the position, and Label is the name of the type
    ''' installed there.
    ''' </summary>
    Public Sub GetColorFilterLabelsList(ByRef ColorFilterLabels() As ListItem)
        Dim i As Integer
        ReDim ColorFilterLabels(-1)
        ReDim Preserve ColorFilterLabels(mColorFilterType.Length - 1)
        For i = 0 To ColorFilterLabels.Length - 1
            ColorFilterLabels(i).Label = GetColorFilterLabel(mColorFilterType(i))
            ColorFilterLabels(i).Item = i
        Next
    End Sub

    ''' <summary>
    ''' Items carry the position, but the selection is matched by the label text of SelectedItem
    ''' cast to FilterType. If two positions share a type, the first one is selected. A type
    ''' found at no position gives no match, and SelectedIndex -1 clears the selection.
    ''' </summary>
    Public Sub LoadColorFilterLabelsComboBox(ByRef ComboBox As ComboBox, ByVal SelectedItem As Integer)
        ComboBox.DisplayMember = LIST_LABEL_PROPERTY_NAME
        ComboBox.ValueMember = LIST_ITEM_PROPERTY_NAME

        Dim i As Integer
        ComboBox.Items.Clear()
        For i = 0 To mColorFilterType.Length - 1 Step 1
            ComboBox.Items.Add(New ListItem(GetColorFilterLabel(mColorFilterType(i)), New Object() {}, New Object() {i}))
        Next
        ComboBox.SelectedIndex = ComboBox.FindStringExact(GetColorFilterLabel(CType(SelectedItem, FilterType)))
    End Sub

    Public Sub LoadColorFilterLabelsToolStripComboBox(ByRef ToolStripComboBox As ToolStripComboBox, ByVal SelectedItem As FilterType)
        ' Tag records Integer as the item value type. Selection follows the same label
        ' matching as the ComboBox loader.
        ToolStripComboBox.Tag = GetType(Integer)

        Dim i As Integer
        ToolStripComboBox.Items.Clear()
        For i = 0 To mColorFilterType.Length - 1 Step 1
            ToolStripComboBox.Items.Add(New ListItem(GetColorFilterLabel(mColorFilterType(i)), New Object() {}, New Object() {i}))
        Next
        ToolStripComboBox.SelectedIndex = ToolStripComboBox.FindStringExact(GetColorFilterLabel(SelectedItem))
    End Sub

    ''' <summary>
    ''' Adds one item per ND position and makes no selection.
    ''' </summary>
    Public Sub LoadNDFilterLabelsComboBox(ByRef ComboBox As ComboBox)
        ComboBox.DisplayMember = LIST_LABEL_PROPERTY_NAME
        ComboBox.ValueMember = LIST_ITEM_PROPERTY_NAME

        Dim i As Integer
        ComboBox.Items.Clear()
        For i = 0 To mNDFilterDescription.Length - 1 Step 1
            ComboBox.Items.Add(New ListItem(mNDFilterDescription(i), New Object() {}, New Object() {i}))
        Next
    End Sub

    Public Sub LoadNDFilterLabelsToolstripComboBox(ByRef ComboBox As ToolStripComboBox)
        ComboBox.Tag = GetType(Integer)

        Dim i As Integer
        ComboBox.Items.Clear()
        For i = 0 To mNDFilterDescription.Length - 1 Step 1
            ComboBox.Items.Add(New ListItem(mNDFilterDescription(i), New Object() {}, New Object() {i}))
        Next
    End Sub


    ''' <summary>
    ''' Only LOW, NORMAL and HIGH are listed; UNKNOWN has no entry.
    ''' </summary>
    Public Shared Sub GetDigitizingSpeedsList(ByRef DigitizingSpeeds() As ListItem)
        ReDim DigitizingSpeeds(-1)
        ReDim Preserve DigitizingSpeeds(2)
        DigitizingSpeeds(0).Label = GetDigitizingSpeedLabel(DigitizingSpeed.LOW)
        DigitizingSpeeds(0).Item = CInt(DigitizingSpeed.LOW)
        DigitizingSpeeds(1).Label = GetDigitizingSpeedLabel(DigitizingSpeed.NORMAL)
        DigitizingSpeeds(1).Item = CInt(DigitizingSpeed.NORMAL)
        DigitizingSpeeds(2).Label = GetDigitizingSpeedLabel(DigitizingSpeed.HIGH)
        DigitizingSpeeds(2).Item = CInt(DigitizingSpeed.HIGH)
    End Sub

    Public Shared Function GetDigitizingSpeedLabel(ByVal DigitizingSpeed As DigitizingSpeed) As String
        ' LOW, NORMAL, HIGH, UNKNOWN
        Return DigitizingSpeed.ToString
    End Function

    Public Shared Sub LoadDigitizingSpeedsComboBox(ByRef ComboBox As ComboBox, ByVal SelectedItem As DigitizingSpeed)
        ComboBox.DisplayMember = LIST_LABEL_PROPERTY_NAME
        ComboBox.ValueMember = LIST_ITEM_PROPERTY_NAME

        Dim DigitizingSpeedList() As ListItem
        GetDigitizingSpeedsList(DigitizingSpeedList)
        ComboBox.Items.Clear()
        Dim i As Integer
        For i = 0 To DigitizingSpeedList.Length - 1 Step 1
            ComboBox.Items.Add(DigitizingSpeedList(i))
        Next

        ' UNKNOWN has no entry in the list, so LOW is selected in its place.
        If SelectedItem = DigitizingSpeed.UNKNOWN Then
            ComboBox.SelectedIndex = ComboBox.FindStringExact(GetDigitizingSpeedLabel(DigitizingSpeed.LOW))
        Else
            ComboBox.SelectedIndex = ComboBox.FindStringExact(GetDigitizingSpeedLabel(SelectedItem))
        End If
    End Sub

    Public Shared Sub GetExposureLimitTypeList(ByRef ExposureLimitTypes() As ListItem)
        ReDim ExposureLimitTypes(2)

        ExposureLimitTypes(0).Label = GetExposureLimitLabel(True, ExposureLimitUnit.PERCENT)
        ExposureLimitTypes(0).Item = True
        ExposureLimitTypes(1).Label = GetExposureLimitLabel(False, ExposureLimitUnit.PERCENT)
        ExposureLimitTypes(1).Item = True
        ExposureLimitTypes(2).Label = GetExposureLimitLabel(False, ExposureLimitUnit.DN)
        ExposureLimitTypes(2).Item = False

    End Sub

    Public Shared Sub LoadExposureLimitComboBox(ByRef ComboBox As ComboBox)
        ComboBox.DisplayMember = LIST_LABEL_PROPERTY_NAME
        ComboBox.ValueMember = LIST_ITEM_PROPERTY_NAME

        Dim exposureLimitList() As ListItem
        GetExposureLimitTypeList(exposureLimitList)
        ComboBox.Items.Clear()
        Dim i As Integer
        For i = 0 To exposureLimitList.Length - 1 Step 1
            ComboBox.Items.Add(exposureLimitList(i))
        Next
        ComboBox.SelectedIndex = ComboBox.FindStringExact(GetExposureLimitLabel(True, ExposureLimitUnit.PERCENT))
    End Sub

    Public Shared Sub LoadDigitizingSpeedsToolStripComboBox(ByRef ComboBox As ToolStripComboBox)
        ' Tag records DigitizingSpeed as the value type. The list always starts on NORMAL.
        ComboBox.Tag = GetType(DigitizingSpeed)

        Dim DigitizingSpeedList() As ListItem
        GetDigitizingSpeedsList(DigitizingSpeedList)
        ComboBox.Items.Clear()
        Dim i As Integer
        For i = 0 To DigitizingSpeedList.Length - 1 Step 1
            ComboBox.Items.Add(DigitizingSpeedList(i))
        Next
        ComboBox.SelectedIndex = ComboBox.FindStringExact(GetDigitizingSpeedLabel(DigitizingSpeed.NORMAL))

    End Sub

    ''' <summary>
    ''' Checks the dimensions of the frame being sent to the camera (in relation
    ''' to the current utilized subframe). Assumes the four values are in coordinates local to a full frame.                                                
    ''' </summary>
    ''' <param name="SubFrame">The subframe (input/output)</param>
    ''' <param name="Transpose">If True, perform checks as if the SubFrameWidth and SubFrameHeight were transposed.</param>
    ''' <remarks>If the dimensions are invalid force them to be correct cloesest fit within the subframe</remarks>
    Public Sub CheckSubFrameDimensions(ByRef SubFrame As Rectangle,
                                       ByVal Transpose As Boolean)
        ' Rectangle is a structure, and VB copies the X and Y properties back after the ByRef
        ' call, so the caller's SubFrame is moved in place. The Boolean result is discarded.
        CheckSubFrameDimensions(SubFrame.X, SubFrame.Y, SubFrame.Width, SubFrame.Height, Transpose)
    End Sub

    ''' <summary>
    ''' Checks the dimensions of the frame being sent to the camera (in relation
    ''' to the current utilized subframe)
    ''' </summary>
    ''' <param name="SubFrameX">The X coordinate (input/output) (local to a full frame)</param>
    ''' <param name="SubFrameY">The Y coordinate (input/output) (local to a full frame)</param>
    ''' <param name="SubFrameWidth">The width of the subframe (input/output)</param>
    ''' <param name="SubFrameHeight">The height of the subframe (input/output)</param>
    ''' <param name="Transpose">If True, perform checks as if the SubFrameWidth and SubFrameHeight were transposed.</param>
    ''' <returns>True if all dimensions are within bounds (no actions where taken).  False is returned if dimensions were invalid. If the dimensions are 
    ''' invalid they are fixed to be the correct cloesest fit within the subframe</returns>
    ''' <remarks>This just check that the subframe would be back inside of the subframe, it doesn't check it's inside of the maximum
    ''' possible area for the camera</remarks>
    Public Function CheckSubFrameDimensions(ByRef SubFrameX As Integer,
                                            ByRef SubFrameY As Integer,
                                            ByRef SubFrameWidth As Integer,
                                            ByRef SubFrameHeight As Integer,
                                            ByVal Transpose As Boolean) As Boolean

        ' Limits come from the camera's current subframe size. Only X and Y move; width and
        ' height are never changed. For example, with a limit width of 1000, X 900 and width
        ' 200 overrun by 100, so X becomes 800 and the result is False.
        Dim subFrame As Rectangle = Me.Camera.SubFrame

        'Check the resulting values and neggate unsupported values
        Dim retVal As Boolean = True
        Dim width As Integer = If(Transpose, SubFrameHeight, SubFrameWidth)
        If SubFrameX + width > subFrame.Width Then
            SubFrameX = subFrame.Width - width
            retVal = False
        End If

        'Check the dimensions of the frame sent out to the camera
        ' if the subframe height should be transposed then do so
        ' just for the check.
        Dim height As Integer
        ' With Transpose set, the width is checked against the height limit, because the frame
        ' will be turned.
        If Transpose Then
            height = SubFrameWidth
        Else
            height = SubFrameHeight
        End If


        If SubFrameY + height > subFrame.Height Then
            SubFrameY = subFrame.Height - height
            retVal = False
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Maximzes the utilized subframe to the camera maximum configured subframe
    ''' </summary>
    ''' <param name="SubFrameX">The x location of the left most corner on the original subframe.  (input/output)</param>
    ''' <param name="SubFrameY">The y location of the left most corner on the original subframe.  (input/output)</param>
    ''' <param name="SubFrameWidth">The width of the utilized subframe.  (input/output)</param>
    ''' <param name="SubFrameHeight">The height of the utilized subframe.  (input/output)</param>
    ''' <param name="Transpose">True if the orientation of the subframe was switched.</param>
    ''' <remarks>This function doesn't check wether the new subframe can be switched, it assumes its valid</remarks>
    Public Sub MaximizeSubFrameDimensions(ByRef SubFrameX As Integer,
                                          ByRef SubFrameY As Integer,
                                          ByRef SubFrameWidth As Integer,
                                          ByRef SubFrameHeight As Integer,
                                          ByVal Transpose As Boolean)
        Dim subFrame As Rectangle = Me.Camera.SubFrame


        'Check the dimensions of the frame sent out to the camera
        ' if the subframe height should be transposed then do so
        ' just for the check.
        If Transpose Then
            Dim tmp As Integer = SubFrameHeight
            SubFrameHeight = SubFrameWidth
            SubFrameWidth = tmp
        End If

        ' The result is always origin 0, 0 with the camera's current subframe width and
        ' height.
        SubFrameX = 0
        SubFrameY = 0
        SubFrameWidth = subFrame.Width
        SubFrameHeight = subFrame.Height
    End Sub

    ''' <summary>
    ''' Follows the camera's current subframe, so it changes whenever the subframe does.
    ''' </summary>
    Public ReadOnly Property NbrCols As Integer
        Get
            Return mCameraObj.SubFrame.Width
        End Get
    End Property

    Public ReadOnly Property NbrRows As Integer
        Get
            Return mCameraObj.SubFrame.Height
        End Get
    End Property

    Public Function SubFrameRectangleUserToCamera(ByVal SubframeRectUser As Rectangle, ByVal MeasurementSetup As MeasurementSetup) As Rectangle
        '------------------------------------------------------------------------------------------
        'The SubframeRectUser will represent values in the following actions:
        '1) Coordinate system corrected DOR
        '2) sub/origins around coordinate system corrected dor
        '------------------------------------------------------------------------------------------
        Dim SubFrame As Rectangle
        SubFrame.X = SubframeRectUser.Left
        SubFrame.Width = SubframeRectUser.Width
        SubFrame.Y = SubframeRectUser.Top
        SubFrame.Height = SubframeRectUser.Height
        Return SubFrame
    End Function

    Public Property CCDCenterCol As Integer
        Get
            Return mCameraObj.CCDCenterCol
        End Get
        Set(ByVal value As Integer)
            mCameraObj.CCDCenterCol = value
        End Set
    End Property

    Public Property CCDCenterRow As Integer
        Get
            Return mCameraObj.CCDCenterRow
        End Get
        Set(ByVal value As Integer)
            mCameraObj.CCDCenterRow = value
        End Set
    End Property

    Public Shared Sub LoadCameraTypeComboBox(ByRef CameraTypeComboBox As ComboBox)
        Dim CamerasList() As ListItem

        GetCamerasList(CamerasList)
        CameraTypeComboBox.Items.Clear()
        CameraTypeComboBox.Items.AddRange(CamerasList.Cast(Of Object).ToArray)
        CameraTypeComboBox.SelectedIndex = 3


    End Sub

    Public Shared Sub ShowCameraMaintenanceViewer()

        Dim camMaintFrm As UI.SiteSetup.CameraMaintenanceForm = UI.SiteSetup.CameraMaintenanceForm.GetInstance()
        camMaintFrm.Dock = DockStyle.Fill
        camMaintFrm.Top = 0
        camMaintFrm.Left = 0
        camMaintFrm.Show()
        camMaintFrm.Activate()
    End Sub


    ''' <summary>
    ''' Copies the positions found in SetupFilters; nothing is checked or changed.
    ''' </summary>
    Public Sub CheckCameraFiltersforColorPositions(ByRef GreenPosition As Integer, ByRef RedPosition As Integer, ByRef BluePosition As Integer)
        GreenPosition = mGreenFilterPosition
        RedPosition = mRedFilterPosition
        BluePosition = mBlueFilterPosition
    End Sub

    Public ReadOnly Property XBFilterPosition As Integer
        Get
            Return mXBFilterPosition
        End Get
    End Property

    ''' <summary>
    ''' Reads the subframe from CameraBase.GetDefaultCamera on every call rather than from
    ''' mCameraObj.
    ''' </summary>
    Public Function GetCameraSubframe(ByVal MeasurementSetup As MeasurementSetup) As Rectangle
        'This function should be used to always provide the most expanded (largest) FilterShift offset, from the Measurement specific camera subframe.
        'Normally, when the user modifies the camera subframe, the subframe needs to be updated to reflect the new user subframe specifications.  
        'However, during filter shift offsets, the subframe must be reduced to offset the filters adequately.  The negative filter offset results in a larger camera subframe, 
        'than the current subframe the user may have configured.  This function ensures the correct subframe is utilized during a filter offset situation.
        Dim SubFramePat As Rectangle
        Dim CameraBase As CameraBase = CameraBase.GetDefaultCamera

        SubFramePat = SubFrameRectangleUserToCamera(CameraBase.SubFrame, MeasurementSetup)
        SubFramePat = EnlargedSubframeforFilterShift(SubFramePat) 'Enlarge the subframe with the shift of the PDS shifted subframe
        Return SubFramePat
    End Function

    Private Function EnlargedSubframeforFilterShift(ByVal OriginalSubframe As Rectangle) As Rectangle
        'Get the Largest filter shift information from the correct filter shift tab from area as well
        'This indicates which filters are shifting in the negitive directions... This function calculates the subframe for the possible shifting of the negative directions

        'Return camera subframe
        Return OriginalSubframe
    End Function


    ''' <summary>
    ''' Returns the default camera's current subframe.
    ''' </summary>
    Friend Function GetCroppingSubframe(ByVal Measurementsetup As MeasurementSetup) As Rectangle
        Dim CamObj As CameraBase = CameraBase.GetDefaultCamera
        Return CamObj.SubFrame
    End Function

    ''' <summary>
    ''' Positive shifts move the origin by the rounded-up shift and shrink the size by the
    ''' truncated shift. Negative shifts leave both unchanged. X and Y are replaced by the
    ''' shift, not added to the original origin.
    ''' </summary>
    Private Function ReducedSubframeforFilterShift(ByVal OriginalSubframe As Rectangle, ByVal MeasurementSetup As MeasurementSetup) As Rectangle
        ' This is only to be used for photometric data as the shifts are all positive shifts
        ' This function reduces the folder information Subframe by the most negative of the Filter shift offsets to account for the digitized frame beings sent to the camera.
        ' May not have solved the Reversed shift for MS.Sub.Xo > rcSubframe.Width or MS.SUb.Yo > rcSubFrame.Height.
        Dim FilterShift As PointF
        Dim x_shift_map As Single
        Dim y_shift_map As Single
        With MeasurementSetup
            x_shift_map = 0.0
            y_shift_map = 0.0

            ' Get the filter shifts, Greens, Reds and Blues... Return the greatest filter shift in the negative direction... 
            ' Setting these to be untouchable for the filter shift offset in the driver values.
            FilterShift = .VerifyMeasurementSetup.FindMaxFilterShift(Me, .SystemMeasurementSetup.CalibrationColorXBPosition, x_shift_map, y_shift_map)

            'Negate the filter shift, by removing the subframe available from the original subframe that is utilized by the shift
            Dim rcSubFrame As Rectangle
            rcSubFrame = New Rectangle(OriginalSubframe.X, OriginalSubframe.Y, OriginalSubframe.Width, OriginalSubframe.Height)

            'Modify the subFrame utlized for placing in the camera... This width and height remain unchanged as well as X,Y
            'THese are all used in a negitive direction so we need to acount for the possible negative movement (OriginalSubframe.width -= FilterShift.X)
            rcSubFrame.X = If(Math.Ceiling(FilterShift.X) < 0, 0, CInt(Math.Ceiling(FilterShift.X)))
            rcSubFrame.Y = If(Math.Ceiling(FilterShift.Y) < 0, 0, CInt(Math.Ceiling(FilterShift.Y)))
            rcSubFrame.Width -= If(CInt(Math.Truncate(FilterShift.X)) > 0, CInt(Math.Truncate(FilterShift.X)), 0)
            rcSubFrame.Height -= If(CInt(Math.Truncate(FilterShift.Y)) > 0, CInt(Math.Truncate(FilterShift.Y)), 0)

            'Return camera subframe
            Return rcSubFrame
        End With
    End Function

    Public Property WarnOnCommunicationErrorImage As Boolean
        Get
            Return mWarnOnCommunicationErrorImage
        End Get
        Set(ByVal value As Boolean)
            mWarnOnCommunicationErrorImage = value
        End Set
    End Property

    Public Property WarnOnOutofMemoryorMissingImage As Boolean
        Get
            Return mWarnOnOutofMemoryorMissingImage
        End Get
        Set(ByVal value As Boolean)
            mWarnOnOutofMemoryorMissingImage = value
        End Set
    End Property

    Public Property TriggerInEnabled As Boolean
        Get
            Return mTriggerInEnabled
        End Get
        Set(ByVal value As Boolean)
            mTriggerInEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' True if the camera has a busy signal hook up through its TriggerOut BNC
    ''' </summary>
    ''' <value>BOOL: True if is enabled, false if disabled</value>
    Public Property TriggerOutEnabled As Boolean
        Get
            Return mTriggerOutEnabled
        End Get
        Set(ByVal value As Boolean)
            mTriggerOutEnabled = value
        End Set
    End Property

    Public Property SpectrometerName As String
        Get
            Return mSpectrometerName
        End Get
        Set(ByVal value As String)
            mSpectrometerName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a value that indicates the installation properties of the spectrometer,
    ''' that is, how the spectrometer is connected to the computer, such as COM Port, USB, or GPIB.
    ''' </summary>
    ''' <value>Spectrometer.SpectrometerInstallationTypes</value>
    ''' <returns>Spectrometer.SpectrometerInstallationTypes</returns>
    Public Property SpectrometerInstallationType As Spectrometer.SpectrometerBase.SpectrometerInstallationTypes
        Get
            Return mSpectrometerInstallationType
        End Get
        Set(ByVal value As Spectrometer.SpectrometerBase.SpectrometerInstallationTypes)
            mSpectrometerInstallationType = value
        End Set
    End Property

    Public Property SoftwareFocusControlCapable As Boolean
        Get
            Return mSoftwareFocusControlCapable
        End Get
        Set(ByVal value As Boolean)
            mSoftwareFocusControlCapable = value
        End Set
    End Property
#End Region

End Class
