''' <summary>
''' None is 0 and therefore the default; Absolute is 2.
''' </summary>
Public Enum ROIThresholdTypeEnum
  None
  PercentOfMax
  Absolute
End Enum
