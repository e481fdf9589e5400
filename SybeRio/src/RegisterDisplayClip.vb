Imports System.Drawing
Imports System.Buffer

''' <summary>
''' Registration step that crops a measurement to its four corners: to the rectangle inside them
''' (ClipInside) or to their bounding box (ClipOutside). Every constructor passes 1 to the base
''' constructor; the threshold constructors then set the threshold and the additional clipping.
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
        With Me
            .AdditionalClipping = AdditionalClipping
            .ClipThreshold = ClipThreshold
        End With
    End Sub
    Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping, ByVal ClipOption As ClipOptionEnum)
        MyBase.New(1)
        Me.ClipOption = ClipOption
        With Me
            .AdditionalClipping = AdditionalClipping
            .ClipThreshold = ClipThreshold
        End With
    End Sub

    ''' <summary>
    ''' Crops m itself (the caller passes a copy) to the corners, given upper left, upper right,
    ''' lower right, lower left. Inside takes the innermost edge of each corner pair, outside the
    ''' outermost: corners (10,20), (110,22), (108,80), (12,78) give (12,22)-(108,78) inside and
    ''' (10,20)-(110,80) outside. The additional clipping then shrinks the crop on each side.
    ''' </summary>
    Public Overrides Function PerformRegistration(ByVal m As MeasurementBase, ByVal CornerPoints As System.Collections.Generic.List(Of System.Drawing.Point)) As MeasurementBase
        Dim CropRect As Rectangle
        If ClipOption = ClipOptionEnum.ClipInside Then
            CropRect = Rectangle.FromLTRB(Math.Max(CornerPoints(0).X, CornerPoints(3).X), Math.Max(CornerPoints(0).Y, CornerPoints(1).Y),
                                          Math.Min(CornerPoints(1).X, CornerPoints(2).X), Math.Min(CornerPoints(2).Y, CornerPoints(3).Y))
        Else
            CropRect = Rectangle.FromLTRB(Math.Min(CornerPoints(0).X, CornerPoints(3).X), Math.Min(CornerPoints(0).Y, CornerPoints(1).Y),
                                          Math.Max(CornerPoints(1).X, CornerPoints(2).X), Math.Max(CornerPoints(2).Y, CornerPoints(3).Y))
        End If
        If AdditionalClipping IsNot Nothing Then
            CropRect = Rectangle.FromLTRB(CropRect.Left + AdditionalClipping.Left, CropRect.Top + AdditionalClipping.Top,
                                          CropRect.Right - AdditionalClipping.Right, CropRect.Bottom - AdditionalClipping.Bottom)
        End If
        mCropRect = CropRect

        m.Crop(CropRect)

        Return m
    End Function
    ''' <summary>
    ''' Repeat registrations reuse the stored rectangle instead of detecting the display again,
    ''' so every repeat gets the same crop.
    ''' </summary>
    Protected Overrides Function PerformRegistrationAgain(ByVal m As MeasurementBase) As MeasurementBase
        m.Crop(mCropRect)
        Return m
    End Function

End Class
