Option Explicit On

Imports SybeRio
Imports System.io

''' <summary>
''' Each subclass owns its output format. WriteRayFile resets the cancel flag, then hands the
''' ray source to protWriteRayFile, which creates the file at mOutputFileName.
''' </summary>
Public MustInherit Class RayWriterBase


    Protected mOutputFileName As String 'Output file name
    ''' <summary>
    ''' Set by CancelRayGeneration and read by the writer loops after each ray.
    ''' </summary>
    Protected mCancelRequested As Boolean
    ''' <summary>
    ''' Every flux written through it is multiplied by it: 1, fluxes as the ray set holds them,
    ''' unless a writer sets another factor.
    ''' </summary>
    Protected Property WavelengthScaleFactor As Single = 1.0!
    Protected mRayGenSuccessful As Boolean


    Protected MustOverride Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)


    Public Sub CancelRayGeneration()
        mCancelRequested = True
    End Sub

    'The file writing portion of the solid ray trace has been moved into this routine
    Public Sub WriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO, ByVal outputFileName As String)
        mOutputFileName = outputFileName

        ' Reset here so a cancel from an earlier export does not stop this one; a cancel
        ' requested before this call is discarded.
        mCancelRequested = False
        protWriteRayFile(raySetSource)
    End Sub

    ''' <summary>
    ''' One line per ray with 15 space-separated fields. Numbers use the current culture's
    ''' ToString, so the decimal separator follows the machine's regional settings.
    ''' </summary>
    Protected Shared Sub WriteGenericRayASCII(sw As StreamWriter, myray As Ray, rayColorType As RayEngine.RayColorTypeEnum)
        With myray
            sw.Write(.mXPosition) : sw.Write(" ")
            sw.Write(.mYPosition.ToString & " ")
            sw.Write(.mZPosition.ToString & " ")
            sw.Write(.mCosX.ToString & " ")
            sw.Write(.mCosY.ToString & " ")
            sw.Write(.mCosZ.ToString & " ")
            sw.Write(.mFlux.ToString & " ")
            Select Case rayColorType
                ' Monochrome rays write "1" so every line keeps the same column count.
                Case RayEngine.RayColorTypeEnum.Monochrome
                    sw.Write("1" & " ")
                Case Else
                    sw.Write(Ray.WavelengthToDoubleString(.mWavelength_nm) + " ")
            End Select
            sw.Write(.mIntensity & " ")
            sw.Write(.mPositionErrorX & " ")
            sw.Write(.mPositionErrorY & " ")
            sw.Write(.mPositionErrorZ & " ")
            sw.Write(.mDirectionErrorX & " ")
            sw.Write(.mDirectionErrorY & " ")
            sw.WriteLine(.mDirectionErrorZ.ToString)

        End With
    End Sub


#Region "Generic Binary Ray Format IO"
    Public Class cRaySetInfo
        Public rayColorType As RayEngine.RayColorTypeEnum
        Public spectralType As SpectralResponseType
        Public sourceRSMFileName As String
        ''' <summary>
        ''' actualRayCount is the first Int32 of the binary header and requestedRayCount the
        ''' fifth.
        ''' </summary>
        Public requestedRayCount, actualRayCount As Integer 'The number of rays requested when creating the file and the actual number of rays in this file (user may change later)
        Public maxXPosition, maxYPosition, maxZPosition As Double
        Public maxXFlux, maxYFlux, maxZFlux As Double
        Public totalXFlux, totalYFlux, totalZFlux As Double
        Public azimuthXBegDeg, azimuthXEndDeg, inclinationBegDeg, inclinationEndDeg As Single
        Public distanceUnit As DistanceUnitType
        Public integratedSpectrumTotalWatts As Single
        Public integratedSpectrumTrisY As Single
        Public raySetFlux As Single
        Public sourceFlux As Single 'sum all the smallest surface intensities * what * their area * 4*pi

        ''' <summary>
        ''' Takes a ray of the set into the header: the largest |X|, |Y| and |Z| position, and its flux into the
        ''' largest and the total flux of its tristimulus value (X, Y or Z; Y for the other colour types).
        ''' </summary>
        Public Sub TakeRay(ByVal ray As Ray)
            maxXPosition = Math.Max(maxXPosition, Math.Abs(ray.mXPosition))
            maxYPosition = Math.Max(maxYPosition, Math.Abs(ray.mYPosition))
            maxZPosition = Math.Max(maxZPosition, Math.Abs(ray.mZPosition))
            Select Case RayWriterMultiple.FluxChannel(rayColorType)
                Case 0 : maxXFlux = Math.Max(maxXFlux, ray.mFlux) : totalXFlux += ray.mFlux
                Case 1 : maxYFlux = Math.Max(maxYFlux, ray.mFlux) : totalYFlux += ray.mFlux
                Case Else : maxZFlux = Math.Max(maxZFlux, ray.mFlux) : totalZFlux += ray.mFlux
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' Reads rays one after another from a single BinaryReader and counts them. It cannot
    ''' rewind, so each instance supports one pass.
    ''' </summary>
    Public Class cGenericBinaryRaySetIO
        Public RaySetInfo As cRaySetInfo
        Private mBR As BinaryReader
        Private mStatusForm As StatusForm 'Same for all rays, set from CTOR
        Private mProgressLoc As Integer
        Private mProgressMax As Integer

        ''' <summary>
        ''' progressMaxValue must not be 0 when a status form is given, since the percentage
        ''' divides by it.
        ''' </summary>
        Public Sub New(argRaySetInfo As cRaySetInfo, br As BinaryReader, progressStartValue As Integer, progressMaxValue As Integer, statusFormObj As StatusForm)
            RaySetInfo = argRaySetInfo
            mBR = br 'The binary reader where ray values will be read
            mProgressLoc = progressStartValue
            mProgressMax = progressMaxValue
            mStatusForm = statusFormObj
        End Sub

        Public Function GetNextRay() As Ray

            ' The data ends at a record whose X position is NaN. Without that marker,
            ' BinaryReader throws EndOfStreamException at the end of the stream.
            Dim myRay As Ray = RayWriterBase.ReadGenericRayBinary(mBR, RaySetInfo.rayColorType)

            If (myRay Is Nothing) Then 'Return when end of file reached, success or fail
                Return Nothing
            End If

            mProgressLoc += 1

            If (mStatusForm IsNot Nothing) Then

                ' Updating the form on every other ray halves the UI calls. Example: position
                ' 250 of 1000 reports 25. The product with 100 stays within Int32 while the
                ' position is below about 21.4 million.
                If (MathHelper.IsEven(mProgressLoc)) Then 'Only call writeline every other ray.
                    mStatusForm.WriteLine(myRay.mXPosition, myRay.mYPosition, myRay.mZPosition, myRay, (mProgressLoc * 100) \ mProgressMax)
                End If
            End If

            Return myRay

        End Function

        Public ReadOnly Property ProgressLocation() As Integer
            Get
                Return mProgressLoc
            End Get
        End Property
    End Class


#End Region

    ''' <summary>
    ''' These are explicit numbers. The header format codes passed by the writers are separate
    ''' literals and need not match these values.
    ''' </summary>
    Public Enum RayFormatEnum
        ASCII = 0
        ALVANOR = 1
        LightTools = 2
        TracePro = 3
        ASAP = 4
        BinaryInteger = 5
        OptiCAD = 6
        TraceProBinary = 7
        LUCID = 8
        BinaryIntegerWindows = 9
        SIMULUX = 10
        FRED = 11
        OPTIS = 12
        SPECTER = 13
        PHOTOPIA = 14
        Integra = 15
        LightToolsBinary = 16
        GenericBinary = 17
        LightTools62 = 18
    End Enum

#Region "Reading the ray set"
    ''' <summary>
    ''' Reads the ray set to its end, handing each ray to writeRay, and stops early when a cancel
    ''' is requested; the file counts as written when progress was made and no cancel came, as in
    ''' the writers' own loops.
    ''' </summary>
    Protected Sub WriteEachRay(ByVal raySetSource As cGenericBinaryRaySetIO, ByVal writeRay As Action(Of Ray))
        Dim ProgressLoc As Integer
        Do
            Dim ray As Ray = raySetSource.GetNextRay
            If (ray Is Nothing) Then
                Exit Do
            End If
            writeRay(ray)
            If (mCancelRequested) Then
                mRayGenSuccessful = False
                Exit Do
            End If
            ProgressLoc = raySetSource.ProgressLocation
        Loop
        mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not mCancelRequested 'If progress has been made then we will consider this successful
    End Sub
