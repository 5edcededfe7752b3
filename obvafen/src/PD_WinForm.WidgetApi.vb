' Provides a name-based API for building and editing a designer form at run time. It covers
' adding, renaming, deleting and reparenting widgets, mapping names to window handles and
' coordinates, drag-and-drop rules, programmatic drag start and pop-up context menus. Widgets are
' looked up by name with PD_WidgetTools.nameToWidget, searching from the form. Most methods treat
' an empty name or the form's own name as the form. addWidgetEventHandlers routes every widget's
' mouse, key, paint and drag events to the same form methods. startDragDrop only fills the m_drag*
' fields and sets a pending flag, and getDragDropEvent later copies those fields back out to the
' caller.
Option Strict Off
Option Explicit On

Imports PageDesignerNetLayer
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form

    ' Adds ability to selectively disallow widget-to-widget drag and drop


    '>=================================================================================================
    '>
    '>UNDO/Cancel support for PD_WinForm Class
    '>=================================================================================================

    ' removeFormEventHandlers() removes all form event handlers from the PD_WinForm object
    Public Sub removeFormEventHandlers()
        ' Each RemoveHandler builds a new delegate, and removal still works because delegates
        ' compare equal when their target and method match. Removing a handler that was never
        ' attached does nothing.
        RemoveHandler Me.MouseMove, New System.Windows.Forms.MouseEventHandler(AddressOf eventMouseMove)
        RemoveHandler Me.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf mouseButtonDown)
        RemoveHandler Me.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf mouseButtonUp)
        RemoveHandler Me.MouseWheel, New System.Windows.Forms.MouseEventHandler(AddressOf mouseWheelEvent)
        RemoveHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf keyPressed)
        RemoveHandler Me.KeyDown, New System.Windows.Forms.KeyEventHandler(AddressOf keyButtonDown)
        RemoveHandler Me.KeyUp, New System.Windows.Forms.KeyEventHandler(AddressOf keyButtonUp)
        RemoveHandler Me.LocationChanged, New System.EventHandler(AddressOf formMoved)
        RemoveHandler Me.SizeChanged, New System.EventHandler(AddressOf formResized)
        RemoveHandler Me.Closing, New System.ComponentModel.CancelEventHandler(AddressOf formCloseRequest)
        RemoveHandler Me.Closed, New System.EventHandler(AddressOf formClosed)
        RemoveHandler Me.DragEnter, New System.Windows.Forms.DragEventHandler(AddressOf drag_Enter)
        RemoveHandler Me.DragOver, New System.Windows.Forms.DragEventHandler(AddressOf drag_Over)
        RemoveHandler Me.DragLeave, New System.EventHandler(AddressOf drag_Leave)
        RemoveHandler Me.DragDrop, New System.Windows.Forms.DragEventHandler(AddressOf drag_Drop)
    End Sub

    ' addWidgetEventHandlers() adds all event handlers to a widget
    Public Sub addWidgetEventHandlers(ByVal widget As Control)
        ' A null widget is ignored, so callers can pass the result of a failed lookup without
        ' checking it.
        If IsNothing(widget) Then
            Exit Sub
        End If

        ' Widgets share the form's handlers, so each handler must use sender to tell which control
        ' raised the event. Calling this twice on the same widget attaches every handler twice,
        ' and each event then runs its handler twice.
        AddHandler widget.MouseMove, New System.Windows.Forms.MouseEventHandler(AddressOf eventMouseMove)
        AddHandler widget.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf mouseButtonDown)
        AddHandler widget.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf mouseButtonUp)
        AddHandler widget.MouseWheel, New System.Windows.Forms.MouseEventHandler(AddressOf mouseWheelEvent)
        AddHandler widget.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf keyPressed)
        AddHandler widget.KeyDown, New System.Windows.Forms.KeyEventHandler(AddressOf keyButtonDown)
        AddHandler widget.KeyUp, New System.Windows.Forms.KeyEventHandler(AddressOf keyButtonUp)
        ' Paint is hooked only on widgets; the form's handler list in removeFormEventHandlers has
        ' no Paint entry.
        AddHandler widget.Paint, New System.Windows.Forms.PaintEventHandler(AddressOf controlPainter)

        ' Without AllowDrop the control never raises DragEnter, DragOver, DragLeave or DragDrop,
        ' so the four handlers below would stay silent.
        widget.AllowDrop = True
        AddHandler widget.DragEnter, New System.Windows.Forms.DragEventHandler(AddressOf drag_Enter)
        AddHandler widget.DragOver, New System.Windows.Forms.DragEventHandler(AddressOf drag_Over)
        AddHandler widget.DragLeave, New System.EventHandler(AddressOf drag_Leave)
        AddHandler widget.DragDrop, New System.Windows.Forms.DragEventHandler(AddressOf drag_Drop)
    End Sub

    ' addWidget() adds a widget named name to the container identified by parentName
    Public Sub addWidget(ByVal parentName As String, _
                         ByVal type As String, _
                         ByVal name As String)
        ' An empty parentName means the form. A non-empty name that matches no widget ends the
        ' call with nothing added and no error.
        Dim parent As Control
        If PD_WinFormTools.stringEmpty(parentName) Then
            parent = Me
        Else
            parent = PD_WidgetTools.nameToWidget(parentName, Me, Me)
            If IsNothing(parent) Then
                Exit Sub
            End If
        End If
        ' Dispatch is by exact match on the type name. An unlisted type falls through, so no
        ' widget is created and the caller is not told.
        If type = "Button" Then
            addButton(parent, name)
        ElseIf type = "CheckBox" Then
            addCheckBox(parent, name)
        ElseIf type = "ComboBox" Then
            addComboBox(parent, name)
        ElseIf type = "DataGrid" Then
            addDataGrid(parent, name)
        ElseIf type = "GroupBox" Then
            addGroupBox(parent, name)
        ElseIf type = "Label" Then
            addLabel(parent, name)
        ElseIf type = "ListBox" Then
            addListBox(parent, name)
        ElseIf type = "ListView" Then
            addListView(parent, name)
        ElseIf type = "MonthCalendar" Then
            addMonthCalendar(parent, name)
        ElseIf type = "NumericUpDown" Then
            addNumericUpDown(parent, name)
        ElseIf type = "Panel" Then
            addPanel(parent, name)
        ElseIf type = "PictureBox" Then
            addPictureBox(parent, name)
        ElseIf type = "ProgressBar" Then
            addProgressBar(parent, name)
        ElseIf type = "RadioButton" Then
            addRadioButton(parent, name)
        ElseIf type = "RichTextBox" Then
            addRichTextBox(parent, name)
        ElseIf type = "Splitter" Then
            addSplitter(parent, name)
        ElseIf type = "StatusBar" Then
            addStatusBar(parent, name)
        ElseIf type = "TabControl" Then
            addTabControl(parent, name)
        ElseIf type = "TabPage" Then
            addTabPage(parent, name)
        ElseIf type = "TextBox" Then
            addTextBox(parent, name)
        ElseIf type = "ToolBar" Then
            addToolBar(parent, name)
        ElseIf type = "TrackBar" Then
            addTrackBar(parent, name)
        ElseIf type = "TreeView" Then
            addTreeView(parent, name)
        ElseIf type = "AxWebBrowser" Then
            addAxWebBrowser(parent, name)
        End If
    End Sub

    ' addWidget() adds a widget at (x,y) and returns the name of the widget
    Public Function addWidget(ByVal widgetType As String, _
                                ByVal x As Integer, _
                                ByVal y As Integer, _
                                ByVal buildUndoCmd As Boolean) As String

        ' Rejected placements leave through Exit Function, which returns Nothing, the same result
        ' an unknown type gives below.
        If Not allowDragAndDropWidget(widgetType, x, y, False, True) Then
            Exit Function
        End If

        ' Each add*(x, y) overload creates the widget and returns the name it was given, and that
        ' name is used for the undo record.
        Dim widgetName As String
        If widgetType = "Button" Then
            widgetName = addButton(x, y)
        ElseIf widgetType = "CheckBox" Then
            widgetName = addCheckBox(x, y)
        ElseIf widgetType = "ComboBox" Then
            widgetName = addComboBox(x, y)
        ElseIf widgetType = "DataGrid" Then
            widgetName = addDataGrid(x, y)
        ElseIf widgetType = "GroupBox" Then
            widgetName = addGroupBox(x, y)
        ElseIf widgetType = "Label" Then
            widgetName = addLabel(x, y)
        ElseIf widgetType = "ListBox" Then
            widgetName = addListBox(x, y)
        ElseIf widgetType = "ListView" Then
            widgetName = addListView(x, y)
        ElseIf widgetType = "MonthCalendar" Then
            widgetName = addMonthCalendar(x, y)
        ElseIf widgetType = "NumericUpDown" Then
            widgetName = addNumericUpDown(x, y)
        ElseIf widgetType = "Panel" Then
            widgetName = addPanel(x, y)
        ElseIf widgetType = "PictureBox" Then
            widgetName = addPictureBox(x, y)
        ElseIf widgetType = "ProgressBar" Then
            widgetName = addProgressBar(x, y)
        ElseIf widgetType = "RadioButton" Then
            widgetName = addRadioButton(x, y)
        ElseIf widgetType = "RichTextBox" Then
            widgetName = addRichTextBox(x, y)
        ElseIf widgetType = "Splitter" Then
            widgetName = addSplitter(x, y)
        ElseIf widgetType = "StatusBar" Then
            widgetName = addStatusBar(x, y)
        ElseIf widgetType = "TabControl" Then
            widgetName = addTabControl(x, y)
        ElseIf widgetType = "TabPage" Then
            widgetName = addTabPage(x, y)
        ElseIf widgetType = "TextBox" Then
            widgetName = addTextBox(x, y)
        ElseIf widgetType = "ToolBar" Then
            widgetName = addToolBar(x, y)
        ElseIf widgetType = "TrackBar" Then
            widgetName = addTrackBar(x, y)
        ElseIf widgetType = "TreeView" Then
            widgetName = addTreeView(x, y)
        ElseIf widgetType = "AxWebBrowser" Then
            widgetName = addAxWebBrowser(x, y)
        Else
            ' An unknown type returns before any undo entry is built, so nothing is recorded for
            ' it.
            Return Nothing
        End If

        ' Passing buildUndoCmd = False, or running outside edit mode, adds the widget without
        ' leaving an undo entry.
        If m_editMode And buildUndoCmd Then
            Dim parent As Control
            Dim widget As Control

            m_wFormCmd.mCmd = WFORM_CMD.CMD_ADD_WIDGETS
            m_wFormCmd.curDescs = Nothing
            ' ReDim (1) gives two slots, but only index 0 is filled. numWidgets, not the array
            ' length, tells the command how many descriptors are valid.
            ReDim m_wFormCmd.newDescs(1)
            If IsNothing(m_wFormCmd.newDescs) Then
                Return Nothing
            End If
            ' The widget is looked up again by its returned name so the record holds its real
            ' parent and position.
            widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
            parent = widget.Parent
            m_wFormCmd.numWidgets = 1
            m_wFormCmd.newDescs(0).widgetName = widgetName
            m_wFormCmd.newDescs(0).widgetType = widgetType
            ' If the widget sits directly on the form, the form's own name is stored as the parent
            ' name.
            m_wFormCmd.newDescs(0).parentWidgetName = parent.Name
            ' Location is relative to the parent. If the parent is a container, the recorded x, y
            ' are in that container's coordinates and can differ from the x, y passed in.
            m_wFormCmd.newDescs(0).x = widget.Location.X
            m_wFormCmd.newDescs(0).y = widget.Location.Y

            ' The command is logged as already executed under this form's name, with the
            ' descriptors in m_wFormCmd.
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
        End If

        Return widgetName
    End Function

    ' addWidget() adds a widget to the container identified by containerWidgetName (or to the form) and returns the name of the widget
    Public Function addWidget(ByVal containerWidgetName As String, ByVal widgetType As String) As String
        ' Unlike the overload taking parentName, an unknown container name does not fail here; the
        ' widget goes onto the form instead.
        Dim parent As Control
        parent = PD_WidgetTools.nameToWidget(containerWidgetName, Me, Me)
        If IsNothing(parent) Then
            parent = Me
        End If

        If widgetType = "Button" Then
            Return addButton(parent)
        ElseIf widgetType = "CheckBox" Then
            Return addCheckBox(parent)
        ElseIf widgetType = "ComboBox" Then
            Return addComboBox(parent)
        ElseIf widgetType = "DataGrid" Then
            Return addDataGrid(parent)
        ElseIf widgetType = "GroupBox" Then
            Return addGroupBox(parent)
        ElseIf widgetType = "Label" Then
            Return addLabel(parent)
        ElseIf widgetType = "ListBox" Then
            Return addListBox(parent)
        ElseIf widgetType = "ListView" Then
            Return addListView(parent)
        ElseIf widgetType = "MonthCalendar" Then
            Return addMonthCalendar(parent)
        ElseIf widgetType = "NumericUpDown" Then
            Return addNumericUpDown(parent)
        ElseIf widgetType = "Panel" Then
            Return addPanel(parent)
        ElseIf widgetType = "PictureBox" Then
            Return addPictureBox(parent)
        ElseIf widgetType = "ProgressBar" Then
            Return addProgressBar(parent)
        ElseIf widgetType = "RadioButton" Then
            Return addRadioButton(parent)
        ElseIf widgetType = "RichTextBox" Then
            Return addRichTextBox(parent)
        ElseIf widgetType = "Splitter" Then
            Return addSplitter(parent)
        ElseIf widgetType = "StatusBar" Then
            Return addStatusBar(parent)
        ElseIf widgetType = "TabControl" Then
            Return addTabControl(parent)
        ElseIf widgetType = "TabPage" Then
            Return addTabPage(parent)
        ElseIf widgetType = "TextBox" Then
            Return addTextBox(parent)
        ElseIf widgetType = "ToolBar" Then
            Return addToolBar(parent)
        ElseIf widgetType = "TrackBar" Then
            Return addTrackBar(parent)
        ElseIf widgetType = "TreeView" Then
            Return addTreeView(parent)
        ElseIf widgetType = "AxWebBrowser" Then
            Return addAxWebBrowser(parent)
        End If
        ' Reached only for an unlisted widgetType, so Nothing means no widget was created.
        Return Nothing
    End Function

    ' containerHasWidget() returns True if the container identified by containerName directly holds
    '   the widget identified by widgetName
    Public Function containerHasWidget(ByVal containerName As String, ByVal widgetName As String) As Boolean
        ' The form is never counted as contained in anything, and an empty widget name never
        ' matches.
        If PD_WinFormTools.stringEmpty(widgetName) Or (widgetName = Me.Name) Then
            Return False
        End If
        Dim object1 As Control
        Dim parent As Control

        ' An empty containerName or the form's name tests the form's own top-level controls.
        If PD_WinFormTools.stringEmpty(containerName) Or (containerName = Me.Name) Then
            parent = Me
        Else
            parent = PD_WidgetTools.nameToWidget(containerName, Me, Me)
            If IsNothing(parent) Then
                Return False
            End If
        End If

        object1 = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        If IsNothing(object1) Then
            Return False
        End If

        ' Controls.Contains checks direct children only. A button inside a panel that sits in a
        ' group box is reported for the panel but not for the group box.
        If parent.Controls.Contains(object1) Then
            Return True
        End If
        Return False
    End Function

    ' renameWidget() renames a widget if newName is unique
    Public Function renameWidget(ByVal widgetName As String, ByVal newName As String) As Boolean
        ' Can never rename the form
        If PD_WinFormTools.stringEmpty(newName) Then
            Return False
        End If
        ' Keeping widgets from taking the form's name matters because many methods here treat
        ' Me.Name as meaning the form, so such a widget could not be reached by name.
        If (widgetName = Me.Name) Or (newName = Me.Name) Then
            Return False
        End If

        ' Widgetname can be assigned the same name w/o complaint
        If widgetName = newName Then
            ' This check must come before the uniqueness test; otherwise the lookup of newName
            ' would find the widget itself and reject the rename.
            Return True
        End If

        ' If newName is unique in this form, then it can be assigned
        If Not IsNothing(PD_WidgetTools.nameToWidget(newName, Me, Me)) Then
            ' Any control found under newName blocks the rename, so duplicate names cannot be
            ' created through this method.
            Return False
        End If

        ' Else assign newName
        Dim widget As Control
        widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        If IsNothing(widget) Then
            Return False
        Else
            ' Only the Name property changes, and no undo command is recorded for the rename.
            widget.Name = newName
            Return True
        End If
    End Function

    ' deleteWidget() deletes a widget from the form
    Public Function deleteWidget(ByVal widgetName As String) As Boolean
        ' The form cannot delete itself; a name that matches nothing or a widget without a parent
        ' also returns False.
        If (widgetName = Me.Name) Then
            Return False
        End If
        Dim widget As Control
        widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        If IsNothing(widget) Then
            Return False
        End If
        If IsNothing(widget.Parent) Then
            Return False
        End If
        ' Controls.Remove detaches the widget but does not dispose it. The control object and its
        ' attached handlers survive and could be added back.
        widget.Parent.Controls.Remove(widget)
        Return True
    End Function

    ' deleteContainedWidgets() deletes all widgets contained within widgetName
    Public Function deleteContainedWidgets(ByVal widgetName As String) As Boolean
        If (widgetName = Me.Name) Then
            ' Passing the form's name empties the whole form of top-level controls, and with them
            ' everything nested inside them.
            Me.Controls.Clear()
            Return True
        End If
        Dim widget As Control
        widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        If IsNothing(widget) Then
            Return False
        End If
        ' For a widget that holds no children, Clear has nothing to remove and the method still
        ' returns True.
        widget.Controls.Clear()
        Return True
    End Function

    ' getWidgetTypeName() returns the type of a control given its name
    Public Function getWidgetTypeName(ByVal widgetName As String) As String
        Dim widget As Control
        widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        ' An unknown name returns Nothing rather than a type name.
        If IsNothing(widget) Then
            Return Nothing
        End If
        Return PD_WidgetTools.getWidgetTypeName(widget)
    End Function

    ' widgetNameToWindex() returns windex (integer array that uniquely ID's a widget)
    Public Function widgetNameToWindex(ByVal cName As String, ByRef windex() As Integer) As Boolean
        ' The windex array is filled through the ByRef argument. The Boolean result is whatever
        ' PD_WidgetTools.nameToWindex reports.
        Return PD_WidgetTools.nameToWindex(cName, Me, windex)
    End Function

    ' getWidgetParentName() returns the name of the immediate parent of the widget identified by widgetName
    '   returns nothing if the parent cannot be ID'd or if there is no parent. If the parent is the form
    '   nothing is returned
    Public Function getWidgetParentName(ByVal widgetName As String) As String
        Dim parent As Control
        Dim widget As Control

        widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        If IsNothing(widget) Then
            Return Nothing
        End If

        parent = PD_WidgetTools.getWidgetParent(widget, Me)
        If IsNothing(parent) Then
            Return Nothing
        End If
        ' Returning Nothing for the form means callers cannot tell a top-level widget from an
        ' unknown one by the result alone.
        If parent Is Me Then
            Return Nothing
        End If

        Return parent.Name
    End Function

    ' getHwndIntPtr() returns IntPtr to hWnd of the form
    Public Function getHwndIntPtr() As IntPtr
        ' Reading Control.Handle forces the window to be created if it does not yet exist.
        Return Me.Handle
    End Function

    ' getWidgetHwndIntPtr() returns IntPtr to hWnd of widget identified by name
    Public Function getWidgetHwndIntPtr(ByVal name As String) As IntPtr
        Dim widget As Control
        widget = PD_WidgetTools.nameToWidget(name, Me, Me)
        If IsNothing(widget) Then
            ' Nothing assigned to an IntPtr gives IntPtr.Zero, which callers receive for an
            ' unknown name.
            Dim ret As IntPtr = Nothing
            Return ret
        End If

        Return widget.Handle
    End Function

    ' simulateClick() simulates a series of numClicks to the widget being clicked in sender
    Public Sub simulateClick(ByVal sender As Object, ByVal numClicks As Integer)
        ' With Option Strict Off, sender.Location is resolved at run time, so a sender without a
        ' Location property throws. The coordinates are the sender's position within its parent,
        ' not a point inside it. numClicks becomes the event's Clicks count.
        Dim evArg As New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, numClicks, CInt(sender.Location.X), CInt(sender.Location.Y), 0)

        ' The form's handlers are called directly in down-then-up order. No Windows mouse message
        ' is sent, so only code in those two handlers reacts.
        mouseButtonDown(sender, evArg)
        mouseButtonUp(sender, evArg)
    End Sub

    ' getWidgetNameAtPoint() returns the name of the deepest visible container widget that includes point (x,y). The
    '   search starts with the current window, which must include the point
    Public Function getWidgetNameAtPoint(ByVal x As Integer, ByVal y As Integer) As String
        Dim widget As Control
        widget = PD_WidgetTools.widgetContainingPt(x, y, Me, Me)
        If IsNothing(widget) Then
            ' When no widget contains the point, the form's name is returned, so the result is
            ' never empty for a valid form.
            Return Me.Name
        End If

        Return widget.Name
    End Function

    Public Sub widgetPointToFormPoint(ByVal widget As Control, _
                                ByVal widgetX As Integer, ByVal widgetY As Integer, _
                                ByRef formX As Integer, ByRef formY As Integer)
        ' The outputs are preset to the inputs, so a null widget leaves the point unchanged.
        formX = widgetX
        formY = widgetY
        If IsNothing(widget) Then
            Exit Sub
        End If

        Dim screenPt As Point
        ' The conversion goes through screen coordinates: widget client, then screen, then form
        ' client. If the widget's client origin lies at form point (50, 30), widget point (5, 5)
        ' becomes form point (55, 35).
        screenPt = widget.PointToScreen(New Point(widgetX, widgetY))
        screenPt = Me.PointToClient(screenPt)

        formX = screenPt.X
        formY = screenPt.Y
    End Sub

    ''' <summary>
    ''' Resolves the windex path to a control, then reuses the Control overload. An unresolved
    ''' windex returns the point unchanged.
    ''' </summary>
    Public Sub widgetPointToFormPoint(ByVal windex() As Integer, _
                                ByVal widgetX As Integer, ByVal widgetY As Integer, _
                                ByRef formX As Integer, ByRef formY As Integer)
        formX = widgetX
        formY = widgetY
        Dim widget As Control
        widget = PD_WidgetTools.windexToWidget(windex, Me)
        If IsNothing(widget) Then
            Exit Sub
        End If

        widgetPointToFormPoint(widget, widgetX, widgetY, formX, formY)
    End Sub

    Public Sub formPointToWidgetPoint(ByVal windex() As Integer, _
                                ByVal formX As Integer, ByVal formY As Integer, _
                                ByRef widgetX As Integer, ByRef widgetY As Integer)
        ' When windex does not resolve, the form point is passed back unchanged as the widget
        ' point.
        widgetX = formX
        widgetY = formY
        Dim widget As Control
        widget = PD_WidgetTools.windexToWidget(windex, Me)
        If IsNothing(widget) Then
            Exit Sub
        End If

        Dim screenPt As Point
        ' This is the reverse of widgetPointToFormPoint: with the widget's origin at form (50,
        ' 30), form point (55, 35) maps to widget point (5, 5).
        screenPt = Me.PointToScreen(New Point(formX, formY))
        screenPt = widget.PointToClient(screenPt)

        widgetX = screenPt.X
        widgetY = screenPt.Y
    End Sub

    Public Sub screenPointToFormPoint(ByVal scrX As Integer, ByVal scrY As Integer, _
                                ByRef formX As Integer, ByRef formY As Integer)
        formX = scrX
        formY = scrY
        Dim formPt As Point
        ' The form's client origin is subtracted; with that origin at screen (200, 100), screen
        ' point (250, 130) gives form point (50, 30). Points outside the form give negative or
        ' oversized values, with no clamping.
        formPt = Me.PointToClient(New Point(scrX, scrY))
        formX = formPt.X
        formY = formPt.Y
    End Sub

    Public Sub formPointToScreenPoint(ByVal formX As Integer, ByVal formY As Integer, _
                                ByRef scrX As Integer, ByRef scrY As Integer)
        scrX = formX
        scrY = formY
        Dim formPt As Point
        ' Inverse of screenPointToFormPoint; with the same origin, form point (50, 30) gives
        ' screen point (250, 130).
        formPt = Me.PointToScreen(New Point(formX, formY))
        scrX = formPt.X
        scrY = formPt.Y
    End Sub

    ' clearDragDropRuleList() deletes the existing list of drag drop rules for this form. The drag drop
    '   default is to disallow all drag drops that aren't on the list
    Public Sub clearDragDropRuleList()
        ' Resetting the array to Nothing is enough, because addDragDropRule's ReDim Preserve
        ' creates a new array when the old one is Nothing.
        m_dragDropRules = Nothing
        m_numDragDropRules = 0
    End Sub

    ' addDragDropRule() adds a destWidget to which drag and drop of dragDataType is allowed
    Public Sub addDragDropRule(ByVal destWidget As String, ByVal dragDataType As String, _
                                ByVal dragCommand As String)
        ' An empty destWidget or the form's name skips the lookup and is stored as given. A
        ' non-empty name that matches no widget is dropped without adding a rule.
        If Not PD_WinFormTools.stringEmpty(destWidget) Then
            If Not (destWidget = Me.Name) Then
                Dim dWidget As Control
                dWidget = PD_WidgetTools.nameToWidget(destWidget, Me, Me)
                If IsNothing(dWidget) Then
                    Exit Sub
                End If
            End If
        End If

        ' Add the new drag drop rule
        ReDim Preserve m_dragDropRules(m_numDragDropRules + 1)
        ' ReDim to m_numDragDropRules + 1 always leaves one spare slot. For the first rule the
        ' count is 0, the array gets slots 0 and 1, and slot 0 is filled. The second rule fills
        ' slot 1 of three. m_numDragDropRules is the real count, and duplicate rules are not
        ' checked.
        m_dragDropRules(m_numDragDropRules).destWidget = destWidget
        m_dragDropRules(m_numDragDropRules).dragDataType = dragDataType

        ' Only "Copy", "Link" and "Move" map to an effect; any other string is stored as None.
        If (dragCommand = "Copy") Then
            m_dragDropRules(m_numDragDropRules).dragCommand = DragDropEffects.Copy
        ElseIf (dragCommand = "Link") Then
            m_dragDropRules(m_numDragDropRules).dragCommand = DragDropEffects.Link
        ElseIf (dragCommand = "Move") Then
            m_dragDropRules(m_numDragDropRules).dragCommand = DragDropEffects.Move
        Else
            m_dragDropRules(m_numDragDropRules).dragCommand = DragDropEffects.None
        End If

        m_numDragDropRules = m_numDragDropRules + 1
    End Sub

    ' startDragDrop() starts a programmatic drag and drop operation from srcWidget
    Public Sub startDragDrop(ByVal srcWidget As String, ByVal dragDataType As String, _
                                ByVal dragData As String, _
                                ByVal dragCommand As String)
        Dim widget As Control

        ' Only the form's exact name selects the form. An empty srcWidget is passed to the name
        ' lookup, and if that fails nothing is recorded.
        If (srcWidget = Me.Name) Then
            widget = Me
        Else
            widget = PD_WidgetTools.nameToWidget(srcWidget, Me, Me)
            If (IsNothing(widget)) Then
                Exit Sub
            End If
        End If

        Dim dragCommandNumeric As DragDropEffects
        ' Uses the same string-to-effect mapping as addDragDropRule, with any other string
        ' becoming None.
        If (dragCommand = "Copy") Then
            dragCommandNumeric = DragDropEffects.Copy
        ElseIf (dragCommand = "Link") Then
            dragCommandNumeric = DragDropEffects.Link
        ElseIf (dragCommand = "Move") Then
            dragCommandNumeric = DragDropEffects.Move
        Else
            dragCommandNumeric = DragDropEffects.None
        End If

        m_dragDropInProgress = True
        ' The source is stored as the name passed in, not as widget.Name, and getDragDropEvent
        ' later hands it back unchanged.
        m_dragSrcWidget = srcWidget
        m_dragDataType = dragDataType
        m_dragData = dragData
        m_dragCommand = dragCommandNumeric
        ' The start point is the current cursor position in screen coordinates, not a value from
        ' the caller. It is converted to form client coordinates to find the selection path under
        ' the cursor in the source widget.
        m_dragStartX = System.Windows.Forms.Cursor.Position.X
        m_dragStartY = System.Windows.Forms.Cursor.Position.Y
        Dim fPt As Point = Me.PointToClient(New Point(m_dragStartX, m_dragStartY))
        m_dragSrcWidSelIndPath = PD_WidgetTools.getWidSelIndPathAtPoint(Me, widget, fPt.X, fPt.Y)

        ' Can't initiate the drag operation here. The mouse button is down. Put up a flag and initiate
        '   the drag operation from within the WM_LBUTTONDOWN case
        m_dragDropInvokePending = True
    End Sub

    ' getDragDropEvent() returns the following in ByRefs:
    ' dragSrcWidget = the conventional name of the Widget that originated this drag and drop event
    ' dragDestWidget = the conventional name of the Widget to which this data was dropped
    ' dragDestWidgetSel = the currently selected index array of the Widget to which this data was dropped designated as
    '   "/" for ListView or "\n" for ComboBox, ListBox, TreeView, TabControl
    ' dragData = the data (file) received by the drop; empty string for dragCommand = "Link"
    Public Sub getDragDropEvent(ByRef dragSrcWidget As String, _
                                ByRef dragDestWidget As String, _
                                ByRef dragDestWidgetSel As String, _
                                ByRef dragSrcWidSelIndPath As String, _
                                ByRef dragDestWidSelIndPath As String, _
                                ByRef dragDataType As String, _
                                ByRef dragData As String, _
                                ByRef dragCommand As String)
        ' Only copies stored state. The destination fields hold whatever the drop handling last
        ' set, so before any drop they may be empty or left over from a previous drag.
        dragSrcWidget = m_dragSrcWidget
        dragDestWidget = m_dragDestWidget
        dragDestWidgetSel = m_dragDestWidgetSel
        dragSrcWidSelIndPath = m_dragSrcWidSelIndPath
        dragDestWidSelIndPath = m_dragDestWidSelIndPath
        dragDataType = m_dragDataType
        dragData = m_dragData
        ' Enum.ToString turns the stored effect back into "Copy", "Link", "Move" or "None", the
        ' same strings the setup methods accept.
        dragCommand = m_dragCommand.ToString()
    End Sub

    ' showContextMenu() shows the context menu at the point posX,posY
    Public Sub showContextMenu(ByVal items() As String, ByVal posX As Integer, ByVal posY As Integer)
        If IsNothing(items) Then
            Exit Sub
        End If

        ' Negative positions are clamped to 0, so the menu never opens left of or above the form's
        ' client origin.
        If (posX < 0) Then
            posX = 0
        End If
        If (posY < 0) Then
            posY = 0
        End If
        ' ContextMenu.Show treats the point as relative to the given control's client area, so
        ' posX and posY are form client coordinates despite the variable's name.
        Dim scrPt As New System.Drawing.Point(posX, posY)
        If IsNothing(scrPt) Then
            Exit Sub
        End If
        Dim ctxMenu As New ContextMenu
        If IsNothing(ctxMenu) Then
            Exit Sub
        End If

        Dim i As Integer
        Dim numItems As Integer
        numItems = items.Length
        ' An empty array shows no menu at all.
        If (numItems = 0) Then
            Exit Sub
        End If

        For i = 0 To numItems - 1
            Dim thisItem As New MenuItem(items(i))
            If IsNothing(thisItem) Then
                Exit Sub
            End If
            ' Every item shares contextMenuCallback, so that handler has to work out the chosen
            ' item from its sender. An item whose text is "-" appears as a separator in a
            ' ContextMenu.
            AddHandler thisItem.Click, AddressOf contextMenuCallback
            ctxMenu.MenuItems.Add(thisItem)
        Next i
        ctxMenu.Show(Me, scrPt)
    End Sub


    ' openPropertyPage() displays the property page for this form
    Public Sub openPropertyPage()
        ' Don't throw up 2 or more property pages for the same widget
        If Not IsNothing(m_widgetMgr) Then
            ' Closing any open property page first keeps two pages from being open at once.
            widgetPpgClose()
        End If

        ' The form's property-page handler is called directly with a null sender and empty event
        ' arguments.
        formPropertyPage(Nothing, New System.EventArgs())
    End Sub

    ' reparentWidget() places widgetName into the container identified by parentName. It may or may not result in a
    '   new z-order. widgetName can't be the form and neither can parentName be anything but the form or the name of a container
    '   (not a widget that can't host other widgets)
    Public Sub reparentWidget(ByVal widgetName As String, ByVal parentName As String)
        If (PD_WinFormTools.stringEmpty(widgetName)) Then
            Exit Sub
        End If
        Dim widget As Control
        widget = PD_WidgetTools.nameToWidget(widgetName, Me, Me)
        If (IsNothing(widget)) Then
            Exit Sub
        End If
        ' The form cannot be reparented, even if a lookup returns the form itself.
        If (widget Is Me) Then
            Exit Sub
        End If

        Dim parent As Control
        ' An empty parentName or the form's name moves the widget to the form's top level.
        If (PD_WinFormTools.stringEmpty(parentName) Or parentName = Me.Name) Then
            parent = Me
        Else
            parent = PD_WidgetTools.nameToWidget(parentName, Me, Me)
            If (IsNothing(parent)) Then
                Exit Sub
            End If
        End If
        ' A widget already in the target parent is left alone, so calling twice has no further
        ' effect.
        If (widget.Parent Is parent) Then
            Exit Sub
        End If
        Try
            ' Controls.Add removes the widget from its old parent first. Its Location is kept but
            ' now measured from the new parent, so its place on screen can shift. Any exception
            ' from Add, such as moving a container into itself or one of its own children, is
            ' caught and ignored, and the widget stays where it was.
            parent.Controls.Add(widget)
        Catch ex As Exception
        End Try
    End Sub

End Class
