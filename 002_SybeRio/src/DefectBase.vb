' Holds everything recorded about one detected defect: test and pattern identity, pixel
' statistics, centroid and geometry, the repair verdict and DUT identity. It is an abstract base
' whose subclasses supply Clone and, optionally, drawing. A subclass's Clone creates its own
' instance, calls CloneBaseMembers to copy the shared fields, then copies its own fields, as
' GlobalDefect does. Drawing takes the centroid from image pixels through the measurement's CCD
' mapping into display coordinates for a view rectangle and scale, then draws the icon and a white
' cross. DefectCentroidComparer orders defects by centroid, grouping near-equal Y values into one
' row.
Option Explicit On
Option Strict On
Imports System.IO
Imports SybeRioCS

Public MustInherit Class DefectBase

#Region "Member Variables"
  Protected mDefectEnum As DefectEnumBase.DefectEnum 'Defect registration number
  Protected mUserDefectName As String 'User defect name
  Protected mUserDefectID As Integer 'User defect id
  Protected mUserClassificationID As Integer
  Protected mTristimulusType As TristimType 'Tristimulus type
  Protected mTestID As Integer 'Test ID
  Protected mTestDescription As String 'Test Description
  Protected mSequenceIndex As Integer 'Test Sequence index
  Protected mPatternDescription As String 'Pattern Description
  Protected mBoundingBoxMeters As RectangleF 'Bounding Box (meters)
  Protected mNumPixels As Integer
  Protected mValue As Single
  Protected mAvgValue As Single
  Protected mMaxValue As Single
  ''' <summary>
  ''' Image-pixel position; DrawIcon passes it through the measurement's ImagePixelToCCDPixelF
  ''' before mapping it onto the display.
  ''' </summary>
  Protected mCentroid As PointF
  Protected mGeometricCenter As PointF
  Protected mGeometricCenterRelative As PointF

  Protected mLocalContrast As Single
  ''' <summary>
  ''' One Pen reference serves PenColor and ROIPenColor (ROIPenColor uses it for every kind except
  ''' Correlation), and CloneBaseMembers copies the reference rather than creating a new Pen.
  ''' </summary>
  Protected mPenColor As System.Drawing.Pen
  Protected mUnit As String

#End Region

#Region "Overridables"
  Public MustOverride Function Clone() As DefectBase
  ''' <summary>
  ''' Draws nothing in this class; subclasses override it and can reuse DrawIcon with the same view
  ''' rectangle, scale and measurement.
  ''' </summary>
  Public Overridable Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, _
  ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
  End Sub
#End Region

#Region "Properties"
  ''' <summary>
  ''' Returns the ROI only when the runtime object is an ROIDefect or derives from it; for any other
  ''' type the getter ends without a Return and yields Nothing.
  ''' </summary>
  Public ReadOnly Property RegionOfInterest() As RegionOfInterest
    Get
      If TypeOf Me Is ROIDefect Then
        Return CType(Me, ROIDefect).ROI
      End If
    End Get
  End Property

  Private mDefectClassType As DefectClassTypeEnum
  Public ReadOnly Property DefectClassType() As DefectClassTypeEnum
    Get
      Return mDefectClassType
    End Get
  End Property

  Public Enum DefectClassTypeEnum
    Undefined = -1
    ROIDefect = 0
    ROIDotDefect = 1
    ROILineDefect = 2
    GlobalDefect = 3
  End Enum

  'in mm
  ' Physical Location on glass replacing above mesurement's units
  Protected mPhysicalLocationMM As New PointF

  Public Property PhysicalLocationMM() As PointF
    Get
      Return mPhysicalLocationMM
    End Get
    Set(ByVal value As PointF)
      mPhysicalLocationMM = value
    End Set
  End Property

  ''' <summary>
  ''' Both DrawIcon calls use this, so the measurement alone decides how image pixels map to CCD
  ''' pixels.
  ''' </summary>
  Private Function GetCCDLocationF(ByVal m As MeasurementBase, ByVal location As PointF) As PointF
    Return m.ImagePixelToCCDPixelF(location)
  End Function

  ''' <summary>
  ''' Offsets the point from half the view size, scales the offset, then adds it to the view's
  ''' center. Example: view X=100, Y=50, W=200, H=100, scale (2,2) and point (150,60) give center
  ''' (200,100), offset (100,20) and display point (300,120).
  ''' </summary>
  Private Function ImagePixelToDisplayPixelF(ByVal measurementPixel As PointF,
                                             ByVal viewRect As Rectangle, ByVal scale As PointF) As Point
    ' CInt rounds halves to even, so an odd width such as 201 gives a center offset of 100, not
    ' 101.
    Dim centerOfDisplay As Point = New Point(viewRect.X + CInt(viewRect.Width / 2), viewRect.Y + CInt(viewRect.Height / 2))
    Dim distanceFromCenter As PointF = New PointF(CSng((measurementPixel.X - (viewRect.Width / 2)) * scale.X), CSng((measurementPixel.Y - (viewRect.Height / 2)) * scale.Y))
    Return New Point(CInt(centerOfDisplay.X + distanceFromCenter.X), CInt(centerOfDisplay.Y + distanceFromCenter.Y))
  End Function

  ''' <summary>
  ''' The icon's top-left corner sits on the centroid's display point. A white cross, 3 pixels thick
  ''' and reaching 12 pixels each way, is then drawn on that same point, so the cross marks the
  ''' icon's corner rather than its middle.
  ''' </summary>
  Protected Sub DrawIcon(ByVal g As Graphics, ByVal viewRect As Rectangle, ByVal scale As PointF, ByVal m As MeasurementBase)
    Dim screenPoint As Point = ImagePixelToDisplayPixelF(GetCCDLocationF(m, Centroid), viewRect, scale)
    ' Each read of Icon can load a new icon from the resources, so it is read once here and a
    ' loaded icon is released after drawing.
    Dim drawnIcon As Icon = Icon
    ' The destination rectangle takes the icon's own size, which is 24x24 when the icon was loaded
    ' from a resource.
    g.DrawIcon(drawnIcon, New Rectangle(screenPoint.X, screenPoint.Y, drawnIcon.Width, drawnIcon.Height))
    ' This is a reference comparison: only an icon newly built by the getter is disposed, while
    ' the stored mIcon still belongs to the defect and must stay usable.
    If drawnIcon IsNot mIcon Then drawnIcon.Dispose()

    '' Here's the centroid point.
    's/b in ImageSpace in center of Defect's rectangle
    Dim p As Point = ImagePixelToDisplayPixelF(GetCCDLocationF(m, Centroid), viewRect, scale)
    Dim points() As Point = {New Point(p.X - 12, p.Y), New Point(p.X + 12, p.Y)}
    's/b cross hairs
    Using crossPen As New Pen(Brushes.White, 3)
      g.DrawLines(crossPen, points)

      points = {New Point(p.X, p.Y - 12), New Point(p.X, p.Y + 12)}
      g.DrawLines(crossPen, points)
    End Using

  End Sub

  Public Property DefectEnum() As DefectEnumBase.DefectEnum
    Get
      Return mDefectEnum
    End Get
    Set(ByVal Value As DefectEnumBase.DefectEnum)
      mDefectEnum = Value
    End Set
  End Property

  ''' <summary>
  ''' Each read returns a new 24x24 Icon built from the manifest resource named by mIcon.ToString(),
  ''' in the assembly defining the runtime type. It returns the stored mIcon itself when that is
  ''' Nothing or no such resource exists, so callers must dispose only the first kind.
  ''' </summary>
  Public Property Icon() As System.Drawing.Icon
    Get
      If mIcon Is Nothing Then Return mIcon

      Dim resourceName As String = mIcon.ToString()
      Using stream As IO.Stream = System.Reflection.Assembly.GetAssembly(Me.GetType).GetManifestResourceStream(resourceName)
        If stream Is Nothing Then Return mIcon
        ' Icon(stream, width, height) takes the image in the stream nearest 24x24; the Using block
        ' closes the stream once the Return leaves it.
        Dim resourceIcon = New Icon(stream, 24, 24)

        Return resourceIcon
      End Using
    End Get
    Set(ByVal Value As System.Drawing.Icon)
      mIcon = Value
    End Set
  End Property
  Private mIcon As Icon
  ''' <summary>
  ''' the ROI label reflecting the square around the defect
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Label() As ROILabel
    Get
      Return Nothing
    End Get
    Set(ByVal Value As ROILabel)
    End Set
  End Property


  Public Property Unit() As String
    Get
      Return mUnit
    End Get
    Set(ByVal Value As String)
      mUnit = Value
    End Set
  End Property

  ''' <summary>
  ''' Correlation defects always outline their ROI in green, whatever pen is stored; every other
  ''' kind gets the stored pen, and this setter writes the same field as PenColor.
  ''' </summary>
  Public Property ROIPenColor() As System.Drawing.Pen
    Get
      If (mDefectEnum = DefectEnumBase.DefectEnum.Correlation) Then
        Return Pens.Green
      Else
        Return mPenColor
      End If
    End Get
    Set(ByVal Value As System.Drawing.Pen)
      mPenColor = Value
    End Set
  End Property
  Public Property PenColor() As System.Drawing.Pen
    Get
      Return mPenColor
    End Get
    Set(ByVal Value As System.Drawing.Pen)
      mPenColor = Value
    End Set
  End Property
  ''' <summary>
  ''' TypeOf ... Is also matches derived types, so any class inheriting ROILineDefect reports true
  ''' as well.
  ''' </summary>
  Public ReadOnly Property IsLineDefect() As Boolean
    Get
      Return (TypeOf Me Is ROILineDefect)
    End Get
  End Property

  ''' <summary>
  ''' True for ROIDefect and every class derived from it, since TypeOf ... Is matches subclasses.
  ''' </summary>
  Public ReadOnly Property IsBlockDefect() As Boolean
    Get
      Return (TypeOf Me Is ROIDefect)
    End Get
  End Property

  Public Property Value() As Single
    Get
      Return mValue
    End Get
    Set(ByVal Value As Single)
      mValue = Value
    End Set
  End Property

  Public Property AvgValue() As Single
    Get
      Return mAvgValue
    End Get
    Set(ByVal Value As Single)
      mAvgValue = Value
    End Set
  End Property

  Public Property MaxValue() As Single
    Get
      Return mMaxValue
    End Get
    Set(ByVal Value As Single)
      mMaxValue = Value
    End Set
  End Property

  Public Property NumPixels() As Integer
    Get
      Return mNumPixels
    End Get
    Set(ByVal Value As Integer)
      mNumPixels = Value
    End Set
  End Property

  Public Property Centroid() As PointF
    Get
      Return mCentroid
    End Get
    Set(ByVal Value As PointF)
      mCentroid = Value
    End Set
  End Property

  Public Property GeometricCenter() As PointF
    Get
      Return mGeometricCenter
    End Get
    Set(ByVal Value As PointF)
      mGeometricCenter = Value
    End Set
  End Property
  Public Property GeometricCenterRelative() As PointF
    Get
      Return mGeometricCenterRelative
    End Get
    Set(ByVal Value As PointF)
      mGeometricCenterRelative = Value
    End Set
  End Property


  Public Property UserDefectName() As String
    Get
      Return mUserDefectName
    End Get
    Set(ByVal Value As String)
      mUserDefectName = Value
    End Set
  End Property

  Public Property UserDefectID() As Integer
    Get
      Return mUserDefectID
    End Get
    Set(ByVal Value As Integer)
      mUserDefectID = Value
    End Set
  End Property

  Public Property UserClassificationID() As Integer
    Get
      Return mUserClassificationID
    End Get
    Set(ByVal Value As Integer)
      mUserClassificationID = Value
    End Set
  End Property

  Public Property TristimulusType() As TristimType
    Get
      Return mTristimulusType
    End Get
    Set(ByVal Value As TristimType)
      mTristimulusType = Value
    End Set
  End Property

  Public Property TestID() As Integer
    Get
      Return mTestID
    End Get
    Set(ByVal Value As Integer)
      mTestID = Value
    End Set
  End Property

  Public Property TestDescription() As String
    Get
      Return mTestDescription
    End Get
    Set(ByVal Value As String)
      mTestDescription = Value
    End Set
  End Property

  Public Property SequenceIndex() As Integer
    Get
      Return mSequenceIndex
    End Get
    Set(ByVal Value As Integer)
      mSequenceIndex = Value
    End Set
  End Property

  Public Property PatternDescription() As String
    Get
      Return mPatternDescription
    End Get
    Set(ByVal Value As String)
      mPatternDescription = Value
    End Set
  End Property

  Public Property BoundingBoxMeters() As RectangleF
    Get
      Return mBoundingBoxMeters
    End Get
    Set(ByVal Value As RectangleF)
      mBoundingBoxMeters = Value
    End Set
  End Property

  ''' <summary>
  ''' In this class it returns the Single default 0; subclasses may override it to compute a ratio
  ''' from the measurement.
  ''' </summary>
  Public Overridable Function CalcAspectRatio(ByVal m As MeasurementBase) As Single
  End Function

  Public Property LocalContrast() As Single
    Get
      Return mLocalContrast
    End Get
    Set(ByVal Value As Single)
      mLocalContrast = Value
    End Set
  End Property

  ''' <summary>
  ''' This overload does not read the stored mLocalContrast; it computes contrast on the Y
  ''' tristimulus channel through CalcLocalContrast each time and caches nothing.
  ''' </summary>
  Public ReadOnly Property LocalContrast(ByVal m As MeasurementBase) As Single
    Get
      Return CalcLocalContrast(m, MeasurementBase.TristimlusType.Y)
    End Get
  End Property

  ''' <summary>
  ''' Returns 0 here unless a subclass overrides it; the parameterized LocalContrast property always
  ''' passes the Y channel.
  ''' </summary>
  Public Overridable Function CalcLocalContrast(ByVal m As MeasurementBase, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single

  End Function

#End Region

#Region "Repair Properties"
  Enum DefectResult
    Pass = 0 'Good
    Repair = 1 'Repair Attempted
    Scrap = 2 'Panel needs to be scrapped!
    RepairAndStop = 3 'Repair Attempted, if unsuccessful stop the yield machine
  End Enum

  Private mScrap As DefectResult
  ''' <summary>
  ''' Verdict for this defect; the field starts at Pass (0) until a caller sets it.
  ''' </summary>
  Public Property Scrap() As DefectResult
    Get
      Return mScrap
    End Get
    Set(ByVal Value As DefectResult)
      mScrap = Value
    End Set
  End Property

  Private mIntermittent As Boolean
  Public Property Intermittent() As Boolean
    Get
      Return mIntermittent
    End Get
    Set(ByVal Value As Boolean)
      mIntermittent = Value
    End Set
  End Property

  Private mNotes As String
  Public Property Notes() As String
    Get
      Return mNotes
    End Get
    Set(ByVal Value As String)
      mNotes = Value
    End Set
  End Property

  Private mZone As Integer
  Public Property Zone() As Integer
    Get
      Return mZone
    End Get
    Set(ByVal Value As Integer)
      mZone = Value
    End Set
  End Property

  'mDUTIndex indicates the DUT # for ALL patterns
  'the value does not come from the DUT's index
  'the value originates within Common from Net Panels 
  'ctor.  Pattern geometry = DutRows * DutCols
  Private mDUTIndex As Integer
  Public Property DUTIndex() As Integer
    Get
      Return mDUTIndex
    End Get
    Set(ByVal Value As Integer)
      mDUTIndex = Value
    End Set
  End Property

  Private mDUTName As String
  Public Property DUTName() As String
    Get
      Return mDUTName
    End Get
    Set(ByVal Value As String)
      mDUTName = Value
    End Set
  End Property

  Private mDUTSerialNumber As String
  Public Property DUTSerialNumber() As String
    Get
      Return mDUTSerialNumber
    End Get
    Set(ByVal Value As String)
      mDUTSerialNumber = Value
    End Set
  End Property

  Private mNearestDefectMM As Single
  'diameter in mm (instead of meters) as measured by the CCD camera
  Protected mDiameterMM As Single
  Public Property DiameterMM() As Single
    Get
      Return mDiameterMM
    End Get
    Set(ByVal Value As Single)
      mDiameterMM = Value
    End Set
  End Property

  Public Function DistanceBetweenMM(ByVal d As DefectBase) As Single
    Return 0
  End Function

  Public Property NearestDefectMM() As Single
    Get
      Return mNearestDefectMM
    End Get
    Set(ByVal Value As Single)
      mNearestDefectMM = Value
    End Set
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Copies each base field from mySource into myClone by way of the source's public getters, so
  ''' any getter logic applies. The Icon getter can hand the clone a newly loaded resource icon
  ''' instead of the source's stored one. Pen and other reference values end up shared between the
  ''' two objects, not duplicated.
  ''' </summary>
  Protected Sub CloneBaseMembers(ByRef myClone As DefectBase, ByVal mySource As DefectBase)
    myClone.mDefectEnum = mySource.DefectEnum 'mDefectEnum
    myClone.mUserDefectName = mySource.UserDefectName 'mUserDefectName
    myClone.mUserDefectID = mySource.UserDefectID 'mUserDefectID
    myClone.mUserClassificationID = mySource.UserClassificationID 'mUserClassificationID
    myClone.mTristimulusType = mySource.TristimulusType 'mTristimulusType
    myClone.mTestID = mySource.TestID 'mTestID
    myClone.mTestDescription = mySource.TestDescription 'mTestDescription
    myClone.mSequenceIndex = mySource.SequenceIndex 'mSequenceIndex
    myClone.mPatternDescription = mySource.PatternDescription 'mPatternDescription
    myClone.mBoundingBoxMeters = mySource.BoundingBoxMeters 'mBoundingBoxMeters
    myClone.mNumPixels = mySource.NumPixels 'mNumPixels
    myClone.mValue = mySource.Value 'mValue
    myClone.mAvgValue = mySource.AvgValue 'mAvgValue
    myClone.mMaxValue = mySource.MaxValue 'mMaxValue
    myClone.mCentroid = mySource.Centroid 'mCentroid
    myClone.mGeometricCenter = mySource.GeometricCenter 'mGeometricCenter
    myClone.mGeometricCenterRelative = mySource.GeometricCenterRelative 'mGeometricCenterRelative
    myClone.mUnit = mySource.Unit 'mUnit
    myClone.mPenColor = mySource.PenColor 'mPenColor
    myClone.mIcon = mySource.Icon 'mIcon
    myClone.mScrap = mySource.Scrap 'mScrap
    myClone.mIntermittent = mySource.Intermittent 'mIntermittent
    myClone.mNotes = mySource.Notes 'mNotes
    myClone.mZone = mySource.Zone 'mZone
    myClone.mDUTIndex = mySource.DUTIndex 'mDUTIndex
    myClone.mDUTName = mySource.DUTName 'mDUTName
    myClone.mDUTSerialNumber = mySource.DUTSerialNumber 'mDUTSerialNumber
    myClone.mNearestDefectMM = mySource.NearestDefectMM 'mNearestDefectMM
    myClone.mDiameterMM = mySource.DiameterMM 'mDiameterMM
    myClone.mPhysicalLocationMM = mySource.PhysicalLocationMM 'mPhysicalLocationMM
    ' Reads the field directly, so neither LocalContrast overload, including the one that
    ' recomputes from a measurement, is involved.
    myClone.mLocalContrast = mySource.mLocalContrast 'mLocalContrast
  End Sub

  Public Sub New()
  End Sub
#End Region

#Region "Defect lists"
  ''' <summary>
  ''' These public fields have no initializer, so both stay Nothing until assigned, and
  ''' CloneBaseMembers does not copy them.
  ''' </summary>
  Public DefectList1 As List(Of DefectBase)
  Public DefectList2 As List(Of DefectBase)
#End Region

End Class

Public Class GlobalDefect
  Inherits DefectBase
  Private mROI As RegionOfInterest

  Public Sub New()
    MyBase.new
  End Sub
  Public Sub New(ByVal UserDefectName As String)
    MyBase.new
    mUserDefectName = UserDefectName
  End Sub
  Public Sub New(ByVal UserDefectName As String, ByVal ROI As RegionOfInterest)
    MyBase.new
    mUserDefectName = UserDefectName
    mROI = ROI
  End Sub

  Public Property ROI() As RegionOfInterest
    Get
      Return mROI
    End Get
    Set(ByVal Value As RegionOfInterest)
      mROI = Value
    End Set
  End Property


  ''' <summary>
  ''' Builds a new GlobalDefect, fills the base fields through CloneBaseMembers, then shares the
  ''' same RegionOfInterest reference, so changes to that ROI object show through both defects.
  ''' </summary>
  Public Overrides Function Clone() As DefectBase
    Dim myClone As New GlobalDefect
    CloneBaseMembers(CType(myClone, DefectBase), Me)
    myClone.mROI = mROI

    Clone = CType(myClone, DefectBase)
  End Function
End Class

''' <summary>
''' Sorts defects row by row: centroids whose Y values lie within YTolerance of each other count as
''' one row and are ordered by X, and everything else is ordered by Y.
''' </summary>
Public Class DefectCentroidComparer
  Implements IComparer(Of Defect)

#Region "Public Properties"
  Private mYTolerance As Single

  Public Property YTolerance() As Single
    Get
      Return mYTolerance
    End Get
    Set(ByVal value As Single)
      mYTolerance = value
    End Set
  End Property


#End Region

#Region "Ctors"

  ''' <summary>
  ''' Leaves YTolerance at 0, which empties the row band: both strict inequalities in Compare can
  ''' never hold together, so every comparison falls to the Y branch.
  ''' </summary>
  Sub New()

  End Sub

  Sub New(ByVal YTolerance As Single)
    mYTolerance = YTolerance
  End Sub
  ''' <summary>
  ''' Tests two defects, x and y, y is equal to x, x is less than y and x &lt; y or y is less than x, y &gt; x
  ''' </summary>
  ''' <param name="x">The first defect</param>
  ''' <param name="y">The last defect</param>
  ''' <returns>1 if the centroid of the first defect is less than the centroid of the second defect and their absolute y values are within tolerance of each other, 
  ''' 0 if the absolute y values of the centroid of the defects are within tolerance of each other,
  ''' -1 if the absolute y values of the centroid of the first defect is greater then the centroid of the second defect and is outside the tolerance</returns>
  ''' <remarks></remarks>
  Public Function Compare(ByVal x As Defect, ByVal y As Defect) As Integer Implements System.Collections.Generic.IComparer(Of Defect).Compare

    ' Strict inequalities: y shares x's row only when the Y difference is less than YTolerance.
    ' With tolerance 5, x at (10,100) and y at (20,103) share a row and x.X < y.X returns 1. With
    ' y at (20,105) instead, the difference equals the tolerance, so Y decides and 100 < 105 also
    ' returns 1.
    If y.Centroid.Y < (x.Centroid.Y + mYTolerance) AndAlso y.Centroid.Y > (x.Centroid.Y - mYTolerance) Then
      ' Returning 1 when x has the smaller coordinate makes a sort place larger X first within a
      ' row, and larger Y first across rows.
      If x.Centroid.X < y.Centroid.X Then Return 1
      If x.Centroid.X = y.Centroid.X Then Return 0
      If x.Centroid.X > y.Centroid.X Then Return -1
    Else
      If x.Centroid.Y < y.Centroid.Y Then Return 1
      If x.Centroid.Y = y.Centroid.Y Then Return 0
      If x.Centroid.Y > y.Centroid.Y Then Return -1
    End If
  End Function

#End Region

End Class
