Namespace Global.RiOleDbEngine

    ''' <summary>
    ''' Names and versions of the measurement database files: the current single-file format and
    ''' the Access databases it replaces.
    ''' </summary>
    Friend NotInheritable Class Sql4MeasurementDB

        ''' <summary>Extension of a measurement database in the current format.</summary>
        Friend Const PrimaryFileExtension As String = ".pmx"

        ''' <summary>Version of the current format, and of the Access databases before it.</summary>
        Friend Const CurrentVersion As Integer = 20060501
        Friend Const AccessVersion As Integer = 20000101

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The format version of a measurement database, told by its file's extension.
        ''' </summary>
        Friend Shared Function VersionFromFileName(ByVal FileName As String) As Integer
            If String.Equals(IO.Path.GetExtension(FileName), PrimaryFileExtension, StringComparison.OrdinalIgnoreCase) Then
                Return CurrentVersion
            End If
            Return AccessVersion
        End Function

    End Class

End Namespace
