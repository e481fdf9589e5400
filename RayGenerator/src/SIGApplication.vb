''' <summary>
''' Application-wide state the measurement readers reach: the open source model and the version of
''' its database.
''' </summary>
Friend Module SIGApplication

    ''' <summary>
    ''' The source model held in gSourceModel.
    ''' </summary>
    Friend ReadOnly Property SourceModel() As SourceModelClass
        Get
            Return gSourceModel
        End Get
    End Property

    ''' <summary>
    ''' The database version of the open source model: RS6 is v60, RS7 v70 and RS8 v80.
    ''' </summary>
    Friend ReadOnly Property RSVersion() As RSMVersionNumber
        Get
            Select Case SourceModel.gRSMModelType
                Case RSMType.RS6
                    Return RSMVersionNumber.v60
                Case RSMType.RS7
                    Return RSMVersionNumber.v70
                Case Else
                    Return RSMVersionNumber.v80
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RS7: sets the attributes of a measurement after its basic info and images are read. Part of
    ''' the RS7 reader, filled with it (SIGMeasurement.ReadRS7BasicInfo).
    ''' </summary>
    Friend Sub SetSIGMeas7FietAttributes(ByVal Meas As SIGMeasurement)
    End Sub

End Module
