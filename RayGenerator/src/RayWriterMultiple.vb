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
        Public ReadOnly Property TempFileName As String
            Get
                Return mTempFileName
            End Get
        End Property
        Public Sub New(ByVal rayCount As Integer)

            ' Named only by rayCount in the shared temp folder, so two sets with the same
            ' count use the same file.
            mTempFileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, "rwm" & rayCount & ".tmp")

        End Sub


    End Class
#End Region


    ''' <summary>
    ''' Generates the largest ray count from the source model opened on RayEngine and writes it,
    ''' and every other count taken from it, in each format; a status form shows the progress and
    ''' can cancel. RV_Failed when the engine gives no ray set (no model, or the licence refuses).
    ''' </summary>
    Public Function WriteRayFiles() As eReturnVals
        'Filename begins with base filename lack of extension
        mRayEngine.NbrOfRaysToGenerate = mNumbersOfRays.Max
        If (mRayEngine.InitializeRaySet() <= 0) Then
            Return eReturnVals.RV_Failed
        End If

        Dim info As New RayWriterBase.cRaySetInfo
        With mRayEngine
            info.rayColorType = .RayColorType
            info.spectralType = .SpectralType
            info.sourceRSMFileName = If(.RSM_FileName, String.Empty)
            info.distanceUnit = .DistanceUnit
            info.azimuthXBegDeg = .AzimuthXBegDeg : info.azimuthXEndDeg = .AzimuthXEndDeg
            info.inclinationBegDeg = .InclinationBegDeg : info.inclinationEndDeg = .InclinationEndDeg
            info.raySetFlux = .RaySetFlux
            info.sourceFlux = .SourceFlux
        End With

        Statusformobj = New StatusForm
        Statusformobj.Show()
        Try
            Dim generated As Integer = 0
            Return WriteRaySet(Function()
                                   If (generated Mod 1000 = 0) Then
                                       Statusformobj.UpdateStatusAll("Generating rays", "", 0, mNumbersOfRays.Max, Math.Min(generated, mNumbersOfRays.Max))
                                       Application.DoEvents()
                                   End If
                                   generated += 1
                                   Return mRayEngine.GetNextRay()
                               End Function, info)
        Finally
            Statusformobj.Close()
            Statusformobj = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes a ray set made elsewhere (generic records ended by the NaN marker, as the single
    ''' writers read them) in each format and ray count.
    ''' </summary>
    Public Function WriteRayFiles(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO) As eReturnVals
        Return WriteRaySet(AddressOf raySetSource.GetNextRay, raySetSource.RaySetInfo)
    End Function

    ''' <summary>
    ''' One pass over the ray set: a count of n out of the largest count N takes every (N / n)th
    ''' ray into its temporary file. Each count's fluxes are then scaled so that it carries the
    ''' flux of the whole set, its header (counts, largest positions and fluxes, totals) is filled
    ''' from its rays, and it is written in each format as
    ''' base_count_format.extension.
    ''' </summary>
    Private Function WriteRaySet(ByVal nextRay As Func(Of Ray), ByVal info As RayWriterBase.cRaySetInfo) As eReturnVals
        mCancelRequested = False
        Dim maxCount As Integer = mNumbersOfRays.Max
        Dim counts As New List(Of cRayCountInfo)
        Dim wholeTotal(2) As Double
        Dim subsetTotals As New List(Of Double()) 'X, Y and Z flux of each count's rays, summed in Double
        Dim result As eReturnVals = eReturnVals.RV_Success
        Try
            For Each rayCount As Integer In mNumbersOfRays.Distinct
                Dim countInfo As New cRayCountInfo(rayCount)
                countInfo.mEveryNthValue = CSng(maxCount / rayCount)
                countInfo.mFileStream = New FileStream(countInfo.TempFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.None, 8192)
                countInfo.mBinaryWriter = New BinaryWriter(countInfo.mFileStream)
                countInfo.mBinaryReader = New BinaryReader(countInfo.mFileStream)
                countInfo.mRaySetInfo = New RayWriterBase.cRaySetInfo With {.rayColorType = info.rayColorType, .spectralType = info.spectralType,
                    .sourceRSMFileName = info.sourceRSMFileName, .requestedRayCount = rayCount, .distanceUnit = info.distanceUnit,
                    .azimuthXBegDeg = info.azimuthXBegDeg, .azimuthXEndDeg = info.azimuthXEndDeg, .inclinationBegDeg = info.inclinationBegDeg,
                    .inclinationEndDeg = info.inclinationEndDeg, .integratedSpectrumTotalWatts = info.integratedSpectrumTotalWatts,
                    .integratedSpectrumTrisY = info.integratedSpectrumTrisY, .sourceFlux = info.sourceFlux}
                counts.Add(countInfo)
                subsetTotals.Add(New Double(2) {})
            Next

            'Distribute the rays of the set over the counts
            Dim channel As Integer = FluxChannel(info.rayColorType)
            Dim rayIndex As Integer = 0
            Do
                Dim ray As Ray = nextRay()
                If (ray Is Nothing) Then
                    Exit Do
                End If
                wholeTotal(channel) += ray.mFlux
                For c As Integer = 0 To counts.Count - 1
                    With counts(c).mRaySetInfo
                        If (.actualRayCount < .requestedRayCount AndAlso rayIndex >= Math.Floor(.actualRayCount * CDbl(counts(c).mEveryNthValue))) Then
                            RayWriterBase.SharedWriteGenericRayBinary(counts(c).mBinaryWriter, ray, info.rayColorType, 1)
                            .actualRayCount += 1
                            subsetTotals(c)(channel) += ray.mFlux
                        End If
                    End With
                Next
                rayIndex += 1
                If (mCancelRequested) Then
                    Return eReturnVals.RV_Canceled
                End If
            Loop

            For c As Integer = 0 To counts.Count - 1
                With counts(c)
                    Dim subsetTotal() As Double = subsetTotals(c)
                    Dim scale As Double = If(subsetTotal(channel) <> 0, wholeTotal(channel) / subsetTotal(channel), 1.0)

                    'Scale each record's flux in place and find the header's largest values
                    For k As Integer = 0 To .mRaySetInfo.actualRayCount - 1
                        .mFileStream.Position = k * 120L
                        Dim ray As Ray = readNextRay(.mBinaryReader)
                        ray.mFlux *= scale
                        .mFileStream.Position = k * 120L
                        RayWriterBase.SharedWriteGenericRayBinary(.mBinaryWriter, ray, info.rayColorType, 1)
                        .mRaySetInfo.TakeRay(ray)
                    Next
                    .mBinaryWriter.Write(Double.NaN)
                    .mBinaryWriter.Flush()
                    .mRaySetInfo.raySetFlux = CSng(.mRaySetInfo.totalXFlux + .mRaySetInfo.totalYFlux + .mRaySetInfo.totalZFlux) 'only the rays' channel holds flux

                    For Each format As RayWriterBase.RayFormatEnum In mExportFormats
                        Dim extension As String = Nothing
                        If (Not mFormatToFileExtensionMap.TryGetValue(format, extension)) Then
                            extension = ".ray"
                        End If
                        Dim writer As RayWriterBase = getRayWriter(format)
                        .mFileStream.Position = 0
                        writer.WriteRayFile(New RayWriterBase.cGenericBinaryRaySetIO(.mRaySetInfo, .mBinaryReader, 0, Math.Max(1, .mRaySetInfo.actualRayCount), Statusformobj),
                                            mFolderAndBaseFileName & "_" & .mRaySetInfo.requestedRayCount & "_" & format.ToString() & extension)
                        If (mCancelRequested) Then
                            Return eReturnVals.RV_Canceled
                        End If
                        If (Not writer.RayGenSuccessful) Then
                            result = eReturnVals.RV_Failed
                        End If
                    Next
                End With
            Next
        Finally
            For Each countInfo As cRayCountInfo In counts
                countInfo.mFileStream.Close()
                File.Delete(countInfo.TempFileName)
            Next
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The tristimulus value a ray's flux belongs to (0 X, 1 Y, 2 Z): its own for rays of one
    ''' tristimulus value, Y (photometric) for the others.
    ''' </summary>
    Friend Shared Function FluxChannel(ByVal rayColorType As RayEngine.RayColorTypeEnum) As Integer
        Select Case rayColorType
            Case RayEngine.RayColorTypeEnum.TrisX
                Return 0
            Case RayEngine.RayColorTypeEnum.TrisZ
                Return 2
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' The next generic ray record of br, of the engine's colour type; Nothing at the NaN end
    ''' marker.
    ''' </summary>
    Public Function readNextRay(ByVal br As BinaryReader) As Ray
        Return RayWriterBase.ReadGenericRayBinary(br, mRayEngine.RayColorType)
    End Function


    ''' <summary>
    ''' The writer of each format; BinaryInteger is the big-endian (Unix) integer format.
    ''' </summary>
    Public Shared Function getRayWriter(ByVal RayFormat As RayWriterBase.RayFormatEnum) As RayWriterBase
        Dim RD As RayWriterBase = Nothing
        Select Case RayFormat
            Case RayWriterBase.RayFormatEnum.ASCII : RD = New RayWriterGenericASCII
            Case RayWriterBase.RayFormatEnum.ALVANOR : RD = New RayWriterALVANOR
            Case RayWriterBase.RayFormatEnum.LightTools : RD = New RayWriterLightTools
            Case RayWriterBase.RayFormatEnum.TracePro : RD = New RayWriterTracePro
            Case RayWriterBase.RayFormatEnum.ASAP : RD = New RayWriterASAP
            Case RayWriterBase.RayFormatEnum.BinaryInteger : RD = New RayWriterBinaryIntegerUnix
            Case RayWriterBase.RayFormatEnum.OptiCAD : RD = New RayWriterOptiCad
            Case RayWriterBase.RayFormatEnum.TraceProBinary : RD = New RayWriterTraceProBinary
            Case RayWriterBase.RayFormatEnum.LUCID : RD = New RayWriterLucid
            Case RayWriterBase.RayFormatEnum.BinaryIntegerWindows : RD = New RayWriterBinaryIntegerWindows
            Case RayWriterBase.RayFormatEnum.SIMULUX : RD = New RayWriterSimulux
            Case RayWriterBase.RayFormatEnum.FRED : RD = New RayWriterFRED
            Case RayWriterBase.RayFormatEnum.OPTIS : RD = New RayWriterOPTIS
            Case RayWriterBase.RayFormatEnum.SPECTER : RD = New RayWriterSpecter
            Case RayWriterBase.RayFormatEnum.PHOTOPIA : RD = New RayWriterPhotopia
            Case RayWriterBase.RayFormatEnum.Integra : RD = New RayWriterIntegra
            Case RayWriterBase.RayFormatEnum.LightToolsBinary : RD = New RayWriterLightToolsBinary
            Case RayWriterBase.RayFormatEnum.GenericBinary : RD = New RayWriterGenericBinary
            Case RayWriterBase.RayFormatEnum.LightTools62 : RD = New RayWriterLightTools62
        End Select
        Return RD
    End Function


End Class
