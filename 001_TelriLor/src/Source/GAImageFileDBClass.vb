Imports System.Data.SqlServerCe

''' <summary>
''' Two-dimensional raw calibration data kept in the calibration database, one array per
''' calibration record.
''' </summary>
Friend NotInheritable Class GAImageFileDBClass

    ''' <summary>
    ''' The most rows a raw data array has (one row per digital number of a 12-bit camera).
    ''' </summary>
    Friend Const ArraySizeX As Integer = 4096

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The raw data stored for the record Id, indexed (row, column).
    ''' </summary>
    Friend Shared Function LoadRawData(ByVal Id As Integer) As Single(,)
        Using connection As SqlCeConnection = SQL_DBClass.OpenConnection()
            Using command As New SqlCeCommand("SELECT [NbrRows], [NbrCols], [Data] FROM [CalibrationRawData] WHERE [Id] = @Id", connection)
                command.Parameters.AddWithValue("@Id", Id)
                Using reader As SqlCeDataReader = command.ExecuteReader()
                    If Not reader.Read() Then Throw New ApplicationException("No raw calibration data for record " & CStr(Id))
                    Dim rows As Integer = Convert.ToInt32(reader(0))
                    Dim cols As Integer = Convert.ToInt32(reader(1))
                    Dim bytes() As Byte = CType(reader(2), Byte())
                    Dim data(rows - 1, cols - 1) As Single
                    Buffer.BlockCopy(bytes, 0, data, 0, rows * cols * 4)
                    Return data
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Stores Data as the raw data of the record Id, replacing what was there.
    ''' </summary>
    Friend Shared Sub AddRawData2DSingle(ByVal Data(,) As Single, ByVal Id As Integer)
        Dim bytes(Data.Length * 4 - 1) As Byte
        Buffer.BlockCopy(Data, 0, bytes, 0, bytes.Length)
        Using connection As SqlCeConnection = SQL_DBClass.OpenConnection()
            Using command As New SqlCeCommand("DELETE FROM [CalibrationRawData] WHERE [Id] = @Id", connection)
                command.Parameters.AddWithValue("@Id", Id)
                command.ExecuteNonQuery()
            End Using
            Using command As New SqlCeCommand("INSERT INTO [CalibrationRawData] ([Id], [NbrRows], [NbrCols], [Data]) VALUES (@Id, @NbrRows, @NbrCols, @Data)", connection)
                command.Parameters.AddWithValue("@Id", Id)
                command.Parameters.AddWithValue("@NbrRows", Data.GetLength(0))
                command.Parameters.AddWithValue("@NbrCols", Data.GetLength(1))
                command.Parameters.AddWithValue("@Data", bytes)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
