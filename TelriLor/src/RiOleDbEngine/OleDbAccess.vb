Namespace Global.RiOleDbEngine

    ''' <summary>
    ''' An Access measurement database of an older version, converted by the database service
    ''' (RiOleDbEngine.OleDbManager).
    ''' </summary>
    Friend Class OleDbAccess

        Private ReadOnly mDatabase As String
        Private ReadOnly mVersion As Integer

        Friend Sub New(ByVal Database As String, ByVal Version As Integer)
            mDatabase = Database
            mVersion = Version
        End Sub

        ''' <summary>
        ''' Has the database service write the measurements of the Access database into
        ''' NewDatabase, a measurement database of the current single-file format.
        ''' </summary>
        Friend Sub ConvertToSingleFileSchema(ByVal NewDatabase As String)
            If mVersion >= Sql4MeasurementDB.CurrentVersion Then
                Throw New InvalidOperationException(mDatabase & " is already a measurement database of the current format.")
            End If
            Dim manager As New OleDbManager
            manager.UpdateOleDatabase(OleDbType.Measurement, mDatabase, NewDatabase, New String() {})
        End Sub

    End Class

End Namespace
