''' <summary>
''' The headlamp test settings ECERegPassingBeam reads, for the right-hand and left-hand traffic
''' lamps, from the shared settings database (category ECERegulation); a lamp is measured at 25 m
''' unless set otherwise.
''' </summary>
Module HeadlampSettings

    Private Const Category As String = "ECERegulation"

    Private Function Read(ByVal Setting As String, ByVal [Default] As String) As String
        If SybeRio.DBSettings.SharedSettings Is Nothing Then Return [Default]
        Return SybeRio.DBSettings.SharedSettings.GetSetting(Category, Setting, [Default])
    End Function

    Public ReadOnly Property RH_DUTDistance_mm As Single
        Get
            Return CSng(Val(Read("RH_DUTDistance_mm", "25000")))
        End Get
    End Property

    Public ReadOnly Property LH_DUTDistance_mm As Single
        Get
            Return CSng(Val(Read("LH_DUTDistance_mm", "25000")))
        End Get
    End Property

    Public ReadOnly Property RH_ApplyProjection As Boolean
        Get
            Return CBool(Read("RH_ApplyProjection", "False"))
        End Get
    End Property

    Public ReadOnly Property LH_ApplyProjection As Boolean
        Get
            Return CBool(Read("LH_ApplyProjection", "False"))
        End Get
    End Property

    ''' <summary>
    ''' The lamp class (0 class A, 1 class B).
    ''' </summary>
    Public ReadOnly Property RH_HeadLampClass As Integer
        Get
            Return CInt(Val(Read("RH_HeadLampClass", "0")))
        End Get
    End Property

    Public ReadOnly Property LH_HeadLampClass As Integer
        Get
            Return CInt(Val(Read("LH_HeadLampClass", "0")))
        End Get
    End Property

End Module
