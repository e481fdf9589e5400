''' <summary>
''' The application settings AppParametersClass keeps: the help file and the wavelength range of
''' the licence settings, with the range the measurements are checked against.
''' </summary>
Partial Public Class AppParametersClass

    Private Shared HelpDescriptionString As String = ""
    Private Shared CurrentSTYSetting As SybeRio.STYSettings
    Private Shared SecondPlaceSTYSetting As SybeRio.STYSettings
    Private Shared MinLambdaValue As Single
    Private Shared MaxLambdaValue As Single
    Private Shared CheckMinLambdaValue As Single
    Private Shared CheckMaxLambdaValue As Single

End Class
