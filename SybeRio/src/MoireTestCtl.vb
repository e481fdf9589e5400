' Builds a moire-removal workbench in which a spatial measurement is copied, optionally registered
' and lowpass filtered, Fourier transformed, edited in the frequency domain and transformed back
' for viewing. mMeasurement is the source that every rebuild starts from. mBitmapMeasurement is
' the working spatial image shown in RiBitmapCtl2. mOriginalFreqImage is its transform with the
' zero frequency removed, and mBitmapFreqImage is the editable clone shown in RiBitmapCtl3. The
' flags mRegistered and mLPFapplied record which spatial steps are on, so each rebuild reclones
' and then reapplies them in order. Parameter edits and toolbar saves are handed to the host
' through events, not saved here.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports SybeRioCS

Public Class MoireTestCtl
    Inherits System.Windows.Forms.UserControl

#Region "Private member variables"
    Public Event SaveMeasurementToDatabase(ByVal Sender As Object, ByVal e As MoireSaveMeasToDBEventArg)
    Public Event SaveMoireParamsToDatabase(ByVal Sender As Object, ByVal e As SaveMoireParamsToDBEventArg)
    Public Event SaveRADAParamsToDatabase(ByVal Sender As Object, ByVal e As SaveRADAParamsToDBEventArg)
    Public Event SaveFrequencyMaskToDatabase(ByVal sender As Object, ByVal e As FreqMaskSaveToDBEventArg)


    Private mMoireParameters As MoireParameters
    Private mMoireTestCtlParams As New MoireTestCtlParams
    Private mRADAParameters As RADAParams
    Private mMeasurement As MeasurementF
    Private mBitmapMeasurement As MeasurementF
    Private mOriginalFreqImage As MeasurementComplexF
    Private mBitmapFreqImage As MeasurementComplexF
    ''' <summary>
    ''' Holds the Y, X and Z values of the zero frequency at indices 0, 1 and 2. UpdateFreqBitmap
    ''' saves them before that frequency is removed, and InverseFFTButton_Click restores them.
    ''' </summary>
    Private mCenterData(3) As Fourier.ComplexF
    Private mRegistered As Boolean = False
    Private mLPFapplied As Boolean = False

    ''' <summary>
    ''' The object shown in PropertyGrid2. It wraps one RegisterActiveDisplayArea instance plus the
    ''' corner wait time and the lowpass size, and its Category attributes group these in the grid.
    ''' </summary>
    Private Class MoireTestCtlParams
        Private mRADA As New RegisterActiveDisplayArea
        Private mLowpassFilterSize As Size
        Private mWaitTime As Integer

        Public Function ReturnRADA() As RegisterActiveDisplayArea
            Return mRADA
        End Function

        ''' <summary>
        ''' Hidden from the grid. Each read builds a new RADAParams from mRADA's current threshold,
        ''' clipping and mode. The setter copies the four side clippings into a new
        ''' AdditionalClipping.
        ''' </summary>
        <Browsable(False)> _
        Public Property RADAParams() As RADAParams
            Get
                Dim rp As New RADAParams(mRADA.ClipThreshold, mRADA.AdditionalClipping, mRADA.Mode)
                Return rp
            End Get
            Set(ByVal value As RADAParams)
                mRADA.AdditionalClipping = New AdditionalClipping(value.AdditionalClippingLeft, value.AdditionalClippingRight, _
                value.AdditionalClippingTop, value.AdditionalClippingBottom)
                mRADA.ClipThreshold = value.ClipThreshold
                mRADA.Mode = value.Mode
            End Set
        End Property

        ''' <summary>
        ''' The grid exposes one number. The getter reports only Bottom, and the setter writes the
        ''' same value to all four sides, so unequal sides set through RADAParams appear here as the
        ''' bottom value.
        ''' </summary>
        <Category("RADA")> _
        <Description("Sets the amount of additional clipping (in pixels) to apply after registering the image corners.")> _
        Public Property AdditionalClipping() As Integer
            Get
                Return mRADA.AdditionalClipping.Bottom
            End Get
            Set(ByVal value As Integer)
                mRADA.AdditionalClipping.Bottom = value
                mRADA.AdditionalClipping.Left = value
                mRADA.AdditionalClipping.Right = value
                mRADA.AdditionalClipping.Top = value
            End Set
        End Property

        <Category("RADA")> _
        <Description("Threshold used to find corners, expressed as a percent of max intensity.")> _
        Public Property ClipThreshold() As Single
            Get
                Return mRADA.ClipThreshold
            End Get
            Set(ByVal value As Single)
                mRADA.ClipThreshold = value
            End Set
        End Property

        ''' <summary>
        ''' ApplyRADA shows the corner points for this many milliseconds only when it is above zero.
        ''' RefreshBitmaps passes 0, so a refresh never pauses.
        ''' </summary>
        <Category("RADA")> _
        <Description("Time (in ms) to show corners during registration.")> _
        Public Property WaitTime() As Integer
            Get
                Return mWaitTime
            End Get
            Set(ByVal value As Integer)
                mWaitTime = value
            End Set
        End Property

        ''' <summary>
        ''' ApplyLPF uses this as the Gaussian kernel size, with a sigma of half of it on each axis.
        ''' </summary>
        <Category("Lowpass Filter")> _
        <Description("Sets the size (in pixels) of the lowpass filter to apply")> _
        Public Property LowpassFilterSize() As Size
            Get
                Return mLowpassFilterSize
            End Get
            Set(ByVal value As Size)
                mLowpassFilterSize = value
            End Set
        End Property
    End Class

#End Region

    ''' <summary>
    ''' Rebinds PropertyGrid1 so the grid shows and edits the new object.
    ''' </summary>
    Public Property MoireParameters() As MoireParameters
        Get
            Return mMoireParameters
        End Get
        Set(ByVal value As MoireParameters)
            mMoireParameters = value
            PropertyGrid1.SelectedObject = mMoireParameters
        End Set
    End Property

    ''' <summary>
    ''' The getter returns a fresh snapshot. The setter pushes the values into the wrapped RADA and
    ''' rebinds PropertyGrid2 so the grid refreshes.
    ''' </summary>
    Public Property RADAParameters() As RADAParams
        Get
            Return mMoireTestCtlParams.RADAParams
        End Get
        Set(ByVal value As RADAParams)
            mMoireTestCtlParams.RADAParams = value
            PropertyGrid2.SelectedObject = mMoireTestCtlParams
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not rebuild any image; call RefreshBitmaps afterwards to clone, transform
    ''' and display it.
    ''' </summary>
    Public Property Measurement() As MeasurementF
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementF)
            mMeasurement = value
        End Set
    End Property

    ''' <summary>
    ''' Every grid edit raises the save event with the whole parameter object; any persistence
    ''' happens in the handler.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        RaiseEvent SaveMoireParamsToDatabase(Me, New SaveMoireParamsToDBEventArg(mMoireParameters))
    End Sub

    ''' <summary>
    ''' The event carries only a RADAParams snapshot, so edits to WaitTime or LowpassFilterSize
    ''' still raise it but their values are not in the argument.
    ''' </summary>
    Private Sub PropertyGrid2_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid2.PropertyValueChanged
        RaiseEvent SaveRADAParamsToDatabase(Me, New SaveRADAParamsToDBEventArg(mMoireTestCtlParams.RADAParams))
    End Sub

    Private Sub MoireTestCtl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The button name given here is what RiBitmapCtl2_CustomButtonClicked matches on.
        RiBitmapCtl2.AddCustomToolStripButton(1, "SaveToDatabaseToolStripButton", Nothing, "Save to database", My.Resources.Database, False)

        RiBitmapCtl2.FalseColorOption = MeasurementBase.FalseColorOptions.MinToMax

        RiBitmapCtl3.AddCustomToolStripButton(14, "EraseToolStripButton", Nothing, "Remove frequencies", My.Resources.Erase1, True)
        RiBitmapCtl3.AddCustomToolStripButton(1, "SaveFrequencyMaskToolStripButton", Nothing, "Save Frequency Mask to database", My.Resources.Database, False)
        ' Reaches into RiBitmapCtl3's child controls by the names "ToolStrip1" and
        ' "EraseToolStripButton". Erase mode starts checked, so drawing or clicking erases at
        ' once.
        CType(CType(RiBitmapCtl3.Controls("ToolStrip1"), ToolStrip).Items("EraseToolStripButton"), ToolStripButton).Checked = True
        ' The frequency view uses a fixed false-color range of 0 to 50 instead of the image's own
        ' min and max.
        RiBitmapCtl3.SetFalseColorCustomMinMaxValues(0, 50)
        RiBitmapCtl3.FalseColorOption = MeasurementBase.FalseColorOptions.Custom
        RiBitmapCtl3.ShowPixelLocations(True)

        PropertyGrid1.SelectedObject = mMoireParameters
        PropertyGrid2.SelectedObject = mMoireTestCtlParams


    End Sub

    Private Sub RegisterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterButton.Click
        ' Both images must exist, which means RefreshBitmaps has run at least once with a
        ' measurement.
        If mMeasurement Is Nothing Or mBitmapMeasurement Is Nothing Then Exit Sub
        DisableButtons()
        ' Registration cannot be undone on the working image. Turning it off reclones the source,
        ' reapplies the filter if it is on, and retransforms.
        If mRegistered = True Then
            RegisterButton.FlatStyle = System.Windows.Forms.FlatStyle.Standard
            RegisterButton.Text = "Register Corners"
            UpdateMeasBitmap()
            If mLPFapplied Then ApplyLPF(mMoireTestCtlParams.LowpassFilterSize)
            UpdateFreqBitmap()
            mRegistered = False
        Else
            ' Registering acts on the current working image, which may already be filtered.
            ' RefreshBitmaps instead registers first and then filters.
            RegisterButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            RegisterButton.Text = "Unregister Corners"
            ApplyRADA(mMoireTestCtlParams.WaitTime)
            UpdateFreqBitmap()
            mRegistered = True
        End If
        EnableButtons()
    End Sub

    Private Sub ApplyLPFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyLPFButton.Click
        If mMeasurement Is Nothing Or mBitmapMeasurement Is Nothing Then Exit Sub
        DisableButtons()
        ' Removing the filter likewise rebuilds from a fresh clone and reapplies registration if
        ' it is on, without the corner pause.
        If mLPFapplied = True Then
            ApplyLPFButton.FlatStyle = System.Windows.Forms.FlatStyle.Standard
            ApplyLPFButton.Text = "Apply Lowpass Filter"
            UpdateMeasBitmap()
            If mRegistered Then ApplyRADA(mMoireTestCtlParams.WaitTime)
            UpdateFreqBitmap()
            mLPFapplied = False
        Else
            ApplyLPFButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            ApplyLPFButton.Text = "Remove Lowpass Filter"
            ApplyLPF(mMoireTestCtlParams.LowpassFilterSize)
            UpdateFreqBitmap()
            mLPFapplied = True
        End If
        EnableButtons()
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        RefreshBitmaps()
    End Sub


    Private Sub RefreshFreqButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshFreqButton.Click
        ' Discards every frequency edit by recloning the stored transform, which still lacks the
        ' zero frequency.
        If mOriginalFreqImage Is Nothing Then Exit Sub
        mBitmapFreqImage = mOriginalFreqImage.Clone(True)

        RiBitmapCtl3.Measurement = mBitmapFreqImage

    End Sub

    Private Sub RemoveMoireByParamsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveMoireByParamsButton.Click
        If mMeasurement Is Nothing Or mOriginalFreqImage Is Nothing Then Exit Sub
        DisableButtons()
        StatusText.Text = "Cloning Bitmap"
        Application.DoEvents()

        ' Each removal starts from a fresh clone, so repeated clicks do not stack on earlier
        ' erasures or removals.
        mBitmapFreqImage = mOriginalFreqImage.Clone(True)
        StatusText.Text = "Removing Moire"
        Application.DoEvents()

        mBitmapFreqImage.RemoveMoire(mMoireParameters)

        RiBitmapCtl3.Measurement = mBitmapFreqImage
        StatusText.Text = ""
        EnableButtons()
    End Sub

    Private Sub InverseFFTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InverseFFTButton.Click
        ' Only mOriginalFreqImage is checked, but mBitmapFreqImage is used; UpdateFreqBitmap sets
        ' both together.
        If mMeasurement Is Nothing Or mOriginalFreqImage Is Nothing Then Exit Sub
        DisableButtons()

        ' MeasF names the same object as mBitmapFreqImage, so restoring the center writes into the
        ' edited frequency image itself.
        Dim MeasF As MeasurementComplexF = mBitmapFreqImage
        Dim x As Integer
        Dim CF() As Fourier.ComplexF
        Dim CFx() As Fourier.ComplexF
        Dim cfZ() As Fourier.ComplexF

        'Add back the center data 
        StatusText.Text = "Adding Center"
        Application.DoEvents()
        ' Row-major index of the center. For example, with 512 columns and a center at row 256,
        ' column 256, x = 256*512+256 = 131328.
        x = mBitmapFreqImage.CenterRow * mBitmapFreqImage.NbrCols + mBitmapFreqImage.CenterCol
        CF = MeasF.GetData(MeasurementBase.TristimlusType.TrisY)
        CF(x) = mCenterData(0)
        ' For non-tristimulus content only Y is restored, and X and Z are passed on as Nothing.
        If mBitmapFreqImage.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            CFx = MeasF.GetData(MeasurementBase.TristimlusType.TrisX)
            cfZ = MeasF.GetData(MeasurementBase.TristimlusType.TrisZ)
            CFx(x) = mCenterData(1)
            cfZ(x) = mCenterData(2)
        Else
            CFx = Nothing
            cfZ = Nothing
        End If
        MeasF.SetDataArrays(CFx, CF, cfZ, mBitmapFreqImage.NbrCols, mBitmapFreqImage.NbrRows)
        StatusText.Text = "Fourier Transform"
        Application.DoEvents()
        ' The inverse result replaces RiBitmapCtl2's display, but mBitmapMeasurement keeps the
        ' pre-transform working image.
        RiBitmapCtl2.Measurement = MeasF.FourierTransform()

        MeasF = Nothing

        StatusText.Text = ""
        EnableButtons()
    End Sub

    Private Sub RiBitmapCtl2_CustomButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RiBitmapCtl2.CustomButtonClicked
        ' The sender is the clicked toolbar button, and dispatch is by the name given in
        ' MoireTestCtl_Load.
        Dim TSTB As ToolStripButton = sender
        Select Case TSTB.Name

            Case "SaveToDatabaseToolStripButton"
                ' Saves whatever RiBitmapCtl2 currently shows: the working image, an inverse
                ' transform or a polynomial fit.
                RaiseEvent SaveMeasurementToDatabase(Me, New MoireSaveMeasToDBEventArg(RiBitmapCtl2.Measurement))

        End Select
    End Sub

    Private Sub RiBitmapCtl3_CustomButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RiBitmapCtl3.CustomButtonClicked
        Dim TSTB As ToolStripButton = sender
        Select Case TSTB.Name

            Case "EraseToolStripButton"
                Dim TS As ToolStrip = RiBitmapCtl3.Controls("ToolStrip1")
                Dim eb As ToolStripButton = TS.Items("EraseToolStripButton")
                If eb.Checked Then
                    ' With no region drawn, an empty ROIRectangle is created. Its rectangle comes
                    ' back as all zeros, and the next test then returns without erasing.
                    If RiBitmapCtl3.RegionOfInterest Is Nothing Then
                        RiBitmapCtl3.RegionOfInterest = New ROIRectangle
                    End If
                    ' Converts the region into pixel coordinates of the displayed frequency image.
                    Dim R As Rectangle = CType(RiBitmapCtl3.RegionOfInterest, ROIRectangle).Rectangle(RiBitmapCtl3.Measurement)
                    If R = New Rectangle(0, 0, 0, 0) Then
                        Exit Sub
                    Else
                        ErasePixels(mBitmapFreqImage, R)
                        ' Reassigning the same object makes the control redraw with the erased
                        ' pixels.
                        RiBitmapCtl3.Measurement = mBitmapFreqImage
                        R = Nothing
                    End If
                End If

            Case "SaveFrequencyMaskToolStripButton"
                ' Saves the displayed frequency image, edits included, together with the current
                ' moire parameters.
                RaiseEvent SaveFrequencyMaskToDatabase(Me, New FreqMaskSaveToDBEventArg(RiBitmapCtl3.Measurement, mMoireParameters))

        End Select


    End Sub


    Private Sub RiBitmapCtl3_RegionDrawn(ByVal sender As Object, ByVal e As SybeRio.RegionDrawnEventArg) Handles RiBitmapCtl3.RegionDrawn

        Dim TS As ToolStrip = RiBitmapCtl3.Controls("ToolStrip1")
        Dim eb As ToolStripButton = TS.Items("EraseToolStripButton")
        If eb.Checked Then
            Dim R As Rectangle = CType(e.Region, ROIRectangle).Rectangle(RiBitmapCtl3.Measurement)
            ' A region is skipped only when both sides are at most 1, so a one-pixel-wide strip of
            ' any height is still erased. Single-point erasing is done by RiMouseClick.
            If (R.Width <= 1) And (R.Height <= 1) Then
                R = Nothing
                Exit Sub
            Else
                ErasePixels(mBitmapFreqImage, R)
                RiBitmapCtl3.Measurement = mBitmapFreqImage
                R = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click passes a zero-size rectangle at the CCD location. ErasePixels treats it as one
    ''' pixel, except at (0,0), which equals the empty rectangle and is skipped.
    ''' </summary>
    Private Sub RiBitmapCtl3_RiMouseClick(ByVal sender As Object, ByVal e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl3.RiMouseClick
        Dim TS As ToolStrip = RiBitmapCtl3.Controls("ToolStrip1")
        Dim eb As ToolStripButton = TS.Items("EraseToolStripButton")
        If eb.Checked Then
            Dim R As Rectangle = New Rectangle(e.CCDLocation, New Size(0, 0))
            ErasePixels(mBitmapFreqImage, R)
            RiBitmapCtl3.Measurement = mBitmapFreqImage
        End If
    End Sub

    ''' <summary>
    ''' Replaces the working image with RADA's registered output. When WaitTime is positive, the
    ''' detected corners are overlaid for that long and then cleared before the result is shown.
    ''' </summary>
    Private Sub ApplyRADA(ByVal WaitTime As Integer)
        StatusText.Text = "Registering"
        Application.DoEvents()
        Dim RADA As RegisterActiveDisplayArea = mMoireTestCtlParams.ReturnRADA
        mBitmapMeasurement = RADA.Execute(mBitmapMeasurement)
        If WaitTime > 0 Then
            RiBitmapCtl2.ROIArray = RADA.CornerPoints
            CommonFunctions.Wait(WaitTime)
            RiBitmapCtl2.ROIArray = Nothing
        End If
        RiBitmapCtl2.Measurement = mBitmapMeasurement
        StatusText.Text = ""
    End Sub

    Private Sub ApplyLPF(ByVal LowpassFilterSize As Size)
        StatusText.Text = "Applying LPF"
        Application.DoEvents()
        ' Sigma is half the size on each axis, computed in floating point. For example, a 5×5
        ' filter gives sigma 2.5×2.5.
        Dim LPF As New GaussianFilter(LowpassFilterSize, New SizeF(LowpassFilterSize.Width / 2, LowpassFilterSize.Height / 2), True)
        ' The & operator of GaussianFilter yields the filtered measurement, which replaces the
        ' working image.
        mBitmapMeasurement = LPF & mBitmapMeasurement
        RiBitmapCtl2.Measurement = mBitmapMeasurement
        StatusText.Text = ""
    End Sub

    ''' <summary>
    ''' The full rebuild order: clone the source, register without showing corners, filter, then
    ''' transform and reset the frequency edits.
    ''' </summary>
    Private Sub RefreshBitmapsUIThread()
        DisableButtons()
        UpdateMeasBitmap()
        If mRegistered Then ApplyRADA(0)
        If mLPFapplied Then ApplyLPF(mMoireTestCtlParams.LowpassFilterSize)
        UpdateFreqBitmap()
        EnableButtons()
    End Sub

    Private Delegate Sub RefreshBitmapsDelegate()

    Public Sub RefreshBitmaps()
        If Me.InvokeRequired Then
            ' Called from a worker thread, the rebuild is queued to the UI thread and
            ' RefreshBitmaps returns before it finishes.
            Me.BeginInvoke(New RefreshBitmapsDelegate(AddressOf RefreshBitmapsUIThread))
        Else
            RefreshBitmapsUIThread()
        End If
    End Sub

    Private Sub UpdateMeasBitmap()
        ' With no source, the working image keeps its previous value, and UpdateFreqBitmap then
        ' retransforms that.
        If mMeasurement Is Nothing Then Exit Sub

        StatusText.Text = "Cloning Bitmap"
        Application.DoEvents()

        mBitmapMeasurement = mMeasurement.Clone

        RiBitmapCtl2.Measurement = mBitmapMeasurement
        StatusText.Text = ""

    End Sub

    Private Sub UpdateFreqBitmap()
        'get bitmap frequencies
        If mBitmapMeasurement Is Nothing Then Exit Sub

        StatusText.Text = "Fourier Transform"
        Application.DoEvents()
        ' Mirror padding is used for the forward transform. The dimensions and center indices
        ' below come from the padded result.
        mOriginalFreqImage = mBitmapMeasurement.FourierTransform(Fourier.PaddingMethod.Mirror)

        'Store center data
        StatusText.Text = "Saving Center"
        Application.DoEvents()

        Dim x As Integer
        ' The same row-major center index that InverseFFTButton_Click uses to restore these
        ' values.
        x = mOriginalFreqImage.CenterRow * mOriginalFreqImage.NbrCols + mOriginalFreqImage.CenterCol
        mCenterData(0) = mOriginalFreqImage.GetData(MeasurementBase.TristimlusType.TrisY)(x)
        If mOriginalFreqImage.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            mCenterData(1) = mOriginalFreqImage.GetData(MeasurementBase.TristimlusType.TrisX)(x)
            mCenterData(2) = mOriginalFreqImage.GetData(MeasurementBase.TristimlusType.TrisZ)(x)
        End If

        ' After this, both frequency images lack the zero frequency; only mCenterData keeps it.
        mOriginalFreqImage.RemoveZeroFrequency()

        StatusText.Text = "Cloning Bitmap"
        Application.DoEvents()

        ' Clone(True) gives an editable copy, so erasing never touches mOriginalFreqImage.
        mBitmapFreqImage = mOriginalFreqImage.Clone(True)

        RiBitmapCtl3.Measurement = mBitmapFreqImage
        StatusText.Text = ""

    End Sub

    ''' <summary>
    ''' Zeroes frequencies in a rectangle with inclusive bounds, because Right is Left+Width. For
    ''' example, Rect(10,20,3,2) covers x 10..13 and y 20..22, which is 12 pixels. Pixels outside
    ''' the image are skipped, and the empty rectangle erases nothing.
    ''' </summary>
    Private Sub ErasePixels(ByVal mcf As MeasurementComplexF, ByVal Rect As Rectangle)
        If Rect = Nothing Then Exit Sub

        For y As Integer = Rect.Top To Rect.Bottom
            For x As Integer = Rect.Left To Rect.Right
                If (x >= 0 And x < mcf.NbrCols) And _
                (y >= 0 And y < mcf.NbrRows) Then
                    mcf.RemoveFrequency(x, y, MeasurementComplexF.ReplacementMethod.ReplaceWithZero)

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Locks every action button and shows the wait cursor. Each handler that calls this must reach
    ''' EnableButtons to unlock them.
    ''' </summary>
    Private Sub DisableButtons()
        RefreshButton.Enabled = False
        RefreshFreqButton.Enabled = False
        InverseFFTButton.Enabled = False
        RemoveMoireByParamsButton.Enabled = False
        RegisterButton.Enabled = False
        ApplyLPFButton.Enabled = False
        RemoveMoirePolyButton.Enabled = False
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Cursor = Cursors.WaitCursor
    End Sub

    Private Sub EnableButtons()
        RefreshButton.Enabled = True
        RefreshFreqButton.Enabled = True
        InverseFFTButton.Enabled = True
        RemoveMoireByParamsButton.Enabled = True
        RegisterButton.Enabled = True
        ApplyLPFButton.Enabled = True
        RemoveMoirePolyButton.Enabled = True
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Cursor = Cursors.Default
    End Sub

    Private Sub RemoveMoirePolyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveMoirePolyButton.Click
        ' Same flow as RemoveMoireByParamsButton_Click, but it uses the polynomial removal
        ' routine.
        If mMeasurement Is Nothing Or mOriginalFreqImage Is Nothing Then Exit Sub
        DisableButtons()
        StatusText.Text = "Cloning Bitmap"
        Application.DoEvents()

        mBitmapFreqImage = mOriginalFreqImage.Clone(True)
        StatusText.Text = "Removing Moire"
        Application.DoEvents()

        mBitmapFreqImage.RemoveMoirePoly(mMoireParameters)

        RiBitmapCtl3.Measurement = mBitmapFreqImage
        StatusText.Text = ""
        EnableButtons()

    End Sub

    ''' <summary>
    ''' Shows the polynomial fit of the Y magnitude spectrum in RiBitmapCtl2. Its clone step also
    ''' discards any frequency edits in mBitmapFreqImage.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If mMeasurement Is Nothing Or mOriginalFreqImage Is Nothing Then Exit Sub
        DisableButtons()
        DisableButtons()
        StatusText.Text = "Cloning Bitmap"
        Application.DoEvents()

        mBitmapFreqImage = mOriginalFreqImage.Clone(True)
        StatusText.Text = "Generating Magnitude"
        Application.DoEvents()

        Dim FreqMagnitude As MeasurementF = mBitmapFreqImage.Magnitude
        StatusText.Text = "Creating Poly Fit"
        Application.DoEvents()
        Dim FreqArray As Single(,) = FreqMagnitude.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        ' Integer midpoint of each dimension. For example, an upper bound of 511 gives (511+1)\2 =
        ' 256.
        Dim CenterX As Integer = (FreqArray.GetUpperBound(0) + 1) \ 2
        Dim CenterY As Integer = (FreqArray.GetUpperBound(1) + 1) \ 2
        ' The zero frequency was removed, so its slot is set to 1 before the fit is computed.
        FreqArray(CenterX, CenterY) = 1
        Dim PolyFit As Single(,) = MoireFunctions.CreatePolynomialFit(FreqArray, MoireParameters)
        ' Only the Y channel is given; X and Z are Nothing.
        Dim MeasF As New MeasurementF(Nothing, PolyFit, Nothing)
        RiBitmapCtl2.Measurement = MeasF

        StatusText.Text = ""
        EnableButtons()


    End Sub

    ''' <summary>
    ''' Builds a mask from the polynomial fit of a fresh clone's Y magnitude and zeroes every
    ''' frequency where the mask is 0. Earlier edits are discarded.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If mMeasurement Is Nothing Or mOriginalFreqImage Is Nothing Then Exit Sub

        DisableButtons()
        StatusText.Text = "Cloning Bitmap"
        Application.DoEvents()
        mBitmapFreqImage = mOriginalFreqImage.Clone(True)
        StatusText.Text = "Getting Magnitude"
        Application.DoEvents()
        Dim FreqMagnitude As MeasurementF = mBitmapFreqImage.Magnitude
        StatusText.Text = "Creating Poly Fit"
        Application.DoEvents()

        Dim FreqArray As Single(,) = FreqMagnitude.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim CenterX As Integer = (FreqArray.GetUpperBound(0) + 1) \ 2
        Dim CenterY As Integer = (FreqArray.GetUpperBound(1) + 1) \ 2
        FreqArray(CenterX, CenterY) = 1
        Dim PolyFit As Single(,) = MoireFunctions.CreatePolynomialFit(FreqArray, MoireParameters)
        StatusText.Text = "Creating Mask"
        Application.DoEvents()
        ' The last argument is the column-to-row scale factor ratio of the frequency image.
        Dim Mask As Single(,) = MoireFunctions.GetMoireMaskImgArrPolynomialFit(MoireParameters, FreqArray, PolyFit, _
                                                                               MeasurementBase.TristimlusType.TrisY, mBitmapFreqImage.ScaleFactorCol / mBitmapFreqImage.ScaleFactorRow)
        StatusText.Text = "Removing Mask Frequencies"
        Application.DoEvents()

        For y As Integer = 0 To Mask.GetUpperBound(1)
            For x As Integer = 0 To Mask.GetUpperBound(0)
                ' The mask is indexed (x, y), with its first dimension as columns, matching
                ' RemoveFrequency's column-then-row order.
                If Mask(x, y) = 0 Then mBitmapFreqImage.RemoveFrequency(x, y, MeasurementComplexF.ReplacementMethod.ReplaceWithZero)
            Next
        Next
        RiBitmapCtl3.Measurement = mBitmapFreqImage
        StatusText.Text = ""
        EnableButtons()


    End Sub

    ''' <summary>
    ''' Takes the displayed frequency image, edits included, turns its Y values into a binary mask
    ''' and uses it as a filter for polynomial removal. The result is applied in place to
    ''' mBitmapFreqImage without recloning.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If mMeasurement Is Nothing Or mOriginalFreqImage Is Nothing Then Exit Sub

        DisableButtons()
        StatusText.Text = "Generating Mask"
        Application.DoEvents()
        Dim Img As MeasurementComplexF = RiBitmapCtl3.Measurement
        Dim Mask As Single(,) = Img.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim CenterY As Integer = Img.NbrRows \ 2
        Dim CenterX As Integer = Img.NbrCols \ 2
        Mask = ImageProcessUnSafe.MakeBinary(Mask)
        ' Forces the zero-frequency slot to 1 in the mask, indexed column first as in
        ' Button2_Click.
        Mask(CenterX, CenterY) = 1
        StatusText.Text = "Removing Moire"
        Application.DoEvents()

        mBitmapFreqImage.RemoveMoirePoly(mMoireParameters, New FrequencyFilter(Mask))
        RiBitmapCtl3.Measurement = mBitmapFreqImage
        StatusText.Text = ""
        EnableButtons()



    End Sub

End Class
