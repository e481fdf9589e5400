Option Strict On
Option Explicit On

Imports System.Data.SqlServerCe

Module PMEngineCommon

    ''' <summary>
    ''' WithEvents lets Handles clauses react to the engine's events; assigning a different PMEngine
    ''' rewires them to the new instance.
    ''' </summary>
    Friend WithEvents EngineObj As PMEngine

    ''' <summary>
    ''' The camera the program's engine opened: the calibrations and tools take their images only
    ''' through it, so only once the engine's licence is granted.
    ''' </summary>
    Friend Function EngineCamera() As RadiantImaging.Camera.CameraBase
        If EngineObj Is Nothing Then Throw New InvalidOperationException("The engine is not started.")
        Return CType(EngineObj.RequireCamera(), RadiantImaging.Camera.CameraBase)
    End Function

    ''' <summary>
    ''' A camera frame's full 16-bit counts as Singles, pixel for pixel (an RiImage's Short
    ''' ImageArray stops at 32,767).
    ''' </summary>
    Friend Function CountsToSingles(ByVal counts(,) As UShort) As Single(,)
        Dim pixels(counts.GetUpperBound(0), counts.GetUpperBound(1)) As Single
        For c As Integer = 0 To counts.GetUpperBound(0)
            For r As Integer = 0 To counts.GetUpperBound(1)
                pixels(c, r) = counts(c, r)
            Next
        Next
        Return pixels
    End Function

#Region "Common Properties"

#Region "Common Properties"

    ''' <summary>
    ''' These are module fields, so every caller in the assembly shares one adapter of each kind.
    ''' Each one stays Nothing until it is assigned.
    ''' </summary>
    Friend gMeasurementSetupTA As PMSystem_MasterDataSetTableAdapters.MeasurementSetupTableAdapter
    Friend gColorCalibrationsTA As PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
    Friend gColorMatricesTA As PMSystem_MasterDataSetTableAdapters.ColorMatricesTableAdapter
    Friend gFlatFieldTA As PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter
    Friend gFlatFieldImageTA As PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationImageTableAdapter
    Friend gFilterTA As PMSystem_MasterDataSetTableAdapters.FilterTableAdapter
    Friend gFilterNDTA As PMSystem_MasterDataSetTableAdapters.FilterNDTableAdapter
    Friend gLensDistTA As PMSystem_MasterDataSetTableAdapters.LensDistortionTableAdapter
    Friend gLensDistCoeffsTA As PMSystem_MasterDataSetTableAdapters.DistortionCoefficientsTableAdapter
    Friend gLinearityTA As PMSystem_MasterDataSetTableAdapters.LinearityTableAdapter
    Friend gMultiPointTA As PMSystem_MasterDataSetTableAdapters.MultiPointCalTableAdapter
    Friend gMultiCalPointTA As PMSystem_MasterDataSetTableAdapters.MultiPointCalPointTableAdapter
    ''' <summary>
    ''' These two have the same types as gLensDistTA and gLensDistCoeffsTA but are separate fields,
    ''' so setting one pair leaves the other unchanged.
    ''' </summary>
    Friend gLensDistortionTA As PMSystem_MasterDataSetTableAdapters.LensDistortionTableAdapter
    Friend gDistortionCoefficientsTA As PMSystem_MasterDataSetTableAdapters.DistortionCoefficientsTableAdapter
    Friend gImageScalingTA As PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
    Friend gAdaptiveCalTA As PMSystem_MasterDataSetTableAdapters.AdaptiveColorCalibrationTableAdapter
    Friend gMultiAreaPointsTA As PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter
    Friend gMultiAreaGeomSettingsTA As PMSystem_MasterDataSetTableAdapters.MultiAreaPointsGeometrySettingsTableAdapter
    Friend gMapTA As PMSystem_MasterDataSetTableAdapters.MapTableAdapter
    Friend gColorShiftCorrectionTA As PMSystem_MasterDataSetTableAdapters.ColorShiftCorrectionTableAdapter
    Friend gColorShiftPointsTA As PMSystem_MasterDataSetTableAdapters.ColorShiftPointsTableAdapter

#End Region

