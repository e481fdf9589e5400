Imports SybeRio.UserControls

Public Class VFilmStrip
    Public Event ImageClicked As EventHandler(Of ImageClickedEventArgs)
    Public Event ImageDoubleClicked As EventHandler(Of ImageDoubleClickedEventArgs)
    Public Event ReloadRequested As EventHandler

    Private mFirstIndex As Integer
    Private mSelectedIndex As Integer
    Private mMoving As Boolean
    Private WithEvents FilmStripTimer1 As New Timer
    Private WithEvents FilmStripTimer2 As New Timer
    Private mSelectedMeasurementID As Integer

    ''' <summary>
    ''' Any value written here is clamped to 0..100 before it reaches the progress bar. The bar is
    ''' visible only while the value is below 100, so it hides itself once loading reports
    ''' completion.
    ''' </summary>
    Public Property Progress() As Integer
        Get
            Return Me.LoadToolStripProgressBar.Value
        End Get
        Set(ByVal value As Integer)
            If value > 100 Then
                value = 100
            End If
            If value < 0 Then
                value = 0
            End If
            Me.LoadToolStripProgressBar.Value = value
            Me.LoadToolStripProgressBar.Visible = (value < 99.9)
        End Set
    End Property
    ''' <summary>
    ''' Builds one thumbnail: a 2-pixel pink-bordered CustomPanel that holds a FilmStripPictureBox,
    ''' appended to the end of the strip. Tag is converted with CInt to become the MeasurementID, so
    ''' a Nothing tag gives 0.
    ''' </summary>
    Public Sub Add(ByVal image As Image, Optional ByVal description As String = "", Optional ByVal Tag As Object = Nothing)
        Dim filmStripPictureBox As New FilmStripPictureBox
        Dim customPanel As New CustomPanel

        filmStripPictureBox.Image = image
        filmStripPictureBox.Tag = Tag
        filmStripPictureBox.Description = description
        filmStripPictureBox.MeasurementID = CInt(Tag)

        customPanel.Width = 150
        ' Panel height keeps the image's aspect ratio at a fixed width of 150. For example, a
        ' 300x200 image gives 150/300*200 = 100.
        customPanel.Height = CInt(customPanel.Width / image.Width * image.Height)

        customPanel.BorderStyle = BorderStyle.FixedSingle
        customPanel.BorderWidth = 2
        customPanel.BorderColor = Color.Pink

        filmStripPictureBox.SizeMode = PictureBoxSizeMode.StretchImage
        ' The picture is inset 2 pixels on each side to leave room for the border. A 300x200 image
        ' gives width 146 and height CInt(146/300*200) = CInt(97.33) = 97.
        filmStripPictureBox.Width = customPanel.Width - 4
        filmStripPictureBox.Height = CInt(filmStripPictureBox.Width / image.Width * image.Height)
        filmStripPictureBox.BorderStyle = BorderStyle.None
        filmStripPictureBox.Location = New Point(2, 2)

        AddHandler filmStripPictureBox.Click, AddressOf Picture_Click
        AddHandler filmStripPictureBox.DoubleClick, AddressOf Picture_DoubleClick
        AddHandler filmStripPictureBox.MouseHover, AddressOf Picture_MouseHover

        customPanel.Controls.Add(filmStripPictureBox)
        FlowLayoutPanel1.Controls.Add(customPanel)

        Me.FlowLayoutPanel1.WrapContents = False
        ' Index is read after the panel is added, so Count-1 is this thumbnail's position in
        ' FlowLayoutPanel1. SelectPicture and the timer tick rely on that position matching
        ' Controls order.
        filmStripPictureBox.Index = FlowLayoutPanel1.Controls.Count - 1
    End Sub
    Public Sub Clear()
        ' The selection timer is stopped first so a pending tick cannot index into the panel while
        ' it is emptied.
        FilmStripTimer1.Enabled = False
        Do While FlowLayoutPanel1.Controls.Count <> 0
            ' Disposing a control removes it from its parent's Controls collection, so the loop
            ' always takes item 0 and ends when the collection is empty.
            FlowLayoutPanel1.Controls(0).Dispose()
        Loop
    End Sub
    Public Sub MoveHome()
        SelectPicture(mFirstIndex)
    End Sub
    Public Sub MoveEnd()
        SelectPicture(FlowLayoutPanel1.Controls.Count - 1)
    End Sub
    ''' <summary>
    ''' SelectPicture ignores out-of-range indexes, so MoveUp on the first thumbnail and MoveDown on
    ''' the last do nothing.
    ''' </summary>
    Public Sub MoveUp()
        SelectPicture(mSelectedIndex - 1)
    End Sub
    Public Sub MoveDown()
        SelectPicture(mSelectedIndex + 1)
    End Sub
    Public Sub Picture_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        ' Hover and click are ignored while a keyboard move is pending, so a stray mouse event
        ' cannot override the target that the timers will apply.
        If mMoving Then Return
        Dim filmStripPictureBox As FilmStripPictureBox = CType(sender, FilmStripPictureBox)
        ToolTip1.SetToolTip(filmStripPictureBox, filmStripPictureBox.Description)
    End Sub
    Public Sub Picture_Click(ByVal sender As Object, ByVal e As EventArgs)
        If mMoving Then Return
        Dim filmStripPictureBox As FilmStripPictureBox = CType(sender, FilmStripPictureBox)
        SetPictureBox(filmStripPictureBox)
        RaiseEvent ImageClicked(sender, New ImageClickedEventArgs(filmStripPictureBox.Image, filmStripPictureBox.Tag))
    End Sub
    ''' <summary>
    ''' Repaints every border pink, then marks only this thumbnail's panel red. It records both the
    ''' measurement ID and the position, so later moves and resizes start from this picture.
    ''' </summary>
    Private Sub SetPictureBox(ByVal p As FilmStripPictureBox)
        ResetPanelBorderColor(Color.Pink)
        CType(p.Parent, CustomPanel).BorderColor = Color.Red
        Me.Refresh()
        mSelectedMeasurementID = p.MeasurementID
        SetSelectionBox(p)
    End Sub
    Private Sub ResetPanelBorderColor(ByVal color As Color)
        For Each c As Control In FlowLayoutPanel1.Controls
            If TypeOf c Is CustomPanel Then
                CType(c, CustomPanel).BorderColor = color
            End If
        Next
    End Sub
    ''' <summary>
    ''' Keyboard navigation does not select at once. It records the target, sets mMoving and starts
    ''' both timers. FilmStripTimer2 clears mMoving after 500 ms. FilmStripTimer1 keeps ticking
    ''' until it finds mMoving false, then applies the selection and raises ImageClicked.
    ''' </summary>
    Private Sub SelectPicture(ByVal Index As Integer)
        If Index < 0 OrElse Index >= FlowLayoutPanel1.Controls.Count Then Return
        mSelectedIndex = Index
        mMoving = True
        FilmStripTimer2.Enabled = True
        FilmStripTimer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Unlike click and hover, a double-click is not suppressed while a move is pending.
    ''' </summary>
    Public Sub Picture_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim filmStripPictureBox As PictureBox = CType(sender, PictureBox)
        RaiseEvent ImageDoubleClicked(sender, New ImageDoubleClickedEventArgs(filmStripPictureBox.Image, filmStripPictureBox.Tag))
    End Sub
    Public Property SelectedMeasurementID() As Integer
        Get
            Return mSelectedMeasurementID
        End Get
        Set(ByVal value As Integer)
            If SetSelectionBox(value) Then
                mSelectedMeasurementID = value
            End If
        End Set
    End Property
    Private Function SetSelectionBox(ByVal MeasurementID As Integer) As Boolean
        ' IDs of 0 or less never match. These include thumbnails added with a Nothing tag.
        If MeasurementID <= 0 Then Return False
        For Each c As Control In FlowLayoutPanel1.Controls
            If TypeOf c Is CustomPanel Then
                ' Assumes the first child of every CustomPanel is its FilmStripPictureBox, as Add
                ' builds it. The first matching thumbnail wins if IDs repeat.
                Dim f As FilmStripPictureBox = CType(c.Controls(0), FilmStripPictureBox)
                If f.MeasurementID = MeasurementID Then
                    SetSelectionBox(f)
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Private Sub SetSelectionBox(ByRef p As FilmStripPictureBox)
        mSelectedIndex = p.Index
    End Sub
    Private Sub FilmStrip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FilmStripTimer1.Interval = 500
        FilmStripTimer1.Enabled = False
        FilmStripTimer2.Interval = 500
        FilmStripTimer2.Enabled = False
    End Sub
    Private Sub FilmStrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If FlowLayoutPanel1.Controls.Count <= 0 Then
            Return
        End If
        ' After a resize, the stored index is recomputed from the measurement ID.
        SetSelectionBox(mSelectedMeasurementID)
    End Sub
    Private Sub FilmStripTimer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilmStripTimer1.Tick
        If mMoving Then Return
        ' Runs only after FilmStripTimer2 has cleared mMoving. mSelectedIndex was range-checked in
        ' SelectPicture, but an intervening Clear would leave it pointing past the end. The event
        ' is raised with Me as sender, whereas mouse clicks pass the picture box.
        Dim filmStripPictureBox As FilmStripPictureBox = CType(CType(FlowLayoutPanel1.Controls.Item(mSelectedIndex), CustomPanel).Controls(0), FilmStripPictureBox)
        SetPictureBox(filmStripPictureBox)
        FilmStripTimer1.Enabled = False
        RaiseEvent ImageClicked(Me, New ImageClickedEventArgs(filmStripPictureBox.Image, filmStripPictureBox.Tag))
    End Sub
    Private Sub FilmStripTimer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilmStripTimer2.Tick
        mMoving = False
        FilmStripTimer2.Enabled = False
    End Sub
    Private Sub FilmStrip_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' The timers are created by this control rather than by the designer, so they are disposed
        ' here.
        FilmStripTimer1.Dispose()
        FilmStripTimer2.Dispose()
    End Sub
    Private Sub LoadToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripButton.Click
        RaiseEvent ReloadRequested(sender, e)
    End Sub
