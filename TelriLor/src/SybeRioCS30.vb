Namespace Global.SybeRioCS30

    ''' <summary>
    ''' The settings of the running application the engine's forms read.
    ''' </summary>
    Public NotInheritable Class CurrentSettings

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The application's help file.
        ''' </summary>
        Public Shared ReadOnly Property HelpFilePath As String
            Get
                Return Global.TelriLor.PMEngineCommon.HelpPath()
            End Get
        End Property

    End Class

End Namespace
