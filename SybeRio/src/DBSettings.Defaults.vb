Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Reflection

''' <summary>
''' Default values of settings objects: each property of an object is stored as text under its
''' name in the category Defaults, read back converted to the property's type.
''' </summary>
Partial Public Class DBSettings

    Private Const DefaultsCategory As String = "Defaults"

    ''' <summary>
    ''' Reads the stored default named Setting as a value of Type, or Nothing when none is stored
    ''' or the type is not one kept as text (String, numbers, Boolean, enumerations).
    ''' </summary>
    Public Delegate Function GetDefaultHandler(ByVal Setting As String, ByVal Type As Type) As Object

    ''' <summary>
    ''' Stores Value as the default named Setting.
    ''' </summary>
    Public Delegate Sub SetDefaultHandler(ByVal Setting As String, ByVal Value As Object)

    Public ReadOnly Property GetDefaultDelegate As GetDefaultHandler
        Get
            Return AddressOf GetDefault
        End Get
    End Property

    Public ReadOnly Property SetDefaultDelegate As SetDefaultHandler
        Get
            Return AddressOf SetDefault
        End Get
    End Property

    ''' <summary>
    ''' The stored default named Setting, or the type's default (Nothing, 0, False) when none is stored.
    ''' </summary>
    Public Function GetDefault(Of T)(ByVal Setting As String) As T
        Dim value As Object = GetDefault(Setting, GetType(T))
        If value Is Nothing Then Return Nothing
        Return CType(value, T)
    End Function

    Private Function GetDefault(ByVal Setting As String, ByVal Type As Type) As Object
        Dim text As String = GetSetting(DefaultsCategory, Setting, Nothing)
        If text Is Nothing Then Return Nothing
        If Type.IsEnum Then Return [Enum].Parse(Type, text)
        If Type Is GetType(String) OrElse Type.IsPrimitive OrElse Type Is GetType(Decimal) Then
            Return Convert.ChangeType(text, Type, CultureInfo.InvariantCulture)
        End If
        Return Nothing
    End Function

    Private Sub SetDefault(ByVal Setting As String, ByVal Value As Object)
        SaveSetting(DefaultsCategory, Setting, Convert.ToString(Value, CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Sets each listed property of Target to its stored default read through GetValue; a property
    ''' without one keeps its value, which SetValue stores as its default.
    ''' </summary>
    Public Sub ProcessPropertiesFromResources(ByVal Target As Object, ByVal Members As List(Of MemberInfo), ByVal GetValue As GetDefaultHandler, ByVal SetValue As SetDefaultHandler)
        For Each member As PropertyInfo In Members.OfType(Of PropertyInfo)()
            If Not (member.CanRead AndAlso member.CanWrite) Then Continue For
            Dim value As Object = GetValue(member.Name, member.PropertyType)
            If value IsNot Nothing Then
                member.SetValue(Target, value, Nothing)
            ElseIf IsKeptAsText(member.PropertyType) Then
                SetValue(member.Name, member.GetValue(Target, Nothing))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores the value of each listed property of Source through SetValue as its default.
    ''' </summary>
    Public Sub ProcessPropertiesForResources(ByVal Source As Object, ByVal Members As List(Of MemberInfo), ByVal GetValue As GetDefaultHandler, ByVal SetValue As SetDefaultHandler)
        For Each member As PropertyInfo In Members.OfType(Of PropertyInfo)()
            If member.CanRead AndAlso IsKeptAsText(member.PropertyType) Then SetValue(member.Name, member.GetValue(Source, Nothing))
        Next
    End Sub

    Private Shared Function IsKeptAsText(ByVal Type As Type) As Boolean
        Return Type.IsEnum OrElse Type Is GetType(String) OrElse Type.IsPrimitive OrElse Type Is GetType(Decimal)
    End Function

End Class