#Region "General MasterDB Loading code"

    ''' <summary>
    ''' The adapters of the measurement database (its measurement setups) work on Connection.
    ''' </summary>
    Friend Sub SetMeasurementTAs(ByVal Connection As SqlCeConnection)
        gMeasurementSetupTA = New PMSystem_MasterDataSetTableAdapters.MeasurementSetupTableAdapter
        gMeasurementSetupTA.Connection = Connection
    End Sub

    ''' <summary>
    ''' New adapters of the system master (calibration) database, on the connection string the
    ''' engine's calibration database set.
    ''' </summary>
    Friend Sub SetSystemTAs()
        gColorCalibrationsTA = New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
        gColorMatricesTA = New PMSystem_MasterDataSetTableAdapters.ColorMatricesTableAdapter
        gFlatFieldTA = New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter
        gFlatFieldImageTA = New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationImageTableAdapter
        gFilterTA = New PMSystem_MasterDataSetTableAdapters.FilterTableAdapter
        gFilterNDTA = New PMSystem_MasterDataSetTableAdapters.FilterNDTableAdapter
        gLensDistTA = New PMSystem_MasterDataSetTableAdapters.LensDistortionTableAdapter
        gLensDistCoeffsTA = New PMSystem_MasterDataSetTableAdapters.DistortionCoefficientsTableAdapter
        gLinearityTA = New PMSystem_MasterDataSetTableAdapters.LinearityTableAdapter
        gMultiPointTA = New PMSystem_MasterDataSetTableAdapters.MultiPointCalTableAdapter
        gMultiCalPointTA = New PMSystem_MasterDataSetTableAdapters.MultiPointCalPointTableAdapter
        gLensDistortionTA = New PMSystem_MasterDataSetTableAdapters.LensDistortionTableAdapter
        gDistortionCoefficientsTA = New PMSystem_MasterDataSetTableAdapters.DistortionCoefficientsTableAdapter
        gImageScalingTA = New PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
        gAdaptiveCalTA = New PMSystem_MasterDataSetTableAdapters.AdaptiveColorCalibrationTableAdapter
        gMultiAreaPointsTA = New PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter
        gMultiAreaGeomSettingsTA = New PMSystem_MasterDataSetTableAdapters.MultiAreaPointsGeometrySettingsTableAdapter
        gMapTA = New PMSystem_MasterDataSetTableAdapters.MapTableAdapter
        gColorShiftCorrectionTA = New PMSystem_MasterDataSetTableAdapters.ColorShiftCorrectionTableAdapter
        gColorShiftPointsTA = New PMSystem_MasterDataSetTableAdapters.ColorShiftPointsTableAdapter
    End Sub

#End Region

#End Region

#Region "Appl. Properties and methods"

    ''' <summary>
    ''' A bare file name with no folder.
    ''' </summary>
    Private mHelpFile As String = "PMEngineHelp.chm"
    Private mUsePrefix As Boolean = False

    ''' <summary>
    ''' Evaluated once when the module's fields are first initialised, not on each read.
    ''' </summary>
    Friend mApplicationInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info

#Region "Helper "
    ''' <summary>
    ''' The host's help file takes the place of the engine's; the engine's topics are found in it
    ''' under the engine's name.
    ''' </summary>
    Friend Sub SetAppHelpFile(ByVal HelpFile As String)
        mHelpFile = HelpFile
        mUsePrefix = True
    End Sub

    ''' <summary>
    ''' The help file (a bare name is looked for beside the engine), or "" when there is none.
    ''' </summary>
    Friend Function HelpPath() As String
        Dim file As String = If(IO.Path.IsPathRooted(mHelpFile), mHelpFile, DLLPath() & "\" & mHelpFile)
        Return If(IO.File.Exists(file), file, "")
    End Function

    Friend Function HelpTopicPrefix() As String
        Return If(mUsePrefix, mApplicationInfo.AssemblyName & "/", "")
    End Function

#End Region

#End Region

#Region "Helper Functions"

    ''' <summary>
    ''' The folder of the engine's assembly, where its template databases are.
    ''' </summary>
    Friend Function DLLPath() As String
        Return mApplicationInfo.DirectoryPath
    End Function

#End Region

    ''' <summary>
    ''' Created during module initialisation, so all callers share this one instance. Each of the
    ''' seven exposure times below starts at 100.
    ''' </summary>
    Friend AppSTY As New SybeRio.STYClass
    'expose the current exposure times via PMEngineCommon
    Friend gCurrentExposureTimes() As Single = {100.0F, 100.0F, 100.0F, 100.0F, 100.0F, 100.0F, 100.0F}

End Module
