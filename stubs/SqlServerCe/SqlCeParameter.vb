' Stand-in for System.Data.SqlServerCe.SqlCeParameter (SQL Server Compact), written for this project: a command
' parameter; the command hands its value on to SQLite.
Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeParameter
        Inherits DbParameter

        ''' <summary>
        ''' Assigning Value never changes this field, so SqlDbType and DbType stay NVarChar and
        ''' String whatever the value is. The library class infers the type from Value until one is
        ''' set explicitly.
        ''' </summary>
        Private mSqlDbType As SqlDbType = SqlDbType.NVarChar
        Private mDirection As ParameterDirection = ParameterDirection.Input
        Private mIsNullable As Boolean
        Private mParameterName As String = ""
        Private mSize As Integer
        Private mPrecision As Byte
        Private mScale As Byte
        Private mSourceColumn As String = ""
        Private mSourceColumnNullMapping As Boolean
        Private mSourceVersion As DataRowVersion = DataRowVersion.Current
        Private mValue As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As SqlDbType)
            mParameterName = parameterName
            mSqlDbType = dbType
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As SqlDbType, ByVal size As Integer, ByVal direction As ParameterDirection, _
                       ByVal isNullable As Boolean, ByVal precision As Byte, ByVal scale As Byte, ByVal sourceColumn As String, _
                       ByVal sourceVersion As DataRowVersion, ByVal value As Object)
            mParameterName = parameterName
            mSqlDbType = dbType
            mSize = size
            mDirection = direction
            mIsNullable = isNullable
            mPrecision = precision
            mScale = scale
            mSourceColumn = sourceColumn
            mSourceVersion = sourceVersion
            mValue = value
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As SqlDbType, ByVal size As Integer, ByVal direction As ParameterDirection, _
                       ByVal precision As Byte, ByVal scale As Byte, ByVal sourceColumn As String, ByVal sourceVersion As DataRowVersion, _
                       ByVal sourceColumnNullMapping As Boolean, ByVal value As Object)
            Me.New(parameterName, dbType, size, direction, False, precision, scale, sourceColumn, sourceVersion, value)
            mSourceColumnNullMapping = sourceColumnNullMapping
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As SqlDbType, ByVal size As Integer, ByVal direction As ParameterDirection, _
                       ByVal precision As Byte, ByVal scale As Byte, ByVal sourceColumn As String, ByVal sourceVersion As DataRowVersion, _
                       ByVal sourceColumnNullMapping As Boolean, ByVal value As Object, ByVal xmlSchemaCollectionDatabase As String, _
                       ByVal xmlSchemaCollectionOwningSchema As String, ByVal xmlSchemaCollectionName As String)
            Me.New(parameterName, dbType, size, direction, False, precision, scale, sourceColumn, sourceVersion, value)
            mSourceColumnNullMapping = sourceColumnNullMapping
        End Sub

        Public Property SqlDbType() As SqlDbType
            Get
                Return mSqlDbType
            End Get
            Set(ByVal value As SqlDbType)
                mSqlDbType = value
            End Set
        End Property

        Public Overrides Property DbType() As DbType
            Get
                Select Case mSqlDbType
                    Case SqlDbType.Int
                        Return DbType.Int32
                    Case SqlDbType.SmallInt
                        Return DbType.Int16
                    Case SqlDbType.BigInt
                        Return DbType.Int64
                    Case SqlDbType.TinyInt
                        Return DbType.Byte
                    Case SqlDbType.Bit
                        Return DbType.Boolean
                    Case SqlDbType.Real
                        Return DbType.Single
                    Case SqlDbType.Float
                        Return DbType.Double
                    ' Money gives Decimal here, and setting Currency below also ends as Decimal.
                    ' The library pairs Money with DbType.Currency.
                    Case SqlDbType.Money, SqlDbType.Decimal
                        Return DbType.Decimal
                    Case SqlDbType.DateTime
                        Return DbType.DateTime
                    Case SqlDbType.UniqueIdentifier
                        Return DbType.Guid
                    Case SqlDbType.Image, SqlDbType.VarBinary, SqlDbType.Binary, SqlDbType.Timestamp
                        Return DbType.Binary
                    Case Else
                        Return DbType.String
                End Select
            End Get
            Set(ByVal value As DbType)
                Select Case value
                    Case DbType.Int32
                        mSqlDbType = SqlDbType.Int
                    Case DbType.Int16
                        mSqlDbType = SqlDbType.SmallInt
                    Case DbType.Int64
                        mSqlDbType = SqlDbType.BigInt
                    Case DbType.Byte
                        mSqlDbType = SqlDbType.TinyInt
                    Case DbType.Boolean
                        mSqlDbType = SqlDbType.Bit
                    Case DbType.Single
                        mSqlDbType = SqlDbType.Real
                    Case DbType.Double
                        mSqlDbType = SqlDbType.Float
                    Case DbType.Decimal, DbType.Currency
                        mSqlDbType = SqlDbType.Decimal
                    Case DbType.DateTime, DbType.Date
                        mSqlDbType = SqlDbType.DateTime
                    Case DbType.Guid
                        mSqlDbType = SqlDbType.UniqueIdentifier
                    Case DbType.Binary
                        mSqlDbType = SqlDbType.Image
                    Case Else
                        ' Any DbType not listed becomes NVarChar without complaint. The library
                        ' maps some of these to other types, StringFixedLength to NChar for one.
                        mSqlDbType = SqlDbType.NVarChar
                End Select
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            ' This always goes back to NVarChar. The library's ResetDbType instead lets the type
            ' be inferred from Value again.
            mSqlDbType = SqlDbType.NVarChar
        End Sub

        Public Overrides Property Direction() As ParameterDirection
            Get
                Return mDirection
            End Get
            Set(ByVal value As ParameterDirection)
                mDirection = value
            End Set
        End Property

        Public Overrides Property IsNullable() As Boolean
            Get
                Return mIsNullable
            End Get
            Set(ByVal value As Boolean)
                mIsNullable = value
            End Set
        End Property

        Public Overrides Property ParameterName() As String
            Get
                Return mParameterName
            End Get
            Set(ByVal value As String)
                mParameterName = If(value, "")
            End Set
        End Property

        Public Overrides Property Size() As Integer
            Get
                Return mSize
            End Get
            Set(ByVal value As Integer)
                mSize = value
            End Set
        End Property

        Public Overrides Property Precision() As Byte
            Get
                Return mPrecision
            End Get
            Set(ByVal value As Byte)
                mPrecision = value
            End Set
        End Property

        Public Overrides Property Scale() As Byte
            Get
                Return mScale
            End Get
            Set(ByVal value As Byte)
                mScale = value
            End Set
        End Property

        Public Overrides Property SourceColumn() As String
            Get
                Return mSourceColumn
            End Get
            Set(ByVal value As String)
                mSourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping() As Boolean
            Get
                Return mSourceColumnNullMapping
            End Get
            Set(ByVal value As Boolean)
                mSourceColumnNullMapping = value
            End Set
        End Property

        Public Overrides Property SourceVersion() As DataRowVersion
            Get
                Return mSourceVersion
            End Get
            Set(ByVal value As DataRowVersion)
                mSourceVersion = value
            End Set
        End Property

        Public Overrides Property Value() As Object
            Get
                Return mValue
            End Get
            Set(ByVal value As Object)
                mValue = value
            End Set
        End Property

        ''' <summary>The name SQLite binds: SQL Server Compact also takes a name given without its @.</summary>
        Friend ReadOnly Property BindName() As String
            Get
                If mParameterName.Length = 0 OrElse mParameterName.StartsWith("@") OrElse mParameterName.StartsWith(":") OrElse mParameterName.StartsWith("$") Then
                    Return mParameterName
                End If
                Return "@" & mParameterName
            End Get
        End Property

        ''' <summary>The value as SQLite stores it for this parameter's type: a uniqueidentifier given as text is
        ''' stored as the GUID it names, so it reads back as a Guid.</summary>
        Friend ReadOnly Property BindValue() As Object
            Get
                If mValue Is Nothing Then
                    Return DBNull.Value
                End If
                If mSqlDbType = SqlDbType.UniqueIdentifier AndAlso TypeOf mValue Is String Then
                    Return New Guid(CStr(mValue))
                End If
                Return mValue
            End Get
        End Property
    End Class
End Namespace
