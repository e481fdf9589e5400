' Holds color-calibration data and builds false-color lookup tables. ColorMatrix keeps a four-row
' Single array in which rows 1 to 3 weight each filter column, and MatrixElement shifts a
' zero-based row index up by one. Its constructors, its Matrix setter and Clone copy incoming
' arrays. ColorCalBase stores filter on/off flags, binning, lens-set, focus and f-stop settings.
' AdaptiveColorCalibration and MultiAreaColorCalibration add a dictionary of ColorCalibration
' objects keyed by ID, where the first added under an ID is kept and unknown IDs yield a fresh
' ColorCalibration. FalseColorMap fills two shared 256-entry color tables once, in its shared
' constructor.
Option Strict On
Option Explicit On

''' <summary>
'''  A matrix that contains the color calibration information
''' </summary>
Public Class ColorMatrix


	''' <summary>
	''' Rows 0 to 3 by filter columns; row 0 holds ones and column 0 is never read by Normalize,
	''' while rows 1 to 3 are the weights reached through MatrixElement.
	''' </summary>
	Private mMatrix(,) As Single
	Private mKey As String
	Public ReadOnly Property NbrFilters() As Integer
		Get
			' Returns the upper bound, not the length, of the column dimension; because filter
			' columns start at 1, the 4 x 7 array of the default constructor gives 6.
			Return mMatrix.GetUpperBound(1)
		End Get
	End Property

	''' <summary>
	''' The matrix used for color calibration
	''' </summary>
	Public Property Matrix() As Single(,)
		Get
			' Returns the stored array itself, so writes through it change this matrix without
			' passing through the setter.
			Return mMatrix
		End Get
		Set(ByVal value As Single(,))
			' Sizes a fresh array to the incoming bounds and copies every element, so later edits
			' to the caller's array do not reach this matrix; a 4 x 7 array copies (3+1)*(6+1) =
			' 28 values.
			ReDim mMatrix(value.GetUpperBound(0), value.GetUpperBound(1))
			Array.Copy(value, mMatrix, (value.GetUpperBound(0) + 1) * (value.GetUpperBound(1) + 1))
		End Set
	End Property
	''' <summary>
	''' Normalizes the matrix
	''' </summary>
	''' <remarks>
	''' Brightness data should already be been normalized
	''' This routine is provided in case a user wishes to type
	''' his own calibration matrix
	''' </remarks>
	Public Sub Normalize()
		' Built separately so every row sum reads the old values; column 0 of the result stays
		' zero.
		Dim NewMatrix(mMatrix.GetUpperBound(0), mMatrix.GetUpperBound(1)) As Single
		Dim CurrentSum As Single
		Dim i, j As Integer
		' Each of rows 1 to 3 is scaled so its columns 1 to 6 add up to 1, so a matrix with fewer
		' than six filter columns raises IndexOutOfRangeException. Example: a row 0, 2, 0, 0, 0, 2
		' sums to 4 and becomes 0, 0.5, 0, 0, 0, 0.5. A row summing to zero yields NaN or infinity
		' under Single division.
		For i = 1 To 3
			CurrentSum = CSng(0)
			For j = 1 To 6
				CurrentSum += mMatrix(i, j)
			Next
			For j = 1 To 6
				NewMatrix(i, j) = mMatrix(i, j) / CurrentSum
			Next
		Next
		' Row 0 is reset to ones in columns 1 to 6, as the default constructor sets it.
		For j = 1 To 6
			NewMatrix(0, j) = CSng(1)
		Next
		' The reference is swapped only after all rows are computed, so an exception in the loops
		' leaves the old matrix in place.
		mMatrix = NewMatrix
	End Sub
	''' <summary>
	''' The combination of filters used in the matrix
	''' </summary>
	Public Property Key() As String
		Get
			Return mKey
		End Get
		Set(ByVal value As String)
			mKey = value
		End Set
	End Property

	''' <summary>
	''' Constructs a new color matrix for the 111111 filter combination of all filters on
	''' </summary>
	Public Sub New()
		' Rows 0 to 3 and columns 0 to 6, all zero before the assignments below.
		ReDim mMatrix(3, 6)
		For i As Integer = 1 To 6
			mMatrix(0, i) = CSng(1)
		Next i
		' Rows 1, 2 and 3 each get a single 1, in columns 2, 1 and 3 respectively.
		mMatrix(1, 2) = CSng(1)
		mMatrix(2, 1) = CSng(1)
		mMatrix(3, 3) = CSng(1)
		mKey = "111111"
	End Sub

	''' <summary>
	''' Constructs a new color matrix for a new NewMatrix for a new filter combination NewKey
	''' </summary>
	''' <param name="NewMatrix">The color matrix</param>
	''' <param name="NewKey">The new filter combination Key</param>
	Public Sub New(ByVal NewMatrix(,) As Single, ByVal NewKey As String)
		' Copies as the Matrix setter does, so the new instance and the source array are
		' independent; Clone depends on this.
		ReDim mMatrix(NewMatrix.GetUpperBound(0), NewMatrix.GetUpperBound(1))
		Array.Copy(NewMatrix, mMatrix, (NewMatrix.GetUpperBound(0) + 1) * (NewMatrix.GetUpperBound(1) + 1))
		mKey = NewKey
	End Sub

	''' <summary>
	''' Leaves every element zero, row 0 included, and builds a key of one "1" per filter, so 4
	''' gives "1111" and 0 gives an empty key.
	''' </summary>
	Public Sub New(ByVal NbrColorFilters As Integer)
		ReDim mMatrix(3, NbrColorFilters)
		mKey = ""
		For i As Integer = 1 To NbrColorFilters
			mKey = mKey + "1"
		Next i
	End Sub
	''' <summary>
	''' The indexed brightness within the table
	''' </summary>
	''' <param name="TrisIndex">Must be between 0 and 2, inclusive </param>
	''' <param name="ColorFilterNbr">Must be between 1 and 6, inclusive </param>
	Public Property MatrixElement(ByVal TrisIndex As Integer, ByVal ColorFilterNbr As Integer) As Single
		Get
			' TrisIndex 0 to 2 reads rows 1 to 3, skipping row 0; ColorFilterNbr is used directly
			' as the column, so a TrisIndex of 3 or a column above NbrFilters throws
			' IndexOutOfRangeException.
			Return mMatrix(TrisIndex + 1, ColorFilterNbr)
		End Get
		Set(ByVal value As Single)
			mMatrix(TrisIndex + 1, ColorFilterNbr) = value
		End Set
	End Property

	''' <summary>
	''' Returns a clone of the current color matrix
	''' </summary>
	''' <returns>a clone of the current color matrix</returns>
	Public Function Clone() As ColorMatrix
		' Goes through the copying constructor, so the clone owns a separate array; the key string
		' is shared, which strings being immutable allows.
		Clone = New ColorMatrix(mMatrix, mKey)
	End Function
