' Application names; the System.ComponentModel import supplies the Description attributes that
' give ISLI, IS_SA and PM_KB their hyphenated text.
Imports System.ComponentModel

Public Enum ApplicationName
    ProMetric
    SIG
    FPMS_LI
    FPMS_VA
    NFMS
    FPMS
    VisionCAL
    IQCAutomationTool
    OQCTool
    [PMPTS]
    PMLEDTest
    VisionLINK
    VisionMATCH
    SPECTRO
    ProSource
    <Description("IS-LI")> ISLI
    TrueTest
    ProLight
    <Description("IS-SA")> IS_SA
    <Description("PM-KB")> PM_KB
End Enum
