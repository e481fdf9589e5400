' Provides DataGridView button and check-box columns whose cells are the matching cell subclasses
' defined next to them. Each column installs one of these cells as its CellTemplate. The grid
' copies that template whenever it needs a new cell for the column, so every cell in such a column
' is of the subclass type. Both cell classes add an Enabled property to the standard cells.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class DataGridViewDisableButtonColumn
    Inherits DataGridViewButtonColumn
    ''' <summary>
    ''' The grid clones CellTemplate for each row it adds, so setting it here makes every cell of
    ''' this column a DataGridViewDisableButtonCell.
    ''' </summary>
    Public Sub New()
        Dim cell As New DataGridViewDisableButtonCell()
        Me.CellTemplate = cell
    End Sub
End Class

Public Class DataGridViewDisableCheckBoxColumn
    Inherits DataGridViewCheckBoxColumn
    ''' <summary>
    ''' This follows the button column's pattern: the template decides the type of each check-box
    ''' cell the grid creates for this column.
    ''' </summary>
    Public Sub New()
        Dim cell As New DataGridViewDisableCheckBoxCell()
        CellTemplate = cell
    End Sub
End Class

Public Class DataGridViewDisableButtonCell
    Inherits DataGridViewButtonCell
    Private _Enabled As Boolean
    Public Property Enabled() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Copying is left wholly to the base cell, which the grid calls when it clones the column's
    ''' template.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return MyBase.Clone()
    End Function

    Public Sub New()
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
    End Sub
End Class

Public Class DataGridViewDisableCheckBoxCell
    Inherits DataGridViewCheckBoxCell
    Private _Enabled As Boolean
    Public Property Enabled() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' This hands copying to the base cell, as the button cell does.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return MyBase.Clone()
    End Function

    Public Sub New()
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
    End Sub
End Class
