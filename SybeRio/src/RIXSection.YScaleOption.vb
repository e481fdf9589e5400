' Defines the Y-axis scaling modes; Autorange shares MinToMax's underlying value, so the two
' compare equal.
Option Explicit On
Option Strict On
Partial Public Class RIXSection
    Inherits System.Windows.Forms.UserControl

#Region "RIXSection:XSectionControl"

    Public Enum YScaleOption
        ZeroToMax
        MinToMax
        Fixed
        Autorange = MinToMax
    End Enum
#End Region

End Class
