''' <summary>
''' Shared settings for the ray generator: Jet OLE DB connection-string fragments and a measurement
''' template path, limits such as the neighbour count and the ray ceiling, the intensity
''' interpolation choice, a project-wide source model, and enums for model numbers, source
''' orientations and RSM types.
''' </summary>
Friend Module RayGeneratorModule
    ''' <summary>
    ''' A database path is appended after the closing "Data Source=".
    ''' </summary>
    Public Const DBPROVIDER As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    Friend Const MEASUREMENT_TEMPLATE As String = "Data\SIG_Measurement_Master.mdb"
    Friend Const DBSECURITY As String = ";Persist Security Info=True;User ID=Administrator;Jet OLEDB:System database="
    Friend Const DBSECURITYRSM As String = ";Persist Security Info=True;User ID=sysuser;Password=<password>;Jet OLEDB:System database="
    Friend Const DBSECURITYRSM2 As String = "risys.udb"
    Friend Const NBR_CLOSEST_NEIGHBORS As Integer = 6
    ''' <summary>
    ''' This is a shared setting that can be changed at run time, not a constant; it starts as
    ''' Bezier.
    ''' </summary>
    Friend IntensityMethod As IntensityMethodEnum = IntensityMethodEnum.Bezier
    Friend Const MAX_RAYS As Integer = 5000000
    Friend Const CEDBSECURITY As String = ";Password=<password>;Encrypt=TRUE"
    Friend Const NETWORKSHAREFLAG As String = ";File Mode=Shared Read"
    ''' <summary>
    ''' Module-level and visible across the assembly, so every caller shares one instance; it is
    ''' Nothing until assigned.
    ''' </summary>
    Friend gSourceModel As SourceModelClass

    Friend Function DBSECURITY2() As String
        Return Nothing
    End Function

    Friend Function DLLPath() As String
        Return Nothing
    End Function

    Friend Function SysDir() As String
        Return Nothing
    End Function

    Friend Function GetTrisString(ByVal RayColorType As RayEngine.RayColorTypeEnum) As String
        ' The status label of the colour type: X, Y, Z, Color, Spectral or Monochrome.
        Return RayColorType.ToString().Replace("Tris", "")
    End Function

    Friend Enum IntensityMethodEnum
        NearestNeighbor = 0
        Bezier = 1
    End Enum

    Friend Enum RSMType
        RS7 = 0
        RS8 = 1
        RS6 = 2
    End Enum

    Public Enum SIGModelNbrEnum
        Undefined = -1
        SIG200 = 0
        SIG300 = 1
        SIG400 = 2
        SIG310 = 3
        SIG500 = 4
    End Enum

    Public Enum SourceOrientationEnum
        Undefined = -1
        Vertical = 0
        Horizontal = 1
        MicroScope = 2
    End Enum
End Module
