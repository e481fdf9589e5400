Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Second upgrade step; it runs after DBUpdate20110831 on the same connection.
    ''' </summary>
    Friend Class DBUpdate20110906
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained whether the model includes spectra.
            DBUpdater.AddColumn(connection, "System", "SpectralMeasurementIncluded", "BIT")
        End Sub
    End Class
End Namespace
