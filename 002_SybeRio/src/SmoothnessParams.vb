' Carries the settings of a smoothness evaluation as one object, which can be built whole through
' the long constructor or filled property by property. Each property reads and writes its own
' private field with no validation or side effect, so a value is kept exactly as given, including
' zero or negative sizes and steps.
Imports System.Drawing

Public Class SmoothnessParams
    Private mBlockSize As Size
    Private mStepSize As Integer
    Private mPolynomialDegree As Integer
    Private mDirection As ImageProcess.DirectionType
    Private mLocalThreshold As Single
    Private mGlobalThreshold As Single
    Private mRemoveDefects As Boolean

    ''' <summary>
    ''' Leaves every field at its type default: an empty Size, zero numbers, False, and the zero
    ''' value of DirectionType.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Assigns through the property setters rather than the fields, so any check later added to a
    ''' setter also applies to values passed here.
    ''' </summary>
    Public Sub New(ByVal BlockSize As Size, ByVal StepSize As Integer, ByVal PolynomialDegree As Integer, ByVal Direction As ImageProcess.DirectionType, _
                   ByVal LocalThreshold As Single, ByVal GlobalThreshold As Single, ByVal RemoveDefects As Boolean)
        Me.BlockSize = BlockSize
        Me.StepSize = StepSize
        Me.PolynomialDegree = PolynomialDegree
        Me.Direction = Direction
        Me.LocalThreshold = LocalThreshold
        Me.GlobalThreshold = GlobalThreshold
        Me.RemoveDefects = RemoveDefects
    End Sub

    Public Property BlockSize As Size
        Get
            Return mBlockSize
        End Get
        Set(value As Size)
            mBlockSize = value
        End Set
    End Property
    Public Property StepSize As Integer
        Get
            Return mStepSize
        End Get
        Set(value As Integer)
            mStepSize = value
        End Set
    End Property
    Public Property PolynomialDegree As Integer
        Get
            Return mPolynomialDegree
        End Get
        Set(value As Integer)
            mPolynomialDegree = value
        End Set
    End Property
    Public Property Direction As ImageProcess.DirectionType
        Get
            Return mDirection
        End Get
        Set(value As ImageProcess.DirectionType)
            mDirection = value
        End Set
    End Property
    ''' <summary>
    ''' LocalThreshold and GlobalThreshold are separate Single values; nothing here relates one to
    ''' the other or bounds either of them.
    ''' </summary>
    Public Property LocalThreshold As Single
        Get
            Return mLocalThreshold
        End Get
        Set(value As Single)
            mLocalThreshold = value
        End Set
    End Property
    Public Property GlobalThreshold As Single
        Get
            Return mGlobalThreshold
        End Get
        Set(value As Single)
            mGlobalThreshold = value
        End Set
    End Property
    Public Property RemoveDefects As Boolean
        Get
            Return mRemoveDefects
        End Get
        Set(value As Boolean)
            mRemoveDefects = value
        End Set
    End Property

End Class
