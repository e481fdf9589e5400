''' <summary>
''' Holds the header values for an IES intensity file as independent get/set properties with no
''' validation, so each value is whatever the caller last set: Nothing for the strings and 0 for the
''' Single values until then. WriteLuminousIntensityDataToIESFile reads it once the measurement is
''' ready. The luminaire and lamp catalog numbers build the output file name. The report number,
''' manufacturer, luminaire catalog number and luminaire description fill the keyword lines, and the
''' lamp description starts the lamp line.
''' </summary>
Public Class IESParams

    Private mFilename As String
	Private mLuminaireCatNbr As String
	Private mLuminaireDescript As String
    Private mLampCatNbr As String
    Private mLampDescript As String

    Private mManufacturer As String
    Private mTestReportNbr As String
    Private mHorizontalIncrement As Single
    Private mVerticalIncrement As Single
    Private mDetectorSize As Single
    Private mLumens As Single
    Private mCandelaMultiplier As Single

    Public Property Filename() As String
        Get
            Return mFilename
        End Get
        Set(ByVal Value As String)
            mFilename = Value
        End Set
    End Property

	''' <summary>
	''' Also the first part of the output name. With "A1" here and lamp "L2", the writer builds
	''' IESSavePath + "RI-A1_L2.ies" and deletes any file already at that path before writing.
	''' </summary>
	Public Property LuminaireCatNbr() As String
            Get
                Return mLuminaireCatNbr
            End Get
            Set(ByVal Value As String)
                mLuminaireCatNbr = Value
            End Set
        End Property

		''' <summary>
		''' Written after "[LUMINAIRE] " as the last keyword line before the angle lists.
		''' </summary>
		Public Property LuminaireDescript() As String
            Get
                Return mLuminaireDescript
            End Get
            Set(ByVal Value As String)
                mLuminaireDescript = Value
            End Set
        End Property


		''' <summary>
		''' Forms the part of the file name after the underscore. Unlike the luminaire number, it
		''' gets no keyword line of its own.
		''' </summary>
		Public Property LampCatNbr() As String
            Get
                Return mLampCatNbr
            End Get
            Set(ByVal Value As String)
                mLampCatNbr = Value
            End Set
        End Property

	''' <summary>
	''' Starts the lamp line, followed by tab-separated values: the vertical angle count, "1m", the
	''' horizontal angle count formatted "0.00", and "1.0".
	''' </summary>
	Public Property LampDescript() As String
		Get
			Return mLampDescript
		End Get
		Set(ByVal Value As String)
			mLampDescript = Value
		End Set
	End Property


	Public Property Manufacturer() As String
            Get
                Return mManufacturer
            End Get
            Set(ByVal Value As String)
                mManufacturer = Value
            End Set
        End Property
        ''' <summary>
        ''' Written after "[TEST] " on the line right after the IESNA:LM-63-2002 format line; the
        ''' manufacturer follows on the next line.
        ''' </summary>
        Public Property TestReportNbr() As String
            Get
                Return mTestReportNbr
            End Get
            Set(ByVal Value As String)
                mTestReportNbr = Value
            End Set
        End Property
        Public Property HorizontalIncrement() As Single
            Get
                Return mHorizontalIncrement
            End Get
            Set(ByVal Value As Single)
                mHorizontalIncrement = Value
            End Set
        End Property
        Public Property VerticalIncrement() As Single
            Get
                Return mVerticalIncrement
            End Get
            Set(ByVal Value As Single)
                mVerticalIncrement = Value
            End Set
        End Property
        Public Property DetectorSize() As Single
            Get
                Return mDetectorSize
            End Get
            Set(ByVal Value As Single)
                mDetectorSize = Value
            End Set
        End Property
        Public Property Lumens() As Single
            Get
                Return mLumens
            End Get
            Set(ByVal Value As Single)
                mLumens = Value
            End Set
        End Property
        Public Property CandelaMultiplier() As Single
            Get
                Return mCandelaMultiplier
            End Get
            Set(ByVal Value As Single)
                mCandelaMultiplier = Value
            End Set
        End Property
End Class
