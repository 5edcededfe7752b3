' Replays recorded designer commands in both directions and gives outside callers access to the
' form's and its widgets' properties. The cmd overloads of undo and redo read one
' WFORM_CMD_STRUCT. They look up each widget by name, rebuild the selection buffer from the
' widgets they touch, and then either call deleteObjects or recreate widgets with addWidget and a
' saved property list. Undo restores curDescs, the state before the command, and redo applies
' newDescs, the state after it. Every property accessor follows one pattern: resolve a Control
' from a name or a windex path, obtain a PD_WidgetMgr with getWidgetMgr, bind it to the control,
' read or write, then Dispose it. Shared state includes m_editMode, m_disableEvents, the selection
' buffer, the cached form position and size fields, and m_gridImage.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Imports pdnetlayer.Stopwatch
Imports pdnetlayer.PD_NET
Imports pdnetlayer.PD_DATATYPES
Imports pdnetlayer.PD_DB_TYPES
Imports pdnetlayer.PD_WINDOW_VARIABLES

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form

    ' Form name

    'Widgets on form

    'widget select list

    ' Form background image

    ' Cmd buffer

    ' Prevous X,Y pos for form move

    ' Previous width and height for form size change

    ' **********************************************************
    '    Name: undo
    ' **********************************************************
    Public Sub undo(ByRef cmd As WFORM_CMD_STRUCT)
        Dim i As Integer
        Dim curWidget As Control
        Dim ctlEvents0 As Boolean

        ' Commands are only replayed in edit mode; otherwise the command is ignored and the cached
        ' form position and size are not updated either.
        If m_editMode = False Then
            Return
        End If

        'get number of widgets in this command
        Dim numWidgets As Integer
        numWidgets = cmd.numWidgets

        'clear the selection buffer
        clearWidgetSelList(m_numSelWidgets, m_selWidgets)

        ' The selection buffer has just been emptied, so after each case it holds exactly the
        ' widgets that case touched. The prop grid refresh at the end and any deleteObjects call
        ' work from that buffer.
        Select Case cmd.mCmd
            ' Reversing an add: the widgets named in newDescs are found and collected, and
            ' deleteObjects runs once after the loop so the whole batch is handled together. With
            ' zero widgets the loop is skipped but deleteObjects is still called.
            Case WFORM_CMD.CMD_ADD_WIDGETS
                For i = 0 To numWidgets - 1
                    ' nameToWidget searches from the form itself. Each loop tests the result
                    ' against Me before adding it to the selection buffer, so the form is never
                    ' put in the buffer.
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    ' A name that no longer resolves ends the whole undo at once. Later widgets,
                    ' deleteObjects, the cached position update and the refresh below are all
                    ' skipped.
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                deleteObjects()
            ' Reversing a delete: each widget is rebuilt from its saved curDescs entry, in
            ' curDescs order, under the parent named in that entry. Its saved property list is
            ' then reapplied so it regains its earlier state, not only its type and name.
            Case WFORM_CMD.CMD_DEL_WIDGETS
                For i = 0 To numWidgets - 1
                    addWidget(cmd.curDescs(i).parentWidgetName, cmd.curDescs(i).widgetType, cmd.curDescs(i).widgetName)
                    curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'set prop list
                    setWidgetPropertyList(curWidget, cmd.curDescs(i).propertyList)

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next
            ' Reversing a move: for this command the descriptor's x and y hold a location, and
            ' curDescs holds the positions from before the move.
            Case WFORM_CMD.CMD_TRANS_WIDGETS
                ' The caller's m_disableEvents value is saved and events are suppressed while
                ' controls are moved programmatically. The saved value, not False, is restored on
                ' every exit from this case, so nested suppression survives.
                ctlEvents0 = m_disableEvents
                m_disableEvents = True

                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        m_disableEvents = ctlEvents0
                        Return
                    End If

                    ' A curDescs entry with x=40, y=25 puts the control's top-left corner back at
                    ' (40, 25) in its parent's client coordinates.
                    curWidget.Location = New System.Drawing.Point(cmd.curDescs(i).x, cmd.curDescs(i).y)

                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                m_disableEvents = ctlEvents0
            ' Reversing a resize: here x and y mean width and height. An entry with x=120, y=30
            ' gives the control a Size of 120×30.
            Case WFORM_CMD.CMD_SCALE_WIDGETS
                ctlEvents0 = m_disableEvents
                m_disableEvents = True

                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        m_disableEvents = ctlEvents0
                        Return
                    End If

                    curWidget.Size = New System.Drawing.Size(cmd.curDescs(i).x, cmd.curDescs(i).y)

                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                m_disableEvents = ctlEvents0
            ' Reversing a property edit: each descriptor carries a single property, and the value
            ' in curDescs is the one from before the edit.
            Case WFORM_CMD.CMD_EDIT_WIDGET_PROPS
                For i = 0 To numWidgets - 1
                    ' The lookup uses the name the target carries now, which is the newDescs name.
                    ' After an edit to the Name property itself, that differs from curDescs, and
                    ' the undo sets it back.
                    If cmd.newDescs(i).widgetName = Me.Name Then
                        ' This is a form
                        removeFormEventHandlers()
                        ' Form handlers are detached while the old value is applied and reattached
                        ' afterwards. addFormEventHandlers uses AddHandler, which subscribes again
                        ' on every call, so the remove and add must stay paired to avoid duplicate
                        ' handlers.
                        setProperty(cmd.curDescs(i).prop.name, cmd.curDescs(i).prop.value)
                        ' If the restored property leaves the form without a background image, the
                        ' grid image is put back so the design surface still shows its grid.
                        If IsNothing(Me.BackgroundImage) Then
                            Me.BackgroundImage = m_gridImage
                        End If
                        addFormEventHandlers()
                    Else
                        ' This is a widget
                        curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                        If IsNothing(curWidget) Then
                            Return
                        End If

                        Dim windex() As Integer
                        ' setWidgetProperty addresses widgets by windex path, so the found control
                        ' is converted to its path first.
                        widgetToWindex(curWidget, Me, windex)
                        setWidgetProperty(windex, cmd.curDescs(i).prop.name, cmd.curDescs(i).prop)

                        'add widget to selList
                        If curWidget IsNot Me Then
                            addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                        End If
                    End If
                Next
            ' Reversing a paste is the same as reversing an add: the pasted widgets named in
            ' newDescs are collected, then deleteObjects is called.
            Case WFORM_CMD.CMD_PASTE_WIDGETS
                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                deleteObjects()
            ' Reversing a cut-paste takes two passes. The widgets now present under their newDescs
            ' names are collected and deleted first, then the curDescs widgets are recreated with
            ' their saved property lists.
            Case WFORM_CMD.CMD_CUT_PASTE_WIDGETS
                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                deleteObjects()

                '     end prePasteCutSelList

                '    start postPasteCutSelList

                For i = 0 To numWidgets - 1
                    ' The second pass runs only after deleteObjects, so the recreated widgets are
                    ' not in the buffer that was just deleted. They are collected into the emptied
                    ' buffer as they are rebuilt.
                    addWidget(cmd.curDescs(i).parentWidgetName, cmd.curDescs(i).widgetType, cmd.curDescs(i).widgetName)
                    curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'set prop list
                    setWidgetPropertyList(curWidget, cmd.curDescs(i).propertyList)

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

        End Select

            ' The form's current position and size are stored as the baseline used by the form
            ' move and size change tracking. A command that changed the form therefore does not
            ' leave stale values behind.
            m_curFormPosX = Me.Location.X
            m_curFormPosY = Me.Location.Y

            m_curFormSizeX = Me.Size.Width
            m_curFormSizeY = Me.Size.Height

            ' The form is repainted, and the widget manager's custom property grid is refreshed
            ' when a manager exists, so the grid reflects the rebuilt selection.
            Me.Refresh()

            If Not IsNothing(m_widgetMgr) Then
                m_widgetMgr.refreshCustomPropGrid()
            End If
    End Sub

    ' **********************************************************
    '    Name: redo
    ' **********************************************************
    Public Sub redo(ByRef cmd As WFORM_CMD_STRUCT)
        Dim i As Integer
        Dim curWidget As Control
        Dim ctlEvents0 As Boolean
        Dim windex() As Integer

        ' Redo has the same edit-mode gate as undo, and it ignores the command the same way
        ' outside edit mode.
        If m_editMode = False Then
            Return
        End If

        'get number of widgets in this command
        Dim numWidgets As Integer
        numWidgets = cmd.numWidgets

        'clear the selection buffer
        clearWidgetSelList(m_numSelWidgets, m_selWidgets)

        Select Case cmd.mCmd
            ' Redoing an add recreates each widget from newDescs. Only its text and location are
            ' set here; no saved property list is applied.
            Case WFORM_CMD.CMD_ADD_WIDGETS
                For i = 0 To numWidgets - 1
                    addWidget(cmd.newDescs(i).parentWidgetName, cmd.newDescs(i).widgetType, cmd.newDescs(i).widgetName)
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    ' The widget's text is set to its own name, so a re-added widget shows its
                    ' name.
                    setWidgetText(curWidget, cmd.newDescs(i).widgetName)
                    curWidget.Location = New System.Drawing.Point(cmd.newDescs(i).x, cmd.newDescs(i).y)

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next
            ' Redoing a delete collects the widgets named in curDescs, the state before the
            ' delete, and removes them with one deleteObjects call.
            Case WFORM_CMD.CMD_DEL_WIDGETS
                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                deleteObjects()
            ' Redoing a move uses the newDescs positions, with the same event suppression and
            ' restore pattern as the undo branch.
            Case WFORM_CMD.CMD_TRANS_WIDGETS
                ctlEvents0 = m_disableEvents
                m_disableEvents = True

                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        m_disableEvents = ctlEvents0
                        Return
                    End If

                    curWidget.Location = New System.Drawing.Point(cmd.newDescs(i).x, cmd.newDescs(i).y)

                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                m_disableEvents = ctlEvents0
            ' Redoing a resize uses newDescs, where x and y are width and height.
            Case WFORM_CMD.CMD_SCALE_WIDGETS
                ctlEvents0 = m_disableEvents
                m_disableEvents = True

                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        m_disableEvents = ctlEvents0
                        Return
                    End If

                    curWidget.Size = New System.Drawing.Size(cmd.newDescs(i).x, cmd.newDescs(i).y)

                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                m_disableEvents = ctlEvents0
            Case WFORM_CMD.CMD_EDIT_WIDGET_PROPS
                For i = 0 To numWidgets - 1
                    ' Before the redo, the target still carries its pre-edit name, so the form
                    ' test and the widget lookup both use curDescs. The newDescs value is what
                    ' gets applied.
                    If cmd.curDescs(i).widgetName = Me.Name Then
                        ' This is a form
                        removeFormEventHandlers()
                        ' Each redone property edit is written to the cout log, both for the form
                        ' and for widgets.
                        cout("Form Prop(" & cmd.newDescs(i).prop.name & ")   Value(" & cmd.newDescs(i).prop.value & ")" & vbLf)
                        setProperty(cmd.newDescs(i).prop.name, cmd.newDescs(i).prop.value)
                        If IsNothing(Me.BackgroundImage) Then
                            Me.BackgroundImage = m_gridImage
                        End If
                        addFormEventHandlers()
                    Else
                        ' This is a widget
                        curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                        If IsNothing(curWidget) Then
                            Return
                        End If

                        ' windex is declared once for the whole method and is refilled by
                        ' widgetToWindex for each edited widget.
                        widgetToWindex(curWidget, Me, windex)
                        cout("Widget Prop(" & cmd.newDescs(i).prop.name & ")   Value(" & cmd.newDescs(i).prop.value & ")" & vbLf)
                        setWidgetProperty(windex, cmd.newDescs(i).prop.name, cmd.newDescs(i).prop)

                        'add widget to selList
                        If curWidget IsNot Me Then
                            addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                        End If
                    End If
                Next
            ' Redoing a paste recreates every pasted widget from newDescs and applies its full
            ' property list.
            Case WFORM_CMD.CMD_PASTE_WIDGETS
                For i = 0 To numWidgets - 1
                    addWidget(cmd.newDescs(i).parentWidgetName, cmd.newDescs(i).widgetType, cmd.newDescs(i).widgetName)
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'set prop list
                    setWidgetPropertyList(curWidget, cmd.newDescs(i).propertyList)

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next
            ' Redoing a cut-paste first deletes the widgets still present under their curDescs
            ' names. It then recreates them from newDescs, after deleteObjects has run.
            Case WFORM_CMD.CMD_CUT_PASTE_WIDGETS
                For i = 0 To numWidgets - 1
                    curWidget = nameToWidget(cmd.curDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next

                deleteObjects()

                For i = 0 To numWidgets - 1
                    addWidget(cmd.newDescs(i).parentWidgetName, cmd.newDescs(i).widgetType, cmd.newDescs(i).widgetName)
                    curWidget = nameToWidget(cmd.newDescs(i).widgetName, Me, Me)
                    If IsNothing(curWidget) Then
                        Return
                    End If

                    'set prop list
                    setWidgetPropertyList(curWidget, cmd.newDescs(i).propertyList)

                    'add widget to selList
                    If curWidget IsNot Me Then
                        addWidgetToSelList(curWidget, m_numSelWidgets, m_selWidgets)
                    End If
                Next


        End Select

        ' The baseline position and size are updated after redo just as after undo, before the
        ' repaint.
        m_curFormPosX = Me.Location.X
        m_curFormPosY = Me.Location.Y

        m_curFormSizeX = Me.Size.Width
        m_curFormSizeY = Me.Size.Height

        Me.Refresh()

        If Not IsNothing(m_widgetMgr) Then
            m_widgetMgr.refreshCustomPropGrid()
        End If
    End Sub

    ' **********************************************************
    '    Name: undo
    ' **********************************************************
    Public Sub undo()
        ' This overload reverses nothing itself. It posts an undo request, tagged with this form's
        ' name, through addWinFormCommand and the m_wFormCmd buffer. Changes to the form are
        ' applied by the WFORM_CMD_STRUCT overload above.
        addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_UNDO, Me.Name, m_wFormCmd)

        m_curFormPosX = Me.Location.X
        m_curFormPosY = Me.Location.Y

        m_curFormSizeX = Me.Size.Width
        m_curFormSizeY = Me.Size.Height
    End Sub

    ' **********************************************************
    '    Name: redo
    ' **********************************************************
    Public Sub redo()
        ' This overload posts a redo request the same way as the undo overload and refreshes the
        ' same cached baseline afterwards.
        addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_REDO, Me.Name, m_wFormCmd)

        m_curFormPosX = Me.Location.X
        m_curFormPosY = Me.Location.Y

        m_curFormSizeX = Me.Size.Width
        m_curFormSizeY = Me.Size.Height
    End Sub

    ' **********************************************************
    '    Routine:  getProperty
    '    Purpose:  return a specific property for this form
    ' **********************************************************
    Public Sub getProperty(ByVal name As String, ByRef propValue As String)
        Dim mCtl As PD_WidgetMgr
        Dim prop As PD_WidgetMgr.WidgetProperty

        ' propValue is cleared first, so any early exit leaves the caller with no value rather
        ' than whatever it passed in.
        propValue = vbNullString

        mCtl = getWidgetMgr(Me)
        If IsNothing(mCtl) Then
            Return
        End If

        ' The manager must be bound to the form before any property is read; the False argument is
        ' passed the same way by every binding in this file.
        widgetMgrSetControl(mCtl, Me, False)

        prop = mCtl.getProperty(name)
        If IsNothing(prop) Then
            Return
        End If

        ' Only the property's value is handed back; the rest of the WidgetProperty is discarded.
        propValue = prop.value

        mCtl.Dispose()
    End Sub

    ' **********************************************************
    '    Routine:  setProperty
    '    Purpose:  set a specific property for this form
    ' **********************************************************
    Public Sub setProperty(ByVal name As String, ByVal propValue As String)
        Dim mFormMgr As PD_FormMgr
        Dim newProp As PD_WidgetMgr.WidgetProperty

        Dim mCtl As PD_WidgetMgr
        ' Writing a form property creates its own manager, binds it to the form and disposes it
        ' before returning, so no manager outlives the call.
        mCtl = getWidgetMgr(Me)
        If IsNothing(mCtl) Then
            Return
        End If

        widgetMgrSetControl(mCtl, Me, False)

        'cast to formMgr
        mFormMgr = mCtl

        ' With Option Strict Off the manager is assigned to a PD_FormMgr variable without an
        ' explicit cast, so the conversion is checked only at run time.
        If IsNothing(mFormMgr) Then
            Return
        End If

        'setup handlers
        mFormMgr.setMenuItemClickHandler(AddressOf menuItemClick)

        ' Only name and value are filled in the new property; the menu click handler has already
        ' been set on the manager, before the property is applied.
        newProp.name = name
        newProp.value = propValue
        mCtl.setProperty(name, newProp)

        ' Setting the property updates the manager; widgetMgrAssignPropertiesToControl is the step
        ' that pushes it onto the form.
        widgetMgrAssignPropertiesToControl(mCtl)
        mCtl.Dispose()
    End Sub

    ' *********************************************************************
    '    Name: getFormName
    ' *********************************************************************
    Public Sub getFormName(ByRef name As String)
        ' Returns the stored m_name, which setFormName keeps equal to the control's Name.
        name = m_name
    End Sub

    ' *********************************************************************
    '    Name: setFormName
    ' *********************************************************************
    Public Sub setFormName(ByVal name As String)
        ' Both copies of the name are set together. Undo and redo compare descriptor names with
        ' Me.Name, so the two must not drift apart.
        m_name = name
        Me.Name = name
    End Sub

    'Name: getNumWidgets
    'Purpose: returns the number of widgets on this form
    Public Function getNumWidgets(ByVal windex() As Integer) As Integer
        Dim numWidgets As Integer
        Dim count As Integer
        Dim curName As String

        ' A windex whose first entry is -1 means the form itself. Every direct child control is
        ' counted then, with no type check.
        If windex(0) = -1 Then
            Return Me.Controls.Count
        End If

        Dim curWidget As Control

        curWidget = windexToWidget(windex, Me)
        If IsNothing(curWidget) Then
            Return 0
        End If


        ' For a nested widget, only children that getWidgetTypeName recognises are counted. A
        ' panel holding three controls, one of unknown type, reports 2.
        numWidgets = 0
        count = curWidget.Controls.Count
        For i As Integer = 0 To count - 1
            curName = PD_WidgetTools.getWidgetTypeName(curWidget.Controls(i))
            If Not IsNothing(curName) Then
                numWidgets += 1
            End If
        Next

        Return numWidgets
    End Function

    ' **********************************************************
    '    Name: getWidgetList
    ' **********************************************************
    Public Sub getWidgetList(ByVal parentWindex() As Integer, ByRef widgetListBox As PD_WidgetListBox, ByVal thirdFieldIsFormName As Boolean, ByVal filterType As String)
        Dim isOK As Boolean
        Dim curWidget As Control

        ' idx is one past the parent path's length. For a path of length n, the child index goes
        ' in slot n and -1 in slot n+1. A length-1 path {2,-1} becomes {2,i,-1,…}.
        Dim idx As Integer = getWindexLength(parentWindex)
        idx += 1 ' for one extra element

        Dim numWidgets As Integer
        numWidgets = getNumWidgets(parentWindex)
        If numWidgets = 0 Then
            Return
        End If

        'append one extra int to windex array
        Dim curIndex() As Integer = parentWindex
        ' ReDim Preserve allocates a new array and copies into it, so the caller's parentWindex is
        ' never modified. That lets the same path be reused across the recursive calls below.
        ReDim Preserve curIndex(idx + 1)

        ' The -1 after the appended slot ends the path, so windexToWidget stops at the child.
        curIndex(idx) = -1

        For i As Integer = 0 To numWidgets - 1
            curIndex(idx - 1) = i


            ' A child index that fails to resolve ends the listing for this level and skips the
            ' recursion into its children.
            curWidget = windexToWidget(curIndex, Me)
            If IsNothing(curWidget) Then
                Return
            End If

            ' An empty filter accepts every widget; otherwise the widget's type name must be one
            ' of the options in filterType.
            If stringEmpty(filterType) Then
                isOK = True
            ElseIf hasFilterOption(filterType, PD_WidgetTools.getWidgetTypeName(curWidget)) Then
                isOK = True
            Else
                isOK = False
            End If


            If isOK Then
                ' The third column holds either the form's name or the widget's own Text,
                ' depending on the caller's flag.
                If thirdFieldIsFormName Then
                    widgetListBox.addListViewEntry(curWidget.Name, PD_WidgetTools.getWidgetTypeName(curWidget), Me.Name)
                Else
                    widgetListBox.addListViewEntry(curWidget.Name, PD_WidgetTools.getWidgetTypeName(curWidget), curWidget.Text)
                End If
            End If
        Next

        ' A second pass recurses into each child only after all of this level's entries are added.
        ' The list therefore shows all siblings first and then each child's descendants in turn,
        ' and it stops where getNumWidgets returns 0.
        For i As Integer = 0 To numWidgets - 1
            curIndex(idx - 1) = i

            getWidgetList(curIndex, widgetListBox, thirdFieldIsFormName, filterType)
        Next
    End Sub

    ' **********************************************************
    '    Name: getWidgetControlIntPtr
    ' **********************************************************
    Public Function getWidgetControlIntPtr(ByVal name As String) As IntPtr
        ' A Nothing name or an unknown widget returns Nothing, which for IntPtr is IntPtr.Zero.
        If IsNothing(name) Then
            Return Nothing
        End If

        Dim w As Control
        w = nameToWidget(name, Me, Me)
        If IsNothing(w) Then
            Return Nothing
        End If

        Dim gch As GCHandle
        ' GCHandle.Alloc creates a normal handle that keeps the control reachable until the handle
        ' is freed. Every call allocates another one, and each stays allocated until
        ' GCHandle.FromIntPtr(ptr).Free() is called.
        gch = GCHandle.Alloc(w)
        If IsNothing(gch) Then
            Return Nothing
        End If

        Return GCHandle.ToIntPtr(gch)
    End Function

    ' **********************************************************
    '    Name: deleteAllWidgets
    '    Purpose: Query all widgets and delete them from the
    '             widget list
    ' **********************************************************
    Public Sub deleteAllWidgets()
        ' Only the form's direct children are removed, and their nested children go with them.
        ' Controls.Clear detaches controls without disposing them.
        Me.Controls.Clear()
    End Sub

    ' *********************************************************************
    '    Name: getWidgetTypeName
    ' *********************************************************************
    Public Sub getWidgetTypeName(ByVal windex() As Integer, ByRef type As String)
        ' type is cleared first, so a path that does not resolve returns Nothing.
        type = Nothing

        Dim curWidget As Control
        curWidget = windexToWidget(windex, Me)
        If IsNothing(curWidget) Then
            Return
        End If

        type = PD_WidgetTools.getWidgetTypeName(curWidget)
    End Sub

    ' **********************************************************
    '    Name: getWidgetDefPropValue
    ' **********************************************************
    Public Function getWidgetDefPropValue(ByVal baseName As String, ByVal name As String) As String
        Dim propValue As String
        Dim mCtl As PD_WidgetMgr

        ' The manager is looked up by a base type name, not by a control, so default values can be
        ' read without an instance of that widget.
        mCtl = getWidgetMgrByName(baseName)
        If IsNothing(mCtl) Then
            ' When no manager exists for that name, the result is an empty string rather than
            ' Nothing.
            Return ""
        End If

        propValue = mCtl.getDefPropValue(name)
        mCtl.Dispose()

        Return propValue
    End Function

    ' **********************************************************
    '    Name: getWidgetProperty
    ' **********************************************************
    Public Sub getWidgetProperty(ByVal windex() As Integer, ByVal name As String, ByRef prop As PD_WidgetMgr.WidgetProperty)
        Dim curWidget As Control
        Dim mCtl As PD_WidgetMgr

        ' prop starts as a fresh empty WidgetProperty, so an unknown path or a missing manager
        ' still hands back an initialised value.
        prop = New PD_WidgetMgr.WidgetProperty

        curWidget = windexToWidget(windex, Me)
        If IsNothing(curWidget) Then
            Return
        End If

        mCtl = getWidgetMgr(curWidget)
        If IsNothing(mCtl) Then
            Return
        End If

        ' The manager is bound to the resolved widget, not to the form, before the property is
        ' read from it.
        widgetMgrSetControl(mCtl, curWidget, False)

        prop = mCtl.getProperty(name)
        mCtl.Dispose()
    End Sub

    ' **********************************************************
    '    Name: setWidgetProperty
    ' **********************************************************
    Public Sub setWidgetProperty(ByVal windex() As Integer, ByVal name As String, ByRef prop As PD_WidgetMgr.WidgetProperty)
        Dim oldName As String
        Dim newName As String

        Dim curWidget As Control
        Dim mCtl As PD_WidgetMgr

        curWidget = windexToWidget(windex, Me)
        If IsNothing(curWidget) Then
            Return
        End If

        mCtl = getWidgetMgr(curWidget)
        If IsNothing(mCtl) Then
            Return
        End If

        widgetMgrSetControl(mCtl, curWidget, False)

        ' For a Name change, the old name is read from the manager before the set overwrites it.
        ' The new name is taken from the incoming property value.
        If name = "Name" Then
            'widget name is about to change
            oldName = mCtl.getPropertyValue("Name")
            newName = prop.value
        End If

        mCtl.setProperty(name, prop)

        ' The changed property is pushed from the manager onto the control before the edit-mode
        ' adjustments below.
        widgetMgrAssignPropertiesToControl(mCtl)

        ' In edit mode the control is made enabled and visible again after the assignment,
        ' whatever those two properties now hold. Outside edit mode the form is repainted instead.
        If m_editMode Then
            curWidget.Enabled = True
            curWidget.Visible = True
        Else
            Me.Refresh()
        End If

        mCtl.Dispose()

        ' The rename is reported only after the manager is disposed, passing the form name and
        ' both names so listeners keyed by the widget name can follow it.
        If name = "Name" Then
            Call winWidgetNameChanged(Me.Name, oldName, newName)
        End If
    End Sub

    ' *********************************************************************
    '    Name: getDynamicPropertyValue
    ' *********************************************************************
    Public Sub getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef propValue As String)
        Dim w As PD_WidgetMgr
        ' These dynamic accessors bind the manager with setForm and setControlPtr rather than
        ' widgetMgrSetControl. If no manager exists, propValue is left exactly as the caller
        ' passed it.
        w = getWidgetMgr(Me)
        If IsNothing(w) Then
            Return
        End If

        w.setForm(Me)       'set form ptr
        w.setControlPtr(Me) 'set control
        ' The args string is passed through unchanged to the manager's dynamic property lookup.
        Call w.getDynamicPropertyValue(name, args, propValue)

        w.Dispose()
    End Sub

    ' *********************************************************************
    '    Name: setDynamicPropertyValue
    ' *********************************************************************
    Public Sub setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal propValue As String, ByVal doRefresh As Boolean)
        Dim w As PD_WidgetMgr
        w = getWidgetMgr(Me)
        If IsNothing(w) Then
            Return
        End If

        w.setForm(Me)       'set form ptr
        w.setControlPtr(Me) 'set control
        Call w.setDynamicPropertyValue(name, args, propValue)
        ' Repainting only when doRefresh is True lets a caller apply several values and repaint
        ' once.
        If doRefresh Then
            Call Me.Refresh()
        End If

        w.Dispose()
    End Sub

    ' *********************************************************************
    '    Name: getWidgetDynamicPropertyValue
    ' *********************************************************************
    Public Sub getWidgetDynamicPropertyValue(ByVal windex() As Integer, ByVal name As String, ByVal args As String, ByRef propValue As String)
        Dim curWidget As Control
        Dim w As PD_WidgetMgr

        curWidget = windexToWidget(windex, Me)
        If IsNothing(curWidget) Then
            Return
        End If

        w = getWidgetMgr(curWidget)
        If IsNothing(w) Then
            Return
        End If

        ' For the widget variants, the form is still passed as the form pointer and only the
        ' control pointer names the widget.
        w.setForm(Me)       'set form ptr
        w.setControlPtr(curWidget) 'set control
        Call w.getDynamicPropertyValue(name, args, propValue)

        w.Dispose()
    End Sub

    ' *********************************************************************
    '    Name: setWidgetDynamicPropertyValue
    ' *********************************************************************
    Public Sub setWidgetDynamicPropertyValue(ByVal windex() As Integer, ByVal name As String, ByVal args As String, ByVal propValue As String, ByVal doRefresh As Boolean)
        Dim curWidget As Control
        Dim w As PD_WidgetMgr

        curWidget = windexToWidget(windex, Me)
        If IsNothing(curWidget) Then
            Return
        End If

        w = getWidgetMgr(curWidget)
        If IsNothing(w) Then
            Return
        End If

        w.setForm(Me)       'set form ptr
        w.setControlPtr(curWidget) 'set control
        ' Errors from the manager are not caught here, unlike setPropertyList, so they reach the
        ' caller and the Dispose below is skipped.
        Call w.setDynamicPropertyValue(name, args, propValue)
        If doRefresh Then
            Call Me.Refresh()
        End If

        w.Dispose()
    End Sub


    ' **********************************************************
    '    Name: getPropertyList
    '    Purpose: query all widgets on this form and return the
    '             property list
    ' **********************************************************
    Public Sub getPropertyList(ByRef propertyList() As PD_WidgetMgr.WidgetProperty, ByRef numProperties As Integer)
        ' Both outputs are reset first, so a missing manager yields no list and a count of 0.
        propertyList = Nothing
        numProperties = 0

        Dim mCtl As PD_WidgetMgr
        mCtl = getWidgetMgr(Me)
        If IsNothing(mCtl) Then
            Return
        End If

        widgetMgrSetControl(mCtl, Me, False)

        ' The list and its count are read separately from the manager. Callers should use
        ' numProperties, not the array bound, as the number of entries.
        propertyList = mCtl.getPropertyList()
        numProperties = mCtl.getNumProperties()
        mCtl.Dispose()
    End Sub

    ' **********************************************************
    '    Name: setPropertyList
    ' **********************************************************
    Public Sub setPropertyList(ByRef propertyList() As PD_WidgetMgr.WidgetProperty)
        Dim mFormMgr As PD_FormMgr
        Dim mCtl As PD_WidgetMgr

        ' Setting the whole list repeats setProperty's steps: bind the manager to the form,
        ' convert it to PD_FormMgr and install the menu click handler before applying.
        mCtl = getWidgetMgr(Me)
        If IsNothing(mCtl) Then
            Return
        End If

        widgetMgrSetControl(mCtl, Me, False)

        'cast to formMgr
        mFormMgr = mCtl
        If IsNothing(mFormMgr) Then
            Return
        End If

        'setup handlers
        mFormMgr.setMenuItemClickHandler(AddressOf menuItemClick)

        ' An exception while applying the list is only logged through cout and then ignored. The
        ' background check and Dispose below still run.
        Try
            mCtl.setPropertyList(propertyList)
        Catch ex As System.Exception
            cout("Exception: PD_WinForm::setPropertyList()" & vbLf)
        End Try


        ' In edit mode, a list that leaves no background image has the grid image restored.
        ' Outside edit mode a missing background is kept.
        If m_editMode Then
            'set form backgrounf for edit mode
            If IsNothing(Me.BackgroundImage) Then
                Me.BackgroundImage = m_gridImage
            End If
        End If

        mCtl.Dispose()
    End Sub

    ' **********************************************************
    '    Name: getWidgetPropertyList
    ' **********************************************************
    Public Sub getWidgetPropertyList(ByVal widget As Control, ByRef propertyList() As PD_WidgetMgr.WidgetProperty, ByRef numProperties As Integer)
        ' Outputs are reset before the Nothing check, so every early exit returns no list and a
        ' count of 0.
        propertyList = Nothing
        numProperties = 0

        If IsNothing(widget) Then
            Return
        End If


        Dim mCtl As PD_WidgetMgr
        mCtl = getWidgetMgr(widget)
        If IsNothing(mCtl) Then
            Return
        End If

        widgetMgrSetControl(mCtl, widget, False)

        propertyList = mCtl.getPropertyList()
        numProperties = mCtl.getNumProperties()
        mCtl.Dispose()
    End Sub

    ''' <summary>
    ''' This path-based overload resolves windex and delegates to the Control overload above. An
    ''' unresolved path returns an empty result.
    ''' </summary>
    Public Sub getWidgetPropertyList(ByVal windex() As Integer, ByRef propertyList() As PD_WidgetMgr.WidgetProperty, ByRef numProperties As Integer)
        Dim widget As Control

        propertyList = Nothing
        numProperties = 0

        widget = windexToWidget(windex, Me)
        If IsNothing(widget) Then
            Return
        End If

        ' The outputs already reset above are overwritten by the Control overload only when a
        ' manager is found.
        getWidgetPropertyList(widget, propertyList, numProperties)
    End Sub

    ' **********************************************************
    '    Name: setWidgetPropertyList
    ' **********************************************************
    Public Sub setWidgetPropertyList(ByVal widget As Control, ByRef propertyList() As PD_WidgetMgr.WidgetProperty)
        ' Undo and redo use this to restore widgets they recreate. A Nothing widget or a missing
        ' manager makes it return with no change.
        If IsNothing(widget) Then
            Return
        End If

        Dim mCtl As PD_WidgetMgr

        mCtl = getWidgetMgr(widget)
        If IsNothing(mCtl) Then
            Return
        End If

        widgetMgrSetControl(mCtl, widget, False)
        ' Unlike setPropertyList for the form, exceptions from the manager are not caught here.
        mCtl.setPropertyList(propertyList)

        ' As in setWidgetProperty, edit mode keeps a restored widget enabled and visible whatever
        ' its property list says.
        If m_editMode Then
            widget.Enabled = True
            widget.Visible = True
        End If

        mCtl.Dispose()
    End Sub

    ''' <summary>
    ''' This path-based overload resolves windex and delegates to the Control overload. An
    ''' unresolved path changes nothing.
    ''' </summary>
    Public Sub setWidgetPropertyList(ByVal windex() As Integer, ByRef propertyList() As PD_WidgetMgr.WidgetProperty)
        Dim widget As Control

        widget = windexToWidget(windex, Me)
        If IsNothing(widget) Then
            Return
        End If

        setWidgetPropertyList(widget, propertyList)
    End Sub

    ' **********************************************************
    '    Name: addFormEventHandlers
    ' **********************************************************
    Public Sub addFormEventHandlers()
        ' Every handler here is attached with AddHandler, which subscribes again on each call. The
        ' undo and redo property branches therefore always call removeFormEventHandlers before
        ' calling this again.
        AddHandler MouseMove, AddressOf eventMouseMove
        AddHandler MouseDown, AddressOf mouseButtonDown
        AddHandler MouseUp, AddressOf mouseButtonUp
        AddHandler MouseWheel, AddressOf mouseWheelEvent

        AddHandler KeyPress, AddressOf keyPressed
        AddHandler KeyDown, AddressOf keyButtonDown
        AddHandler KeyUp, AddressOf keyButtonUp

        ' Moving, resizing and closing the form are routed to formMoved, formResized,
        ' formCloseRequest and formClosed. Form property restores in undo and redo run while these
        ' are detached.
        AddHandler LocationChanged, AddressOf formMoved
        AddHandler SizeChanged, AddressOf formResized
        AddHandler Closing, AddressOf formCloseRequest
        AddHandler Closed, AddressOf formClosed

        'allow controls in this form to be placed inside PD_WinForm
        AddHandler DragEnter, AddressOf drag_Enter
        ' The drag handlers for Enter, Over, Leave and Drop are registered together with DragEnter
        ' above.
        AddHandler DragOver, AddressOf drag_Over
        AddHandler DragLeave, AddressOf drag_Leave
        AddHandler DragDrop, AddressOf drag_Drop
    End Sub
End Class
