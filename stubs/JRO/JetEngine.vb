' Stand-in for the Jet and Replication Objects (JRO) COM library, written for this project. Its
' JetEngine compacts Access (Jet) databases; there is no Jet engine on this machine, so it refuses.

Namespace JRO

    Public Class JetEngine

        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Throw New NotSupportedException("Access (Jet) databases cannot be compacted: there is no Jet engine on this machine.")
        End Sub
    End Class

End Namespace
