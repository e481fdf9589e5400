Imports SybeRio
Imports System.Data.SqlServerCe
Imports System.Drawing
Imports System.Math
Imports RiOleDb


Namespace Calibration

    ''' <summary>
    ''' Colour-shift calibration: per-filter dot positions and per-filter correction arrays, each
    ''' slot addressed by filter number 0 to 9.
    ''' </summary>
    Class ColorShiftCorrection

        Private mDescription As String
        ''' <summary>
        ''' Outer index is the filter number, with ten slots (0 to 9) after Initialize. A slot stays
        ''' Nothing until it is filled.
        ''' </summary>
        Private mCorrectionArray()(,) As PointF    'Filter, X,Y
        Private mReferenceFilter As Integer
        Private mLastChangedDate As Date
        Private mID As Integer
        ''' <summary>
        ''' Uses the same filter numbering as mCorrectionArray, so slot n of both arrays refers to
        ''' the same filter.
        ''' </summary>
        Private mDotPositions()(,) As PointF        'Dot center positions from which the correction array is generated. [MeasuredDot(x) or Experimental(y)]

        Public Sub WritetoDatabase()

            ' A new correction is first recorded in the ColorShiftCorrection table.
            If mID = 0 Then
                Using connection As SqlCeConnection = SQL_DBClass.OpenConnection(),
                      command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "INSERT INTO [ColorShiftCorrection] ([Description], [CameraID], [CalibrationDate], [ReferenceFilter], [NbrPoints]) VALUES (@Description, @CameraID, @CalibrationDate, @ReferenceFilter, @NbrPoints)")
                    command.Parameters.AddWithValue("@Description", If(mDescription, ""))
                    command.Parameters.AddWithValue("@CameraID", CameraInformationCls.GetInstance.CameraID)
                    command.Parameters.AddWithValue("@CalibrationDate", Now)
                    command.Parameters.AddWithValue("@ReferenceFilter", mReferenceFilter)
                    command.Parameters.AddWithValue("@NbrPoints", DotPositions(ReferenceFilter).Length)
                    command.ExecuteNonQuery()
                    command.CommandText = "SELECT MAX([ID]) FROM [ColorShiftCorrection]"
                    command.Parameters.Clear()
                    mID = CInt(command.ExecuteScalar)
                End Using
                mLastChangedDate = Now
            End If

            ' The Boolean picks which pair is stored: False with the X curves, True with the Y
            ' curves. Each pair is row 10 of filters 1 and 2 measured against the reference
            ' filter.
            GAImageFileDBClass.SaveTo_ColorShiftFilterImage(mID, ReferenceFilter, False, GetXCrv(DotPositions(ReferenceFilter), DotPositions(1), 10), GAImageFileDBClass.GetXCrv(DotPositions(ReferenceFilter), DotPositions(2), 10))
            GAImageFileDBClass.SaveTo_ColorShiftFilterImage(mID, ReferenceFilter, True, GetYCrvMeas(DotPositions(ReferenceFilter), DotPositions(1), 10), GAImageFileDBClass.GetYCrvMeas(DotPositions(ReferenceFilter), DotPositions(2), 10))

        End Sub

        ''' <summary>
        ''' DotPos is indexed (column, row) and Xloc/Yloc (row, column), so this transposes. The
        ''' grid size of 16 columns by 20 rows is fixed, so DotPos needs bounds of at least (15,19)
        ''' and Xloc/Yloc at least (19,15).
        ''' </summary>
        Private Sub PutDotsIntoXYArrays(ByVal DotPos As PointF(,), ByRef Xloc As Single(,), ByRef Yloc As Single(,))

            'Move a (,) PointF array into two (,) single arrays

            Dim i As Integer
            Dim j As Integer

            For j = 0 To 15  'Cols
                For i = 0 To 19  'rows
                    Xloc(i, j) = DotPos(j, i).X
                    Yloc(i, j) = DotPos(j, i).Y
                Next
            Next

        End Sub

        ''' <summary>
        ''' Inverse of PutDotsIntoXYArrays, with the same fixed 16 by 20 grid and the same bound
        ''' requirements.
        ''' </summary>
        Private Sub PutXYArraysIntoDots(ByRef DotPos As PointF(,), ByVal Xloc As Single(,), ByVal Yloc As Single(,))

            'Move two (,) single arrays into a (,) PointF array

            Dim i As Integer
            Dim j As Integer

            For j = 0 To 15  'Cols
                For i = 0 To 19  'rows
                    DotPos(j, i).X = Xloc(i, j)
                    DotPos(j, i).Y = Yloc(i, j)
                Next
            Next

        End Sub

        ''' <summary>
        ''' Reads the correction mID: its description, reference filter and date, and the shift
        ''' curves WritetoDatabase saved for each filter.
        ''' </summary>
        Private Sub ReadFromDatabase()

            Using connection As SqlCeConnection = SQL_DBClass.OpenConnection(),
                  command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "SELECT [Description], [ReferenceFilter], [CalibrationDate] FROM [ColorShiftCorrection] WHERE [ID] = @ID")
                command.Parameters.AddWithValue("@ID", mID)
                Using reader As SqlCeDataReader = command.ExecuteReader()
                    If Not reader.Read() Then Throw New ApplicationException("There is no color shift correction " & CStr(mID) & ".")
                    mDescription = If(reader.IsDBNull(0), "", CStr(reader(0)))
                    mReferenceFilter = If(reader.IsDBNull(1), 0, Convert.ToInt32(reader(1)))
                    If Not reader.IsDBNull(2) Then mLastChangedDate = CDate(reader(2))
                End Using
                command.CommandText = "SELECT [FilterPosition], [XCurve], [YCurve] FROM [ColorShiftPoints] WHERE [ColorShiftCorrectionID] = @ID"
                Using reader As SqlCeDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim filter As Integer = Convert.ToInt32(reader(0))
                        If reader.IsDBNull(1) OrElse reader.IsDBNull(2) Then Continue While
                        mXShiftCurves(filter) = CurveFromBytes(CType(reader(1), Byte()))
                        mYShiftCurves(filter) = CurveFromBytes(CType(reader(2), Byte()))
                    End While
                End Using
            End Using

        End Sub

        ''' <summary>
        ''' A curve as SaveTo_ColorShiftFilterImage stores it: X and Y of each point, as Singles.
        ''' </summary>
        Private Shared Function CurveFromBytes(ByVal Bytes() As Byte) As PointF()
            Dim curve(Bytes.Length \ 8 - 1) As PointF
            For i As Integer = 0 To curve.Length - 1
                curve(i) = New PointF(BitConverter.ToSingle(Bytes, i * 8), BitConverter.ToSingle(Bytes, i * 8 + 4))
            Next
            Return curve
        End Function

        ''' <summary>
        ''' By filter number, the shift along X and along Y of the filter's frame against the
        ''' reference filter's, against X: a point per dot of a row of the dot grid (GetXCrv,
        ''' GetYCrvMeas), as read from the database.
        ''' </summary>
        Private ReadOnly mXShiftCurves(9)() As PointF
        Private ReadOnly mYShiftCurves(9)() As PointF

        ''' <summary>
        ''' Moves the image of filter FilterNbr onto the reference filter's: each pixel takes the
        ''' value the filter's frame has where it shows the reference's point, the shifts taken
        ''' between the dots of the curves (beyond the image's edge, its edge). A filter the
        ''' correction has no curves for stays as it is.
        ''' </summary>
        Friend Sub CorrectShift(ByVal ImageF As RiImageF, ByVal FilterNbr As Integer)
            If FilterNbr < 0 OrElse FilterNbr > mXShiftCurves.GetUpperBound(0) OrElse mXShiftCurves(FilterNbr) Is Nothing Then Return
            Dim source(,) As Single = ImageF.GetImageArray
            Dim lastCol As Integer = source.GetUpperBound(0)
            Dim lastRow As Integer = source.GetUpperBound(1)
            Dim corrected(lastCol, lastRow) As Single
            For c As Integer = 0 To lastCol
                Dim x As Integer = Math.Min(Math.Max(c + CInt(Math.Round(ShiftAt(mXShiftCurves(FilterNbr), c))), 0), lastCol)
                Dim dy As Integer = CInt(Math.Round(ShiftAt(mYShiftCurves(FilterNbr), c)))
                For r As Integer = 0 To lastRow
                    corrected(c, r) = source(x, Math.Min(Math.Max(r + dy, 0), lastRow))
                Next
            Next
            ImageF.ImageArray = corrected
        End Sub

        ''' <summary>
        ''' The shift of a curve (points in order of X) at X: between two points the straight line
        ''' through them, before the first and after the last point that point's shift.
        ''' </summary>
        Private Shared Function ShiftAt(ByVal Curve() As PointF, ByVal X As Single) As Single
            If X <= Curve(0).X Then Return Curve(0).Y
            For i As Integer = 1 To Curve.Length - 1
                If X <= Curve(i).X Then Return Curve(i - 1).Y + (Curve(i).Y - Curve(i - 1).Y) * (X - Curve(i - 1).X) / (Curve(i).X - Curve(i - 1).X)
            Next
            Return Curve(Curve.Length - 1).Y
        End Function

        ''' <summary>
        ''' ReDim (9) gives ten slots, 0 through 9. Any FilterNbr outside that range makes the
        ''' indexed properties throw IndexOutOfRangeException.
        ''' </summary>
        Private Sub Initialize()
            ReDim mCorrectionArray(9)
            ReDim mDotPositions(9)
        End Sub


        Public Property Description() As String
            Get
                Return mDescription
            End Get
            Set(ByVal value As String)
                mDescription = value
            End Set
        End Property
        ''' <summary>
        ''' Default property, so obj(n) reads filter n. Generation is only attempted while the slot
        ''' is Nothing.
        ''' </summary>
        Default ReadOnly Property CorrectionArray(ByVal FilterNbr As Integer) As PointF(,)
            Get
                If mCorrectionArray(FilterNbr) Is Nothing Then GenerateDistortionArray(FilterNbr)
                Return mCorrectionArray(FilterNbr)
            End Get
        End Property
        Public Property ReferenceFilter() As Integer
            Get
                Return mReferenceFilter
            End Get
            Set(ByVal value As Integer)
                mReferenceFilter = value
            End Set
        End Property
        Public Property LastChangedDate() As Date
            Get
                Return mLastChangedDate
            End Get
            Set(ByVal value As Date)
                mLastChangedDate = value
            End Set
        End Property
        Public Property ID() As Integer
            Get
                Return mID
            End Get
            Set(ByVal value As Integer)
                mID = value
            End Set
        End Property
        ''' <summary>
        ''' Only the array reference is stored. Later changes the caller makes to that array show up
        ''' here.
        ''' </summary>
        Public Property DotPositions(ByVal FilterNbr As Integer) As PointF(,)
            Get
                Return mDotPositions(FilterNbr)
            End Get
            Set(ByVal value As PointF(,))
                mDotPositions(FilterNbr) = value
            End Set
        End Property

        Public Sub CorrectColorShift(ByRef ImageF As RiImageF, ByVal MeasurementSetup As MeasurementSetup)


            If MeasurementSetup.Colorimetric Then
                ' The same Target array picks the LUT and is handed to the correction, so both
                ' work from identical values.
                Dim Target As Single() = {0.31, 0.376, 117}
                TelriLor.Colorimetry.RelativeColorMatching.ColorShiftCorrectionFilterLIst(ImageF, LUTManager.ColorLUT(Target), Target)

            Else
                TelriLor.Colorimetry.RelativeColorMatching.ColorShiftCorrectionNonTristimulus(ImageF, LUTManager.ColorLUT())
            End If

        End Sub

        Private Function GenerateDistortionArray(ByVal FilterNbr As Integer) As PointF(,)

            If Not CheckDots(mDotPositions(mReferenceFilter), mDotPositions(FilterNbr)) Then Return mCorrectionArray(FilterNbr)

            Dim i As Integer
            Dim Yarray As PointF()()
            Dim ref_index As Integer

            ReDim Yarray(0 To mDotPositions(mReferenceFilter).GetUpperBound(1))
            ref_index = mReferenceFilter
            ' Indexed (column, row) as the dots: the dot's X and the filter's shift along Y there.
            ReDim mCorrectionArray(FilterNbr)(mDotPositions(ref_index).GetUpperBound(0), Yarray.Length - 1)

            For i = 0 To Yarray.Length - 1
                Yarray(i) = GetYCrvMeas(DotPositions(ref_index), DotPositions(FilterNbr), i)
                For j As Integer = 0 To Yarray(i).Length - 1
                    mCorrectionArray(FilterNbr)(j, i) = Yarray(i)(j)
                Next
            Next
            Return mCorrectionArray(FilterNbr)

        End Function

        Private Function CheckDots(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,)) As Boolean

            Return Dots1 IsNot Nothing AndAlso Dots2 IsNot Nothing

        End Function

        Private Function GetXCrv(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,), ByVal RowIndex As Integer) As PointF()
            Return GAImageFileDBClass.GetXCrv(Dots1, Dots2, RowIndex)
        End Function
        Private Function GetYCrvMeas(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,), ByVal RowIndex As Integer) As PointF()
            Return GAImageFileDBClass.GetYCrvMeas(Dots1, Dots2, RowIndex)
        End Function
        Private Function GetYCrvExp(ByVal Dots1 As PointF(,), ByVal RowIndex As Integer) As PointF()
            ' The expected curve: no shift along Y at any dot of the row.
            Dim curve(Dots1.GetLength(0) - 1) As PointF
            For j As Integer = 0 To curve.Length - 1
                curve(j) = New PointF(Dots1(j, RowIndex).X, 0)
            Next
            Return curve
        End Function

        Public Sub New()

            Initialize()

        End Sub

        ''' <summary>
        ''' The correction saved in the calibration database under ID.
        ''' </summary>
        Public Sub New(ByVal ID As Integer)

            Initialize()
            mID = ID
            ReadFromDatabase()

        End Sub

        ''' <summary>
        ''' The dots of each filter's frame (Frames indexed by filter): a grid of 16 columns by 20
        ''' rows spread over the frame, each dot where the reference filter's frame around it matches
        ''' the filter's frame best (its brightness relative to the mean, searched over 2 pixels
        ''' each way).
        ''' </summary>
        Friend Sub MeasureDots(ByVal Frames() As RiImageF)
            Dim reference(,) As Single = Frames(mReferenceFilter).GetImageArray
            Dim cols As Integer = reference.GetLength(0)
            Dim rows As Integer = reference.GetLength(1)
            Const Half As Integer = 6
            Const Search As Integer = 2
            For filter As Integer = 0 To Math.Min(Frames.Length, mDotPositions.Length) - 1
                If Frames(filter) Is Nothing Then Continue For
                Dim pixels(,) As Single = Frames(filter).GetImageArray
                Dim dots(15, 19) As PointF
                For column As Integer = 0 To 15
                    For row As Integer = 0 To 19
                        Dim x As Integer = Half + Search + CInt((cols - 2 * (Half + Search) - 1) * column / 15)
                        Dim y As Integer = Half + Search + CInt((rows - 2 * (Half + Search) - 1) * row / 19)
                        Dim best As New Point(0, 0)
                        Dim bestDifference As Double = Double.MaxValue
                        For dx As Integer = -Search To Search
                            For dy As Integer = -Search To Search
                                Dim difference As Double = BlockDifference(reference, pixels, x, y, dx, dy, Half)
                                If difference < bestDifference Then
                                    bestDifference = difference
                                    best = New Point(dx, dy)
                                End If
                            Next
                        Next
                        dots(column, row) = New PointF(x + best.X, y + best.Y)
                    Next
                Next
                DotPositions(filter) = dots
            Next
        End Sub

        ''' <summary>
        ''' How much the block around (X, Y) of Reference differs from the block around (X + DX,
        ''' Y + DY) of Pixels, each relative to its mean.
        ''' </summary>
        Private Shared Function BlockDifference(ByVal Reference(,) As Single, ByVal Pixels(,) As Single, ByVal X As Integer, ByVal Y As Integer, ByVal DX As Integer, ByVal DY As Integer, ByVal Half As Integer) As Double
            Dim referenceSum, pixelSum As Double
            For i As Integer = -Half To Half
                For j As Integer = -Half To Half
                    referenceSum += Reference(X + i, Y + j)
                    pixelSum += Pixels(X + DX + i, Y + DY + j)
                Next
            Next
            If referenceSum = 0 OrElse pixelSum = 0 Then Return Math.Abs(referenceSum - pixelSum)
            Dim difference As Double
            For i As Integer = -Half To Half
                For j As Integer = -Half To Half
                    difference += Math.Abs(Reference(X + i, Y + j) / referenceSum - Pixels(X + DX + i, Y + DY + j) / pixelSum)
                Next
            Next
            Return difference
        End Function

    End Class


End Namespace
