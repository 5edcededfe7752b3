Option Explicit On

Imports pdnet
Imports System.Runtime.InteropServices

Partial Public Class PD_WinForm
    Inherits Form

#Region "Edit-Mode Drawing Variables"

    'This control can be used in two modes: design and runtime.
    ' The design environment has a tool for editing PD_WinForms.  When
    ' in this mode, extra drawing, clicking, and watch-mode is enabled
    ' for all PD_WinForms on screen.  (Double-clicking a child widget
    ' brings up property editors for that widget, instead of executing
    ' its designated action.)

    'When in edit mode, we need some basic drawing code to notify the
    ' user which widget is active, and some other visual cues as to
    ' widget size and position.

    'When drawing the selection boxes, GDI+ needs a Pen object
    ' (which pretty much replicates the Win32 concept of a pen).
    ' All created pens are cached here, so they can be reused instead
    ' of constantly recreated (which is a GDI+ no-no).

#End Region

#Region "Add Child Controls"

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addRadioButton(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abaort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new radio button to the indicated widget
        Dim newButton As RadioButton
        ' Reaching here means the container is set and no widget on this form already has this
        ' name. On a duplicate name the Sub returns without creating anything and without raising
        ' an error.
        newButton = New RadioButton
        newButton.Name = name
        addWidgetEventHandlers(newButton)
        ' Radio buttons also report CheckedChanged to the form, in addition to the shared
        ' handlers.
        AddHandler newButton.CheckedChanged, AddressOf Me.widgetCheckedChanged
        containerWidget.Controls.Add(newButton)
        ' BringToFront runs after Controls.Add, because z-order only exists within the parent's
        ' control collection.
        newButton.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addRadioButton(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        ' x and y must be form client coordinates, matching the Me.PointToScreen mapping below.
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        ' When no container is found under the point, the new widget goes straight onto the form.
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new radio button to the indicated widget
        Dim newButton As RadioButton
        newButton = New RadioButton

        'Assign a unique name to this control.
        newButton.Name = getUniqueWidgetName(newButton)

        'All widgets have .Text properties, but for some, this property is read-only.  
        ' For those that allow writes, set the text to match its control name.
        newButton.Text = newButton.Name

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            ' No conversion is needed when the form is the parent, since x and y are already in
            ' its client space.
            newButton.Location = New Point(x, y)
        Else
            Dim pt As Point
            ' The point goes from form client space to the screen, then from the screen into the
            ' container's client area. Example: if the form's client origin is at screen (100,
            ' 200) and the container's is at screen (120, 220), a click at form point (30, 40)
            ' becomes screen (130, 240) and then container point (10, 20).
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newButton.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newButton)

        'Add CheckedChanged handler
        AddHandler newButton.CheckedChanged, AddressOf Me.widgetCheckedChanged

        'Add control to container
        candidateContainer.Controls.Add(newButton)

        'Bring new control to the top of the Z-stack in its container
        newButton.BringToFront()

        'Return the name of the newly created control
        addRadioButton = newButton.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addRadioButton(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("RadioButton", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        ' This path uses the type-name overload of getUniqueWidgetName, since no control instance
        ' exists yet. The x/y overload passes the new control itself.
        newName = getUniqueWidgetName("RadioButton")

        'Add a new radio button to the indicated widget
        addRadioButton(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addRichTextBox(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new rich textbox to the indicated widget
        Dim newRichTextbox As RichTextBox
        newRichTextbox = New RichTextBox
        newRichTextbox.Name = name
        addWidgetEventHandlers(newRichTextbox)
        ' Rich text boxes send LinkClicked to the form's linkClicked handler, on top of the shared
        ' handlers.
        AddHandler newRichTextbox.LinkClicked, AddressOf Me.linkClicked
        containerWidget.Controls.Add(newRichTextbox)
        newRichTextbox.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addRichTextBox(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new rich textbox to the indicated widget
        Dim newRichTextbox As RichTextBox
        newRichTextbox = New RichTextBox

        'Assign a unique name to this control.
        newRichTextbox.Name = getUniqueWidgetName(newRichTextbox)

        'All widgets have .Text properties, but for some, this property is read-only.
        ' For those that allow writes, set the text to match its control name.
        newRichTextbox.Text = newRichTextbox.Name

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newRichTextbox.Location = New Point(x, y)
        Else
            Dim pt As Point
            ' Same two-step mapping as addRadioButton: form client space to the screen, then to
            ' the container's client area.
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newRichTextbox.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newRichTextbox)

        'Add LinkClicked handler
        AddHandler newRichTextbox.LinkClicked, AddressOf Me.linkClicked

        'Add control to container
        candidateContainer.Controls.Add(newRichTextbox)

        'Bring new control to the top of the Z-stack in its container
        newRichTextbox.BringToFront()

        'Return the name of the newly created control
        addRichTextBox = newRichTextbox.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addRichTextBox(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("RichTextBox", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("RichTextBox")

        'Add a new rich textbox to the indicated widget
        addRichTextBox(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addSplitter(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new splitter to the indicated widget
        Dim newSplitter As Splitter
        newSplitter = New Splitter
        newSplitter.Name = name
        addWidgetEventHandlers(newSplitter)
        containerWidget.Controls.Add(newSplitter)
        newSplitter.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addSplitter(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new splitter to the indicated widget
        Dim newSplitter As Splitter
        newSplitter = New Splitter

        'Assign a unique name to this control.
        newSplitter.Name = getUniqueWidgetName(newSplitter)

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newSplitter.Location = New Point(x, y)
        Else
            Dim pt As Point
            ' Same two-step mapping, through screen coordinates into the splitter's parent.
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newSplitter.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newSplitter)

        'Add control to container
        candidateContainer.Controls.Add(newSplitter)

        'Bring new control to the top of the Z-stack in its container
        newSplitter.BringToFront()

        'Return the name of the newly created control
        addSplitter = newSplitter.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addSplitter(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("Splitter", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("Splitter")

        'Add a new splitter to the indicated widget
        addSplitter(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addStatusBar(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new status bar to the indicated widget
        Dim newStatusbar As StatusBar
        ' No Location is set, so the status bar's own docking decides where it sits in the
        ' container.
        newStatusbar = New StatusBar
        newStatusbar.Name = name
        addWidgetEventHandlers(newStatusbar)
        containerWidget.Controls.Add(newStatusbar)
        newStatusbar.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' always reset to "bottom, docked" regardless of (x, y), and that x and y are here only for
    ' consistency with other controls.
    Private Function addStatusBar(ByVal x As Integer, ByVal y As Integer) As String

        'Add a new status bar to the indicated widget
        Dim newStatusbar As StatusBar
        ' x and y are never read. There is no container lookup, no Location is set, and the bar is
        ' always added straight to the form.
        newStatusbar = New StatusBar

        'Assign a unique name to this control.
        newStatusbar.Name = getUniqueWidgetName(newStatusbar)

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newStatusbar)

        'Add control to container
        Me.Controls.Add(newStatusbar)

        'Bring new control to the top of the Z-stack in its container
        newStatusbar.BringToFront()

        'Return the name of the newly created control
        addStatusBar = newStatusbar.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addStatusBar(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("StatusBar", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("StatusBar")

        'Add a new status bar to the indicated widget
        addStatusBar(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addTabControl(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new tabgroup to the indicated widget
        Dim newTabGroup As TabControl
        newTabGroup = New TabControl
        newTabGroup.Name = name
        addWidgetEventHandlers(newTabGroup)
        ' Unlike the x/y overload, this path adds no starting tab page, so a TabControl created by
        ' name or into a container starts empty.
        containerWidget.Controls.Add(newTabGroup)
        newTabGroup.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addTabControl(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new tabgroup to the indicated widget
        Dim newTabGroup As TabControl
        newTabGroup = New TabControl

        'Assign a unique name to this control.
        newTabGroup.Name = getUniqueWidgetName(newTabGroup)

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newTabGroup.Location = New Point(x, y)
        Else
            Dim pt As Point
            ' Same two-step mapping, through screen coordinates into the chosen container.
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newTabGroup.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newTabGroup)

        'Add control to container
        candidateContainer.Controls.Add(newTabGroup)

        'Bring new control to the top of the Z-stack in its container
        newTabGroup.BringToFront()

        'When adding new tabgroups through the UI, add a base tabpage too.
        ' (Without a tabPage defined, the user has no way to properly use the control.)
        addTabPage(newTabGroup, getUniqueWidgetName(New TabPage))
        ' The caption is only set when exactly one page exists. That is the case when addTabPage
        ' above found its generated name free and added the page. If it bailed instead, the
        ' control is left with no pages and this step is skipped.
        If (newTabGroup.TabPages.Count = 1) Then newTabGroup.TabPages.Item(0).Text = newTabGroup.TabPages.Item(0).Name

        'Return the name of the newly created control
        addTabControl = newTabGroup.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addTabControl(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("TabControl", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("TabControl")

        'Add a new tabgroup to the indicated widget
        addTabControl(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addTabPage(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new tabpage to the indicated widget
        Dim newTabPage As TabPage
        ' Unlike the other widgets, a page gets no BringToFront; its tab order follows the order
        ' pages are added.
        newTabPage = New TabPage
        newTabPage.Name = name
        addWidgetEventHandlers(newTabPage)
        ' Pages are parented through the container's Controls collection; when that container is a
        ' TabControl, the page becomes one of its tabs.
        containerWidget.Controls.Add(newTabPage)
        ' No need to bring to front, as we're adding to a tabgroup control.  The control will
        ' handle that behavior on our behalf.

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addTabPage(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new tabpage to the indicated widget
        Dim newTabPage As TabPage
        newTabPage = New TabPage

        'Assign a unique name to this control.
        newTabPage.Name = getUniqueWidgetName(newTabPage)

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            ' A TabControl parent sizes and places its pages itself, so this position only matters
            ' under other parents.
            newTabPage.Location = New Point(x, y)
        Else
            Dim pt As Point
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newTabPage.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newTabPage)

        'Add control to container
        candidateContainer.Controls.Add(newTabPage)

        'Don't bother bringing the new control to the top of the Z-stack; its parent will
        ' handle that automatically.

        'Return the name of the newly created control
        addTabPage = newTabPage.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addTabPage(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("TabPage", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("TabPage")

        'Add a new tabpage to the indicated widget
        addTabPage(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addTextBox(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new textbox to the indicated widget
        Dim newTextbox As TextBox
        newTextbox = New TextBox
        newTextbox.Name = name
        addWidgetEventHandlers(newTextbox)
        containerWidget.Controls.Add(newTextbox)
        ' BringToFront follows Controls.Add, for the same z-order reason as the other widgets.
        newTextbox.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addTextBox(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new textbox to the indicated widget
        Dim newTextbox As TextBox
        newTextbox = New TextBox

        'Assign a unique name to this control.
        newTextbox.Name = getUniqueWidgetName(newTextbox)

        'All widgets have .Text properties, but for some, this property is read-only.  
        ' For those that allow writes, set the text to match its control name.
        newTextbox.Text = newTextbox.Name

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newTextbox.Location = New Point(x, y)
        Else
            Dim pt As Point
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newTextbox.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newTextbox)

        'Add control to container
        candidateContainer.Controls.Add(newTextbox)

        'Bring new control to the top of the Z-stack in its container
        newTextbox.BringToFront()

        'Return the name of the newly created control
        addTextBox = newTextbox.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addTextBox(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("TextBox", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("TextBox")

        'Add a new textbox to the indicated widget
        addTextBox(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addToolBar(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new toolbar to the indicated widget
        Dim newToolbar As ToolBar
        newToolbar = New ToolBar
        newToolbar.Name = name
        ' Both toolbar overloads set a single-line border, so toolbars look the same however they
        ' were created.
        newToolbar.BorderStyle = BorderStyle.FixedSingle
        addWidgetEventHandlers(newToolbar)
        AddHandler newToolbar.ButtonClick, AddressOf Me.toolBarButtonClicked
        ' Clicks on a drop-down arrow arrive through ButtonDropDown, separately from ordinary
        ' ButtonClick.
        AddHandler newToolbar.ButtonDropDown, AddressOf Me.toolBarButtonDropDownClicked
        containerWidget.Controls.Add(newToolbar)
        newToolbar.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addToolBar(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new toolbar to the indicated widget
        Dim newToolbar As ToolBar
        newToolbar = New ToolBar

        'Assign a unique name to this control.
        newToolbar.Name = getUniqueWidgetName(newToolbar)
        ' Set before the position and handlers, matching the name-based overload.
        newToolbar.BorderStyle = BorderStyle.FixedSingle

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newToolbar.Location = New Point(x, y)
        Else
            Dim pt As Point
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newToolbar.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newToolbar)

        'Add ButtonClick and ButtonDropDown handlers
        AddHandler newToolbar.ButtonClick, AddressOf Me.toolBarButtonClicked
        ' Kept identical to the name-based overload, so either creation path wires the same two
        ' toolbar events.
        AddHandler newToolbar.ButtonDropDown, AddressOf Me.toolBarButtonDropDownClicked

        'Add control to container
        candidateContainer.Controls.Add(newToolbar)

        'Bring new control to the top of the Z-stack in its container
        newToolbar.BringToFront()

        'Return the name of the newly created control
        addToolBar = newToolbar.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addToolBar(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("ToolBar", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("ToolBar")

        'Add a new toolbar to the indicated widget
        addToolBar(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addTrackBar(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new trackbar to the indicated widget
        Dim newTrackbar As TrackBar
        newTrackbar = New TrackBar
        newTrackbar.Name = name
        addWidgetEventHandlers(newTrackbar)
        containerWidget.Controls.Add(newTrackbar)
        newTrackbar.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addTrackBar(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new trackbar to the indicated widget
        Dim newTrackbar As TrackBar
        newTrackbar = New TrackBar

        'Assign a unique name to this control.
        newTrackbar.Name = getUniqueWidgetName(newTrackbar)

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newTrackbar.Location = New Point(x, y)
        Else
            Dim pt As Point
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newTrackbar.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newTrackbar)

        'Add control to container
        candidateContainer.Controls.Add(newTrackbar)

        'Bring new control to the top of the Z-stack in its container
        newTrackbar.BringToFront()

        'Return the name of the newly created control
        addTrackBar = newTrackbar.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addTrackBar(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("TrackBar", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("TrackBar")

        'Add a new trackbar to the indicated widget
        addTrackBar(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addTreeView(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new treeview to the indicated widget
        Dim newTreeview As TreeView
        newTreeview = New TreeView
        newTreeview.Name = name
        addWidgetEventHandlers(newTreeview)
        ' Selection changes go to their own handler, separate from the expand and collapse
        ' handler.
        AddHandler newTreeview.AfterSelect, AddressOf Me.treeViewSelectionChanged
        AddHandler newTreeview.AfterExpand, AddressOf Me.treeViewExpandedOrCollapsed
        ' AfterExpand and AfterCollapse share one handler; the Action member of TreeViewEventArgs
        ' tells the two apart.
        AddHandler newTreeview.AfterCollapse, AddressOf Me.treeViewExpandedOrCollapsed
        containerWidget.Controls.Add(newTreeview)
        newTreeview.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addTreeView(ByVal x As Integer, ByVal y As Integer) As String

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new treeview to the indicated widget
        Dim newTreeview As TreeView
        newTreeview = New TreeView

        'Assign a unique name to this control.
        newTreeview.Name = getUniqueWidgetName(newTreeview)

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newTreeview.Location = New Point(x, y)
        Else
            Dim pt As Point
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newTreeview.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newTreeview)

        'Add SelectionChanged handler
        AddHandler newTreeview.AfterSelect, AddressOf Me.treeViewSelectionChanged

        'Add Expanded() and Collapsed() handlers
        AddHandler newTreeview.AfterExpand, AddressOf Me.treeViewExpandedOrCollapsed
        ' Same shared handler as the name-based overload; expand and collapse are told apart by
        ' the event arguments.
        AddHandler newTreeview.AfterCollapse, AddressOf Me.treeViewExpandedOrCollapsed

        'Add control to container
        candidateContainer.Controls.Add(newTreeview)

        'Bring new control to the top of the Z-stack in its container
        newTreeview.BringToFront()

        'Return the name of the newly created control
        addTreeView = newTreeview.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addTreeView(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("TreeView", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        newName = getUniqueWidgetName("TreeView")

        'Add a new treeview to the indicated widget
        addTreeView(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

    'In design mode, child controls are usually added by a double-click event
    ' on a blank part of a PD_WinForm.  For valid candidates, see PD_WidgetTools.
    Private Sub addAxWebBrowser(ByVal containerWidget As Control, ByVal name As String)

        'Bail if no target container is available; the only candidate would be the PD_WinForm
        ' itself, and that can not hold child controls.
        If (IsNothing(containerWidget)) Then Exit Sub

        'Prior to adding this new control, make sure a widget with the same name
        ' does not exist; if it does, abort.
        If (Not IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        'Add a new webbrowser to the indicated widget
        Dim webControl As Control
        Dim newWebbrowser As AxSHDocVw.AxWebBrowser
        newWebbrowser = New AxSHDocVw.AxWebBrowser
        webControl = newWebbrowser
        ' Name is set through a Control reference, so the base Control.Name property is the one
        ' assigned, whatever members the wrapper class declares.
        webControl.Name = name
        addWidgetEventHandlers(newWebbrowser)
        containerWidget.Controls.Add(newWebbrowser)
        newWebbrowser.BringToFront()

    End Sub

    'This overload adds the new child widget at the requested location.  Note that this location is
    ' relative to the *current* widget's location, *not* the parent container dims!
    Private Function addAxWebBrowser(ByVal x As Integer, ByVal y As Integer) As String

        ' Holds the browser as a plain Control, so Name is read and written through the base
        ' class.
        Dim webControl As Control

        'We start with a candidate container of the PD_WinForm itself.
        Dim candidateContainer As Control
        candidateContainer = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If (IsNothing(candidateContainer)) Then candidateContainer = Me

        'Add a new webbrowser to the indicated widget
        Dim newWebbrowser As AxSHDocVw.AxWebBrowser
        newWebbrowser = New AxSHDocVw.AxWebBrowser
        ' Same Control-typed reference as the name-based overload; the name below is assigned
        ' through webControl, not the wrapper type.
        webControl = newWebbrowser

        'Assign a unique name to this control.
        webControl.Name = getUniqueWidgetName("AxWebBrowser")

        'IMPORTANT NOTE!  If we immediately copy in the proper position, things "just work".
        ' However, if we hack things around, trying to set (0,0) position and then fixing
        ' it in the Move() message, we sometimes get error 5 ("invalid procedure call or
        ' argument".  (To debug, step the code carefully into the Windows Form code.  The
        ' error actually comes from Windows Forms.)

        'Set position of new control relative to the parent's screen position
        If (candidateContainer Is Me) Then
            newWebbrowser.Location = New Point(x, y)
        Else
            Dim pt As Point
            pt = Me.PointToScreen(New Point(x, y))             'Get screen position of new control
            pt = candidateContainer.PointToClient(pt)          'Get new control position relative to parent control
            newWebbrowser.Location = New Point(pt.X, pt.Y)
        End If

        'Assign event handlers for mouse click, move, up and down (and others!)
        addWidgetEventHandlers(newWebbrowser)

        'Add control to container
        candidateContainer.Controls.Add(newWebbrowser)

        'Bring new control to the top of the Z-stack in its container
        newWebbrowser.BringToFront()

        'Return the name of the newly created control
        addAxWebBrowser = webControl.Name

    End Function

    'This override just adds a control directly to the indicated container
    Private Function addAxWebBrowser(ByVal containerWidget As Control) As String

        'Only PD_FlowLayout, PD_ScrollableContainer, panels and tabpages can hold other widgets.
        ' If the target container is not one of those classes, quit now.
        If (Not PD_WidgetTools.widgetIsAContainer("AxWebBrowser", containerWidget)) Then Exit Function

        'Create a new unique name for this control, and apply it
        Dim newName As String
        ' The name is built from the same type string used in the container check above.
        newName = getUniqueWidgetName("AxWebBrowser")

        'Add a new webbrowser to the indicated widget
        addAxWebBrowser(containerWidget, newName)

        'Return the name of the newly added control
        Return newName

    End Function

#End Region

#Region "Edit-Mode Drawing Methods"

    'Design-time drawing
    Private Sub controlPainter(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        'Sanity checks
        If (IsNothing(sender)) Then Exit Sub
        ' Runtime forms draw nothing extra; outlines only appear while edit mode is on.
        If (Not m_editMode) Then Exit Sub

        'This paint event must belong to a child control; if that child control is selected,
        ' draw a selection rectangle around it.
        drawSelectionRectangle(sender, e.Graphics)

        'If a selection drawing operation is active, draw it as well
        If (m_drawingSelRect = True) And _
           (Not IsNothing(m_selPoint1)) And _
           (Not IsNothing(m_selPoint2)) Then

            'Get the correct upper-left coordinate for drawing the selection rect
            Dim newX, newY As Integer
            ' Taking the smaller of each coordinate gives the upper-left corner whichever way the
            ' user dragged. Example: corners (50, 40) and (10, 90) give an upper-left of (10, 40).
            newX = Math.Min(m_selPoint1.X, m_selPoint2.X)
            newY = Math.Min(m_selPoint1.Y, m_selPoint2.Y)

            'Draw the selection rectangle.  Note that we must pass in X/Y coordinates relative to
            ' the target control, not the parent PD_WinForm.
            Dim relativePoint As Point
            ' m_selPoint1 and m_selPoint2 are read as screen coordinates here, because
            ' PointToClient maps a screen point into the sender's client area. The call is
            ' late-bound since sender is typed Object, so it only works for senders that expose
            ' PointToClient.
            relativePoint = sender.PointToClient(New Point(newX, newY))
            Dim selRect As Rectangle
            ' Width and height are absolute differences, so they are never negative. With the
            ' corners above, the rectangle is 40 wide and 50 high, starting at the sender-relative
            ' form of (10, 40).
            selRect = New Rectangle(relativePoint.X, relativePoint.Y, Math.Abs(m_selPoint1.X - m_selPoint2.X), Math.Abs(m_selPoint1.Y - m_selPoint2.Y))
            ' m_whiteColor must already hold a pen whenever edit mode is on;
            ' Graphics.DrawRectangle throws ArgumentNullException for a null pen.
            e.Graphics.DrawRectangle(m_whiteColor, selRect)

        End If

    End Sub

#End Region

#Region "Class initializers"

    'Init op for the generalized event callback mechanism
    ''' <summary>
    ''' Resets the per-event callback lists, giving one entry per WINEVENT value.
    ''' </summary>
    Private Sub initEvtCallbackLists()
        ' Erase discards the lists from any earlier call, so running this again drops every
        ' registered callback.
        Erase m_eventCallbackList
        ' VB array bounds are inclusive, so this allocates indices 0 to 25, which is 26 entries.
        ReDim m_eventCallbackList(WINEVENT.WINEVENT_DIM)
        Dim i As Integer
        ' The loop fills only indices 0 to 24; index 25 is never touched here.
        For i = 0 To WINEVENT.WINEVENT_DIM - 1
            With m_eventCallbackList(i)
                ' Entry i is tagged with WINEVENT value i, so each event's list sits at the index
                ' equal to its enum value.
                .eventType = CType(i, WINEVENT)
                ' Every list starts empty, with a count of zero and no callback array.
                .num = 0
                .cbList = Nothing
            End With
        Next i
    End Sub

#End Region

End Class
