Imports System.Windows.Forms

Partial Public Class AppParametersClass

    ''' <summary>
    ''' Holds the assembly's directory path joined to its assembly name, and SetHelpFile takes the
    ''' directory from it.
    ''' </summary>
    Private Shared AppName As String = ""
    Private Shared FullName As String = ""
    Private Shared Major As String = ""
    Private Shared Minor As String = ""
    Private Shared Revision As String = ""
    Private Shared Build As String = ""

    Public Shared sub SetHelpFile( HelpFileName As String )
        ' ApplicationInfo must be set before this, because the help path is built from the
        ' directory of AppName.
        Dim helpFileStr as String = System.IO.Path.GetDirectoryName( AppName ) & "\" & HelpFileName
        HelpDescriptionString = helpFileStr
    End sub

    Public Shared WriteOnly Property AppSTYSetting() As SybeRio.STYSettings
        Set(ByVal value As SybeRio.STYSettings)
            CurrentSTYSetting = value
            ' The lambda range is read from the setting just stored, so each new setting replaces
            ' the whole range at once.
            MinLambdaValue = CurrentSTYSetting.MinLam
            MaxLambdaValue = CurrentSTYSetting.MaxLam
            ' The check limits start equal to the range taken from the new setting.
            CheckMinLambdaValue = MinLambdaValue
            CheckMaxLambdaValue = MaxLambdaValue
        End Set
    End Property

    ''' <summary>
    ''' This only stores the setting; unlike AppSTYSetting, it changes no lambda range or check
    ''' limits.
    ''' </summary>
    Public Shared WriteOnly Property SecondSTYSetting() As SybeRio.STYSettings
        Set(ByVal value As SybeRio.STYSettings)
            SecondPlaceSTYSetting = value
        End Set
    End Property


    Public Shared WriteOnly Property ApplicationInfo() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Set(ByVal value As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
            AppName = value.DirectoryPath & "\" & value.AssemblyName
            ' The revision and build are joined into the display name. For example, ProductName
            ' "X" with Revision 5 and Build 12 gives "X (Rev5) (Build:12)".
            FullName = value.ProductName & " (Rev" & value.Version.Revision & ") (Build:" & value.Version.Build & ")"
            ' Each version part is also kept on its own, as a string, for separate use.
            Major = CStr(value.Version.Major)
            Minor = CStr(value.Version.Minor)
            Revision = CStr(value.Version.Revision)
            Build = CStr(value.Version.Build)
        End Set
    End Property

End Class
