' Stand-in for the Database library of the multi-point calibration (namespace Database), written
' for this project: there is no multi-point calibration database, so a query returns no rows, and
' without its background model an image's background precalibration leaves the image as it is.

Namespace Database

    Public NotInheritable Class Database

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The rows the query returns: none, as there is no multi-point calibration database.
        ''' </summary>
        Public Shared Function [Select](ByVal Sql As String) As DataTable
            Return New DataTable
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
