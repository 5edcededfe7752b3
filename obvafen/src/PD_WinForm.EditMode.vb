' Edit-mode mouse and context-menu handlers for a form being designed, with a selection kept in
' m_numSelWidgets/m_selWidgets and a property page target in m_ppgWidget that may be shown by
' m_widgetMgr. A right click builds a menu whose items lead to the property page, the widget
' browser, z-order changes, tab page reordering or closing the form. A left press is hit-tested by
' rectSelected against the selected widgets to choose a resize, a drag or a selection change,
' leaving m_scaleOp, m_translating, m_dragPoint and the m_selPoint fields for the later mouse
' handlers. Before m_ppgWidget is switched or the manager is retargeted, widgetMgrSaveControlUI is
' called, and a False result stops the handler with the old target kept.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports PD_NetLayer

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form

#Region ""

    ''' <summary>
    ''' Opens the property page for the single widget that mouseButtonDownEditMode stored in
    ''' m_ppgWidget when it built the menu. In multi-select that menu item gets no handler, so this
    ''' only runs with a target.
    ''' </summary>
    Private Sub widgetPropertyMenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        If m_numSelWidgets = 0 Then Exit Sub
        If IsNothing(m_ppgWidget) Then Exit Sub
        ' The match is on the exact runtime type name, so a type with any other name, even a
        ' derived one, gets the normal property page.
        If StrComp(m_ppgWidget.GetType.Name.ToString, "AxWebBrowser") = 0 Then
            MessageBox.Show("Use the WebBrowser Interface component (Windows tab of Component Tray) to control the WebBrowser UI component")
            Exit Sub
        End If
        widgetClick(m_ppgWidget, e)
    End Sub

    ''' <summary>
    ''' Shows a modal, single-select, name-sorted list of the form's widgets, then selects the
    ''' chosen one by replaying mouse events through mouseButtonDown/mouseButtonUp. The real
    ''' selection logic therefore lives in the mouse handlers and not here.
    ''' </summary>
    Private Sub browseWidgets(ByVal sender As Object, ByVal e As EventArgs)
        Dim widgetListBox As PD_WidgetListBox
        Dim widget As Control
        Dim dialogResult As System.Windows.Forms.DialogResult

        widgetListBox = New PD_WidgetListBox
        If IsNothing(widgetListBox) Then Exit Sub
        widgetListBox.StartPosition = FormStartPosition.CenterScreen
        widgetListBox.setMultiSelect(False)
        widgetListBox.setSorting(SortOrder.Ascending)
        widgetListBox.setThreeColumn("Name", "Type", "Text")
        ' Two slots are allocated, and only slot 0 is set, to -1, before the array goes to
        ' getWidgetList.
        Dim arr() As Integer
        ReDim arr(1)
        arr(0) = -1
        getWidgetList(arr, widgetListBox, False, Nothing)
        dialogResult = widgetListBox.ShowDialog
        If dialogResult <> DialogResult.OK Then widgetListBox.Dispose()
        If dialogResult = DialogResult.OK Then
            Dim s As String
            s = widgetListBox.getListViewSelection(vbCrLf)
            widgetListBox.Dispose()
            widget = nameToWidget(s, Me, Me)
            If IsNothing(widget) Then Exit Sub
            If StrComp(widget.GetType.Name.ToString, "AxWebBrowser") = 0 Then
                MessageBox.Show("Use the WebBrowser Interface component (Windows tab of Component Tray) to control the WebBrowser UI component")
                ' A single click (Clicks = 1) only selects the browser control, which skips the
                ' double-click path that would open its property page.
                Dim me1 As New MouseEventArgs(MouseButtons.Left, 1, widget.Location.X, widget.Location.Y, 0)
                mouseButtonDown(widget, me1)
                mouseButtonUp(widget, me1)
                Exit Sub
            End If
            ' Clicks = 2 sends mouseButtonDownEditMode down its double-click path. That path makes
            ' the widget the sole selection, activates an open manager, or calls widgetClick when
            ' there is no manager.
            Dim me2 As New MouseEventArgs(MouseButtons.Left, 2, widget.Location.X, widget.Location.Y, 0)
            mouseButtonDown(widget, me2)
            mouseButtonUp(widget, me2)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Makes the form itself the property page target. With a manager open, pending edits are saved
    ''' (the method stops if saving fails) and the manager is closed before widgetClick. The
    ''' selection is also cleared, so no widget stays highlighted while the form is being edited.
    ''' </summary>
    Private Sub formPropertyPage(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsNothing(m_widgetMgr) Then
            If Not widgetMgrSaveControlUI(m_widgetMgr) Then Exit Sub
            m_widgetMgr.Close()
            m_ppgWidget = Me
            widgetClick(m_ppgWidget, e)
            Dim widgetMgr As PD_FormMgr
            ' m_widgetMgr is read again after widgetClick, so this uses whatever manager
            ' widgetClick left there. CType throws if that object is not a PD_FormMgr, and
            ' IsNothing only covers the case of no manager.
            widgetMgr = CType(m_widgetMgr, PD_FormMgr)
            If IsNothing(widgetMgr) Then Exit Sub
            widgetMgr.setMenuItemClickHandler(New EventHandler(AddressOf menuItemClick))
            clearWidgetSelList(m_numSelWidgets, m_selWidgets)
        Else
            m_ppgWidget = Me
            widgetClick(m_ppgWidget, e)
            Dim widgetMgr As PD_FormMgr
            widgetMgr = CType(m_widgetMgr, PD_FormMgr)
            If IsNothing(widgetMgr) Then Exit Sub
            widgetMgr.setMenuItemClickHandler(New EventHandler(AddressOf menuItemClick))
        End If
    End Sub

    ''' <summary>
    ''' Edits the form's "MenuItems" dynamic property in a modal PD_MenuItemMgr. It compares the
    ''' value read before and after the dialog, and only a real change is recorded through
    ''' addEditPropCommand.
    ''' </summary>
    Private Sub menuItemsPropertyPage(ByVal sender As Object, ByVal e As EventArgs)
        ' Each array has two slots, but only index 0 is used, which matches the count of 1 passed
        ' to addEditPropCommand.
        Dim dynamicPropertyName(1), dynamicPropertyValue(1), newPropertyValue(1) As String
        Dim menuItemMgr As PD_MenuItemMgr
        Dim dialogResult As DialogResult
        menuItemMgr = New PD_MenuItemMgr
        If IsNothing(menuItemMgr) Then Exit Sub
        menuItemMgr.Owner = MyBase.Owner
        menuItemMgr.setPpgCloseEventHandler(m_ppgCloseEventHandler)
        widgetMgrSetControl(menuItemMgr, Me, True)
        dynamicPropertyName(0) = "MenuItems"
        menuItemMgr.getDynamicPropertyValue(dynamicPropertyName(0), Nothing, dynamicPropertyValue(0))
        ' formResized is detached only while the dialog is modal, and it is re-attached right
        ' after ShowDialog whatever the result.
        RemoveHandler MyBase.SizeChanged, AddressOf formResized
        dialogResult = menuItemMgr.ShowDialog
        AddHandler MyBase.SizeChanged, AddressOf formResized
        If dialogResult = DialogResult.OK Then
            'NOTE: The bit below shouldn't be necessary, since the controls are supposed to be updating their own property values (by calling widgetMgrWriteBackPropertyUpdate())
            '  However, this intermittantly fails on some controls - I suspect it is due to insufficient update permissions to the .asmx file.
            '  The result is that if any of the problem controls have received their menuitems yet (i.e. if this property page was triggered immediately after loading the UI component),
            '  the association will not be made - even though the control property will appear to be correct.
            '  This silent, redundant update prevents such errors from confusing new users.
            menuItemMgr.getDynamicPropertyValue(dynamicPropertyName(0), Nothing, newPropertyValue(0))
            ' StrComp returns 0 for equal strings, so an unchanged menu value adds no edit
            ' command.
            If StrComp(newPropertyValue(0), dynamicPropertyValue(0)) <> 0 Then
                addEditPropCommand(Me.Name, Me.Name, dynamicPropertyName, dynamicPropertyValue, newPropertyValue, 1)
            End If
            ' The grid background is restored only after an OK result.
            Me.BackgroundImage = m_gridImage
        End If
        menuItemMgr.Dispose()
    End Sub

