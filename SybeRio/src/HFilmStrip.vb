''' <summary>
''' Shows a horizontal row of pictures in SplitContainer1.Panel1 with a caption label for each in
''' Panel2, and marks the selected picture with the four Box controls and a highlighted label. Add
''' places each picture at an unscrolled position kept in mOriginalLocations. The scroll bar,
''' ScrollLeft and ScrollRight then reposition pictures and labels from those stored X values, so
''' that list, the pictures from mFirstIndex on and the labels must stay in step by position.
''' Selection is tracked both as mSelectedIndex and as mSelectedMeasurementID. Move calls set
''' mMoving and start both 500 ms timers; FilmStripTimer2 clears mMoving, and FilmStripTimer1 waits
''' for that, then raises ImageClicked for the picture reached.
''' </summary>
Public Class HFilmStrip

  Public Event ImageClicked(ByVal sender As Object, ByVal e As ImageClickedEventArgs)
  Public Event ImageDoubleClicked(ByVal sender As Object, ByVal e As ImageDoubleClickedEventArgs)

  ''' <summary>
  ''' Unscrolled location of each picture in Add order; entry k belongs to Panel1 control
  ''' mFirstIndex + k and to Panel2 label k.
  ''' </summary>
  Private mOriginalLocations As New List(Of Point)
  ''' <summary>
  ''' Panel1 index of the first picture box; controls before it are not pictures and are left alone
  ''' by Clear and the scroll code.
  ''' </summary>
  Private mFirstIndex As Integer
  Private mSelectedIndex As Integer
  Private mScrolling As Boolean
  ''' <summary>
  ''' True from a Move call until FilmStripTimer2 ticks; clicks and FilmStripTimer1 ticks are
  ''' ignored meanwhile.
  ''' </summary>
  Private mMoving As Boolean
  Private WithEvents FilmStripTimer1 As New Timer
  Private WithEvents FilmStripTimer2 As New Timer
  Private mSelectedMeasurementID As Integer

  Public Sub Add(ByVal image As Drawing.Image, Optional ByVal description As String = "", Optional ByVal Tag As Object = Nothing)

    Dim newPictureBox As New FilmStripPictureBox 'create a new PictureBox
    newPictureBox.Image = image
    newPictureBox.Tag = tag
    newPictureBox.Description = description
    ' The measurement ID is taken from the same Tag object, and SetSelectionBox only finds
    ' pictures whose ID is above zero.
    newPictureBox.MeasurementID = tag

    'maintain same aspect ratio for each picturebox
    'first get height so that image fits in
    newPictureBox.SizeMode = PictureBoxSizeMode.StretchImage
    newPictureBox.Height = SplitContainer1.Panel1.Height
    ' Width keeps the image's aspect ratio, e.g. a panel 100 high and a 400x300 image give 100 /
    ' 300 * 400 = 133.3, stored as 133.
    newPictureBox.Width = newPictureBox.Height / image.Height * image.Width

    Dim scrollOffset As Integer = 0
    If SplitContainer1.Panel1.Controls.Count > 0 AndAlso TypeOf (SplitContainer1.Panel1.Controls(SplitContainer1.Panel1.Controls.Count - 1)) Is FilmStripPictureBox Then
      'Now figure out where the last image ends and then set the next boxes location to something sensible.
      Dim lastLabel As PictureBox = SplitContainer1.Panel1.Controls(SplitContainer1.Panel1.Controls.Count - 1)
      ' How far the row is currently shifted from its unscrolled place, measured on the last
      ' picture: an original X of 300 now at Left 200 gives -100.
      scrollOffset = lastLabel.Left - mOriginalLocations(mOriginalLocations.Count - 1).X
      ' The new picture starts 10 pixels after the last one's unscrolled right edge.
      newPictureBox.Location = New Point(mOriginalLocations(mOriginalLocations.Count - 1).X + lastLabel.Width + 10, 0)
    Else
      newPictureBox.Location = New Point(0, 0)
      ' The new box will be added at this index, so it becomes the first picture.
      mFirstIndex = SplitContainer1.Panel1.Controls.Count
    End If
    newPictureBox.BorderStyle = BorderStyle.Fixed3D

    Dim newLabel As New Label
    newLabel.Height = SplitContainer1.Panel2.Height
    newLabel.Location = New Point(newPictureBox.Location.X, 0)
    newLabel.Width = newPictureBox.Width
    newLabel.Text = description

    'Add click event
    AddHandler newPictureBox.Click, AddressOf Picture_Click
    AddHandler newPictureBox.DoubleClick, AddressOf Picture_DoubleClick

    ' Stored before the scroll offset is applied, so the list always holds unscrolled positions.
    mOriginalLocations.Add(newPictureBox.Location)

    ' The scroll range ends at the unscrolled right edge of the row, e.g. X 286 plus width 133
    ' gives 419.
    HScrollBar1.Maximum = newPictureBox.Left + newPictureBox.Width

    newPictureBox.Left += scrollOffset
    newLabel.Left = newPictureBox.Left

    SplitContainer1.Panel1.Controls.Add(newPictureBox)
    SplitContainer1.Panel2.Controls.Add(newLabel)

    ' SetSelectionBox finds this picture's label at Index - mFirstIndex in Panel2.
    newPictureBox.Index = SplitContainer1.Panel1.Controls.Count - 1

  End Sub

  Public Sub Clear()

    BoxLeft.Visible = False
    BoxRight.Visible = False
    BoxTop.Visible = False
    BoxBottom.Visible = False

    'clear containers
    Do While SplitContainer1.Panel1.Controls.Count <> 0
      Dim p As Control = SplitContainer1.Panel1.Controls(SplitContainer1.Panel1.Controls.Count - 1)
      If TypeOf p Is FilmStripPictureBox Then
        SplitContainer1.Panel1.Controls.Remove(p)
        p.Dispose()
      Else
        Exit Do
      End If
    Loop
    mOriginalLocations.Clear()
    Do While SplitContainer1.Panel2.Controls.Count <> 0
      ' Disposing a label removes it from Panel2, so index 0 reaches the next one until none are
      ' left.
      SplitContainer1.Panel2.Controls(0).Dispose()
    Loop
    mSelectedIndex = 0

  End Sub

  Public Sub MoveHome()
    SelectPicture(mFirstIndex)
  End Sub

  Public Sub MoveEnd()
    SelectPicture(SplitContainer1.Panel1.Controls.Count - 1)
  End Sub

  Public Sub MoveLeft()
    SelectPicture(mSelectedIndex - 1)
  End Sub

  Public Sub MoveRight()
    SelectPicture(mSelectedIndex + 1)
  End Sub

  Public Sub Picture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    'Ignore this click if we are moving
    If mMoving Then
      Return
    End If

    Dim selected As FilmStripPictureBox = sender
    Me.mSelectedMeasurementID = selected.MeasurementID
    SetSelectionBox(selected)
    RaiseEvent ImageClicked(sender, New ImageClickedEventArgs(selected.Image, selected.Tag))

  End Sub

  Private Sub SelectPicture(ByVal Index As Integer)

    ' Moving state and timers are started before the range check, so an out-of-range move still
    ' suppresses clicks until FilmStripTimer2 ticks.
    mMoving = True
    FilmStripTimer2.Enabled = True
    FilmStripTimer1.Enabled = True

    ' Valid indexes run from mFirstIndex to the last Panel1 control.
    If Index < mFirstIndex OrElse Index > SplitContainer1.Panel1.Controls.Count - 1 Then Return
    If Not TypeOf SplitContainer1.Panel1.Controls(Index) Is FilmStripPictureBox Then Return

    Dim selected As FilmStripPictureBox = SplitContainer1.Panel1.Controls(Index)

    Me.mSelectedMeasurementID = selected.MeasurementID
    SetSelectionBox(selected)

    'Now We need to scroll if the item is off-screen
    If selected.Left < 0 Then

      ' Shifts the row so the selected picture's left edge lands at 0.
      ScrollLeft(selected.Index)

    ElseIf selected.Right > SplitContainer1.Panel1.Width Then

      ' Shifts the row so the selected picture's right edge lands on the panel's right edge.
      ScrollRight(selected.Index)

    End If

  End Sub

  Public Sub Picture_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim p As PictureBox = sender
    RaiseEvent ImageDoubleClicked(sender, New ImageDoubleClickedEventArgs(p.Image, p.Tag))
  End Sub

  Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll

    Dim index As Integer = 0

    For i As Integer = mFirstIndex To SplitContainer1.Panel1.Controls.Count - 1
      ' Each picture goes to its original X minus the scroll value, e.g. 286 with Value 100 gives
      ' 186.
      SplitContainer1.Panel1.Controls(i).Left = mOriginalLocations(index).X - HScrollBar1.Value
      index += 1
    Next

    index = 0

    For i As Integer = 0 To SplitContainer1.Panel2.Controls.Count - 1
      If TypeOf (SplitContainer1.Panel2.Controls(i)) Is Label Then
        SplitContainer1.Panel2.Controls(i).Left = mOriginalLocations(index).X - HScrollBar1.Value
        index += 1
      End If
    Next

    ' Keeps SetSelectionBox from scrolling the row again and undoing the scroll bar's position.
    mScrolling = True
    SetSelectionBox(mSelectedMeasurementID)
    mScrolling = False

  End Sub

  Private Sub ScrollLeft(ByVal Index As Integer)

    If Index < mFirstIndex Then Return

    For i As Integer = mFirstIndex To SplitContainer1.Panel1.Controls.Count - 1
      ' Original X minus the target's original X puts the target at 0, e.g. originals 0, 143, 286
      ' with the third as target give -286, -143, 0.
      SplitContainer1.Panel1.Controls(i).Left = mOriginalLocations(i - mFirstIndex).X - mOriginalLocations(Index - mFirstIndex).X
      SplitContainer1.Panel2.Controls(i - mFirstIndex).Left = mOriginalLocations(i - mFirstIndex).X - mOriginalLocations(Index - mFirstIndex).X
    Next

  End Sub

  Private Sub ScrollRight(ByVal Index As Integer)

    If Index > SplitContainer1.Panel1.Controls.Count - 1 Then Return

    Dim pic As FilmStripPictureBox = SplitContainer1.Panel1.Controls(Index)
    For i As Integer = SplitContainer1.Panel1.Controls.Count - 1 To mFirstIndex Step -1
      ' Puts the right edge of the picture at Index at the right edge of the panel.
      SplitContainer1.Panel1.Controls(i).Left = mOriginalLocations(i - mFirstIndex).X - mOriginalLocations(Index - mFirstIndex).X + SplitContainer1.Panel1.Width - pic.Width
      SplitContainer1.Panel2.Controls(i - mFirstIndex).Left = mOriginalLocations(i - mFirstIndex).X - mOriginalLocations(Index - mFirstIndex).X + SplitContainer1.Panel1.Width - pic.Width
    Next

  End Sub

  Public Property SelectedMeasurementID() As Integer
    Get
      Return mSelectedMeasurementID
    End Get
    Set(ByVal value As Integer)
      ' The stored ID changes only when a picture with that ID exists and is positive; otherwise
      ' the previous selection stays.
      If SetSelectionBox(value) Then
        mSelectedMeasurementID = value
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns True for the first picture whose MeasurementID matches, after scrolling it into view
  ''' unless the scroll bar is driving.
  ''' </summary>
  Private Overloads Function SetSelectionBox(ByVal MeasurementID As Integer) As Boolean

    If MeasurementID <= 0 Then Return False

    For Each p As Control In SplitContainer1.Panel1.Controls
      If TypeOf p Is FilmStripPictureBox Then
        Dim pic As FilmStripPictureBox = p
        If pic.MeasurementID = MeasurementID Then
          ' Scroll before displaying a selection box to prevent
          ' the box being drawn twice on screen, esp. noticeable if new image
          ' is being drawn at a large number of DPI
          If Not mScrolling Then
            If pic.Left < 0 Then
              ScrollLeft(pic.Index)
            ElseIf pic.Right > SplitContainer1.Panel1.Width Then
              ScrollRight(pic.Index)
            End If
          End If
          SetSelectionBox(pic)
          Return True
        End If
      End If
    Next

    Return False

  End Function

  ''' <summary>
  ''' The left and right strips span the panel height and the top and bottom strips span the picture
  ''' width, together outlining the picture.
  ''' </summary>
  Private Overloads Sub SetSelectionBox(ByRef p As FilmStripPictureBox)

    BoxLeft.Location = New System.Drawing.Point(p.Left, 0)
    BoxLeft.Height = SplitContainer1.Panel1.Height
    BoxRight.Location = New System.Drawing.Point(p.Left + p.Width - BoxRight.Width, 0)
    BoxRight.Height = SplitContainer1.Panel1.Height
    BoxTop.Location = p.Location
    BoxTop.Width = p.Width
    BoxBottom.Location = New System.Drawing.Point(p.Left, p.Height - BoxBottom.Height)
    BoxBottom.Width = p.Width

    'turn on
    BoxLeft.Visible = True
    BoxRight.Visible = True
    BoxTop.Visible = True
    BoxBottom.Visible = True

    'Find the last selected label and change color back
    Dim lbl As Label
    ' After Clear, mSelectedIndex is 0, which can be below mFirstIndex; in that case there is no
    ' earlier label to restore.
    If mSelectedIndex >= mFirstIndex Then
      lbl = SplitContainer1.Panel2.Controls(mSelectedIndex - mFirstIndex)
      lbl.BackColor = SplitContainer1.Panel2.BackColor
      lbl.BorderStyle = BorderStyle.None
      lbl.Font = New System.Drawing.Font(lbl.Font, FontStyle.Regular)
      lbl.AutoSize = False
      lbl.Width = SplitContainer1.Panel1.Controls(mSelectedIndex).Width
      lbl.Invalidate()
      lbl.Refresh()
    End If

    mSelectedIndex = p.Index
    lbl = SplitContainer1.Panel2.Controls(mSelectedIndex - mFirstIndex)
    lbl.BackColor = Drawing.Color.FromArgb(255, 192, 192)
    lbl.BorderStyle = BorderStyle.Fixed3D
    lbl.Font = New System.Drawing.Font(lbl.Font, FontStyle.Bold)

    ' AutoSize lets the bold text set the width, then the label is widened back to the picture
    ' width if it came out narrower.
    lbl.AutoSize = True
    If lbl.Width < SplitContainer1.Panel1.Controls(mSelectedIndex).Width Then
      lbl.AutoSize = False
      lbl.Width = SplitContainer1.Panel1.Controls(mSelectedIndex).Width
    End If

    lbl.Invalidate()
    lbl.Refresh()

  End Sub

  Private Sub ResetAllLabels()

    For Each c As Control In SplitContainer1.Panel1.Controls

      Dim lbl As Label = SplitContainer1.Panel2.Controls(mSelectedIndex - mFirstIndex)
      lbl.BackColor = SplitContainer1.Panel2.BackColor
      lbl.BorderStyle = BorderStyle.None

    Next

  End Sub

  ''' <summary>
  ''' Both timers run at 500 ms and stay off until a Move call starts them.
  ''' </summary>
  Private Sub FilmStrip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    FilmStripTimer1.Interval = 500
    FilmStripTimer1.Enabled = False
    FilmStripTimer2.Interval = 500
    FilmStripTimer2.Enabled = False

  End Sub

  Private Sub FilmStrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    'Recalibrate slider so that a large change is 5% of the width.

    SetSelectionBox(mSelectedMeasurementID)
    ' E.g. a width of 600 gives a large change of 30.
    HScrollBar1.LargeChange = Me.Width * 0.05

  End Sub

  Private Sub FilmStripTimer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilmStripTimer1.Tick

    'Ignore this click if we are moving
    If mMoving Then
      Return
    End If

    ' If the selected index is not a picture, the timer stops without raising ImageClicked.
    If Not TypeOf SplitContainer1.Panel1.Controls(mSelectedIndex) Is FilmStripPictureBox Then
      FilmStripTimer1.Enabled = False
      Return
    End If
    Dim selected As FilmStripPictureBox = SplitContainer1.Panel1.Controls(mSelectedIndex)
    mSelectedMeasurementID = selected.MeasurementID
    SetSelectionBox(selected)
    FilmStripTimer1.Enabled = False
    ' Unlike Picture_Click, the control itself is the sender here.
    RaiseEvent ImageClicked(Me, New ImageClickedEventArgs(selected.Image, selected.Tag))

  End Sub

  Private Sub FilmStripTimer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilmStripTimer2.Tick

    ' Ends the moving period started by SelectPicture, letting clicks and FilmStripTimer1 through.
    mMoving = False
    FilmStripTimer2.Enabled = False

  End Sub

  Private Sub FilmStrip_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

    FilmStripTimer1.Dispose()
    FilmStripTimer2.Dispose()

  End Sub

End Class
