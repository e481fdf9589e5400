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

        Private Sub ReadFromDatabase()


            SQL_DBClass.RaiseError("Code to read Standard FileInformation while saving fails")

        End Sub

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

            If Not CheckDots(mDotPositions(mReferenceFilter), mDotPositions(0)) Then Return mCorrectionArray(FilterNbr)

            Dim i As Integer
            Dim Yarray As PointF()()
            Dim ref_index As Integer

            ReDim Yarray(0 To 15)
            ref_index = mReferenceFilter

            For i = 0 To 15
                Yarray(0) = GetYCrvMeas(DotPositions(ref_index), DotPositions(ref_index), i)
            Next
            Return mCorrectionArray(FilterNbr)

        End Function

        Private Function CheckDots(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,)) As Boolean

            Return True

        End Function

        Private Function GetXCrv(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,), ByVal RowIndex As Integer) As PointF()

        End Function
        Private Function GetYCrvMeas(ByVal Dots1 As PointF(,), ByVal Dots2 As PointF(,), ByVal RowIndex As Integer) As PointF()

        End Function
        Private Function GetYCrvExp(ByVal Dots1 As PointF(,), ByVal RowIndex As Integer) As PointF()

        End Function

        Public Sub New()

            Initialize()

        End Sub

    End Class


End Namespace
