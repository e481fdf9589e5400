Imports System.Drawing

Namespace DataExport

    ''' <summary>
    ''' Provides a common mechanism to access data export
    ''' modules (currently Excel/Binary/text).
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IDataExport

        Inherits IDisposable

        ''' <summary>
        ''' Open an existing file with the export library.
        ''' </summary>
        ''' <remarks></remarks>
        Sub Open()

        ''' <summary>
        ''' Opens the file with the given name.
        ''' </summary>
        ''' <param name="filename">An existing filename</param>
        ''' <remarks></remarks>
        Sub Open(ByVal filename As String)

        ''' <summary>
        ''' Closes an open file. 
        ''' </summary>
        ''' <remarks></remarks>
        Sub Close()

        ''' <summary>
        ''' Save the file associated with this IDataExport object
        ''' </summary>
        ''' <remarks></remarks>
        Sub Save()

        ''' <summary>
        ''' Shows the worksheet associated with this object
        ''' </summary>
        ''' <remarks></remarks>
        Sub Show()

        ''' <summary>
        ''' Hides the worksheet associated with this object
        ''' </summary>
        ''' <remarks></remarks>
        Sub Hide()

        ''' <summary>
        ''' Gets / sets the name of the worksheet associated
        ''' with this object.
        ''' </summary>
        ''' <remarks></remarks>
        Property Name() As String

        ''' <summary>
        ''' Gets / sets the color of the cell at the given
        ''' row and column.
        ''' </summary>
        ''' <param name="row"></param>
        ''' <param name="col"></param>
        ''' <value></value>
        ''' <remarks></remarks>
        Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object

        ''' <summary>
        ''' Gets / sets the visiblity of the control
        ''' </summary>
        ''' <remarks></remarks>
        Property Visible() As Boolean

        ''' <summary>
        ''' Add a new line to the existing file
        ''' </summary>
        ''' <param name="text">Text for the data in the file</param>
        ''' <remarks></remarks>
        Sub AddLine(ByVal text As String)

        ''' <summary>
        ''' Changes the active worksheet to the value selected
        ''' </summary>
        ''' <param name="index">The Worksheet to open</param>
        ''' <remarks></remarks>
        Sub SetWorkSheet(ByVal index As Integer)

    End Interface

End Namespace
