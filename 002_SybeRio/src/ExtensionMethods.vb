Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Public Module ExtensionMethods

    <Extension()> _
    Public Function ToDescription(ByVal myEnum As [Enum]) As String
        ' A value with no single named member, such as combined flags or an undefined number,
        ' matches no field here, and GetCustomAttribute then has no member to inspect.
        Dim descAttribute As DescriptionAttribute = CType(Attribute.GetCustomAttribute(myEnum.GetType().GetField(myEnum.ToString()), GetType(DescriptionAttribute)), DescriptionAttribute)
        Return If(descAttribute Is Nothing, myEnum.ToString(), descAttribute.Description)
    End Function

End Module
