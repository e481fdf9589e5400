' Adds three columns to Measurement as the first of seven steps that DBUpdater.Update runs, in
' order, whenever the stored version differs from DBVERSION.
Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    Friend Class DBUpdate20110831
        Implements IDatabaseUpdate

        ''' <summary>
        ''' This step also runs on databases that already have these columns.
        ''' </summary>
        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained the spectrum of each view.
            DBUpdater.AddColumn(connection, "Measurement", "Spectrum", "IMAGE")
            DBUpdater.AddColumn(connection, "Measurement", "WavelengthBeg", "FLOAT")
            DBUpdater.AddColumn(connection, "Measurement", "WavelengthEnd", "FLOAT")
        End Sub
    End Class
End Namespace
