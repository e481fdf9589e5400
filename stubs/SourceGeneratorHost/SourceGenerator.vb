' Stand-in for the host program's source generator (it traces an STL model into a lookup table and
' a source), written for this project: the stand-in has no STL model and no tracer, so it makes no
' lookup table.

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
    ''' The definition made by the last successful GenerateLookUpTable; Nothing before.
    ''' </summary>
    Public ReadOnly Property SourceDefinitionObject() As SourceDefinitionFile
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' False: without an STL model there is nothing to trace.
    ''' </summary>
    Public Function GenerateLookUpTable(ByVal SolidModel As enSolidModels, Optional ByVal NewFileName As String = "", Optional ByVal forUseToMeasureIlluminanceOnAPlane As Boolean = False, Optional ByVal ShowStatusForm As Boolean = False) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' False: without an STL model no source can be made.
    ''' </summary>
    Public Function CreateSource() As Boolean
        Return False
    End Function

End Class
