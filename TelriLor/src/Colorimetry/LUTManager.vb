Imports System.Data.SqlServerCe

''' <summary>
''' The tone curves of the colors, kept in the ColorLUT table of the calibration database: one
''' curve per target color (x, y, Y), and one with no target for images that are not tristimulus.
''' A color with no stored curve gets the identity curve.
''' </summary>
Friend NotInheritable Class LUTManager

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The tone curve of the target color (chromaticity x, y and luminance Y), or, without a
    ''' target, the one for images that are not tristimulus.
    ''' </summary>
    Friend Shared Function ColorLUT(Optional ByVal Target() As Single = Nothing) As Colorimetry.ColorLUT
        Using connection As SqlCeConnection = SQL_DBClass.OpenConnection()
            Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "")
                If Target Is Nothing Then
                    command.CommandText = "SELECT [Inputs], [Outputs] FROM [ColorLUT] WHERE [TargetX] IS NULL"
                Else
                    command.CommandText = "SELECT [Inputs], [Outputs] FROM [ColorLUT] WHERE [TargetX] = @TargetX AND [TargetY] = @TargetY AND [TargetLuminance] = @TargetLuminance"
                    command.Parameters.AddWithValue("@TargetX", Target(0))
                    command.Parameters.AddWithValue("@TargetY", Target(1))
                    command.Parameters.AddWithValue("@TargetLuminance", Target(2))
                End If
                Using reader As SqlCeDataReader = command.ExecuteReader()
                    If reader.Read() Then
                        Return New Colorimetry.ColorLUT(Target, ToSingles(CType(reader(0), Byte())), ToSingles(CType(reader(1), Byte())))
                    End If
                End Using
            End Using
        End Using
        Return New Colorimetry.ColorLUT(Target, New Single() {0, 1}, New Single() {0, 1})
    End Function

    Private Shared Function ToSingles(ByVal Bytes() As Byte) As Single()
        Dim values(Bytes.Length \ 4 - 1) As Single
        Buffer.BlockCopy(Bytes, 0, values, 0, values.Length * 4)
        Return values
    End Function

End Class
