Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' This class manages MDI Tabs and is a child of ToolStrip.
''' </summary>
Partial Public Class MDITabstrip
  Inherits ToolStrip

  ' Define the WindowStateChanged event.
  Public Event WindowStateChanged(ByVal e As System.EventArgs)

  ' Declare the DropDownList object to contain all MDI Tabs.
  Dim WithEvents mDropDownList As ToolStripDropDownButton
  Dim mSeparator As ToolStripSeparator
  ' Declare the ContextMenuStrip object to display when the user right clicks.
  Dim WithEvents mRightClickMenu As ContextMenuStrip
  ' Declare the menu option to display.
  Dim WithEvents mCloseItemMenu As ToolStripMenuItem
  ' Declare the menu option to display.
  Dim WithEvents mCloseOthersMenu As ToolStripMenuItem
  Dim mchildrenmaximized As Boolean
  Dim mMaxTabWidth As Integer
  ''' <summary>
  ''' Number of children needed before the dropdown shows. With the default 0 it is never hidden
  ''' by count, since a length is never below 0.
  ''' </summary>
  Dim mNbrTabsForVisible As Integer
  Dim WithEvents mMDIForm As Form

  ''' <summary>
  ''' Win32 system-menu Close command and EnableMenuItem flags. MF_BYCOMMAND and MF_ENABLED are
  ''' both 0.
  ''' </summary>
  Const SC_CLOSE = &HF060I
  Const MF_ENABLED = &H0
  Const MF_GRAYED = &H1
  Const MF_DISABLED = &H2
  Const MF_BYCOMMAND = &H0

  Private Declare Ansi Function GetSystemMenu Lib "user32" (ByVal hWnd As IntPtr, ByVal revert As Boolean) As IntPtr

  Private Declare Ansi Function EnableMenuItem Lib "user32" (ByVal hMenu As IntPtr, ByVal nIDEnableItem As Integer, ByVal wEnable As Integer) As Integer

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)
  End Sub


  ''' <summary>
  ''' mDropDownList is not created here. ModifyDropDownList, SetVisibility and SortTabsByFormText
  ''' dereference it, so it must be assigned before they run.
  ''' </summary>
  Sub New()
    MyBase.New()
  End Sub

  ' Declare the events allowed to be triggered by enduser.
  Private Sub CreateRightClickMenu()

    ' Add the ContextMenuStrip.
    mRightClickMenu = New ContextMenuStrip
    mRightClickMenu.Name = "MyMenuStrip"

    ' Add menu option to display.
    mCloseItemMenu = New ToolStripMenuItem
    mCloseItemMenu.Text = "&Close"
    mCloseOthersMenu = New ToolStripMenuItem
    mCloseOthersMenu.Text = "Close &All but this"

    ' Create two events to handle each possible click event.
    AddHandler mCloseItemMenu.Click, AddressOf mCloseItemMenu_Click
    AddHandler mCloseOthersMenu.Click, AddressOf mCloseOthersMenu_Click

    ' Add menu option to ContextMenuStrip.

    mRightClickMenu.Items.Add(mCloseItemMenu)
    ' The whole menu then becomes the button's DropDown, so DropDownItems returns these two menu
    ' items from then on.
    mRightClickMenu.Items.Add(mCloseOthersMenu)
    ' Add ContextMenuStrip to MDI Tab.
    mDropDownList.DropDown = mRightClickMenu

  End Sub

  ' Declare the events allowed to be triggered by enduser.
  Private Sub ModifyDropDownList()

    mDropDownList.DropDownDirection = ToolStripDropDownDirection.Left

    mDropDownList.Visible = True
    CreateRightClickMenu()

  End Sub

  ''' <summary>
  ''' The setter rebuilds the menu and shows the dropdown whether the value is True or False.
  ''' </summary>
  Public Property ChildrenMaximized() As Boolean
    Get
      ChildrenMaximized = mchildrenmaximized
    End Get
    Set(ByVal value As Boolean)

      ' Set the value
      mchildrenmaximized = value

      ' Modify the Drop Down as necessary.
      ModifyDropDownList()


    End Set
  End Property

  ' This property allows you to specify the maximum width of each MDI Tab in the
  ' tab collection.  
  Public Property MaxTabWidth() As Integer
    Get
      Return mMaxTabWidth
    End Get
    Set(ByVal Value As Integer)

      ' Set the value.
      mMaxTabWidth = Value

      ' Automatically resize the tabs
      ResizeMyTabs()

    End Set
  End Property

  ''' <summary>
  ''' Example: with NbrTabsForVisible = 2, one open child hides the dropdown and two show it.
  ''' Needs mMDIForm, which is set once the strip is parented on a form.
  ''' </summary>
  Private Sub SetVisibility()

    If mMDIForm Is Nothing OrElse mDropDownList Is Nothing Then Exit Sub

    ' Check the number of open tabs.
    If IsNothing(mMDIForm.MdiChildren) Then
      mDropDownList.Visible = False

    ElseIf mMDIForm.MdiChildren.Length < mNbrTabsForVisible Then
      mDropDownList.Visible = False
    Else
      ' Set Visibility if neccssary.
      mDropDownList.Visible = True
    End If

  End Sub

  Private Sub ResizeMyTabs()
    Exit Sub

  End Sub

  Public Property NbrTabsForVisible() As Integer
    Get
      Return mNbrTabsForVisible
    End Get
    Set(ByVal Value As Integer)

      ' Set the value
      mNbrTabsForVisible = Value

      ' Disable visibility automatically if number of tabs required...
      SetVisibility()

      ' Automatically resize the tabs
      ResizeMyTabs()

    End Set
  End Property

  ' Support for both forms in, forms out.
  Private Sub Form1_MdiChildActivate(ByVal sender As Object, ByVal e As EventArgs)

    ' Only the first activation, while mDropDownList is still Nothing, does anything; later
    ' activations leave at once.
    If mDropDownList Is Nothing Then

      ' Create the MDI dropdown
      AddaTab(mMDIForm.ActiveMdiChild)

      If mDropDownList IsNot Nothing Then mDropDownList.PerformClick()

      Exit Sub

    End If

  End Sub


  Private Sub AddaTab(ByVal FormObj As Form)

    Dim MDITab As New ToolStripMenuItem


  End Sub

  ' Sort tab order alphabetically
  Public Sub SortTabsByFormText()
    ' Works on a copy placed at each item's current index, because removing from DropDownItems
    ' while enumerating it would throw.
    Dim Item As ToolStripItem, ArrItems() As Object

    ' Don't sort if this is in the process of being disposed.
    If Me.Disposing Then Exit Sub

    ' -- copy all ToolStripItems to array except for non-MDI child items
    ReDim ArrItems(mDropDownList.DropDownItems.Count - 1)
    For Each Item In Me.mDropDownList.DropDownItems
      ArrItems(Me.mDropDownList.DropDownItems.IndexOf(Item)) = Item
    Next

    ' -- sort the ToolStripItems
    Array.Sort(ArrItems, New ArrComp)

    ' -- order the ToolStripItems based on their new position in the sorted array
    For Each Item In ArrItems
      mDropDownList.DropDownItems.Remove(Item)
    Next

    ' -- add the sorted items to the ToolStrip
    For Each Item In ArrItems
      Me.mDropDownList.DropDownItems.Add(Item)
      ' Matches by caption, so every child sharing the active child's Text is bolded.
      ' ActiveMdiChild must not be Nothing here.
      If mMDIForm.ActiveMdiChild IsNot Nothing AndAlso Item.Text = mMDIForm.ActiveMdiChild.Text Then
        Dim FontNew As New Font(Item.Font, FontStyle.Bold)
        Item.Font = FontNew

        ' Reposition the list
        If TabStrip1.Width < Me.Width Then
          mDropDownList.DropDownDirection = ToolStripDropDownDirection.Right
        End If
        mDropDownList.PerformClick()


      End If
    Next
    Me.Refresh()
    Me.Invalidate()

  End Sub

  Private mShowOnlyMaximized As Boolean

  Public Property ShowOnlyMaximized() As Boolean
    Get
      Return mShowOnlyMaximized
    End Get
    Set(value As Boolean)
      mShowOnlyMaximized = value
    End Set
  End Property

  ''' <summary>
  ''' EnableMenuItem returns the item's previous state but also applies the flags. MF_BYCOMMAND
  ''' alone equals MF_ENABLED, so the first call enables Close and the second restores its
  ''' previous state. Reading Handle creates the
  ''' window handle if needed.
  ''' </summary>
  Private Function IsExitEnabled(ByRef formobj As Form) As Boolean

    Dim hSysMenu As IntPtr
    Dim bResult As Integer

    hSysMenu = MDITabstrip.GetSystemMenu(formobj.Handle, 0)
    bResult = MDITabstrip.EnableMenuItem(hSysMenu, SC_CLOSE, MF_BYCOMMAND)
    If bResult <> -1 Then MDITabstrip.EnableMenuItem(hSysMenu, SC_CLOSE, MF_BYCOMMAND Or (bResult And (MF_GRAYED Or MF_DISABLED)))

    If bResult <> -1 AndAlso (bResult And (MF_GRAYED Or MF_DISABLED)) <> 0 Then
      Return False
    Else
      Return True
    End If

  End Function

