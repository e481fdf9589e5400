Imports System.Data.SqlServerCe
Imports SybeRio
Imports System.Drawing
Imports System.Math
Imports RiOleDb
Imports TelriLor.Source

Namespace Calibration.LensDistortion

    Class LensDistortionManager

        Private Shared mCache As New Dictionary(Of Integer, PointF(,))

#Region "Master Lens Distortion Cal"

        ''' <summary>
        ''' Evaluates the coefficient table on a grid of nbrOfRegions.X by nbrOfRegions.Y junctions,
        ''' spanning Xmin..Xmax and Ymin..Ymax.
        ''' </summary>
        Friend Shared Function CreateDistortionArrayfromCoefs(ByVal distCoef As LensDistortionManager.DistortionCoefficients(,), _
        ByVal nbrOfRegions As Point, ByVal Xmin As Single, ByVal Xmax As Single, ByVal Ymin As Single, _
        ByVal Ymax As Single) As PointF(,)
            'The start and end points are the edges of the array
            Dim Ystart As Single
            Dim Xstart As Single
            Dim dx As Double
            Dim dy As Double
            Dim NumXdiv As Integer
            Dim NumYdiv As Integer
            Dim colRowDistortionArray As PointF(,)


            NumXdiv = nbrOfRegions.X    'Number of x junctions (Corners of regions)
            NumYdiv = nbrOfRegions.Y    'Number of Y junctions (Corners of regions)
            Xstart = Xmin
            Ystart = Ymin
            ' The spacing puts the first and last junctions exactly on the edges. Example: Xmin 0,
            ' Xmax 100, 5 junctions gives dx 25 and points 0, 25, 50, 75, 100. With fewer than 2
            ' junctions the floating-point division gives Infinity or NaN rather than throwing.
            dx = (Xmax - Xmin) / (NumXdiv - 1)
            dy = (Ymax - Ymin) / (NumYdiv - 1)

            Dim r As Integer
            Dim c As Integer
            Dim Ynumber As Integer
            Dim HorizCrv()() As PointF 'create the horizontal curve array
            Dim CommonArray As PointF()

            ' Rows run to NumYdiv - 1; HorizVertexPoints reuses the last coefficient row past the
            ' end of the table, so neither array is indexed past its end.
            ReDim HorizCrv(0 To NumYdiv)
            ' this is the section to make sure that we don't fall out of the DF array
            For Ynumber = 0 To NumYdiv - 1
                HorizCrv(Ynumber) = HorizVertexPoints(distCoef, 3, NumXdiv, Xstart, dx, Ynumber)
            Next
            'first derivatives, added to the curve
            For Ynumber = 0 To NumYdiv - 1
                CommonArray = HorizVertexPoints(distCoef, 5, NumXdiv, Xstart, dx, Ynumber)
                For c = 0 To NumXdiv - 1
                    HorizCrv(Ynumber)(c).X += CommonArray(c).X
                Next c
            Next
            'Grid points, added to the curve
            For Ynumber = 0 To NumYdiv - 1
                CommonArray = HorizVertexPoints(distCoef, 8, NumXdiv, Xstart, dx, Ynumber)
                For c = 0 To NumXdiv - 1
                    HorizCrv(Ynumber)(c).X += CommonArray(c).X
                Next c
            Next

            For r = 3 To 8
                'Horizontal Interpolation
                ReDim colRowDistortionArray(NumXdiv - 1, NumYdiv - 1)
                For Ynumber = 0 To (NumYdiv - 1)
                    For c = 0 To (NumXdiv - 1)
                        colRowDistortionArray(c, Ynumber).X = HorizCrv(Ynumber)(c).X
                    Next c
                Next
                For Ynumber = 0 To (NumXdiv - 1)

                    CommonArray = VerticalVertexPoints(HorizCrv, NumYdiv, Ystart, dy, Ynumber)
                    For Xnumber = 0 To (NumYdiv - 1)
                        colRowDistortionArray(Ynumber, Xnumber).Y = CommonArray(Xnumber).Y
                    Next Xnumber
                Next
            Next r
            Return colRowDistortionArray
        End Function
        ''' <summary>
        ''' Builds one row of NbrX values in .X, stepping dx from XMin. The array has NbrX + 1
        ''' elements, so the last one stays zero, and .Y is never set.
        ''' </summary>
        Private Shared Function HorizVertexPoints(ByVal distCoef As LensDistortionManager.DistortionCoefficients(,), _
            ByVal CoeffNumber As Integer, ByVal NbrX As Integer, ByVal XMin As Single, _
            ByVal dx As Double, ByVal RowNumber As Integer) As PointF()


            'Interpolation 1D
            'init 
            Dim deltaX As Single
            Dim sum As Single
            Dim n As Integer
            Dim c As Integer
            Dim HorizPnts(NbrX) As PointF

            'create points for a Horizontal Curve
            deltaX = XMin           'intitialize X to start of display
            For c = 0 To NbrX - 1      'nbrx = max number of junctions
                sum = 0             'initialize curve sum at each new x
                'determine the curve sum at this x

                For n = 0 To 7           'polynomial order
                    ' Rows past the first bound of the coefficient table reuse the last row
                    ' instead of throwing.
                    With distCoef(Min(RowNumber, distCoef.GetUpperBound(0)), n) 'if the row # is too great, use the last row array
                        ' Any CoeffNumber other than 3, 5 or 8 leaves every point at zero.
                        Select Case CoeffNumber
                            Case 3
                                ' Example: deltaX 0.5 gives 0.25 * (1.5 - 2) = -0.125 times c1 for
                                ' each term.
                                sum = sum + .c1 * (deltaX * deltaX * (3 * deltaX - 2))
                            Case 5
                                sum = sum + 6 * .c3 * (deltaX * (deltaX - 1))
                            Case 8
                                sum = sum + .c1
                        End Select
                    End With
                Next
                HorizPnts(c).X = sum 'the y value here is actually a curve not discrete points
                ' this is the horizontal curve
                deltaX = deltaX + dx    'point spacing


            Next
            Return HorizPnts
        End Function 'Function HorizVertexPoints

        ''' <summary>
        ''' Combines rows 0 to 3 of HorizCrv at column ColNumber. HorizCrv therefore needs at least
        ''' four rows, each holding at least ColNumber + 1 points.
        ''' </summary>
        Private Shared Function VerticalVertexPoints(ByVal HorizCrv()() As PointF, _
            ByVal NbrY As Integer, ByVal YMin As Single, _
            ByVal dy As Double, ByVal ColNumber As Integer) As PointF()

            'takes horizontal curve and adds vertical curves to generate deformation array
            Dim VertPnts(NbrY) As PointF
            Dim deltaY As Single 'X is vertical
            Dim sum As Single
            Dim j As Integer
            Dim c As Integer

            deltaY = YMin
            'determine the curve sum at this point
            For c = 0 To NbrY - 1
                sum = 0
                ' Only j = 0 and j = 3 add anything: sum = a*y*y + b*y, with a from row 0 and b
                ' from row 3. Example: a 1, b 2, y 3 gives 9 + 6 = 15.
                For j = 0 To Min(3, HorizCrv.GetUpperBound(0))
                    If HorizCrv(j) Is Nothing Then Continue For
                    With HorizCrv(j)(ColNumber)
                        Select Case j
                            Case 0
                                sum = sum + .X * deltaY * deltaY
                            Case 3
                                sum = sum + .X * deltaY
                            Case 7
                                sum = sum + .X
                        End Select
                    End With
                Next
                VertPnts(c).Y = sum 'this is different because the x value is the curve and the y value the point points go with this curve

                deltaY = deltaY + dy
            Next
            Return VertPnts

        End Function
        ''' <summary>
        ''' Same steps as CreateDistortionArrayfromCoefs, except dx and dy are held as Single rather
        ''' than Double.
        ''' </summary>
        Friend Shared Function CreateDistortionArrayfromCoefsExtrapolate(ByVal distCoef As LensDistortionManager.DistortionCoefficients(,), _
        ByVal nbrOfRegions As Point, ByVal Xmin As Single, ByVal Xmax As Single, ByVal Ymin As Single, _
        ByVal Ymax As Single) As PointF(,)
            'The start and end points are the edges of the array
            Dim Ystart As Single
            Dim Xstart As Single
            Dim dx As Single
            Dim dy As Single
            Dim NumXdiv As Integer
            Dim NumYdiv As Integer
            Dim colRowDistortionArray(,) As PointF
            Dim HorizCrv()() As PointF
            Dim CommonArray() As PointF
            Dim r As Integer
            Dim c As Integer
            Dim Ynumber As Integer
            Dim Xnumber As Integer


            NumXdiv = nbrOfRegions.X    'Number of x junctions (Corners of regions)
            NumYdiv = nbrOfRegions.Y    'Number of Y junctions (Corners of regions)
            Xstart = Xmin
            Ystart = Ymin
            dx = (Xmax - Xmin) / (NumXdiv - 1)
            dy = (Ymax - Ymin) / (NumYdiv - 1)

            ReDim HorizCrv(0 To NumYdiv)
            ' this is the section to make sure that we don't fall out of the DF array
            For Ynumber = 0 To NumYdiv - 1
                HorizCrv(Ynumber) = HorizVertexPoints(distCoef, 3, NumXdiv, Xstart, dx, Ynumber)
            Next
            'first derivatives, added to the curve
            For Ynumber = 0 To NumYdiv - 1
                CommonArray = HorizVertexPoints(distCoef, 5, NumXdiv, Xstart, dx, Ynumber)
                For c = 0 To NumXdiv - 1
                    HorizCrv(Ynumber)(c).X += CommonArray(c).X
                Next c
            Next
            'Grid points, added to the curve
            For Ynumber = 0 To NumYdiv - 1
                CommonArray = HorizVertexPoints(distCoef, 8, NumXdiv, Xstart, dx, Ynumber)
                For c = 0 To NumXdiv - 1
                    HorizCrv(Ynumber)(c).X += CommonArray(c).X
                Next c
            Next

            For r = 3 To 8
                'Horizontal Interpolation
                ReDim colRowDistortionArray(NumXdiv - 1, NumYdiv - 1)
                For Ynumber = 0 To (NumYdiv - 1)
                    For c = 0 To (NumXdiv - 1)
                        colRowDistortionArray(c, Ynumber).X = HorizCrv(Ynumber)(c).X
                    Next c
                Next
                For Ynumber = 0 To (NumXdiv - 1)

                    CommonArray = VerticalVertexPoints(HorizCrv, NumYdiv, Ystart, dy, Ynumber)
                    For Xnumber = 0 To (NumYdiv - 1)
                        colRowDistortionArray(Ynumber, Xnumber).Y = CommonArray(Xnumber).Y
                    Next Xnumber
                Next
            Next r
            Return colRowDistortionArray

        End Function

        Friend Shared Function BuildLensDistortionCorrectionArray(ByVal lensDistortionID As Integer) As System.Drawing.PointF(,)
            Dim distCoef(,) As LensDistortionManager.DistortionCoefficients
            Dim nbrOfRegions As Point
            Dim Xmin As Single
            Dim Xmax As Single
            Dim Ymin As Single
            Dim Ymax As Single
            BuildLensDistortionCorrectionArray = LensDistortionManager.CreateDistortionArrayfromCoefs(distCoef, nbrOfRegions, Xmin, Xmax, Ymin, Ymax)
        End Function
        Friend Shared Function SaveLensDistortionCalibrationtoDatabase(ByVal Description As String,
           ByVal distCoef(,) As LensDistortionManager.DistortionCoefficients, ByVal nbrOfRegions As Point, ByVal Xmin As Single, ByVal Xmax As Single,
           ByVal Ymin As Single, ByVal Ymax As Single, ByVal Extrapolate As Boolean) As Integer
            ' The calibration's row (the grid and its extent in its notes), then one row of
            ' coefficients per dot: TempNum its index (row by row), P1 to P5 the dot's x09, x07,
            ' y09, y07 and w, P6 and P7 its column and row in the grid.
            Using connection As New SqlCeConnection(My.MySettings.Default.PMSystem_MasterConnectionString)
                connection.Open()
                Dim command As New SqlCeCommand With {.Connection = connection, .CommandText = "INSERT INTO [LensDistortion] ([Description], [CalibrationDate], [CameraID], [LensSetID], [Notes]) VALUES (@Description, @CalibrationDate, @CameraID, @LensSetID, @Notes)"}
                command.Parameters.AddWithValue("@Description", Description)
                command.Parameters.AddWithValue("@CalibrationDate", Now)
                command.Parameters.AddWithValue("@CameraID", CameraInformationCls.GetInstance.CameraID)
                command.Parameters.AddWithValue("@LensSetID", 1)
                command.Parameters.AddWithValue("@Notes", String.Format("{0} x {1} dots over x {2} to {3}, y {4} to {5}{6}", nbrOfRegions.X, nbrOfRegions.Y, Xmin, Xmax, Ymin, Ymax, If(Extrapolate, ", extrapolated", "")))
                command.ExecuteNonQuery()
                command = New SqlCeCommand With {.Connection = connection, .CommandText = "SELECT MAX([LensDistortionID]) FROM [LensDistortion]"}
                Dim id As Integer = CInt(command.ExecuteScalar)
                For j As Integer = 0 To distCoef.GetUpperBound(1)
                    For i As Integer = 0 To distCoef.GetUpperBound(0)
                        command = New SqlCeCommand With {.Connection = connection, .CommandText = "INSERT INTO [DistortionCoefficients] ([LensDistortionID], [TempNum], [P1], [P2], [P3], [P4], [P5], [P6], [P7], [DateTaken]) VALUES (@ID, @TempNum, @P1, @P2, @P3, @P4, @P5, @P6, @P7, @DateTaken)"}
                        command.Parameters.AddWithValue("@ID", id)
                        command.Parameters.AddWithValue("@TempNum", j * (distCoef.GetUpperBound(0) + 1) + i)
                        command.Parameters.AddWithValue("@P1", distCoef(i, j).x09)
                        command.Parameters.AddWithValue("@P2", distCoef(i, j).x07)
                        command.Parameters.AddWithValue("@P3", distCoef(i, j).y09)
                        command.Parameters.AddWithValue("@P4", distCoef(i, j).y07)
                        command.Parameters.AddWithValue("@P5", distCoef(i, j).w)
                        command.Parameters.AddWithValue("@P6", i)
                        command.Parameters.AddWithValue("@P7", j)
                        command.Parameters.AddWithValue("@DateTaken", Now)
                        command.ExecuteNonQuery()
                    Next
                Next
                Return id
            End Using
        End Function
        ''' <summary>
        ''' Eight terms per table cell. HorizVertexPoints reads only c1 and c3.
        ''' </summary>
        Friend Structure DistortionCoefficients
            Dim c1 As Double
            Dim c2 As Double
            Dim c3 As Double
            Dim c4 As Double
            Dim c5 As Double
            Dim c6 As Double
            Dim c7 As Double
            Dim c8 As Double
        End Structure
#End Region

    End Class


End Namespace
