''' <summary>
''' The engine of the running program and the host's licence manager, as the calibration forms
''' reach them.
''' </summary>
Module Globals

    Private ReadOnly mLicenseMgr As New LicenseManager

    ''' <summary>
    ''' The engine the program runs (PMEngineCommon.EngineObj), made when first asked for.
    ''' </summary>
    Friend ReadOnly Property PMEngine As PMEngine
        Get
            If EngineObj Is Nothing Then EngineObj = New PMEngine
            Return EngineObj
        End Get
    End Property

    ''' <summary>
    ''' The host's licence manager.
    ''' </summary>
    Friend ReadOnly Property LicenseMgr As LicenseManager
        Get
            Return mLicenseMgr
        End Get
    End Property

End Module
