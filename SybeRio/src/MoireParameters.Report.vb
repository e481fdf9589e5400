''' <summary>
''' What the moire report shows: the dark and bright boxes, the labels of the spectral lines and
''' of the zones they fall in, the spectral contrast ratios, and the border width. TelriLor's
''' MoirePropertiesManager loads and stores them as defaults of the settings database.
''' </summary>
Partial Public Class MoireParameters

    Private ReadOnly mCategory As ReportIDFileCategorys

    ''' <summary>
    ''' Parameters for the report of the given category.
    ''' </summary>
    Public Sub New(ByVal Category As ReportIDFileCategorys)
        mCategory = Category
    End Sub

    Public Property ShowDarkBox As Boolean
    Public Property ShowBrightBox As Boolean
    Public Property ShowYellowText As Boolean
    Public Property ShowRedText As Boolean

    Public Property TextInWhiteZone As Boolean
    Public Property TextMid As String
    Public Property TextInOrangeZone As Boolean
    Public Property TextNear1stOrder As String
    Public Property TextInGreenZone As Boolean
    Public Property TextNear2ndOrder As String
    Public Property TextInMagentaZone As Boolean
    Public Property TextNear3rdOrder As String
    Public Property TextInPinkZone As Boolean
    Public Property TextNear4thOrder As String
    Public Property TextDegrees As String

    Public Property ShowCenterSCR As Boolean
    Public Property ShowCrossSCR As Boolean
    Public Property ShowMeanSCR As Boolean

    Public Property BorderWidth As Double

    ''' <summary>
    ''' The settings of the mid-frequency lines and of the near lines.
    ''' </summary>
    Public Property MidInfo As New MoireMidLines
    Public Property NearInfo As New MoireNearLines

End Class

''' <summary>
''' Settings of the report's mid-frequency moire lines.
''' </summary>
Public Class MoireMidLines
End Class

''' <summary>
''' Settings of the report's near moire lines (first to fourth order).
''' </summary>
Public Class MoireNearLines
End Class

''' <summary>
''' The kinds of report a set of report parameters belongs to.
''' </summary>
Public Enum ReportIDFileCategorys
    SpectroradiometerReportID
End Enum

''' <summary>
''' While one is open (from New to Dispose), objects are made without computing their results:
''' parameters are loaded as they are, not evaluated.
''' </summary>
Public NotInheritable Class MakeNewWithoutResults
    Implements IDisposable

    Private Shared mOpen As Integer

    Public Sub New()
        Threading.Interlocked.Increment(mOpen)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Interlocked.Decrement(mOpen)
    End Sub

End Class
