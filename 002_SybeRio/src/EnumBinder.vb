''' <summary>
''' Turns an enum type into a list of name/value pairs and binds it to a WinForms ComboBox or a
''' DataGridView combo column, so users see enum names while the bound value is the integer. Both
''' BindComboBox overloads get their list from CreateDataSource, assign it as DataSource, then name
''' the members used for display and value.
''' </summary>
Public Class EnumBinder
    Public Shared Sub BindComboBox(combo As DataGridViewComboBoxColumn, enumType As Type)
        Dim lst As System.Collections.Generic.List(Of EnumItem) = CreateDataSource(enumType)
        combo.DataSource = lst
        ' Cell values are typed as Int32 to match EnumItem.Value.
        combo.ValueType = GetType(Int32)
        combo.DisplayMember = "Name"
        combo.ValueMember = "value"
    End Sub
    Public Shared Sub BindComboBox(combo As ComboBox, enumType As Type)
        Dim lst As System.Collections.Generic.List(Of EnumItem) = CreateDataSource(enumType)
        combo.DataSource = lst
        combo.ValueMember = "Value"
        combo.DisplayMember = "Name"
    End Sub
    Public Shared Function CreateDataSource(enumType As Type) As System.Collections.Generic.List(Of EnumItem)
        Dim names() As String = System.Enum.GetNames(enumType)
        Dim values As System.Array = System.Enum.GetValues(enumType)

        Dim lst As New System.Collections.Generic.List(Of EnumItem)()
        For i As Integer = 0 To names.Length - 1
            ' GetNames and GetValues return entries in the same order, sorted by value, so index i
            ' pairs each name with its own value. An enum value that does not fit in Int32 makes
            ' CType throw.
            lst.Add(New EnumItem(names(i), CType(values.GetValue(i), Int32)))
        Next
        Return lst
    End Function
End Class

Public Class EnumItem
    Private mName As String
    Private mValue As Int32

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property
    Public Property Value() As Int32
        Get
            Return mValue
        End Get
        Set(value As Int32)
            mValue = value
        End Set
    End Property
    Public Property ValueShort() As Int16
        Get
            ' CShort throws OverflowException when the stored value lies outside the Int16 range,
            ' for example 40000.
            Return CShort(mValue)
        End Get
        Set(value As Int16)
            mValue = CInt(value)
        End Set
    End Property
    ''' <summary> Return the text display of my store (name)</summary> 
    Public Overrides Function ToString() As String
        Return mName
    End Function
    Public Sub New(ByVal Name As String, ByVal Value As Int32)
        mName = Name
        mValue = Value
    End Sub
End Class
