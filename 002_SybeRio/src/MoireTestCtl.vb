' A Windows Forms user control that takes a measurement through corner registration, a 2-D FFT,
' optional lowpass filtering and moire masking. It then shows the inverse-transformed result
' beside the original. The parent supplies the measurement, MoireParameters and RADAParams through
' public properties. Load wraps the RADA parameters in a private grid object, whose extra settings
' (wait time, filter size) feed the button handlers. Frequency data lives in an original spectrum
' and a working copy that masks, erasures and filtering modify; the inverse FFT of the working
' copy becomes the processed image. Each handler brackets its work with DisableButtons and
' EnableButtons, and a newly built mask goes to the parent through SaveMoireParamsToDatabase.
Imports RiOleDbEngine
Imports System.ComponentModel
Imports System.Math
Imports System.Threading
Imports System.Data.SqlClient
Imports SybeRioCS
Public Class MoireTestCtl

    'Events that are triggered by buttons on this usercontrol and need to be posted to the database
    Public Event SaveMeasurementToDatabase(ByVal s As Object, ByVal e As MoireSaveMeasToDBEventArg)
    ''' <summary>
    ''' Handlers receive this control as the sender; in the code shown, SaveMoireParamsToDatabase is
    ''' raised when a mask is first built and when a grid edit inverts an existing mask.
    ''' </summary>
    Public Event SaveMoireParamsToDatabase(ByVal s As Object, ByVal e As SaveMoireParamsToDBEventArg)
    Public Event SaveRADAParamsToDatabase(ByVal s As Object, ByVal e As SaveRADAParamsToDBEventArg)
    Public Event SaveFrequencyMaskToDatabase(ByVal s As Object, ByVal e As FreqMaskSaveToDBEventArg)

    'Public properties that allow the parent knowledge of this user control's data
    Private mMoireParameters As MoireParameters      'These 2 paramaters get passed into this user control, which is bound to 2 propertygrids
    ''' <summary>
    ''' Must be set before a pending registration runs, since ApplyRADA writes Corners into it;
    ''' UpdateFreqBitmap also reads its FreqMask without a check on every call after the first.
    ''' </summary>
    Public Property MoireParameters() As MoireParameters
        Get
            Return mMoireParameters
        End Get
        Set(ByVal value As MoireParameters)
            mMoireParameters = value
        End Set
    End Property

    Private mRADAParameters As RADAParams
    ''' <summary>
    ''' Read only in Load, where it is handed to the grid wrapper, so assigning a new value
    ''' afterwards does not reach PropertyGrid1.
    ''' </summary>
    Public Property RADAParameters() As RADAParams
        Get
            Return mRADAParameters
        End Get
        Set(ByVal value As RADAParams)
            mRADAParameters = value
        End Set
    End Property

    Private mMeasurement As MeasurementF
    ''' <summary>
    ''' Replacing this does not clear mRegistered or the cached spectra, so this control does not
    ''' re-register or re-transform a newly assigned measurement.
    ''' </summary>
    Public Property Measurement() As MeasurementF
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementF)
            mMeasurement = value
        End Set
    End Property

    'Private Class that updates the control state and is bound to a propertygrid to allow the user to interact with them
    Private Class MoireTestCtlParams
        ''' <summary>
        ''' AdditionalClipping and ClipThreshold read and write straight through this field, so grid
        ''' edits change the parent's RADAParameters object, and the field must be set before the
        ''' grid shows this object.
        ''' </summary>
        Private mRADA As RegisterBase
        Public Function ReturnRADA() As RegisterBase
            Return mRADA
        End Function
        ''' <summary>
        ''' Hidden from the grid; the getter hands the base-typed field back as RADAParams.
        ''' </summary>
        <Browsable(False)> Public Property RADAParams() As RADAParams
            Get
                Return Me.mRADA
            End Get
            Set(ByVal Value As RADAParams)
                Me.mRADA = Value
            End Set
        End Property
        <Description("Sets the amount of additional clipping (in pixels) to apply after registering the image corners."), Category("RADA")> Public Property AdditionalClipping() As Integer
            Get
                Return Me.mRADA.AdditionalClipping
            End Get
            Set(ByVal value As Integer)
                Me.mRADA.AdditionalClipping = value
            End Set
        End Property
        <Description("Threshold used to find corners, expressed as a percent of max intensity."), Category("RADA")> Public Property ClipThreshold() As Single
            Get
                Return mRADA.ClipThreshold
            End Get
            Set(ByVal value As Single)
                mRADA.ClipThreshold = value
            End Set
        End Property

        'Property that denotes that time (in ms) to show corners during registration
        Dim mWaitTime As Integer
        ''' <summary>
        ''' Passed to ShowFiducialsInfo by ApplyRADA; it is 0 until the user edits it.
        ''' </summary>
        <Description("Time (in ms) to show corners during registration."), Category("RADA")> Public Property WaitTime() As Integer
            Get
                Return mWaitTime
            End Get
            Set(ByVal value As Integer)
                mWaitTime = value
            End Set
        End Property

        'Property that denotes the size of the LPF to be applied to the frequency images
        Dim mLowpassFilterSize As New Size(4, 4)
        ''' <summary>
        ''' Read by the Apply LPF button and by UpdateFreqBitmap when it first builds the spectrum;
        ''' defaults to 4 by 4 pixels.
        ''' </summary>
        <Description("Sets the size (in pixels) of the lowpass filter to apply"), Category("Lowpass Filter")> Public Property LowpassFilterSize() As Size
            Get
                Return mLowpassFilterSize
            End Get
            Set(ByVal value As Size)
                mLowpassFilterSize = value
            End Set
        End Property


    End Class
    ''' <summary>
    ''' Created in Load; the register, LPF and update paths read WaitTime or LowpassFilterSize from
    ''' it, so they must not run before Load.
    ''' </summary>
    Private mMoireTestCtlParams As MoireTestCtlParams

    'Private references to the (2) frequency images that will be updated by this class. (Only updating real and imaginary are currently supported)
    Private mOriginalFreqImage As MeasurementComplexF
    ''' <summary>
    ''' Like mOriginalFreqImage, this stays Nothing until the first frequency update runs FFTMeas.
    ''' It is the working copy that masks and erasures modify, and ApplyLPF replaces it with a fresh
    ''' clone of the original.
    ''' </summary>
    Private mBitmapFreqImage As MeasurementComplexF
    ''' <summary>
    ''' Inverse FFT of the working spectrum, shown in RiBitmapCtl3; starts as an empty MeasurementF
    ''' in Load.
    ''' </summary>
    Private mBitmapMeasurement As MeasurementF

    ''' <summary>
    ''' Set after the first successful registration; nothing here clears it, so registration happens
    ''' at most once per control instance.
    ''' </summary>
    Private mRegistered As Boolean
    ''' <summary>
    ''' Once Apply LPF has run, every UpdateMeasBitmap call filters the original again and re-clones
    ''' the working copy.
    ''' </summary>
    Private mLPFapplied As Boolean

    ''' <summary>
    ''' The grid's handler refreshes the bitmaps before it returns. RefreshBitmapsUIThread marshals itself back to the UI
    ''' thread.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        DisableButtons()
        RefreshBitmapsUIThread()
        EnableButtons()
    End Sub

    ''' <summary>
    ''' An edit here inverts an existing frequency mask and sends the parameters to the parent; with
    ''' no mask yet, the edit only stays in the object.
    ''' </summary>
    Private Sub PropertyGrid2_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid2.PropertyValueChanged
        If MoireParameters.FreqMask IsNot Nothing Then
            MoireParameters.FreqMask.InvertMask()
            RaiseEvent SaveMoireParamsToDatabase(Me, New SaveMoireParamsToDBEventArg(MoireParameters))
        End If
    End Sub

    Private Sub MoireTestCtl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Gives RefreshBitmaps a measurement to draw even when the parent set none.
        If Measurement Is Nothing Then
            Measurement = New MeasurementF()
        End If

        mBitmapMeasurement = New MeasurementF()

        'set up image control
        RiBitmapCtl2.ProcessMouseWheel = True
        RiBitmapCtl2.ProcessKeyDown = True
        RiBitmapCtl2.AutoZoomBitmap = True

        RiBitmapCtl3.ProcessMouseWheel = True
        RiBitmapCtl3.ProcessKeyDown = True
        RiBitmapCtl3.AutoZoomBitmap = True


        'Create mMoireTestCtlParams using the parameters passed into this(the parent) class
        mMoireTestCtlParams = New MoireTestCtlParams()
        ' RADAParameters must already be set by the parent; the grid's clipping properties forward
        ' to this same object.
        mMoireTestCtlParams.RADAParams = RADAParameters
        PropertyGrid1.SelectedObject = mMoireTestCtlParams

    End Sub

#Region "Remove Moire Poly Registration Control"
    ''' <summary>
    ''' Registration happens only on the first press; later presses just redraw.
    ''' </summary>
    Private Sub RegisterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterButton.Click

        DisableButtons()

        'Register the current image
        ApplyRADA(mMoireTestCtlParams.WaitTime)

        RefreshBitmapsUIThread()

        EnableButtons()

    End Sub

    ''' <summary>
    ''' Has no effect on the spectra until a frequency update creates mOriginalFreqImage.
    ''' RefreshBitmaps redraws only the two real-valued images, so the filtered spectrum shows only
    ''' after the next inverse transform.
    ''' </summary>
    Private Sub ApplyLPFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyLPFButton.Click
        DisableButtons()

        ApplyLPF(mMoireTestCtlParams.LowpassFilterSize)

        RefreshBitmapsUIThread()

        EnableButtons()
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click

        DisableButtons()

        RefreshBitmapsUIThread()

        EnableButtons()

    End Sub
#End Region

#Region "Moire Time Domain Control"

    Private Sub RefreshFreqButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshFreqButton.Click
        DisableButtons()
        UpdateFreqBitmap()
        EnableButtons()
    End Sub
    ''' <summary>
    ''' Remove Moire By Params and Inverse FFT run the same pipeline through UpdateMeasBitmap.
    ''' </summary>
    Private Sub RemoveMoireByParamsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveMoireByParamsButton.Click
        DisableButtons()

        UpdateMeasBitmap()

        EnableButtons()
    End Sub

    Private Sub InverseFFTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InverseFFTButton.Click
        DisableButtons()
        UpdateMeasBitmap()

        EnableButtons()

    End Sub

