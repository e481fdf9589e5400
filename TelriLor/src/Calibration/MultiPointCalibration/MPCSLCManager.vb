' Builds master SLC measurements and applies SLC corrections using images stored per camera ID,
' filter position and target temperature. ApplyCalibration checks the calibration type and gets a
' master from CreateCalibrationMeasurement, which caches it by camera ID, binning and subframe.
' For each incoming image it then subtracts the master's EM offset, divides by a correction from
' PerformInterpolation scaled to the exposure time, and adds the offset back. The master supplies
' only that offset and the emptiness checks; each divisor comes from a new database query.
' GetInstance hands out one shared manager, and helper members fill interpolation method combo
' boxes.
Imports System.Threading
Imports System.Windows.Forms
Imports SybeRio
Imports RadiantImaging
Imports RadiantImaging.Camera

Namespace Calibration.MultiPointCalibration
    Friend Class MPCSLCManager
        ''' <summary>
        ''' Shared by every caller of the singleton; holds one master SLC measurement per camera ID,
        ''' binning and subframe, and is emptied only when CreateCalibrationMeasurement is called
        ''' with clearCache set.
        ''' </summary>
        Private mCache As MPCSLCCache

        ''' <summary>
        ''' Private so instances come only from GetInstance.
        ''' </summary>
        Private Sub New()
            mCache = New MPCSLCCache
        End Sub

        ''' <summary>
        ''' Returns Nothing when no SLC row matches, and the stored image itself when exactly one
        ''' does, since one temperature leaves nothing to interpolate. Otherwise it returns an
        ''' interpolation across all rows at the camera's current SLC temperature. The single-row
        ''' image is sized by the camera's NbrRows and NbrCols, while the multi-row images come from
        ''' GetSlcImage.
        ''' </summary>
        Private Function PerformInterpolation(ByVal mpcID As Integer,
                                              ByVal filterPosition As Integer,
                                              ByVal cameraObj As CameraBase,
                                              ByVal method As Interpolation.InterpMethod) As RiImageF

            Dim sql As String = "SELECT serial_number, s.mpc_sensitivity_slc_id, " &
                                "target_temperature, temperature, mpc_sensitivity_slc_data.data " &
                                "FROM mpc_sensitivity_slc as s " &
                                "INNER JOIN mpc_sensitivity_slc_data ON " &
                                "s.mpc_sensitivity_slc_id = mpc_sensitivity_slc_data.mpc_sensitivity_slc_id " &
                                "WHERE mpc_camera_id = {0} AND filter_position = {1} " &
                                "ORDER BY target_temperature ASC"
            ' Both arguments are integers, so formatting them into the SQL text yields plain
            ' numbers.
            sql = String.Format(sql, mpcID, filterPosition)

            Dim data As DataTable = Database.Database.Select(sql)
            If data.Rows.Count = 0 Then
                Return Nothing
            ElseIf data.Rows.Count = 1 Then
                Dim r As DataRow = data.Rows(0)
                Dim s As Byte() = CType(r.Item(4), Byte())

                Dim slcImage As New RiImageF(cameraObj.NbrRows, cameraObj.NbrCols)
                slcImage.ReadRows(0, cameraObj.NbrRows - 1, s)

                Return slcImage
            Else
                Dim slcs As New List(Of RiImageF)
                For Each row As DataRow In data.Rows
                    slcs.Add(GetSlcImage(row, cameraObj))
                Next
                ' Temperatures are read in the same row order as the images, so temps(k) pairs
                ' with slcs(k), and the query's ascending target_temperature order keeps the array
                ' sorted.
                Dim temps(slcs.Count - 1) As Double
                Dim i As Integer = 0
                For Each row As DataRow In data.Rows
                    temps(i) = CDbl(row.Item(2))
                    i += 1
                Next
                temps = RiMath.RiMath.FixArrayDuplicates(temps)

                Dim slc As Double = CDbl(cameraObj.SLCTemperature)

                Return Interpolation.Interpolate(temps, slcs.ToArray, slc, method)
            End If
        End Function

        ''' <summary>
        ''' Returns the master SLC measurement for a camera ID at the given binning and the camera's
        ''' current subframe, building it from the database on a cache miss and storing it under the
        ''' same key.
        ''' </summary>
        Friend Function CreateCalibrationMeasurement(ByVal id As Integer,
                                                     ByVal cameraObj As CameraBase,
                                                     ByVal binning As Point,
                                                     ByVal clearCache As Boolean) As MeasurementF
            If clearCache Then
                mCache.Clear()
            End If
            ' The key includes the subframe rectangle, so a change of subframe or binning misses
            ' the cache and the master is rebuilt.
            If mCache.HasItem(id, binning.X, binning.Y, cameraObj.SubFrame) Then
                Return mCache.Item(id, binning.X, binning.Y, cameraObj.SubFrame)
            End If
            Dim data As New List(Of DataRow)

            Dim sql As String = "SELECT mpc_sensitivity_slc.serial_number, " &
                                "mpc_sensitivity_slc.mpc_sensitivity_slc_id, " &
                                "mpc_sensitivity_slc.target_temperature, " &
                                "mpc_sensitivity_slc.temperature, " &
                                "mpc_sensitivity_slc_data.data, " &
                                "mpc_sensitivity_slc.filter_type, " &
                                "filter_position, " &
                                "upper(code) FROM mpc_sensitivity_slc " &
                                "INNER JOIN filter_magnif ON " &
                                "mpc_sensitivity_slc.filter_position = filter_magnif.filter_pos " &
                                "INNER JOIN mpc_sensitivity_slc_data ON " &
                                "mpc_sensitivity_slc.mpc_sensitivity_slc_id = " &
                                "mpc_sensitivity_slc_data.mpc_sensitivity_slc_id " &
                                "WHERE filter_magnif.magnification = 1 AND " &
                                "mpc_camera_id = {0} " &
                                "ORDER BY filter_position ASC, target_temperature ASC"
            sql = String.Format(sql, id)
            Dim slcTable As DataTable = Database.Database.Select(sql)

            ' This list records serial_number values (column 0), and an entry is appended for
            ' every accepted row, so it can hold repeats.
            Dim curUniqueFilters As New List(Of String)
            ' The first row is accepted unconditionally; an empty result leaves data empty, and
            ' the master measurement then ends up with no images.
            If slcTable.Rows.Count > 0 Then
                data.Add(slcTable.Rows(0))
                curUniqueFilters.Add(slcTable.Rows(0).Item(0).ToString)
            End If

            ' Slots 0, 1 and 2 hold the first filter_type seen for D, A and X rows; iFilterIndex
            ' keeps its previous value when filter_type is none of these letters, so such a row is
            ' compared against the previous slot.
            Dim filters(0 To 2) As String
            Dim iFilterIndex As Integer

            ' Create a compact array
            For iCount As Integer = 1 To slcTable.Rows.Count - 1
                ' If not = 3 then will have to loop through array to find the correct storage location

                ' Ensure that the filters are placed in the correct storage filter location, as the driver
                ' corrects filters that are stored in each other's location. The filter positions can be
                ' modified on a measurement to measurement basis, so verifying that the correct filters are
                ' installed in the correct location is left to the technician.
                Select Case slcTable.Rows(iCount).Item(5).ToString.Trim
                    Case "D"
                        iFilterIndex = 0
                    Case "A"
                        iFilterIndex = 1
                    Case "X"
                        iFilterIndex = 2
                End Select

                ' Fills a slot on first use. A D, A or X row always matches its own slot, while an
                ' unrecognized letter claims the slot if it is empty and is otherwise skipped.
                If filters(iFilterIndex) = "" Then
                    filters(iFilterIndex) = slcTable.Rows(iCount).Item(5).ToString.Trim
                End If

                ' A row is accepted when its target temperature is more than 15 above the previous
                ' table row's, whether or not that row was accepted and even across filter
                ' positions, or when its serial number is new. Example: rows (S1, 20), (S1, 40),
                ' (S2, 25) are all accepted: 40 - 20 = 20 exceeds 15, and S2 is new, which brings
                ' the count to 3 and ends the scan.
                If filters(iFilterIndex) = slcTable.Rows(iCount).Item(5).ToString.Trim Then
                    ' Do we need to generate a delta T warning, or have we not yet found all the filters needed?
                    If (CDbl(slcTable.Rows(iCount).Item(2)) - CDbl(slcTable.Rows(iCount - 1).Item(2))) > 15 OrElse
                        Not curUniqueFilters.Contains(slcTable.Rows(iCount).Item(0).ToString) Then
                        data.Add(slcTable.Rows(iCount))
                        curUniqueFilters.Add(slcTable.Rows(iCount).Item(0).ToString)
                    End If
                    ' Counts entries rather than distinct serials, and is reached only for rows
                    ' that matched their slot.
                    If curUniqueFilters.Count = 3 Then
                        'by now we have found all filters needed
                        Exit For
                    End If
                End If
            Next

            ' The master is sized to the binned subframe, height times binning.Y by width times
            ' binning.X, while each SLC image read below uses the unbinned subframe size.
            Dim masterSlc As New MeasurementF(cameraObj.SubFrame.Height * binning.Y,
                                              (cameraObj.SubFrame.Width * binning.X))
            masterSlc.MeasurementKind = MeasurementKindEnum.SLC

            Dim imageFilters As String = ""
            Dim imageFilterTypes As String = ""
            Dim filterMagnification As String = ""

            ' Adds one entry for each FilterType except None, in enum order, as names, numeric
            ' values and a magnification of 1. For example, types with values 1 and 2 give "1,2"
            ' and "1,1".
            For Each fType As FilterType In GetType(FilterType).GetEnumValues
                If fType <> FilterType.None Then
                    imageFilters &= fType.ToString & ","
                    imageFilterTypes &= CStr(CInt(fType)) & ","
                    filterMagnification &= "1,"
                End If
            Next
            imageFilters = imageFilters.Trim(","c)
            imageFilterTypes = imageFilterTypes.Trim(","c)
            filterMagnification = filterMagnification.Trim(","c)

            ' Image k of the master is later paired with the k-th entry of ImageFilterTypes, so
            ' this order decides which filter type each processed image is given.
            masterSlc.Information.ImageFilters = imageFilters
            masterSlc.Information.ImageFilterTypes = imageFilterTypes
            masterSlc.Information.FilterMagnification = filterMagnification

            Dim curIndex As Integer = 0

            For Each row As DataRow In data
                Dim s As Byte() = CType(row.Item(4), Byte())
                Dim targTemp As Double = CDbl(row.Item(2))
                Dim actTemp As Double = CDbl(row.Item(3))

                'Convert bytes back to image.
                Dim slcImage As New RiImageF(cameraObj.SubFrame.Height, cameraObj.SubFrame.Width)
                ' ReadRows fills rows 0 through Height - 1 from the stored bytes, so each blob is
                ' read as an image of the current subframe size.
                slcImage.ReadRows(0, cameraObj.SubFrame.Height - 1, s)

                ' Only the first three accepted rows become images. StageTgtT and StageTemp are
                ' overwritten on each pass, so they end with the values of the last image added.
                If curIndex < 3 Then
                    ' Add slc image to mesurement and also set the TargetTemperature and the Temperature (actual).
                    masterSlc.Information.StageTgtT = targTemp
                    masterSlc.Information.StageTemp = actTemp
                    masterSlc.Add(slcImage)

                    curIndex += 1
                End If
            Next


            masterSlc.Bpp = 32
            masterSlc.isSLC = True
            masterSlc.ExpDateTime = DateTime.Now
            masterSlc.Information.TargLambda = 550


            'Rescale the background to be relative to the gain used for the image
            For lFilterPosition As Integer = 0 To masterSlc.NbrImages - 1

                ' None of these camera values depends on the loop index, so every image is
                ' processed with the same temperatures, gain, integration time, offset and
                ' binning; only the image and its filter type change.
                Dim slcT As Double = CDbl(cameraObj.SLCTemperature)
                Dim slcIntegrationTime As Double = CDbl(cameraObj.OptimumStandardSLCIntegrationTime)
                Dim i_f As RiImageF = cameraObj.SubFrameInterp
                Dim default_digit_offset As Double = cameraObj.digiOffsetref(cameraObj.CurrentDigitizingSpeed)
                Dim target_image As RiImageF = Database.SpecializedQueries.MultiPointCalibration.MPC.Algorithms.
                    mpc_background_precal_proc(masterSlc.ItemF(lFilterPosition),
                                               masterSlc.Information.ImageFilterTypes.Split(","c)(lFilterPosition),
                                               CDbl(cameraObj.DarkTemperature),
                                               cameraObj.SLCDark,
                                               i_f,
                                               slcT,
                                               cameraObj.Gain,
                                               slcIntegrationTime,
                                               default_digit_offset,
                                               binning)
                ' Replaces the raw image in place, so the cached master holds processed images
                ' only.
                masterSlc.ItemF(lFilterPosition) = target_image
            Next
            ' Dictionary.Add throws on an existing key; the HasItem check at the top is what keeps
            ' this from repeating a key.
            mCache.Add(id, binning.X, binning.Y, cameraObj.SubFrame, masterSlc)
            Return masterSlc
        End Function

        ''' <summary>
        ''' Uses the Multipoint Camera SLC database or cache to get an SLC.
        ''' </summary>
        ''' <param name="pmMeasurement">The input measurement and also where the result is stored.</param>
        ''' <param name="camera">The camera that will have its current temperature used in the SLC interpolation.</param>
        Public Sub ApplyCalibration(ByVal type As MPCCalType,
                                    ByRef pmMeasurement As PMMeasurement,
                                    ByVal measurementSetup As MeasurementSetup,
                                    ByVal camera As CameraBase)

            ' Stays Nothing for any type other than SensitivitySLC once the first branch has
            ' passed, and the Nothing check below turns that into an ApplicationException.
            Dim slcMeasurement As MeasurementF

            ' Get the multipoint calibration measurement (either from the database or the cache).
            'No need to do this for EM Dark. EM Dark has its own Origin. 
            If type = MPCCalType.SensitivityDark OrElse type = MPCCalType.SensitivityGain Then
                ' This MPC does not use these SLCs
                ' If they call this function something went wrong.
                Throw New ArgumentException(MessageStrings.UnsupportedMPCType)
            ElseIf type = MPCCalType.SensitivitySLC Then
                ' Binning comes from the incoming measurement and the cache is kept, so repeated
                ' calls for the same camera, binning and subframe reuse one master.
                slcMeasurement = CreateCalibrationMeasurement(CameraInfo.CameraID, camera, pmMeasurement.Binning, False)
            End If

            ' Verify measurement
            If slcMeasurement Is Nothing Then
                Throw New ApplicationException(MessageStrings.NullReferenceMeasurement)
            ElseIf slcMeasurement.NbrImages = 0 Then
                Throw New ApplicationException(MessageStrings.EmptyMeasurement)
            End If

            Dim interpMethod As Interpolation.InterpMethod
            ' Settings 1 and 2 both select Slinear; any value outside 0 to 6 leaves interpMethod
            ' at the enum's zero value.
            Select Case measurementSetup.MPCInterpMethod
                Case 0
                    interpMethod = Interpolation.InterpMethod.Default
                Case 1
                    interpMethod = Interpolation.InterpMethod.Slinear
                Case 2
                    interpMethod = Interpolation.InterpMethod.Slinear
                Case 3
                    interpMethod = Interpolation.InterpMethod.Clinear
                Case 4
                    interpMethod = Interpolation.InterpMethod.Nearest
                Case 5
                    interpMethod = Interpolation.InterpMethod.Spline
                Case 6
                    interpMethod = Interpolation.InterpMethod.Hold
            End Select

            Dim corrImage As RiImageF

            ' Each image index is passed to PerformInterpolation as the filter position, so image
            ' i is corrected with the SLC rows stored for filter_position i.
            For i As Integer = 0 To pmMeasurement.NbrImages - 1
                Dim im As PMImageF = pmMeasurement.GetImage(i)

                ' Dark and gain types have already thrown above, so this branch is empty and only
                ' SensitivitySLC images are changed.
                If type = MPCCalType.SensitivityDark OrElse type = MPCCalType.SensitivityGain Then
                ElseIf type = MPCCalType.SensitivitySLC Then
                    ' Subtract SLC Dark
                    im -= slcMeasurement.Information.EmOffsetF

                    ' Interpolate SLC
                    corrImage = PerformInterpolation(CameraInfo.CameraID, i, camera, interpMethod)

                    ' Adjust background for exposure time
                    Dim corrIt As Single = camera.OptimumStandardSLCIntegrationTime
                    ' The correction is scaled by exposure time over SLC integration time: with an
                    ' exposure time of 200 and an SLC integration time of 100, the interpolated
                    ' image is doubled before the division.
                    Dim imageIt As Single = CSng(pmMeasurement.Information.ExposureTime)
                    ' With no matching SLC rows the image is left as it was, because the EM offset
                    ' is subtracted and then added back.
                    If corrImage IsNot Nothing Then
                        corrImage *= (imageIt / corrIt)

                        ' Apply SLC
                        im /= corrImage
                    End If

                    ' Add back EM offset
                    im += slcMeasurement.Information.EmOffsetF

                    ' Set the new image
                    pmMeasurement.Image(i) = im

                End If
            Next

        End Sub


        ''' <summary>
        ''' Binds the column to the seven entries from GetInterpolationMethods, storing each enum's
        ''' numeric value and showing its name.
        ''' </summary>
        Public Sub LoadInterpMethodComboBox(ByVal dataGridViewComboBoxColumn As DataGridViewComboBoxColumn)
            With dataGridViewComboBoxColumn
                .ValueMember = "Number"
                .DisplayMember = "Method"
                .ValueType = GetType(Integer)
                .Sorted = True
                .ValueType = GetType(Integer)
                .DataSource = GetInterpolationMethods()
            End With
        End Sub

        Public Sub LoadInterpMethodComboBox(ByVal comboBox As ComboBox)
            With comboBox
                .ValueMember = "Number"
                .DisplayMember = "Method"
                .Sorted = True
                .DataSource = GetInterpolationMethods()
            End With
        End Sub

        ''' <summary>
        ''' Covers enum values -1 through 5 at array indexes 0 through 6; a value the enum does not
        ''' define gets a Nothing name from GetEnumName.
        ''' </summary>
        Private Function GetInterpolationMethods() As InterpolationMethod()
            Dim toRet(6) As InterpolationMethod
            For i As Integer = -1 To 5
                Dim method As New InterpolationMethod
                method.Method = GetType(Interpolation.InterpMethod).GetEnumName(CType(i, Interpolation.InterpMethod))
                method.Number = i
                toRet(i + 1) = method
            Next
            Return toRet
        End Function

        ''' <summary>
        ''' Row object whose Number and Method properties are the ValueMember and DisplayMember
        ''' names the combo boxes bind to.
        ''' </summary>
        Private Class InterpolationMethod
            Private mNumber As Integer
            Private mMethod As String

            Public Property Number As Integer
                Get
                    Return mNumber
                End Get
                Set(value As Integer)
                    mNumber = value
                End Set
            End Property

            Public Property Method As String
                Get
                    Return mMethod
                End Get
                Set(value As String)
                    mMethod = value
                End Set
            End Property
        End Class

#Region " SINGLETON IMPLEMENTATION "

        Private Shared mSingleton As MPCSLCManager

        ''' <summary>
        ''' Unnamed, so it serializes instance creation only within this process.
        ''' </summary>
        Private Shared mMu As New Mutex

        ''' <summary>
        ''' Creates the manager on the first call while holding the mutex; every later call returns
        ''' that same instance.
        ''' </summary>
        Public Shared Function GetInstance() As MPCSLCManager
            mMu.WaitOne()
            If mSingleton Is Nothing Then
                mSingleton = New MPCSLCManager
            End If
            mMu.ReleaseMutex()
            Return mSingleton
        End Function
