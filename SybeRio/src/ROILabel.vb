' Holds the text, colour, font and pixel position of a label for a region of interest; both
' constructors use 8.25-point Arial when no font is passed.
Imports System.Drawing

Public Class ROILabel

#Region "Properties"

    Public Property Label As String

    Public Property LabelColor As Color

    Public Property LabelFont As Font

    Public Property LabelLocation As Point


#End Region

#Region "Constructors"

    ''' <summary>
    ''' LabelLocation stays at its default of (0, 0); use the other constructor or the property to
    ''' place the label.
    ''' </summary>
    Public Sub New(ByVal NewLabel As String, ByVal NewColor As Color, Optional ByVal NewFont As Font = Nothing)
        Label = NewLabel
        LabelColor = NewColor
        If NewFont Is Nothing Then
            LabelFont = New Font("Arial", 8.25!)
        Else
            LabelFont = NewFont
        End If

    End Sub

    Public Sub New(ByVal NewLabel As String, ByVal NewColor As Color, ByVal PixelLocation As Point, Optional ByVal NewFont As Font = Nothing)
        Label = NewLabel
        LabelColor = NewColor
        LabelLocation = PixelLocation
        If NewFont Is Nothing Then
            LabelFont = New Font("Arial", 8.25!)
        Else
            LabelFont = NewFont
        End If

    End Sub

#End Region

End Class
