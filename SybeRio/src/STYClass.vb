''' <summary>
''' Checks that a stored license code matches a value computed from a camera serial number, using
''' one STYSettings for the engine and an optional one for the application. IsSecurityOK resolves
''' the serial number into mSystemSN. It then compares SecureCalc's expected code with the code that
''' ReadLicenseCode decodes through SecureLicenseCd, and opens a LicenseEntryForm when they differ.
''' UpdateLicenseCd encodes a code and writes it under the same key, so mSystemSN must be set by
''' IsSecurityOK first.
''' </summary>
Public Class STYSettings
    Public Enum CalculationTypeEnum
        Bit32
        Bit64
    End Enum


    ''' <summary>
    ''' Bit32 computes the SecureCalc argument in Single precision and Bit64 in Double, so the two
    ''' can give different codes for identical inputs.
    ''' </summary>
    Public Property CalculationType As CalculationTypeEnum = CalculationTypeEnum.Bit32
    Private mApplicationTitle As String
    Private mVersion As Integer
    Private mProductCode As Integer
    ''' <summary>
    ''' ParmA through ParmE are the coefficients of the SecureCalc formula.
    ''' </summary>
    Private mParmA As Integer
    Private mParmB As Single
    Private mParmC As Single
    Private mParmD As Single
    Private mParmE As Single
    Private mSTYType As Integer
    Private mShowNotice As Boolean
    Private mNotice As String
    Private mRequireCID As Boolean
    Private mCID As Integer
    Private mCIDtoEngine As Boolean
    Private mDisplayName As String = ""

    ''' <summary>
    ''' ApplicationTitle and Version form part of the stored license entry's name, so changing
    ''' either makes a saved code unfindable and it reads as 0.
    ''' </summary>
    Public Property ApplicationTitle() As String
        Get
            Return mApplicationTitle
        End Get
        Set(value As String)
            mApplicationTitle = value
        End Set
    End Property

    Public Property Version() As Integer
        Get
            Return mVersion
        End Get
        Set(value As Integer)
            mVersion = value
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            Return mProductCode
        End Get
        Set(value As Integer)
            mProductCode = value
        End Set
    End Property

    Public Property ParmA() As Integer
        Get
            Return mParmA
        End Get
        Set(value As Integer)
            mParmA = value
        End Set
    End Property

    Public Property ParmB() As Single
        Get
            Return mParmB
        End Get
        Set(value As Single)
            mParmB = value
        End Set
    End Property

    Public Property ParmC() As Single
        Get
            Return mParmC
        End Get
        Set(value As Single)
            mParmC = value
        End Set
    End Property

    Public Property ParmD() As Single
        Get
            Return mParmD
        End Get
        Set(value As Single)
            mParmD = value
        End Set
    End Property

    Public Property ParmE() As Single
        Get
            Return mParmE
        End Get
        Set(value As Single)
            mParmE = value
        End Set
    End Property

    Public Property STYType() As Integer
        Get
            Return mSTYType
        End Get
        Set(value As Integer)
            mSTYType = value
        End Set
    End Property

    Public Property ShowNotice() As Boolean
        Get
            Return mShowNotice
        End Get
        Set(value As Boolean)
            mShowNotice = value
        End Set
    End Property

    Public Property Notice() As String
        Get
            Return mNotice
        End Get
        Set(value As String)
            mNotice = value
        End Set
    End Property

    Public Property RequireCID() As Boolean
        Get
            Return mRequireCID
        End Get
        Set(value As Boolean)
            mRequireCID = value
        End Set
    End Property

    Public Property CID() As Integer
        Get
            Return mCID
        End Get
        Set(value As Integer)
            mCID = value
        End Set
    End Property

    Public Property CIDtoEngine() As Boolean
        Get
            Return mCIDtoEngine
        End Get
        Set(value As Boolean)
            mCIDtoEngine = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
        Set(value As String)
            mDisplayName = value
        End Set
    End Property
End Class

Public Class STYClass
    Private mSystemSN As String = ""
    ''' <summary>
    ''' WithEvents lets LicenseCodeEntry_UserCanceled handle the form's UserCanceled event.
    ''' </summary>
    Private WithEvents LicenseCodeEntry As LicenseEntryForm
    Private UserCanceled As Boolean = False
    Private mAppSTYSetting As STYSettings
    Private mEngineSTYSetting As STYSettings
    Private mLicenseCdEngine As Integer
    Private mLicenseCdApp As Integer
    ''' <summary>
    ''' A nonzero value here takes precedence over the serial number stored in the settings
    ''' database.
    ''' </summary>
    Private mCameraDBSerialNbr As Integer = 0
    Private mCameraID As Integer


    Public Property AppSTYSetting() As STYSettings
        Get
            Return mAppSTYSetting
        End Get
        Set(value As STYSettings)
            mAppSTYSetting = value
        End Set
    End Property

    Public Property EngineSTYSetting() As STYSettings
        Get
            Return mEngineSTYSetting
        End Get
        Set(value As STYSettings)
            mEngineSTYSetting = value
        End Set
    End Property

    Public Property CameraDBSerialNbr() As Integer
        Get
            Return mCameraDBSerialNbr
        End Get
        Set(value As Integer)
            mCameraDBSerialNbr = value
        End Set
    End Property

    Public Property CameraID() As Integer
        Get
            Return mCameraID
        End Get
        Set(value As Integer)
            mCameraID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 when the checks pass and -2 for an empty serial number. It returns -3 when Val
    ''' reads the serial as 0, and -1 on a canceled dialog or any exception, including an unassigned
    ''' EngineSTYSetting.
    ''' </summary>
    Public Function IsSecurityOK(DBSettings As DBSettings) As Long

        Try
            Dim Temp1 As Long
            Dim Temp2 As Long

            If Not mCameraDBSerialNbr = 0 Then
                mSystemSN = CStr(mCameraDBSerialNbr)
            Else
                ' The default "0" makes a missing entry fail the Val check with -3.
                mSystemSN = DBSettings.GetSetting("Camera", "CameraSerialNumber", "0")
            End If

            If mSystemSN.Length = 0 Then Return -2
            If Val(mSystemSN) = 0 Then Return -3
            '   security for engine version
            Temp1 = SecureCalc(mCameraDBSerialNbr, mEngineSTYSetting)
            mLicenseCdEngine = ReadLicenseCode(DBSettings, mEngineSTYSetting)
            ' A missing or undecodable stored code reads as 0 and so always opens the entry
            ' dialog; any non-negative result from EnterLicenseCode lets the check continue.
            If mLicenseCdEngine = 0 Or mLicenseCdEngine <> Temp1 Then
                If EnterLicenseCode(DBSettings) < 0 Then Return -1
            End If
            '   security for application version
            If Not mAppSTYSetting Is Nothing Then
                Temp2 = SecureCalc(mCameraDBSerialNbr, mAppSTYSetting)
                mLicenseCdApp = ReadLicenseCode(DBSettings, AppSTYSetting)
                If mLicenseCdApp = 0 Or mLicenseCdApp <> Temp2 Then
                    If EnterLicenseCode(DBSettings) < 0 Then Return -1
                End If
            End If

            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The entry is in section "System", named by title, version, "_" and mSystemSN; for example,
    ''' title "App", version 3 and serial "1234" give "App3_1234". An empty entry or one that fails
    ''' to decode returns 0.
    ''' </summary>
    Private Function ReadLicenseCode(DBSettings As DBSettings, STYSettingObj As STYSettings) As Integer
        Dim LCode As Integer
        Dim LCodeStr As String
        Dim VendorKey As String
        Dim ValueStr As String

        '   get security code
        VendorKey = "System"
        ValueStr = STYSettingObj.ApplicationTitle + Format(STYSettingObj.Version, "") + "_" + mSystemSN
        LCodeStr = DBSettings.GetSetting(VendorKey, ValueStr, "")
        If LCodeStr.Length = 0 Then
            ReadLicenseCode = 0
            Exit Function
        End If

        Try
            SecureLicenseCd(LCodeStr, LCode)
            ReadLicenseCode = LCode
        Catch
            ReadLicenseCode = 0
        End Try

    End Function

    ''' <summary>
    ''' UserCanceled is reset first because only the cancel event sets it. The function returns -2
    ''' on cancel and otherwise the current mLicenseCdEngine.
    ''' </summary>
    Public Function EnterLicenseCode(DBSettings As DBSettings) As Integer
        UserCanceled = False
        LicenseCodeEntry = New LicenseEntryForm(Me, DBSettings)
        LicenseCodeEntry.ShowDialog()
        If UserCanceled Then
            EnterLicenseCode = -2
        Else
            Return mLicenseCdEngine
        End If
    End Function

    ''' <summary>
    ''' Encodes when SecureLicCd is empty and decodes otherwise, writing back through the ByRef
    ''' parameters. Example: Rdm 12345678 and code 50000 give 50000 - 12345 = 37655, then the string
    ''' "123456783765508" ending in Rdm's digit count. Decoding reads 8 from the last two characters
    ''' and takes the 5 characters after position 8 ("37655"). It then adds back the leading 12345
    ''' to return 50000.
    ''' </summary>
    Friend Sub SecureLicenseCd(ByRef SecureLicCd As String, ByRef LicenseCd As Integer)
        Dim LPart1, Rdm As Integer

        If Len(SecureLicCd) = 0 Then
            '   create secure license code
            Randomize()
            ' Rnd lies in [0, 1), so after rounding Rdm is between 1 and 100000000, whose digit
            ' count fits the two appended digits.
            Rdm = CInt(99999999.0 * Rnd()) + 1
            LPart1 = Val(Left(Format(Rdm, ""), 5))
            LPart1 = LicenseCd - LPart1
            SecureLicCd = Format(Rdm, "") & Format(LPart1, "") _
                & Format(Len(Format(Rdm, "")), "00")
        Else
            '   turn code into license code
            LPart1 = Val(Left(SecureLicCd, 5))
            LicenseCd = Val(Mid(SecureLicCd, Val(Right(SecureLicCd, 2)) + 1, Len(SecureLicCd) - Val(Right(SecureLicCd, 2)) - 2))
            LicenseCd = LicenseCd + LPart1
        End If
    End Sub

    ''' <summary>
    ''' Result is ParmA * (|sin(ParmB * SerialNbr * (ProductCode + Version) / 100000 + ParmC)| +
    ''' ParmD) * digits + ParmE, where digits counts the characters of SerialNbr, so 123456 gives 6.
    ''' The value is rounded to Integer on assignment. Overflow or a missing settings object is
    ''' caught and yields 0.
    ''' </summary>
    Friend Function SecureCalc(SerialNbr As Integer, STYSettingObj As STYSettings) As Integer
        Dim Result As Integer

        Try
            Dim Product As Integer = STYSettingObj.ProductCode + STYSettingObj.Version
            If STYSettingObj.CalculationType = STYSettings.CalculationTypeEnum.Bit32 Then
                Result = STYSettingObj.ParmA * _
                    (Math.Abs(Math.Sin(STYSettingObj.ParmB * CSng(CSng(SerialNbr) * Product) / 100000 + STYSettingObj.ParmC)) + STYSettingObj.ParmD) * _
                    Len(Format(SerialNbr, "")) + STYSettingObj.ParmE
            Else : Result = STYSettingObj.ParmA *
                (Math.Abs(Math.Sin(STYSettingObj.ParmB * (CDbl(SerialNbr) * Product) / 100000 + STYSettingObj.ParmC)) + STYSettingObj.ParmD) *
                Len(Format(SerialNbr, "")) + STYSettingObj.ParmE
            End If
            Return Result
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' CInt throws on non-numeric text, and nothing here catches it. The encoded code is saved
    ''' under the name ReadLicenseCode looks up, and the serial number is saved as LastSerialNbr.
    ''' </summary>
    Friend Sub UpdateLicenseCd(DBSettings As DBSettings, LicenseCd As String, STYSettingObj As STYSettings)
        Dim SecureLicCd As String = ""
        Dim LicSecurity As Integer = CInt(LicenseCd)

        SecureLicenseCd(SecureLicCd, LicSecurity)
        DBSettings.SaveSetting("System", STYSettingObj.ApplicationTitle +
                               Format(STYSettingObj.Version, "") + "_" + mSystemSN, SecureLicCd)
        '   save serial number for next time
        DBSettings.SaveSetting("System", "LastSerialNbr", Format(mSystemSN, ""))

    End Sub

    Private Sub LicenseCodeEntry_UserCanceled() Handles LicenseCodeEntry.UserCanceled
        UserCanceled = True
    End Sub
End Class
