''' <summary>
''' Horizontal filmstrip user control that shows images as FilmStripPictureBox controls inside
''' SplitContainer1.Panel1. Add builds and wires each picture. The Move methods and clicks go
''' through SelectPicture, which sets mSelectedIndex and gives only the selected picture a
''' FixedSingle border. Four pictures are treated as one visible window, so the scroll bar's Maximum
''' is kept at picture count minus four, never below zero. Each picture's Index equals its position
''' in Panel1.Controls, and lookups by index depend on that.
''' </summary>
Public Class HFilmStrip

#Region "Events"

    Public Event ImageClicked(ByVal sender As Object, ByVal e As QueryEventArgs)
    Public Event ImageDoubleClicked(ByVal sender As Object, ByVal e As QueryEventArgs)

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' Starting location of each added picture, in the order added; Clear empties it along with the
    ''' pictures.
    ''' </summary>
    Private mOriginalLocations As New List(Of Point)
    Private mFirstIndex As Int32
    Private mSelectedIndex As Int32
    Private mScrolling As Boolean
    Private mMoving As Boolean
    Private WithEvents FilmStripTimer1 As Timer
    Private WithEvents FilmStripTimer2 As Timer
    Private mSelectedMeasurementID As Int32

#End Region

#Region "Public Interface"

    ''' <summary>Add a picture to the filmstrip</summary>
    Public Sub Add(ByVal image As System.Drawing.Image, Optional ByVal description As String = "", Optional Tag As Object = Nothing)
        'Create controls and add to PictureBox Controls

        Dim picture As New FilmStripPictureBox
        picture.Image = image
        picture.Tag = Tag
        picture.Description = description
        picture.Dock = DockStyle.None
        picture.Location = Me.BoxLeft.Location
        picture.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Top), AnchorStyles)
        picture.TabIndex = 0
        picture.TabStop = False
        picture.SizeMode = PictureBoxSizeMode.StretchImage
        ' Index is read before the Controls.Add below, so it is the picture's zero-based position
        ' in Panel1.Controls: the first picture gets 0, the fifth gets 4.
        picture.Index = Me.SplitContainer1.Panel1.Controls.Count
        picture.Size = Me.BoxLeft.Size
        AddHandler picture.Click, AddressOf Me.Picture_Click
        AddHandler picture.DoubleClick, AddressOf Me.Picture_DoubleClick
        Me.SplitContainer1.Panel1.Controls.Add(picture)
        mOriginalLocations.Add(picture.Location)
        Me.mSelectedIndex = 0
        ' With up to three pictures only the scroll bar is set, through SetSelectionBox for the
        ' newest one, and Maximum stays 0. From the fourth picture on, Maximum becomes count minus
        ' 4 and that picture is selected: with six pictures, Maximum is 2 and picture 2 gets the
        ' border.
        If SplitContainer1.Panel1.Controls.Count < 4 Then
            SetSelectionBox(CType(Me.SplitContainer1.Panel1.Controls(Me.SplitContainer1.Panel1.Controls.Count - 1), FilmStripPictureBox))
        Else
            Me.HScrollBar1.Maximum = Me.SplitContainer1.Panel1.Controls.Count - 4
            SelectPicture((Me.SplitContainer1.Panel1.Controls.Count - 4))
        End If
    End Sub
    ''' <summary>Removes all Items</summary>
    Public Sub Clear()
        ' Each picture is disposed, not just removed. The loop runs backward because disposing a
        ' control takes it out of its parent's collection, which shifts the later indexes.
        For i As Int32 = Me.SplitContainer1.Panel1.Controls.Count - 1 To 0 Step -1
            Me.SplitContainer1.Panel1.Controls(i).Dispose()
        Next
        Me.SplitContainer1.Panel1.Controls.Clear()
        mOriginalLocations.Clear()
        mSelectedIndex = 0
    End Sub
    ''' <summary>Makes the first item visible</summary>
    Public Sub MoveHome()
        Me.SelectPicture(0)
    End Sub
    ''' <summary>Makes the last item visible</summary>
    Public Sub MoveEnd()
        ' Selects the same picture Add selects once four or more exist. With fewer, the index is
        ' negative and SelectPicture ignores it.
        Me.SelectPicture(Me.SplitContainer1.Panel1.Controls.Count - 4)
    End Sub
    ''' <summary>Moves the selection box to the picture on the left</summary>
    Public Sub MoveLeft()
        Me.mSelectedIndex = Math.Max(0, Me.mSelectedIndex - 1)
        SelectPicture(Me.mSelectedIndex)
    End Sub
    ''' <summary>Moves the selection box to the picture on the right</summary>
    Public Sub MoveRight()
        ' count - 1 is the index of the last picture.
        Me.mSelectedIndex = Math.Max(0, Math.Min(Me.SplitContainer1.Panel1.Controls.Count - 1, Me.mSelectedIndex + 1))
        ' Clamped to the last picture. With no pictures, Max(0, -1) gives 0, and SelectPicture(0)
        ' does nothing because 0 is not below the count.
        SelectPicture(Me.mSelectedIndex)
    End Sub

