Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Reflection
Imports System.Text

''' <summary>
''' Manage serialization/deserialization of objects
''' </summary>
''' <remarks></remarks>
Public Class SerializeHelper
    'Sérialisation binaire
    ''' <summary>
    ''' use the Binary Formatter to serialize an object to a ByteArray
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeBin(ByVal ParamObject As Object, ByRef ByteArray() As Byte) As Boolean
        Try
            Dim p_BinaryFormatter = New BinaryFormatter
            Using p_MemoryStream As MemoryStream = New MemoryStream()
                p_BinaryFormatter.Serialize(p_MemoryStream, ParamObject)
                ByteArray = p_MemoryStream.ToArray
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Use the binary formatter to serialize an object to a File
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="sFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeBin(ByVal ParamObject As Object, ByVal sFile As String) As Boolean
        Try
            Dim p_BinaryFormatter = New BinaryFormatter()
            Using p_FileStream As FileStream = New FileStream(sFile, FileMode.Create)
                p_BinaryFormatter.Serialize(p_FileStream, ParamObject)
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Use the binary formatter to deserialize an object from a YteArray
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeSerializeBin(Of T)(ByRef ParamObject As T, ByVal ParamByteArray() As Byte) As Boolean
        Try
            Dim p_BinaryFormatter = New BinaryFormatter
            Using p_Memorystream As MemoryStream = New MemoryStream(ParamByteArray)
                ParamObject = CType(p_BinaryFormatter.Deserialize(p_Memorystream), T)
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' use the binary formatter to deserialize an object from a file
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="ParamObject"></param>
    ''' <param name="sParamFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeSerializeBin(Of T)(ByRef ParamObject As T, ByVal sParamFile As String) As Boolean
        Try
            Dim p_BinaryFormatter = New BinaryFormatter
            Using p_FileStream As FileStream = New FileStream(sParamFile, FileMode.Open)
                ParamObject = CType(p_BinaryFormatter.Deserialize(p_FileStream), T)
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Sérialisation XML
    ''' <summary>
    ''' use the xmlSerializer to serialize an object into a bytearray
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeXml(ByVal ParamObject As Object, ByRef ParamByteArray() As Byte) As Boolean
        Try
            Dim p_XmlSerial = New XmlSerializer(ParamObject.GetType())
            Using p_Memorystream As MemoryStream = New MemoryStream
                p_XmlSerial.Serialize(p_Memorystream, ParamObject)
                ParamByteArray = p_Memorystream.ToArray
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Use an XMlserializer to deserialize an object
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamByteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeSerializeXml(Of T)(ByRef ParamObject As T, ByVal ParamByteArray() As Byte) As Boolean
        Try
            Dim p_XmlSerial = New XmlSerializer(GetType(T))
            Using p_Memorystream As MemoryStream = New MemoryStream(ParamByteArray)
                ParamObject = CType(p_XmlSerial.Deserialize(p_Memorystream), T)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Serialize an object to an xml file
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamType"></param>
    ''' <param name="sParamFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SerializeXml(ByRef ParamObject As Object, ByVal ParamType As Type, ByVal sParamFile As String) As Boolean
        Try
            Dim p_XmlSerial = New XmlSerializer(ParamType)
            Using p_FileStream As FileStream = New FileStream(sParamFile, FileMode.Create)
                p_XmlSerial.Serialize(p_FileStream, ParamObject)
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' deserialize a Xml file to an object
    ''' </summary>
    ''' <param name="ParamObject"></param>
    ''' <param name="ParamType"></param>
    ''' <param name="sParamFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeSerializeXml(ByRef ParamObject As Object, ByVal ParamType As Type, ByVal sParamFile As String) As Boolean
        Try
            Dim p_XmlSerial = New XmlSerializer(ParamType)
            Using p_FileStream As FileStream = New FileStream(sParamFile, FileMode.Open)
                ParamObject = p_XmlSerial.Deserialize(p_FileStream)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Check if an filed is a collection
    ''' </summary>
    ''' <param name="o"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function IsCollection(ByVal o As Object) As Boolean
        If TypeOf o Is System.Collections.IDictionary Or _
         TypeOf o Is System.Collections.IList Or _
         TypeOf o Is System.Array Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Recusivly serialize a gobal object into a object of keyvaluepair string name string value
    ''' 
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="objName"></param>
    ''' <param name="nameValueList"></param>
    ''' <returns></returns>
    ''' <remarks>return false if one property can't be mapped inside the list
    ''' Use for the log when user modify a value. (Algo only)</remarks>
    Public Shared Function ObjectToListOfNamesAndValues(ByVal obj As Object, ByVal objName As String, ByRef nameValueList As List(Of KeyValuePair(Of String, String))) As Boolean
        Return internalObjectToListOfNamesAndValues(obj, objName, nameValueList, True)
    End Function

    ''' <summary>
    ''' Serialise l'objet donné en paramètres dans la liste qui est aussi donnée en paramètres
    ''' </summary>
    ''' <param name="obj">L'objet à sérialiser</param>
    ''' <param name="objName">Le nom à donner à l'objet</param>
    ''' <param name="nameValueList">La liste dans laquelle on insère l'objet sérialisé</param>
    ''' <param name="skipNonPublic">Indique si les propriétés non publiques doivent être ignorées durant la sérialisation</param>
    ''' <returns>Retourne True si la sérialisation est un succès, False sinon</returns>
    ''' <remarks></remarks>
    Private Shared Function internalObjectToListOfNamesAndValues(ByVal obj As Object, ByVal objName As String, ByRef nameValueList As List(Of KeyValuePair(Of String, String)), ByVal skipNonPublic As Boolean) As Boolean

        If obj Is Nothing Then
            Dim kvp As KeyValuePair(Of String, String)
            kvp = New KeyValuePair(Of String, String)(objName, "Nothing")
            nameValueList.Add(kvp)
            Return True
        Else
            Dim type As Type = obj.GetType()
            If (type.IsEnum = True) Then
                Dim kvp As KeyValuePair(Of String, String)
                kvp = New KeyValuePair(Of String, String)(objName, obj.ToString())

                nameValueList.Add(kvp)
                Return True
            Else
                Select Case type.FullName
                    Case "System.Double", "System.UInt16", "System.Int16", "System.Int32", "System.UInt32", "System.String", "System.Boolean", "System.Drawing.Color", "System.Int64", "System.UInt64", "System.Decimal", "System.Single", "System.Byte", "System.SByte", "System.Char", "System.DateTime"
                        Dim kvp As KeyValuePair(Of String, String)
                        kvp = New KeyValuePair(Of String, String)(objName, obj.ToString())
                        nameValueList.Add(kvp)
                        Return True

                    Case Else
                        If (IsCollection(obj) = True) Then
                            '------------------------------------------------------------------
                            ' Déclarations des variables
                            '------------------------------------------------------------------
                            Dim i As Integer = 0

                            If TypeOf obj Is IList AndAlso Not TypeOf obj Is Array Then
                                Dim list As IList = TryCast(obj, IList)

                                If list Is Nothing OrElse list.Count = 0 Then
                                    Dim kvp As KeyValuePair(Of String, String)
                                    kvp = New KeyValuePair(Of String, String)(objName, "Empty list")
                                    nameValueList.Add(kvp)
                                    Return True
                                End If

                                For Each element As Object In list
                                    Dim key As String = objName & "[" & String.Format("{0}", i) & "]".ToString()

                                    If internalObjectToListOfNamesAndValues(element, key, nameValueList, True) = False Then
                                        Return False
                                    End If
                                    i += 1
                                Next

                            ElseIf TypeOf obj Is Array Then
                                Dim array As Array = TryCast(obj, Array)

                                If array Is Nothing OrElse array.Length = 0 Then
                                    Dim kvp As KeyValuePair(Of String, String)
                                    kvp = New KeyValuePair(Of String, String)(objName, "Empty array")
                                    nameValueList.Add(kvp)
                                    Return True
                                End If

                                For j = 0 To array.Length - 1 Step 1
                                    Dim key As String = objName & "[" & String.Format("{0}", j) & "]".ToString()

                                    If internalObjectToListOfNamesAndValues(array.GetValue(j), key, nameValueList, True) = False Then
                                        Return False
                                    End If
                                Next

                            ElseIf TypeOf obj Is System.Collections.IDictionary Then
                                Dim dictionary As System.Collections.IDictionary = TryCast(obj, System.Collections.IDictionary)

                                If dictionary.Count = 0 Then
                                    Dim kvp As KeyValuePair(Of String, String)
                                    kvp = New KeyValuePair(Of String, String)(objName, "Empty dictionary")
                                    nameValueList.Add(kvp)
                                    Return True
                                End If

                                For Each entry As System.Collections.DictionaryEntry In dictionary
                                    Dim key As String = objName & "[" & String.Format("{0}", entry.Key) & "]"

                                    If internalObjectToListOfNamesAndValues(entry.Value, key, nameValueList, True) = False Then
                                        Return False
                                    End If
                                Next
                            End If

                        Else
                            ' Traitement d'un type "entité", c'est-à-dire ni un type primitif ni une collection (comme une ArrayList)

                            For Each prop As PropertyInfo In type.GetProperties()
                                ' Cette boucle permet de d'analyser successivement chaque propriété appartenant au type primitif

                                If skipNonPublic = True Then
                                    If prop.CanRead = False OrElse prop.GetGetMethod(True) IsNot Nothing AndAlso prop.GetGetMethod(True).IsPublic = False Then
                                        Continue For
                                    ElseIf prop.CanWrite = False OrElse prop.GetSetMethod(True) IsNot Nothing AndAlso prop.GetSetMethod(True).IsPublic = False Then
                                        Continue For
                                    End If
                                End If

                                If prop.GetIndexParameters().Length > 0 Then
                                    Continue For
                                End If

                                Dim value As Object = prop.GetValue(obj, Nothing)
                                Dim key As String = objName & "." & prop.Name

                                ' Si la sérialisation de cette propriété echoue, on retourne False et on met à jour le message de log
                                If internalObjectToListOfNamesAndValues(value, key, nameValueList, skipNonPublic) = False Then
                                    Return False
                                End If
                            Next
                        End If
                End Select
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Convert a KeyValuePainList To an ByteArray
    ''' </summary>
    ''' <param name="kvpList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function KeyValuePairListToByteArray(ByVal kvpList As List(Of KeyValuePair(Of String, String))) As Byte()
        Dim data As Byte()
        Dim builder As New StringBuilder()

        For Each kvp In kvpList
            builder.Append(String.Format("{0}={1};", kvp.Key, kvp.Value))
        Next

        data = Encoding.UTF8.GetBytes(builder.ToString())
        Return data
    End Function

    ''' <summary>
    ''' Convert a byteArray to an KeyvalueList
    ''' </summary>
    ''' <param name="byteArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ByteArrayToKeyValuePairList(ByVal byteArray() As Byte) As List(Of KeyValuePair(Of String, String))
        ' Convert the object back into a string. 
        Dim s As String = Encoding.UTF8.GetString(byteArray)

        ' If there is a trailing semicolon, strip it off. 
        If (Not String.IsNullOrEmpty(s) AndAlso s.EndsWith(";")) Then
            s = s.Substring(0, s.Length - 1)
        End If

        Dim nameValuePairList As New List(Of KeyValuePair(Of String, String))

        If Not String.IsNullOrEmpty(s) Then
            For Each item As String In s.Split(";"c)
                Dim i As Integer = item.IndexOf("="c)

                If (i <> -1) Then
                    Dim kvp As New KeyValuePair(Of String, String)(item.Substring(0, i), item.Substring(i + 1))
                    nameValuePairList.Add(kvp)
                End If
            Next
        End If

        Return nameValuePairList
    End Function
End Class
