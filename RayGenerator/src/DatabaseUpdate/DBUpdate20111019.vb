Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Third upgrade step; it runs after DBUpdate20110906 and before DBUpdate20111101.
    ''' </summary>
    Friend Class DBUpdate20111019
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained the chromaticity of each view's spectrum.
            DBUpdater.AddColumn(connection, "Measurement", "Cx", "REAL")
            DBUpdater.AddColumn(connection, "Measurement", "Cy", "REAL")
            DBUpdater.AddColumn(connection, "Measurement", "CCT", "REAL")
        End Sub
    End Class
End Namespace
