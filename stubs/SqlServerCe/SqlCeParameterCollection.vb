' Stand-in for System.Data.SqlServerCe.SqlCeParameterCollection (SQL Server Compact), written for this project:
' the parameters of a command, by position and by name.
Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly mItems As New List(Of SqlCeParameter)
        Private ReadOnly mSyncRoot As New Object

        Friend Sub New()
        End Sub

        Public Overloads Function Add(ByVal value As SqlCeParameter) As SqlCeParameter
            mItems.Add(value)
            Return value
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType) As SqlCeParameter
            Return Add(New SqlCeParameter(parameterName, type))
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType, ByVal size As Integer, ByVal sourceColumn As String) As SqlCeParameter
            Dim parameter As New SqlCeParameter(parameterName, type)
            parameter.Size = size
            parameter.SourceColumn = sourceColumn
            Return Add(parameter)
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
            Dim parameter As New SqlCeParameter()
            parameter.ParameterName = parameterName
            parameter.Value = value
            If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
                parameter.DbType = TypeDbType(value.GetType())
            End If
            Return Add(parameter)
        End Function

        Private Shared Function TypeDbType(ByVal type As Type) As DbType
            Select Case Type.GetTypeCode(type)
                Case TypeCode.Int32
                    Return DbType.Int32
                Case TypeCode.Int16
                    Return DbType.Int16
                Case TypeCode.Int64
                    Return DbType.Int64
                Case TypeCode.Byte
                    Return DbType.Byte
                Case TypeCode.Boolean
                    Return DbType.Boolean
                Case TypeCode.Single
                    Return DbType.Single
                Case TypeCode.Double
                    Return DbType.Double
                Case TypeCode.Decimal
                    Return DbType.Decimal
                Case TypeCode.DateTime
                    Return DbType.DateTime
            End Select
            If type Is GetType(Guid) Then
                Return DbType.Guid
            End If
            If type Is GetType(Byte()) Then
                Return DbType.Binary
            End If
            Return DbType.String
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As SqlCeParameter
            Get
                Return mItems(index)
            End Get
            Set(ByVal value As SqlCeParameter)
                mItems(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(ByVal parameterName As String) As SqlCeParameter
            Get
                Dim index As Integer = IndexOf(parameterName)
                If index < 0 Then
                    Throw New IndexOutOfRangeException("A parameter named '" & parameterName & "' is not in the collection.")
                End If
                Return mItems(index)
            End Get
            Set(ByVal value As SqlCeParameter)
                Dim index As Integer = IndexOf(parameterName)
                If index < 0 Then
                    Throw New IndexOutOfRangeException("A parameter named '" & parameterName & "' is not in the collection.")
                End If
                mItems(index) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return mSyncRoot
            End Get
        End Property

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            mItems.Add(CType(value, SqlCeParameter))
            Return mItems.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each value As Object In values
                Add(value)
            Next
        End Sub

        Public Overrides Sub Clear()
            mItems.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(mItems, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return mItems.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return mItems(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return Item(parameterName)
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return mItems.IndexOf(TryCast(value, SqlCeParameter))
        End Function

        ''' <summary>Names match without regard to case or a leading @.</summary>
        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Dim wanted As String = If(parameterName, "").TrimStart("@"c)
            For i As Integer = 0 To mItems.Count - 1
                If String.Equals(mItems(i).ParameterName.TrimStart("@"c), wanted, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            mItems.Insert(index, CType(value, SqlCeParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            mItems.Remove(CType(value, SqlCeParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            mItems.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            mItems.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            mItems(index) = CType(value, SqlCeParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            mItems(IndexOf(parameterName)) = CType(value, SqlCeParameter)
        End Sub
    End Class
End Namespace