#End Region

#Region "Text Formats"
    ''' <summary>
    ''' Rays of these colour types carry their own wavelength; rays of one tristimulus value and
    ''' monochrome rays carry none.
    ''' </summary>
    Protected Shared Function CarriesWavelength(ByVal rayColorType As RayEngine.RayColorTypeEnum) As Boolean
        Return rayColorType = RayEngine.RayColorTypeEnum.Spectral OrElse rayColorType = RayEngine.RayColorTypeEnum.TrisColor
    End Function

    ''' <summary>
    ''' The header lines of the text formats, each begun by prefix: the title, then source file,
    ''' ray count, distance unit, colour type, flux of the set (times fluxScale) and the column
    ''' names. Numbers are written in the invariant culture.
    ''' </summary>
    Protected Shared Sub WriteHeaderText(ByVal sw As StreamWriter, ByVal prefix As String, ByVal title As String, ByVal raySetInfo As cRaySetInfo, ByVal fluxScale As Single, ByVal columns As String)
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        sw.WriteLine(prefix & title)
        sw.WriteLine(prefix & "Source: " & raySetInfo.sourceRSMFileName)
        sw.WriteLine(prefix & "Rays: " & raySetInfo.actualRayCount.ToString(inv))
        sw.WriteLine(prefix & "Units: " & raySetInfo.distanceUnit.ToString())
        sw.WriteLine(prefix & "Color: " & raySetInfo.rayColorType.ToString())
        sw.WriteLine(prefix & "Flux: " & (raySetInfo.raySetFlux * fluxScale).ToString(inv))
        sw.WriteLine(prefix & columns)
    End Sub

    ''' <summary>
    ''' One text line per ray: position, direction cosines and flux times fluxScale, then the
    ''' wavelength in nm when withWavelength, separated by separator and written in the
    ''' invariant culture.
    ''' </summary>
    Protected Shared Sub WriteRayText(ByVal sw As StreamWriter, ByVal myray As Ray, ByVal separator As String, ByVal fluxScale As Single, ByVal withWavelength As Boolean)
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        With myray
            sw.Write(String.Join(separator, .mXPosition.ToString(inv), .mYPosition.ToString(inv), .mZPosition.ToString(inv),
                                 .mCosX.ToString(inv), .mCosY.ToString(inv), .mCosZ.ToString(inv), (.mFlux * fluxScale).ToString(inv)))
            If (withWavelength) Then
                sw.Write(separator & .mWavelength_nm.ToString(inv))
            End If
            sw.WriteLine()
        End With
    End Sub
