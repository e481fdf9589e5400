''' <summary>
''' The messages of the multi-point calibration (kept in Strings.resx).
''' </summary>
Module MessageStrings

    ''' <summary>
    ''' Each property reads its text from the resources on every get, so a message is never cached
    ''' and follows the resource lookup's current culture.
    ''' </summary>
    Friend ReadOnly Property UnsupportedMPCType As String
        Get
            Return My.Resources.Strings.UnsupportedMPCType
        End Get
    End Property

    Friend ReadOnly Property NullReferenceMeasurement As String
        Get
            Return My.Resources.Strings.NullReferenceMeasurement
        End Get
    End Property

    Friend ReadOnly Property EmptyMeasurement As String
        Get
            Return My.Resources.Strings.EmptyMeasurement
        End Get
    End Property

End Module
