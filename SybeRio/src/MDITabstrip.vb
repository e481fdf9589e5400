''' <summary>
''' Shows one tab button per visible MDI child of the parent form, plus a right-aligned drop-down
''' menu listing the same children. Once the strip's parent is known, each MdiChildActivate adds
''' tabs for new visible children and marks the active one. Each child's Resize, ParentChanged and
''' VisibleChanged events feed SetVisibility or RemoveaTab. Every add or remove goes through
''' ResizeMyTabs, which shares the free width among the tabs and then calls SetVisibility to show or
''' hide the strip and raise WindowStateChanged. Each tab's Tag holds its form, and the clicks, the
''' context menu and sorting all rely on that.
''' </summary>
Public Class MDITabstrip

    Public Delegate Sub WindowStateChangedEventHandler(ByVal sender As Object, ByVal e As WindowStateChangeEventArgs)
    ''' <summary>
    ''' Raised from SetVisibility only when the presence of a visible maximized child changes from
    ''' its last recorded value.
    ''' </summary>
    Public Event WindowStateChanged As WindowStateChangedEventHandler

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim nChildTabBottom As Integer
        Dim tabOutlineColor As Color
        ' Sentinels: nFirstTab stays at MaxValue when there are no tabs, which the check below
        ' uses to skip the fill.
        Dim nFirstTab As Integer = Integer.MaxValue
        Dim nLastTab As Integer = 0
        ' Finds the leftmost tab edge and the rightmost tab's right edge, taking the bottom and
        ' outline colour from that rightmost tab.
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                If item.Bounds.Right > nLastTab Then
                    nLastTab = item.Bounds.Right
                    nChildTabBottom = item.Bounds.Top + item.Bounds.Height - 1
                    tabOutlineColor = CType(item, TabButton).TabOutlineColor
                End If
                If item.Bounds.Left < nFirstTab Then
                    nFirstTab = item.Bounds.Left
                End If

            End If
        Next
        ' Fills the band under the tabs, from the first tab's left edge to the drop-down button's
        ' right edge and down to the strip's bottom.
        If nFirstTab <> Integer.MaxValue Then
            Dim Bounds As Rectangle
            Dim Points(4) As Point
            Points(0) = New Point(nFirstTab, nChildTabBottom + 1)
            Points(1) = New Point(mDropDownList.Bounds.Right, nChildTabBottom + 1)
            Points(2) = New Point(mDropDownList.Bounds.Right, Height)
            Points(3) = New Point(nFirstTab, Height)
            Points(4) = New Point(nFirstTab, nChildTabBottom)
            ' Brush rectangle spanning the same band, so the vertical gradient runs from just
            ' under the tabs to the bottom edge.
            Bounds = New Rectangle(nFirstTab + 1, nChildTabBottom + 1, mDropDownList.Bounds().Right - nFirstTab, Height - nChildTabBottom)
            Using cpath As New Drawing2D.GraphicsPath
                cpath.AddLines(Points)
                Dim myBlend As New Drawing2D.Blend
                Dim myBrush As Brush = New Drawing2D.LinearGradientBrush(Bounds, Color.White, SystemColors.MenuHighlight, Drawing2D.LinearGradientMode.Vertical)
                ' Every factor is 0.6, so the band is one flat colour 60% of the way from white to
                ' the menu highlight colour.
                myBlend.Factors = New Single() {0.6F, 0.6F, 0.6F, 0.6F, 0.6F}
                myBlend.Positions = New Single() {0.0F, 0.2F, 0.5F, 0.8F, 1.0F}
                CType(myBrush, Drawing2D.LinearGradientBrush).Blend = myBlend
                e.Graphics.FillPath(myBrush, cpath)
                myBrush.Dispose()
            End Using
        End If
        ' When there are no tabs, nLastTab and nChildTabBottom stay 0, so this draws at the top
        ' edge from x 0 in the default colour.
        Using outlinePen As New Pen(tabOutlineColor)
            e.Graphics.DrawLine(outlinePen, nLastTab, nChildTabBottom, mDropDownList.Bounds.Right, nChildTabBottom)
        End Using
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must run before any tab is added, so the drop-down button and separator sit ahead of
        ' every tab in Items; SortTabsByFormText relies on that.
        ModifyDropDownList()
        CreateRightClickMenu()
    End Sub
    ''' <summary>
    ''' Right-aligned button whose drop-down holds one menu item per tab, each tagged with the same
    ''' form as its tab.
    ''' </summary>
    Private WithEvents mDropDownList As New ToolStripDropDownButton
    Private mSeparator As New ToolStripSeparator
    ''' <summary>
    ''' Context menu for a right-clicked tab; its Tag holds that tab's index in Items.
    ''' </summary>
    Private WithEvents mRightClickMenu As ContextMenuStrip
    Private WithEvents mCloseItemMenu As ToolStripMenuItem
    Private WithEvents mCloseOthersMenu As ToolStripMenuItem
    Private Sub CreateRightClickMenu()
        mRightClickMenu = New ContextMenuStrip
        mCloseItemMenu = New ToolStripMenuItem
        mCloseItemMenu.Text = "Close"
        mCloseOthersMenu = New ToolStripMenuItem
        mCloseOthersMenu.Text = "Close All But This"
        mRightClickMenu.Items.AddRange(New ToolStripItem() {mCloseItemMenu, mCloseOthersMenu})
        mRightClickMenu.ShowImageMargin = False
    End Sub
    ''' <summary>
    ''' Adds the right-aligned drop-down and separator. ResizeMyTabs subtracts their widths from the
    ''' space left for tabs.
    ''' </summary>
    Private Sub ModifyDropDownList()
        mDropDownList.Alignment = ToolStripItemAlignment.Right
        mSeparator.Alignment = ToolStripItemAlignment.Right
        Items.Add(mDropDownList)
        Items.Add(mSeparator)

    End Sub
    ''' <summary>
    ''' Last maximized state reported through WindowStateChanged. SetVisibility compares against it
    ''' so the event fires only on change.
    ''' </summary>
    Private mchildrenmaximized As Boolean = False
    Property ChildrenMaximized() As Boolean
        Get
            Return mchildrenmaximized
        End Get
        Set(ByVal Value As Boolean)
            mchildrenmaximized = Value
        End Set
    End Property
    ''' <summary>
    ''' Upper bound in pixels for a single tab's width; ResizeMyTabs caps the even share at this
    ''' value.
    ''' </summary>
    Private mMaxTabWidth As Integer = 250
    Property MaxTabWidth() As Integer
        Get
            Return mMaxTabWidth
        End Get
        Set(ByVal Value As Integer)
            mMaxTabWidth = Value
        End Set
    End Property
    Private Sub SetVisibility()
        ' - checks to see if there is more than one form
        ' - auto enables and disables visibility of MDITabstrip
        ' - Raises the WindowStateChanged event
        Dim nTabCount As Integer = 0
        Dim bIsAMaximizedWindow As Boolean = False
        ' Counts tabs and checks whether any tagged form is both visible and maximized.
        For Each tItem As ToolStripItem In Items
            If TypeOf tItem Is TabButton Then
                nTabCount += 1
                Dim frmTag As Form = CType(tItem.Tag, Form)
                If frmTag.Visible And frmTag.WindowState = FormWindowState.Maximized Then
                    bIsAMaximizedWindow = True
                End If
            End If
        Next
        ' Raises the event only when the maximized state differs from the stored one, and updates
        ' the stored value first.
        If (Items.Count > 0 AndAlso mchildrenmaximized <> bIsAMaximizedWindow) Then
            mchildrenmaximized = bIsAMaximizedWindow
            RaiseEvent WindowStateChanged(Me, New WindowStateChangeEventArgs(bIsAMaximizedWindow))
        End If
        ' With ShowOnlyMaximized on, the strip shows only when a child is maximized and there are
        ' enough tabs. For example, with NbrTabsForVisible 2 and one tab, it stays hidden.
        If mShowOnlyMaximized = True Then
            If bIsAMaximizedWindow Then
                If nTabCount >= mNbrTabsForVisible Then
                    Visible = True
                Else
                    Visible = False
                End If
            Else
                Visible = False
            End If
        Else
            If nTabCount >= mNbrTabsForVisible Then
                Visible = True
            Else
                Visible = False
            End If
        End If
    End Sub
    Private Sub ResizeMyTabs()
        ' Free width is the strip width less 2 and less every non-tab item. For example, Width 600
        ' with items of 20 and 6 gives 572; three tabs get Int(572/3) = 190 each, and two tabs get
        ' 286, capped to 250.
        Dim nMaxBarWidth As Integer = Width - 2
        Dim nTabCount As Integer = 0
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                nTabCount += 1
            Else
                nMaxBarWidth -= item.Width
            End If
        Next
        If nTabCount > 0 Then
            Dim nTabWidth As Integer = Int(nMaxBarWidth / nTabCount)
            If nTabWidth > mMaxTabWidth Then
                nTabWidth = mMaxTabWidth
            End If
            Dim bAllowVisible As Boolean = True
            ' A zero or negative share hides every tab rather than giving it a negative width.
            If nTabWidth <= 0 Then
                nTabWidth = 0
                bAllowVisible = False ' - to get around a bug with the "<<" Button not showing up
            End If
            For Each item As ToolStripItem In Items
                If TypeOf item Is TabButton Then
                    ' - Needed to temporarily set the overflow property to false to get the new size to appear
                    ' - The ">>" Button messes with the width adjust
                    item.Overflow = ToolStripItemOverflow.Never
                    item.Width = nTabWidth
                    item.Visible = bAllowVisible
                    item.Overflow = ToolStripItemOverflow.AsNeeded
                End If
            Next
        End If
        ' Runs after every resize, so strip visibility also tracks tab count changes made through
        ' AddaTab and RemoveaTab.
        SetVisibility()
    End Sub
    ''' <summary>
    ''' Minimum number of tabs before the strip is shown; it defaults to 2, so a single child shows
    ''' no strip.
    ''' </summary>
    Private mNbrTabsForVisible As Integer = 2
    Property NbrTabsForVisible() As Integer
        Get
            Return mNbrTabsForVisible
        End Get
        Set(ByVal Value As Integer)
            mNbrTabsForVisible = Value
        End Set
    End Property
    ''' <summary>
    ''' The parent form, assigned in MDITabstrip_ParentChanged; its MdiChildActivate drives tab
    ''' creation.
    ''' </summary>
    Private WithEvents mMDIForm As Form
    ''' <summary>
    ''' Layout is suspended while tabs are updated and added, then resumed once after SetVisibility.
    ''' </summary>
    Private Sub mMDIForm_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mMDIForm.MdiChildActivate
        SuspendLayout()
        ' For each MDI child, finds its tab by reference on Tag and sets ActiveTab to whether it
        ' is the active child.
        For Each ChildFormObj As Form In mMDIForm.MdiChildren
            Dim bIsInList As Boolean = False
            For Each item As ToolStripItem In Items
                If TypeOf item Is TabButton Then
                    Dim mTabButton As TabButton = CType(item, TabButton)
                    If mTabButton.Tag Is ChildFormObj Then
                        bIsInList = True
                        ' Skips the active-state update for a child whose Disposing flag is set.
                        If ChildFormObj.Disposing = False Then
                            If ChildFormObj Is mMDIForm.ActiveMdiChild Then
                                mTabButton.ActiveTab = True
                            Else
                                mTabButton.ActiveTab = False
                            End If
                        End If
                    End If
                End If

            Next
            ' Only visible children get a new tab; hidden ones are added later by a later
            ' activation once they are visible.
            If bIsInList = False And ChildFormObj.Visible Then
                ' - Add this entry to the item list
                AddaTab(ChildFormObj)
            End If
        Next
        SetVisibility()
        ResumeLayout()
    End Sub
    ''' <summary>
    ''' Builds a tab and a matching drop-down entry for the form and subscribes to its events.
    ''' RemoveaTab undoes each of these steps.
    ''' </summary>
    Private Sub AddaTab(ByVal FormObj As Form)
        Dim NewTab As New TabButton
        NewTab.Tag = FormObj
        AddHandler FormObj.Resize, AddressOf Form_Resize
        AddHandler FormObj.ParentChanged, AddressOf Form_ParentChanged
        AddHandler FormObj.VisibleChanged, AddressOf Form_VisibleChanged
        ' AutoSize is off so the width set by ResizeMyTabs holds; the width of 1 is a placeholder
        ' until that call.
        NewTab.AutoSize = False
        NewTab.Width = 1
        NewTab.Text = FormObj.Text
        NewTab.ToolTipText = FormObj.Text

        If FormObj Is mMDIForm.ActiveMdiChild Then
            NewTab.ActiveTab = True
        End If
        ' The close button shows only if the form has a control box and its system Close command
        ' is enabled.
        If Not (FormObj.ControlBox AndAlso IsExitEnabled(FormObj)) Then
            NewTab.CloseButtonVisible = False
        Else
            NewTab.CloseButtonVisible = True
        End If
        Items.Add(NewTab)
        Dim NewMenuItem As New ToolStripMenuItem
        NewMenuItem.Tag = FormObj
        NewMenuItem.Text = FormObj.Text
        mDropDownList.DropDownItems.Add(NewMenuItem)
        ResizeMyTabs()
    End Sub
    ''' <summary>
    ''' Reorders tabs alphabetically by form caption, removing and re-adding each form in sorted
    ''' order so it lands at the end of Items.
    ''' </summary>
    Public Sub SortTabsByFormText()
        If Items.Count <= 1 Then
            Exit Sub
        End If
        Dim newFormList As New List(Of System.Windows.Forms.Form)
        Dim newItemList As New List(Of ListItem)
        Dim textList As New List(Of String)
        Dim text As String = ""
        ' Starts at index 2, past the drop-down button and separator, and treats every item from
        ' there on as a TabButton.
        For i As Integer = 2 To Items.Count - 1
            text = CType(CType(Items.Item(i), TabButton).Tag, Form).Text
            newItemList.Add(New ListItem(i, text))
            textList.Add(text)
        Next
        ' Sorts only the captions; each caption is then matched back to the first unused ListItem
        ' with that text, so duplicate captions each map to a different tab.
        textList.Sort()
        Dim frm As Form
        For Each t As String In textList
            For Each li As ListItem In newItemList
                If li Is Nothing Then
                Else
                    If li.Description = t Then
                        frm = CType(CType(Items.Item(li.ID), TabButton).Tag, Form)
                        newFormList.Add(frm)
                        ' Removing the match stops the same tab from being picked again for a
                        ' repeated caption; Exit For leaves the loop right after the list changes.
                        newItemList.Remove(li)
                        Exit For
                    End If
                End If
            Next


        Next
        ' Each RemoveaTab and AddaTab pair resizes the tabs, so the form ends up last; after the
        ' loop, Items follows the sorted order.
        For i As Integer = 0 To newFormList.Count - 1
            RemoveaTab(newFormList.Item(i))
            AddaTab(newFormList.Item(i))
        Next
    End Sub
    ''' <summary>
    ''' Default true, so the strip only appears while a child is maximized.
    ''' </summary>
    Private mShowOnlyMaximized As Boolean = True
    Property ShowOnlyMaximized() As Boolean
        Get
            Return mShowOnlyMaximized
        End Get
        Set(ByVal Value As Boolean)
            mShowOnlyMaximized = Value
        End Set
    End Property
    ''' <summary>
    ''' Win32 system-menu constants used with EnableMenuItem on the Close command.
    ''' </summary>
    Private Const SC_CLOSE As Integer = &HF060
    Private Const MF_ENABLED As Integer = &H0
    Private Const MF_GRAYED As Integer = &H1
    Private Const MF_DISABLED As Integer = &H2
    Private Const MF_BYCOMMAND As Integer = &H0
    ''' <summary>
    ''' Reads whether the form's system Close command is enabled, using EnableMenuItem's return
    ''' value, which is the item's previous state.
    ''' </summary>
    Private Function IsExitEnabled(ByRef formobj As Form) As Boolean
        ' - VB does not allow you to directly disable an X, so we must use the API
        Dim rslt As Integer
        Dim mreturn As Boolean = True
        If formobj.ControlBox = False Then
            Return False
        Else
            ' Enables Close only to learn its previous state; a result other than MF_ENABLED means
            ' it was grayed or disabled, or missing when -1.
            rslt = EnableMenuItem(GetSystemMenu(formobj.Handle, False), SC_CLOSE, MF_ENABLED)
            If (rslt <> MF_ENABLED) Then mreturn = False
            ' Writes the previous flags back so the probe leaves the menu unchanged; -1 means the
            ' item does not exist, so nothing is restored.
            If (rslt <> -1) Then EnableMenuItem(GetSystemMenu(formobj.Handle, False), SC_CLOSE, MF_BYCOMMAND Or rslt)
            Return mreturn
        End If
    End Function
    Private Sub MDITabstrip_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' Counts every item, not just tabs, so the index saved in the menu's Tag is a position in
        ' Items; the menu handlers count the same way.
        Dim i As Integer = 0
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                Dim mTabB As TabButton = CType(item, TabButton)
                If mTabB.OverTab Then
                    Dim formToClose As Form = CType(mTabB.Tag, Form)

                    ' A click on the close glyph removes the tab before closing the form, so the
                    ' handlers see no tab left for it.
                    If mTabB.InCloseButton Then
                        ' - Remove the Tab Button and the form
                        RemoveaTab(formToClose)
                        formToClose.Close()
                        Exit For
                    Else
                        If e.Button = Windows.Forms.MouseButtons.Right Then
                            ' Close is disabled in the menu when the form's system Close command
                            ' is disabled.
                            mCloseItemMenu.Enabled = IsExitEnabled(formToClose)
                            mRightClickMenu.Tag = i
                            mRightClickMenu.Show(Me, e.Location)
                        Else
                            formToClose.Activate()
                        End If
                    End If
                End If
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Double-clicking a tab body restores the form from maximized or minimized; double-clicking
    ''' the close glyph closes it as a single click does.
    ''' </summary>
    Private Sub MDITabstrip_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                Dim mTabB As TabButton = CType(item, TabButton)
                If mTabB.OverTab Then
                    Dim formToClose As Form = CType(mTabB.Tag, Form)

                    If mTabB.InCloseButton Then
                        ' - Remove the Tab Button and the form
                        RemoveaTab(formToClose)
                        formToClose.Close()
                        Exit For
                    Else
                        formToClose.WindowState = FormWindowState.Normal
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The strip's parent is cast to Form and becomes the MDI parent whose child activations are
    ''' followed.
    ''' </summary>
    Private Sub MDITabstrip_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Me.Parent IsNot Nothing Then

            mMDIForm = CType(Parent, Form)
        End If
    End Sub

    Private Sub MDITabstrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeMyTabs()
    End Sub

    ''' <summary>
    ''' Each drop-down entry's Tag is its form, so choosing an entry activates that form.
    ''' </summary>
    Private Sub mDropDownList_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mDropDownList.DropDownItemClicked
        Dim mMenuItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)
        Dim mForm As Form = CType(mMenuItem.Tag, Form)
        mForm.Activate()
    End Sub
    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        SetVisibility()
    End Sub
    ''' <summary>
    ''' A child moved out of the MDI parent loses its tab.
    ''' </summary>
    Private Sub Form_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mform As Form = CType(sender, Form)
        If mform.MdiParent Is Nothing Then
            RemoveaTab(mform)
        End If
    End Sub
    ''' <summary>
    ''' Hiding a child removes its tab; MdiChildActivate adds a tab again if it becomes visible.
    ''' </summary>
    Private Sub Form_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mform As Form = CType(sender, Form)
        If mform.Visible = False Then
            RemoveaTab(mform)
        End If
    End Sub
    ''' <summary>
    ''' Finds the tab tagged with the form and removes it, its three event handlers and the matching
    ''' drop-down entry, then resizes. It exits at once because Items has changed during
    ''' enumeration.
    ''' </summary>
    Private Sub RemoveaTab(ByVal FormObj As Form)
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                Dim mButton As TabButton = CType(item, TabButton)
                If mButton.Tag Is FormObj Then
                    Items.Remove(mButton)
                    RemoveHandler FormObj.Resize, AddressOf Form_Resize
                    RemoveHandler FormObj.ParentChanged, AddressOf Form_ParentChanged
                    RemoveHandler FormObj.VisibleChanged, AddressOf Form_VisibleChanged
                    mButton.Tag = Nothing
                    mButton = Nothing
                    ' The drop-down holds only ToolStripMenuItem entries, each tagged with its
                    ' form, so the first match is this form's entry.
                    For Each subitem As ToolStripMenuItem In mDropDownList.DropDownItems
                        If subitem.Tag Is FormObj Then
                            subitem.Tag = Nothing
                            mDropDownList.DropDownItems.Remove(subitem)
                            Exit For
                        End If
                    Next
                    ResizeMyTabs()
                    Exit Sub
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the tab whose Items position was saved in the context menu's Tag, counting items the
    ''' same way as the mouse click handler.
    ''' </summary>
    Private Sub mCloseItemMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mCloseItemMenu.Click
        Dim i As Integer = 0
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                Dim mTabButton As TabButton = CType(item, TabButton)
                If i = CType(mRightClickMenu.Tag, Integer) Then
                    Dim formToClose As Form = CType(mTabButton.Tag, Form)
                    RemoveaTab(formToClose)
                    formToClose.Close()
                    Exit For
                End If
            End If
            i += 1
        Next
    End Sub
    ''' <summary>
    ''' Activates the right-clicked form and closes every other form whose Close command is enabled.
    ''' </summary>
    Private Sub mCloseOthersMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mCloseOthersMenu.Click
        Dim i As Integer = 0

        Dim objectlist() As TabButton
        ' Sized to the full item count, which is always at least the number of tabs collected.
        ReDim objectlist(Items.Count - 1)
        Dim j As Integer = 0
        For Each item As ToolStripItem In Items
            If TypeOf item Is TabButton Then
                Dim mTabButton As TabButton = CType(item, TabButton)
                Dim formtoclose As Form = CType(mTabButton.Tag, Form)
                If i = CType(mRightClickMenu.Tag, Integer) Then
                    formtoclose.Activate()
                Else
                    If IsExitEnabled(formtoclose) Then
                        ' - this wait is done because Closing an MDI window sets focus to another form, and 
                        ' - these events seems to come out of order
                        ' - this looks broken up, but all other methods seem to remain working

                        objectlist(j) = mTabButton
                        j += 1

                    End If
                End If
            End If
            i += 1
        Next
        ' Closes in a second pass because RemoveaTab changes Items, which cannot change while the
        ' loop above enumerates it.
        For i = 0 To j - 1
            Dim mTabButton As TabButton = objectlist(i)
            Dim formtoclose As Form = CType(mTabButton.Tag, Form)
            RemoveaTab(formtoclose)
            formtoclose.Close()
        Next

    End Sub
End Class
