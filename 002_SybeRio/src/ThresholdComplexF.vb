' Thresholding of measurement image data, in a complex-valued form (ThresholdComplexF) and a
' single-precision form (ThresholdF). Each class holds its settings: method, threshold value,
' comparison type, replacement value and mask flag. Threshold picks the arrays for the requested
' quantity: power arrays for lumens, watts and irradiance, and the Y arrays for luminance and
' radiance. In the complex form, tristimulus uses the X, Y and Z arrays. A 2-D Single array is the
' test image, and the matching flat data array is what gets rewritten, at index i + j * width. The
' complex form edits the measurement's data arrays in place. The float form assigns each data
' field the array that ImageProcess.Functions.SetRegion returns. EvaluateThresholdValue is
' separate: it computes a CIEColor over Rect from one of the measurement's tristimulus sets.
Imports SybeRioCS.Fourier

#Region "ThresholdComplexF"

''' <summary>Thresholds complex data</summary>
Public Class ThresholdComplexF

    Private mThresholdValue As Single
    Private mMethod As ImageProcess.ThresholdMethod
    Private mType As ImageProcess.ThresholdType
    ''' <summary>
    ''' Masking is on for an object made with the parameterless constructor, but the full
    ''' constructor turns it off unless MaskImages is passed as True.
    ''' </summary>
    Private mMaskImages As Boolean = True

    Public Sub New()
    End Sub
    Public Sub New(ThresholdValue As Single, _
                   Method As ImageProcess.ThresholdMethod, _
                   Type As ImageProcess.ThresholdType, _
                   ReplacementValue As SybeRioCS.Fourier.ComplexF, Optional ByVal MaskImages As Boolean = False)
        ' Assigns through the properties, so the backing fields end up holding the same values.
        Me.Method = Method
        Me.ThresholdValue = ThresholdValue
        Me.Type = Type
        Me.ReplacementValue = ReplacementValue
        Me.MaskImages = MaskImages
    End Sub

    ''' <summary>Get or sets the method of thresholding (no threshold, less, greater, between</summary>
    Public Property Method As ImageProcess.ThresholdMethod
        Get
            Return mMethod
        End Get
        Set(value As ImageProcess.ThresholdMethod)
            mMethod = value
        End Set
    End Property
    Public Property ThresholdValue As Single
        Get
            Return mThresholdValue
        End Get
        Set(value As Single)
            mThresholdValue = value
        End Set
    End Property
    ''' <summary>
    ''' Written into the data array wherever a pixel passes the ThresholdImage comparison; the
    ''' ceiling routines write zero instead.
    ''' </summary>
    Public Property ReplacementValue As ComplexF
    Public Property Type As ImageProcess.ThresholdType
        Get
            Return mType
        End Get
        Set(value As ImageProcess.ThresholdType)
            mType = value
        End Set
    End Property
    Public Property MaskImages As Boolean
        Get
            Return mMaskImages
        End Get
        Set(value As Boolean)
            mMaskImages = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the eight cases pairs a source or transmission calculator with its matching x/y/z
    ''' data set (raw, weighted, weighted normal or weighted average), always together with
    ''' powerData and Rect. The absolute cases of source and transmission read the same raw arrays
    ''' but use different calculators. A type outside these eight leaves CIEColorEx at its default.
    ''' </summary>
    Public Function EvaluateThresholdValue(ByVal m As MeasurementComplexF, ByVal TristimlusType As MeasurementBase.TristimlusType, ByVal Rect As Rectangle) As CIEColor
        Dim CIEColorEx As CIEColor
        Select Case TristimlusType
            Case TristimlusType.SourceAbsolute
                CIEColorEx = m.SourceAbsolute.CalcColor(m.xData, m.yData, m.zData, m.powerData, Rect)
            Case TristimlusType.SourceWeighted
                CIEColorEx = m.SourceWeighted.CalcColor(m.xdataWeighted, m.ydataWeighted, m.zdataWeighted, m.powerData, Rect)
            Case TristimlusType.SourceWeightedNormal
                CIEColorEx = m.SourceWeightedNormal.CalcColor(m.xdataWeightedNormal, m.ydataWeightedNormal, m.zdataWeightedNormal, m.powerData, Rect)
            Case TristimlusType.SourceWeightedAvg
                CIEColorEx = m.SourceWeightedAvg.CalcColor(m.xDataWeightedAvg, m.yDataWeightedAvg, m.zDataWeightedAvg, m.powerData, Rect)
            Case TristimlusType.TransmissionAbsolute
                CIEColorEx = m.TransmissionAbsolute.CalcColor(m.xData, m.yData, m.zData, m.powerData, Rect)
            Case TristimlusType.TransmissionWeighted
                CIEColorEx = m.TransmissionWeighted.CalcColor(m.xdataWeighted, m.ydataWeighted, m.zdataWeighted, m.powerData, Rect)
            Case TristimlusType.TransmissionWeightedNormal
                CIEColorEx = m.TransmissionWeightedNormal.CalcColor(m.xdataWeightedNormal, m.ydataWeightedNormal, m.zdataWeightedNormal, m.powerData, Rect)
            Case TristimlusType.TransmissionWeightedAvg
                CIEColorEx = m.TransmissionWeightedAvg.CalcColor(m.xDataWeightedAvg, m.yDataWeightedAvg, m.zDataWeightedAvg, m.powerData, Rect)
        End Select
        Return CIEColorEx
    End Function

    ''' <summary>
    ''' Only ThresholdLessGreater and ThresholdCeiling change data; any other method returns m
    ''' untouched. Lumens, Watts and Irradiance run the same call on the power arrays, and Luminance
    ''' and Radiance the same call on the Y arrays.
    ''' </summary>
    Public Function Threshold(ByVal m As MeasurementComplexF, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As Rectangle) As MeasurementComplexF
        If Me.Method = ImageProcess.ThresholdMethod.ThresholdLessGreater Then
            Select Case TristimType
                Case Global.SybeRioCS.TristimType.Lumens
                    ThresholdImage(m.powerArr, m.powerData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Watts
                    ThresholdImage(m.powerArr, m.powerData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Irradiance
                    ThresholdImage(m.powerArr, m.powerData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Luminance
                    ThresholdImage(m.yArr, m.yData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Radiance
                    ThresholdImage(m.yArr, m.yData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Tristim
                    ' Tristimulus goes to the three-array overload, which handles X, Y and Z
                    ' together for each pixel.
                    ThresholdImage(m.xArr, m.yArr, m.zArr, m.xData, m.yData, m.zData, mThresholdValue, Rect)
            End Select
        ElseIf Me.Method = ImageProcess.ThresholdMethod.ThresholdCeiling Then
            Select Case TristimType
                Case Global.SybeRioCS.TristimType.Lumens
                    CeilingImage(m.powerArr, m.powerData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Watts
                    CeilingImage(m.powerArr, m.powerData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Irradiance
                    CeilingImage(m.powerArr, m.powerData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Luminance
                    CeilingImage(m.yArr, m.yData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Radiance
                    CeilingImage(m.yArr, m.yData, mThresholdValue, Rect)
                Case Global.SybeRioCS.TristimType.Tristim
                    CeilingImage(m.xArr, m.yArr, m.zArr, m.xData, m.yData, m.zData, mThresholdValue, Rect)
            End Select
        End If
        'Return a reference to the same measurement
        Return m
    End Function

    Private Sub ThresholdImage(ByVal ImgArr(,) As Single, ByVal DataArr() As ComplexF, ByVal Threshold As Single, ByVal Rect As Rectangle)
        Dim j As Int32, i As Int32
        ' If either array is missing, nothing is changed.
        If DataArr Is Nothing OrElse ImgArr Is Nothing Then Exit Sub
        ' A Type other than these two leaves the data untouched.
        Select Case Me.Type
            Case ImageProcess.ThresholdType.LessThanorEqualtothreshold
                ' Rect's right and bottom edges are exclusive, i is the column and j the row. For
                ' Rect(2, 1, 3, 2), i runs 2..4 and j runs 1..2, six pixels. The flat index uses
                ' the image width GetLength(0): with width 640, pixel (2, 1) is element 642. Rect
                ' must lie inside both arrays.
                For j = Rect.Top To Rect.Bottom - 1
                    For i = Rect.Left To Rect.Right - 1
                        ' With threshold 10, a pixel of 10 receives ReplacementValue. A pixel of
                        ' 11 is zeroed when MaskImages is set and otherwise keeps its data.
                        If ImgArr(i, j) <= Threshold Then
                            DataArr(i + j * ImgArr.GetLength(0)) = ReplacementValue
                        Else
                            If Me.MaskImages Then DataArr(i + j * ImgArr.GetLength(0)) = New ComplexF(0, 0)
                        End If
                    Next
                Next
            Case ImageProcess.ThresholdType.GreaterThanThreshold
                For j = Rect.Top To Rect.Bottom - 1
                    For i = Rect.Left To Rect.Right - 1
                        ' The comparison is strict, so a pixel equal to the threshold falls to the
                        ' else branch.
                        If ImgArr(i, j) > Threshold Then
                            DataArr(i + j * ImgArr.GetLength(0)) = ReplacementValue
                        Else
                            If Me.MaskImages Then DataArr(i + j * ImgArr.GetLength(0)) = New ComplexF(0, 0)
                        End If
                    Next
                Next
        End Select
    End Sub

    Private Sub ThresholdImage(ByVal ImgArr1(,) As Single, _
                               ByVal ImgArr2(,) As Single, _
                               ByVal ImgArr3(,) As Single, _
                               ByVal DataArr1() As ComplexF, _
                               ByVal DataArr2() As ComplexF, _
                               ByVal DataArr3() As ComplexF, ByVal Threshold As Single, ByVal Rect As Rectangle)
        Dim j As Int32, i As Int32
        If DataArr1 Is Nothing OrElse DataArr2 Is Nothing OrElse DataArr3 Is Nothing OrElse ImgArr1 Is Nothing OrElse ImgArr2 Is Nothing OrElse ImgArr3 Is Nothing Then Exit Sub
        Select Case Me.Type
            Case ImageProcess.ThresholdType.LessThanorEqualtothreshold
                For j = Rect.Top To Rect.Bottom - 1
                    For i = Rect.Left To Rect.Right - 1
                        ' All three channels must pass, so with threshold 10, X=5, Y=12, Z=3
                        ' fails. A pass or a fail is applied to all three data arrays at once, so
                        ' the channels stay consistent per pixel.
                        If ImgArr1(i, j) <= Threshold AndAlso ImgArr2(i, j) <= Threshold AndAlso ImgArr3(i, j) <= Threshold Then
                            ' Each data array is indexed with the width of its own image array.
                            DataArr1(i + j * ImgArr1.GetLength(0)) = ReplacementValue
                            DataArr2(i + j * ImgArr2.GetLength(0)) = ReplacementValue
                            DataArr3(i + j * ImgArr3.GetLength(0)) = ReplacementValue
                        Else
                            If Me.MaskImages Then
                                DataArr1(i + j * ImgArr1.GetLength(0)) = New ComplexF(0, 0)
                                DataArr2(i + j * ImgArr2.GetLength(0)) = New ComplexF(0, 0)
                                DataArr3(i + j * ImgArr3.GetLength(0)) = New ComplexF(0, 0)
                            End If
                        End If
                    Next
                Next
            Case ImageProcess.ThresholdType.GreaterThanThreshold
                For j = Rect.Top To Rect.Bottom - 1
                    For i = Rect.Left To Rect.Right - 1
                        If ImgArr1(i, j) > Threshold AndAlso ImgArr2(i, j) > Threshold AndAlso ImgArr3(i, j) > Threshold Then
                            DataArr1(i + j * ImgArr1.GetLength(0)) = ReplacementValue
                            DataArr2(i + j * ImgArr2.GetLength(0)) = ReplacementValue
                            DataArr3(i + j * ImgArr3.GetLength(0)) = ReplacementValue
                        Else
                            If Me.MaskImages Then
                                DataArr1(i + j * ImgArr1.GetLength(0)) = New ComplexF(0, 0)
                                DataArr2(i + j * ImgArr2.GetLength(0)) = New ComplexF(0, 0)
                                DataArr3(i + j * ImgArr3.GetLength(0)) = New ComplexF(0, 0)
                            End If
                        End If
                    Next
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Pixels above the threshold are zeroed and all others keep their data. Type, ReplacementValue
    ''' and MaskImages play no part here.
    ''' </summary>
    Private Sub CeilingImage(ByVal ImgArr(,) As Single, ByVal DataArr() As ComplexF, ByVal Threshold As Single, ByVal Rect As Rectangle)
        Dim j As Int32, i As Int32
        If DataArr Is Nothing OrElse ImgArr Is Nothing Then Exit Sub
        For j = Rect.Top To Rect.Bottom - 1
            For i = Rect.Left To Rect.Right - 1
                If ImgArr(i, j) > Threshold Then DataArr(i + j * ImgArr.GetLength(0)) = New ComplexF(00, 0)
            Next
        Next
    End Sub

    Private Sub CeilingImage(ByVal ImgArr1(,) As Single, _
                             ByVal ImgArr2(,) As Single, _
                             ByVal ImgArr3(,) As Single, _
                             ByVal DataArr1() As ComplexF, _
                             ByVal DataArr2() As ComplexF, _
                           ByVal DataArr3() As ComplexF, ByVal Threshold As Single, ByVal Rect As Rectangle)
        Dim j As Int32, i As Int32
        If DataArr1 Is Nothing OrElse DataArr2 Is Nothing OrElse DataArr3 Is Nothing OrElse ImgArr1 Is Nothing OrElse ImgArr2 Is Nothing OrElse ImgArr3 Is Nothing Then Exit Sub
        For j = Rect.Top To Rect.Bottom - 1
            For i = Rect.Left To Rect.Right - 1
                ' Only the first (X) image is tested. A pixel whose X exceeds the threshold has
                ' all three data arrays zeroed, whatever its Y and Z.
                If ImgArr1(i, j) > Threshold Then
                    DataArr1(i + j * ImgArr1.GetLength(0)) = New ComplexF(00, 0)
                    DataArr2(i + j * ImgArr2.GetLength(0)) = New ComplexF(00, 0)
                    DataArr3(i + j * ImgArr3.GetLength(0)) = New ComplexF(00, 0)
                End If
            Next
        Next
    End Sub
End Class

#End Region

#Region "ThresholdF"

''' <summary>Thresholds float data</summary>
Public Class ThresholdF

    Private mThresholdValue As Single
    Private mMethod As ImageProcess.ThresholdMethod
    Private mReplacementValue As Single
    Private mType As ImageProcess.ThresholdType
    ''' <summary>
    ''' Same defaults as the complex class: masking is on without arguments and off unless passed to
    ''' the full constructor.
    ''' </summary>
    Private mMaskImages As Boolean = True

    Public Sub New()
    End Sub
    Public Sub New(ThresholdValue As Single, _
                   Method As ImageProcess.ThresholdMethod, _
                   Type As ImageProcess.ThresholdType, _
                   ReplacementValue As Single, Optional ByVal MaskImages As Boolean = False)
        Me.Method = Method
        Me.ThresholdValue = ThresholdValue
        Me.Type = Type
        Me.ReplacementValue = ReplacementValue
        Me.MaskImages = MaskImages
    End Sub

    Public Property Method As ImageProcess.ThresholdMethod
        Get
            Return mMethod
        End Get
        Set(value As ImageProcess.ThresholdMethod)
            mMethod = value
        End Set
    End Property
    Public Property ThresholdValue As Single
        Get
            Return mThresholdValue
        End Get
        Set(value As Single)
            mThresholdValue = value
        End Set
    End Property
    Public Property ReplacementValue As Single
        Get
            Return mReplacementValue
        End Get
        Set(value As Single)
            mReplacementValue = value
        End Set
    End Property
    Public Property Type As ImageProcess.ThresholdType
        Get
            Return mType
        End Get
        Set(value As ImageProcess.ThresholdType)
            mType = value
        End Set
    End Property
    Public Property MaskImages As Boolean
        Get
            Return mMaskImages
        End Get
        Set(value As Boolean)
            mMaskImages = value
        End Set
    End Property

    ''' <summary>
    ''' Same eight-way choice of calculator and data set as the complex version, applied to a
    ''' MeasurementF.
    ''' </summary>
    Public Function EvaluateThresholdValue(ByVal m As MeasurementF, ByVal TristimlusType As MeasurementBase.TristimlusType, ByVal Rect As Rectangle) As CIEColor
        Dim CIEColorEx As CIEColor
        Select Case TristimlusType
            Case TristimlusType.SourceAbsolute
                CIEColorEx = m.SourceAbsolute.CalcColor(m.xData, m.yData, m.zData, m.powerData, Rect)
            Case TristimlusType.SourceWeighted
                CIEColorEx = m.SourceWeighted.CalcColor(m.xdataWeighted, m.ydataWeighted, m.zdataWeighted, m.powerData, Rect)
            Case TristimlusType.SourceWeightedNormal
                CIEColorEx = m.SourceWeightedNormal.CalcColor(m.xdataWeightedNormal, m.ydataWeightedNormal, m.zdataWeightedNormal, m.powerData, Rect)
            Case TristimlusType.SourceWeightedAvg
                CIEColorEx = m.SourceWeightedAvg.CalcColor(m.xDataWeightedAvg, m.yDataWeightedAvg, m.zDataWeightedAvg, m.powerData, Rect)
            Case TristimlusType.TransmissionAbsolute
                CIEColorEx = m.TransmissionAbsolute.CalcColor(m.xData, m.yData, m.zData, m.powerData, Rect)
            Case TristimlusType.TransmissionWeighted
                CIEColorEx = m.TransmissionWeighted.CalcColor(m.xdataWeighted, m.ydataWeighted, m.zdataWeighted, m.powerData, Rect)
            Case TristimlusType.TransmissionWeightedNormal
                CIEColorEx = m.TransmissionWeightedNormal.CalcColor(m.xdataWeightedNormal, m.ydataWeightedNormal, m.zdataWeightedNormal, m.powerData, Rect)
            Case TristimlusType.TransmissionWeightedAvg
                CIEColorEx = m.TransmissionWeightedAvg.CalcColor(m.xDataWeightedAvg, m.yDataWeightedAvg, m.zDataWeightedAvg, m.powerData, Rect)
        End Select
        Return CIEColorEx
    End Function
    ''' <summary>
    ''' Only ThresholdLessGreater acts, and there is no tristimulus case; any other method or
    ''' quantity returns m unchanged. For each quantity, the thresholded result over Rect goes to
    ''' ImageProcess.Functions.SetRegion together with the current data, the image width from
    ''' Measinfo and Region (inside the rectangle unless stated). The returned array replaces the
    ''' measurement's data field.
    ''' </summary>
    Public Function Threshold(ByVal m As MeasurementF, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As Rectangle, Optional ByVal Region As ImageProcess.ThresholdRegion = ImageProcess.ThresholdRegion.Inside_Rect) As MeasurementF
        'Powers
        If Me.Method = ImageProcess.ThresholdMethod.ThresholdLessGreater Then
            Select Case TristimType
                Case Global.SybeRioCS.TristimType.Lumens
                    m.powerData = ImageProcess.Functions.SetRegion(m.powerData, m.Measinfo.Width, ThresholdImage(m.powerArr, Me.ThresholdValue, Me.ReplacementValue, Rect), Region)
                Case Global.SybeRioCS.TristimType.Watts
                    m.powerData = ImageProcess.Functions.SetRegion(m.powerData, m.Measinfo.Width, ThresholdImage(m.powerArr, Me.ThresholdValue, Me.ReplacementValue, Rect), Region)
                Case Global.SybeRioCS.TristimType.Irradiance
                    m.powerData = ImageProcess.Functions.SetRegion(m.powerData, m.Measinfo.Width, ThresholdImage(m.powerArr, Me.ThresholdValue, Me.ReplacementValue, Rect), Region)
                Case Global.SybeRioCS.TristimType.Luminance
                    m.yData = ImageProcess.Functions.SetRegion(m.yData, m.Measinfo.Width, ThresholdImage(m.yArr, Me.ThresholdValue, Me.ReplacementValue, Rect), Region)
                Case Global.SybeRioCS.TristimType.Radiance
                    m.yData = ImageProcess.Functions.SetRegion(m.yData, m.Measinfo.Width, ThresholdImage(m.yArr, Me.ThresholdValue, Me.ReplacementValue, Rect), Region)
            End Select
        End If
        'Return a reference to the same measurement
        Return m
    End Function

End Class

#End Region
