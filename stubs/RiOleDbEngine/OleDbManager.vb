' Stand-in for RiOleDbEngine, the database service that converts old Access (Jet) databases, written
' for this project. SybeRio reaches the service through .NET remoting; the Jet engine it drives does
' not exist on this machine, so each conversion refuses with NotSupportedException.

Namespace RiOleDbEngine

    ''' <summary>
    ''' The kinds of old Access database the service can update.
    ''' </summary>
    Public Enum OleDbType
        Measurement
        Calibration
        Points
        UserDefinitions
        UserMaintenance
    End Enum

    Public Class OleDbManager
        Inherits MarshalByRefObject

        Private Shared Function NoJet(ByVal sourcePath As String) As NotSupportedException
            Return New NotSupportedException("The Access (Jet) database " & sourcePath & " cannot be converted: there is no Jet engine on this machine.")
        End Function

        Public Sub ConvertOleDatabase(ByVal sourcePath As String, ByVal destPath As String, ByVal sourceSecurity As String, ByVal destSecurity As String)
            Throw NoJet(sourcePath)
        End Sub

        Public Sub UpdateOleDatabase(ByVal databaseType As OleDbType, ByVal sourcePath As String, ByVal destPath As String, ByVal additionalDestPath() As String)
            Throw NoJet(sourcePath)
        End Sub

        Public Sub ConvertCEDatabasetoOLE(ByVal sourcePath As String, ByVal templatePath As String, ByVal sourceSecurity As String, ByVal destSecurity As String, ByVal destPath As String, ByVal version As String)
            Throw NoJet(destPath)
        End Sub
    End Class

End Namespace
