''' <summary>
''' Rotation Matrix for FPMS
''' </summary>
Public Class FPMSRotationMatrix
    Inherits RotationMatrix

End Class