End Class
''' <summary>
''' A specific color calibration for a particular set of conditions
''' </summary>
Public Class AdaptiveColorCalibration
    Inherits ColorCalBase


    Private mColorCals As New Dictionary(Of Integer, ColorCalibration)
    Private mBrightnesses(,) As Single
    Private mColorCalibrationIDs() As Integer
    Private mAdaptiveNDFilterArray() As Integer
    Private mAdaptiveNDKey() As String
	Private mBlocksize As Integer

    ''' <summary>
    ''' The base constructor copies the two Boolean arrays and the integer array is copied here, so
    ''' the caller may reuse all three afterwards.
    ''' </summary>
    Public Sub New(ByVal Description As String, ByVal ColorFilterArray() As Boolean, ByVal NDFilterArray() As Boolean, ByVal AdaptiveNDFilterArray() As Integer)
        MyBase.New(Description, ColorFilterArray, NDFilterArray)
        ReDim mAdaptiveNDFilterArray(AdaptiveNDFilterArray.GetUpperBound(0))
        Array.Copy(AdaptiveNDFilterArray, mAdaptiveNDFilterArray, AdaptiveNDFilterArray.Length)

    End Sub

    ''' <summary>
    ''' Implicitly runs the parameterless base constructor, giving seven-entry filter arrays, while
    ''' Brightnesses, ColorCalibrationIDs, AdaptiveNDFilterArray and Key stay Nothing until set.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds ColorCal unless a color cal with the same ID is already present
    ''' </summary>
    ''' <param name="ColorCal"></param>
    Public Sub Add(ByVal ColorCal As ColorCalibration)
        ' A calibration whose ID is already stored is dropped without notice, so the first one
        ' added under an ID wins.
        If Not mColorCals.ContainsKey(ColorCal.ID) Then mColorCals.Add(ColorCal.ID, ColorCal)

    End Sub

    ''' <summary>
    ''' Returns the color calibration with the ID ColorCalID
    ''' </summary>
    ''' <param name="ColorCalID"></param>
    ''' <returns>the stored ColorCalibration if found, otherwise a new ColorCalibration</returns>
    Public Function GetColorCalibration(ByVal ColorCalID As Integer) As ColorCalibration
        ' A missing ID makes the dictionary throw KeyNotFoundException, caught here and turned
        ' into a new default ColorCalibration; only ContainColorCal tells that case apart from a
        ' stored one.
        Try
			Return mColorCals.Item(ColorCalID)
		Catch ex As Exception
			Return New ColorCalibration
		End Try
    End Function

    Public Function ContainColorCal(ByVal ColorCalID As Integer) As Boolean
        If mColorCals Is Nothing Then Return False
        Return mColorCals.ContainsKey(ColorCalID)
    End Function

    Public Property Brightnesses() As Single(,)
        Get
            Return mBrightnesses
        End Get
        Set(ByVal value(,) As Single)
            ' Clone of a Single array yields an independent copy, though the getter hands back the
            ' stored array itself.
            mBrightnesses = CType(value.Clone, Single(,))
        End Set
    End Property
    Public Property ColorCalibrationIDs() As Integer()
        Get
            Return mColorCalibrationIDs
        End Get
        Set(ByVal value() As Integer)
            mColorCalibrationIDs = CType(value.Clone, Integer())
        End Set
    End Property
    Public Property AdaptiveNDFilterArray() As Integer()
        Get
            Return mAdaptiveNDFilterArray
        End Get
        Set(ByVal value() As Integer)
            mAdaptiveNDFilterArray = CType(value.Clone, Integer())
        End Set
    End Property

    Public Property Key() As String()
        Get
            Return mAdaptiveNDKey
        End Get
        Set(ByVal value() As String)
            ' When the old key array is at least as long, the new values are first copied into it,
            ' so a reference obtained earlier from the getter sees them; either way the property
            ' then keeps the caller's array itself, not a copy.
            If mAdaptiveNDKey IsNot Nothing AndAlso mAdaptiveNDKey.Length >= value.Length Then
                Array.Copy(value, mAdaptiveNDKey, value.Length)
            End If
            mAdaptiveNDKey = value
        End Set
    End Property

    Public ReadOnly Property NbrMeasuredPoints() As Integer
        Get
            ' Counts columns of Brightnesses, so an upper bound of 9 gives 10 points; throws
            ' NullReferenceException until Brightnesses has been set.
            Return mBrightnesses.GetUpperBound(1) + 1
        End Get
    End Property

	Public Property Blocksize() As Integer
		Get
			Return mBlocksize
		End Get
		Set(ByVal value As Integer)
			mBlocksize = value
		End Set
	End Property
End Class
Public Class MultiAreaColorCalibration
    Inherits ColorCalBase

    Private mColorCals As New Dictionary(Of Integer, ColorCalibration)
    ''' <summary>
    ''' Public lists with nothing here tying their lengths together; NbrAreas counts only
    ''' ColorCalRectangles.
    ''' </summary>
    Public ColorCalRectangles As New List(Of POIGeomR)
    Public ColorCalibrationIDs As New List(Of Integer)
    Public ColorCalPointDescriptions As New List(Of String)
    Private mBaseColorCalID As Integer

    Public Sub New(ByVal Description As String, ByVal ColorFilterArray() As Boolean, ByVal NDFilterArray() As Boolean)
        MyBase.New(Description, ColorFilterArray, NDFilterArray)
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds ColorCal unless a color cal with the same ID is already present
    ''' </summary>
    ''' <param name="ColorCal"></param>
    Public Sub Add(ByVal ColorCal As ColorCalibration)
        If Not mColorCals.ContainsKey(ColorCal.ID) Then mColorCals.Add(ColorCal.ID, ColorCal)
    End Sub
    ''' <summary>
    ''' Returns the color calibration stored under Key
    ''' </summary>
    ''' <param name="Key">The ID of the color calibration</param>
    ''' <returns>the stored ColorCalibration if found, otherwise a new ColorCalibration</returns>
    Public Function GetColorCalibration(ByVal Key As Integer) As ColorCalibration
        Try
            Return mColorCals.Item(Key)
        Catch ex As Exception
            Return New ColorCalibration
        End Try
    End Function

    Public Function ContainColorCal(ByVal ColorCalID As Integer) As Boolean
        If mColorCals Is Nothing Then Return False
        Return mColorCals.ContainsKey(ColorCalID)
    End Function

    ''' <summary>
    ''' Returns the rectangle defined by the index, in pixels
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <param name="m"></param>
    Default Public ReadOnly Property PixelRects(ByVal Index As Integer, ByVal m As MeasurementBase) As System.Drawing.Rectangle
        Get
            ' Index must be below NbrAreas or List.Item throws ArgumentOutOfRangeException, and
            ' the cast throws InvalidCastException if the region is not an ROIRectangle.
            Dim rr As ROIRectangle = CType(ColorCalRectangles.Item(Index).ROI(m), ROIRectangle)
            ' Location and size are both switched to pixel units before being read, since the
            ' Rectangle below takes them as pixels.
            rr.ChangeLocationDistanceScaleType(DistanceScaleType.Pixels, m)
            rr.ChangeRegionDistanceScaleType(DistanceScaleType.Pixels, m)
            ' CInt rounds to nearest with halves going to the even integer, so 10.5 becomes 10 and
            ' 11.5 becomes 12.
            Return New Rectangle(CInt(rr.Location.X), CInt(rr.Location.Y), CInt(rr.Width), CInt(rr.Height))

        End Get
    End Property
    Public Property BaseColorCalID() As Integer
        Get
            Return mBaseColorCalID
        End Get
        Set(ByVal value As Integer)
            mBaseColorCalID = value
        End Set
    End Property
    Public ReadOnly Property NbrAreas() As Integer
        Get
            Return ColorCalRectangles.Count
        End Get
    End Property
