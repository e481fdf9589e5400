''' <summary>
''' Base for vector mappings; the default Clone returns this same instance.
''' </summary>
Public MustInherit Class Transformation
    Public MustOverride Function Transform(ByVal v As Vector) As Vector
    Public Overridable Function Clone() As Transformation
        Return Me
    End Function
End Class
