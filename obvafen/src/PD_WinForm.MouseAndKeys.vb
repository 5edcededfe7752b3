' Turns Windows Forms mouse, keyboard, drag-drop, link, toolbar and context-menu events on the
' form and its widgets into named events passed to handleEvent when m_editMode is off, and into
' layout-editing actions when it is on. In run mode, mouse positions are converted to the form's
' client area, while toolbar, context-menu and key events report the screen MousePosition instead.
' In edit mode the mouse handlers share state across a press, move and release: mouse down sets
' m_startDrag and hands off to mouseButtonDownEditMode, eventMouseMove moves or scales the
' selection step by step or grows the selection rectangle, and mouse up records an executed
' command through addWinFormCommand and clears the flags. Keyboard editing deletes, copies, cuts,
' pastes, nudges, undoes and redoes through the same command list. Each edit-mode mouse or key
' handler first commits any pending form move or resize, and with Option Strict Off, sender is
' used late-bound for name, Text and PointToScreen.
Option Strict Off
Option Explicit On

Imports pdnet.PD_WinFormTools
Imports pdnet.PD_WidgetTools

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form

    '***************************************************************************************
    '*
    '* Global types and constants
    '*
    '***************************************************************************************

    '***************************************************************************************
    '*
    '* Local subroutines
    '*
    '***************************************************************************************
    Private Sub toolBarButtonDropDownClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        ' Edit mode sends no toolbar events at all.
        If m_editMode Then
            Return
        End If

        Dim toolBar As System.Windows.Forms.ToolBar
        Dim idx As Integer
        Dim numButtons As Integer

        ' With Option Strict Off this is an implicit conversion from Object; a null sender leaves
        ' toolBar Nothing, and the handler returns.
        toolBar = sender
        If IsNothing(toolBar) Then
            Return
        End If

        numButtons = toolBar.Buttons.Count()

        ' The clicked button is found by reference, and its Text becomes the event text. It is
        ' reported as a left button press at the screen MousePosition, because mouseButtonDown and
        ' mouseButtonUp skip the ToolBar control itself.
        For idx = 0 To numButtons - 1
            If (e.Button Is toolBar.Buttons(idx)) Then
                handleEvent("LeftMouseButtonDownEvent", m_name, toolBar.name, toolBar.Buttons(idx).Text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reports a LinkClickedEvent that carries the link text from the event args, with all four
    ''' numeric arguments passed as zero.
    ''' </summary>
    Private Sub linkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs)
        If IsNothing(sender) Then
            Return
        End If

        If m_editMode Then
            Return
        End If

        ' sender.name is resolved late-bound at run time.
        handleEvent("LinkClickedEvent", m_name, sender.name, e.LinkText, 0, 0, 0, 0, False, False, False, Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Handles a drop in both modes. In run mode it reports a DragDropEvent and records the
    ''' destination in the drag fields; in edit mode the dropped text is handed to addWidget at the
    ''' drop point.
    ''' </summary>
    Private Sub drag_Drop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim dataStr As String
        Dim widSel As String
        Dim clientPt As Point

        If IsNothing(sender) Then
            Return
        End If

        ' DragEventArgs carries screen coordinates. For example, a drop at screen (500,300) on a
        ' form whose client origin sits at screen (400,200) gives clientPt (100,100).
        clientPt = PointToClient(New Point(e.X, e.Y))

        If Not m_editMode Then
            dataStr = getDragData(e)
            ' A drop without usable data clears every drag field, so the next drag starts from a
            ' blank state.
            If stringEmpty(dataStr) Then
                m_dragDropInProgress = False
                m_dragSrcWidget = Nothing
                m_dragDestWidget = Nothing
                m_dragDestWidgetSel = Nothing
                m_dragSrcWidSelIndPath = Nothing
                m_dragDestWidSelIndPath = Nothing
                m_dragDataType = Nothing
                m_dragCommand = 0
                Return
            End If

            ' A drop at exactly the stored start point counts as no drag and also resets all drag
            ' state. The comparison uses the raw e.X and e.Y, not clientPt.
            If (m_dragStartX = e.X And m_dragStartY = e.Y) Then
                m_dragDropInProgress = False
                m_dragSrcWidget = Nothing
                m_dragDestWidget = Nothing
                m_dragDestWidgetSel = Nothing
                m_dragSrcWidSelIndPath = Nothing
                m_dragDestWidSelIndPath = Nothing
                m_dragDataType = Nothing
                m_dragCommand = 0
                Return
            End If

            ' The selection text and index path under the drop point are looked up on the sender,
            ' so both the event and the stored destination name the item under the pointer as well
            ' as the widget. The payload travels in the data argument.
            widSel = getWidgetSelectionTextAtPoint(Me, sender, clientPt.X, clientPt.Y)
            handleEvent("DragDropEvent", m_name, sender.name, widSel, clientPt.X, clientPt.Y, 0, 0, _
                        False, False, False, dataStr, Nothing)
            ' Only the in-progress flag is cleared, and the destination fields are filled after
            ' handleEvent has run; the source fields keep their values.
            m_dragDropInProgress = False
            m_dragDestWidget = sender.name
            m_dragDestWidgetSel = widSel
            m_dragDestWidSelIndPath = getWidSelIndPathAtPoint(Me, sender, clientPt.X, clientPt.Y)
        Else
            ' The payload's text form is passed with the drop point, and Refresh repaints the form
            ' at once.
            addWidget(e.Data.GetData(System.Windows.Forms.DataFormats.Text).ToString(), clientPt.X, clientPt.Y, True)
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' The menu item's Text identifies the choice, and the form name fills both the form and widget
    ''' fields. The position is the screen MousePosition at the moment the callback runs.
    ''' </summary>
    Private Sub contextMenuCallback(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsNothing(sender) Then
            Return
        End If

        If m_editMode Then
            Return
        End If

        handleEvent("ContextMenuEvent", m_name, m_name, sender.Text, MousePosition.X, MousePosition.Y, _
                      0, 0, False, False, False, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' In run mode, reports the pressed button as a named event. In edit mode, activates the form,
    ''' commits pending form commands and routes the press to mouseButtonDownEditMode.
    ''' </summary>
    Private Sub mouseButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim mouseEvent As System.Windows.Forms.MouseEventArgs
        Dim mouseLoc As System.Drawing.Point
        Dim widgetText As String
        Dim widget As System.Windows.Forms.Control

        If IsNothing(sender) Then
            Return
        End If

        If Not m_editMode Then
            ' The type name must be exactly ToolBar; its buttons are reported by
            ' toolBarButtonDropDownClicked instead.
            widget = sender
            'make an exception for toolBars
            If widget.GetType().Name.ToString() = "ToolBar" Then
                Return
            End If
            ' Event coordinates are relative to the sender, and passing through screen space maps
            ' them to the form's client area. For example, a press at (5,5) inside a button whose
            ' top-left corner sits at form client (40,60) is reported as (45,65).
            mouseLoc = sender.PointToScreen(New System.Drawing.Point(e.X, e.Y))
            mouseLoc = PointToClient(mouseLoc)
            widgetText = PD_WidgetTools.getWidgetText(sender)
            If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                ' When Clicks is above one, only LeftMouseDblClickEvent is sent, so the second
                ' press of a double-click sends no extra button-down event. Middle and right
                ' presses do not check Clicks.
                If (e.Clicks > 1) Then
                    handleEvent("LeftMouseDblClickEvent", m_name, sender.name, widgetText, mouseLoc.X, _
                                mouseLoc.Y, 0, 0, False, False, False, Nothing, Nothing)
                Else
                    handleEvent("LeftMouseButtonDownEvent", m_name, sender.name, widgetText, mouseLoc.X, _
                                mouseLoc.Y, 0, 0, False, False, False, Nothing, Nothing)
                End If
            ElseIf (e.Button = System.Windows.Forms.MouseButtons.Middle) Then
                handleEvent("MiddleMouseButtonDownEvent", m_name, sender.name, widgetText, mouseLoc.X, _
                            mouseLoc.Y, 0, 0, False, False, False, Nothing, Nothing)
            ElseIf (e.Button = System.Windows.Forms.MouseButtons.Right) Then
                handleEvent("RightMouseButtonDownEvent", m_name, sender.name, widgetText, mouseLoc.X, _
                            mouseLoc.Y, 0, 0, False, False, False, Nothing, Nothing)
            End If
        Else
            ' The form is activated first, and then any pending form move or resize is committed
            ' before the press can begin a new edit.
            Activate()

            If (m_pendingFormMoveCmd) Then
                createWinMoveCommand()
            End If

            If (m_pendingFormResizeCmd) Then
                createWinScaleCommand()
            End If

            ' Only a single left click sets m_startDrag; a double-click leaves it as it was.
            If (e.Button = System.Windows.Forms.MouseButtons.Left And e.Clicks = 1) Then
                m_startDrag = True
            ElseIf (e.Button = System.Windows.Forms.MouseButtons.Right) Then
                ' A right press is first replayed as a synthetic single left click at the same
                ' point, so mouseButtonDownEditMode sees a left press before the right one.
                mouseEvent = New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, _
                                                                     1, _
                                                                     e.X, e.Y, _
                                                                     0)
                If IsNothing(mouseEvent) Then
                    Return
                End If
                'we want the context menu to appear, but we handle this in .net
                mouseButtonDownEditMode(sender, mouseEvent)
            End If

            ' This runs for every button, so a right press reaches mouseButtonDownEditMode twice:
            ' once as the synthetic left click and once as itself.
            mouseButtonDownEditMode(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors mouseButtonDown for releases in run mode. In edit mode it ends whichever operation
    ''' is active, checking translating, then scaling, then rubber-band selection, and records moves
    ''' and scales as executed commands.
    ''' </summary>
    Private Sub mouseButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim windowEvent As System.Drawing.Point
        Dim onFormWidgetReparent As Boolean
        Dim toplevelCont As System.Windows.Forms.Control
        Dim widgetText As String
        Dim widget As System.Windows.Forms.Control
        Dim widgetMgr As PD_WidgetMgr

        If IsNothing(sender) Then
            Return
        End If

        If Not m_editMode Then
            ' Releasing the button in run mode cancels a drag-drop that was armed but not yet
            ' started by a mouse move.
            m_dragDropInvokePending = False
            widget = sender
            'make an exception for toolBars
            If widget.GetType().Name.ToString() = "ToolBar" Then
                Return
            End If
            windowEvent = sender.PointToScreen(New System.Drawing.Point(e.X, e.Y))
            windowEvent = PointToClient(windowEvent)
            widgetText = getWidgetText(sender)
            If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                handleEvent("LeftMouseButtonUpEvent", m_name, sender.name, widgetText, windowEvent.X, _
                             windowEvent.Y, 0, 0, False, False, False, Nothing, Nothing)
            ElseIf (e.Button = System.Windows.Forms.MouseButtons.Middle) Then
                handleEvent("MiddleMouseButtonUpEvent", m_name, sender.name, widgetText, windowEvent.X, _
                                          windowEvent.Y, 0, 0, False, False, False, Nothing, Nothing)
            ElseIf (e.Button = System.Windows.Forms.MouseButtons.Right) Then
                handleEvent("RightMouseButtonUpEvent", m_name, sender.name, widgetText, windowEvent.X, _
                             windowEvent.Y, 0, 0, False, False, False, Nothing, Nothing)
            End If
        Else
            'commit any pending form moves or resizes
            If (m_pendingFormMoveCmd) Then
                createWinMoveCommand()
            End If

            If (m_pendingFormResizeCmd) Then
                createWinScaleCommand()
            End If

            If m_translating Then

                If Not IsNothing(sender) Then
                    ' The widget manager for the released widget is fetched, told about the mouse
                    ' up and then disposed, all within this call.
                    widgetMgr = getWidgetMgr(sender)
                    If Not IsNothing(widgetMgr) Then
                        widgetMgr.widgetMouseUp(sender)
                        widgetMgr.Dispose()
                    End If
                End If

                ' m_editMode is already True on this branch, so only m_setTransCommand decides
                ' whether the move is recorded. The final descriptions go into newDescs of the
                ' shared m_wFormCmd before it is added.
                If (m_editMode And m_setTransCommand) Then
                    collectWidgetDescForCmd(WFORM_CMD.CMD_TRANS_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, _
                                            m_numSelWidgets)
                    addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
                End If

                m_translating = False
                m_setTransCommand = False

            ElseIf m_scaleOp <> SCALE_OP.SCL_NONE Then
                'command collection is performed by containers
                'called only once a cycle
                If (m_editMode And m_setScaleCommand) Then
                    ' Same recording as for a move, tagged CMD_SCALE_WIDGETS and gated by
                    ' m_setScaleCommand.
                    collectWidgetDescForCmd(WFORM_CMD.CMD_SCALE_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, _
                                            m_numSelWidgets)
                    addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
                End If

                ' Resetting to SCL_NONE ends scaling, so later moves only update the cursor.
                m_scaleOp = SCALE_OP.SCL_NONE
                m_setScaleCommand = False
            ElseIf m_drawingSelRect Then
                ' With exactly one widget selected and a widget manager open, its pending UI edits
                ' are saved first. If that save reports failure, the rectangle selection is
                ' skipped, but the rectangle is still cleared below.
                onFormWidgetReparent = True
                If Not IsNothing(m_widgetMgr) And m_numSelWidgets = 1 Then
                    If Not widgetMgrSaveControlUI(m_widgetMgr) Then
                        onFormWidgetReparent = False
                    End If
                End If

                If (onFormWidgetReparent) Then
                    ' m_selPoint1 holds screen coordinates. The rectangle's start point decides
                    ' which container's children are selected, and the form itself is used when no
                    ' container holds that point.
                    windowEvent = PointToClient(m_selPoint1)

                    toplevelCont = containerWidgetContainingPt(windowEvent.X, windowEvent.Y, Me, Me)
                    If (IsNothing(toplevelCont)) Then
                        toplevelCont = Me
                    End If

                    rectSelectObjects(toplevelCont)
                End If

                m_drawingSelRect = False
                ' Both corners return to (0,0), so nothing is drawn for the rectangle on the
                ' following Refresh.
                m_selPoint1 = New System.Drawing.Point
                m_selPoint2 = New System.Drawing.Point

                'update the widget ppg manager if any
                If m_numSelWidgets > 1 And Not IsNothing(m_widgetMgr) Then
                    ' With several widgets selected, the manager shows no single control and
                    ' becomes read-only.
                    widgetMgrSetControl(m_widgetMgr, Nothing, True)
                    m_widgetMgr.setReadOnly(True)
                End If

                Me.Refresh()
            End If
            ' Both command flags are cleared on every edit-mode release, whichever branch ran, so
            ' a later release cannot record a stale command.
            m_setTransCommand = False
            m_setScaleCommand = False
        End If
    End Sub

    '***************************************************************************************
    '*
    '* INTEREST: catch "mouse moving" events and change mouse cursor accordingly
    '*
    '***************************************************************************************
    Private Sub eventMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' In run mode, reports pointer movement. In edit mode, it either drives an active move,
        ' scale or rubber band, or only sets the cursor to preview what a press would do.
        Dim inside As Boolean
        Dim onEdge As Boolean
        Dim op As SCALE_OP
        Dim windowEvent As System.Drawing.Point
        ' curMouse keeps its value between calls. It holds the last reported position in the
        ' sender's own coordinates, shared by all senders, and starts at (-1,-1).
        Static curMouse As Point = New Point(-1, -1)

        If IsNothing(sender) Then
            Return
        End If

        If Not m_editMode Then
            ' A repeated MouseMove notification at an unchanged position is dropped without an
            ' event.
            If (e.X = curMouse.X And e.Y = curMouse.Y) Then
                Return
            End If

            ' A pending drag-drop starts on the next move only if the left button is still down.
            ' Either way the pending flag is cleared, so it fires at most once.
            If m_dragDropInvokePending Then
                m_dragDropInvokePending = False
                If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                    invokeStartDragDrop()
                End If
            End If

            windowEvent = sender.PointToScreen(New System.Drawing.Point(e.X, e.Y))
            windowEvent = PointToClient(windowEvent)
            handleEvent("MouseMoveEvent", m_name, sender.name, "", windowEvent.X, _
                        windowEvent.Y, 0, 0, False, False, False, Nothing, Nothing)

            ' The stored point is updated only after handleEvent has returned.
            curMouse = New Point(e.X, e.Y)
            Return
        End If

        'commit any pending form moves or resizes
        If (m_pendingFormMoveCmd) Then
            createWinMoveCommand()
        End If

        If (m_pendingFormResizeCmd) Then
            createWinScaleCommand()
        End If

        ' A move without the left button held ends translating and scaling, so a drag continues
        ' only while that button is down.
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            m_scaleOp = SCALE_OP.SCL_NONE
            m_translating = False
        End If

        ' m_curMouseLocation, m_dragPoint and m_selPoint1 are all compared in screen coordinates.
        m_curMouseLocation = sender.PointToScreen(New System.Drawing.Point(e.X, e.Y))
        ' With nothing selected the cursor stays default. While a rubber band is being drawn, its
        ' second corner follows the pointer in screen coordinates.
        If m_numSelWidgets = 0 Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If m_drawingSelRect Then
                m_selPoint2 = sender.PointToScreen(New System.Drawing.Point(e.X, e.Y))
                Me.Refresh()
            End If
        ElseIf m_translating Then
            ' Objects move by the change since the last move, and then m_dragPoint catches up. For
            ' example, m_dragPoint (100,50) with the pointer at (104,47) moves the selection by
            ' (4,-3) and sets m_dragPoint to (104,47).
            If ((m_curMouseLocation.X <> m_dragPoint.X) Or (m_curMouseLocation.Y <> m_dragPoint.Y)) Then
                translateObjects(m_curMouseLocation.X - m_dragPoint.X, m_curMouseLocation.Y - _
                                 m_dragPoint.Y, True)
                m_dragPoint = m_curMouseLocation

                'a nice side effect of this scheme is that when the mouse button is released, 
                'the last mosueMove event is assumed to have been dropped, therefore we need 
                'to re-render all dirty screen rects one more time.
                Me.Refresh()

                If Not IsNothing(m_widgetMgr) Then

                    'hack to help with repeating background in widget manager
                    m_widgetMgr.Refresh()
                End If
                ' The position and size fields of the property page follow every step of the drag.
                Call updateWidgetPpgPosAndSizeProps()
            End If
        ElseIf m_scaleOp <> SCALE_OP.SCL_NONE Then
            ' Scaling works in the same stepwise way, with m_selPoint1 as the reference point and
            ' m_scaleOp passed along with the change.
            If ((m_curMouseLocation.X <> m_selPoint1.X) Or (m_curMouseLocation.Y <> m_selPoint1.Y)) Then
                scaleObjects(m_scaleOp, m_numSelWidgets, m_selWidgets, m_curMouseLocation.X - _
                      m_selPoint1.X, m_curMouseLocation.Y - m_selPoint1.Y)
                m_selPoint1 = m_curMouseLocation

                'a hack to ensure that the end of the screen is properly re-rendered.  Don't know
                'exactly why this is necessary now.
                Me.Refresh()

                If Not IsNothing(m_widgetMgr) Then

                    'hack to help with repeating background in widget manager
                    m_widgetMgr.Refresh()
                End If

                'we are scaling or moving sm objs
                Call updateWidgetPpgPosAndSizeProps()
            End If
        Else
            ' rectSelected reports in op any scale handle under the pointer, and in inside and
            ' onEdge whether the pointer is within a widget and on its edge.
            rectSelected(e.X, e.Y, sender, op, inside, onEdge)
            ' The eight handles map to pan cursors by compass direction. They are checked before
            ' inside, so a handle takes priority over the widget body.
            If op = SCALE_OP.SCL_LEFT Then
                'left
                Me.Cursor = System.Windows.Forms.Cursors.PanWest
            ElseIf op = SCALE_OP.SCL_RIGHT Then
                'right
                Me.Cursor = System.Windows.Forms.Cursors.PanEast
            ElseIf op = SCALE_OP.SCL_BOTTOM Then
                'bottom
                Me.Cursor = System.Windows.Forms.Cursors.PanSouth
            ElseIf op = SCALE_OP.SCL_TOP Then
                'top
                Me.Cursor = System.Windows.Forms.Cursors.PanNorth
            ElseIf op = SCALE_OP.SCL_BOTTOMLEFT Then
                'bottomleft
                Me.Cursor = System.Windows.Forms.Cursors.PanSW
            ElseIf op = SCALE_OP.SCL_BOTTOMRIGHT Then
                'bottomright
                Me.Cursor = System.Windows.Forms.Cursors.PanSE
            ElseIf op = SCALE_OP.SCL_TOP_LEFT Then
                'topleft
                Me.Cursor = System.Windows.Forms.Cursors.PanNW
            ElseIf op = SCALE_OP.SCL_TOP_RIGHT Then
                'topright
                Me.Cursor = System.Windows.Forms.Cursors.PanNE
            ElseIf inside Then
                ' On a widget's edge the move cursor always shows, while in the interior it shows
                ' only when that widget is selected.
                If onEdge Then
                    Me.Cursor = System.Windows.Forms.Cursors.SizeAll
                Else
                    If widgetIsSelected(sender, m_numSelWidgets, m_selWidgets) Then
                        Me.Cursor = System.Windows.Forms.Cursors.SizeAll
                    Else
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                    End If
                End If
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reports wheel movement in run mode, passing the signed Delta as the seventh handleEvent
    ''' argument. On a standard wheel, one notch away from the user gives 120 and one toward the
    ''' user gives -120.
    ''' </summary>
    Private Sub mouseWheelEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim widget As System.Windows.Forms.Control
        Dim windowEvent As System.Drawing.Point
        Dim widgetText As String

        If IsNothing(sender) Then
            Return
        End If

        If m_editMode Then
            Return
        End If

        ' A zero delta carries no movement and sends nothing.
        If e.Delta = 0 Then
            Return
        End If

        widget = sender
        windowEvent = sender.PointToScreen(New System.Drawing.Point(e.X, e.Y))
        windowEvent = PointToClient(windowEvent)
        widgetText = getWidgetText(sender)

        handleEvent("MouseWheelEvent", m_name, sender.name, widgetText, windowEvent.X, _
                    windowEvent.Y, e.Delta, 0, False, False, False, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Edit mode ignores typed characters; its keys are handled in keyButtonDown.
    ''' </summary>
    Private Sub keyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If m_editMode Then
            Return
        End If

        'we do this to suppress the beep on return key or
        'tab key hogging
        e.Handled = False
        ' The character is kept for keyButtonUp, which reports it as the key code.
        m_pressedChar = e.KeyChar
    End Sub

    ''' <summary>
    ''' In run mode, reports the key as KeyPressedEvent. In edit mode, runs the keyboard commands:
    ''' deletes and nudges are recorded as executed commands, and Ctrl+Z and Ctrl+Y add undo and
    ''' redo requests to the same list.
    ''' </summary>
    Private Sub keyButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim key As Integer
        Dim xOffset As Integer
        Dim yOffset As Integer

        If Not m_editMode Then

            ' KeyPress follows KeyDown, so a stored character belongs to an earlier key: it is
            ' dropped, and keyButtonUp reports this key's own character.
            m_pressedChar = Nothing
            ' KeyCode excludes the modifier flags, so Ctrl+A and A report the same value, and the
            ' three Boolean arguments are passed as False. The key goes in the eighth argument,
            ' with the screen MousePosition as the coordinates.
            key = e.KeyCode

            handleEvent("KeyPressedEvent", m_name, sender.name, "", MousePosition.X, _
                        MousePosition.Y, 0, key, False, False, False, Nothing, Nothing)

            Return
        End If

        'commit any pending form moves or resizes
        If (m_pendingFormMoveCmd) Then
            createWinMoveCommand()
        End If

        If (m_pendingFormResizeCmd) Then
            createWinScaleCommand()
        End If

        'we do not want to trap these keys unless they provide a command
        'key to us
        If (e.KeyCode = VIRT_KEY_SHIFT) Then
            ' A bare Shift, Ctrl or Alt press does nothing by itself; modifiers matter only
            ' through e.Control and e.Alt on the keys below.
            Return
        End If

        If (e.KeyCode = VIRT_KEY_CTRL) Then
            Return
        End If

        If (e.KeyCode = VIRT_KEY_ALT) Then
            Return
        End If

        'delete
        If (e.KeyCode = Keys.Delete) Then
            ' Delete with nothing selected is ignored.
            If m_numSelWidgets = 0 Then
                Return
            End If

            'set this to ensure that we do not accidentally create a move command
            If Not IsNothing(m_widgetMgr) Then
                widgetMgrSetControl(m_widgetMgr, Nothing, True)
            End If

            'first, ensure that we store the current descs of the widgets for our
            'forward command
            m_wFormCmd.mCmd = WFORM_CMD.CMD_DEL_WIDGETS
            ' The current descriptions are captured before deleteObjects runs and newDescs is set
            ' to Nothing, so the command holds only the before-state of the deleted widgets.
            collectWidgetDescForCmd(WFORM_CMD.CMD_DEL_WIDGETS, m_wFormCmd.curDescs, m_selWidgets, m_numSelWidgets)
            m_wFormCmd.newDescs = Nothing
            m_wFormCmd.numWidgets = m_numSelWidgets

            'add a delete command and execute it
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
            deleteObjects()
            Me.Refresh()
            'c
        ElseIf e.KeyCode = Keys.C Then
            ' Any C press clears the cut flag, so a later paste keeps the copy buffer for reuse.
            ' The flag is cleared even when nothing is selected.
            m_cutCopyObjects = False
            If m_numSelWidgets = 0 Then
                Return
            End If
            If (e.Control) Then
                copySelection()
            End If
            'Empty out the clipboard
            Clipboard.SetDataObject("")
            'x
        ElseIf e.KeyCode = Keys.X Then
            If m_numSelWidgets = 0 Then
                Return
            End If

            If (e.Control) Then
                copySelection()
                ' Marking the copy as a cut makes the next V press empty the copy buffer after
                ' pasting.
                m_cutCopyObjects = True
            End If

            'v
        ElseIf e.KeyCode = Keys.V Then
            If (e.Control) Then
                pasteCopySelection()
            End If

            ' After cut objects are pasted, the copy buffer and its count are emptied and the cut
            ' flag is reset, so another paste adds nothing.
            If (m_cutCopyObjects) Then
                Erase m_copyObjects
                m_numCopyObjects = 0
                m_cutCopyObjects = False
            End If

            Me.Refresh()

            'update the widget ppg manager if any
            If Not IsNothing(m_widgetMgr) Then

                ' Exactly one selected widget makes the property page editable for it; zero or
                ' several leave it read-only.
                If (m_numSelWidgets = 1) Then
                    m_widgetMgr.setReadOnly(False)
                    m_ppgWidget = m_selWidgets(0)
                    Call updateWidgetPpg(True)
                Else
                    m_widgetMgr.setReadOnly(True)
                    Call updateWidgetPpg(False)
                End If

                ' Focus is put back on the form after the property page update.
                Me.Focus()
            End If
            'left
        ElseIf e.KeyCode = Keys.Left Then
            If m_numSelWidgets = 0 Then
                Return
            End If

            ' Ctrl moves by 1 pixel and Alt by ALT_OBJ_MOVE (10). With neither held the offset stays 0.
            If (e.Control) Then
                xOffset = -1
            ElseIf (e.Alt) Then
                xOffset = -ALT_OBJ_MOVE
            End If

            ' m_startDrag is set as a left press would set it, and then translateObjects shifts
            ' every selected widget by the offset. For example, Alt+Left moves each one
            ' ALT_OBJ_MOVE pixels left, after which one executed move command is recorded.
            m_startDrag = True
            translateObjects(xOffset, 0, True)

            'store the latest descs into the round trip wFormCmd void already collected
            'during execution of mouse click
            collectWidgetDescForCmd(WFORM_CMD.CMD_TRANS_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, m_numSelWidgets)

            'setup for torn off window request
            m_wFormCmd.numWidgets = m_numSelWidgets

            'add a move widgets command and execute it
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
            Refresh()

            Call updateWidgetPpgPosAndSizeProps()

            'up
        ElseIf e.KeyCode = Keys.Up Then
            If m_numSelWidgets = 0 Then
                Return
            End If

            If (e.Control) Then
                yOffset = -1
            ElseIf (e.Alt) Then
                yOffset = -ALT_OBJ_MOVE
            End If

            m_startDrag = True
            ' Same sequence as Left, on the vertical axis; form y grows downward, so Up uses a
            ' negative offset.
            translateObjects(0, yOffset, True)

            'store the latest descs into the round trip wFormCmd void already collected
            'during execution of mouse click
            collectWidgetDescForCmd(WFORM_CMD.CMD_TRANS_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, m_numSelWidgets)

            'setup for torn off window request
            m_wFormCmd.numWidgets = m_numSelWidgets

            'add a move widgets command and execute it
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
            'draw the invalidated screen portions
            Refresh()

            Call updateWidgetPpgPosAndSizeProps()

            'right
        ElseIf e.KeyCode = Keys.Right Then
            If m_numSelWidgets = 0 Then
                Return
            End If

            If (e.Control) Then
                xOffset = 1
            ElseIf (e.Alt) Then
                xOffset = ALT_OBJ_MOVE
            End If

            m_startDrag = True
            ' Same sequence as Left, with a positive x offset.
            translateObjects(xOffset, 0, True)

            'store the latest descs into the round trip wFormCmd void already collected
            'during execution of mouse click
            collectWidgetDescForCmd(WFORM_CMD.CMD_TRANS_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, m_numSelWidgets)

            'setup for torn off window request
            m_wFormCmd.numWidgets = m_numSelWidgets

            'add a move widgets command and execute it
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
            'draw the invalidated screen portions
            Me.Refresh()

            Call updateWidgetPpgPosAndSizeProps()
            'down
        ElseIf e.KeyCode = Keys.Down Then
            If m_numSelWidgets = 0 Then
                Return
            End If

            If (e.Control) Then
                yOffset = 1
            ElseIf (e.Alt) Then
                yOffset = ALT_OBJ_MOVE
            End If

            m_startDrag = True
            ' A positive y offset moves the widgets down the form.
            translateObjects(0, yOffset, True)

            'store the latest descs into the round trip wFormCmd void already collected
            'during execution of mouse click
            collectWidgetDescForCmd(WFORM_CMD.CMD_TRANS_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, m_numSelWidgets)

            'setup for torn off window request
            m_wFormCmd.numWidgets = m_numSelWidgets

            'add a move widgets command and execute it
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
            'draw the invalidated screen portions
            Me.Refresh()

            Call updateWidgetPpgPosAndSizeProps()
            'tab
        ElseIf e.KeyCode = Keys.Tab Then
            If (e.Control) Then
                ' Ctrl+Tab is passed to widgetTabSelect; a plain Tab does nothing here.
                Call widgetTabSelect()
            End If
            'z
        ElseIf e.KeyCode = Keys.Z Then
            If (e.Control) Then
                ' Undo and redo are added as CMD_TYPE_UNDO and CMD_TYPE_REDO entries in the same
                ' command list as executed commands, with m_wFormCmd passed along.
                addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_UNDO, Me.Name, m_wFormCmd)
            End If
            'y
        ElseIf e.KeyCode = Keys.Y Then
            If (e.Control) Then
                addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_REDO, Me.Name, m_wFormCmd)
            End If
        End If

    End Sub

    ' Mono's forms take arrow keys to move the focus even with Ctrl or Alt held, so the key goes no
    ' further; Windows leaves those to the focused widget, whose KeyDown nudges the selection.
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Any key combined with Ctrl or Alt returns False without calling the base class, so it is
        ' not consumed as a dialog key and reaches the KeyDown handlers. All other keys, including
        ' plain arrows and Tab, get the base behavior.
        If (keyData And (Keys.Control Or Keys.Alt)) <> Keys.None Then Return False
        Return MyBase.ProcessDialogKey(keyData)
    End Function

End Class
