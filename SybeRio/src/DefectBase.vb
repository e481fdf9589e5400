' Holds the measured properties of one detected defect and ties them to the outline shape that
' each concrete defect type owns. Shape-dependent members (RegionOfInterest, Label, ROIPenColor,
' PenColor, DrawIcon) test the runtime type against ROIDefect, ROIDotDefect and ROILineDefect and
' forward to that type's ellipse, circle or rectangle. GlobalDefect and any other type get
' Nothing, a default value or no action instead. DefectClassType works out the kind on its first
' read and caches it. Subclasses implement Clone by creating a fresh instance and passing it to
' CloneBaseMembers, and icon drawing maps a physical position to an image pixel and then to a
' zoomed display point.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Runtime.CompilerServices  ' IndexerName attribute
Imports SybeRioCS

Partial Public MustInherit Class DefectBase
    ''' <summary>
    ''' Each value matches one concrete subclass. Undefined (-1) is also the cache marker meaning
    ''' the kind has not been worked out yet, which is why it sits outside the 0-3 range.
    ''' </summary>
    Public Enum DefectClassTypeEnum
        Undefined = -1
        ROIDefect = 0
        ROIDotDefect = 1
        ROILineDefect = 2
        GlobalDefect = 3
    End Enum

    ''' <summary>
    ''' Starts as DefectEnum.Undefined, the enum's first member. IsLineDefect and IsBlockDefect read
    ''' this value and ignore the subclass, so a defect's category and its class kind can disagree.
    ''' </summary>
    Protected mDefectEnum As DefectEnumBase.DefectEnum
    ''' <summary>user or factory defined defect name</summary>
    ''' <remarks>ex: "PowerSpot", etc</remarks>
    Protected mUserDefectName As String = ""
    ''' <summary>user or factory defined defect id</summary>
    Protected mUserDefectID As Integer
    ''' <summary>user or factory defined clasification id</summary>
    Protected mUserClassificationID As Integer
    ''' <summary>
    ''' Copied by CloneBaseMembers. The parameterized LocalContrast property does not read it and
    ''' always asks for TrisY.
    ''' </summary>
    Protected mTristimulusType As TristimType = TristimType.Y
    Protected mTestID As Integer
    Protected mTestDescription As String = ""
    Protected mPatternDescription As String = ""
    Protected mBoundingBoxMeters As RectangleF

    Protected mNumPixels As Integer
    ''' <summary>max value in the ROIDefect</summary>
    Protected mValue As Single
    Protected mAvgValue As Single
    Protected mMaxValue As Single

    ''' <summary>Radiometric centroid of defect</summary>
    ''' <remarks>See <see cref="SybeRioCS.Defect.Centroid">SybeRioCS.Defect.Centroid</see></remarks>
    Protected mCentroid As PointF
    ''' <summary>Geometric center of the defect in pixels</summary>
    Protected mGeometricCenter As PointF
    ''' <summary>Geometric center of the defect in pixels relative to the ROI location</summary>
    Protected mGeometricCenterRelative As PointF
    Protected mLocalContrast As Single
    ''' <summary>
    ''' Defaults to a white pen. ROIPenColor returns it for types that have no ROI shape, and the
    ''' PenColor setter replaces it with the caller's pen object.
    ''' </summary>
    Protected mPenColor As Pen = New Pen(Color.White)
    Protected mUnit As String = ""

    ''' <summary>
    ''' Lazy cache behind DefectClassType. It stays Undefined until a read finds a matching
    ''' subclass.
    ''' </summary>
    Private mDefectClassType As DefectClassTypeEnum = DefectClassTypeEnum.Undefined

    Private mIcon As Icon

    ''' <summary>
    ''' Public lists that are never assigned here. They start as Nothing and are not among the
    ''' fields CloneBaseMembers copies.
    ''' </summary>
    Public DefectList1 As List(Of DefectBase)
    Public DefectList2 As List(Of DefectBase)

    ''' <summary>
    ''' UserDefectID starts at -1 rather than 0. Subclass constructors run after this one, so
    ''' GlobalDefect's named constructor overwrites the empty name.
    ''' </summary>
    Public Sub New()
        mUserDefectName = String.Empty
        mUserDefectID = -1
    End Sub

    ''' <summary>
    ''' Each subclass creates its own instance, copies its own region and calls CloneBaseMembers for
    ''' the shared fields.
    ''' </summary>
    Public MustOverride Function Clone() As DefectBase

    ''' <summary>
    ''' Copies the members every defect has into a clone; each defect type copies its own region.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef myClone As DefectBase, ByVal mySource As DefectBase)
        ' Copies field by field. A field added to DefectBase needs a line here, or clones keep the
        ' value their constructor gave them.
        myClone.mDefectEnum = mySource.mDefectEnum
        myClone.mUserDefectName = mySource.mUserDefectName
        myClone.mUserDefectID = mySource.mUserDefectID
        myClone.mUserClassificationID = mySource.mUserClassificationID
        myClone.mTristimulusType = mySource.mTristimulusType
        myClone.mTestID = mySource.mTestID
        myClone.mTestDescription = mySource.mTestDescription
        myClone.mPatternDescription = mySource.mPatternDescription
        myClone.mBoundingBoxMeters = mySource.mBoundingBoxMeters
        myClone.mNumPixels = mySource.mNumPixels
        myClone.mValue = mySource.mValue
        myClone.mAvgValue = mySource.mAvgValue
        myClone.mMaxValue = mySource.mMaxValue
        myClone.mCentroid = mySource.mCentroid
        myClone.mGeometricCenter = mySource.mGeometricCenter
        myClone.mGeometricCenterRelative = mySource.mGeometricCenterRelative
        myClone.mLocalContrast = mySource.mLocalContrast
        ' Pen is a reference type, so the clone and the source share one Pen object, and changing
        ' its color or width through either affects both. Assigning a new pen with the PenColor
        ' setter breaks the link.
        myClone.mPenColor = mySource.mPenColor
        myClone.mUnit = mySource.mUnit
        myClone.mDefectClassType = mySource.mDefectClassType
        ' The Icon is shared by reference in the same way.
        myClone.mIcon = mySource.mIcon
        ' The fields declared lower in the class are included here too, so clones keep location,
        ' result, notes, zone and DUT data.
        myClone.mPhysicalLocationMM = mySource.mPhysicalLocationMM
        myClone.mScrap = mySource.mScrap
        myClone.mIntermittent = mySource.mIntermittent
        myClone.mNotes = mySource.mNotes
        myClone.mZone = mySource.mZone
        myClone.mDUTIndex = mySource.mDUTIndex
        myClone.mDUTName = mySource.mDUTName
    End Sub

    ''' <summary>
    ''' The base version draws only the ROI outline, through the shape's own Draw. A GlobalDefect
    ''' has no region and draws nothing unless a subclass overrides this.
    ''' </summary>
    Public Overridable Sub Draw(g As Graphics, Pen As Pen, ViewRect As Rectangle, Scale As PointF, m As MeasurementBase)
        Dim r As RegionOfInterest = RegionOfInterest
        If r IsNot Nothing Then
            r.Draw(g, Pen, ViewRect, Scale, m)
        End If
    End Sub

    ''' <summary>
    '''Return the RegionOfInterest associated with this defect
    ''' </summary>
    Public ReadOnly Property RegionOfInterest As RegionOfInterest
        Get
            ' Dispatches on DefectClassType, so the result comes from the cached kind. Kinds with
            ' no case here, GlobalDefect and Undefined, fall through to Nothing.
            With Me
                Select Case .DefectClassType
                    Case DefectClassTypeEnum.ROIDefect
                        Return DirectCast(Me, ROIDefect).ROIEllipse
                    Case DefectClassTypeEnum.ROIDotDefect
                        Return DirectCast(Me, ROIDotDefect).ROICircle
                    Case DefectClassTypeEnum.ROILineDefect
                        Return DirectCast(Me, ROILineDefect).ROIRectangle
                End Select
            End With
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Worked out on the first read and stored, so later reads skip the type tests. If no branch
    ''' matches, the cache stays Undefined and the tests run again on every read.
    ''' </summary>
    Public ReadOnly Property DefectClassType As DefectClassTypeEnum
        Get
            If mDefectClassType = DefectClassTypeEnum.Undefined Then
                ' The tests run in this order and the first match wins, so a class that passes
                ' more than one TypeOf test is reported as the earliest one.
                If TypeOf Me Is ROIDefect Then
                    mDefectClassType = DefectClassTypeEnum.ROIDefect
                ElseIf TypeOf Me Is ROIDotDefect Then
                    mDefectClassType = DefectClassTypeEnum.ROIDotDefect
                ElseIf TypeOf Me Is ROILineDefect Then
                    mDefectClassType = DefectClassTypeEnum.ROILineDefect
                ElseIf TypeOf Me Is GlobalDefect Then
                    mDefectClassType = DefectClassTypeEnum.GlobalDefect
                End If
            End If

            Return mDefectClassType
        End Get
    End Property

    Protected mPhysicalLocationMM As PointF
    ''' <summary>
    ''' DistanceBetweenMM reads this value. Nothing in this class sets it except the setter and
    ''' cloning.
    ''' </summary>
    Public Property PhysicalLocationMM() As PointF
        Get
            Return mPhysicalLocationMM
        End Get
        Set(ByVal Value As PointF)
            mPhysicalLocationMM = Value
        End Set
    End Property

    ''' <summary>
    ''' The returned pixel position comes from the measurement's PhysicalToPixel, given the location
    ''' as passed.
    ''' </summary>
    Private Function GetCCDLocationF(m As MeasurementBase, location As PointF) As PointF
        Dim f As Single = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(DistanceUnitType.Meters)

        Dim physLocationMM = New PointF(location.X * f, location.Y * f)
        Return m.PhysicalToPixel(location)
    End Function

    ''' <summary>
    ''' Adds the view offset, then scales, then rounds (Math.Round rounds halves to even). Example:
    ''' pixel (10, 20), viewRect at (5, -3), scale (2, 2) gives X = round(2*(10+0.5+5)) = 31 and Y =
    ''' round(2*(20-0.5-3)) = 33. The Double results go into Integer fields because Option Strict is
    ''' Off.
    ''' </summary>
    Private Function ImagePixelToDisplayPixelF(measurementPixel As PointF, viewRect As Rectangle, scale As PointF) As Point
        ' This pixel definition uses the lower left of pixel 0,0 as its origin
        ' shift to the center of the pixel then scale for the zoom factor
        Return New Point With {
            .X = Math.Round(scale.X * (measurementPixel.X + 0.5 + viewRect.X)),
            .Y = Math.Round(scale.Y * (measurementPixel.Y - 0.5 + viewRect.Y))
        }
    End Function

    ''' <summary>
    ''' Draws nothing when no icon is set. Otherwise it places the icon's top-left corner on the
    ''' display point of the ROI shape's Location.
    ''' </summary>
    Protected Sub DrawIcon(g As Graphics, viewRect As Rectangle, scale As PointF, m As MeasurementBase)
        If mIcon Is Nothing Then
            Return
        End If

        Dim defectTopLeftPhysicalPosition As PointF

        ' Same type chain as RegionOfInterest. For any other type the position stays at (0, 0), so
        ' the icon is drawn at the point that maps to the physical origin.
        With Me
            If TypeOf Me Is ROIDefect Then
                defectTopLeftPhysicalPosition = DirectCast(Me, ROIDefect).ROIEllipse.Location
            ElseIf TypeOf Me Is ROIDotDefect Then
                defectTopLeftPhysicalPosition = DirectCast(Me, ROIDotDefect).ROICircle.Location
            ElseIf TypeOf Me Is ROILineDefect Then
                defectTopLeftPhysicalPosition = DirectCast(Me, ROILineDefect).ROIRectangle.Location
            End If

        End With

        ' Two steps: physical position to image pixel through the measurement, then image pixel to
        ' display pixel through the view offset and zoom.
        Dim defectTopLeftPixelF As PointF = GetCCDLocationF(m, defectTopLeftPhysicalPosition)
        Dim defectTopLeftDisplayPixelF As Point = ImagePixelToDisplayPixelF(defectTopLeftPixelF, viewRect, scale)

        g.DrawIcon(mIcon, defectTopLeftDisplayPixelF.X, defectTopLeftDisplayPixelF.Y)
    End Sub


    Public Property DefectEnum As DefectEnumBase.DefectEnum
        Get
            Return mDefectEnum
        End Get
        Set(ByVal value As DefectEnumBase.DefectEnum)
            mDefectEnum = value
        End Set
    End Property

    Public Property Icon As Icon
        Get
            Return mIcon
        End Get
        Set(ByVal Value As Icon)
            mIcon = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the label on the subclass's ROI shape. For other types the getter returns
    ''' Nothing and the setter does nothing.
    ''' </summary>
    Public Property Label As ROILabel
        Get
            With Me
                If TypeOf Me Is ROIDefect Then
                    Return DirectCast(Me, ROIDefect).ROIEllipse.Label
                ElseIf TypeOf Me Is ROIDotDefect Then
                    Return DirectCast(Me, ROIDotDefect).ROICircle.Label
                ElseIf TypeOf Me Is ROILineDefect Then
                    Return DirectCast(Me, ROILineDefect).ROIRectangle.Label
                Else
                    Return Nothing
                End If

            End With

        End Get
        Set(ByVal Value As ROILabel)
            With Me
                If TypeOf Me Is ROIDefect Then
                    DirectCast(Me, ROIDefect).ROIEllipse.Label = Value
                ElseIf TypeOf Me Is ROIDotDefect Then
                    DirectCast(Me, ROIDotDefect).ROICircle.Label = Value
                ElseIf TypeOf Me Is ROILineDefect Then
                    DirectCast(Me, ROILineDefect).ROIRectangle.Label = Value
                End If

            End With
        End Set
    End Property
    Public Property Unit As String
        Get
            Return mUnit
        End Get
        Set(ByVal value As String)
            mUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the ROI shape's pen when there is one and mPenColor otherwise. After ROIPenColor is
    ''' set, this can differ from PenColor, which always returns mPenColor.
    ''' </summary>
    Public Property ROIPenColor As Pen
        Get
            With Me
                If TypeOf Me Is ROIDefect Then
                    Return DirectCast(Me, ROIDefect).ROIEllipse.PenColor
                ElseIf TypeOf Me Is ROIDotDefect Then
                    Return DirectCast(Me, ROIDotDefect).ROICircle.PenColor
                ElseIf TypeOf Me Is ROILineDefect Then
                    Return DirectCast(Me, ROILineDefect).ROIRectangle.PenColor
                Else
                    Return mPenColor
                End If

            End With

        End Get
        Set(ByVal Value As Pen)
            ' Each shape gets a copy made by Pen.Clone, so later changes to the caller's pen do
            ' not reach the shape. mPenColor is not updated, and types with no shape ignore the
            ' value.
            With Me
                If TypeOf Me Is ROIDefect Then
                    DirectCast(Me, ROIDefect).ROIEllipse.PenColor = Value.Clone
                ElseIf TypeOf Me Is ROIDotDefect Then
                    DirectCast(Me, ROIDotDefect).ROICircle.PenColor = Value.Clone
                ElseIf TypeOf Me Is ROILineDefect Then
                    DirectCast(Me, ROILineDefect).ROIRectangle.PenColor = Value.Clone
                End If
            End With
        End Set
    End Property


    ''' <summary>
    ''' Returns the pen kept on the defect itself, not the ROI shape's pen.
    ''' </summary>
    Public Property PenColor As Pen
        Get
            Return mPenColor
        End Get
        Set(ByVal value As Pen)
            ' A Nothing value is ignored, which keeps the previous pen and all shape pens
            ' unchanged.
            If value Is Nothing Then
                Return
            End If

            ' The caller's pen is kept by reference, while each shape below receives its own
            ' clone.
            mPenColor = value

            With Me
                If TypeOf Me Is ROIDefect Then
                    ' Get reference to ROI
                    Dim roiDef As ROIDefect = Me
                    roiDef.ROIEllipse.PenColor = mPenColor.Clone
                    If roiDef.ROIEllipse.Label IsNot Nothing Then
                        ' Label and contour colors change only when the pen is not
                        ' Color.Transparent, so a transparent pen hides the outline but leaves
                        ' labels and contours in their previous color. The Color equality operator
                        ' also compares known-color identity, so an ARGB value that merely equals
                        ' transparent's components does not match here.
                        If mPenColor.Color <> Color.Transparent Then
                            roiDef.ROIEllipse.Label.LabelColor = mPenColor.Color
                        End If
                    End If
                    If roiDef.ContourList IsNot Nothing Then
                        If roiDef.ContourList.Count > 0 Then
                            If mPenColor.Color <> Color.Transparent Then
                                ' Each contour gets a new Pen built from the color and width only,
                                ' so other settings of the source pen, such as dash style, are not
                                ' carried over.
                                For Each c As ContourLineF In roiDef.ContourList
                                    c.Pen = New Pen(mPenColor.Color, mPenColor.Width)
                                Next
                            End If
                        End If
                    End If
                ElseIf TypeOf Me Is ROIDotDefect Then
                    DirectCast(Me, ROIDotDefect).ROICircle.PenColor = mPenColor.Clone
                    If DirectCast(Me, ROIDotDefect).ROICircle.Label IsNot Nothing Then
                        If mPenColor.Color <> Color.Transparent Then
                            DirectCast(Me, ROIDotDefect).ROICircle.Label.LabelColor = mPenColor.Color
                        End If
                    End If
                ElseIf TypeOf Me Is ROILineDefect Then
                    DirectCast(Me, ROILineDefect).ROIRectangle.PenColor = mPenColor.Clone
                    If DirectCast(Me, ROILineDefect).ROIRectangle.Label IsNot Nothing Then
                        If mPenColor.Color <> Color.Transparent Then
                            DirectCast(Me, ROILineDefect).ROIRectangle.Label.LabelColor = mPenColor.Color
                        End If
                    End If
                    ' The polygon is optional, so it is updated only when present, with the same
                    ' clone and label rules as the rectangle.
                    If DirectCast(Me, ROILineDefect).ROIPolygon IsNot Nothing Then
                        DirectCast(Me, ROILineDefect).ROIPolygon.PenColor = mPenColor.Clone
                        If DirectCast(Me, ROILineDefect).ROIPolygon.Label IsNot Nothing Then
                            If mPenColor.Color <> Color.Transparent Then
                                DirectCast(Me, ROILineDefect).ROIPolygon.Label.LabelColor = mPenColor.Color
                            End If
                        End If
                    End If
                End If

            End With

        End Set

    End Property

    ''' <summary>
    ''' True for the four DarkVertLine, BrightVertLine, DarkHorizLine and BrightHorizLine categories
    ''' and False for everything else, Undefined included.
    ''' </summary>
    Public ReadOnly Property IsLineDefect() As Boolean
        Get
            Select Case mDefectEnum
                Case DefectEnumBase.DefectEnum.DarkVertLine, _
                        DefectEnumBase.DefectEnum.BrightVertLine, _
                        DefectEnumBase.DefectEnum.DarkHorizLine, _
                        DefectEnumBase.DefectEnum.BrightHorizLine
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True only for the four vertical and horizontal block categories.
    ''' </summary>
    Public ReadOnly Property IsBlockDefect() As Boolean
        Get
            Select Case mDefectEnum
                Case DefectEnumBase.DefectEnum.DarkVertBlock, _
                     DefectEnumBase.DefectEnum.BrightVertBlock, _
                     DefectEnumBase.DefectEnum.DarkHorizBlock, _
                     DefectEnumBase.DefectEnum.BrightHorizBlock

                    Return True
                Case Else
                    Return False
            End Select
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
        Set(ByVal value As Integer)
            mTestID = value
        End Set
    End Property
    Public Property TestDescription() As String
        Get
            Return mTestDescription
        End Get
        Set(ByVal value As String)
            mTestDescription = value
        End Set
    End Property
    Public Property PatternDescription() As String
        Get
            Return mPatternDescription
        End Get
        Set(ByVal value As String)
            mPatternDescription = value
        End Set
    End Property
    Public Property BoundingBoxMeters() As RectangleF
        Get
            Return mBoundingBoxMeters
        End Get
        Set(ByVal value As RectangleF)
            mBoundingBoxMeters = value
        End Set
    End Property

    Public Property LocalContrast() As Single
        Get
            Return mLocalContrast
        End Get
        Set(ByVal Value As Single)
            mLocalContrast = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading this overload recomputes the contrast for TrisY and stores it, so later reads of the
    ''' parameterless LocalContrast return the new value.
    ''' </summary>
    <IndexerName("LocalContrast")> Public ReadOnly Property LocalContrast(ByVal m As MeasurementBase) As Single
        Get
            mLocalContrast = CalcLocalContrast(m, MeasurementBase.TristimlusType.TrisY)
            Return mLocalContrast
        End Get
    End Property

    ''' <summary>
    ''' The base version returns the stored contrast unchanged and ignores both arguments, so
    ''' without an override the recomputing read above leaves the value as it was.
    ''' </summary>
    Public Overridable Function CalcLocalContrast(ByVal m As MeasurementBase, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single
        Return mLocalContrast
    End Function


    ''' <summary>
    ''' Outcome values stored by the Scrap property.
    ''' </summary>
    Public Enum DefectResult
        Pass
        Repair
        Scrap
        RepairAndStop
    End Enum

    ''' <summary>
    ''' Starts as Pass, the enum's zero value.
    ''' </summary>
    Private mScrap As DefectResult
    Public Property Scrap() As DefectResult
        Get
            Return mScrap
        End Get
        Set(ByVal value As DefectResult)
            mScrap = value
        End Set
    End Property

    Private mIntermittent As Boolean
    Public Property Intermittent() As Boolean
        Get
            Return mIntermittent
        End Get
        Set(ByVal value As Boolean)
            mIntermittent = value
        End Set
    End Property

    Private mNotes As String
    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

    Private mZone As Integer
    ''' <summary>Index of Zone which includes the defect</summary>
    ''' <remarks>Must be set by producing test function at insertion time into the DefectList (ReadOnly)</remarks>
    Public Property Zone() As Integer
        Get
            Return mZone
        End Get
        Set(ByVal value As Integer)
            mZone = value
        End Set
    End Property

    Private mDUTIndex As Integer
    Public Property DUTIndex() As Integer
        Get
            Return mDUTIndex
        End Get
        Set(ByVal value As Integer)
            mDUTIndex = value
        End Set
    End Property

    Private mDUTName As String
    Public Property DUTName() As String
        Get
            Return mDUTName
        End Get
        Set(ByVal value As String)
            mDUTName = value
        End Set
    End Property


    ''' <summary>Distance between the passed defect and this defect in millimeters</summary>
    ''' <returns>Distance in millimeters</returns>
    Public Function DistanceBetweenMM(ByVal d As DefectBase) As Single
        ' Straight-line distance between the two PhysicalLocationMM points, so it is only
        ' meaningful when both locations have been set in the same units.
        Dim xDist As Single
        Dim yDist As Single
        Dim v1 As PointF
        Dim v2 As PointF

        v1 = PhysicalLocationMM
        v2 = d.PhysicalLocationMM
        xDist = v2.X - v1.X
        yDist = v2.Y - v1.Y

        ' Example: (0, 0) and (3, 4) give Sqrt(9 + 16) = 5. Returning through the function name
        ' narrows Math.Sqrt's Double result to Single.
        DistanceBetweenMM = Math.Sqrt(xDist * xDist + yDist * yDist)
    End Function


End Class
