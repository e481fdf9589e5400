' Stand-in for the host program's source generator (it traces an STL model into a lookup table and
' a source), written for this project: it has no STL model and no tracer; the source it hands on is the
' source model the host has open (SourceModelFileName), copied to the file asked for.

''' <summary>
''' The solid models a source can be generated for.
''' </summary>
Public Enum enSolidModels
    smPlanarIllumY = 0
End Enum

''' <summary>
''' The settings of a generated source, saved with it.
''' </summary>
Public Class SourceDefinitionFile
    Public plane_X_resolution As Integer
    Public plane_Y_resolution As Integer
    Public plane_height_inches As Single
    Public plane_width_inches As Single

    ''' <summary>
    ''' The stand-in keeps the settings in memory only.
    ''' </summary>
    Public Sub Save()
    End Sub
End Class

Public Class SourceGenerator

    ''' <summary>
    ''' The source model (.rsm) the host has open; empty when none is.
    ''' </summary>
    Public Shared Property SourceModelFileName As String = ""

    Private mDefinition As SourceDefinitionFile
    Private mFileName As String

    ''' <summary>
    ''' The definition made by the last successful GenerateLookUpTable; Nothing before.
    ''' </summary>
    Public ReadOnly Property SourceDefinitionObject() As SourceDefinitionFile
        Get
            Return mDefinition
        End Get
    End Property

    ''' <summary>
    ''' Copies the open source model to NewFileName; False when the host has none open.
    ''' </summary>
    Public Function GenerateLookUpTable(ByVal SolidModel As enSolidModels, Optional ByVal NewFileName As String = "", Optional ByVal forUseToMeasureIlluminanceOnAPlane As Boolean = False, Optional ByVal ShowStatusForm As Boolean = False) As Boolean
        If String.IsNullOrEmpty(SourceModelFileName) OrElse Not IO.File.Exists(SourceModelFileName) Then Return False
        IO.File.Copy(SourceModelFileName, NewFileName, True)
        mFileName = NewFileName
        mDefinition = New SourceDefinitionFile
        Return True
    End Function

    ''' <summary>
    ''' True when the source file of the last GenerateLookUpTable is there.
    ''' </summary>
    Public Function CreateSource() As Boolean
        Return mFileName IsNot Nothing AndAlso IO.File.Exists(mFileName)
    End Function

End Class