#End Region
#Region " HELPER CLASSES "
        ''' <summary>
        ''' Maps a string key built from camera ID, binning and subframe to a master SLC
        ''' measurement.
        ''' </summary>
        Private Class MPCSLCCache
            Private mCache As Generic.Dictionary(Of String, MeasurementF)
            Public Sub New()
                mCache = New Generic.Dictionary(Of String, MeasurementF)
            End Sub

            Private Function GenerateKey(ByVal id As Integer,
                                         ByVal binX As Integer,
                                         ByVal binY As Integer,
                                         ByVal bounding As Rectangle) As String
                ' Example: ID 7, binning 2 by 2 and a subframe at (0, 0) of size 1024 by 768 give
                ' "7_2_2_0_0_1024_768".
                Return (id & "_" & binX & "_" & binY & "_" & bounding.X & "_" &
                bounding.Y & "_" & bounding.Width & "_" & bounding.Height)
            End Function

            Public Sub Add(ByVal id As Integer,
                           ByVal binX As Integer,
                           ByVal binY As Integer,
                           ByVal bounding As Rectangle,
                           ByVal m As MeasurementF)
                ' Throws if the key is already present.
                mCache.Add(GenerateKey(id, binX, binY, bounding), m)
            End Sub

            Default Public ReadOnly Property Item(ByVal id As Integer,
                                                  ByVal binX As Integer,
                                                  ByVal binY As Integer,
                                                  ByVal bounding As Rectangle) As MeasurementF
                Get
                    ' Throws KeyNotFoundException for a missing key, so callers check HasItem
                    ' first.
                    Return mCache.Item(GenerateKey(id, binX, binY, bounding))
                End Get
            End Property

            Public ReadOnly Property HasItem(ByVal id As Integer,
                                             ByVal binX As Integer,
                                             ByVal binY As Integer,
                                             ByVal bounding As Rectangle) As Boolean
                Get
                    Return mCache.ContainsKey(GenerateKey(id, binX, binY, bounding))
                End Get
            End Property

            Public Sub Clear()
                mCache.Clear()
            End Sub
        End Class
#End Region
    End Class
End Namespace
