Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' Pairs a display name with a Single value.
''' </summary>
Public Class DataResult
    ''' <summary>
    ''' Name of value
    ''' </summary>
    Private mName As String

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    ''' <summary>
    ''' Value
    ''' </summary>
    Private mValue As Single

    Public Property Value() As Single
        Get
            Return mValue
        End Get
        Set(ByVal value As Single)
            mValue = value
        End Set
    End Property

    Public Sub New(ByVal Name As String, ByVal Value As Single)
        mName = Name
        mValue = Value
    End Sub
End Class


Public Structure ShortPoint
    ''' <summary>
    ''' Integer that represent the x coordinate of the Point
    ''' </summary>
    Public X As Int16
    ''' <summary>
    ''' Integer that represent the y coordinate of the Point
    ''' </summary>
    Public Y As Int16

    ''' <summary>
    ''' Make a new point with integer values
    ''' </summary>
    ''' <param name="sx">new x value</param>
    ''' <param name="sy">new y value</param>
    Public Sub New(ByVal sx As Short, ByVal sy As Short)
        X = sx
        Y = sy
    End Sub

    ''' <summary>
    ''' Will extract the x and y values of a point and make a new point with these values
    ''' </summary>
    ''' <param name="point">point from which to extract values</param>
    Public Sub New(ByVal point As Point)
        ' Point coordinates are Int32 while X and Y are Int16, so out-of-range values saturate
        ' at the nearest limit instead of being converted. For example, X = 40000 becomes
        ' 32767 and Y = -50000 becomes -32768. Without these checks, CType would raise an
        ' OverflowException under Visual Basic's default checked conversion.
        If point.X < Short.MinValue Then
            X = Short.MinValue
        ElseIf point.X > Short.MaxValue Then
            X = Short.MaxValue
        Else
            X = CType(point.X, Int16)
        End If

        If point.Y < Short.MinValue Then
            Y = Short.MinValue
        ElseIf point.Y > Short.MaxValue Then
            Y = Short.MaxValue
        Else
            Y = CType(point.Y, Int16)
        End If
    End Sub
End Structure

''' <summary>
''' Implements a thread-safe FIFO Queue.
''' </summary>
Public Class QueueWithEvents(Of T)

    ''' <summary>
    ''' Every public operation logs its exceptions and swallows them, so callers must rely on
    ''' return values or Count rather than on exceptions.
    ''' </summary>
    Private mQueue As Concurrent.ConcurrentQueue(Of T)
    Private SynclockQueue As Object

    Public Sub New()
        mQueue = New Concurrent.ConcurrentQueue(Of T)
        SynclockQueue = New Object
    End Sub

    ''' <summary>
    ''' Constructs a new Instance of Concurrent Queue with initial values
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of T))
        mQueue = New Concurrent.ConcurrentQueue(Of T)
        SynclockQueue = New Object
        ' If enumeration fails partway, the exception is logged and the items read before the
        ' failure stay in the queue.
        Try
            Using Enumerator = collection.GetEnumerator
                Do While Enumerator.MoveNext
                    mQueue.Enqueue(Enumerator.Current)
                Loop
            End Using
        Catch ex As Exception
            CommonFunctions.WriteExceptionToErrorLog(ex)
        End Try
    End Sub


    Public Shadows Event QueueItemAdded(ByVal queueItem As T)
    ''' <summary>
    ''' Enqueue the next item. 
    ''' </summary>
    ''' <param name="nextItem">the item to be enqueued</param>
    Public Sub Enqueue(ByVal nextItem As T)
        Try
            mQueue.Enqueue(nextItem)
            ' The event fires only after the item is in the queue. If a handler throws, the
            ' item stays queued and the exception is logged rather than passed to the caller.
            RaiseEvent QueueItemAdded(nextItem)
        Catch ex As Exception
            CommonFunctions.WriteExceptionToErrorLog(ex)
        End Try
    End Sub

    Public Shadows Event QueueItemRemoved(ByVal Successful As Boolean, ByVal queueItem As T)
    ''' <summary>
    ''' Get the first added item
    ''' </summary>
    ''' <param name="nextItem">a byref item, that will hold the dequeued item after returning</param>
    ''' <returns>True if the process was successful</returns>
    Public Function Dequeue(ByRef nextItem As T) As Boolean
        Dim success = False
        Try
            nextItem = Nothing
            success = mQueue.TryDequeue(nextItem)
            ' The event is raised on the calling thread whether or not an item was taken. On
            ' an empty queue it carries False and Nothing. If a handler throws, the item is
            ' already removed, the exception is logged, and the method still returns the
            ' stored success value.
            RaiseEvent QueueItemRemoved(success, nextItem)
        Catch ex As Exception
            CommonFunctions.WriteExceptionToErrorLog(ex)
        End Try
        Return success
    End Function

    Public Shadows Event QueueItemPeeked(ByVal Successful As Boolean, ByVal queueItem As T)
    ''' <summary>
    ''' Get the first added item without removing it
    ''' </summary>
    ''' <param name="nextItem">a byref variable that will hold the first item after returning</param>
    ''' <returns>True if operation was successful</returns>
    Public Function TryPeek(ByRef nextItem As T) As Boolean
        Dim success = False
        ' The lock serialises peeks and their handlers only. Enqueue, Dequeue and Clear do not
        ' take it.
        SyncLock SynclockQueue
            Try
                nextItem = Nothing
                success = mQueue.TryPeek(nextItem)
                RaiseEvent QueueItemPeeked(success, nextItem)
            Catch ex As Exception
                CommonFunctions.WriteExceptionToErrorLog(ex)
            End Try
        End SyncLock
        Return success
    End Function


    ''' <summary>
    ''' Copies the values of the queue into the given array
    ''' </summary>
    Public Sub CopyToArray(ByRef destinationArray As T())
        Try
            ' Copying starts at index 0, so the array needs room for at least Count elements.
            ' Any exception is logged, not raised.
            mQueue.CopyTo(destinationArray, 0)
        Catch ex As Exception
            CommonFunctions.WriteExceptionToErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the content of the list
    ''' </summary>
    Public Sub Clear()
        Try
            ' Items are drained one at a time and no QueueItemRemoved events are raised. Items
            ' added by other threads during the loop may be drained as well.
            Do Until mQueue.IsEmpty
                Dim Obj As T
                mQueue.TryDequeue(Obj)
            Loop
        Catch ex As Exception
            CommonFunctions.WriteExceptionToErrorLog(ex)
        End Try
    End Sub


    Public ReadOnly Property Count() As Integer
        Get
            If mQueue Is Nothing Then
                Return -1
            Else
                Return mQueue.Count
            End If
        End Get
    End Property

    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If mQueue Is Nothing Then
                Return True
            Else
                Return mQueue.IsEmpty
            End If
        End Get
    End Property
End Class


Public Class IDandObject

    ''' <summary>
    ''' The Object to keep track of
    ''' </summary>
    Public Property Obj As Object

    ''' <summary>
    ''' The ID of the object
    ''' </summary>
    Public Property ID As Guid

    ''' <summary>
    ''' Creates a new control structure for safekeeping the ID of an object
    ''' </summary>
    Public Sub New(ByVal newObj As Object)
        Obj = newObj
        ' A new Guid is made per instance, so wrapping the same object twice gives two
        ' different IDs.
        ID = Guid.NewGuid
    End Sub

