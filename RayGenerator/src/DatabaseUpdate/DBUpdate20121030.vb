Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Last upgrade step; its name matches DBVERSION, which is written after it runs.
    ''' </summary>
    Friend Class DBUpdate20121030
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained the intensities of each view in X, Y and Z (SourceModelClass fills them from the images).
            DBUpdater.AddColumn(connection, "Measurement", "IntensityX", "REAL")
            DBUpdater.AddColumn(connection, "Measurement", "IntensityY", "REAL")
            DBUpdater.AddColumn(connection, "Measurement", "IntensityZ", "REAL")
        End Sub
    End Class
End Namespace
