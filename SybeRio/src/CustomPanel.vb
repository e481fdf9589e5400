Option Strict On
Option Explicit On

''' <summary>
''' A panel that frames its contents: with BorderStyle FixedSingle a border BorderWidth pixels wide
''' is drawn inside its edge in BorderColor. The film strips mark the selected item by recolouring it.
''' </summary>
Public Class CustomPanel
    Inherits Panel

    Private mBorderColor As Color = Color.Black
    Private mBorderWidth As Integer = 1

    Public Sub New()
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Property BorderColor() As Color
        Get
            Return mBorderColor
        End Get
        Set(ByVal value As Color)
            mBorderColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return mBorderWidth
        End Get
        Set(ByVal value As Integer)
            mBorderWidth = Math.Max(0, value)
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If BorderStyle = BorderStyle.FixedSingle AndAlso mBorderWidth > 0 Then
            Using p As New Pen(mBorderColor, mBorderWidth)
                p.Alignment = Drawing2D.PenAlignment.Inset
                e.Graphics.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End Using
        End If
    End Sub
End Class
