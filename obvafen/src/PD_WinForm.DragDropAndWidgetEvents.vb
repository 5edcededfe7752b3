Option Explicit On

Imports obvafen.PD_WinFormTools
Imports obvafen.PD_WidgetTools
Imports pdnetlayer.SharedEnums
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class PD_WinForm
	Inherits System.Windows.Forms.Form

   ' starts equal to the window object but is temporarily changed when a component
   ' is being edited

   ' set when the program is changing the state of the UI in response to a
   ' data change and doesn't want to send bogus events to the program

   ' Required by the Windows Form Designer

   ''' <summary>
   ''' A TabPage may only be dropped on a TabControl, and a TabControl accepts nothing but TabPages.
   ''' The container is the innermost one under the point.
   ''' </summary>
   Private Function allowDragAndDropWidget(ByVal widgetType As String, ByVal x As Integer, ByVal y As Integer, ByVal screenCoords As Boolean, ByVal issueMessages As Boolean) As Boolean
      ' If something can be dragged and dropped it is added to the last container below the mouse
      ' A TabControl Object must always have at least one TabPage
      ' TabPages can only be added to TabControl objects
      If stringEmpty(widgetType) Then Return False

      Dim widgetClientCoord As Point
      Dim widgetScreenCoord As Point
      ' Containers are located in client coordinates, so screen input is converted first.
      If screenCoords Then
         ' convert coords from screen to client
         widgetClientCoord = PointToClient(New Point(x, y))
         widgetScreenCoord = New Point(x, y)
      Else
         widgetClientCoord = New Point(x, y)
         widgetScreenCoord = widgetClientCoord
      End If

      Dim container As Control = containerWidgetContainingPt(widgetClientCoord.X, widgetClientCoord.Y, Me, Me)
      ' A point over no container counts as a drop onto the form.
      If IsNothing(container) Then container = Me
      Dim containerType As String = PD_WidgetTools.getWidgetTypeName(container)

      If containerType = "TabControl" Then
         If widgetType = "TabPage" Then
            Return True
         Else
            If issueMessages Then MessageBox.Show("You can only drag and drop TabPages onto TabControl UI components")
            Return False
         End If
      End If

      If widgetType = "TabPage" Then
         If issueMessages Then MessageBox.Show("Drag and drop TabPages onto TabControl UI components")
         Return False
      End If
      Return True
   End Function

   ''' <summary>
   ''' These are the same TabPage rules as allowDragAndDropWidget, but the caller supplies the
   ''' container type. Both functions must be kept in step.
   ''' </summary>
   Private Function allowAddWidget(ByVal widgetType As String, ByVal containerType As String, ByVal issueMessages As Boolean) As Boolean
      ' If something can be dragged and dropped it is added to the last container below the mouse
      ' A TabControl Object must always have at least one TabPage
      ' TabPages can only be added to TabControl objects
      If stringEmpty(widgetType) Then Return False

      If containerType = "TabControl" Then
         If widgetType = "TabPage" Then
            Return True
         Else
            If issueMessages Then MessageBox.Show("You can only add TabPages onto TabControl UI components")
            Return False
         End If
      End If

      If widgetType = "TabPage" Then
         If issueMessages Then MessageBox.Show("Add TabPages onto TabControl UI components")
         Return False
      End If
      Return True
   End Function

   ''' <summary>
   ''' AllowDrop is set on the whole subtree, recursing once per nesting level.
   ''' </summary>
   Private Sub setAllowDragAndDrop(ByVal widget As Control, ByVal allowDragDrop As Boolean)
      If IsNothing(widget) Then Return

      widget.AllowDrop = allowDragDrop

      Dim numChildren As Integer = widget.Controls.Count
      Dim i As Integer
      For i = 0 To numChildren - 1
         setAllowDragAndDrop(widget.Controls(i), allowDragDrop)
      Next
   End Sub

   ''' <summary>
   ''' DoDragDrop blocks until the drag ends, and the effect it returns is reported to the host as a
   ''' string.
   ''' </summary>
   Private Sub invokeStartDragDrop()
      Dim dragComm As DragDropEffects
      Dim srcWidget As Control
      ' The source is either the form itself or a child found by name. An unknown name ends the
      ' call without starting a drag.
      If m_dragSrcWidget = Name Then
         srcWidget = Me
      Else
         srcWidget = nameToWidget(m_dragSrcWidget, Me, Me)
         If IsNothing(srcWidget) Then Return
      End If

      ' The drag is started from the form. The looked-up control is used only to confirm that the
      ' name exists.
      dragComm = DoDragDrop(m_dragData, m_dragCommand)
      Dim startCommand As String
      If dragComm = DragDropEffects.Copy Then
         startCommand = "Copy"
      ElseIf dragComm = DragDropEffects.Link Then
         startCommand = "Link"
      ElseIf dragComm = DragDropEffects.Move Then
         startCommand = "Move"
      Else
         startCommand = "None"
      End If

      ' The mouse position is the one at the end of the drag. Any effect other than exactly Copy,
      ' Link or Move, including a combination of flags, is reported as "None".
      handleEvent("DragDropEventResult", m_name, m_dragSrcWidget, m_dragData, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, startCommand, Nothing)
   End Sub

   ''' <summary>
   ''' Rules are searched in four passes of falling precedence: exact destination and type, then any
   ''' destination (empty) with exact type, then exact destination with any type, then both empty.
   ''' The command must match in every pass. Within a pass the first rule in the array wins.
   ''' Example: with rules 0 = ("", "Text", Copy) and 1 = ("list1", "Text", Copy), a lookup for
   ''' ("list1", "Text", Copy) returns 1, because the exact pass runs first.
   ''' </summary>
   Private Function findDragDropRule(ByVal destWidget As String, ByVal dragDataType As String, ByVal dragCommand As DragDropEffects) As Integer
      If stringEmpty(destWidget) Then Return -1

      If m_numDragDropRules = 0 Then Return -1

      Dim i As Integer
      For i = 0 To m_numDragDropRules - 1
         If destWidget = m_dragDropRules(i).destWidget And dragDataType = m_dragDropRules(i).dragDataType And dragCommand = m_dragDropRules(i).dragCommand Then Return i
      Next i

      For i = 0 To m_numDragDropRules - 1
         If stringEmpty(m_dragDropRules(i).destWidget) And dragDataType = m_dragDropRules(i).dragDataType And dragCommand = m_dragDropRules(i).dragCommand Then Return i
      Next i

      For i = 0 To m_numDragDropRules - 1
         If destWidget = m_dragDropRules(i).destWidget And stringEmpty(m_dragDropRules(i).dragDataType) And dragCommand = m_dragDropRules(i).dragCommand Then Return i
      Next i

      For i = 0 To m_numDragDropRules - 1
         If stringEmpty(m_dragDropRules(i).destWidget) And stringEmpty(m_dragDropRules(i).dragDataType) And dragCommand = m_dragDropRules(i).dragCommand Then Return i
      Next i
      Return -1
   End Function

   ''' <summary>
   ''' Order matters: a payload that carries both a bitmap and text reports "Bitmap". A null
   ''' argument or an unrecognised format falls back to "Text".
   ''' </summary>
   Private Function getDragDataType(ByVal e As DragEventArgs) As String
      If IsNothing(e) Then Return "Text"

      Dim ob As Object = e.Data.GetData(DataFormats.Bitmap)
      If Not IsNothing(ob) Then Return "Bitmap"

      ob = e.Data.GetData(DataFormats.CommaSeparatedValue)
      If Not IsNothing(ob) Then Return "CSV"

      ob = e.Data.GetData(DataFormats.FileDrop)
      If Not IsNothing(ob) Then Return "File"

      ob = e.Data.GetData(DataFormats.StringFormat)
      If Not IsNothing(ob) Then Return "Text"

      ob = e.Data.GetData(DataFormats.SymbolicLink)
      If Not IsNothing(ob) Then Return "File"

      ' used when dragging and dropping text
      ob = e.Data.GetData(DataFormats.Text)
      If Not IsNothing(ob) Then Return "Text"

      Return "Text"
   End Function

   ''' <summary>
   ''' Text is tried first here, while getDragDataType tries Bitmap first, so the reported type and
   ''' the returned data can come from different formats. An empty result is always returned as
   ''' Nothing.
   ''' </summary>
   Private Function getDragData(ByVal e As DragEventArgs) As String
      If IsNothing(e) Then Return Nothing

      Dim ob As Object = e.Data.GetData(DataFormats.Text)
      If Not IsNothing(ob) Then
         getDragData = ob.ToString
         If stringEmpty(getDragData) Then Return Nothing
         Return getDragData
      End If

      ob = e.Data.GetData(DataFormats.FileDrop)
      If Not IsNothing(ob) Then
         ' File names are joined one per line. Example: files a.txt and b.txt give "a.txt" &
         ' vbNewLine & "b.txt".
         Dim dropFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
         Dim i As Integer
         For i = 0 To dropFiles.Length - 1
            If i > 0 Then getDragData = getDragData & vbNewLine
            getDragData = getDragData & dropFiles(i)
         Next
         If stringEmpty(getDragData) Then Return Nothing
         Return getDragData
      End If

      ob = e.Data.GetData(DataFormats.StringFormat)
      If Not IsNothing(ob) Then
         getDragData = ob.ToString
         If stringEmpty(getDragData) Then Return Nothing
         Return getDragData
      End If

      ob = e.Data.GetData(DataFormats.Bitmap)
      If Not IsNothing(ob) Then
         ' Only the ToString of the object is passed on here, not its contents.
         getDragData = ob.ToString
         If stringEmpty(getDragData) Then Return Nothing
         Return getDragData
      End If

      ob = e.Data.GetData(DataFormats.CommaSeparatedValue)
      If Not IsNothing(ob) Then
         getDragData = ob.ToString
         If stringEmpty(getDragData) Then Return Nothing
         Return getDragData
      End If

      ob = e.Data.GetData(DataFormats.SymbolicLink)
      If Not IsNothing(ob) Then
         getDragData = ob.ToString
         If stringEmpty(getDragData) Then Return Nothing
         Return getDragData
      End If
      Return Nothing
   End Function

   Private Sub drag_Enter(ByVal sender As Object, ByVal e As DragEventArgs)
      ' This event handler is used to decide whether a drop is allowed on the
      ' widget under the mouse and which drop effect is shown

      If Not m_editMode Then
         If IsNothing(sender) Then
            ' drop not allowed
            e.Effect = DragDropEffects.None
            Return
         End If

         ' The current payload is compared with the data saved when a drop was last allowed. A
         ' different payload clears the in-progress state, so the rules are checked again from the
         ' start.
         If getDragData(e) <> m_dragData Then
            ' drop is different from when Drag was initiated
            m_dragDropInProgress = False
         End If
         Dim ruleInd As Integer

         If m_dragDropInProgress Then
            ' Drop has already been allowed. See if it is still allowed
            ruleInd = findDragDropRule(CStr(sender.name), m_dragDataType, Nothing)
            ' With no None rule, the lookup repeats with the command saved when the drop was first
            ' allowed. If a None rule exists, ruleInd becomes -1 and the drop is refused.
            If ruleInd < 0 Then
               ' Since drop is still allowed use drop command that was allowed before
               ruleInd = findDragDropRule(CStr(sender.name), m_dragDataType, m_dragCommand)
            Else
               ruleInd = -1
            End If
         Else
            m_dragSrcWidget = Nothing
            m_dragSrcWidSelIndPath = Nothing

            ' This is first time that form is asking if drop is allowed
            ' The form will allow a drop if there is a rule allowing it
            ' The default behavior is to allow the drop if it is a copy
            ruleInd = findDragDropRule(CStr(sender.name), getDragDataType(e), Nothing)
            If ruleInd < 0 Then
               Dim command As DragDropEffects
               ' Bit 8 of KeyState is the Ctrl key. Copy is chosen only if Ctrl is held and the
               ' source permits Copy; otherwise the drop is tried as a Move.
               If ((e.KeyState And 8) = 8) And ((CInt(e.AllowedEffect) And CInt(DragDropEffects.Copy)) = CInt(DragDropEffects.Copy)) Then
                  ' ctl key down and copy allowed
                  command = DragDropEffects.Copy
               Else
                  ' ctl key up or copy not allowed
                  command = DragDropEffects.Move
               End If
               ruleInd = findDragDropRule(CStr(sender.name), getDragDataType(e), command)
               ' Type, data and command are saved only when a rule allows the drop, so a refused
               ' drop leaves the previous values in place.
               If ruleInd >= 0 Then
                  ' The designer determined this drop was allowed
                  ' Save current data if this is form drop spot:
                  m_dragDataType = getDragDataType(e)
                  m_dragData = getDragData(e)
                  m_dragCommand = command
               End If
            Else
               ruleInd = -1
            End If
         End If

         ' A matched rule's command always equals the command searched for, so the effect shown is
         ' that command.
         If ruleInd < 0 Then
            ' drop not allowed
            e.Effect = DragDropEffects.None
         Else
            ' drop allowed
            e.Effect = m_dragDropRules(ruleInd).dragCommand
         End If
      Else
         ' In edit mode a text payload of exactly "Component" is refused. Any other text payload
         ' is accepted as a Copy.
         Dim dragText As Object = e.Data.GetData(DataFormats.Text)
         If Not IsNothing(dragText) AndAlso dragText.ToString = "Component" Then
            e.Effect = DragDropEffects.None
         ElseIf (e.Data.GetDataPresent(DataFormats.Text)) Then
            e.Effect = DragDropEffects.Copy
         Else
            e.Effect = DragDropEffects.None
         End If
      End If
   End Sub

   Private Sub drag_Over(ByVal sender As Object, ByVal e As DragEventArgs)
      ' These event handler is used to get the mouse over event for forms and GroupBoxes
      ' so that they can select and highlight the selected widgets at that location

      Dim relWidgetPoint As Point
      ' The drag coordinates are screen coordinates. They are converted relative to this form's
      ' client area, not to the sender.
      relWidgetPoint = PointToClient(New Point(e.X, e.Y))
      selectWidgetSelectionTextAtPoint(Me, sender, relWidgetPoint.X, relWidgetPoint.Y)
   End Sub

   Private Sub drag_Leave(ByVal sender As Object, ByVal e As EventArgs)
      Dim dummyCtl As Control = CType(sender, Control)
      If IsNothing(dummyCtl) Then Return
   End Sub

   ''' <summary>
   ''' Outside edit mode a click is reported to the host as a button-down event. In edit mode it
   ''' opens the property manager instead.
   ''' </summary>
   Private Sub widgetClick(ByVal sender As Object, ByVal e As System.EventArgs)
      ' This event handler is used to set to display forms or dialog boxes

      If Not m_editMode Then
         Dim text As String = getWidgetText(sender)
         handleEvent("LeftMouseButtonDownEvent", m_name, sender.name, text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
         Return
      End If

      ' The manager is created from the first clicked control only. Later clicks reuse it without
      ' rebinding it to the new sender.
      If IsNothing(m_widgetMgr) Then
         m_widgetMgr = getWidgetMgr(CType(sender, Control))
         If IsNothing(m_widgetMgr) Then Return

         widgetMgrSetControl(m_widgetMgr, CType(sender, Control), True)
         m_widgetMgr.Owner = Owner
         m_widgetMgr.setPpgCloseEventHandler(m_ppgCloseEventHandler)
      End If
      If m_widgetMrgLocationSaved Then
         ' Manual start position is needed for the saved Location to be used when the manager is
         ' shown.
         m_widgetMgr.StartPosition = FormStartPosition.Manual
         m_widgetMgr.Location = m_widgetMgrLocation
         m_widgetMgr.Size = m_widgetMgrSize
      End If
      ' Resetting to Normal brings back a minimized manager before it is activated and shown.
      m_widgetMgr.WindowState = FormWindowState.Normal
      m_widgetMgr.Activate()
      m_widgetMgr.Show()
   End Sub

   Private Sub menuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
      ' This event handler is used to generate an event when a menu item is clicked

      If IsNothing(sender) Then Return

      If Not m_editMode Then
         ' The menu item's text goes in the widget-name slot, and the form's caption goes in the
         ' text slot.
         handleEvent("LeftMouseButtonUpEvent", m_name, sender.text, Text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
      End If
   End Sub

   Private Sub formMoved(ByVal sender As Object, ByVal e As EventArgs)
      ' This event handler is used to generate an event when the form is moved
      ' This also updates the property grid if it is being displayed

      If IsNothing(sender) Then Return
      If m_disableEvents Then Return

      If Not m_editMode Then
         handleEvent("FormMovedEvent", m_name, "", "", 0, 0, 0, 0, False, False, False, Nothing, Nothing)
         Return
      End If

      If IsNothing(m_widgetMgr) Then Return
      ' The type is compared by its full name string, so renaming the manager class or its
      ' namespace disables this update.
      If m_widgetMgr.GetType.ToString <> "obvafen.PD_FormMgr" Then Return

      ' The editing target is reset to the form before its position and size properties are
      ' refreshed.
      m_ppgWidget = Me
      updateWidgetPpgPosAndSizeProps()

      clearWidgetSelList(m_numSelWidgets, m_selWidgets)
   End Sub

   Private Sub formResized(ByVal sender As Object, ByVal e As EventArgs)
      ' This event handler is used to generate an event when the form is resized
      ' This also updates the property grid if it is being displayed

      If IsNothing(sender) Then Return
      If m_disableEvents Then Return

      If Not m_editMode Then
         ' The event carries the form's location, not its new size.
         handleEvent("FormResizedEvent", m_name, "", "", Location.X, Location.Y, 0, 0, False, False, False, Nothing, Nothing)
         Return
      End If

      ' This code is used to figure out the meaning of the series of resizes
      ' generated after the form is maximized or normalized (restored to normal)
      ' When the form first changes its WindowState the size changes one or more times
      ' and then it changes its WindowState again (from normal to max or max to normal)
      ' and the size may change one or more times again
      ' We want a form resized event which sets the form to the final window state
      ' and to the size it was before we went to the final window state
      If WindowState = FormWindowState.Normal Then
         ' Only the first resize in a run while Normal records the size. Later resizes keep it, so
         ' the stored size is the one from before the run started.
         If m_curWindowState = WindowState Then
            If Not m_pendingFormResizeCmd Then
               m_curFormSizeX = Size.Width
               m_curFormSizeY = Size.Height
            End If
            m_pendingFormResizeCmd = True
         End If
      End If
      m_curWindowState = WindowState

      ' A selected StatusBar forces a full repaint so that its position is recomputed for the new
      ' size.
      If widgetTypeSelected("StatusBar", m_numSelWidgets, m_selWidgets) Then
         ' Need to redraw the status bar when form is resized since a statusbar
         ' may need more or less space which changes its position on the form
         Refresh()
      End If

      If IsNothing(m_widgetMgr) Then Return
      If m_widgetMgr.GetType.ToString <> "obvafen.PD_FormMgr" Then Return

      ' Update position properties using current m_ppgWidget, which may be
      ' a control in the form or a form widget

      m_ppgWidget = Me
      updateWidgetPpgPosAndSizeProps()
      clearWidgetSelList(m_numSelWidgets, m_selWidgets)
   End Sub

   Private Sub formClosed(ByVal sender As Object, ByVal e As EventArgs)
      ' This event handler is used to generate an event when the form is closed

      If IsNothing(sender) Then Return
      If m_editMode Then Return
      handleEvent("FormClosedEvent", m_name, "", "", 0, 0, 0, 0, False, False, False, Nothing, Nothing)
   End Sub

   Private Sub formCloseRequest(ByVal sender As Object, ByVal e As CancelEventArgs)
      ' This event handler is used to generate an event when the form is asked to close

      If IsNothing(sender) Then Return
      If m_editMode Then Return
      handleEvent("FormCloseRequestEvent", m_name, "", "", 0, 0, 0, 0, False, False, False, Nothing, Nothing)
   End Sub

   Private Sub widgetSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      ' This event handler is used to generate a selection changed event
      ' with the text of the selected item

      If m_editMode Then Return
      If IsNothing(sender) Then Return
      Dim widgetTypeName As String = PD_WidgetTools.getWidgetTypeName(CType(sender, Control))
      Dim retVal As String
      If widgetTypeName = "ComboBox" Then
         retVal = getWidgetText(sender)
      ElseIf widgetTypeName = "ListBox" Then
         retVal = getWidgetText(sender)
      ElseIf widgetTypeName = "ListView" Then
         Dim lv As ListView = CType(sender, ListView)
         ' With no selection the text is empty. With several items selected, only the first is
         ' reported.
         If lv.SelectedItems.Count = 0 Then
            retVal = ""
         Else
            retVal = lv.SelectedItems(0).Text
         End If
      Else
         retVal = getWidgetText(sender)
      End If
      handleEvent("SelectionChangedEvent", m_name, sender.name, retVal, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
   End Sub

   Private Sub treeViewSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
      ' This event handler is used to generate a selection changed event
      ' with the full path of the selected tree node
      Dim windex() As Integer

      If m_editMode Then Return
      If IsNothing(sender) Then Return

      ' Make sure widget is in this winform. Valid windex value returned.
      If Not widgetToWindex(CType(sender, Control), Me, windex) Then Return

      ' Make sure the sender is a treeview
      Dim widgetTypeName As String = PD_WidgetTools.getWidgetTypeName(CType(sender, Control))
      If widgetTypeName <> "TreeView" Then Return

      Dim tv As TreeView = CType(sender, TreeView)
      Dim retVal As String
      If IsNothing(tv.SelectedNode) Then
         retVal = ""
      Else
         ' FullPath joins node texts with the tree's PathSeparator.
         retVal = tv.SelectedNode.FullPath
      End If
      handleEvent("SelectionChangedEvent", m_name, sender.name, retVal, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
   End Sub

   Private Sub treeViewExpandedOrCollapsed(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
      ' This event handler is called when the tree is expanded or collapsed
      Dim windex() As Integer

      If m_editMode Then Return
      If IsNothing(sender) Then Return

      ' Make sure widget is in this winform. Valid windex value returned.
      If Not widgetToWindex(CType(sender, Control), Me, windex) Then Return

      ' Make sure the sender is a treeview
      Dim widgetTypeName As String = PD_WidgetTools.getWidgetTypeName(CType(sender, Control))
      If widgetTypeName <> "TreeView" Then Return

      Dim tv As TreeView = CType(sender, TreeView)
      Dim text As String
      If IsNothing(e.Node) Then
         text = ""
      Else
         text = e.Node.FullPath
      End If
      Dim action As String
      ' Every action other than Expand is reported as "Collapse".
      If e.Action = TreeViewAction.Expand Then
         action = "Expand"
      Else
         action = "Collapse"
      End If

      handleEvent("StateChangedEvent", m_name, sender.name, text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, action, Nothing)
   End Sub

   Private Sub monthCalendarDateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
      ' This event handler is used to to handle a calendar date selected event
      Dim text As String

      If m_editMode Then Return

      Dim mc As MonthCalendar = CType(sender, MonthCalendar)
      If IsNothing(mc) Then Return

      ' CStr formats the date in the current culture, and only the start of the selected range is
      ' sent.
      text = CStr(mc.SelectionRange.Start)
      handleEvent("SelectionChangedEvent", m_name, sender.name, text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
   End Sub

   Private Sub listViewItemCheckedChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
      Dim listvw As ListView
      Dim text As String

      If m_editMode Then Return

      listvw = CType(sender, ListView)
      If IsNothing(listvw) Then Return

      ' ItemCheck is raised before the item's Checked value changes. The host receives the index
      ' as the extra argument, and an out-of-range index sends empty text.
      If e.Index < 0 Or e.Index >= listvw.Items.Count Then
         text = ""
      Else
         text = listvw.Items(e.Index).Text
      End If
      handleEvent("CheckedChangedEvent", m_name, listvw.Name, text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, e.Index.ToString, Nothing)
   End Sub

   Private Sub widgetCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      If m_editMode Then Return
      If IsNothing(sender) Then Return
      handleEvent("CheckedChangedEvent", m_name, sender.name, "", MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
   End Sub

   Private Sub toolBarButtonClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
      Dim toolBar As ToolBar
      Dim numButtons, i As Integer

      If m_editMode Then Return

      toolBar = CType(sender, ToolBar)
      If IsNothing(toolBar) Then Return
      numButtons = toolBar.Buttons.Count

      For i = 0 To numButtons - 1
         ' The clicked button is matched by reference, and its text is reported as the event text.
         If e.Button Is toolBar.Buttons(i) Then
            handleEvent("LeftMouseButtonUpEvent", m_name, toolBar.Name, toolBar.Buttons(i).Text, MousePosition.X, MousePosition.Y, 0, 0, False, False, False, Nothing, Nothing)
         End If
      Next
   End Sub

End Class
