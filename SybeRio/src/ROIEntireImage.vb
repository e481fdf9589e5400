' Represents a region of interest that always covers the whole measurement, so its geometry is
' derived from the measurement's column and row counts rather than stored. Each region query
' builds a rectangle from the origin spanning NbrCols by NbrRows and hands it to the measurement's
' own rectangle routines. The colour query returns the measurement's average colour. Setting the
' centre and drawing have no effect.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Math
Imports System.Drawing

''' <summary>
''' This object represents the entire image in which the ROI is defined. It has unit of pixel.
''' </summary>
Public Class ROIEntireImage
    Inherits RegionOfInterest

#Region "Constructor"
    Public Sub New()
        MyBase.New(DistanceScaleType.Pixels)
    End Sub
#End Region

#Region "Mandatory Implementation of the Abstract base class"

    ''' <summary>
    ''' Reports the width in columns only; the row count plays no part.
    ''' </summary>
    Default Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            Return m.NbrCols
        End Get

    End Property
    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            If m.DistanceUnit <> DistanceUnitType.Degrees Then
                ' Outside degree units the physical width is multiplied by 1000 and rounded by
                ' CInt, so 640 columns at 0.0005 gives 320; in degrees the product is used
                ' unscaled but is still rounded.
                Return CInt(m.NbrCols * m.ScaleFactorCol * 1000.0F)
            Else
                Return CInt(m.NbrCols * m.ScaleFactorCol)
            End If
        End Get
    End Property

    Public Overrides Property Center(ByVal m As MeasurementBase) As System.Drawing.PointF
        Get
            ' Example: 640 by 480 gives (320, 240); the setter discards any assigned value, so the
            ' centre cannot move.
            Return New PointF(CSng(m.NbrCols / 2), CSng(m.NbrRows / 2))
        End Get
        Set(ByVal value As System.Drawing.PointF)
            'Do nothing.
        End Set
    End Property

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As System.Drawing.Rectangle
        Get
            ' Width and height are NbrCols and NbrRows, as in GetMaxMinInRegion and
            ' GetStdDevInRegion.
            Return New System.Drawing.Rectangle(0, 0, m.NbrCols, m.NbrRows)
        End Get
    End Property

    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        ' The average colour of the whole measurement, with no rectangle to restrict it.
        Return m.GetAverageColor
    End Function

    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        ' Uses the same full rectangle as Rectangle, so thresholding runs over every pixel.
        Return m.GetThresholdedColorInRectangle(New System.Drawing.Rectangle(0, 0, m.NbrCols, m.NbrRows), Threshold, Absolute)
    End Function

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal Pen As System.Drawing.Pen, ByVal ViewRect As System.Drawing.Rectangle, ByVal Scale As System.Drawing.PointF, ByVal m As MeasurementBase)
        'Do not need to trace ROI over 
    End Sub

    ''' <summary>
    ''' Clone this object. This function is required because ROIs are Objects
    ''' </summary>
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest
        ' A new instance holds no geometry of its own, so only the base members need copying.
        Dim ret As RegionOfInterest
        Dim clonedROI As ROIEntireImage
        clonedROI = New ROIEntireImage
        ret = clonedROI
        ' includeLabels chooses whether labels are copied along with the other base members.
        If (includeLabels) Then
            CloneBaseMembers(ret, Me)
        Else
            CloneBaseMembersWithoutLables(ret, Me)
        End If
        Return clonedROI
    End Function

    Public Overrides Function IsPointInside(ByVal Point As System.Drawing.Point, ByVal m As MeasurementBase) As Boolean
        ' X must be in 0 to NbrCols - 1 and Y must be in 0 to NbrRows - 1.
        If Point.X >= 0 And Point.X < m.NbrCols And Point.Y >= 0 And Point.Y < m.NbrRows Then
            ' A point at (NbrCols, 0), for example, falls outside.
            Return True
        Else
            Return False
        End If
    End Function
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0.0)
        ' Both region statistics delegate to the measurement with the full-image rectangle and
        ' pass the threshold settings unchanged.
        m.GetMaxMinInRectangle(New System.Drawing.Rectangle(0, 0, m.NbrCols, m.NbrRows), VDSize, MaxValue, MinValue, ThresholdType, ThresholdValue)
    End Sub

    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0.0)
        m.GetStdDevInRectangle(New System.Drawing.Rectangle(0, 0, m.NbrCols, m.NbrRows), VDSize, StdDevValue, StdDevVDList, ThresholdType, ThresholdValue)
    End Sub

#End Region

End Class
