' Gradient directions, numbered 0 to 4; None comes last, at 4.
Namespace UserControls

    Public Enum LinearGradientMode

        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
        None

    End Enum

End Namespace