#End Region

#Region "RiBitmapCtl Events"

    ''' <summary>
    ''' Zeroes the original spectrum over the rectangle given by RiBitmapCtl2's Bounds, then
    ''' recomputes the working spectrum and redraws.
    ''' </summary>
    Private Sub RiBitmapCtl2_CustomButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RiBitmapCtl2.CustomButtonClicked
        ErasePixels(mOriginalFreqImage, Me.RiBitmapCtl2.Bounds)
        RefreshFreqButton_Click(Nothing, Nothing)

    End Sub

    Private Sub RiBitmapCtl3_CustomButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RiBitmapCtl3.CustomButtonClicked
        ErasePixels(mBitmapFreqImage, Me.RiBitmapCtl3.Bounds)
        RefreshFreqButton_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The drawn region is first clipped to the control's Bounds. For example, a drawn
    ''' (10,10,500,500) against bounds (0,0,300,200) becomes (10,10,290,190), and a region with no
    ''' overlap becomes empty. Both spectra are zeroed there.
    ''' </summary>
    Private Sub RiBitmapCtl3_RegionDrawn(ByVal sender As Object, ByVal e As SybeRio.RegionDrawnEventArg) Handles RiBitmapCtl3.RegionDrawn
        Dim DrawnRegion As Rectangle = e.RegionDrawn
        DrawnRegion.Intersect(Me.RiBitmapCtl3.Bounds)

        ErasePixels(mOriginalFreqImage, DrawnRegion)
        ErasePixels(mBitmapFreqImage, DrawnRegion)

        RefreshFreqButton_Click(Nothing, Nothing)
    End Sub

    Private Sub RiBitmapCtl3_RiMouseClick(ByVal sender As Object, ByVal e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl3.RiMouseClick
        ' Acts on left clicks once a working spectrum exists; E5 shows 12345.678 as 1.23457E+004.
        If mBitmapFreqImage IsNot Nothing AndAlso e.e.Button = Windows.Forms.MouseButtons.Left Then
            Dim amp As Double = mBitmapFreqImage.GetMaxAmp
            Dim pt As Point = mBitmapFreqImage.GetMaxAmpLoc()
            MsgBox("Max Amp = " & amp.ToString("E5") & " at " & pt.ToString)
        End If
    End Sub

#End Region

#Region "Private Routines"

    Private Sub ApplyRADA(ByVal WaitTime As Integer)
        ' With no measurement, mRegistered stays False, so a later call can still register.
        If mMeasurement Is Nothing Then Exit Sub

        'Enforce Single Dynamic Range before performing an calculations
        mMeasurement.EnforceSingleDynamicRange()

        ' EnforceSingleDynamicRange above runs on every call; the clipping and corner update here
        ' run only once.
        If mRegistered = False Then 'Only register an image that has not been registered yet
            'Set the additional Clipping amound equal to the RADA param
            Measurement.RADAParams.AdditionalClipping = mMoireTestCtlParams.AdditionalClipping

            'Register and clip the measurment based on the params. Show the corners achieved during the registration.
            Measurement.ShowFiducialsInfo(WaitTime, 255.0)

            'Update the Moireparams to reflect the newly cliped x and y locations of our corners
            MoireParameters.Corners = New Size(mMeasurement.RADAParams.FiducialsX4, mMeasurement.RADAParams.FiducialsY4)

            ' Corners is written before this flag, so a null MoireParameters throws first and
            ' leaves the image unregistered.
            mRegistered = True
        End If


    End Sub

    ''' <summary>
    ''' Filters the original spectrum in place and replaces the working copy with a clone of the
    ''' result, discarding masks and erasures made only on the working copy. With no spectrum, it
    ''' returns without setting mLPFapplied.
    ''' </summary>
    Private Sub ApplyLPF(ByVal LowpassFilterSize As Size)
        If mOriginalFreqImage Is Nothing Then
            Return
        End If

        'Apply an LPF to the original freq image
        mOriginalFreqImage.ApplyLPF(LowpassFilterSize)

        'make a copy of the original to work with
        mBitmapFreqImage = mOriginalFreqImage.Clone

        mLPFapplied = True
    End Sub

    Private Sub RefreshBitmapsUIThread()
        Try

            ' Re-enters through Invoke when called off the UI thread, so RefreshBitmaps touches
            ' the controls only on that thread.
            If Me.InvokeRequired = True Then
                Me.Invoke(New MethodInvoker(AddressOf RefreshBitmapsUIThread))
            Else
                RefreshBitmaps()
            End If

        Catch ex As ObjectDisposedException
            ' Invoke on a disposed control throws this, and the refresh is then dropped.
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Must run on the UI thread with mMeasurement set, which Load ensures unless the parent later
    ''' assigns Nothing.
    ''' </summary>
    Public Sub RefreshBitmaps()

        RiBitmapCtl2.RiBitmap = mMeasurement.CreateBitmap(True, True, True)
        RiBitmapCtl3.RiBitmap = mBitmapMeasurement.CreateBitmap(True, True, True)

    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: register once, FFT on first use, re-run the lowpass filter if it
    ''' was ever applied, build or rebuild the mask, then inverse-transform. Masking has to follow
    ''' ApplyLPF because ApplyLPF re-clones the working copy.
    ''' </summary>
    Private Sub UpdateMeasBitmap()

        ApplyRADA(mMoireTestCtlParams.WaitTime)

        If mOriginalFreqImage Is Nothing Then
            mOriginalFreqImage = MeasurementComplexF.FFTMeas(mMeasurement)
            mBitmapFreqImage = mOriginalFreqImage.Clone
        End If

        If mLPFapplied = True Then
            ApplyLPF(mMoireTestCtlParams.LowpassFilterSize)
        End If

        'if MOire parameters havent been applied then apply them
        If MoireParameters IsNot Nothing Then
            ' The first mask is stored on MoireParameters and sent to the parent. Later calls
            ' rebuild a mask on the working spectrum from the same parameters but keep it only
            ' locally.
            If MoireParameters.FreqMask Is Nothing Then
                MoireParameters.FreqMask = mBitmapFreqImage.RemoveMoire(mMoireParameters)
                MoireParameters.FreqMask.SortAndInvertMask()

                RaiseEvent SaveMoireParamsToDatabase(Me, New SaveMoireParamsToDBEventArg(MoireParameters))
            Else
                'otherwise, they had already been applied.. reapply moire parameters to mask to rebuild mask
                Dim FreqMask = mBitmapFreqImage.RemoveMoire(MoireParameters)
                FreqMask.SortAndInvertMask()
            End If
        End If


        ' IFFT2D gives complex values; ConvertComplexToRealFloat turns them into the MeasurementF
        ' shown in RiBitmapCtl3.
        mBitmapMeasurement = MeasurementComplexF.ConvertComplexToRealFloat(FFT.IFFT2D(mBitmapFreqImage))

        RefreshBitmaps()

    End Sub

    ''' <summary>
    ''' The first call registers, transforms and filters, leaving an unmasked, filtered working
    ''' copy. Later calls combine the original's frequencies into the working copy and reapply the
    ''' stored mask. RefreshBitmaps only redraws the real-valued images.
    ''' </summary>
    Private Sub UpdateFreqBitmap()
        If mOriginalFreqImage Is Nothing Then
            ApplyRADA(mMoireTestCtlParams.WaitTime)

            mOriginalFreqImage = MeasurementComplexF.FFTMeas(mMeasurement)
            mBitmapFreqImage = mOriginalFreqImage.Clone
            ApplyLPF(mMoireTestCtlParams.LowpassFilterSize)
        Else 'freq should already have LPF and moire params applied
            If mBitmapFreqImage IsNot Nothing Then
                mBitmapFreqImage.AddFrequencies(mOriginalFreqImage)
            End If


            If MoireParameters.FreqMask IsNot Nothing Then
                MoireParameters.FreqMask.ReApply(mBitmapFreqImage)
            End If
        End If

        RefreshBitmaps()
    End Sub

    ''' <summary>
    ''' Converts the Rectangle to a RectI with the same origin and size and writes zeros into it,
    ''' ignoring a Nothing spectrum. It then recomputes the working spectrum itself, so callers that
    ''' also call RefreshFreqButton_Click repeat that work.
    ''' </summary>
    Private Sub ErasePixels(ByVal mcf As MeasurementComplexF, ByVal Rect As Rectangle)
        If mcf Is Nothing Then Return
        Dim rit As RectI = RectI.NewBySize(Rect.X, Rect.Y, Rect.Width, Rect.Height)
        mcf.CopyInPixelValue(0, 0, rit)

        RefreshFreqButton_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Only the two refresh buttons are disabled, and the status turns red while work runs.
    ''' </summary>
    Private Sub DisableButtons()

        StatusText.Text = "Processing..."
        StatusText.ForeColor = Color.Red

        'Dont need the property grid disabled since it should be disabled elsewhere before calling this routine
        RefreshButton.Enabled = False
        RefreshFreqButton.Enabled = False
    End Sub

    Private Sub EnableButtons()

        'Dont need the property grid enabled since it should be enabled elsewhere after calling this routine
        RefreshButton.Enabled = True
        RefreshFreqButton.Enabled = True

        StatusText.Text = "Ready"
        StatusText.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Does the same work as the frequency refresh button.
    ''' </summary>
    Private Sub RemoveMoirePolyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveMoirePolyButton.Click

        DisableButtons()
        UpdateFreqBitmap()
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Needs both spectra to exist. Builds a mask from the working spectrum with arguments 2 and
    ''' 5.0 and fills it, then combines the original's frequencies into the working copy and
    ''' recomputes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim mfm As FreqMask.FreqMaskMode = mBitmapFreqImage.RemoveMoire(2, 5.0)
        mfm.FillMask()


        mBitmapFreqImage.AddFrequencies(mOriginalFreqImage)
        RefreshFreqButton_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Calls the parameterless RemoveMoire on the working spectrum and does not keep the returned
    ''' mask.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim mfm As FreqMask.FreqMaskMode = mBitmapFreqImage.RemoveMoire

        mBitmapFreqImage.AddFrequencies(mOriginalFreqImage)
        RefreshFreqButton_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Unlike Button2, this calls RemoveMoire on the original spectrum before combining its
    ''' frequencies into the working copy.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim mfm As FreqMask.FreqMaskMode
        mfm = mOriginalFreqImage.RemoveMoire()
        mBitmapFreqImage.AddFrequencies(mOriginalFreqImage)
        RefreshFreqButton_Click(Nothing, Nothing)

    End Sub
#End Region


End Class


#Region "CustomEventArgs"

''' <summary>
''' Event data for SaveMoireParamsToDatabase; the constructor stores its argument through the
''' property.
''' </summary>
Public Class SaveMoireParamsToDBEventArg
    Inherits EventArgs
    Private mMoireParameters As MoireParameters

    Public Property MoireParameters() As MoireParameters
        Get
            Return Me.mMoireParameters
        End Get
        Set(ByVal Value As MoireParameters)
            Me.mMoireParameters = Value
        End Set
    End Property

    Public Sub New(ByVal MoireParameters As MoireParameters)
        Me.MoireParameters = MoireParameters
    End Sub


End Class

''' <summary>
''' Event data for SaveRADAParamsToDatabase, holding the RADAParams given to the constructor.
''' </summary>
Public Class SaveRADAParamsToDBEventArg
    Inherits EventArgs

    Private mRADAParameters As RADAParams

    Public Property RADAParameters() As RADAParams
        Get
            Return Me.mRADAParameters
        End Get
        Set(ByVal Value As RADAParams)
            Me.mRADAParameters = Value
        End Set
    End Property

    Public Sub New(ByVal RADAParams As RADAParams)
        Me.RADAParameters = RADAParams
    End Sub

