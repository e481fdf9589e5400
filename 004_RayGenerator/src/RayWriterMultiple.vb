Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io
'Writes rays with a specific color stage to a file, converts file format if necessary
''' <summary>
''' Holds the export targets: base name, ray counts and formats, plus a RayEngine built for the
''' given color type.
''' </summary>
Public Class RayWriterMultiple
    Private mRayEngine As RayEngine
    Private WithEvents Statusformobj As StatusForm
    Private mCancelRequested As Boolean
    Private mFolderAndBaseFileName As String
    Private mNumbersOfRays As List(Of Int32)
    Private mExportFormats As List(Of RayWriterBase.RayFormatEnum)
    Private mFormatToFileExtensionMap As Dictionary(Of RayWriterBase.RayFormatEnum, String)

    Sub New(ByVal folderAndBaseFileName As String, ByVal numbersOfRays As List(Of Int32), ByVal exportFormats As List(Of RayWriterBase.RayFormatEnum), ByVal rayColorType As RayEngine.RayColorTypeEnum)
        ' Both lists must be non-Nothing. They are kept by reference, so later changes by the
        ' caller are seen here.
        mex_assert(Not numbersOfRays Is Nothing)
        mex_assert(Not exportFormats Is Nothing)

        'Pre-Comp Goals:
        mFolderAndBaseFileName = folderAndBaseFileName
        mNumbersOfRays = numbersOfRays
        mExportFormats = exportFormats

        ' Only ASCII and ALVANOR have extensions; looking up another format with the indexer
        ' throws KeyNotFoundException.
        mFormatToFileExtensionMap = New Dictionary(Of RayWriterBase.RayFormatEnum, String)
        mFormatToFileExtensionMap.Add(RayWriterBase.RayFormatEnum.ASCII, ".ray")
        mFormatToFileExtensionMap.Add(RayWriterBase.RayFormatEnum.ALVANOR, ".dat")

        mRayEngine = New RayEngine(Nothing, rayColorType)
    End Sub

    Public ReadOnly Property RayEngine() As RayEngine
        Get
            Return mRayEngine
        End Get
    End Property


    ''' <summary>
    ''' Fires only while a status form is assigned to Statusformobj.
    ''' </summary>
    Private Sub Statusformobj_Cancelled(ByVal sender As Object, ByVal e As System.EventArgs) Handles Statusformobj.Cancelled
        mCancelRequested = True
    End Sub


    ''' <summary>
    ''' Uses default numbering, so RV_Success is 0.
    ''' </summary>
    Public Enum eReturnVals
        RV_Success
        RV_Canceled
        RV_Failed
    End Enum

#Region "Classes"
    Private Class cRayCountInfo
        Public mEveryNthValue As Single
        Public mTotalFluxX As Single
        Public mTotalFluxY As Single
        Public mTotalFluxZ As Single

        Public mFluxScaleFactorX As Single
        Public mFluxScaleFactorY As Single
        Public mFluxScaleFactorZ As Single

        Public mRaySetInfo As RayWriterBase.cRaySetInfo 'I think this might be the same as ray set info from main file (updated), but for common ray header after conversion
        Public mFileStream As FileStream
        Public mBinaryWriter As BinaryWriter 'skip header info in file, write rest of file.
        Public mBinaryReader As BinaryReader

        Private mTempFileName As String
        Public Sub New(ByVal rayCount As Integer)

            ' Named only by rayCount in the shared temp folder, so two sets with the same
            ' count use the same file.
            mTempFileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, "rwm" & rayCount & ".tmp")

        End Sub


    End Class
#End Region


    Public Function WriteRayFiles() As eReturnVals
        'Filename begins with base filename lack of extension

    End Function


    Public Function readNextRay(ByVal br As BinaryReader) As Ray


    End Function


    Public Shared Function getRayWriter(ByVal RayFormat As RayWriterBase.RayFormatEnum) As RayWriterBase
        Dim RD As RayWriterBase = Nothing

        Return RD
    End Function


End Class
