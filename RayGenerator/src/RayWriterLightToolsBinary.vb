Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io


Public Class RayWriterLightToolsBinary
    Inherits RayWriterBase


    ''' <summary>
    ''' Writes the header, then one 120-byte generic record per ray scaled by
    ''' WavelengthScaleFactor.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim bw As New BinaryWriter(fs)

                'Write the header information
                WriteHeader(bw, .RaySetInfo)

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    WriteGenericRayBinary(bw, ray, .RaySetInfo.rayColorType)
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                bw.Flush()
                bw.Close()
            End Using
        End With

    End Sub

    ''' <summary>
    ''' Follows the generic header's field order, but writes format code 400 and ends after
    ''' sourceFlux, with no file name string.
    ''' </summary>
    Private Sub WriteHeader(ByVal bw As BinaryWriter, ByVal raySetInfo As cRaySetInfo)

        'Make sure the rays position units are in meters (assume already in meters)
        Dim SourceUnitScaleFactor As Double = 1.0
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

        bw.Write(raySetInfo.actualRayCount)
        bw.Write(CInt(raySetInfo.distanceUnit)) 'INCHES = 0, METERS, MILLIMETER, FEET)
        bw.Write(CInt(raySetInfo.rayColorType)) 'MONOCHROME = 0, TRISTIMULUS)
        ' The fixed code sits in the fourth Int32 field, where the generic header puts its
        ' code argument.
        bw.Write(400) 'format code...
        bw.Write(raySetInfo.requestedRayCount)
        ' Example: 500 mm becomes 0.5.
        bw.Write(CDbl(raySetInfo.maxXPosition * SourceUnitScaleFactor)) 'max X direction in meters
        bw.Write(CDbl(raySetInfo.maxYPosition * SourceUnitScaleFactor)) 'max Y direction in meters
        bw.Write(CDbl(raySetInfo.maxZPosition * SourceUnitScaleFactor)) 'max Z direction in meters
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
        bw.Write(CInt(raySetInfo.spectralType)) '4 bytes
        bw.Write(raySetInfo.integratedSpectrumTrisY)
        ' Unlike the generic header, raySetFlux and sourceFlux are written without
        ' WavelengthScaleFactor.
        bw.Write(raySetInfo.raySetFlux) '4 bytes
        bw.Write(raySetInfo.sourceFlux)
    End Sub

End Class
