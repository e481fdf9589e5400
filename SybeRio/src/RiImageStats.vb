Imports SybeRioCS

''' <summary>
''' Holds an image's gray-level histogram along with exposure and filter details. A second copy of
''' the histogram is kept as HistogramRaw, so the working histogram can be replaced without losing
''' the original counts.
''' </summary>
Public Class RiImageStats

    ''' <summary>
    ''' A value of 0 means the total has not been worked out yet. In that case, TotalGray sums it
    ''' from the histogram when it is read.
    ''' </summary>
    Private mTotalGray As Double
    Private mExposureMS As Double
    Private mHistogram() As Integer
    ''' <summary>
    ''' Each constructor fills this with an independent copy of the histogram. SetHistogram later
    ''' replaces only mHistogram, so the two can differ.
    ''' </summary>
    Private mHistogramRaw() As Integer
    Public Property UImageArray As UShort(,)
    Private mFilterPosition As Short
    Private mFilterPositionDescr As String
    Private mFilterPositionND As Short
    Private mFilterPositionNDDescr As String
    Private mOverExposed As Boolean
    Private mIsErrorImage As Boolean = False

    Public Property ExposureMS As Double
        Get
            Return mExposureMS
        End Get
        Set(value As Double)
            mExposureMS = value
        End Set
    End Property

    Public Property FilterPosition As Short
        Get
            Return mFilterPosition
        End Get
        Set(value As Short)
            mFilterPosition = value
        End Set
    End Property

    Public Property FilterPositionDescr As String
        Get
            Return mFilterPositionDescr
        End Get
        Set(value As String)
            mFilterPositionDescr = value
        End Set
    End Property

    Public Property FilterPositionND As Short
        Get
            Return mFilterPositionND
        End Get
        Set(value As Short)
            mFilterPositionND = value
        End Set
    End Property

    Public Property FilterPositionNDDescr As String
        Get
            Return mFilterPositionNDDescr
        End Get
        Set(value As String)
            mFilterPositionNDDescr = value
        End Set
    End Property

    Public Property OverExposed As Boolean
        Get
            Return mOverExposed
        End Get
        Set(value As Boolean)
            mOverExposed = value
        End Set
    End Property

    Public Property IsErrorImage As Boolean
        Get
            Return mIsErrorImage
        End Get
        Set(value As Boolean)
            mIsErrorImage = value
        End Set
    End Property

    ''' <summary>
    ''' Gives a clone whose histogram arrays and pixel array are new copies, so editing them leaves
    ''' this object unchanged. Strings and scalars are copied by value.
    ''' </summary>
    Public Function Clone() As RiImageStats
        Dim MyClone As RiImageStats = New RiImageStats
        CloneBaseMembers(MyClone, Me)

        If Not mHistogram Is Nothing Then
            MyClone.mHistogram = New Integer(mHistogram.GetUpperBound(0)) {}
            Array.Copy(mHistogram, MyClone.mHistogram, mHistogram.GetUpperBound(0) + 1)
        End If

        If Not mHistogramRaw Is Nothing Then
            MyClone.mHistogramRaw = New Integer(mHistogramRaw.GetUpperBound(0)) {}
            Array.Copy(mHistogramRaw, MyClone.mHistogramRaw, mHistogramRaw.GetUpperBound(0) + 1)
        End If

        Return MyClone
    End Function

    ''' <summary>
    ''' Copies every field except the two histograms. A 2-D pixel array is copied into a new array
    ''' of the same shape; Array.Copy walks it in memory order over rows times columns elements.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As RiImageStats, MySource As RiImageStats)
        MyClone.mExposureMS = MySource.mExposureMS
        MyClone.mFilterPosition = MySource.mFilterPosition
        MyClone.mFilterPositionDescr = MySource.mFilterPositionDescr
        MyClone.mFilterPositionND = MySource.mFilterPositionND
        MyClone.mFilterPositionNDDescr = MySource.mFilterPositionNDDescr
        MyClone.mTotalGray = MySource.mTotalGray
        MyClone.mOverExposed = MySource.mOverExposed
        MyClone.mIsErrorImage = MySource.mIsErrorImage

        If Not MySource.UImageArray Is Nothing Then
            Dim MyUbound0 As Integer = MySource.UImageArray.GetUpperBound(0) + 1
            Dim MyUbound1 As Integer = MySource.UImageArray.GetUpperBound(1) + 1
            Dim MyTotal As Integer = MyUbound0 * MyUbound1
            Dim MyImages(MyUbound0 - 1, MyUbound1 - 1) As UInt16

            MyClone.UImageArray = MyImages
            Array.Copy(MySource.UImageArray, MyClone.UImageArray, MyTotal)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the histogram from bytes made by GetCompressedHistogram. mTotalGray stays 0, so
    ''' TotalGray computes it on first read.
    ''' </summary>
    Public Sub New(ByVal ByteArray() As Byte)
        '   decompress histogram
        mHistogram = UnSafe.ByteToInteger(FriendFunctions.DecompressBytes(ByteArray))
        mHistogramRaw = New Integer(mHistogram.GetUpperBound(0)) {}
        Array.Copy(mHistogram, mHistogramRaw, mHistogram.GetUpperBound(0) + 1)
    End Sub

    ''' <summary>
    ''' UnSafe.CreateHistogramShort fills mTotalGray through its ByRef argument, so TotalGray needs
    ''' no later pass.
    ''' </summary>
    Public Sub New(ByRef ImageArray(,) As Int16)
        CreateHistogramShort(ImageArray)
        mHistogramRaw = New Integer(mHistogram.GetUpperBound(0)) {}
        Array.Copy(mHistogram, mHistogramRaw, mHistogram.GetUpperBound(0) + 1)
    End Sub

    Public Sub New(ByRef ImageArray(,) As Single)
        CreateHistogramSingle(ImageArray)
        mHistogramRaw = New Integer(mHistogram.GetUpperBound(0)) {}
        Array.Copy(mHistogram, mHistogramRaw, mHistogram.GetUpperBound(0) + 1)
    End Sub


    ''' <summary>
    ''' Leaves mHistogram as Nothing. SetHistogram must run before MaxGray, TotalGray or
    ''' GetCompressedHistogram, or they throw.
    ''' </summary>
    Public Sub New()

    End Sub

    Private Sub CreateHistogramShort(ByRef ImageArray(,) As Int16)
        mHistogram = UnSafe.CreateHistogramShort(ImageArray, mTotalGray)
    End Sub
    Friend Sub CreateHistogramUShort(ByRef ImageArray(,) As UInt16)
        mHistogram = UnSafe.CreateHistogramUShort(ImageArray)
    End Sub

    ''' <summary>
    ''' CInt rounds half to even, and values are clamped to 0..65535. For example, 2.5 counts at
    ''' level 2, 70000 counts at 65535, and -3 counts at 0.
    ''' </summary>
    Private Sub CreateHistogramSingle(ByRef ImageArray(,) As Single)
        Dim x As Integer
        Dim y As Integer

        Dim Increment As Short = 1
        Dim MaxGray As Integer = 0

        '   calculate histogram over the camera's 16-bit range
        mHistogram = New Integer(UShort.MaxValue) {}
        mTotalGray = 0

        Dim GrayLevel As Integer
        For x = 0 To ImageArray.GetUpperBound(0)
            For y = 0 To ImageArray.GetUpperBound(1)
                GrayLevel = CInt(ImageArray(x, y))
                GrayLevel = Math.Min(GrayLevel, UShort.MaxValue)
                GrayLevel = Math.Max(GrayLevel, 0)
                mHistogram(GrayLevel) += Increment
                ' The total uses the clamped level, so values outside the range add 65535 or 0
                ' rather than their own value.
                mTotalGray += GrayLevel
                If GrayLevel > MaxGray Then MaxGray = GrayLevel
            Next
        Next

        ' This trims the array to MaxGray + 1 entries. For example, pixels no brighter than 812
        ' leave an upper bound of 812, which MaxGray then reports.
        ReDim Preserve mHistogram(MaxGray)
    End Sub

    ''' <summary>
    ''' This is the histogram's upper bound, so it matches the brightest level only when the array
    ''' was trimmed, as CreateHistogramSingle does.
    ''' </summary>
    Public ReadOnly Property MaxGray As UShort
        Get
            Return CUShort(Math.Min(mHistogram.GetUpperBound(0), UShort.MaxValue))
        End Get
    End Property

    Public ReadOnly Property TotalGray As Double
        Get
            ' An all-black image sums to 0 again, so the loop reruns on every read.
            If mTotalGray = 0 Then
                Dim Index As Integer

                For Index = 0 To mHistogram.GetUpperBound(0)
                    ' Each level is weighted by its count. For example, counts {0: 5, 3: 2} give
                    ' 6.
                    mTotalGray += CDbl(Index) * mHistogram(Index)
                Next
            End If

            Return mTotalGray
        End Get
    End Property

    Public Function GetCompressedHistogram() As Byte()
        Return CommonFunctions.CompressBytes(UnSafe.IntegerToByte(mHistogram))
    End Function

    ''' <summary>
    ''' This returns the stored array itself, not a copy. Changes a caller makes to it alter this
    ''' object's histogram.
    ''' </summary>
    Public Function GetHistogram() As Integer()
        Return mHistogram
    End Function

    Public Sub SetHistogram(CompressedBytes() As Byte)
        mHistogram = UnSafe.ByteToInteger(FriendFunctions.DecompressBytes(CompressedBytes))
    End Sub

    ''' <summary>
    ''' The caller's array is kept by reference. HistogramRaw and mTotalGray are not updated.
    ''' </summary>
    Public Sub SetHistogram(histogram() As Integer)
        mHistogram = histogram
    End Sub

    ''' <summary>
    ''' Like GetHistogram, both accessors share the array reference rather than copying it.
    ''' </summary>
    Public Property HistogramRaw As Integer()
        Get
            Return mHistogramRaw
        End Get
        Set(value As Integer())
            mHistogramRaw = value
        End Set
    End Property
End Class
