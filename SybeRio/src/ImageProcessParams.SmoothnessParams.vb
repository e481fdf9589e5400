''' <summary>
''' A plain holder for smoothness-analysis settings. Nothing here checks the documented legal
''' values of BlockSize, StepSize or PolynomialDegree, so callers must keep them in range.
''' </summary>
Public Class SmoothnessParams

  ''' <summary>
  ''' Size is a structure, so changing BlockSize means assigning a whole new Size.
  ''' </summary>
  Private mBlockSize As Size

  '''<summary>
  '''  The size of a block used for finding the polynomial background to subtract
  '''  from each block of pixels. Legal values are 5, 15, or 31. A value of 31
  '''  would be recommended in most cases.
  '''</summary>
  Public Property BlockSize() As Size
    Get
      Return mBlockSize
    End Get
    Set(ByVal Value As Size)
      mBlockSize = Value
    End Set
  End Property

  Private mStepSize As Integer

  '''<summary>
  '''  The increment used in generating coarse pixel blocks. This must divide
  '''  the total pixel height and width evenly. A value of 4 is recommended.
  '''</summary>
  Public Property StepSize() As Integer
    Get
      Return mStepSize
    End Get
    Set(ByVal Value As Integer)
      mStepSize = Value
    End Set
  End Property


  Private mPolynomialDegree As Integer

  '''<summary>
  '''  The degree of the polynomial background that gets subtracted from
  '''  each block of pixels. Legal values are 1, 2, or 3. A value of 3 is
  '''  generally recommended.
  '''</summary>
  Public Property PolynomialDegree() As Integer
    Get
      Return mPolynomialDegree
    End Get
    Set(ByVal Value As Integer)
      mPolynomialDegree = Value
    End Set
  End Property

  Private mDirection As ImageProcess.DirectionType

  Public Property Direction() As ImageProcess.DirectionType
    Get
      Return mDirection
    End Get
    Set(ByVal Value As ImageProcess.DirectionType)
      mDirection = Value
    End Set
  End Property


  Private mLocalThreshold As Single

  '''<summary>
  '''  Threshold used in local de-blemishing. Recommended values between 25 and 40.
  '''</summary>
  Public Property LocalThreshold() As Single
    Get
      Return mLocalThreshold
    End Get
    Set(ByVal Value As Single)
      mLocalThreshold = Value
    End Set
  End Property

  Private mGlobalThreshold As Single

  '''<summary>
  '''  Threshold used in global deblemishing. Recommended value is 20.
  '''</summary>
  Public Property GlobalThreshold() As Single
    Get
      Return mGlobalThreshold
    End Get
    Set(ByVal Value As Single)
      mGlobalThreshold = Value
    End Set
  End Property

  Private mRemoveDefects As Boolean

  Public Property RemoveDefects() As Boolean
    Get
      Return mRemoveDefects
    End Get
    Set(ByVal Value As Boolean)
      mRemoveDefects = Value
    End Set
  End Property

  ''' <summary>
  ''' Copies all seven values as given, with no validation. There is no parameterless constructor,
  ''' so every setting must be supplied.
  ''' </summary>
  Public Sub New(ByVal BlockSize As Size, ByVal StepSize As Integer, ByVal PolynomialDegree As Integer, ByVal Direction As ImageProcess.DirectionType, ByVal LocalThreshold As Single, ByVal GlobalThreshold As Single, ByVal RemoveDefects As Boolean)

    mBlockSize = BlockSize
    mStepSize = StepSize
    mPolynomialDegree = PolynomialDegree
    mDirection = Direction
    mLocalThreshold = LocalThreshold
    mGlobalThreshold = GlobalThreshold
    mRemoveDefects = RemoveDefects

  End Sub

End Class
