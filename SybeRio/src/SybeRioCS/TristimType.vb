Namespace Global.SybeRioCS

    ''' <summary>
    ''' Selects which tristimulus channel an operation works on. The callers name the same choice in
    ''' several spellings, so the members are aliases over a few values: 0, 1 and 2 are the X, Y and Z
    ''' channels and cast directly to MeasurementBase.TristimlusType (TrisX = 0, TrisY = 1, TrisZ = 2),
    ''' and 3 selects all three channels. Luminance, Chromaticity and ChromaticityZ are separate values,
    ''' because the callers that test them also test X, Y, Z and All and treat them differently.
    ''' </summary>
    Public Enum TristimType
        X = 0
        Y = 1
        Z = 2
        All = 3

        TrisX = X
        TrisY = Y
        TrisZ = Z
        TrisXYZ = All
        ''' <summary>Selects Y together with X and Z, as All does.</summary>
        TrisYZ = All

        eTrisX = X
        eTrisY = Y
        eTrisZ = Z
        eTrisAll = All

        XYZ = All
        Both = All
        M = All

        Luminance = 4
        Chromaticity = 5
        ChromaticityZ = 6

        ''' <summary>Marks a defect merged from defects found in different channels.</summary>
        TrisMixed = 7
        Undefined = 8
    End Enum

End Namespace
