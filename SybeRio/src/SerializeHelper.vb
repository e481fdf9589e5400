Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Shared helpers that convert objects to bytes or files and back with BinaryFormatter or
''' XmlSerializer, plus reflection-based flattening of objects into name/value pairs. The serialize
''' and deserialize methods don't throw. They write the exception to the console and return False,
''' and the ByRef result is assigned only after the serializer call has succeeded. The two
''' file-based XML methods are instance methods; every other public member is Shared.
''' </summary>
Public Class SerializeHelper


    ''' <summary>
    ''' To Serialize an object via SerializeBin()
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeBin(ByVal ParamObject As Object, ByRef ByteArray As Byte()) As Boolean

        ' BinaryFormatter writes the whole object graph, so the object and everything it
        ' references must be serializable; otherwise Serialize throws and False is returned.
        Try

            Dim formatter As IFormatter = New BinaryFormatter()
            If formatter Is Nothing Then
                Return False
            End If


            Dim stream As New MemoryStream()
            If stream Is Nothing Then Return False

            formatter.Serialize(stream, ParamObject)
            ' ToArray copies out the bytes written so far, so the array stays valid after the
            ' stream is closed below.
            ByteArray = (stream.ToArray())

            stream.Close()
            stream.Dispose()

        Catch ex As Exception
            ' The caller sees only False; the details go only to the console.
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    Public Shared Function SerializeBin(ByVal ParamObject As Object, ByVal sFile As String) As Boolean

        Try

            Dim formatter As IFormatter = New BinaryFormatter()
            If formatter Is Nothing Then
                Return False
            End If


            ' FileMode.Create creates the file or truncates an existing one, and FileShare.None
            ' keeps other opens out while it is being written. If Serialize fails partway, the
            ' file can be left partly written.
            Using stream As Stream = New FileStream(sFile, FileMode.Create, FileAccess.Write, FileShare.None)
                If stream Is Nothing Then Return False

                formatter.Serialize(stream, ParamObject)
            End Using

        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' To Deserialize an object via SerializeBin()
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeSerializeBin(Of T)(ByRef ParamObject As T, ByVal ParamByteArray As Byte()) As Boolean
        ' Reads bytes made by SerializeBin. If the stored object can't be cast to T, the cast
        ' throws and False is returned with ParamObject left unchanged; a Nothing array makes the
        ' MemoryStream constructor throw, which also gives False.
        Try
            Dim formatter As IFormatter = New BinaryFormatter()
            If formatter Is Nothing Then
                Return False
            End If

            Dim stream As New MemoryStream(ParamByteArray)
            If stream Is Nothing Then
                Return False
            End If
            ParamObject = CType(formatter.Deserialize(stream), T)

            stream.Close()
            stream.Dispose()
        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    Public Shared Function DeSerializeBin(Of T)(ByRef ParamObject As T, ByVal sParamFile As String) As Boolean
        ' Checked before the Try so that a missing file gets its own message; a file that
        ' disappears after this check is still caught below.
        If Not File.Exists(sParamFile) Then
            Console.WriteLine("*** Error *** SerializeHelper.DeSerializeBin() Failed: file [" & sParamFile & "] does not exist.")
            Return False
        End If

        Try
            Using ioInput As Stream = File.OpenRead(sParamFile)
                If ioInput Is Nothing Then Return False

                Dim formatter As IFormatter = New BinaryFormatter()
                If formatter Is Nothing Then Return False

                ParamObject = CType(formatter.Deserialize(ioInput), T)
            End Using

        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' The serializer is built from the object's run-time type, so a Nothing object throws at
    ''' GetType and gives False. XmlSerializer writes only public members and needs a public
    ''' parameterless constructor on the type.
    ''' </summary>
    Public Shared Function SerializeXml(ByVal ParamObject As Object, ByRef ParamByteArray As Byte()) As Boolean
        Try

            Dim formatter As New XmlSerializer(ParamObject.GetType())
            If formatter Is Nothing Then
                Return False
            End If

            Using stream As New MemoryStream()
                If stream Is Nothing Then
                    Return False
                End If
                formatter.Serialize(stream, ParamObject)
                ParamByteArray = (stream.ToArray())
            End Using
        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' To Deserialize an object via SerializeXml()
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeSerializeXml(Of T)(ByRef ParamObject As T, ByVal ParamByteArray As Byte()) As Boolean
        Try

            ' Uses GetType(T) instead of a run-time type, so bytes from SerializeXml read back
            ' when T is the same type that was serialized.
            Dim formatter As New XmlSerializer(GetType(T))
            If formatter Is Nothing Then
                Return False
            End If
            Using stream As MemoryStream = New MemoryStream(ParamByteArray)
                If stream Is Nothing Then
                    Return False
                End If
                ParamObject = CType(formatter.Deserialize(stream), T)
            End Using

        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The serializer comes from ParamType, not from the object. ParamObject is passed ByRef but
    ''' never reassigned. StreamWriter(path) overwrites an existing file and writes UTF-8.
    ''' </summary>
    Public Function SerializeXml(ByRef ParamObject As Object, ByVal ParamType As Type, ByVal sParamFile As String) As Boolean
        Try
            '2008/03/07        
            Dim formatter As New XmlSerializer(ParamType)
            If formatter Is Nothing Then
                Return False
            End If
            Using stream As New StreamWriter(sParamFile)
                If stream Is Nothing Then
                    Return False
                End If
                formatter.Serialize(stream, ParamObject)
            End Using

        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The result is returned as Object, so the caller casts it to ParamType; on any failure
    ''' ParamObject is not assigned.
    ''' </summary>
    Public Function DeSerializeXml(ByRef ParamObject As Object, ByVal ParamType As Type, ByVal sParamFile As String) As Boolean
        If Not File.Exists(sParamFile) Then
            Console.WriteLine("*** Error *** SerializeHelper.DeSerializeXml() Failed: file [" & sParamFile & "] does not exist.")
            Return False
        End If

        Try
            Dim formatter As New XmlSerializer(ParamType)
            If formatter Is Nothing Then
                Return False
            End If
            Using stream As StreamReader = New StreamReader(sParamFile)
                If stream Is Nothing Then
                    Return False
                End If
                '2008/03/07
                ParamObject = formatter.Deserialize(stream)
            End Using
        Catch ex As Exception
            Console.WriteLine("*** Error *** {0}", ex.ToString())
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Gets names of property value pairs from an object and puts
    ''' them in a list suitable for logging.
    ''' </summary>
    ''' <param name="obj">The object to extract properties from</param>
    ''' <param name="nameValueList">Name values of properties in a flat list</param>
    Public Shared Function ObjectToListOfNamesAndValues(obj As Object, ByRef nameValueList As List(Of KeyValuePair(Of String, String))) As Boolean
        ' Flattens public readable properties to (name, text) pairs without a parent prefix.
        ' Example: an object with Width = 5 and a Pos object holding X = 1 gives ("Width","5") and
        ' ("X","1"), so nested names can repeat. Properties whose type is neither a value type nor
        ' a class, such as interface-typed ones, are skipped.
        Dim t As Type = obj.[GetType]()
        Dim propertyNames As New List(Of KeyValuePair(Of String, String))
        For Each propInfo As System.Reflection.PropertyInfo In t.GetProperties()
            ' Indexed properties need index arguments for GetValue, so they are left out.
            If propInfo.GetIndexParameters().Length > 0 Then
                Continue For
            End If

            Dim pt As Type = propInfo.PropertyType
            ' String is a class, so it has to be matched here before the IsClass branch; otherwise
            ' it would be recursed into like any other object.
            If (pt.IsValueType OrElse pt.Name = "String") AndAlso propInfo.CanRead Then
                Dim propName As String = propInfo.Name
                ' Convert.ToString turns a Nothing string into an empty string, so a Nothing
                ' string property shows as "" and not "Nothing".
                Dim propValue As String = Convert.ToString(propInfo.GetValue(obj, Nothing))
                Dim kvp As New KeyValuePair(Of String, String)(propName, propValue)
                propertyNames.Add(kvp)
            ElseIf pt.IsClass Then
                Dim subList As List(Of System.Collections.Generic.KeyValuePair(Of String, String)) = Nothing
                Dim po = propInfo.GetValue(obj, Nothing)
                If po Is Nothing Then
                    propertyNames.Add(New KeyValuePair(Of String, String)(propInfo.Name, "Nothing"))
                Else
                    ObjectToListOfNamesAndValues(po, subList)
                    propertyNames.AddRange(subList)
                End If
            End If
        Next

        nameValueList = propertyNames
        Return True
    End Function

    Private Shared Function IsCollection(o As Object) As Boolean
        ' True for non-generic ICollection (arrays, ArrayList) and for any ICollection(Of T) such
        ' as List(Of T). String implements neither, so strings never take the collection branch.
        Return GetType(System.Collections.ICollection).IsAssignableFrom(o.[GetType]()) OrElse Array.Exists(o.[GetType]().GetInterfaces(), Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(System.Collections.Generic.ICollection(Of )))
    End Function

    ''' <summary>
    ''' Gets name/value pairs for all public properties of an object
    ''' </summary>
    ''' <param name="obj">Object to be serialized</param>
    ''' <param name="parentName">name of the parent object for use in creating child object names.</param>
    ''' <param name="nameValueList">List of property name/value pairs</param>
    ''' <returns>true if successful</returns>
    Public Shared Function ObjectToListOfNamesAndValues(obj As Object, parentName As String, ByRef nameValueList As List(Of KeyValuePair(Of String, String))) As Boolean
        ' Each name is prefixed with parentName and a dot, so parentName "M" and a Size property
        ' holding Width = 3 give ("M.Size.Width", "3"). Public fields are listed after properties.
        ' On an exception a message box is shown and False is returned; nameValueList then holds
        ' whatever pairs were collected before the failure.
        Try
            Dim t As Type = obj.[GetType]()

            nameValueList = New List(Of KeyValuePair(Of String, String))()

            If IsCollection(obj) Then
                ' The collection's own properties (Count and so on) are not listed because of the
                ' early return. Each element is flattened with the same parentName and no index,
                ' so two elements with X give "M.X" twice.
                For Each o As Object In DirectCast(obj, IEnumerable)
                    Dim nextObj As List(Of KeyValuePair(Of String, String)) = Nothing
                    ObjectToListOfNamesAndValues(o, parentName, nextObj)
                    nameValueList.AddRange(nextObj)
                Next
                Return True
            End If

            For Each propInfo As System.Reflection.PropertyInfo In t.GetProperties()

                Dim pt As Type = propInfo.PropertyType
                ' Type.IsPublic is False for nested types, even public ones, so properties whose
                ' type is nested or not public are skipped.
                If pt.IsPublic AndAlso propInfo.CanRead AndAlso propInfo.GetIndexParameters().Length = 0 Then
                    Dim propName As String = parentName & "." & propInfo.Name
                    If pt.IsValueType Then
                        ' Convert.ToString formats by the current culture, so 1.5 can come out as
                        ' "1,5".
                        Dim propValue As String = Convert.ToString(propInfo.GetValue(obj, Nothing))
                        Dim kvp As New KeyValuePair(Of String, String)(propName, propValue)
                        nameValueList.Add(kvp)
                    ElseIf pt.Name = "String" Then
                        ' CStr keeps a Nothing string as Nothing here, unlike Convert.ToString in
                        ' the two-argument overload, which gives "".
                        Dim propValue As String = CStr(propInfo.GetValue(obj, Nothing))
                        Dim kvp As New KeyValuePair(Of String, String)(propName, propValue)
                        nameValueList.Add(kvp)
                    ElseIf pt.IsClass Then
                        Dim po = propInfo.GetValue(obj, Nothing)
                        If po Is Nothing Then
                            Dim kvp As New KeyValuePair(Of String, String)(propName, "Nothing")
                            nameValueList.Add(kvp)
                        Else
                            Dim subList As List(Of System.Collections.Generic.KeyValuePair(Of String, String)) = Nothing
                            ' The property name becomes the new prefix; a collection-valued
                            ' property goes through the collection branch of the recursive call.
                            ObjectToListOfNamesAndValues(po, propName, subList)
                            nameValueList.AddRange(subList)
                        End If
                    End If
                End If
            Next

            For Each fieldInfo As System.Reflection.FieldInfo In t.GetFields()
                Dim ft As Type = fieldInfo.FieldType
                If ft.IsPublic Then
                    Dim fieldName As String = parentName & "." & fieldInfo.Name
                    If ft.IsValueType Then
                        Dim fieldValue As String = Convert.ToString(fieldInfo.GetValue(obj))
                        Dim kvp As New KeyValuePair(Of String, String)(fieldName, fieldValue)
                        nameValueList.Add(kvp)
                    ElseIf ft.Name = "String" Then
                        Dim fieldValue As String = CStr(fieldInfo.GetValue(obj))
                        Dim kvp As New KeyValuePair(Of String, String)(fieldName, fieldValue)
                        nameValueList.Add(kvp)
                    ElseIf ft.IsClass Then
                        Dim po = fieldInfo.GetValue(obj)
                        If po Is Nothing Then
                            Dim kvp As New KeyValuePair(Of String, String)(fieldName, "Nothing")
                            nameValueList.Add(kvp)
                        Else
                            ' Arrays held in fields are expanded element by element with an index,
                            ' so field Data holding {7, Nothing} under "M" gives "M.Data[0]" = "7"
                            ' and "M.Data[1]" = "Nothing". Array-valued properties go through
                            ' IsCollection instead and get no index.
                            If ft.IsArray Then
                                Dim array As System.Array = CType(po, System.Array)
                                Dim iecount As Integer = 0
                                For Each fieldValue As Object In array
                                    Dim fieldLabel As String = fieldName & "[" & iecount & "]"
                                    ' Each element's type is read from its value at run time, so
                                    ' an Object() array can mix value types and objects.
                                    Dim ft2 As Type = If(fieldValue Is Nothing, Nothing, fieldValue.GetType())
                                    If ft2 Is Nothing Then
                                        Dim kvp As New KeyValuePair(Of String, String)(fieldLabel, "Nothing")
                                        nameValueList.Add(kvp)
                                    ElseIf ft2.IsValueType Then
                                        Dim fieldString As String = fieldValue.ToString()
                                        Dim kvp As New KeyValuePair(Of String, String)(fieldLabel, fieldString)
                                        nameValueList.Add(kvp)
                                    Else
                                        Dim subList As List(Of System.Collections.Generic.KeyValuePair(Of String, String)) = Nothing
                                        ObjectToListOfNamesAndValues(fieldValue, fieldLabel, subList)
                                        nameValueList.AddRange(subList)
                                    End If
                                    iecount += 1
                                Next
                            Else
                                Dim subList As List(Of System.Collections.Generic.KeyValuePair(Of String, String)) = Nothing
                                ObjectToListOfNamesAndValues(po, fieldName, subList)
                                nameValueList.AddRange(subList)
                            End If ' array
                        End If
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            ' A message box is shown, so a failure here needs an interactive UI, unlike the
            ' serializers, which only write to the console.
            MsgBox("Failed to serialize measurement information." & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Convert a KeyValuePair List of Strings to a byte array.
    ''' </summary>
    ''' <param name="kvpList">list of key-value pairs</param>
    ''' <returns>List as array of bytes</returns>
    Private Shared Function KeyValuePairListToByteArray(kvpList As List(Of KeyValuePair(Of String, String))) As Byte()
        ' Layout: a 2-byte big-endian pair count, then for each pair a 2-byte key length, the
        ' UTF-8 key bytes, a 2-byte value length and the value bytes. Example: the single pair
        ' ("A","bc") gives 00 01 00 01 41 00 02 62 63. Lengths are UTF-8 byte counts, not
        ' character counts. A Nothing list returns Nothing.
        Dim returnBytes As Byte() = Nothing
        If kvpList IsNot Nothing Then
            Dim utf8 As New UTF8Encoding()
            Using ms As New MemoryStream
                Dim lengthBytes(1) As Byte
                ' Write number of key-value pairs as integer in first 2 bytes
                Dim count As Integer = kvpList.Count
                ' The mask keeps each value within 0-255, so CByte can't overflow. A count above
                ' 65535 keeps only its low 16 bits.
                lengthBytes(0) = CByte((count >> 8) And &HFF) 'big endian format
                lengthBytes(1) = CByte(count And &HFF)
                ms.Write(lengthBytes, 0, 2)
                For Each pair As KeyValuePair(Of String, String) In kvpList
                    ' Write length of key as 2 byte integer to support string up to 64K (see note below)
                    Dim keyLength As Integer = utf8.GetByteCount(pair.Key)
                    lengthBytes(0) = CByte((keyLength >> 8) And &HFF) 'big endian format
                    lengthBytes(1) = CByte(keyLength And &HFF)
                    ms.Write(lengthBytes, 0, 2)
                    ' Write key
                    Dim keyBytes As Byte() = utf8.GetBytes(pair.Key)
                    ms.Write(keyBytes, 0, keyBytes.Length)
                    ' Write length of value as 16 bit integer to support string up to 64K (see note below)
                    ' If strings greater 64K or more are needed different method must be used to determine string size. See MSDN for info on System.Runtime.Serialization 
                    Dim valueLength As Integer = utf8.GetByteCount(pair.Value)
                    lengthBytes(0) = CByte((valueLength >> 8) And &HFF) 'big endian format HiByte
                    lengthBytes(1) = CByte(valueLength And &HFF) ' LoByte
                    ms.Write(lengthBytes, 0, 2)
                    ' Write value
                    Dim valueBytes As Byte() = utf8.GetBytes(pair.Value)
                    ms.Write(valueBytes, 0, valueBytes.Length)
                Next
                returnBytes = ms.ToArray
            End Using
        End If
        Return returnBytes
    End Function

    ''' <summary>
    ''' Convert byte array to a key-value pair list
    ''' </summary>
    ''' <param name="byteArray">byte data</param>
    ''' <returns>a key-value list of strings</returns>
    Private Shared Function ByteArrayToKeyValuePairList(byteArray As Byte()) As List(Of KeyValuePair(Of String, String))
        ' Reads the layout written by KeyValuePairListToByteArray. A Nothing array gives an empty
        ' list, not Nothing.
        Dim returnList As New List(Of KeyValuePair(Of String, String))
        If byteArray IsNot Nothing Then
            Dim utf8 As New UTF8Encoding()
            Using ms As New MemoryStream(byteArray)
                Dim keyBytes() As Byte
                Dim valueBytes() As Byte
                ' Read number of key-value pairs in first 2 bytes
                Dim count As Integer = (ms.ReadByte() << 8)
                count += ms.ReadByte()
                For i As Integer = 0 To count - 1

                    ' Read key length and bytes
                    Dim keyLength As Integer = (ms.ReadByte() << 8)
                    keyLength += ms.ReadByte()
                    ' A length of 0 gives ReDim keyBytes(-1), an empty array, so an empty key
                    ' reads back as "".
                    ReDim keyBytes(keyLength - 1)
                    ' The number of bytes actually read isn't checked; if the data ends early, the
                    ' rest of the array stays zero.
                    ms.Read(keyBytes, 0, keyLength)
                    ' Read Value length and bytes
                    Dim valueLength As Integer = (ms.ReadByte() << 8)
                    valueLength += ms.ReadByte()
                    ReDim valueBytes(valueLength - 1)
                    ms.Read(valueBytes, 0, valueLength)
                    ' Convert to a key-value pair and add to the list
                    Dim kvp As New KeyValuePair(Of String, String)(utf8.GetString(keyBytes), utf8.GetString(valueBytes))
                    returnList.Add(kvp)
                Next
            End Using
        End If
        Return returnList
    End Function

End Class
