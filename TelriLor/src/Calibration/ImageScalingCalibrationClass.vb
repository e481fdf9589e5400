' Holds one image-scaling calibration record in memory: its ID and description, the lens set and
' lens distortion it belongs to, the column and row scale factors, and the camera distance. The
' properties only read and write their fields. The parameterless constructor fills in defaults
' through Initialize, and nothing here reads from or writes to a database.
Imports SybeRio
Imports TelriLor.Source
Imports System.Windows.Forms
Imports System.Math

Namespace Calibration
    Public Class ImageScalingCalibrationClass

        Private mImageScalingCalibrationID As Integer
        Private mImageScalingCalibrationDesc As String
        Private mLensSetID As Integer
        Private mLensDistortionID As Integer
        ''' <summary>
        ''' Initialize leaves both scale factors unset, so a new instance keeps them at 0 until a
        ''' caller assigns them.
        ''' </summary>
        Private mScaleFactorCol As Single
        Private mScaleFactorRow As Single
        Private mCameraDistance As Single

        Public Property ImageScalingCalibrationID() As Integer
            Get
                Return mImageScalingCalibrationID
            End Get
            Set(ByVal value As Integer)
                mImageScalingCalibrationID = value
            End Set
        End Property
        Public Property ImageScalingCalibrationDesc() As String
            Get
                Return mImageScalingCalibrationDesc
            End Get
            Set(ByVal value As String)
                mImageScalingCalibrationDesc = value
            End Set
        End Property
        Public Property LensSetID() As Integer
            Get
                Return mLensSetID
            End Get
            Set(ByVal value As Integer)
                mLensSetID = value
            End Set
        End Property
        Public Property LensDistortionID() As Integer
            Get
                Return mLensDistortionID
            End Get
            Set(ByVal value As Integer)
                mLensDistortionID = value
            End Set
        End Property
        Public Property ScaleFactorCol() As Single
            Get
                Return mScaleFactorCol
            End Get
            Set(ByVal value As Single)
                mScaleFactorCol = value
            End Set
        End Property
        Public Property ScaleFactorRow() As Single
            Get
                Return mScaleFactorRow
            End Get
            Set(ByVal value As Single)
                mScaleFactorRow = value
            End Set
        End Property
        Public Property CameraDistance() As Single
            Get
                Return mCameraDistance
            End Get
            Set(ByVal value As Single)
                mCameraDistance = value
            End Set
        End Property

        ''' <summary>
        ''' Called from New, so every new instance starts with ID 0, description "Default", lens set
        ''' 1 and camera distance 100.
        ''' </summary>
        Private Sub Initialize()

            mImageScalingCalibrationID = 0
            mImageScalingCalibrationDesc = "Default"
            ' The current value is copied when the instance is built, so later changes to
            ' PM_Engine.LensDistortionID do not reach this instance.
            mLensDistortionID = PM_Engine.LensDistortionID
            ' Runs on every construction and hands this reminder to SQL_DBClass.RaiseError before
            ' the lens set is fixed at 1.
            SQL_DBClass.RaiseError("Must ensure that LensSetID ties out with the lens set being used")
            mLensSetID = 1
            mCameraDistance = 100
        End Sub

        Public Sub New()

            Initialize()

        End Sub

    End Class


End Namespace