#End Region

#Region "Generic Binary Format"
    ''' <summary>
    ''' Writes the generic header with the given code, then one 120-byte record per ray.
    ''' </summary>
    Protected Sub WriteRayFileGenericBinary(ByVal code As Integer, ByVal raySetSource As cGenericBinaryRaySetIO, Optional ByVal specialRayType As Integer = -1)
        'code:
        'RE = 1
        'TW = 2
        'FW = 3

        With raySetSource
            Using fs As New FileStream(mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim bw As New BinaryWriter(fs)

                'Write the header information
                WriteHeaderGenericBinary(bw, code, .RaySetInfo, specialRayType)

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    WriteGenericRayBinary(bw, ray, .RaySetInfo.rayColorType)
                    If (mCancelRequested) Then
                        mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not mCancelRequested 'If progress has been made then we will consider this successful
                bw.Flush()
                bw.Close()
            End Using
        End With

    End Sub


    Protected Sub WriteHeaderGenericBinary(ByVal bw As BinaryWriter, ByVal code As Integer, ByVal raySetInfo As cRaySetInfo, Optional ByVal specialRayType As Integer = -1)
        SharedWriteHeaderGenericBinary(bw, code, WavelengthScaleFactor, raySetInfo, specialRayType)
    End Sub

    ''' <summary>
    ''' The fixed part is 128 bytes: five Int32 values, nine Doubles, four angle Singles, then a
    ''' Single, an Int32 and three Singles. The length-prefixed file name follows.
    ''' </summary>
    Public Shared Sub SharedWriteHeaderGenericBinary(ByVal bw As BinaryWriter, ByVal code As Integer, ByVal wavelengthScaleFactor As Single, ByVal raySetInfo As cRaySetInfo, Optional ByVal specialRayType As Integer = -1)
        'code:
        'RE = 1
        'TW = 2
        'FW = 3

        'Make sure the rays position units are in meters (assume already in meters)
        Dim SourceUnitScaleFactor As Double = 1.0
        ' Only the three maximum positions are converted to metres; ray records keep their own
        ' units. Example: 250 mm becomes 0.25.
        Select Case raySetInfo.distanceUnit
            Case DistanceUnitType.Meters
                SourceUnitScaleFactor = 1.0
            Case DistanceUnitType.Millimeters
                SourceUnitScaleFactor = 0.001
            Case DistanceUnitType.Inches
                SourceUnitScaleFactor = 0.0254
            Case Else
                'error
        End Select

        'Number of rays (56 bytes)
        bw.Write(raySetInfo.actualRayCount)
        bw.Write(CInt(raySetInfo.distanceUnit))
        bw.Write(CInt(raySetInfo.rayColorType))
        bw.Write(CInt(code)) 'String format code...
        bw.Write(raySetInfo.requestedRayCount)
        bw.Write(raySetInfo.maxXPosition * SourceUnitScaleFactor)
        bw.Write(raySetInfo.maxYPosition * SourceUnitScaleFactor)
        bw.Write(raySetInfo.maxZPosition * SourceUnitScaleFactor)
        bw.Write(raySetInfo.maxXFlux)
        bw.Write(raySetInfo.maxYFlux)
        bw.Write(raySetInfo.maxZFlux)
        bw.Write(raySetInfo.totalXFlux)
        bw.Write(raySetInfo.totalYFlux)
        bw.Write(raySetInfo.totalZFlux)
        bw.Write(raySetInfo.azimuthXBegDeg)
        bw.Write(raySetInfo.azimuthXEndDeg)
        bw.Write(raySetInfo.inclinationBegDeg)
        bw.Write(raySetInfo.inclinationEndDeg)

        bw.Write(raySetInfo.integratedSpectrumTotalWatts) '4 bytes
        bw.Write(CInt(raySetInfo.spectralType))
        bw.Write(raySetInfo.integratedSpectrumTrisY)
        ' Both flux totals are scaled by the same factor as each ray's flux.
        bw.Write(raySetInfo.raySetFlux * wavelengthScaleFactor)
        bw.Write(raySetInfo.sourceFlux * wavelengthScaleFactor) '4 bytes

        ' BinaryWriter.Write(String) rejects Nothing. The replacement is stored back into the
        ' caller's raySetInfo.
        If (raySetInfo.sourceRSMFileName Is Nothing) Then 'Verify that the string is not null.
            raySetInfo.sourceRSMFileName = String.Empty
        End If

        ' Written as a 7-bit encoded length followed by UTF-8 bytes, so readers must decode
        ' the prefix first.
        bw.Write(raySetInfo.sourceRSMFileName) 'This string is variable in length

        ' A special ray type (LUCID's extension of the header) follows the name as an Int32; the
        ' default -1 writes none.
        If (specialRayType <> -1) Then
            bw.Write(specialRayType)
        End If

    End Sub


    ''' <summary>
    ''' 15 Doubles, 120 bytes per ray for every color type. ReadGenericRayBinary must read the
    ''' fields in this order.
    ''' </summary>
    Public Shared Sub SharedWriteGenericRayBinary(ByVal bw As BinaryWriter, ByVal myray As Ray, ByVal rayColorType As RayEngine.RayColorTypeEnum, ByVal myWavelengthScaleFactor As Single)
        With myray
            bw.Write(.mXPosition)
            bw.Write(.mYPosition)
            bw.Write(.mZPosition)
            bw.Write(.mCosX)
            bw.Write(.mCosY)
            bw.Write(.mCosZ)
            bw.Write(.mFlux * myWavelengthScaleFactor)
            Select Case rayColorType
                Case RayEngine.RayColorTypeEnum.Monochrome
                    ' Monochrome rays store 1.0 in the wavelength slot to keep the record size
                    ' fixed.
                    bw.Write(1.0R)
                Case Else
                    bw.Write(.mWavelength_nm) '2*R (16 bytes)
            End Select
            bw.Write(.mIntensity)
            bw.Write(.mPositionErrorX)
            bw.Write(.mPositionErrorY)
            bw.Write(.mPositionErrorZ)
            bw.Write(.mDirectionErrorX)
            bw.Write(.mDirectionErrorY)
            bw.Write(.mDirectionErrorZ)
        End With


    End Sub

    Protected Sub WriteGenericRayBinary(ByVal bw As BinaryWriter, ByVal myray As Ray, rayColorType As RayEngine.RayColorTypeEnum)
        SharedWriteGenericRayBinary(bw, myray, rayColorType, WavelengthScaleFactor)
    End Sub

    Public Shared Function ReadGenericRayBinary(ByVal br As BinaryReader, rayColorType As RayEngine.RayColorTypeEnum) As Ray
        'Architecture:
        'This reader will not be a stateless class because all of the sets (or single ray set) will be going into the same file
        'This will ruin the ability to multithread in the future.
        Dim myWaveLength As Double

        Dim XPosition As Double = br.ReadDouble 'mm
        ' Only X is tested; a NaN here stops reading after 8 bytes of the record.
        If (Double.IsNaN(XPosition)) Then
            Return Nothing
        End If
        Dim YPosition As Double = br.ReadDouble
        Dim ZPosition As Double = br.ReadDouble
        Dim XCos As Double = br.ReadDouble
        Dim YCos As Double = br.ReadDouble
        Dim ZCos As Double = br.ReadDouble
        Dim Flux As Double = br.ReadDouble

        Select Case rayColorType
            Case RayEngine.RayColorTypeEnum.Monochrome
                br.ReadDouble() 'Monochrome rays store a placeholder value here
                ' Nothing assigned to a Double gives 0.0.
                myWaveLength = Nothing
            Case Else
                myWaveLength = br.ReadDouble '2*R (16 bytes)
        End Select
        Dim mIntensity As Double = br.ReadDouble
        Dim mWaveFrontErrorX As Double = br.ReadDouble
        Dim mWaveFrontErrorY As Double = br.ReadDouble
        Dim mWaveFrontErrorZ As Double = br.ReadDouble
        Dim mDirectionErrorX As Double = br.ReadDouble
        Dim mDirectionErrorY As Double = br.ReadDouble
        Dim mDirectionErrorZ As Double = br.ReadDouble

        Dim myray = Ray.CreateNewFromStart((New FlexPoint3D(XPosition, YPosition, ZPosition)), (New FlexVector3D(XCos, YCos, ZCos)), Flux, myWaveLength)

        myray.mIntensity = mIntensity
        myray.mWaveFrontError = mWaveFrontErrorX

        'Add noise terms, if present.
        myray.mDirectionErrorX = mDirectionErrorX
        myray.mDirectionErrorY = mDirectionErrorY
        myray.mDirectionErrorZ = mDirectionErrorZ

        ' The three values read as wave-front errors are the ones written from
        ' mPositionErrorX..Z, so they are restored into the position errors here.
        myray.mPositionErrorX = mWaveFrontErrorX
        myray.mPositionErrorY = mWaveFrontErrorY
        myray.mPositionErrorZ = mWaveFrontErrorZ


        Return myray
    End Function

#End Region

    ''' <summary>
    ''' True from CancelRayGeneration until the next WriteRayFile call.
    ''' </summary>
    Public ReadOnly Property RayGenCancelled() As Boolean
        Get
            Return mCancelRequested
        End Get
    End Property

    ''' <summary>
    ''' Set by the writer loops from the last ProgressLocation seen; true when it is above zero.
    ''' </summary>
    Public ReadOnly Property RayGenSuccessful() As Boolean
        Get
            Return mRayGenSuccessful
        End Get
    End Property

End Class
