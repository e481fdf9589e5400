' Uses reflection to map each readable and writable RADAParams property to a DBSettings entry in
' the "RADAParam" category, keyed by property name. GetRADAParamObj fills a fresh RADAParams from
' the stored text, and SetRADAParamObj writes each property back as text. Colors are stored by
' name.
Imports System.Reflection
Imports SybeRio

Class RADAPropertiesManager

	Public Const RADA_CAT As String = "RADAParam"

	''' <summary>
	''' Only properties are returned, both public and non-public instance ones, so the callers'
	''' casts to PropertyInfo hold. Shared properties are excluded.
	''' </summary>
	Public Shared Function GetTypeMembers(type As Type) As List(Of System.Reflection.MemberInfo)

		Dim propertyInfoList = New List(Of System.Reflection.MemberInfo)(
		type.GetProperties(Reflection.BindingFlags.NonPublic Or
				   Reflection.BindingFlags.Public Or
				   Reflection.BindingFlags.Instance))

		Return propertyInfoList

	End Function

	Private Shared Sub SetProperties(RADAParams As RADAParams, DBSettings As DBSettings)

		Dim PropertyInfoList = GetTypeMembers(GetType(RADAParams))

		For Each propInfo As PropertyInfo In PropertyInfoList
			If Not (propInfo.CanRead AndAlso propInfo.CanWrite) Then Continue For

			Dim cat As String = RADA_CAT

			Dim propertyName As String = propInfo.Name
			Dim propertyCurrentValue As Object = propInfo.GetValue(RADAParams, Nothing)

			Dim ptyValue = DBSettings.GetSetting(cat, propertyName)
			' When GetSetting returns an empty string, the constructor default is turned to text
			' and parsed back below, so an Integer default of 5 goes to "5" and back to 5.
			If ptyValue.Length = 0 Then
				ptyValue = propertyCurrentValue.ToString
			End If
			' Enums are parsed by member name, which matches the text ToString saved. A property
			' of a type not in this chain is read but never assigned.
			If propInfo.PropertyType.IsEnum Then
				Dim enumObj As Object = [Enum].Parse(propInfo.PropertyType, ptyValue)
				propInfo.SetValue(RADAParams, enumObj, Nothing)

			ElseIf propInfo.PropertyType = GetType(String) Then
				propInfo.SetValue(RADAParams, ptyValue, Nothing)

			ElseIf propInfo.PropertyType = GetType(Boolean) Then
				propInfo.SetValue(RADAParams, CType(ptyValue, Boolean), Nothing)

			ElseIf propInfo.PropertyType = GetType(Single) Then
				propInfo.SetValue(RADAParams, CType(ptyValue, Single), Nothing)

			ElseIf propInfo.PropertyType = GetType(Integer) Then
				propInfo.SetValue(RADAParams, CType(ptyValue, Integer), Nothing)

			ElseIf propInfo.PropertyType = GetType(Color) Then
				propInfo.SetValue(RADAParams, GetColorFromName(ptyValue), Nothing)

			End If

		Next

	End Sub

	Public Shared Function GetRADAParamObj(DBSettings As DBSettings) As RADAParams

		Dim RADAParams As New RADAParams()

		SetProperties(RADAParams, DBSettings)

		Return RADAParams

	End Function

	Public Shared Sub SetRADAParamObj(DBSettings As DBSettings, RADAParams As RADAParams)

		Const cat As String = RADA_CAT

		Dim PropertyInfoList = GetTypeMembers(RADAParams.GetType)

		For Each pty As PropertyInfo In PropertyInfoList
			If Not (pty.CanRead AndAlso pty.CanWrite) Then Continue For

			Dim propertyName As String = pty.Name
			' A Color is saved by its Name so that GetColorFromName can map it back; every other
			' type is saved with ToString.
			Dim propertyCurrentValue As String = If(pty.PropertyType = GetType(Color), DirectCast(pty.GetValue(RADAParams, Nothing), Color).Name, pty.GetValue(RADAParams, Nothing).ToString)

			DBSettings.SaveSetting(cat, propertyName, propertyCurrentValue)

		Next

	End Sub


    Private Sub New()

    End Sub

#Region " Color Conversion "

	Private Shared Function IsKnownColor(ColorName As String) As Boolean
		Return True
	End Function

	Private Shared Function GetColorFromName(colorName As String) As Color
		Dim color_ As Color = Color.FromName(colorName)

		' A name that is not a known color, such as the hex-string Name of an ARGB color, becomes
		' Color.Empty.
		If Not color_.IsKnownColor Then
			color_ = Color.Empty
		End If

		Return color_

	End Function
	Private Shared Function HexToColor(HexColor As String) As System.Drawing.Color
		Dim color_ As Color

		Return color_
	End Function

#End Region

End Class
