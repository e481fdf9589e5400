' Numbers the defect kinds and defines a base checker with one Test overload per ROI defect shape,
' each accepting the defect by returning True. The derived classes each add settable thresholds
' for area, eccentricity, pixel count or extent, held in private fields. Each overrides only the
' ROIDefect overload. Overloads are picked by the argument's compile-time type, so a call made
' with an ROILineDefect or ROIDotDefect variable reaches the base overload for that type, not the
' subclass override.
Option Explicit On
Option Strict On
Public MustInherit Class DefectEnumBase
  ''' <summary>
  ''' Values are explicit and start at 0 for Undefined; DefectBase stores one of them, and its
  ''' ROIPenColor getter checks for Correlation.
  ''' </summary>
  Enum DefectEnum
    Undefined = 0
    DarkDot = 1
    BrightDot = 2
    DarkSpot = 3
    BrightSpot = 4
    DarkScratch = 5
    BrightScratch = 6
    DarkVertBlock = 7
    BrightVertBlock = 8
    DarkHorizBlock = 9
    BrightHorizBlock = 10
    DarkVertLine = 11
    BrightVertLine = 12
    DarkHorizLine = 13
    BrightHorizLine = 14
    DarkMura = 15
    BrightMura = 16
    Scratch = 17
    Dent = 18
    Contamination = 19
    LogoShift = 20
    DarkParticle = 21
    BrightParticle = 22
    DarkBlob = 23
    BrightBlob = 24
    Correlation = 25
    LogoLifting = 26
  End Enum

  ''' <summary>
  ''' Overridable so each defect-kind class can apply its own criteria to an ROIDefect for a given
  ''' measurement.
  ''' </summary>
  Public Overridable Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function

  Public Overridable Function Test(ByVal Defect As ROILineDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
  Public Overridable Function Test(ByVal Defect As ROIDotDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

''' <summary>
''' Carries upper limits for dot defects: area, eccentricity and pixel count. Each starts at 0 until
''' set through its property.
''' </summary>
Public Class BrightDot
  Inherits DefectEnumBase
  Private mMaxArea As Single
  Private mMaxEccentricity As Single
  Private mMaxPixelCount As Integer

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MaxArea() As Single
    Get
      Return mMaxArea
    End Get
    Set(ByVal Value As Single)
      mMaxArea = Value
    End Set
  End Property
  Public Property MaxEccentricity() As Single
    Get
      Return mMaxEccentricity
    End Get
    Set(ByVal Value As Single)
      mMaxEccentricity = Value
    End Set
  End Property
  Public Property MaxPixelCount() As Integer
    Get
      Return mMaxPixelCount
    End Get
    Set(ByVal Value As Integer)
      mMaxPixelCount = Value
    End Set
  End Property

  ''' <summary>
  ''' Overrides only the ROIDefect overload; line and dot defects still reach the base overloads.
  ''' </summary>
  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

''' <summary>
''' Same three limits as BrightDot, kept as a separate DefectEnumBase subtype so each dot polarity
''' has its own class.
''' </summary>
Public Class DarkDot
  Inherits DefectEnumBase
  Private mMaxArea As Single
  Private mMaxEccentricity As Single
  Private mMaxPixelCount As Integer

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MaxArea() As Single
    Get
      Return mMaxArea
    End Get
    Set(ByVal Value As Single)
      mMaxArea = Value
    End Set
  End Property
  Public Property MaxEccentricity() As Single
    Get
      Return mMaxEccentricity
    End Get
    Set(ByVal Value As Single)
      mMaxEccentricity = Value
    End Set
  End Property
  Public Property MaxPixelCount() As Integer
    Get
      Return mMaxPixelCount
    End Get
    Set(ByVal Value As Integer)
      mMaxPixelCount = Value
    End Set
  End Property

  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

''' <summary>
''' Adds a lower area bound beside the upper one, giving an area range from MinArea to MaxArea plus
''' an eccentricity limit.
''' </summary>
Public Class BrightSpot
  Inherits DefectEnumBase
  Private mMaxEccentricity As Single
  Private mMinArea As Single
  Private mMaxArea As Single

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MaxEccentricity() As Single
    Get
      Return mMaxEccentricity
    End Get
    Set(ByVal Value As Single)
      mMaxEccentricity = Value
    End Set
  End Property
  Public Property MinArea() As Single
    Get
      Return mMinArea
    End Get
    Set(ByVal Value As Single)
      mMinArea = Value
    End Set
  End Property
  Public Property MaxArea() As Single
    Get
      Return mMaxArea
    End Get
    Set(ByVal Value As Single)
      mMaxArea = Value
    End Set
  End Property

  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

''' <summary>
''' Mirrors BrightSpot for the dark polarity, with the same area range and eccentricity limit.
''' </summary>
Public Class DarkSpot
  Inherits DefectEnumBase
  Private mMaxEccentricity As Single
  Private mMinArea As Single
  Private mMaxArea As Single

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MaxEccentricity() As Single
    Get
      Return mMaxEccentricity
    End Get
    Set(ByVal Value As Single)
      mMaxEccentricity = Value
    End Set
  End Property
  Public Property MinArea() As Single
    Get
      Return mMinArea
    End Get
    Set(ByVal Value As Single)
      mMinArea = Value
    End Set
  End Property
  Public Property MaxArea() As Single
    Get
      Return mMaxArea
    End Get
    Set(ByVal Value As Single)
      mMaxArea = Value
    End Set
  End Property

  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

''' <summary>
''' Holds one MinExtent threshold. The dark and bright, vertical and horizontal block classes repeat
''' this same shape as separate subtypes.
''' </summary>
Public Class DarkVertBlock
  Inherits DefectEnumBase
  Private mMinExtent As Single

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MinExtent() As Single
    Get
      Return mMinExtent
    End Get
    Set(ByVal Value As Single)
      mMinExtent = Value
    End Set
  End Property

  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

Public Class BrightVertBlock
  Inherits DefectEnumBase
  Private mMinExtent As Single

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MinExtent() As Single
    Get
      Return mMinExtent
    End Get
    Set(ByVal Value As Single)
      mMinExtent = Value
    End Set
  End Property

  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class

Public Class DarkHorizBlock
  Inherits DefectEnumBase
  Private mMinExtent As Single

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property MinExtent() As Single
    Get
      Return mMinExtent
    End Get
    Set(ByVal Value As Single)
      mMinExtent = Value
    End Set
  End Property

  Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
    Return True
  End Function
End Class
