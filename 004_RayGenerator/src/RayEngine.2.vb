Imports System.Data.SqlServerCe

''' <summary>
''' The members of RayEngine that RayWriterMultiple and IllumOnAPlaneGenerator use beside those in
''' RayEngine.vb.
''' </summary>
Partial Public Class RayEngine

    ''' <summary>
    ''' An engine that makes rays of rayColorType. With a connection, the source model it points at
    ''' is opened through RSMOpenAndConnect; with Nothing the model is opened later.
    ''' </summary>
    Public Sub New(ByVal conn As SqlCeConnection, ByVal rayColorType As RayColorTypeEnum)
        Me.New()
        mRayColorType = rayColorType
        If conn IsNot Nothing Then
            RSMOpenAndConnect(conn.DataSource, conn)
        End If
    End Sub

    ''' <summary>
    ''' Set by the callers before a trace: True lets the engine hold as much of the lookup data in
    ''' memory as it can.
    ''' </summary>
    Public Property TakeAsMuchMemoryAsPossible As Boolean

    ''' <summary>
    ''' Drops the queued ray directions, so the next ray pulled starts a new set.
    ''' </summary>
    Public Sub ClearAllRays()
        If mRayQueue IsNot Nothing Then
            mRayQueue.Clear()
        End If
        mRayIndex = 0
    End Sub

End Class
