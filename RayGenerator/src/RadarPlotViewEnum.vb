' Enumerates three radar plot view choices with explicit integer values 0, 1 and 2.
Imports System
Imports System.Windows.Forms
Imports SybeRio
Imports System.Drawing.Drawing2D

Public Enum RadarPlotViewEnum
  ''' <summary>
  ''' Being the zero value, this is what an uninitialized variable of this enum type holds.
  ''' </summary>
  Both = 0
  Forward = 1
  Backward = 2
End Enum
