Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Public Module ExtensionMethods

    <Extension()> _
    Public Function ToDescription(ByVal myEnum As [Enum]) As String
        ' A value with no single named member, such as combined flags or an undefined number,
        ' matches no field here, so its name is returned as it stands.
        Dim enumField As System.Reflection.FieldInfo = myEnum.GetType().GetField(myEnum.ToString())
        If enumField Is Nothing Then Return myEnum.ToString()
        Dim descAttribute As DescriptionAttribute = CType(Attribute.GetCustomAttribute(enumField, GetType(DescriptionAttribute)), DescriptionAttribute)
        Return If(descAttribute Is Nothing, myEnum.ToString(), descAttribute.Description)
    End Function

End Module
