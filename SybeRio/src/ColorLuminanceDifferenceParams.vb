#Region " IMPORTS "

Imports System.Threading.Thread

#End Region
''' <summary>
''' Parameters for the colour error analysis: the CIE reference, the a, b and theta components, and
''' the averaging block size.
''' </summary>
Public Class ColorErrorParams

#Region " FIELDS "

    Private ma As Single
    Private mb As Single
    Private mtheta As Single
    Private mCIEReference As CIEColor
    Private mBlockSize As Size

#End Region '"FIELDS"

#Region " CONSTRUCTOR/DESTRUCTOR "

    ''' <summary>
    ''' Initialization.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        mCIEReference = CIEReference

        ' a and b start at 0.0001 rather than zero; theta keeps the Single default of 0.
        ma = 0.0001F
        mb = 0.0001F
        ' A 1x1 block averages over a single pixel, so each pixel stands alone.
        mBlockSize.Width = 1
        mBlockSize.Height = 1

    End Sub

    ''' <summary>
    ''' Initialization.
    ''' </summary>
    ''' <param name="CIEReference">the CIE color reference for the corrections</param>
    ''' <param name="a">a-component</param>
    ''' <param name="b">b-component</param>
    ''' <param name="theta">theta in polar coordinate system</param>
    ''' <param name="BlockSize">average over block size in pixels</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CIEReference As CIEColor, ByVal a As Single, ByVal b As Single, ByVal theta As Single, ByVal BlockSize As Size, _
             ByVal CLDType As ColorLuminanceDifferenceType)
        mCIEReference = CIEReference

        ma = a
        mb = b
        mtheta = theta

        mBlockSize = BlockSize
    End Sub

#End Region '"CONSTRUCTOR/DESTRUCTOR"

#Region " PROPERTIES "

    ''' <summary>
    ''' Gets or sets the a parameter.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property a() As Single
        Get
            Return ma
        End Get
        Set(ByVal Value As Single)
            ma = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the b parameter.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property b() As Single
        Get
            Return mb
        End Get
        Set(ByVal Value As Single)
            mb = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the theta parameter.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property theta() As Single
        Get
            Return mtheta
        End Get
        Set(ByVal Value As Single)
            mtheta = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CIE color reference
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CIEReference() As CIEColor
        Get
            Return mCIEReference
        End Get
        Set(ByVal Value As CIEColor)
            mCIEReference = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the parameter BlockSize.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BlockSize() As Size
        Get
            Return mBlockSize
        End Get
        Set(ByVal Value As Size)
            mBlockSize = Value
        End Set
    End Property

#End Region '"PROPERTIES"

End Class

''' <summary>
''' Parameters for the colour/luminance difference analysis. Besides the reference and block size,
''' this object owns a weighting mask and the edge value Y.
''' </summary>
Public Class ColorLuminanceDifferenceParams

#Region " FIELDS "

    Private mB As Single
    Private mC As Single
    Private mCIEReference As CIEColor
    Private mBlockSize As Size
    Private mCLDType As ColorLuminanceDifferenceType
    Private mMaskArr(,) As Single
    Private mEdgeValueY As Single

#End Region '"FIELDS"

#Region " CONSTRUCTOR/DESTRUCTOR "

    ''' <summary>
    ''' Initialization with a default 3x3 mask.
    ''' </summary>
    ''' <param name="CIEReference">the CIE color reference for the corrections</param>
    ''' <param name="B">B parameter</param>
    ''' <param name="C">C parameter</param>
    ''' <param name="BlockSize">average over block size in pixels</param>
    ''' <param name="CLDType">color luminance difference type</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CIEReference As CIEColor, ByVal B As Single, ByVal C As Single, ByVal BlockSize As Size, _
             ByVal CLDType As ColorLuminanceDifferenceType)
        mCIEReference = CIEReference

        mB = B
        mC = C

        mBlockSize = BlockSize
        mCLDType = CLDType

        ' The default mask is a 3x3 block of ones with the centre set to 0. The eight neighbours
        ' are weighted 1 and the pixel itself is left out, so the weights sum to 8.
        ReDim mMaskArr(2, 2)
        For row As Integer = 0 To 2
            For col As Integer = 0 To 2
                ' The default mask is symmetric, so the (col, row) index order makes no difference
                ' here.
                mMaskArr(col, row) = 1
            Next
        Next
        mMaskArr(1, 1) = 0

        mEdgeValueY = 0
    End Sub

    ''' <summary>
    ''' Initialization with a given mask.
    ''' </summary>
    ''' <param name="CIEReference">the CIE color reference for the corrections</param>
    ''' <param name="B">B parameter</param>
    ''' <param name="C">C parameter</param>
    ''' <param name="BlockSize">average over block size in pixels</param>
    ''' <param name="CLDType">color luminance difference type</param>
    ''' <param name="MaskArr">mask to copy</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CIEReference As CIEColor, ByVal B As Single, ByVal C As Single, ByVal BlockSize As Size, _
             ByVal CLDType As ColorLuminanceDifferenceType, ByRef MaskArr(,) As Single)
        mCIEReference = CIEReference

        mB = B
        mC = C

        mBlockSize = BlockSize
        mCLDType = CLDType

        ' The mask is copied into a new array with the same bounds, so later changes to the
        ' caller's array do not reach this object. Array.Copy treats both two-dimensional arrays
        ' as one run of elements; with equal shapes a 5x5 mask copies 25 values one to one.
        ' EdgeValueY keeps its default of 0 with this constructor.
        ReDim mMaskArr(MaskArr.GetUpperBound(0), MaskArr.GetUpperBound(1))
        Array.Copy(MaskArr, mMaskArr, (mMaskArr.GetUpperBound(0) + 1) * (mMaskArr.GetUpperBound(1) + 1))
    End Sub

#End Region '"CONSTRUCTOR/DESTRUCTOR"

#Region " PROPERTIES "

    ''' <summary>
    ''' Gets or sets the B parameter.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property B() As Single
        Get
            Return mB
        End Get
        Set(ByVal Value As Single)
            mB = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the C parameter.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property C() As Single
        Get
            Return mC
        End Get
        Set(ByVal Value As Single)
            mC = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CIE color reference
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CIEReference() As CIEColor
        Get
            Return mCIEReference
        End Get
        Set(ByVal Value As CIEColor)
            mCIEReference = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the parameter BlockSize.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BlockSize() As Size
        Get
            Return mBlockSize
        End Get
        Set(ByVal Value As Size)
            mBlockSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the color luminance difference type.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CLDType() As ColorLuminanceDifferenceType
        Get
            Return mCLDType
        End Get
        Set(ByVal Value As ColorLuminanceDifferenceType)
            mCLDType = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the mask.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MaskArr() As Single(,)
        Get
            Return mMaskArr
        End Get
        Set(ByVal Value As Single(,))
            ' Unlike the constructor, the setter stores the given array itself, and the getter
            ' hands out the internal array. Edits through either reference change this object's
            ' mask.
            mMaskArr = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the edge value Y.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property EdgeValueY() As Single
        Get
            Return mEdgeValueY
        End Get
        Set(ByVal Value As Single)
            mEdgeValueY = Value
        End Set
    End Property

#End Region '"PROPERTIES"

End Class
