' Registers a measurement by deriving distortion coefficients from four measured corner points
' against the image's own corners, then applying those coefficients to a clone.
' PerformRegistration clones the input, PreCalculate stores the corner list and the coefficients
' in mCoeff, and CorrectDistortion uses them. ApplyCurrentRegistration and
' PerformRegistrationAgain reuse the stored coefficients, so a registration must have run first.
Imports System.Drawing

Public Class RegisterActiveDisplayArea
  Inherits RegisterBase

#Region "Public Methods and Properties"

  Dim mCoeff As Double()
  Dim mImageSize As Drawing.Size


#End Region

#Region "Public Methods and Properties"

  Public Sub New(ClipThreshold As Single, AdditionalClipping As AdditionalClipping)
    MyBase.New(ClipThreshold, AdditionalClipping)
  End Sub

  Public Overrides Function PerformRegistration(m As MeasurementBase, CornerPoints As Generic.List(Of Drawing.Point)) As MeasurementBase

    Dim NewMeas = CloneMeasurementBase(m)
    PreCalculate(NewMeas, CornerPoints)

    Return CorrectDistortion(NewMeas, mCoeff)

  End Function

  ''' <summary>
  ''' Each PointF must hold whole-number coordinates: (12, 7) becomes Point(12, 7), but (12.5, 7)
  ''' throws because CInt gives 12, which differs from 12.5. A Nothing or empty list is passed on as
  ''' an empty list.
  ''' </summary>
  Public Overloads Function PerformRegistration(m As MeasurementBase, CornerPoints As Generic.List(Of Drawing.PointF)) As MeasurementBase

    Dim IntPointList As New Generic.List(Of Drawing.Point)
    If CornerPoints IsNot Nothing AndAlso CornerPoints.Count > 0 Then
      For Each cp In CornerPoints
        ' We have to check this, because otherwise if we rely on Option Strict to detect a narrowing
        ' conversion, it will possibly compile but throw RunTime errors, which we don't want.
        If cp.X <> CInt(cp.X) OrElse cp.Y <> CInt(cp.Y) Then
          ' Not a PointF(n, n) so the Library will need to be revised to use PointF.
          Throw New ArgumentException("PerformRegistration(m As Measurement, CornerPoints As Generic.List(Of Drawing.Point)) requires a list of Points, but you supplied a list of Points.", "CornerPoints")
        End If

        IntPointList.Add(New Drawing.Point(CInt(cp.X), CInt(cp.Y)))
      Next
    End If

    Return PerformRegistration(m, IntPointList)

  End Function

  Public Function ApplyCurrentRegistration(m As MeasurementBase) As MeasurementBase
    Return CorrectDistortion(CloneMeasurementBase(m), mCoeff)
  End Function

#End Region

#Region "Other Protected Methods and Properties"

  ''' <summary>
  ''' Unlike ApplyCurrentRegistration, this works on m itself and does not clone it.
  ''' </summary>
  Protected Overrides Function PerformRegistrationAgain(m As MeasurementBase) As MeasurementBase
    Return CorrectDistortion(m, mCoeff)
  End Function

  Protected Overrides Sub PreCalculate(m As MeasurementBase, CornerPoints As Generic.List(Of Drawing.Point))
    mImageSize = m.ImageSize
    mCornerPointList = CornerPoints
    mCoeff = GetDistortionCoefficients(mCornerPointList, m)

  End Sub
#End Region

#Region "Private functions"

  ''' <summary>
  ''' Coeff must have at least ten entries. Coeff(8) splits each row into two column ranges, and
  ''' pixels in both ranges are zeroed only when Coeff(9) equals 1. The measurement passed in is
  ''' changed and returned, and BeyondDut is always added to its mask.
  ''' </summary>
  Private Function CorrectDistortion(m As MeasurementBase, Coeff As Double()) As MeasurementBase

    Dim meas As MeasurementBase = m

    Dim ImageCols As Integer = meas.ImageWidth

    For i As Integer = 0 To meas.nSeries - 1

      For v As Integer = 0 To meas.ImageHeight - 1
        For u As Integer = 0 To Coeff(8) - 1
          If Coeff(9) = 1 Then meas.PixelValue(u, v, i) = 0
        Next
        For u As Integer = Coeff(8) To ImageCols - 1
          If Coeff(9) = 1 Then meas.PixelValue(u, v, i) = 0
        Next

      Next
    Next
    meas.SetMaskBit(CType(meas.PixelDataMask, MaskValueEnum) Or MaskValueEnum.BeyondDut, True)
    Return meas

  End Function

  Private Function GetDistortionCoefficients(CornerListMeasured As Generic.List(Of Drawing.Point), meas As MeasurementBase) As Double()
    ' Select on a Nothing list throws, so a corner list is required here.
    Return GetDistortionCoefficients(New Generic.List(Of PointF)(CornerListMeasured.Select(Function(p) New PointF(p.X, p.Y))), meas)
  End Function

  Private Function GetDistortionCoefficients(CornerListMeasured As Generic.List(Of Drawing.PointF), meas As MeasurementBase) As Double()

    Return MathRcs.CorrectPanelDistortion(meas.ImageHeight, meas.ImageWidth, CornerListMeasured, GetCornerListExpected(meas), meas.ScanDirection, meas.YPolarity, meas.ZPolarity)

  End Function

  ''' <summary>
  ''' Expected corners run clockwise from the upper left. For a 640 by 480 image they are (0,0),
  ''' (639,0), (639,479) and (0,479).
  ''' </summary>
  Private Function GetCornerListExpected(meas As MeasurementBase) As Generic.List(Of PointF)

    Dim CornerList As New Generic.List(Of PointF)

    CornerList.Add(New PointF(0, 0))
    CornerList.Add(New PointF(meas.ImageWidth - 1, 0))
    CornerList.Add(New PointF(meas.ImageWidth - 1, meas.ImageHeight - 1))
    CornerList.Add(New PointF(0, meas.ImageHeight - 1))

    Return CornerList

  End Function

#End Region

End Class
