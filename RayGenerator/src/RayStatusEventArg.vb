' Carries one progress report: a tristimulus label, a status message and a progress value, set
' either through the three-argument constructor or through the properties.
Option Explicit On '12/2/2013 added requires variable declaration for all code
Public Class RayStatusEventArg
    Private mTristimulusValue As String
    Private mStatusMessage As String
    Private mProgress As Integer

    ''' <summary>
    ''' The empty constructor leaves both strings Nothing and Progress at 0.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    Public Property TristimulusValue() As String
        Get
            Return mTristimulusValue
        End Get
        Set(ByVal Value As String)
            mTristimulusValue = Value
        End Set
    End Property
    Public Property StatusMessage() As String
        Get
            Return mStatusMessage
        End Get
        Set(ByVal Value As String)
            mStatusMessage = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is stored as given; no range is enforced.
    ''' </summary>
    Public Property Progress() As Integer
        Get
            Return mProgress
        End Get
        Set(ByVal Value As Integer)
            mProgress = Value
        End Set
    End Property

    Sub New(ByVal TristimulusValue As String, ByVal StatusMessage As String, ByVal Progress As Integer)
        MyBase.New()
        mTristimulusValue = TristimulusValue
        mStatusMessage = StatusMessage
        mProgress = Progress
    End Sub

End Class