End Class
#Region "  NumericColumn   "

Public Class NumericColumn
    Inherits DataGridViewColumn
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' The defaults allow any non-negative value up to Double.MaxValue.
    ''' </summary>
    Private mMaximum As Double = Double.MaxValue
    Private mMinimum As Double = 0
    Private mDecimalPlaces As Integer = 4
    Private mNoCommaSeparators As Boolean = False

    Public Sub New()
        ' The base column is given a fresh NumericCell as its initial cell template.
        MyBase.New(New NumericCell())
    End Sub

    'override the cell template getter/setter so that only NumericCells can be assigned
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing passes through unchecked. Any other value is tested with IsAssignableFrom
            ' against NumericCell, and an InvalidCastException is thrown when that test fails.
            If value IsNot Nothing AndAlso _
                    Not value.GetType().IsAssignableFrom(GetType(NumericCell)) Then

                Throw New InvalidCastException("Must be a NumericCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    'add additional numeric specific properties
    Public Property Maximum() As Double
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Double)
            ' The setters store values without checking them against each other, so Minimum may
            ' end up above Maximum.
            mMaximum = value
        End Set
    End Property

    Public Property Minimum() As Double
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Double)
            mMinimum = value
        End Set
    End Property

    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            ' Defaults to 4 places. Negative values are not rejected here.
            mDecimalPlaces = value
        End Set
    End Property

    Public Property NoCommaSeparators() As Boolean
        Get
            Return mNoCommaSeparators
        End Get
        Set(ByVal value As Boolean)
            mNoCommaSeparators = value
        End Set
    End Property
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
End Class
#End Region
