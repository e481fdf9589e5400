' Gradient directions to choose from, with None as a separate fifth value.
Namespace UserControls
Public Enum LinearGradientMode
    Horizontal = 0
    Vertical = 1
    ForwardDiagonal = 2
    BackwardDiagonal = 3
    None = 4
End Enum
End Namespace
