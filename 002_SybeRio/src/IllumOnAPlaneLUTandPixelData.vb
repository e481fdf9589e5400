' Holds the geometry of a plane (vertical and horizontal angle and resolution, source-to-plane
' distance and a photometric conversion factor) and exposes a two-dimensional table of per-pixel
' entries through LUT. Each entry in that table is an IllumOnAPlanePixelData, which pairs one
' geometric factor with a floating-point location. The settings are plain stored values, so they
' can be set in any order before the table is read.
Imports SybeRioCS

Public Class IllumOnAPlaneLUT

	Public Sub New()
	End Sub

	''' <summary>
	''' The angles and resolutions are kept exactly as assigned, with no range check, so zero or
	''' negative values are accepted without error.
	''' </summary>
	Private m_verticalAngle As Single
	Private m_verticalResolution As Integer
	Private m_horizontalAngle As Single
	Private m_horizontalResolution As Integer
	Private m_DistanceFromSourceToPlane As Single
	Private m_PhotometricConversionFactor As Single

#Region "Public Properties"
	Public Property verticalAngle() As Single
		Get
			Return m_verticalAngle
		End Get
		Set(ByVal value As Single)
			m_verticalAngle = value
		End Set
	End Property

	Public Property verticalResolution() As Integer
		Get
			Return m_verticalResolution
		End Get
		Set(ByVal value As Integer)
			m_verticalResolution = value
		End Set
	End Property

	Public Property horizontalAngle() As Single
		Get
			Return m_horizontalAngle
		End Get
		Set(ByVal value As Single)
			m_horizontalAngle = value
		End Set
	End Property

	Public Property horizontalResolution() As Integer
		Get
			Return m_horizontalResolution
		End Get
		Set(ByVal value As Integer)
			m_horizontalResolution = value
		End Set
	End Property

	Public Property DistanceFromSourceToPlane() As Single
		Get
			Return m_DistanceFromSourceToPlane
		End Get
		Set(ByVal value As Single)
			m_DistanceFromSourceToPlane = value
		End Set
	End Property

	Public Property PhotometricConversionFactor() As Single
		Get
			Return m_PhotometricConversionFactor
		End Get
		Set(ByVal value As Single)
			m_PhotometricConversionFactor = value
		End Set
	End Property

	Public WriteOnly Property measurement As MeasurementBase
		Set(ByVal value As MeasurementBase)
		End Set
	End Property
#End Region
	Private mScaleFactorCol As Single
	Private mDistanceUnit As DistanceUnitType
	Private mCenterCol As Single
	Private mCenterRow As Single
	''' <summary>
	''' Indexed by two dimensions and holds Nothing until an array is assigned, so callers of LUT
	''' must allow for a null result.
	''' </summary>
	Private m_LUT(,) As IllumOnAPlanePixelData

	''' <summary>
	''' Returns the stored array reference itself, so a caller that changes an entry or its
	''' properties changes the table held by this object.
	''' </summary>
	Public ReadOnly Property LUT() As IllumOnAPlanePixelData(,)
		Get
			Return m_LUT
		End Get
	End Property

	''' <summary>
	''' Calculates  LUT
	''' </summary>
	Public Sub calculateLUT()

	End Sub

	''' <summary>
	'''  Convert center of pixel from millimeters to angle
	''' </summary>
	Private Function AngletoPixelOriginal(ByVal AngleLoc As PointF) As PointF
		Return Nothing
	End Function

	''' <summary>
	'''  Convert center of pixel from millimeters to angle
	''' </summary>
	Private Function PixelToPhysicalPlane(ByVal PixelLoc As Point, ByVal scaleRow As Single, ByVal scaleCol As Single, _
				 ByVal centerRow As Integer, ByVal centerCol As Integer) As PointF
		Return Nothing
	End Function

	''' <summary>
	'''  Convert center of pixel from millimeters to angle
	''' </summary>
	Private Function PixelToAnglePlane(ByVal PixelLoc As Point, ByVal scaleRow As Single, ByVal scaleCol As Single, _
				 ByVal centerRow As Integer, ByVal centerCol As Integer) As PointF
		Return Nothing
	End Function

End Class

''' <summary>
''' Only this parameterised constructor exists, so every cell starts with both a factor and a
''' location, and both stay writable afterwards.
''' </summary>
Public Class IllumOnAPlanePixelData

	Private _GeometricFactor As Single
	Private _Location As PointF


	''' <summary>
	''' geoFactor becomes GeometricFactor and local becomes Location, unchanged.
	''' </summary>
	Public Sub New(ByVal geoFactor As Single, ByVal local As PointF)
		_GeometricFactor = geoFactor
		_Location = local
	End Sub

	Public Property GeometricFactor As Single
		Get
			Return _GeometricFactor
		End Get
		Set(ByVal value As Single)
			_GeometricFactor = value
		End Set
	End Property

	Public Property Location As PointF
		Get
			Return _Location
		End Get
		Set(ByVal value As PointF)
			_Location = value
		End Set
	End Property


End Class
