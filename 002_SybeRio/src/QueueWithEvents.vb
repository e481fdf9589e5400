Imports System.Collections.Concurrent

''' <summary>
''' Class that encapsulate a thread safe queue with events.
''' The event will help you handle the item inside a queue separatedly from the code that
''' Add items inside the queue
''' 
''' limitations
''' - The instance itself of the class IS THREAD safe, but item added/removed can thrown very quiclky while in a multi thread environnement
''' So you have to handle your code that "handle" the item to be thread safe.
''' 
''' </summary>
''' <typeparam name="T"></typeparam>
''' <remarks></remarks>
Public Class QueueWithEvents(Of T)
    Private mQueue As ConcurrentQueue(Of T)

    'Use to lock the method on the mQueue object.
    Private SynclockQueue As Object

    ''' <summary>
    ''' Create a queuewithevent object
    ''' </summary>
    ''' <remarks>Need to instantiate the sync object.</remarks>
    Public Sub New()
        mQueue = New ConcurrentQueue(Of T)
        SynclockQueue = New Object
    End Sub

    ''' <summary>
    ''' Create a new QueueWithEvents with the selected ienumerable collection
    ''' </summary>
    ''' <param name="collection"></param>
    ''' <remarks></remarks>
    Public Sub New(collection As IEnumerable(Of T))
        mQueue = New ConcurrentQueue(Of T)(CType(collection, IEnumerable(Of T)))
        SynclockQueue = New Object
    End Sub

    ''' <summary>
    ''' Implement an Add event
    ''' </summary>
    ''' <param name="nextItem"></param>
    ''' <remarks></remarks>
    Public Sub Enqueue(nextItem As T)
        mQueue.Enqueue(nextItem)
        RaiseEvent QueueItemAdded()
    End Sub

    Public Event QueueItemAdded()

    ''' <summary>
    ''' Return the first item of the queue and delete it
    ''' </summary>
    ''' <param name="nextItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Dequeue(ByRef nextItem As T) As Boolean
        'Lock is used because if 2 thread remove at the same time from the Concurrent queue
        'We could have duplicate removed item.
        SyncLock SynclockQueue
            Dequeue = mQueue.TryDequeue(nextItem)
        End SyncLock
        If Dequeue Then RaiseEvent QueueItemRemoved()
    End Function

    Public Event QueueItemRemoved()

    ''' <summary>
    ''' Allow to look at the first element of the queue without grabing it
    ''' </summary>
    ''' <param name="nextItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TryPeek(ByRef nextItem As T) As Boolean
        Dim it As IEnumerator(Of T) = mQueue.GetEnumerator

        If (it.MoveNext) Then
            nextItem = it.Current
            RaiseEvent QueueItemPeeked()
            Return True
        End If
        Return False
    End Function

    Public Event QueueItemPeeked()

    ''' <summary>
    ''' Allow to copy the element of the queue into an array
    ''' </summary>
    ''' <param name="destinationArray"></param>
    ''' <remarks></remarks>
    Public Sub CopyToArray(ByRef destinationArray() As T)
        'Allocate the destination array from the current count of the queue
        Dim snapshot() As T = mQueue.ToArray()
        ReDim destinationArray(0 To snapshot.Length - 1)

        Dim tmp As T

        For indx As Integer = 0 To snapshot.Length - 1 Step 1
            tmp = snapshot(indx)
            destinationArray(indx) = tmp
        Next
    End Sub

    ''' <summary>
    ''' Allow to know the count of item inside the queue
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer
        Get
            Return mQueue.Count()
        End Get
    End Property

    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return mQueue.IsEmpty()
        End Get
    End Property

    ''' <summary>
    ''' Clear the queue!
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        Dim tmp As T
        SyncLock SynclockQueue
            While Not IsEmpty
                Dequeue(tmp)
            End While
        End SyncLock
    End Sub
End Class
