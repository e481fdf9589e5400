' Holds one bad-pixel record: a BadPixelMode plus a column, row, width and height. The constructor
' sets these once and read-only properties expose them, so a record cannot change after it is
' built. Lists of these records are the input that BadPixelRemoval.RemoveBadPixel takes.
Imports System.ComponentModel

Public Class BadPixelInfo
    Private mColumn As Integer

    Private mRow As Integer

    Private mWidth As Integer

    Private mHeight As Integer

    Private mMode As BadPixelMode

    ''' <summary>
    ''' No checks run here, so zero or negative sizes and any coordinates are kept exactly as given.
    ''' </summary>
    Public Sub New(ByVal mode As BadPixelMode, ByVal column As Integer, ByVal row As Integer, ByVal width As Integer, ByVal height As Integer)
        Me.mColumn = column
        Me.mRow = row
        Me.mWidth = width
        Me.mHeight = height
        Me.mMode = mode
    End Sub

    Public ReadOnly Property Column() As Integer
        Get
            Return Me.mColumn
        End Get
    End Property

    Public ReadOnly Property Row() As Integer
        Get
            Return Me.mRow
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return Me.mWidth
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return Me.mHeight
        End Get
    End Property

    Public ReadOnly Property Mode() As BadPixelMode
        Get
            Return Me.mMode
        End Get
    End Property
End Class
