Imports SybeRio
Imports System.Data.SqlServerCe
Imports System.Math
Imports RiOleDb
Namespace Calibration.Linearity

    ''' <summary>
    ''' Builds camera linearity lookup tables from raw calibration data and keeps them in a shared
    ''' cache for the life of the process.
    ''' </summary>
    Public Class LinearityClass

        ''' <summary>
        ''' Key is "&lt;binningX&gt;x&lt;binningY&gt;[&lt;speed&gt;]". CStr of the enum gives its
        ''' numeric value, so binning 2 by 4 at speed value 1 gives "2x4[1]".
        ''' </summary>
        Private Shared mCache As New Dictionary(Of String, Short())

        Shared Function GetLinearityLUT(ByVal binningX As Integer, ByVal binningY As Integer,
           ByVal digitizingSpeed As MelroLia.Camera.CameraEnumerators.DigitizingSpeed) As Short()

            Dim loadRawData As Boolean = False

            Dim HashString As String = _
                CStr(binningX) + "x" + CStr(binningY) + "[" + CStr(digitizingSpeed) + "]"

            ' A cache entry does not record the gain it was built for. While the camera gain
            ' differs from 1 by more than 0.001, every call reloads from the database and
            ' overwrites the entry.
            If Not mCache.ContainsKey(HashString) Then

                '------------------------------------------------------------------------
                'Data is not in cache
                '------------------------------------------------------------------------
                'Get Linearity from DB
                '------------------------------------------------------------------------
                loadRawData = True
            Else

                '------------------------------------------------------------------------
                'Need to Check Linearity against Gain Setting
                '------------------------------------------------------------------------
                Dim gainSetting As Integer = 1

                ' A fresh CameraSettings is created on each call, so the gain is read anew every
                ' time.
                Dim camerassn As New CameraSettings()
                'If the approximate gainSetting differs from camera gain setting then get different set of data
                If Abs(camerassn.OE_IntGainSetting - gainSetting) > 0.001 Then
                    '------------------------------------------------------------------------
                    'Load new rawdata which compares to setup
                    '------------------------------------------------------------------------
                    loadRawData = True

                End If
            End If

            '------------------------------------------------------------------------
            'If Raw Data is Requested
            '------------------------------------------------------------------------
            If loadRawData Then
                '------------------------------------------------------------------------
                'Load in raw data
                '------------------------------------------------------------------------
                Dim df2Darray As Single(,) = GetLinearityRawData(binningX, binningY, digitizingSpeed)

                '------------------------------------------------------------------------
                'Create LUT from raw data
                '------------------------------------------------------------------------
                Dim linearityLUT As Short() = CreateLinearityLUT(df2Darray, CShort(10000))

                '------------------------------------------------------------------------
                'Place LUT in Cache
                '------------------------------------------------------------------------
                mCache(HashString) = linearityLUT

            End If

            ' The key is always present here: it either was cached already or was just stored.
            Return mCache(HashString)
        End Function

        ''' <summary>
        ''' Finds the CameraGainCalibration row matching binning and speed, then loads its raw data
        ''' by Id.
        ''' </summary>
        Public Shared Function GetLinearityRawData(ByVal binningX As Integer, ByVal binningY As Integer,
            ByVal digitizingSpeed As MelroLia.Camera.CameraEnumerators.DigitizingSpeed) As Single(,)

            '------------------------------------------------------------------------
            '*Retrieve Scaled Linearity Matrix and populate variables
            '------------------------------------------------------------------------

            Dim record As New Namevalues()

            Dim pmarr() As String = {
                "BinningX",
                CStr(binningX),
                "BinningY",
                CStr(binningY),
                "DigitizingSpeed",
                CStr(digitizingSpeed)}

            Dim data() As String = {"Id"}

            Dim rdr As SqlCeDataReader
            rdr = SQL_DBClass.SelectRead(SQL_DBClass.GenericTable.CameraGainCalibration.ToString, data, pmarr)
            Dim success As Boolean = True

            success = rdr.Read()
            ' Debug.Assert runs only in debug builds. In a release build a missing row shows up as
            ' a failure at the GetInt32 call below.
            System.Diagnostics.Debug.Assert(success)

            Dim id As Integer
            ' Closed before the next SelectRead reuses the same variable for a new reader.
            Try
                id = rdr.GetInt32(0)
            Finally
                rdr.Close()
            End Try

            '* Select Base Calibration into reader
            rdr = SQL_DBClass.SelectRead(SQL_DBClass.GenericTable.CalibrationBase.ToString, data, record.pmarr)

            success = rdr.Read()
            System.Diagnostics.Debug.Assert(success And Len(rdr.GetString(0)) > 0)

            rdr.Close()

            Return GAImageFileDBClass.LoadRawData(id)
        End Function
        Private Shared Function IsIncreasing(ByVal data As Single(,)) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Writes the GainCalibration values first, then switches to the base calibration table.
        ''' The raw data is stored last because it is attached to the Id set by the final
        ''' Associateid.
        ''' </summary>
        Public Shared Sub WriteLinearityLUT(ByVal binningX As Integer, ByVal binningY As Integer, ByVal digitizingSpeed As MelroLia.Camera.CameraEnumerators.DigitizingSpeed, ByVal data As Single(,))
            Dim record As New Namevalues()

            '------------------------------------------------------------------------
            '*Retrieve Scaled Linearity Matrix and populate variables
            '------------------------------------------------------------------------
            'This deletes the Linearity matrix from the GainCalibration Table
            record.valueobj = 19
            record.UpdateName = CStr(binningX) + "x" + CStr(binningY) + "[" + "]"          'This is the name to be stored in the name table

            '- table name
            record.tableobj = 4          '-GainCalibration Table and association
            record.UpdateName = digitizingSpeed.ToString

            record.AssocTable = 3
            record.Associd = 2

            record.UpdateValue = binningX

            record.Value_Name = "BinningX"
            record.UpdateChanged = True
            record.valueobj = SQL_DBClass.GetTableInfo(record.tableobj, "ValuesTable")
            record.DBOvalue = 8
            record.Associateid()
            '- table name
            record.tableobj = 4          '-GainCalibration Table and association

            record.UpdateValue = binningY

            record.Value_Name = "BinningY"
            record.UpdateChanged = True
            record.valueobj = SQL_DBClass.GetTableInfo(record.tableobj, "ValuesTable")
            record.Associateid()

            '*Insert values into database GainCalibration Table
            record.PMEngineupdate()

            '------------------------------------------------------------------------
            '*Base Calibration table and associations
            '------------------------------------------------------------------------
            record.tableobj = 3
            record.valueobj = 19
            record.Associateid()
            ' record.Id at this point is the one produced by the Associateid call just above.
            GAImageFileDBClass.AddRawData2DSingle(data, record.Id)

        End Sub

        ''' <summary>
        ''' Column y of vData fills LUT entries y*4096 to y*4096 + Maxrow. Each value is slope * x +
        ''' vData(0, y), clamped to 0..MaxVal.
        ''' </summary>
        Private Shared Function CreateLinearityLUT(ByVal vData(,) As Single, ByVal MaxVal As Short) As Short()

            'This function takes a set of vertexes (X,Y) with any independent x domain and interpolates data at all integer X in the range of x.
            'This essentially stretches out polynomial curves fitted to a few measured data points, such as Linearity measurements

            Dim Index As Integer
            Dim Slope As Double

            Dim Maxrow As Integer = vData.GetUpperBound(0)   'counts up from 0 to top
            Dim MaxCol As Integer = vData.GetUpperBound(1)   'counts up from 0 to top

            Dim ColumnX(Maxrow) As Double
            Dim ColumnY(Maxrow) As Double

            '* Make up the Slope Matrix
            Dim SlopeMatrix(Maxrow, MaxCol) As Double
            ' Sized 4096 * MaxCol + Maxrow + 1. Entries past Maxrow in each 4096 block stay zero,
            ' and Maxrow must stay below 4096 or columns overlap.
            Dim LinearityLUT(4096 * MaxCol + Maxrow) As Short

            For x As Integer = 0 To Maxrow
                For y As Integer = 0 To MaxCol
                    For Index = 0 To Maxrow
                        ColumnX(Index) = Index
                        ColumnY(Index) = vData(Index, y)
                    Next
                    Slope = GetLinearitySlopeFromOrigin(ColumnX, ColumnY, 5)
                    SlopeMatrix(x, y) = Slope
                    ' Example: slope 2.5, vData(0, y) 100, x 10 gives 125. CShort rounds halves to
                    ' the even integer.
                    LinearityLUT(y * 4096 + x) = CShort(Max(0, Min(MaxVal, Slope * x + vData(0, y))))
                Next
            Next

            Return LinearityLUT
        End Function

        Private Shared Sub GetLinearityCorrection(ByVal X() As Double, ByVal Y() As Double, ByVal Slope As Double, ByVal Intercept As Double, ByRef Y1() As Double)

            '* This function takes a set of linearity data and returns the the two portions (high and low)
            '* of the curve separated by stretch factor and an intercept. It uses the high value of the
            ' * index to create the polinomial
            Dim NumRows As Integer
            Dim NumData As Integer
            Dim Index As Integer

            NumData = GetLinearitySlopeFromOrigin(X, Y, 5)

            'This correction is to eliminate the residual offset value at full
            Slope = (Y(NumData) + Y(0)) / X(NumData)

            'Apply Slope and Intercept

            If NumData > GAImageFileDBClass.ArraySizeX - 1 Then NumData = GAImageFileDBClass.ArraySizeX - 1
            Y1(0) = Y(0)
            For Index = 0 To 2
                'Take top .63 of the array and fill in with the slope from origin
                For NumRows = CInt(NumData - Index * 0.63 * NumData) To CInt(NumData - (Index + 1) * (0.63 * NumData))
                    Y1(Index) = Y(0) + Slope * X(NumRows)
                Next
            Next


        End Sub
        ''' <summary>
        ''' Sums Y from index 0 through PercentRange percent of the element count (inclusive), then
        ''' divides by the full count. Example: 100 elements at 5 percent sums indexes 0 to 5, six
        ''' values, and divides by 100.
        ''' </summary>
        Private Shared Function GetLinearitySlopeFromOrigin(ByVal X() As Double, ByVal Y() As Double, ByVal PercentRange As Single) As Double

            Dim NumberofElements As Integer
            Dim Index As Integer
            Dim TotalY As Double
            'take average over that area starting from origin . . .

            NumberofElements = X.Length
            ' The Single limit is converted to Integer for the loop, rounding to nearest, so 204.8
            ' becomes 205.
            For Index = 0 To PercentRange / 100 * NumberofElements
                TotalY += Y(Index)
            Next

            Return TotalY / NumberofElements
        End Function

    End Class


End Namespace
