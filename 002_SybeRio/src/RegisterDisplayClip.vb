Imports System.Drawing
Imports System.Buffer

''' <summary>
''' Registration step that crops a measurement. Every constructor passes 1 to the base
''' constructor, and the threshold constructors set only Method(0).
''' </summary>
Public Class RegisterDisplayClip
    Inherits RegisterBase

    Public Enum ClipOptionEnum
        ClipInside = 0
        ClipOutside = 1
    End Enum
    Private mCropRect As Rectangle
    Public Property ClipOption As ClipOptionEnum
    Public Sub New(ByVal ClipOption As ClipOptionEnum)
        MyBase.New(1)
        Me.ClipOption = ClipOption
    End Sub
    ''' <summary>
    ''' Without a ClipOption argument the option defaults to ClipInside.
    ''' </summary>
    Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping)
        MyBase.New(1)
        Me.ClipOption = ClipOptionEnum.ClipInside
        With Me.Method(0)
            .AdditionalClipping = AdditionalClipping
            .ClipThreshold = ClipThreshold
        End With
    End Sub
    Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping, ByVal ClipOption As ClipOptionEnum)
        MyBase.New(1)
        Me.ClipOption = ClipOption
        With Me.Method(0)
            .AdditionalClipping = AdditionalClipping
            .ClipThreshold = ClipThreshold
        End With
    End Sub

    Public Overrides Function PerformRegistration(ByVal m As MeasurementBase, ByVal CornerPoints As System.Collections.Generic.List(Of System.Drawing.Point)) As MeasurementBase
        Dim CropRect As Rectangle

        Dim r As MeasurementBase = m.Crop(CropRect)

        ' The clone is taken after the crop but before SetFixturePointNaN, so the stored
        ' unregistered copy keeps its fixture points. And evaluates both flags, which is
        ' harmless for two Booleans.
        If mStoreUnRegisteredImages And mIsTextureMeasurement Then
            mUnRegisteredMeasurement = r.Clone
        End If

        SetFixturePointNaN(r)

        Return r
    End Function
    ''' <summary>
    ''' Repeat registrations reuse the stored rectangle instead of detecting the display again,
    ''' so every repeat gets the same crop.
    ''' </summary>
    Protected Overrides Function PerformRegistrationAgain(ByVal m As MeasurementBase) As MeasurementBase
        Return m.Crop(mCropRect)
    End Function

End Class