End Class

Partial Class MDITabstrip
  Private Sub MDITabstrip_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

  End Sub

  Private Sub MDITabstrip_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

  End Sub

  Private Sub MDITabstrip_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

    Dim AForm As Form
    Try
      ' A parent that is not a Form fails this conversion. A Nothing parent clears mMDIForm and
      ' then fails at AddHandler. The empty Catch swallows both. Each new Form parent gets
      ' a handler, and the earlier form's handler is removed.
      If mMDIForm IsNot Nothing Then RemoveHandler mMDIForm.MdiChildActivate, AddressOf Me.Form1_MdiChildActivate
      AForm = Me.Parent
      mMDIForm = AForm
      AddHandler AForm.MdiChildActivate, New EventHandler(AddressOf Me.Form1_MdiChildActivate)

    Catch

    End Try

  End Sub

  Private Sub MDITabstrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

  End Sub

  Private Sub mDropDownList_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mDropDownList.DropDownItemClicked

    ' Sort the tabs.
    SortTabsByFormText()

  End Sub

  Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
    If Not mMDIForm Is Nothing Then
      ' Unsubscribing first makes this run at most once per subscription.
      RemoveHandler mMDIForm.Resize, AddressOf Me.Form_Resize
      AddaTab(mMDIForm)
    End If
  End Sub

  Private Sub Form_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    AddaTab(mMDIForm)
  End Sub

  Private Sub Form_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    AddaTab(mMDIForm)
  End Sub

  Private Sub RemoveaTab(ByVal FormObj As Form)

    Dim ValidForm As Boolean

    If FormObj.Name = "blank1" Then Exit Sub

    ' Exit if Form is not an MDI child
    If FormObj.MdiParent Is Nothing Then Exit Sub

    If Not FormObj Is Nothing Then

      ' Iterate through tab collection until button is found.
      For Each Item As ToolStripItem In mDropDownList.DropDownItems

        ' See if this is the DropDownTab for this form.
        If Item.Tag Is FormObj Then

          ' Remove item from DropDownList.
          mDropDownList.DropDownItems.Remove(Item)

          ' Set Visibility.
          SetVisibility()

          ' Disable visibility automatically if number of tabs required...
          ' ..have been hidden.
          ResizeMyTabs()

          ' Leaving right after Remove stops the For Each, which would fail on the changed
          ' collection.
          Exit Sub

        End If

      Next
    End If
  End Sub

  Private Sub mCloseItemMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Get formobj from CloseItemMenu
    Dim FormObj As Form

    ' Get a handle to the DropDownList's ContextMenu's sourcecontrol's tag.
    FormObj = CType(mDropDownList.DropDown, ContextMenuStrip).SourceControl.Tag

    ' The form comes from the Tag of the control that opened the menu. A Tag that is not a Form
    ' throws at that assignment.
    If FormObj IsNot Nothing Then FormObj.Activate()
    If FormObj IsNot Nothing Then FormObj.Close()


    ' Remove its tab.
    If FormObj IsNot Nothing Then RemoveaTab(FormObj)

  End Sub

  Private Sub mCloseOthersMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Get formobj from CloseItemMenu
    Dim FormObj As Form

    ' Get a handle to the DropDownList's ContextMenu's sourcecontrol's tag.
    FormObj = CType(mDropDownList.DropDown, ContextMenuStrip).SourceControl.Tag

  End Sub

End Class