#End Region
#Region ""
    ''' <summary>
    ''' Moves the tab control's currently shown page one slot left by swapping it with its left
    ''' neighbour and re-adding every page in the new order. It requires exactly one selected widget
    ''' whose type name is TabPage. Example: pages [p0,p1,p2,p3] with SelectedIndex 2 become
    ''' [p0,p2,p1,p3], and SelectedIndex is set to 1 so p2 stays shown.
    ''' </summary>
    Private Sub tabPageMoveLeft(ByVal sender As Object, ByVal e As EventArgs)
        If m_numSelWidgets <> 1 Then Exit Sub
        If IsNothing(m_selWidgets(0)) Then Exit Sub
        If StrComp(m_selWidgets(0).GetType.Name.ToString, "TabPage") <> 0 Then Exit Sub

        Dim tabpage As TabPage
        tabpage = CType(m_selWidgets(0), TabPage)
        Dim tabCtrl As TabControl
        tabCtrl = CType(tabpage.Parent, TabControl)
        If IsNothing(tabCtrl) Then Exit Sub
        Dim i As Integer
        Dim selectedIndex As Integer
        Dim n As Integer
        selectedIndex = tabCtrl.SelectedIndex
        n = tabCtrl.TabPages.Count
        ' Index 0 has no left neighbour, and a negative index means no page is shown, so both exit
        ' with nothing changed.
        If selectedIndex <= 0 Or selectedIndex >= n Then Exit Sub
        ' tabpages(n) allocates n+1 slots, and only 0..n-1 are filled and re-added.
        Dim tabpages(n) As TabPage
        For i = 0 To n - 1
            If i = selectedIndex - 1 Then
                tabpages(i) = tabCtrl.TabPages(selectedIndex)
            ElseIf i = selectedIndex Then
                tabpages(i) = tabCtrl.TabPages(selectedIndex - 1)
            Else
                tabpages(i) = tabCtrl.TabPages(i)
            End If
        Next i
        ' The same TabPage objects are removed and added back, because their order in Controls is
        ' what sets the tab order.
        tabCtrl.Controls.Clear()
        For i = 0 To n - 1
            tabCtrl.Controls.Add(tabpages(i))
        Next i
        tabCtrl.SelectedIndex = selectedIndex - 1
        tabCtrl.Refresh()
    End Sub

    ''' <summary>
    ''' Moves the shown page right by showing its right neighbour and moving that neighbour left.
    ''' Example: [p0,p1,p2] with SelectedIndex 0 gives SelectedIndex 1, then tabPageMoveLeft makes
    ''' [p1,p0,p2], and setting SelectedIndex to 1 shows p0 again.
    ''' </summary>
    Private Sub tabPageMoveRight(ByVal sender As Object, ByVal e As EventArgs)
        If m_numSelWidgets <> 1 Then Exit Sub
        If IsNothing(m_selWidgets(0)) Then Exit Sub
        If StrComp(m_selWidgets(0).GetType.Name.ToString, "TabPage") <> 0 Then Exit Sub

        Dim tabpage As TabPage
        tabpage = CType(m_selWidgets(0), TabPage)
        Dim tabCtrl As TabControl
        tabCtrl = CType(tabpage.Parent, TabControl)
        If IsNothing(tabCtrl) Then Exit Sub
        Dim selectedIndex As Integer
        Dim n As Integer
        selectedIndex = tabCtrl.SelectedIndex
        n = tabCtrl.TabPages.Count
        ' The last page (index n-1) has no right neighbour, so it exits here before SelectedIndex
        ' is changed.
        If selectedIndex < 0 Or selectedIndex >= n - 1 Then Exit Sub
        tabCtrl.SelectedIndex = selectedIndex + 1
        ' tabPageMoveLeft re-checks m_selWidgets. The selection still holds the same single
        ' TabPage, so its guards pass.
        tabPageMoveLeft(sender, e)
        tabCtrl.SelectedIndex = selectedIndex + 1
    End Sub
#End Region
#Region ""

    Private Sub closeWindowsForm(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub
#End Region
#Region ""
    ''' <summary>
    ''' Brings every selected widget to the front in selection order, so the last selected one ends
    ''' frontmost. The selection is then rebuilt from the saved names, and with one widget the
    ''' manager is pointed back at it. Pending property edits are saved first only when exactly one
    ''' widget is selected and a manager exists.
    ''' </summary>
    Private Sub controlBringToFront(ByVal sender As Object, ByVal e As EventArgs)
        If m_numSelWidgets = 0 Then Exit Sub
        If Not IsNothing(m_widgetMgr) And m_numSelWidgets = 1 Then
            If Not widgetMgrSaveControlUI(m_widgetMgr) Then Exit Sub
        End If
        Dim widget As Control
        Dim i As Integer

        ' Names are captured before any change so that widgets can be found again with
        ' nameToWidget after the z-order change and after the selection is cleared. The array has
        ' one spare slot.
        Dim widgetNames(m_numSelWidgets) As String
        If IsNothing(widgetNames) Then Exit Sub
        Dim n As Integer
        n = m_numSelWidgets
        For i = 0 To n - 1
            widget = m_selWidgets(i)
            If IsNothing(widget) Then Exit Sub
            widgetNames(i) = widget.Name
        Next i

        For i = 0 To n - 1
            widget = nameToWidget(widgetNames(i), Me, Me)
            If IsNothing(widget) Then Exit Sub
            widget.BringToFront()
        Next i

        ' If any name fails to resolve in the loop below, the method exits with the selection only
        ' partly rebuilt.
        clearWidgetSelList(m_numSelWidgets, m_selWidgets)
        For i = 0 To n - 1
            widget = nameToWidget(widgetNames(i), Me, Me)
            If IsNothing(widget) Then Exit Sub
            addWidgetToSelList(widget, m_numSelWidgets, m_selWidgets)
        Next i

        If Not IsNothing(m_widgetMgr) And n = 1 Then
            m_ppgWidget = nameToWidget(widgetNames(0), Me, Me)
            If IsNothing(m_ppgWidget) Then Exit Sub
            widgetMgrSetControl(m_widgetMgr, m_ppgWidget, True)
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same steps as controlBringToFront but with SendToBack, so the last selected widget ends
    ''' furthest back.
    ''' </summary>
    Private Sub controlSendToBack(ByVal sender As Object, ByVal e As EventArgs)
        If m_numSelWidgets = 0 Then Exit Sub
        If Not IsNothing(m_widgetMgr) And m_numSelWidgets = 1 Then
            If Not widgetMgrSaveControlUI(m_widgetMgr) Then Exit Sub
        End If
        Dim widget As Control
        Dim i As Integer

        Dim widgetNames(m_numSelWidgets) As String
        If IsNothing(widgetNames) Then Exit Sub
        Dim n As Integer
        n = m_numSelWidgets
        For i = 0 To n - 1
            widget = m_selWidgets(i)
            If IsNothing(widget) Then Exit Sub
            widgetNames(i) = widget.Name
        Next i

        For i = 0 To n - 1
            widget = nameToWidget(widgetNames(i), Me, Me)
            If IsNothing(widget) Then Exit Sub
            widget.SendToBack()
        Next i

        clearWidgetSelList(m_numSelWidgets, m_selWidgets)
        For i = 0 To n - 1
            widget = nameToWidget(widgetNames(i), Me, Me)
            If IsNothing(widget) Then Exit Sub
            addWidgetToSelList(widget, m_numSelWidgets, m_selWidgets)
        Next i

        If Not IsNothing(m_widgetMgr) And n = 1 Then
            m_ppgWidget = nameToWidget(widgetNames(0), Me, Me)
            If IsNothing(m_ppgWidget) Then Exit Sub
            widgetMgrSetControl(m_widgetMgr, m_ppgWidget, True)
        End If
        Me.Refresh()
    End Sub
#End Region
#Region "Widget Manipulation"
    ''' <summary>
    ''' Hit-tests a point given in sender's client coordinates against each selected widget's
    ''' selection frame, which lies 4 px outside the widget on every side. The first widget that
    ''' matches decides the result. The outputs are reset first, so every early exit means nothing
    ''' was hit. Checks run in order: edge-midpoint resize handles, corners, frame edges (drag by
    ''' handle), then the interior (drag).
    ''' </summary>
    Private Sub rectSelected(ByVal x As Integer, ByVal y As Integer, ByVal sender As Control, ByRef scaleOp As SCALE_OP, ByRef translating As Boolean, ByRef translateHandle As Boolean)
        scaleOp = SCALE_OP.SCL_NONE
        translating = False
        translateHandle = False
        If m_numSelWidgets = 0 Then Exit Sub
        If IsNothing(sender) Then Exit Sub
        Dim senderC As Control
        Dim pt As Point
        pt = New Point(x, y)
        senderC = sender
        ' Both the click and each widget origin are turned into screen coordinates, so widgets in
        ' different parent containers compare on one scale.
        pt = senderC.PointToScreen(pt)
        x = pt.X
        y = pt.Y

        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
        Dim midHoriz As Integer
        Dim midVert As Integer
        Dim sensitivity As Integer
        sensitivity = 3
        Dim proximity2 As Integer
        proximity2 = 1
        Dim left2 As Boolean
        Dim right2 As Boolean
        Dim bottom2 As Boolean
        Dim top2 As Boolean
        Dim widget As Control
        Dim parent As Control
        Dim i As Integer
        For i = 0 To m_numSelWidgets - 1
            widget = m_selWidgets(i)
            If IsNothing(widget) Then Exit Sub
            parent = getWidgetParent(widget, Me)
            If IsNothing(parent) Then Exit Sub
            pt = parent.PointToScreen(New Point(widget.Location.X, widget.Location.Y))
            left = pt.X - 4
            top = pt.Y - 4
            right = left + widget.Size.Width + 8
            bottom = top + widget.Size.Height + 8
            ' Example: a widget at screen (100,50) of size 40x20 gives left 96, top 46, right 144,
            ' bottom 74, midVert 60 and midHoriz 120.
            midHoriz = (left + right) \ 2
            midVert = (top + bottom) \ 2

            ' proximity2 = 1 makes each edge a 3 px band. With left = 96, left2 is true for x from
            ' 95 to 97.
            left2 = x >= left - proximity2 And x <= left + proximity2
            right2 = x >= right - proximity2 And x <= right + proximity2
            bottom2 = y >= bottom - proximity2 And y <= bottom + proximity2
            top2 = y >= top - proximity2 And y <= top + proximity2

            ' With the numbers above, the point (97,62) lies in the band 57..63 and left2 is true,
            ' so it yields SCL_LEFT.
            If y >= midVert - sensitivity And y <= midVert + sensitivity Then
                If left2 Then
                    scaleOp = SCALE_OP.SCL_LEFT
                    Exit Sub
                ElseIf right2 Then
                    scaleOp = SCALE_OP.SCL_RIGHT
                    Exit Sub
                End If
            End If
            If x >= midHoriz - sensitivity And x <= midHoriz + sensitivity Then
                If bottom2 = True Then
                    scaleOp = SCALE_OP.SCL_BOTTOM
                    Exit Sub
                ElseIf top2 = True Then
                    scaleOp = SCALE_OP.SCL_TOP
                    Exit Sub
                End If
            End If
            If left2 And bottom2 Then
                scaleOp = SCALE_OP.SCL_BOTTOMLEFT
                Exit Sub
            ElseIf right2 And bottom2 Then
                scaleOp = SCALE_OP.SCL_BOTTOMRIGHT
                Exit Sub
            ElseIf left2 And top2 Then
                scaleOp = SCALE_OP.SCL_TOP_LEFT
                Exit Sub
            ElseIf right2 And top2 Then
                scaleOp = SCALE_OP.SCL_TOP_RIGHT
                Exit Sub
            ElseIf y >= top - proximity2 And y <= bottom + proximity2 And (left2 Or right2) Then
                translating = True
                translateHandle = True
                Exit Sub
            ElseIf x >= left - proximity2 And x <= right + proximity2 And (bottom2 Or top2) Then
                translating = True
                translateHandle = True
                Exit Sub
            ElseIf _
              x >= left - proximity2 And _
              x <= right + proximity2 And _
              y >= top - proximity2 And _
              y <= bottom + proximity2 Then
                translating = True
                ' Interior points that lie on or outside the widget's own border count as handle
                ' drags. The point (99,60) passes x <= 100 and sets translateHandle, while
                ' (110,60) leaves it False.
                If x <= pt.X Or x >= pt.X + widget.Size.Width Or _
                  y <= pt.Y Or y >= pt.Y + widget.Size.Height Then
                    translateHandle = True
                    Exit Sub
                End If
                Exit Sub
            End If
        Next i
    End Sub
#End Region
    ''' <summary>
    ''' Handles a mouse press on the form or on any widget while m_editMode is set. A right button
    ''' shows a context menu. Any other button first hit-tests the selection frames, then either
    ''' starts a rubber-band selection (a(0) &lt; 0), toggles membership with Ctrl, or selects and
    ''' starts a drag. The property page manager is kept in step with the selection throughout.
    ''' </summary>
    Private Sub mouseButtonDownEditMode(ByVal sender As Object, ByVal e As MouseEventArgs)
        If IsNothing(sender) Then Exit Sub
        If Not m_editMode Then Exit Sub

        If e.Button = MouseButtons.Right Then
            Dim contextMenu As ContextMenu
            contextMenu = New ContextMenu
            If IsNothing(contextMenu) Then Exit Sub

            Dim item As Windows.Forms.MenuItem
            Dim pt As Point
            If m_numSelWidgets = 0 Then
                item = New Windows.Forms.MenuItem("Browse/Select UI Component")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf browseWidgets
                contextMenu.MenuItems.Add(item)

                item = New Windows.Forms.MenuItem("Windows Form Properties")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf formPropertyPage
                contextMenu.MenuItems.Add(item)

                ' The menu-items entry is added only when sender's type name is exactly
                ' "pd_wformx".
                If (StrComp(sender.GetType.Name.ToString(), "pd_wformx") = 0) Then
                    item = New Windows.Forms.MenuItem("Menu Items")
                    If IsNothing(item) Then Exit Sub
                    AddHandler item.Click, AddressOf menuItemsPropertyPage
                    contextMenu.MenuItems.Add(item)
                End If

                item = New Windows.Forms.MenuItem("Close Windows Form")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf closeWindowsForm
                contextMenu.MenuItems.Add(item)

                pt = sender.PointToScreen(New Point(e.X, e.Y))
            Else
                ' In multi-select the properties item is added with no Click handler, so it is
                ' shown but does nothing.
                If m_numSelWidgets > 1 Then
                    item = New Windows.Forms.MenuItem("UI component properties (N/A in multi-select)")
                    If IsNothing(item) Then Exit Sub
                Else
                    item = New Windows.Forms.MenuItem("UI component properties")
                    If IsNothing(item) Then Exit Sub
                    AddHandler item.Click, AddressOf widgetPropertyMenuItemClicked
                End If
                contextMenu.MenuItems.Add(item)

                item = New Windows.Forms.MenuItem("Bring to front")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf controlBringToFront
                contextMenu.MenuItems.Add(item)

                item = New Windows.Forms.MenuItem("Send to back")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf controlSendToBack
                contextMenu.MenuItems.Add(item)

                item = New Windows.Forms.MenuItem("Browse/Select UI Component")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf browseWidgets
                contextMenu.MenuItems.Add(item)

                If (StrComp(sender.GetType.Name.ToString, "TabPage") = 0) Then

                    item = New Windows.Forms.MenuItem("Move TabPage left")
                    If IsNothing(item) Then Exit Sub
                    AddHandler item.Click, AddressOf tabPageMoveLeft
                    contextMenu.MenuItems.Add(item)

                    item = New Windows.Forms.MenuItem("Move TabPage right")
                    If IsNothing(item) Then Exit Sub
                    AddHandler item.Click, AddressOf tabPageMoveRight
                    contextMenu.MenuItems.Add(item)
                End If

                item = New Windows.Forms.MenuItem("Windows Form Properties")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf formPropertyPage
                contextMenu.MenuItems.Add(item)

                item = New Windows.Forms.MenuItem("Close Windows Form")
                If IsNothing(item) Then Exit Sub
                AddHandler item.Click, AddressOf closeWindowsForm
                contextMenu.MenuItems.Add(item)

                ' Stores the target that widgetPropertyMenuItemClicked will open if that item is
                ' chosen.
                If m_numSelWidgets = 1 Then m_ppgWidget = m_selWidgets(0)

                pt = sender.PointToScreen(New Point(e.X, e.Y))
            End If
            ' The point goes from sender's client coordinates to screen and then to the form's
            ' client coordinates, because ContextMenu.Show takes a position relative to Me.
            pt = Me.PointToClient(pt)
            contextMenu.Show(Me, pt)
            Exit Sub
        End If

        Dim a(1) As Integer
        a(0) = -1
        If Not NetLayer.virtualKeyIsDown(VIRT_KEY_SHIFT) Then
            widgetToWindex(CType(sender, Control), Me, a)
        End If
        m_selPoint1 = sender.PointToScreen(New Point(e.X, e.Y))
        m_scaleOp = SCALE_OP.SCL_NONE
        m_translating = False
        Dim b As Boolean
        ' b receives translateHandle. m_scaleOp and m_translating are written straight into the
        ' fields that later mouse handlers read.
        rectSelected(e.X, e.Y, CType(sender, Control), m_scaleOp, m_translating, b)
        ' A resize handle was hit, so the method returns with m_scaleOp set and the selection
        ' untouched.
        If m_scaleOp <> SCALE_OP.SCL_NONE Then Exit Sub
        If m_translating Then
            If e.Clicks = 1 Then
                If b Then
                    m_dragPoint = sender.PointToScreen(New Point(e.X, e.Y))
                    Exit Sub
                End If
            End If
            m_translating = False
        End If

        ' Starts a rubber-band selection with both corners at the press point. Ctrl held exits
        ' first, so an existing selection is not cleared. The manager is detached after its edits
        ' are saved, and a double click on empty space opens the form's property page.
        If a(0) < 0 Then
            If NetLayer.virtualKeyIsDown(VIRT_KEY_CTRL) Then Exit Sub
            If Not IsNothing(m_widgetMgr) Then
                If Not widgetMgrSaveControlUI(m_widgetMgr) Then
                    m_translating = False
                    Exit Sub
                End If
                widgetMgrSetControl(m_widgetMgr, Nothing, True)
            End If
            m_selPoint2 = sender.PointToScreen(New Point(e.X, e.Y))
            m_drawingSelRect = True
            clearWidgetSelList(m_numSelWidgets, m_selWidgets)
            If e.Clicks > 1 Then
                formPropertyPage(sender, e)
            Else
                If IsNothing(m_widgetMgr) Then Me.Refresh()
            End If
        Else
            Dim diffWidget As Boolean
            ' Ctrl with a single click toggles sender's membership in the selection. The manager
            ' then follows the result: exactly one selected widget becomes the editable target
            ' after its pending edits are saved, and more than one leaves the manager empty and
            ' read-only.
            If e.Clicks = 1 And NetLayer.virtualKeyIsDown(VIRT_KEY_CTRL) Then
                If widgetIsSelected(CType(sender, Control), m_numSelWidgets, m_selWidgets) Then
                    removeSelectionIndex(CType(sender, Control), m_numSelWidgets, m_selWidgets)
                Else
                    addWidgetToSelList(CType(sender, Control), m_numSelWidgets, m_selWidgets)
                End If
                Me.Refresh()
                If Not IsNothing(m_widgetMgr) Then
                    If m_numSelWidgets = 1 Then
                        If m_ppgWidget Is m_selWidgets(0) Then
                            diffWidget = False
                        Else
                            diffWidget = True
                        End If
                        If Not widgetMgrSaveControlUI(m_widgetMgr) Then
                            m_translating = False
                            Exit Sub
                        End If
                        m_ppgWidget = CType(m_selWidgets(0), Control)
                        m_widgetMgr.setReadOnly(False)
                        updateWidgetPpg(diffWidget)
                    Else
                        widgetMgrSetControl(m_widgetMgr, Nothing, True)
                        m_widgetMgr.setReadOnly(True)
                    End If
                End If
            Else
                ' A double click, or a click on a widget not yet selected, makes it the sole
                ' selection. A plain click on an already selected widget keeps a multi-selection,
                ' so the whole group can be dragged.
                If e.Clicks > 1 Or (Not widgetIsSelected(CType(sender, Control), m_numSelWidgets, m_selWidgets)) Then
                    clearWidgetSelList(m_numSelWidgets, m_selWidgets)
                    addWidgetToSelList(CType(sender, Control), m_numSelWidgets, m_selWidgets)

                    If Not IsNothing(m_widgetMgr) Then
                        m_widgetMgr.setReadOnly(False)
                        If e.Clicks > 1 Then m_widgetMgr.Activate()
                    End If
                End If
                ' Without Ctrl, this prepares a drag from the press point. The per-widget manager
                ' from getWidgetMgr is notified and disposed at once, and m_translating is set
                ' only for a single click.
                If Not NetLayer.virtualKeyIsDown(VIRT_KEY_CTRL) Then
                    If Not IsNothing(sender) Then
                        Dim widgetMgr1 As PD_WidgetMgr
                        widgetMgr1 = getWidgetMgr(CType(sender, Control))
                        If Not IsNothing(widgetMgr1) Then
                            widgetMgr1.widgetMouseDown(CType(sender, Control))
                            widgetMgr1.Dispose()
                        End If
                    End If
                    m_dragPoint = sender.PointToScreen(New Point(e.X, e.Y))
                    If e.Clicks = 1 Then
                        m_translating = True
                    End If
                    Me.Cursor = Cursors.SizeAll
                End If
                ' Keeps the property page on the pressed widget. It counts as a different widget
                ' if the manager shows no control or if m_ppgWidget is not sender. With OrElse,
                ' edits are saved only when exactly one widget is selected, and a failed save
                ' cancels the drag.
                If Not (m_numSelWidgets <= 0 Or IsNothing(m_widgetMgr)) Then
                    If IsNothing(m_widgetMgr.getControl) Then
                        diffWidget = True
                    Else
                        If m_ppgWidget Is sender Then
                            diffWidget = False
                        Else
                            diffWidget = True
                        End If
                    End If
                    If diffWidget Then
                        If m_numSelWidgets <> 1 OrElse _
                          widgetMgrSaveControlUI(m_widgetMgr) Then
                            m_ppgWidget = CType(sender, Control)
                            updateWidgetPpg(True)
                            Me.Refresh()
                        Else
                            m_translating = False
                            Exit Sub
                        End If
                    End If
                    If e.Clicks = 1 Then
                        Me.Focus()
                    End If
                Else
                    ' When the selection is empty or there is no manager, a left double click
                    ' opens the widget's property page through widgetClick.
                    If (e.Button = MouseButtons.Left And e.Clicks > 1) Then
                        m_ppgWidget = CType(sender, Control)
                        widgetClick(m_ppgWidget, e)
                    End If
                    Me.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves a single selection to the next sibling in its parent's Controls order and wraps to
    ''' index 0 with a beep. Example: with 3 siblings, index 2 goes to 0. With no selection or
    ''' several widgets selected, Me.Controls(0) is selected instead.
    ''' </summary>
    Private Sub widgetTabSelect()
        If Me.Controls.Count = 0 Then Exit Sub
        Dim parent As Control
        Dim widget As Control
        If m_numSelWidgets = 1 Then
            widget = m_selWidgets(0)
            If IsNothing(widget) Then Exit Sub
            parent = getWidgetParent(widget, Me)
            If IsNothing(parent) Then Exit Sub
            Dim n As Integer
            n = parent.Controls.Count
            If n = 0 Then Exit Sub
            Dim idx As Integer
            idx = -1
            Dim i As Integer
            For i = 0 To n - 1
                If widget Is parent.Controls(i) Then
                    idx = i
                End If
            Next i
            ' The widget was not found among its parent's controls, so the selection is left
            ' unchanged.
            If idx = -1 Then Exit Sub
            idx += 1
            If idx >= n Then
                idx = 0
                Beep()
            End If
            widget = parent.Controls(idx)
        Else
            widget = Me.Controls(0)
        End If
        ' The selection state is reset directly before the chosen widget is added as the only
        ' entry.
        m_selWidgets = Nothing
        m_numSelWidgets = 0
        addWidgetToSelList(widget, m_numSelWidgets, m_selWidgets)
        Me.Refresh()
    End Sub
End Class
