Imports System.Threading

Public Class SSOVerboseEventArgs
    Inherits System.EventArgs

    Private mMeasurement As MeasurementF
    Private mDescription As String, mtext As String
    Private mSaveToDatabase As Boolean
    ''' <summary>
    ''' ByRef has no effect because the parameter is never reassigned, and only the reference is
    ''' kept. Description and Text default to empty strings.
    ''' </summary>
    Public Sub New(ByRef Measurement As MeasurementF, Optional ByVal Description As String = "", Optional ByVal Text As String = "", Optional ByVal SaveToDatabase As Boolean = False)
        mMeasurement = Measurement
        mDescription = Description
        mtext = Text
        mSaveToDatabase = SaveToDatabase
    End Sub
    Public ReadOnly Property Measurement() As MeasurementF
        Get
            Return mMeasurement
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return mDescription
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return mtext
        End Get
    End Property
    Public ReadOnly Property SaveToDatabase() As Boolean
        Get
            Return mSaveToDatabase
        End Get

    End Property
End Class

''' <summary>
''' Base class for sub-classing Image Processing tasks into individual threads
''' </summary>
Public MustInherit Class ImageProcessBase


#Region "Members"


    ''' <summary>
    ''' The default constructor leaves this as Nothing until ImgArr is set.
    ''' </summary>
    Protected mImgArr(,) As Single
    ''' <summary>
    ''' Both constructors set this to False, and nothing here sets it to True. A derived Execute
    ''' has to, because IsComplete has no setter.
    ''' </summary>
    Protected mIsComplete As Boolean

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        mIsComplete = False
    End Sub

    ''' <summary>
    ''' Base constructor
    ''' </summary>
    ''' <param name="ImgArr">2-D array that the algorithm is meant to operate on</param>
    Public Sub New(ByVal ImgArr(,) As Single)
        mIsComplete = False
        ' The array is stored by reference, not copied, so later changes the caller makes to
        ' it are seen by the task.
        mImgArr = ImgArr
    End Sub

#End Region

#Region "Accessors"

    ''' <summary>
    ''' The 2-D array that the algorithm operates on
    ''' </summary>
    Public Property ImgArr() As Single(,)
        Get
            Return mImgArr
        End Get
        Set(ByVal value As Single(,))
            mImgArr = value
        End Set
    End Property

    ''' <summary>
    ''' A value indicating whether the thread is finished or not
    ''' </summary>
    Public ReadOnly Property IsComplete() As Boolean
        Get
            Return mIsComplete
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Runs the algorithm
    ''' </summary>
    Public MustOverride Sub Execute()

#End Region

End Class
