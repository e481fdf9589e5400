' Direction vector read and written by every GoniPosition constructor, property and operator.
Partial Public Class GoniPosition

    Protected mDirection As Vector

End Class
