Imports SybeRio
Imports TelriLor.Source
Imports System.Drawing

Namespace Calibration

    ''' <summary>
    ''' Geometry, binning and photometric settings of one flat-field calibration. New fills every
    ''' field with a default so nothing starts at zero or Nothing by accident.
    ''' </summary>
    Public Class FlatFieldCalibrationClass

        ''' <summary>
        ''' The ID that keys this calibration and its images: 0 after Initialize, set by the ID
        ''' constructor or by SaveCalibrationDB once a new row is inserted.
        ''' </summary>
        Private mCalibrationID As Integer
        Private mCalibrationDesc As String
        Private mLensSetID As Integer
        Private mCamOffsetHoriz As Single
        Private mCamOffsetVert As Single
        Private mNeedKeystoneCorrection As Boolean
        Private mScreenRadius As Single
        Private mCameraDist As Single
        Private mfNumber As Single
        Private mHorzBinLevel As Integer
        Private mVertBinLevel As Integer
        Private mSourceDist As Single
        Private mSourceDia As Single
        Private mCalOffsetHorz As Single
        Private mCalOffsetVert As Single
        Private mDistanceUnit As DistanceUnitType
        Private mDUTDistance As Single
        Private mSpectralResponse As SpectralResponseType
        Private mPhotometricTerm As PhotometricTermType
        Private mPhotometricUnit As PhotometricUnitType
        Private mCalibrationNotes As String
        Private mCameraID As Integer
        Private mNbrAveraged As Integer
        Private mLensDistortionID As Integer
        Private mScaleFactorCol As Single
        Private mScaleFactorRow As Single
        ''' <summary>
        ''' Created empty in Initialize and keyed by string. It is Nothing on any path that skips
        ''' the constructor.
        ''' </summary>
        Private FlatFieldCalImages As Dictionary(Of String, RiImageF)

        Public Property CalibrationID() As Integer
            Get
                Return mCalibrationID
            End Get
            Set(ByVal value As Integer)
                mCalibrationID = value
            End Set
        End Property
        Public Property CalibrationDesc() As String
            Get
                Return mCalibrationDesc
            End Get
            Set(ByVal value As String)
                mCalibrationDesc = value
            End Set
        End Property
        Public Property LensSetID() As Integer
            Get
                Return mLensSetID
            End Get
            Set(ByVal value As Integer)
                mLensSetID = value
            End Set
        End Property
        Public Property CamOffsetHoriz() As Single
            Get
                Return mCamOffsetHoriz
            End Get
            Set(ByVal value As Single)
                mCamOffsetHoriz = value
            End Set
        End Property
        Public Property CamOffsetVert() As Single
            Get
                Return mCamOffsetVert
            End Get
            Set(ByVal value As Single)
                mCamOffsetVert = value
            End Set
        End Property
        ''' <summary>
        ''' Always returns True, whatever mNeedKeystoneCorrection holds. Every flat-field
        ''' calibration therefore reports that keystone correction is needed.
        ''' </summary>
        Public ReadOnly Property NeedKeystoneCorrection() As Boolean
            Get
                Return True
            End Get
        End Property
        Public Property ScreenRadius() As Single
            Get
                Return mScreenRadius
            End Get
            Set(ByVal value As Single)
                mScreenRadius = value
            End Set
        End Property
        Public Property CameraDist() As Single
            Get
                Return mCameraDist
            End Get
            Set(ByVal value As Single)
                mCameraDist = value
            End Set
        End Property
        Public Property fNumber() As Single
            Get
                Return mfNumber
            End Get
            Set(ByVal value As Single)
                mfNumber = value
            End Set
        End Property
        ''' <summary>
        ''' SaveCalibrationDB writes this with CShort, so a bin level outside the Short range throws
        ''' OverflowException there rather than being truncated.
        ''' </summary>
        Public Property HorzBinLevel() As Integer
            Get
                Return mHorzBinLevel
            End Get
            Set(ByVal value As Integer)
                mHorzBinLevel = value
            End Set
        End Property
        Public Property VertBinLevel() As Integer
            Get
                Return mVertBinLevel
            End Get
            Set(ByVal value As Integer)
                mVertBinLevel = value
            End Set
        End Property
        Public Property SourceDist() As Single
            Get
                Return mSourceDist
            End Get
            Set(ByVal value As Single)
                mSourceDist = value
            End Set
        End Property
        Public Property SourceDia() As Single
            Get
                Return mSourceDia
            End Get
            Set(ByVal value As Single)
                mSourceDia = value
            End Set
        End Property
        Public Property CalOffsetHorz() As Single
            Get
                Return mCalOffsetHorz
            End Get
            Set(ByVal value As Single)
                mCalOffsetHorz = value
            End Set
        End Property
        Public Property CalOffsetVert() As Single
            Get
                Return mCalOffsetVert
            End Get
            Set(ByVal value As Single)
                mCalOffsetVert = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as the enum's numeric value through CShort and read back through CInt, so the
        ''' enum's numbers must stay stable between saving and loading.
        ''' </summary>
        Public Property DistanceUnit() As DistanceUnitType
            Get
                Return mDistanceUnit
            End Get
            Set(ByVal value As DistanceUnitType)
                mDistanceUnit = value
            End Set
        End Property
        Public Property DUTDistance() As Single
            Get
                Return mDUTDistance
            End Get
            Set(ByVal value As Single)
                mDUTDistance = value
            End Set
        End Property
        Public Property SpectralResponse() As SpectralResponseType
            Get
                Return mSpectralResponse
            End Get
            Set(ByVal value As SpectralResponseType)
                mSpectralResponse = value
            End Set
        End Property
        Public Property PhotometricTerm() As PhotometricTermType
            Get
                Return mPhotometricTerm
            End Get
            Set(ByVal value As PhotometricTermType)
                mPhotometricTerm = value
            End Set
        End Property
        Public Property PhotometricUnit() As PhotometricUnitType
            Get
                Return mPhotometricUnit
            End Get
            Set(ByVal value As PhotometricUnitType)
                mPhotometricUnit = value
            End Set
        End Property
        Public Property CalibrationNotes() As String
            Get
                Return mCalibrationNotes
            End Get
            Set(ByVal value As String)
                mCalibrationNotes = value
            End Set
        End Property
        Public Property CameraID() As Integer
            Get
                Return mCameraID
            End Get
            Set(ByVal value As Integer)
                mCameraID = value
            End Set
        End Property
        Public Property NbrAveraged() As Integer
            Get
                Return mNbrAveraged
            End Get
            Set(ByVal value As Integer)
                mNbrAveraged = value
            End Set
        End Property
        Public Property LensDistortionID() As Integer
            Get
                Return mLensDistortionID
            End Get
            Set(ByVal value As Integer)
                mLensDistortionID = value
            End Set
        End Property
        Public Property ScaleFactorCol() As Single
            Get
                Return mScaleFactorCol
            End Get
            Set(ByVal value As Single)
                mScaleFactorCol = value
            End Set
        End Property
        Public Property ScaleFactorRow() As Single
            Get
                Return mScaleFactorRow
            End Get
            Set(ByVal value As Single)
                mScaleFactorRow = value
            End Set
        End Property
        ''' <summary>
        ''' Fills every setting from the calibration's row, then rebuilds the image dictionary from
        ''' the image table. It relies on Initialize having run first, because the dictionary it
        ''' clears is created there.
        ''' </summary>
        Private Sub ReadCalibrationDB()

            Using calibrations As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter,
                  images As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationImageTableAdapter
                Dim table As PMSystem_MasterDataSet.FlatFieldCalibrationDataTable = calibrations.GetDataByFlatFieldID(mCalibrationID)
                ' When no row matches, the fields keep their Initialize defaults and the ID set by
                ' the constructor, unless RaiseError itself ends the call.
                If table.Rows.Count = 0 Then
                    SQL_DBClass.RaiseError("Flat field calibration " & CStr(mCalibrationID) & " is not in the database")
                    Return
                End If
                Dim row As DataRow = table.Rows(0)
                ' Every numeric column goes through this: a null becomes 0 and anything else is
                ' converted to Single. Integer columns are then narrowed with CInt, so a stored 6
                ' comes back as 6.0F and then 6.
                Dim value As Func(Of String, Single) = Function(column) If(IsDBNull(row(column)), 0.0F, CSng(row(column)))
                mCalibrationDesc = If(IsDBNull(row("CalibrationDesc")), "", CStr(row("CalibrationDesc")))
                mCalibrationNotes = If(IsDBNull(row("CalibrationNotes")), "", CStr(row("CalibrationNotes")))
                ' A null LensSetID gives 0 here, not the -1 that Initialize sets, because the
                ' helper maps nulls to zero.
                mLensSetID = CInt(value("LensSetID"))
                mCamOffsetHoriz = value("CamOffsetHoriz")
                mCamOffsetVert = value("CamOffsetVert")
                mScreenRadius = value("ScreenRadius")
                mCameraDist = value("CameraDistance")
                mfNumber = value("fNumber")
                mHorzBinLevel = CInt(value("HorzBinLevel"))
                mVertBinLevel = CInt(value("VertBinLevel"))
                mSourceDist = value("SourceDist")
                mSourceDia = value("SourceDia")
                mCalOffsetHorz = value("CalOffsetHorz")
                mCalOffsetVert = value("CalOffsetVert")
                mDUTDistance = value("DUTDistance")
                ' A null enum column becomes the enum member whose value is 0, whatever that
                ' member is.
                mDistanceUnit = CType(CInt(value("DistanceUnit")), DistanceUnitType)
                mCameraID = CInt(value("CameraID"))
                mNbrAveraged = CInt(value("NbrAveraged"))
                mScaleFactorCol = value("ScaleFactorCol")
                mScaleFactorRow = value("ScaleFactorRow")
                mSpectralResponse = CType(CInt(value("SpectralResponse")), SpectralResponseType)
                mPhotometricUnit = CType(CInt(value("PhotometricUnit")), PhotometricUnitType)
                ' Cleared first so images from an earlier load don't remain alongside the ones
                ' read now.
                FlatFieldCalImages.Clear()
                For Each image As DataRow In images.GetFlatFieldCalibrationImages(mCalibrationID).Rows
                    ' Rows without bitmap data are skipped, so GetCalibrationImage returns Nothing
                    ' for their filter pair.
                    If IsDBNull(image("Bitmap")) Then Continue For
                    ' Keyed by colour filter and ND filter position, so when two rows share a
                    ' pair, the row read later replaces the earlier image.
                    FlatFieldCalImages(ImageKey(CInt(image("pmtcfID")), CInt(image("pmndfID")))) = ImageFromBytes(CType(image("Bitmap"), Byte()), CShort(image("pmtcfID")), CShort(image("pmndfID")))
                Next
            End Using

        End Sub
        Friend Function GetCalibrationImage(ByVal ColorFilterPosition As Integer, ByVal NDFilterPosition As Integer) As RiImageF

            ' Nothing when the calibration has no image of that filter and ND filter.
            Dim image As RiImageF = Nothing
            ' TryGetValue leaves image at Nothing when the key is absent. The key must be built by
            ' ImageKey so it matches the stored form, for example filter 3 with ND 1 gives "3,1".
            FlatFieldCalImages.TryGetValue(ImageKey(ColorFilterPosition, NDFilterPosition), image)
            Return image

        End Function

        ''' <summary>
        ''' Always inserts a new calibration row and never updates an existing one. The new ID goes
        ''' back both in mCalibrationID and in the ByRef argument.
        ''' </summary>
        Friend Sub SaveCalibrationDB(ByRef CalibrationID As Integer)

            Dim changeTables(0 To 16) As String
            changeTables(0) = "CalibrationSets"
            changeTables(1) = "CalibrationImage"

            Using calibrations As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter
                ' The arguments are positional, so their order must match the adapter's Insert
                ' signature. The literals 1.0F, 0S, Now, 0S and 1.0 fill columns that have no
                ' field in this class.
                calibrations.Insert(mCalibrationDesc, mLensSetID, mCamOffsetHoriz, mCamOffsetVert, mScreenRadius, mCameraDist, mfNumber, 1.0F, CShort(mHorzBinLevel), CShort(mVertBinLevel),
                                    mSourceDist, mSourceDia, mCalOffsetHorz, mCalOffsetVert, mDUTDistance, CShort(mDistanceUnit), mCameraID, 0S, Now, mCalibrationNotes, mNbrAveraged, 0S,
                                    mScaleFactorCol, mScaleFactorRow, 1.0, CShort(mSpectralResponse), CShort(mPhotometricUnit))
                ' The ID is read back right after the insert and is needed before any image row
                ' can be written, because every image row references it.
                mCalibrationID = CInt(calibrations.GetLastCalibrationID)
            End Using
            CalibrationID = mCalibrationID

            ' The images go last, with the new ID, so each image row points to the calibration row
            ' just created.
            SaveCalibrationImagesDB(mCalibrationID)

        End Sub
        ''' <summary>
        ''' Replaces the whole image set. A list with two images of the same filter pair keeps only
        ''' the later one.
        ''' </summary>
        Friend Sub LoadCalibrationList(ByVal CalibrationImageList As List(Of RiImageF))
            ' Each image becomes its filter's and ND filter's flat field: the image relative to the
            ' mean of its central tenth, so dividing an image by it evens out the fall-off.
            FlatFieldCalImages.Clear()
            For Each image As RiImageF In CalibrationImageList
                ' The central block is a tenth of each dimension, starting at 45 percent. Example:
                ' 1000 by 800 gives the block at (450, 360) of size 100 by 80. Max(1, …) keeps the
                ' block non-empty for images under 10 pixels on a side.
                Dim center As New Rectangle(CInt(image.NbrCols * 0.45), CInt(image.NbrRows * 0.45), Math.Max(1, image.NbrCols \ 10), Math.Max(1, image.NbrRows \ 10))
                Dim mean As Single = image.GetBlockAverage(center)
                ' Example: a central mean of 2000 scales by 0.0005, so the centre averages 1. A
                ' zero mean scales by 1, which avoids dividing by zero and keeps the image as it
                ' is.
                Dim flat As RiImageF = image * If(mean = 0, 1.0F, 1.0F / mean)
                ' Set explicitly on the scaled image so the dictionary key and the saved rows
                ' carry the source image's filter positions and exposure.
                flat.FilterPosition = image.FilterPosition
                flat.FilterPositionND = image.FilterPositionND
                flat.Exposure = image.Exposure
                FlatFieldCalImages(ImageKey(image.FilterPosition, image.FilterPositionND)) = flat
            Next
        End Sub
        ''' <summary>
        ''' Builds one new row per image in the dictionary and sends them all with a single Update.
        ''' Because the rows are new, Update inserts them; rows already stored are neither read nor
        ''' replaced.
        ''' </summary>
        Private Sub SaveCalibrationImagesDB(ByVal CalibrationID As Integer)
            Using images As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationImageTableAdapter
                Dim table As New PMSystem_MasterDataSet.FlatFieldCalibrationImageDataTable
                For Each image As RiImageF In FlatFieldCalImages.Values
                    Dim row As DataRow = table.NewRow
                    row("pmttffID") = CalibrationID
                    row("pmtcfID") = image.FilterPosition
                    row("pmndfID") = image.FilterPositionND
                    ' Background calibration, pmrtID and focus score are written as fixed zeros.
                    ' Nothing in this class sets them.
                    row("BackgroundCalibrationID") = 0
                    row("pmrtID") = 0
                    row("FocusScore") = 0.0
                    row("Bitmap") = ImageToBytes(image)
                    ' Stamped in UTC, while the calibration row's date is taken with Now in local
                    ' time.
                    row("datetimeUTC") = Date.UtcNow
                    table.Rows.Add(row)
                Next
                images.Update(table)
            End Using
        End Sub
        ''' <summary>
        ''' Called only from New. Re-running it resets every setting, including ID and description,
        ''' and replaces the image dictionary with an empty one.
        ''' </summary>
        Private Sub Initialize()

            ' A fresh dictionary on each call, so re-running Initialize drops every image loaded
            ' or added before.
            FlatFieldCalImages = New Dictionary(Of String, RiImageF)()
            mCalibrationID = 0
            mCalibrationDesc = "default"

            'Set Defaults rather than assume they are OK
            mLensSetID = -1

            ' Goes through the property while its neighbours write fields directly. The setter
            ' only assigns, so the effect is the same.
            ScreenRadius = 36
            mCameraDist = 100
            mfNumber = 2.8
            ' Horizontal and vertical binning start equal. Change both together to keep square
            ' binning.
            mHorzBinLevel = 6
            mVertBinLevel = 6
            ' Negative on purpose as a default, like mLensSetID, so a value left unset can be told
            ' apart from a measured one.
            mSourceDist = -1000
            mSourceDia = 4

            mCalOffsetHorz = 0
            mCalOffsetVert = 0
            ' The ref point is the center of the screen
            DistanceUnit = SybeRio.DistanceUnitType.Centimeters
            ' Set after DistanceUnit so the pair starts consistent; changing only one of them
            ' leaves the other unchanged.
            DUTDistance = 80

            CalibrationNotes = "default"
            ' Default number of frames averaged per calibration image.
            NbrAveraged = 16
        End Sub

        ''' <summary>
        ''' Every instance goes through Initialize, so properties read before any assignment return
        ''' the defaults above.
        ''' </summary>
        Public Sub New()

            Initialize()

        End Sub

        ''' <summary>
        ''' The flat field calibration with the ID, read from the system master database.
        ''' </summary>
        Friend Sub New(ByVal CalibrationID As Integer)
            ' Initialize must come before the ID is assigned, because it resets mCalibrationID to
            ' 0, and before the read, because ReadCalibrationDB clears the dictionary Initialize
            ' creates.
            Initialize()
            mCalibrationID = CalibrationID
            ReadCalibrationDB()
        End Sub

        ''' <summary>
        ''' The comma keeps pairs distinct: (1, 23) gives "1,23" and (12, 3) gives "12,3". Negative
        ''' positions are kept as they are, for example "-1,0".
        ''' </summary>
        Private Shared Function ImageKey(ByVal ColorFilterPosition As Integer, ByVal NDFilterPosition As Integer) As String
            Return CStr(ColorFilterPosition) & "," & CStr(NDFilterPosition)
        End Function

        ''' <summary>
        ''' An image as stored: its number of columns and rows, then its pixels row by row.
        ''' </summary>
        Private Shared Function ImageToBytes(ByVal Image As RiImageF) As Byte()
            ' Layout: the column count and row count as 4-byte integers, then each pixel as a
            ' 4-byte Single, row after row. Example: 4 columns by 3 rows gives (12 + 2) * 4 = 56
            ' bytes, and pixel (col 1, row 2) starts at 8 + (2 * 4 + 1) * 4 = 44.
            Dim pixels(,) As Single = Image.GetImageArray
            Dim bytes((pixels.Length + 2) * 4 - 1) As Byte
            BitConverter.GetBytes(pixels.GetLength(0)).CopyTo(bytes, 0)
            BitConverter.GetBytes(pixels.GetLength(1)).CopyTo(bytes, 4)
            For row As Integer = 0 To pixels.GetUpperBound(1)
                For col As Integer = 0 To pixels.GetUpperBound(0)
                    ' The offset follows row-major order using GetLength(0) as the row width,
                    ' matching the order ImageFromBytes hands to ReadRows.
                    BitConverter.GetBytes(pixels(col, row)).CopyTo(bytes, 8 + (row * pixels.GetLength(0) + col) * 4)
                Next
            Next
            Return bytes
        End Function

        ''' <summary>
        ''' Reverses ImageToBytes: it reads the size header, then gives the pixel bytes to ReadRows
        ''' for rows 0 to rows - 1. Data written in any other layout gives a wrongly sized or
        ''' scrambled image.
        ''' </summary>
        Private Shared Function ImageFromBytes(ByVal Bytes() As Byte, ByVal ColorFilterPosition As Short, ByVal NDFilterPosition As Short) As RiImageF
            Dim cols As Integer = BitConverter.ToInt32(Bytes, 0)
            Dim rows As Integer = BitConverter.ToInt32(Bytes, 4)
            Dim image As New RiImageF(cols, rows)
            ' Skip(8).ToArray copies every byte after the 8-byte header into a new array for
            ' ReadRows.
            image.ReadRows(0, rows - 1, Bytes.Skip(8).ToArray)
            ' Filter positions are not stored in the bytes; the caller passes them in from the
            ' image row's pmtcfID and pmndfID columns.
            image.FilterPosition = ColorFilterPosition
            image.FilterPositionND = NDFilterPosition
            Return image
        End Function
    End Class


End Namespace
