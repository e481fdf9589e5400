''' <summary>
''' The status fields read by the UpdatingRayList handlers (IllumOnAPlaneGenerator). mMessage,
''' mColorMessage and mCurProgress are the StatusMessage, TristimulusValue and Progress of this
''' holder under the names the handlers use.
''' </summary>
Partial Public Class RayStatusEventArg
    Inherits EventArgs

    ''' <summary>
    ''' True: the handler sets the status label, the colour label and the progress bar together.
    ''' False: it sets only the parts that carry a value (see the handlers).
    ''' </summary>
    Public mUpdateAll As Boolean
    Public minProgress As Integer
    Public maxProgress As Integer
    ''' <summary>
    ''' The handler's answer: True when the user asked to cancel.
    ''' </summary>
    Public mCancelRequested As Boolean

    Public Sub New(ByVal CancelRequested As Boolean)
        MyBase.New()
        mCancelRequested = CancelRequested
    End Sub

    Public Property mMessage() As String
        Get
            Return mStatusMessage
        End Get
        Set(ByVal Value As String)
            mStatusMessage = Value
        End Set
    End Property

    Public Property mColorMessage() As String
        Get
            Return mTristimulusValue
        End Get
        Set(ByVal Value As String)
            mTristimulusValue = Value
        End Set
    End Property

    Public Property mCurProgress() As Integer
        Get
            Return mProgress
        End Get
        Set(ByVal Value As Integer)
            mProgress = Value
        End Set
    End Property

End Class
