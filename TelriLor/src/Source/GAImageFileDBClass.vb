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
            Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "SELECT [NbrRows], [NbrCols], [Data] FROM [CalibrationRawData] WHERE [Id] = @Id")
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
            Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "DELETE FROM [CalibrationRawData] WHERE [Id] = @Id")
                command.Parameters.AddWithValue("@Id", Id)
                command.ExecuteNonQuery()
            End Using
            Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "INSERT INTO [CalibrationRawData] ([Id], [NbrRows], [NbrCols], [Data]) VALUES (@Id, @NbrRows, @NbrCols, @Data)")
                command.Parameters.AddWithValue("@Id", Id)
                command.Parameters.AddWithValue("@NbrRows", Data.GetLength(0))
                command.Parameters.AddWithValue("@NbrCols", Data.GetLength(1))
                command.Parameters.AddWithValue("@Data", bytes)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The shift along X of the dots of one row of a dot grid, against their X position: a point
    ''' per grid column, (X of the dot in Dots1, X in Dots2 minus X in Dots1). The grids are indexed
    ''' (column, row).
    ''' </summary>
    Friend Shared Function GetXCrv(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,), ByVal RowIndex As Integer) As PointF()
        Dim curve(Dots1.GetLength(0) - 1) As PointF
        For j As Integer = 0 To curve.Length - 1
            curve(j) = New PointF(Dots1(j, RowIndex).X, Dots2(j, RowIndex).X - Dots1(j, RowIndex).X)
        Next
        Return curve
    End Function

    ''' <summary>
    ''' The measured shift along Y of the dots of one row of a dot grid, against their X position.
    ''' </summary>
    Friend Shared Function GetYCrvMeas(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,), ByVal RowIndex As Integer) As PointF()
        Dim curve(Dots1.GetLength(0) - 1) As PointF
        For j As Integer = 0 To curve.Length - 1
            curve(j) = New PointF(Dots1(j, RowIndex).X, Dots2(j, RowIndex).Y - Dots1(j, RowIndex).Y)
        Next
        Return curve
    End Function

    ''' <summary>
    ''' Stores the shift curves of filters 1 and 2 against the reference filter for a color shift
    ''' correction: the X curves, or with YCurves the Y curves, in the ColorShiftPoints table.
    ''' </summary>
    Friend Shared Sub SaveTo_ColorShiftFilterImage(ByVal ColorShiftCorrectionID As Integer, ByVal ReferenceFilter As Integer, ByVal YCurves As Boolean,
                                                   ByVal Filter1Curve As PointF(), ByVal Filter2Curve As PointF())
        Dim column As String = If(YCurves, "[YCurve]", "[XCurve]")
        Using connection As SqlCeConnection = SQL_DBClass.OpenConnection()
            For Each entry As KeyValuePair(Of Integer, PointF()) In New KeyValuePair(Of Integer, PointF())() {
                    New KeyValuePair(Of Integer, PointF())(1, Filter1Curve), New KeyValuePair(Of Integer, PointF())(2, Filter2Curve)}
                Dim bytes(entry.Value.Length * 8 - 1) As Byte
                For i As Integer = 0 To entry.Value.Length - 1
                    BitConverter.GetBytes(entry.Value(i).X).CopyTo(bytes, i * 8)
                    BitConverter.GetBytes(entry.Value(i).Y).CopyTo(bytes, i * 8 + 4)
                Next
                Dim exists As Boolean
                Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "SELECT COUNT(*) FROM [ColorShiftPoints] WHERE [ColorShiftCorrectionID] = @ID AND [FilterPosition] = @Filter")
                    command.Parameters.AddWithValue("@ID", ColorShiftCorrectionID)
                    command.Parameters.AddWithValue("@Filter", entry.Key)
                    exists = Convert.ToInt32(command.ExecuteScalar()) > 0
                End Using
                Dim sql As String = If(exists,
                    "UPDATE [ColorShiftPoints] SET " & column & " = @Curve WHERE [ColorShiftCorrectionID] = @ID AND [FilterPosition] = @Filter",
                    "INSERT INTO [ColorShiftPoints] ([ColorShiftCorrectionID], [FilterPosition], " & column & ") VALUES (@ID, @Filter, @Curve)")
                Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, sql)
                    command.Parameters.AddWithValue("@Curve", bytes)
                    command.Parameters.AddWithValue("@ID", ColorShiftCorrectionID)
                    command.Parameters.AddWithValue("@Filter", entry.Key)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Class
