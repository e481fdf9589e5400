''' <summary>
''' Settings for display-area registration. The defaults are ClipThreshold 30, Mode
''' CorrectDistortion and a one-pixel margin on every side.
''' </summary>
Public Class RADAParams
  Public Property ClipThreshold As Single
  Public Property Mode As SybeRio.RegisterActiveDisplayArea.ModeEnum
  Private mAdditionalClipping As AdditionalClipping

  Public Sub New()

    ClipThreshold = 30.0F
    Mode = RegisterActiveDisplayArea.ModeEnum.CorrectDistortion
    mAdditionalClipping = New SybeRio.AdditionalClipping(1, 1, 1, 1)

  End Sub

  Public Sub New(ByVal NewClipThreshold As Single, ByVal NewAdditionalClipping As AdditionalClipping, ByVal NewMode As RegisterActiveDisplayArea.ModeEnum)

    ClipThreshold = 30.0F
    Mode = RegisterActiveDisplayArea.ModeEnum.CorrectDistortion
    mAdditionalClipping = New SybeRio.AdditionalClipping(1, 1, 1, 1)
    ClipThreshold = NewClipThreshold
    ' NewAdditionalClipping is stored by reference and must not be Nothing, because the four
    ' AdditionalClipping getters read through it.
    mAdditionalClipping = NewAdditionalClipping
    Mode = NewMode

  End Sub
  ''' <summary>
  ''' Get Left new clipping value.
  ''' </summary>
  Public ReadOnly Property AdditionalClippingLeft As Integer
    Get
      Return mAdditionalClipping.Left
    End Get
  End Property
  ''' <summary>
  ''' Get rigth new clipping value.
  ''' </summary>
  Public ReadOnly Property AdditionalClippingRight As Integer
    Get
      Return mAdditionalClipping.Right
    End Get
  End Property

  ''' <summary>
  '''  Get top new clipping value.
  ''' </summary>
  Public ReadOnly Property AdditionalClippingTop As Integer
    Get
      Return mAdditionalClipping.Top
    End Get
  End Property

  ''' <summary>
  ''' Get bottom new clipping value.
  ''' </summary>
  Public ReadOnly Property AdditionalClippingBottom As Integer
    Get
      Return mAdditionalClipping.Bottom
    End Get
  End Property

  ''' <summary>
  ''' Set a new clipping value for all sides of the measurement.
  ''' </summary>
  Public WriteOnly Property AdditionalClipping As Integer
    Set(value As Integer)
      ' This replaces the whole clipping object with equal margins on all sides. There is no
      ' getter, so read the values back through the four per-side properties.
      mAdditionalClipping = New SybeRio.AdditionalClipping(value, value, value, value)
    End Set
  End Property
End Class
