' Routes named window events to registered callbacks and handles the form's edit-mode and
' widget-naming state. An event name is mapped to a slot index, and that slot's registered entries
' are matched against the object name by their scope. Consuming entries are tried first and the
' first match stops dispatch; otherwise every matching non-consuming entry runs and the event then
' also reaches winEventHandler. The callback lists, m_disableEvents, m_editMode and the per-type
' widget counters are shared across these methods, and setEditMode swaps the counters in or out as
' editing starts or ends. The many empty overridable members are hooks for a subclass, with
' defaults that report an empty image or icon store.
Imports System
Imports System.ComponentModel
Imports System.Collections.CollectionBase
Imports System.Collections.ArrayList
Imports System.Reflection.BindingFlags
Imports System.Reflection.Assembly
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows
Imports System.Windows.Forms
Imports System.Math

Partial Public Class PD_WinForm
    Inherits Form

    ''' <summary>
    ''' Maps an event name to its slot in m_eventCallbackList by exact string comparison, one If per
    ''' known name, so "TimerEvent" yields WINEVENT.WINEVENT_TIMER.
    ''' </summary>
    Private Function findEvtCallbackListIndex(ByVal eventTypeName As String) As Integer
        If (eventTypeName = "MouseMoveEvent") Then Return WINEVENT.WINEVENT_MOUSE_MOVE
        If (eventTypeName = "LeftMouseButtonDownEvent") Then Return WINEVENT.WINEVENT_MOUSE_LEFT_DOWN
        If (eventTypeName = "LeftMouseButtonUpEvent") Then Return WINEVENT.WINEVENT_MOUSE_LEFT_UP
        If (eventTypeName = "LeftMouseDblClickEvent") Then Return WINEVENT.WINEVENT_MOUSE_LEFT_DBL_CLICK
        If (eventTypeName = "MiddleMouseButtonDownEvent") Then Return WINEVENT.WINEVENT_MOUSE_MIDDLE_DOWN
        If (eventTypeName = "MiddleMouseButtonUpEvent") Then Return WINEVENT.WINEVENT_MOUSE_MIDDLE_UP
        If (eventTypeName = "RightMouseButtonDownEvent") Then Return WINEVENT.WINEVENT_MOUSE_RIGHT_DOWN
        If (eventTypeName = "RightMouseButtonUpEvent") Then Return WINEVENT.WINEVENT_MOUSE_RIGHT_UP
        If (eventTypeName = "MouseWheelEvent") Then Return WINEVENT.WINEVENT_MOUSE_WHEEL
        If (eventTypeName = "KeyPressedEvent") Then Return WINEVENT.WINEVENT_KEY_PRESSED
        If (eventTypeName = "KeyReleasedEvent") Then Return WINEVENT.WINEVENT_KEY_RELEASED
        If (eventTypeName = "RefreshEvent") Then Return WINEVENT.WINEVENT_REFRESH
        If (eventTypeName = "DragDropEvent") Then Return WINEVENT.WINEVENT_DRAG_DROP
        If (eventTypeName = "DragDropEventResult") Then Return WINEVENT.WINEVENT_DRAG_DROP_RESULT
        If (eventTypeName = "FormMovedEvent") Then Return WINEVENT.WINEVENT_FORM_MOVED
        If (eventTypeName = "FormResizedEvent") Then Return WINEVENT.WINEVENT_FORM_RESIZED
        If (eventTypeName = "SelectionChangedEvent") Then Return WINEVENT.WINEVENT_SELECTION_CHANGED
        If (eventTypeName = "StateChangedEvent") Then Return WINEVENT.WINEVENT_STATE_CHANGED
        If (eventTypeName = "CheckedChangedEvent") Then Return WINEVENT.WINEVENT_CHECKED_CHANGED
        If (eventTypeName = "LinkClickedEvent") Then Return WINEVENT.WINEVENT_LINK_CLICKED
        If (eventTypeName = "ContextMenuEvent") Then Return WINEVENT.WINEVENT_CONTEXT_MENU
        If (eventTypeName = "FormCloseRequestEvent") Then Return WINEVENT.WINEVENT_FORM_CLOSE_REQUEST
        If (eventTypeName = "FormClosedEvent") Then Return WINEVENT.WINEVENT_FORM_CLOSED
        If (eventTypeName = "TimerEvent") Then Return WINEVENT.WINEVENT_TIMER
        If (eventTypeName = "CustomEvent") Then Return WINEVENT.WINEVENT_CUSTOM
        ' Unknown names give -1, which handleEventCallback, addEventCallback and
        ' removeEventCallback all treat as "no slot" and reject.
        Return (-1)
    End Function

    ''' <summary>
    ''' Runs two passes over the slot's entries. The first pass looks only at consuming entries and
    ''' returns True on the first match after calling winEventCallback. The second pass calls every
    ''' matching non-consuming entry and returns False, so handleEvent still goes on to
    ''' winEventHandler.
    ''' </summary>
    Private Function handleEventCallback( _
        ByVal eventID As String, _
        ByVal formName As String, _
        ByVal objectName As String, _
        ByVal selection As String, _
        ByVal mouseX As Integer, _
        ByVal mouseY As Integer, _
        ByVal mouseWheel As Integer, _
        ByVal keyCode As Integer, _
        ByVal shift As Boolean, _
        ByVal ctrl As Boolean, _
        ByVal alt As Boolean, _
        ByVal auxData1 As String, _
        ByVal auxData2 As String) As Boolean

        Dim idx As Integer = findEvtCallbackListIndex(eventID)
        ' The index must fall inside the WINEVENT range before it is used to index the list array.
        If ((idx < 0) Or idx >= WINEVENT.WINEVENT_DIM) Then Return False
        ' The lists stay Nothing until initEvtCallbackLists has run, and in that case no callback
        ' can fire.
        If (IsNothing(m_eventCallbackList) = True) Then Return False

        ' The count comes from num, not from the array length, because the add and remove methods
        ' keep one spare slot in cbList.
        Dim len As Integer = m_eventCallbackList(idx).num
        If (len <= 0) Then Return False

        Dim i As Integer

        For i = 0 To len - 1
            If (m_eventCallbackList(idx).cbList(i).consume = True) Then
                Dim result As Boolean = False

                Dim name As String = m_eventCallbackList(idx).cbList(i).widgetName
                ' An entry registered with an empty widget name matches events from any object.
                If (PD_WinFormTools.stringEmpty(name)) Then
                    result = True
                ElseIf (m_eventCallbackList(idx).cbList(i).scope = WINEVT_SCOPE.EXACT_MATCH) Then
                    If (name = objectName) Then result = True
                ElseIf (m_eventCallbackList(idx).cbList(i).scope = WINEVT_SCOPE.PARTIAL_MATCH) Then
                    ' Partial match is a prefix test, so a registered name "Button" matches
                    ' "Button3" because IndexOf returns 0.
                    If (objectName.IndexOf(name) = 0) Then result = True
                ElseIf (m_eventCallbackList(idx).cbList(i).scope = WINEVT_SCOPE.CONTAINER) Then
                    ' Container scope looks up the widget that raised the event and asks
                    ' PD_WidgetTools whether the registered widget contains it.
                    result = PD_WidgetTools.isWidgetContainer(name, PD_WidgetTools.nameToWidget(objectName, Me, Me))
                End If
                ' Entries are checked in registration order, so among consuming entries the
                ' earliest registered match wins.
                If (result = True) Then
                    winEventCallback( _
                        m_eventCallbackList(idx).cbList(i).compName, _
                        eventID, _
                        formName, _
                        objectName, _
                        selection, _
                        mouseX, _
                        mouseY, _
                        mouseWheel, _
                        keyCode, _
                        shift, _
                        ctrl, _
                        alt, _
                        auxData1, _
                        auxData2)
                    Return True
                End If
            End If
        Next i

        ' Every matching non-consuming entry is called, again in registration order. None of them
        ' stops the loop.
        For i = 0 To len - 1
            If (m_eventCallbackList(idx).cbList(i).consume = False) Then
                Dim result As Boolean = False

                Dim name As String = m_eventCallbackList(idx).cbList(i).widgetName
                If (PD_WinFormTools.stringEmpty(name)) Then
                    result = True
                ElseIf (m_eventCallbackList(idx).cbList(i).scope = WINEVT_SCOPE.EXACT_MATCH) Then
                    If (name = objectName) Then result = True
                ElseIf (m_eventCallbackList(idx).cbList(i).scope = WINEVT_SCOPE.PARTIAL_MATCH) Then
                    If (objectName.IndexOf(name) = 0) Then result = True
                ElseIf (m_eventCallbackList(idx).cbList(i).scope = WINEVT_SCOPE.CONTAINER) Then
                    result = PD_WidgetTools.isWidgetContainer(name, PD_WidgetTools.nameToWidget(objectName, Me, Me))
                End If
                If (result = True) Then
                    winEventCallback( _
                        m_eventCallbackList(idx).cbList(i).compName, _
                        eventID, _
                        formName, _
                        objectName, _
                        selection, _
                        mouseX, _
                        mouseY, _
                        mouseWheel, _
                        keyCode, _
                        shift, _
                        ctrl, _
                        alt, _
                        auxData1, _
                        auxData2)
                End If
            End If
        Next i

        ' The result is False even when non-consuming callbacks ran, so the default handler still
        ' sees the event.
        Return False
    End Function


    ''' <summary>
    ''' Walks the control tree depth-first and forces each child control to Enabled and Visible. The
    ''' control passed in is left unchanged, which is why setEditMode sets Me.Enabled separately.
    ''' </summary>
    Private Sub resetEnabledAndVisible(ByVal ctrl As Control)
        If (IsNothing(ctrl)) Then Return
        If (IsNothing(ctrl.Controls)) Then Return

        Dim len As Integer = ctrl.Controls.Count
        If (len <= 0) Then Return

        Dim i As Integer
        Dim nextControl As Control

        ' The count is read once before the loop, so it assumes the child collection is not
        ' changed during the walk.
        For i = 0 To len - 1
            nextControl = ctrl.Controls.Item(i)
            nextControl.Enabled = True
            nextControl.Visible = True
            resetEnabledAndVisible(nextControl)
        Next i

    End Sub

    ''' <summary>
    ''' A pending window move or resize is turned into a command when the form loses focus.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        If (m_pendingFormMoveCmd = True) Then
            createWinMoveCommand()
        End If
        If (m_pendingFormResizeCmd = True) Then
            createWinScaleCommand()
        End If
    End Sub

    ''' <summary>
    ''' Outside edit mode, each repaint is raised as a RefreshEvent, with the form name used as both
    ''' form and object. In edit mode it draws the selection markers and then any rubber-band
    ''' rectangle.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        If (m_editMode = False) Then
            handleEvent("RefreshEvent", m_name, m_name, "", 0, 0, 0, 0, False, False, False, Nothing, Nothing)
            Return
        End If
        drawSelectionRectangle(Nothing, e.Graphics)
        If ((m_drawingSelRect = True) And (IsNothing(m_selPoint1) = False) And (IsNothing(m_selPoint2) = False)) Then
            ' The rectangle is built from the two selection corners, which are turned into client
            ' coordinates with PointToClient. For example, corners (100,50) and (40,80) give the
            ' top-left corner (40,50) and a size of 60 by 30.
            Dim xx As Integer = Min(m_selPoint1.X, m_selPoint2.X)
            Dim yy As Integer = Min(m_selPoint1.Y, m_selPoint2.Y)
            Dim pTL As Point = Me.PointToClient(New Point(xx, yy))
            Dim r As New Rectangle( _
                Min(pTL.X, pTL.X), _
                Min(pTL.Y, pTL.Y), _
                Abs(m_selPoint1.X - m_selPoint2.X), _
                Abs(m_selPoint1.Y - m_selPoint2.Y) _
                )
            e.Graphics.DrawRectangle(m_whiteColor, r)
        End If
    End Sub

    ''' <summary>
    ''' Empty hook that receives form commands, such as the executed property edit built by
    ''' addEditPropCommand.
    ''' </summary>
    Protected Overridable Overloads Sub addWinFormCommand(ByVal cmdType As WFORM_CMD_TYPE, ByVal formName As String, ByRef cmd As WFORM_CMD_STRUCT)
    End Sub

    ''' <summary>
    ''' Empty default target for events that no consuming callback claimed; handleEvent calls it
    ''' last.
    ''' </summary>
    Protected Overridable Overloads Sub winEventHandler( _
        ByVal eventID As String, _
        ByVal formName As String, _
        ByVal objectName As String, _
        ByVal selection As String, _
        ByVal mouseX As Integer, _
        ByVal mouseY As Integer, _
        ByVal mouseWheel As Integer, _
        ByVal keyCode As Integer, _
        ByVal shift As Boolean, _
        ByVal ctrl As Boolean, _
        ByVal alt As Boolean, _
        ByVal auxData1 As String, _
        ByVal auxData2 As String)
    End Sub

    ''' <summary>
    ''' Empty hook that is called once per matched registration, with that entry's compName first.
    ''' </summary>
    Protected Overridable Overloads Sub winEventCallback( _
        ByVal compName As String, _
        ByVal eventID As String, _
        ByVal formName As String, _
        ByVal objectName As String, _
        ByVal selection As String, _
        ByVal mouseX As Integer, _
        ByVal mouseY As Integer, _
        ByVal mouseWheel As Integer, _
        ByVal keyCode As Integer, _
        ByVal shift As Boolean, _
        ByVal ctrl As Boolean, _
        ByVal alt As Boolean, _
        ByVal auxData1 As String, _
        ByVal auxData2 As String)
    End Sub

    ''' <summary>
    ''' Empty hook called by addEditPropCommand whenever a "Name" property is edited.
    ''' </summary>
    Protected Overridable Overloads Sub winWidgetNameChanged(ByVal formName As String, ByVal oldName As String, ByVal newName As String)
    End Sub

    ''' <summary>
    ''' Output hook with an empty default.
    ''' </summary>
    Public Overridable Overloads Sub cout(ByVal str As String)
    End Sub

    ''' <summary>
    ''' The image store defaults describe an empty store: a count of 0, handles of -1, Nothing for
    ''' lookups, False for deletes, and True for an add with an explicit handle.
    ''' </summary>
    Public Overridable Function getNumImagesInImageDepository() As Integer
        Return 0
    End Function

    Public Overridable Overloads Function addImageToImageDepository(ByVal img As Image) As Integer
        Return (-1)
    End Function

    Public Overridable Overloads Function addImageToImageDepository(ByVal img As Image, ByVal imgHandle As Integer) As Boolean
        Return True
    End Function

    Public Overridable Overloads Function getImageFromImageDepository(ByVal imgHandle As Integer) As Image
        Return Nothing
    End Function

    Public Overridable Overloads Function getImageHandleFromImageDepository(ByVal img As Image) As Integer
        Return (-1)
    End Function

    Public Overridable Overloads Function getImageHandleFromListIndex(ByVal index As Integer) As Integer
        Return (-1)
    End Function

    Public Overridable Overloads Function deleteImageFromImageDepository(ByVal imgHandle As Integer, ByVal dispose As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Overloads Function deleteImageFromImageDepository(ByVal img As Image, ByVal dispose As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Overloads Function deleteAllImagesFromImageDepository(ByVal dispose As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The image-list store default has no entries, so a lookup by index reports False and leaves
    ''' the ByRef outputs unchanged.
    ''' </summary>
    Public Overridable Function getNumImageListsInImageListDepository() As Integer
        Return 0
    End Function

    Public Overridable Overloads Function getImageListEntryFromImageListDepository(ByVal index As Integer, ByRef imgList As ImageList, ByRef name As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The icon store defaults mirror the image store: a count of 0, handles of -1, Nothing for
    ''' lookups, False for deletes, and True for an add with an explicit handle.
    ''' </summary>
    Public Overridable Function getNumIconsInIconDepository() As Integer
        Return 0
    End Function

    Public Overridable Overloads Function addIconToIconDepository(ByVal ic As Icon) As Integer
        Return (-1)
    End Function

    Public Overridable Overloads Function addIconToIconDepository(ByVal ic As Icon, ByVal imgHandle As Integer) As Boolean
        Return True
    End Function

    Public Overridable Overloads Function getIconFromIconDepository(ByVal icHandle As Integer) As Icon
        Return Nothing
    End Function

    Public Overridable Overloads Function getIconHandleFromIconDepository(ByVal ic As Icon) As Integer
        Return (-1)
    End Function

    Public Overridable Overloads Function getIconHandleFromListIndex(ByVal index As Integer) As Integer
        Return (-1)
    End Function

    Public Overridable Overloads Function deleteIconFromIconDepository(ByVal ic As Integer, ByVal dispose As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Overloads Function deleteIconFromIconDepository(ByVal ic As Icon, ByVal dispose As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Overloads Function deleteAllIconsFromIconDepository(ByVal dispose As Boolean) As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Builds a temporary form, disposed by Using, only to compare the given image with that form's
    ''' grid image through PD_WinTools.imagesEqual. A Nothing image returns False before any form is
    ''' built.
    ''' </summary>
    Public Shared Function imageIsDefBackgroundImage(ByVal img As Image) As Boolean
        If (IsNothing(img) = True) Then Return False
        Using f As New PD_WinForm
            If (IsNothing(f) = True) Then Return False
            If (PD_WinTools.imagesEqual(img, f.getGridImage())) Then Return True
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Fills the client area with the back color through a temporary Graphics object, which is
    ''' disposed afterward. This drawing is not kept, so the next OnPaint draws over it.
    ''' </summary>
    Public Sub clear()
        Dim g As System.Drawing.Graphics
        g = Me.CreateGraphics()
        If (IsNothing(g)) Then Return
        g.Clear(Me.BackColor)
        g.Dispose()
    End Sub

    Public Function getCursor() As Cursor
        Return Me.Cursor
    End Function

    Public Sub setCursor(ByVal cur As Cursor)
        Me.Cursor = cur
    End Sub

    Public Function getGridImage() As Image
        Return m_gridImage
    End Function

    ''' <summary>
    ''' Builds a name from the type name plus that type's counter, and raises the counter after
    ''' every try until no widget on the form has the name. For example, with the Button counter at
    ''' 3 and Button3 taken, it returns Button4 and leaves the counter at 5. A type not in the list,
    ''' or Nothing, returns Nothing.
    ''' </summary>
    Public Function getUniqueWidgetName(ByVal wType As String) As String
        If (IsNothing(wType)) Then Return Nothing
        Dim w As Integer

        If (wType = "Button") Then
            w = COUNTER.COUNTER_BUTTON
        ElseIf (wType = "CheckBox") Then
            w = COUNTER.COUNTER_CHECKBOX
        ElseIf (wType = "ComboBox") Then
            w = COUNTER.COUNTER_COMBOBOX
        ElseIf (wType = "DataGrid") Then
            w = COUNTER.COUNTER_DATAGRID
        ElseIf (wType = "GroupBox") Then
            w = COUNTER.COUNTER_GROUPBOX
        ElseIf (wType = "Label") Then
            w = COUNTER.COUNTER_LABEL
        ElseIf (wType = "ListBox") Then
            w = COUNTER.COUNTER_LISTBOX
        ElseIf (wType = "ListView") Then
            w = COUNTER.COUNTER_LISTVIEW
        ElseIf (wType = "MonthCalendar") Then
            w = COUNTER.COUNTER_MONTHCALENDAR
        ElseIf (wType = "NumericUpDown") Then
            w = COUNTER.COUNTER_NUMERICUPDOWN
        ElseIf (wType = "Panel") Then
            w = COUNTER.COUNTER_PANEL
        ElseIf (wType = "PictureBox") Then
            w = COUNTER.COUNTER_PICTUREBOX
        ElseIf (wType = "ProgressBar") Then
            w = COUNTER.COUNTER_PROGRESSBAR
        ElseIf (wType = "RadioButton") Then
            w = COUNTER.COUNTER_RADIOBUTTON
        ElseIf (wType = "RichTextBox") Then
            w = COUNTER.COUNTER_RICHTEXTBOX
        ElseIf (wType = "Splitter") Then
            w = COUNTER.COUNTER_SPLITTER
        ElseIf (wType = "StatusBar") Then
            w = COUNTER.COUNTER_STATUSBAR
        ElseIf (wType = "TabControl") Then
            w = COUNTER.COUNTER_TABCONTROL
        ElseIf (wType = "TabPage") Then
            w = COUNTER.COUNTER_TABPAGE
        ElseIf (wType = "TextBox") Then
            w = COUNTER.COUNTER_TEXTBOX
        ElseIf (wType = "ToolBar") Then
            w = COUNTER.COUNTER_TOOLBAR
        ElseIf (wType = "TrackBar") Then
            w = COUNTER.COUNTER_TRACKBAR
        ElseIf (wType = "TreeView") Then
            w = COUNTER.COUNTER_TREEVIEW
        ElseIf (wType = "AxWebBrowser") Then
            w = COUNTER.COUNTER_AXWEBBROWSER
        Else
            Return Nothing
        End If

        Dim s As String = Nothing
        Dim done As Boolean = False
        While (done = False)
            ' The counter is raised even for a name that is taken, so it always ends one past the
            ' number it returned.
            s = wType & m_counters(w)
            m_counters(w) += 1
            If (IsNothing(PD_WidgetTools.nameToWidget(s, Me, Me))) Then done = True
        End While

        Return s
    End Function

    ''' <summary>
    ''' Gets the control's type name from PD_WidgetTools and reuses the string overload, so an
    ''' unlisted control type yields Nothing.
    ''' </summary>
    Public Function getUniqueWidgetName(ByVal w As Control) As String
        Return getUniqueWidgetName(PD_WidgetTools.getWidgetTypeName(w))
    End Function

    Public Sub setTopMost(ByVal top As Boolean)
        Me.TopMost() = top
    End Sub

    Public Function getEditMode() As Boolean
        Return m_editMode
    End Function


    ''' <summary>
    ''' Turning editing on shows the grid only if the form has no background image of its own,
    ''' restores the widget counters and re-enables every control. Turning it off removes the
    ''' background only if it is the grid image, closes and disposes the widget manager, clears the
    ''' selection and saves the counters with copyWidgetCounters.
    ''' </summary>
    Public Sub setEditMode(ByVal mode As Boolean)
        m_editMode = mode
        If (m_editMode = True) Then
            If (IsNothing(Me.BackgroundImage) = True) Then
                Me.BackgroundImage = m_gridImage
            End If
            restoreWidgetCounters()
            Me.Enabled = True
            resetEnabledAndVisible(Me)
        Else
            If (Me.BackgroundImage Is m_gridImage) Then
                Me.BackgroundImage = Nothing
            End If
            If (IsNothing(m_widgetMgr) = False) Then
                ' The close handler is cleared before Close is called on the widget manager, which
                ' is then disposed and dropped.
                m_widgetMgr.setPpgCloseEventHandler(Nothing)
                m_widgetMgr.Close()
                m_widgetMgr.Dispose()
                m_widgetMgr = Nothing
            End If
            PD_WidgetTools.clearWidgetSelList(m_numSelWidgets, m_selWidgets)
            m_selPoint1 = New Point
            m_selPoint2 = New Point
            copyWidgetCounters()
        End If
    End Sub

    ''' <summary>
    ''' Removes every registration by rebuilding all slot lists through initEvtCallbackLists.
    ''' </summary>
    Public Sub clearEventCallbacks()
        initEvtCallbackLists()
    End Sub

    ''' <summary>
    ''' Appends one registration to the event's slot without checking for duplicates, so an
    ''' identical entry added twice is stored twice. An unknown event name is ignored silently.
    ''' </summary>
    Public Sub addEventCallback(ByVal compName As String, _
                                ByVal evtTypeName As String, _
                                ByVal widgetName As String, _
                                ByVal scope As String, _
                                ByVal consume As Boolean)
        Dim idx As Integer = findEvtCallbackListIndex(evtTypeName)
        If ((idx < 0) Or idx >= WINEVENT.WINEVENT_DIM) Then Return

        Dim len As Integer = m_eventCallbackList(idx).num
        ' An empty list gets two elements, and ReDim Preserve to len+1 keeps one slot spare. For
        ' example, with num at 2 the array grows to upper bound 3, the entry is written at index
        ' 2, and num becomes 3.
        If (len = 0) Then
            ReDim m_eventCallbackList(idx).cbList(1)
        Else
            ReDim Preserve m_eventCallbackList(idx).cbList(len + 1)
        End If
        m_eventCallbackList(idx).cbList(len).compName = compName
        m_eventCallbackList(idx).cbList(len).widgetName = widgetName
        m_eventCallbackList(idx).cbList(len).consume = consume
        ' Scope text other than "Partial Match" or "Container", including Nothing, falls back to
        ' exact match.
        If (scope = "Partial Match") Then
            m_eventCallbackList(idx).cbList(len).scope = WINEVT_SCOPE.PARTIAL_MATCH
        ElseIf (scope = "Container") Then
            m_eventCallbackList(idx).cbList(len).scope = WINEVT_SCOPE.CONTAINER
        Else
            m_eventCallbackList(idx).cbList(len).scope = WINEVT_SCOPE.EXACT_MATCH
        End If
        m_eventCallbackList(idx).num = len + 1
    End Sub

    ''' <summary>
    ''' Removes the first entry whose compName, widgetName and consume all match. The scope argument
    ''' is not compared, so entries that differ only in scope are treated as the same.
    ''' </summary>
    Public Function removeEventCallback(ByVal compName As String, _
                                        ByVal evtTypeName As String, _
                                        ByVal widgetName As String, _
                                        ByVal scope As String, _
                                        ByVal consume As Boolean) As Boolean
        Dim idx As Integer = findEvtCallbackListIndex(evtTypeName)
        If ((idx < 0) Or idx >= 25) Then Return False

        Dim len As Integer = m_eventCallbackList(idx).num
        Dim savIndex As Integer = -1
        Dim i As Integer

        For i = 0 To len - 1
            If (m_eventCallbackList(idx).cbList(i).compName = compName And _
                m_eventCallbackList(idx).cbList(i).widgetName = widgetName And _
                m_eventCallbackList(idx).cbList(i).consume = consume) Then

                savIndex = i
                ' Setting i to len makes the For loop end after this pass, so only the first match
                ' is recorded.
                i = len

            End If
        Next i
        If (savIndex < 0) Then Return False

        ' Removing the last entry sets the list to Nothing and num to 0, so the next add starts
        ' again from the empty case.
        If (len = 1) Then
            m_eventCallbackList(idx).num = 0
            m_eventCallbackList(idx).cbList = Nothing
            Return True
        End If

        ' The new array has len elements for len-1 entries, which keeps one spare slot. For
        ' example, removing index 1 of 3 copies entries 0 and 2 to positions 0 and 1, and num
        ' becomes 2.
        Dim tmpCblist(len - 1) As WINEVTCALLBACK
        Dim j As Integer

        j = 0
        For i = 0 To len - 1
            If (i <> savIndex) Then
                tmpCblist(j) = m_eventCallbackList(idx).cbList(i)
                j = j + 1
            End If
        Next i

        m_eventCallbackList(idx).num = len - 1
        m_eventCallbackList(idx).cbList = tmpCblist

        Return True
    End Function

    ''' <summary>
    ''' Events are stored as a disabled flag, so this getter and the setter below both invert it.
    ''' </summary>
    Public Function getEnableEvents() As Boolean
        Return (m_disableEvents = False)
    End Function

    Public Sub setEnableEvents(ByVal enable As Boolean)
        m_disableEvents = (enable = False)
    End Sub

    ''' <summary>
    ''' Main entry for all form events. Disabled events are dropped, registered callbacks run first,
    ''' and winEventHandler runs only if no consuming callback matched.
    ''' </summary>
    Public Sub handleEvent(ByVal eventID As String, _
                           ByVal formName As String, _
                           ByVal objectName As String, _
                           ByVal selection As String, _
                           ByVal mouseX As Integer, _
                           ByVal mouseY As Integer, _
                           ByVal mouseWheel As Integer, _
                           ByVal keyCode As Integer, _
                           ByVal shift As Boolean, _
                           ByVal ctrl As Boolean, _
                           ByVal alt As Boolean, _
                           ByVal auxData1 As String, _
                           ByVal auxData2 As String)
        If (m_disableEvents = True) Then Return
        If (handleEventCallback(eventID, formName, objectName, selection, mouseX, mouseY, mouseWheel, keyCode, shift, ctrl, alt, auxData1, auxData2) = True) Then Return
        winEventHandler(eventID, formName, objectName, selection, mouseX, mouseY, mouseWheel, keyCode, shift, ctrl, alt, auxData1, auxData2)
    End Sub

    ''' <summary>
    ''' Fills the shared m_wFormCmd with one before descriptor and one after descriptor per
    ''' property, then submits it as an executed command. Each property array must hold at least
    ''' numProps entries.
    ''' </summary>
    Public Sub addEditPropCommand(ByVal curWidgetName As String, ByVal newWidgetName As String, ByVal propName() As String, ByVal curPropValue() As String, ByVal newPropValue() As String, ByVal numProps As Integer)
        m_wFormCmd.mCmd = WFORM_CMD.CMD_EDIT_WIDGET_PROPS
        ' ReDim Preserve to numProps keeps numProps+1 elements, and only the first numProps are
        ' filled. Fields this method does not set keep their earlier values, because m_wFormCmd is
        ' reused across calls.
        ReDim Preserve m_wFormCmd.curDescs(numProps)
        If (IsNothing(m_wFormCmd.curDescs) = True) Then Return
        ReDim Preserve m_wFormCmd.newDescs(numProps)
        If (IsNothing(m_wFormCmd.newDescs) = True) Then Return
        m_wFormCmd.numWidgets = numProps

        Dim i As Integer
        For i = 0 To numProps - 1
            m_wFormCmd.curDescs(i).widgetName = curWidgetName
            m_wFormCmd.curDescs(i).prop.name = propName(i)
            m_wFormCmd.curDescs(i).prop.value = curPropValue(i)
            m_wFormCmd.newDescs(i).widgetName = newWidgetName
            m_wFormCmd.newDescs(i).prop.name = propName(i)
            m_wFormCmd.newDescs(i).prop.value = newPropValue(i)
            ' The rename is reported to winWidgetNameChanged under the form's Name before the
            ' command is handed to addWinFormCommand.
            If (propName(i) = "Name") Then winWidgetNameChanged(Me.Name, curWidgetName, newWidgetName)
        Next i
        addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)

    End Sub

End Class