#End Region

#Region "Picture Events and Routines"

    Public Sub Picture_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicks are ignored while mScrolling is set, and the clicked picture's AllowDrop is
        ' switched off.
        If Me.mScrolling Then
            CType(sender, PictureBox).AllowDrop = False
            Exit Sub   'disabled during scroll
        End If
        Me.SelectedMeasurementID = CType(sender, FilmStripPictureBox).MeasurementID

        ' Raise an event to the parent form containing the ImageID
        Dim T As Int32
        If Not CType(sender, PictureBox).Tag Is Nothing Then
            T = CInt(CType(sender, PictureBox).Tag)
        End If

        SelectPicture(CType(sender, FilmStripPictureBox).Index)
        RaiseEvent ImageClicked(Me, New QueryEventArgs(CType(sender, PictureBox).Image))
    End Sub

    Private Sub SelectPicture(ByVal Index As Int32)
        Dim i As Int32
        ' An index outside the pictures leaves the borders, mSelectedIndex and mFirstIndex
        ' unchanged.
        If Index < 0 OrElse Index >= Me.SplitContainer1.Panel1.Controls.Count Then Exit Sub
        Me.mSelectedIndex = Index
        For i = 0 To Me.SplitContainer1.Panel1.Controls.Count - 1
            CType(Me.SplitContainer1.Panel1.Controls.Item(i), PictureBox).BorderStyle = BorderStyle.None
        Next
        CType(Me.SplitContainer1.Panel1.Controls.Item(Index), PictureBox).BorderStyle = BorderStyle.FixedSingle
        Me.mFirstIndex = Index
        Me.Invalidate()
    End Sub

    Public Sub Picture_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
    End Sub

    Private Sub ScrollLeft(ByVal Index As Int32)
    End Sub

    Private Sub ScrollRight(ByVal Index As Int32)
    End Sub

    Public Property SelectedMeasurementID As Integer
        Get
            Return Me.mSelectedMeasurementID
        End Get
        Set(ByVal value As Integer)
            Me.mSelectedMeasurementID = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the scroll-bar update for every picture with the given MeasurementID, so with
    ''' duplicates the last match decides. It returns True whether or not any picture matched, and
    ''' it casts each control in Panel1 to FilmStripPictureBox.
    ''' </summary>
    Private Function SetSelectionBox(ByVal MeasurementID As Integer) As Boolean
        Dim p As FilmStripPictureBox
        For Each p In Me.SplitContainer1.Panel1.Controls
            If p.MeasurementID = MeasurementID Then
                SetSelectionBox(p)
            End If
        Next
        Return True
    End Function

    Private Sub SetSelectionBox(ByRef p As FilmStripPictureBox)
        Me.HScrollBar1.Maximum = Math.Max(0, Me.SplitContainer1.Panel1.Controls.Count - 4)
        Me.HScrollBar1.Minimum = 0
        ' Clamped to Maximum so the value stays inside the scroll bar's range: with six pictures,
        ' Maximum is 2 and a picture at index 5 gives Value 2.
        Me.HScrollBar1.Value = Math.Min(p.Index, Me.HScrollBar1.Maximum)
    End Sub

    Private Sub ResetAllLabels()
    End Sub

    Private Sub FilmStrip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResetAllLabels()
        Me.HScrollBar1.Maximum = Math.Max(0, Me.SplitContainer1.Panel1.Controls.Count - 4)
    End Sub

    Private Sub FilmStrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResetAllLabels()
        Me.HScrollBar1.Maximum = Math.Max(0, Me.SplitContainer1.Panel1.Controls.Count - 4)
    End Sub
#End Region

    Private Sub FilmStripTimer1_Tick(sender As Object, e As System.EventArgs) Handles FilmStripTimer1.Tick
        If mMoving = False Then
            ' HScrollBar1.Tag supplies the index, and an empty Tag converts to 0. Timer 2 also
            ' requires its own Tag to be set; timer 1 does not.
            ScrollLeft(CType(Me.HScrollBar1.Tag, Integer))
        End If
    End Sub

    Private Sub FilmStripTimer2_Tick(sender As Object, e As System.EventArgs) Handles FilmStripTimer2.Tick
        If Not Me.FilmStripTimer2.Tag Is Nothing AndAlso mMoving = False Then
            ScrollRight(CType(Me.HScrollBar1.Tag, Integer))
        End If
    End Sub
End Class
