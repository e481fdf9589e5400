''' <summary>
''' Name/value pair used as a bound list item. ToString returns Name, so list controls show the
''' name.
''' </summary>
Public Class EnumItem
    Private mName As String
    Private mValue As Integer

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal Value As Integer)
            mValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the same stored value as a Short.
    ''' </summary>
    Public Property ValueShort() As Short
        Get
            ' CShort throws OverflowException outside -32768 to 32767, e.g. for a value of 40000.
            Return CShort(mValue)
        End Get
        Set(ByVal Value As Short)
            mValue = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function

    Public Sub New(ByVal Name As String, ByVal Value As Integer)
        mName = Name
        mValue = Value
    End Sub

End Class