End Class

Public Class FileBrowserExpandableObjectConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
        If GetType(FileBrowserUITypeEditor) Is destinationType Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, sourceType As System.Type) As Boolean
        If GetType(String) Is sourceType Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function


    ''' <summary>
    ''' Returns the string that contains the filepath
    ''' </summary>
    Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object

        ' Strings pass through as the path, with no check that the file exists.
        If TypeOf (value) Is String Then
            Try
                Return value

            Catch e As Exception
                Throw New ArgumentException("Cannot convert '" & value.ToString & "' to a File path")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function


    ''' <summary>
    ''' Converts FileBrowserUITypeEditor to String, the filepath it contains
    ''' </summary>
    Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object

        ' Only a String target with an editor value yields Filepath. Every other case goes to
        ' the base converter.
        If destinationType Is GetType(String) And TypeOf (value) Is FileBrowserUITypeEditor Then

            Return CType(value, FileBrowserUITypeEditor).Filepath
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

<TypeConverter(GetType(FileBrowserExpandableObjectConverter)), Description(""), Serializable()>
Public Class FileBrowserUITypeEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' The dialog is kept out of binary and XML serialization and is recreated on every edit.
    ''' </summary>
    <NonSerialized(), XmlIgnoreAttribute()>
    Private dialog As OpenFileDialog
    <Browsable(False)>
    Property Filepath As String

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' A non-null context gives the modal ellipsis button in the property grid. Otherwise
        ' the base style is used.
        If Not (context Is Nothing) Then
            Return Drawing.Design.UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function


    Public Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
        ' Without the editor service, the base EditValue decides the result and no dialog is
        ' shown.
        Dim win As System.Windows.Forms.Design.IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
        If Not (win Is Nothing) Then
            dialog = New OpenFileDialog
            ' Only an existing single file can be chosen.
            dialog.CheckFileExists = True
            dialog.Multiselect = False
            ' This default filter is replaced when the edited property carries a
            ' FileBrowserFilterAttribute.
            dialog.Filter = "All files (*.*)|*.*"
            ' The current value preselects the file name shown in the dialog.
            dialog.FileName = If(value Is Nothing, String.Empty, value.ToString)
            Dim att As Attribute = context.PropertyDescriptor.Attributes(GetType(FileBrowserFilterAttribute))
            If Not (att Is Nothing) Then
                dialog.Filter = CType(att, FileBrowserFilterAttribute).Filter
            End If
            If dialog.ShowDialog.Equals(DialogResult.OK) Then
                value = dialog.FileName
                dialog.Dispose()
                Return value
            End If
            ' Cancelling returns the incoming value, so the property keeps its previous path.
            dialog.Dispose()
            Return value
        Else
            Return MyBase.EditValue(context, provider, value)
        End If
    End Function


    <XmlIgnore(), Browsable(False)>
    Public Overrides ReadOnly Property IsDropDownResizable As Boolean
        Get
            Return MyBase.IsDropDownResizable
        End Get
    End Property
End Class


''' <summary>
''' This is applied to properties only. The filter text uses the OpenFileDialog format of
''' description and pattern pairs separated by "|", for example "Text files (*.txt)|*.txt".
''' </summary>
<AttributeUsage(AttributeTargets.Property)> _
Public Class FileBrowserFilterAttribute
    Inherits Attribute
    Private mFilter As String
    Public ReadOnly Property Filter() As String
        Get
            Return mFilter
        End Get
    End Property

    Public Sub New(ByVal filter As String)
        mFilter = filter
    End Sub
End Class