End Class
Public Class ColorCalBase
	Private mDescription As String
	Private mColorFilters() As Boolean
	Private mID As Integer
	Private mNDFilters() As Boolean
	''' <summary>
	''' Binning defaults to 1 on each axis and the lens set to 0 when never assigned.
	''' </summary>
	Private mBinningX As Integer = 1
	Private mBinningY As Integer = 1
    Private mLensSetID As Integer = 0

    Private mFocusPos As Single
    Private mFStop As Single

    Public Sub New()
        ' ReDim to 6 gives seven False flags at indices 0 to 6, so both counts below start at
        ' zero.
        ReDim mColorFilters(6)
        ReDim mNDFilters(6)
    End Sub

    Public Sub New(ByVal Description As String, ByVal ColorFilterArray() As Boolean, ByVal NDFilterArray() As Boolean)
		mDescription = Description
        ' Copies both arrays, so later edits to the caller's arrays are not seen here.
        ReDim mColorFilters(ColorFilterArray.GetUpperBound(0))
        Array.Copy(ColorFilterArray, mColorFilters, ColorFilterArray.Length)
        ReDim mNDFilters(NDFilterArray.GetUpperBound(0))
        Array.Copy(NDFilterArray, mNDFilters, NDFilterArray.Length)
    End Sub

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property ColorFilters() As Boolean()
        Get
            Return mColorFilters
        End Get
        Set(ByVal value() As Boolean)
            ' The value is first copied into the current array, which throws ArgumentException if
            ' value is longer; after that the property holds the caller's array itself, so later
            ' edits to it show through.
            Array.Copy(value, mColorFilters, value.Length)
            mColorFilters = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property NDFilters() As Boolean()
        Get
            Return mNDFilters
        End Get
        Set(ByVal value() As Boolean)
            ' Same copy-then-replace order as ColorFilters, with the same length limit.
            Array.Copy(value, mNDFilters, value.Length)
            mNDFilters = value
        End Set
    End Property
    Public ReadOnly Property NbrColorFilters() As Integer
        Get
            Dim i As Integer
            ' Counts True flags at every index including 0; flags False, True, True, False, True,
            ' False, False give 3.
            For j As Integer = 0 To mColorFilters.GetUpperBound(0)
                If mColorFilters(j) Then i += 1
            Next
            Return i
        End Get
    End Property
    Public ReadOnly Property NbrNDFilters() As Integer
        Get
            Dim i As Integer
            For j As Integer = 0 To mNDFilters.GetUpperBound(0)
                If mNDFilters(j) Then i += 1
            Next
            Return i
        End Get
    End Property
    Public Property BinningX() As Integer
        Get
            Return mBinningX
        End Get
        Set(ByVal value As Integer)
            mBinningX = value
        End Set
    End Property
    Public Property BinningY() As Integer
        Get
            Return mBinningY
        End Get
        Set(ByVal value As Integer)
            mBinningY = value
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

    Public Property FocusPos() As Single
        Get
            Return mFocusPos
        End Get
        Set(ByVal value As Single)
            mFocusPos = value
        End Set
    End Property
    Public Property FStop() As Single
        Get
            Return mFStop
        End Get
        Set(ByVal value As Single)
            mFStop = value
        End Set
    End Property



End Class
''' <summary>
''' Construct a false color look-up table
'''
''' The false color table is nonlinear and gamma corrected.
''' </summary>
Friend Class FalseColorMap


    Friend Structure RiColor
        Dim R, G, B As Byte
    End Structure

    ''' <summary>
    ''' The shared constructor writes entries 1 to 255; entry 0 is never assigned and keeps the
    ''' default Color value.
    ''' </summary>
    Friend Shared FalseColorTable(255) As Color
    ''' <summary>
    ''' Filled by CreateFalseColorTableSolid as eight runs of 32 entries.
    ''' </summary>
    Friend Shared FalseColorBands(255) As Color
    ''' <summary>
    ''' Runs once before any shared member is used. Builds seven ramps of 40, 40, 40, 40, 40, 40 and
    ''' 15 entries, 255 in all, written at indexes 1 to 255 because Index is raised before each
    ''' write. Each level is 255 * (s / 255) ^ (1 / 2.2).
    ''' </summary>
    Shared Sub New()

        Dim R, G, B As Byte
        Dim InvGamma As Double = 1 / 2.2
        Dim C1, Index As Integer

        CreateFalseColorTableSolid()
        Dim Step1 As Double
        Dim Step0 As Double = 0
        Dim Delta1 As Double
        Dim Delta0 As Double = 3.1875

        Index = 0
        ' Entries 1 to 40: red and blue rise together while green stays 0. Example: the first step
        ' has s = 3.1875, 0.0125 ^ (1/2.2) is about 0.137, level 35; the 40th has s = 127.5, 0.5 ^
        ' (1/2.2) about 0.730, level 186.
        For C1 = 1 To 40
            Step0 += Delta0
            Index += 1
            R = 0
            G = CByte(255 * (Step0 / 255) ^ InvGamma)
            B = CByte(255 * (Step0 / 255) ^ InvGamma)
            ' Three-argument Color.FromArgb takes red, green, blue in that order, so the variable
            ' B sets red, R sets green and G sets blue; every loop below uses this order.
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1

        Step0 = 127.5
        Step1 = 127.5
        Delta0 = 3.1875
        Delta1 = 3.1875
        ' Entries 41 to 80: blue climbs to 255 while red falls to 0, since Step1 ends at 127.5 -
        ' 40 * 3.1875 = 0.
        For C1 = 1 To 40
            Step0 += Delta0
            Step1 -= Delta1
            Index += 1
            B = CByte(255 * (Step1 / 255) ^ InvGamma)
            R = 0
            G = CByte(255 * (Step0 / 255) ^ InvGamma)
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1
        Step0 = 0
        Step1 = 255
        Delta0 = 6.375
        Delta1 = 6.375
        ' Entries 81 to 120: the step doubles to 6.375 so 40 steps span 0 to 255; red is 0, blue
        ' stays 255 and green rises.
        For C1 = 1 To 40
            Step0 += Delta0
            Step1 -= Delta1
            Index += 1
            B = 0
            R = CByte(255 * (Step0 / 255) ^ InvGamma)
            G = CByte(255)
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1

        ' Entries 121 to 160: both deltas carry over as 6.375; green stays 255 and blue falls to
        ' 0.
        Step0 = 0
        Step1 = 255
        For C1 = 1 To 40
            Step0 += Delta0
            Step1 -= Delta1
            Index += 1
            B = 0
            R = CByte(255)
            G = CByte(255 * (Step1 / 255) ^ InvGamma)
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1
        Step0 = 0
        Step1 = 255
        ' Entries 161 to 200: red rises to 255 with green held at 255 and blue at 0.
        For C1 = 1 To 40
            Step0 += Delta0
            Step1 -= Delta1
            Index += 1
            B = CByte(255 * (Step0 / 255) ^ InvGamma)
            R = 255
            G = 0
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1
        Step0 = 0
        Step1 = 255
        ' Entries 201 to 240: red stays 255 while green falls to 0.
        For C1 = 1 To 40
            Step0 += Delta0
            Step1 -= Delta1
            Index += 1
            B = CByte(255)
            R = CByte(255 * (Step1 / 255) ^ InvGamma)
            G = CByte(0)
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1
        Step0 = 0
        Step1 = 255
        ' Entries 241 to 255: a step of 17 covers 0 to 255 in 15 steps, green and blue rising
        ' together to white at 255.
        Delta0 = 17
        For C1 = 1 To 15
            Step0 += Delta0
            Step1 -= Delta1
            Index += 1
            B = CByte(255)
            R = CByte(255 * (Step0 / 255) ^ InvGamma)
            G = CByte(255 * (Step0 / 255) ^ InvGamma)
            FalseColorTable(Index) = Color.FromArgb(CInt(B), CInt(R), CInt(G))
        Next C1

    End Sub
    ''' <summary>
    ''' Eight solid bands of 32 indices each, so index i lands in band i \ 32; index 100, for
    ''' example, falls in the fourth band, 96 to 127.
    ''' </summary>
    Private Shared Sub CreateFalseColorTableSolid()
        Dim i As Integer
        For i = 0 To 31
            FalseColorBands(i) = Color.Purple
        Next
        For i = 32 To 63
            FalseColorBands(i) = Color.MediumSlateBlue
        Next
        For i = 64 To 95
            FalseColorBands(i) = Color.CornflowerBlue
        Next
        For i = 96 To 127
            FalseColorBands(i) = Color.LimeGreen
        Next
        For i = 128 To 159
            FalseColorBands(i) = Color.LightGreen
        Next
        For i = 160 To 191
            FalseColorBands(i) = Color.Yellow
        Next
        For i = 192 To 223
            FalseColorBands(i) = Color.Orange
        Next
        For i = 224 To 255
            FalseColorBands(i) = Color.Red
        Next
    End Sub
End Class
