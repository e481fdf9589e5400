' Stand-in for the Database library of the multi-point calibration (namespace Database), written
' for this project. The calibration database server cannot be had, so Select runs the query on a
' local SQLite file with the tables the queries name (MultiPointCalibration.sql; the file shipped
' beside the assembly holds no calibration yet). The background model of the precalibration
' algorithm is not known here, so it leaves the image as it is.

Imports Mono.Data.Sqlite

Namespace Database

    Public NotInheritable Class Database

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The SQLite file the queries run on; by default MultiPointCalibration.db beside this assembly.
        ''' </summary>
        Public Shared Property DataSource As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Database).Assembly.Location), "MultiPointCalibration.db")

        ''' <summary>
        ''' The rows the query returns from the calibration database.
        ''' </summary>
        Public Shared Function [Select](ByVal Sql As String) As DataTable
            Dim Result As New DataTable
            Using Connection As New SqliteConnection("Data Source=" & DataSource & ";FailIfMissing=True")
                Using Adapter As New SqliteDataAdapter(Sql, Connection)
                    Adapter.Fill(Result)
                End Using
            End Using
            Return Result
        End Function

    End Class

    Namespace SpecializedQueries.MultiPointCalibration.MPC

        Public NotInheritable Class Algorithms

            Private Sub New()
            End Sub

            ''' <summary>
            ''' The sensitivity image with its background precalibrated for the filter type, dark
            ''' temperature and image, camera temperature, gain, integration time, digital offset and
            ''' binning; without the calibration database's background model the image is returned
            ''' unchanged.
            ''' </summary>
            Public Shared Function mpc_background_precal_proc(ByVal Image As SybeRio.RiImageF, ByVal FilterType As Char, ByVal DarkTemperature As Double, ByVal DarkImage As Object,
                                                              ByVal SubFrameImage As SybeRio.RiImageF, ByVal Temperature As Double, ByVal Gain As Double, ByVal IntegrationTime As Double,
                                                              ByVal DigitalOffset As Double, ByVal Binning As System.Drawing.Point) As SybeRio.RiImageF
                Return Image
            End Function

        End Class

    End Namespace

End Namespace
