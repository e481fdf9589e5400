' Carries the settings of a thresholding step as one object: a Single threshold value, a method
' and a type from ImageProcess, a Short replacement value and a mask flag. Every property is a
' plain field accessor with no validation, so values are kept exactly as given.
Imports System.Drawing

Public Class Threshold
    Private mThresholdValue As Single
    Private mMethod As ImageProcess.ThresholdMethod
    ''' <summary>
    ''' Short, so the replacement value is limited to -32768 through 32767, while the threshold
    ''' itself is a Single.
    ''' </summary>
    Private mReplacementValue As Short
    Private mType As ImageProcess.ThresholdType
    Private mMaskImages As Boolean

    ''' <summary>
    ''' Leaves a zero threshold and replacement value, the zero values of both enums, and MaskImages
    ''' False.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Type comes before ReplacementValue in the arguments, the reverse of the property order, so
    ''' positional callers must keep that order. MaskImages defaults to False.
    ''' </summary>
    Public Sub New(ByVal ThresholdValue As Single, ByVal Method As ImageProcess.ThresholdMethod, ByVal Type As ImageProcess.ThresholdType, ByVal ReplacementValue As Short, Optional ByVal MaskImages As Boolean = False)
        mThresholdValue = ThresholdValue
        mMethod = Method
        mReplacementValue = ReplacementValue
        mType = Type
        mMaskImages = MaskImages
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
    Public Property ReplacementValue As Short
        Get
            Return mReplacementValue
        End Get
        Set(value As Short)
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


    Public Function EvaluateThresholdValue(ByVal m As Measurement, ByVal TristimlusType As MeasurementBase.TristimlusType, ByVal Rect As Rectangle) As CIEColor
        Return Nothing

    End Function

    Public Function we(ByVal m As Measurement, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As Rectangle, Optional ByVal Region As SybeRio.ImageProcess.ThresholdRegion = ImageProcess.ThresholdRegion.Inside_Rect) As Measurement

    End Function
End Class