End Class

''' <summary>
''' Event data for SaveMeasurementToDatabase, holding one MeasurementF.
''' </summary>
Public Class MoireSaveMeasToDBEventArg
    Inherits EventArgs

    Private mMeasurementF As MeasurementF

    Public Property MeasurementF() As MeasurementF
        Get
            Return Me.mMeasurementF
        End Get
        Set(ByVal Value As MeasurementF)
            Me.mMeasurementF = Value
        End Set
    End Property

    Public Sub New(ByVal MeasurementF As MeasurementF)
        Me.MeasurementF = MeasurementF
    End Sub

End Class


''' <summary>
''' Event data for SaveFrequencyMaskToDatabase; the constructor sets the spectrum and parameters,
''' and Description stays Nothing until assigned.
''' </summary>
Public Class FreqMaskSaveToDBEventArg
    Inherits EventArgs

    Private _Description As String
    Private _MoireParams As MoireParameters
    Private mMeasurementCF As MeasurementComplexF


    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(ByVal value As String)
            Me._Description = value
        End Set
    End Property

    Public Property MoireParams() As MoireParameters
        Get
            Return Me._MoireParams
        End Get
        Set(ByVal value As MoireParameters)
            Me._MoireParams = value
        End Set
    End Property

    Public Property MeasurementCF() As MeasurementComplexF
        Get
            Return Me.mMeasurementCF
        End Get
        Set(ByVal Value As MeasurementComplexF)
            Me.mMeasurementCF = Value
        End Set
    End Property

    Public Sub New(ByVal MeasurementCF As MeasurementComplexF, ByVal params As MoireParameters)
        Me.MeasurementCF = MeasurementCF
        Me._MoireParams = params
    End Sub

End Class

#End Region
