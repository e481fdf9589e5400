' Turns an enum type into a list of EnumItem name/value pairs and binds it to a ComboBox or a grid
' combo column. The list shows Name and stores Value.
Imports System.Windows.Forms

Public Class EnumBinder
    Public Shared Sub BindComboBox(ByVal combo As DataGridViewComboBoxColumn, ByVal enumType As Type)
        combo.DataSource = CreateDataSource(enumType)
        combo.DisplayMember = "Name"
        combo.ValueMember = "Value"
    End Sub

    Public Shared Sub BindComboBox(ByVal combo As ComboBox, ByVal enumType As Type)
        combo.DataSource = CreateDataSource(enumType)
        combo.DisplayMember = "Name"
        combo.ValueMember = "Value"
    End Sub

    Public Shared Function CreateDataSource(ByVal enumType As Type) As List(Of EnumItem)
        Dim i As Integer
        Dim list As New List(Of EnumItem)()

        ' The cast to Integer() needs an enum whose underlying type is Integer. GetValues and
        ' GetNames return entries in the same order, so index i pairs each name with its value.
        Dim values() As Integer = CType(System.[Enum].GetValues(enumType), Integer())
        Dim names() As String = System.[Enum].GetNames(enumType)
        For i = 0 To values.Length - 1
            list.Add(New EnumItem(names(i), values(i)))
        Next i
        Return list
    End Function

End Class
