Option Strict On
Option Explicit On

Imports System.Data.SqlServerCe

Module PMEngineCommon

    ''' <summary>
    ''' WithEvents lets Handles clauses react to the engine's events; assigning a different PMEngine
    ''' rewires them to the new instance.
    ''' </summary>
    Friend WithEvents EngineObj As PMEngine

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

    Friend Sub SetMeasurementTAs(ByVal Connection As SqlCeConnection)

    End Sub

    Friend Sub SetSystemTAs()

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
    Friend Sub SetAppHelpFile(ByVal HelpFile As String)

    End Sub
    Friend Function HelpPath() As String
    End Function

    Friend Function HelpTopicPrefix() As String
    End Function

#End Region

#End Region

#Region "Helper Functions"

    Friend Function DLLPath() As String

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
