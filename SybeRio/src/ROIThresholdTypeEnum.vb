''' <summary>
''' None is 0 and therefore the default; Absolute is 2.
''' </summary>
Public Enum ROIThresholdTypeEnum
  None
  PercentOfMax
  Absolute
  ' Used like None by ROISubset.
  Plus_Minus = 3
  ' Names the measurement classes use for the same two thresholds: a fraction of the region's
  ' peak, and a value in the measurement's output units.
  MaxPercent = PercentOfMax
  Relative = PercentOfMax
  Percent = PercentOfMax
  CorePercent = Absolute
  Fixed = Absolute
  RawValue = Absolute
End Enum
