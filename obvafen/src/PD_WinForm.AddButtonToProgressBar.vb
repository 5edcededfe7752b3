' Creates standard Windows Forms controls on this form at run time and reports key releases to
' handleEvent. Each of the thirteen widget kinds has three add routines: a Sub that takes a
' container and a name, a Function that takes a point in form coordinates and finds the container
' under it, and a Function that takes a container, checks that it may hold that kind, generates a
' name and calls the Sub. Every path calls addWidgetEventHandlers, adds the control to its
' container and brings it to the front. Check boxes, combo boxes, list boxes, list views and
' calendars also get a handler of their own. The key release handler reads m_editMode,
' m_pressedChar and the pending move and resize flags, which it shares with the rest of the class.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports pd.uiwidgets

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a key release on a widget. Outside edit mode it turns the release into a
    ''' KeyReleasedEvent for handleEvent. In edit mode it sends no event and only issues the window
    ''' move and scale commands whose pending flags are set. A character held in m_pressedChar
    ''' decides which code is reported.
    ''' </summary>
    Private Sub keyButtonUp(ByVal sender As Object, ByVal e As system.Windows.Forms.KeyEventArgs)
        If Not m_editMode Then
            ' Example: for the A key with no stored character this is 65, the Keys value. With a
            ' stored 'a' it is 97, so the same physical key can report different codes depending
            ' on m_pressedChar.
            Dim key_code As Integer
            ' Comparing a Char with Nothing tests for the default character, code 0. A stored
            ' character of code 0 therefore counts as none, and the key code is sent instead.
            If m_pressedChar = Nothing Then
                ' KeyCode carries no modifier bits, so Shift+A and A both give 65 here. The Keys
                ' enum value widens to Integer without a cast.
                key_code = e.KeyCode
            Else
                ' A stored character takes priority over the key value. It is cleared at once, so
                ' it is reported for one release only, and later releases fall back to the key code.
                key_code = AscW(m_pressedChar)
                m_pressedChar = Nothing
            End If

            ' The position is read from Control.MousePosition at the moment of the call, in screen
            ' coordinates rather than form coordinates. sender is typed Object, so sender.name is
            ' resolved at run time, which Option Strict Off allows, and a sender without a Name
            ' member raises an error here. The button argument is 0 and the three flags are False
            ' for every key release.
            handleEvent("KeyReleasedEvent", m_name, sender.name, "", Control.MousePosition.X, Control.Mouseposition.Y, _
                        0, key_code, False, False, False, Nothing, Nothing)
        Else
            ' When both flags are set the move command is always created before the scale command.
            If m_pendingFormMoveCmd Then
                createWinMoveCommand()
            End If

            If m_pendingFormResizeCmd Then
                createWinScaleCommand()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a Button with a caller-chosen name inside a given container. It does nothing when
    ''' the container is Nothing or when a widget with that name is already found, so a repeated
    ''' call with the same name adds nothing. No position or text is set, so the button keeps the
    ''' defaults of a new Button and sits at the container's top-left corner.
    ''' </summary>
    Private Sub addButton(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        ' The lookup is given the form, not containerWidget, so the duplicate check does not
        ' depend on which container the button goes into.
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_button As New Button
        the_button.Name = name
        ' Every add routine makes this same call before adding the control, so all widget kinds
        ' share the same basic event wiring.
        addWidgetEventHandlers(the_button)

        containerWidget.Controls.Add(the_button)
        ' A newly added control sits behind its existing siblings. BringToFront moves it on top so
        ' it is not hidden beneath controls already in the container.
        the_button.BringToFront()
    End Sub

    ''' <summary>
    ''' Creates a Button at a point given in form client coordinates and returns its generated name.
    ''' The button's text is set to its name so it is visible and identifiable as soon as it
    ''' appears.
    ''' </summary>
    Private Function addButton(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        ' When no container is found under the point, the form is used, so a click on bare form
        ' space still places the control.
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_button As New Button
        new_button.Name = getUniqueWidgetName(new_button)
        new_button.Text = new_button.Name

        ' The coordinates are used as they are only when the form is the container. Otherwise they
        ' go through screen coordinates into the container's client space. Example: form client
        ' origin on screen at (200,150), point (100,80) gives screen (300,230). A group box whose
        ' client origin is at screen (240,180) then gets Location (60,50).
        If containerWidget Is Me Then
            new_button.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_button.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_button)

        containerWidget.Controls.Add(new_button)
        new_button.BringToFront()

        ' Assigning to the function name sets the return value, so the caller receives the
        ' generated name that was actually used.
        addButton = new_button.Name
    End Function

    ''' <summary>
    ''' Adds a Button to a given container under a generated name. If widgetIsAContainer rejects the
    ''' container, the function exits before anything is assigned and returns Nothing. The name is
    ''' generated here from the type name string, whereas the point overload passes the new
    ''' instance.
    ''' </summary>
    Private Function addButton(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("Button", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("Button")
        ' This resolves to the Sub overload taking a Control and a String. That Sub gives no
        ' result, so the name below is returned whether or not the Sub added a control.
        addButton(containerWidget, widg_name)
        addButton = widg_name
    End Function

    ''' <summary>
    ''' CheckBox version of the named add, with the same Nothing and duplicate-name checks. It also
    ''' routes CheckedChanged to widgetCheckedChanged.
    ''' </summary>
    Private Sub addCheckBox(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_check As New CheckBox
        the_check.Name = name
        addWidgetEventHandlers(the_check)
        AddHandler the_check.CheckedChanged, AddressOf widgetCheckedChanged

        containerWidget.Controls.Add(the_check)
        the_check.BringToFront()
    End Sub

    ''' <summary>
    ''' Placement and naming work as in the point overload for buttons. CheckedChanged is wired here
    ''' as well, so a change made by code or by the user reaches widgetCheckedChanged.
    ''' </summary>
    Private Function addCheckBox(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_checkbox As New CheckBox
        new_checkbox.Name = getUniqueWidgetName(new_checkbox)
        new_checkbox.Text = new_checkbox.Name

        If containerWidget Is Me Then
            new_checkbox.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_checkbox.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_checkbox)
        AddHandler new_checkbox.CheckedChanged, AddressOf widgetCheckedChanged

        containerWidget.Controls.Add(new_checkbox)
        new_checkbox.BringToFront()

        addCheckBox = new_checkbox.Name
    End Function

    ''' <summary>
    ''' Returns Nothing without creating anything when the container check for "CheckBox" fails.
    ''' </summary>
    Private Function addCheckBox(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("CheckBox", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("CheckBox")
        addCheckBox(containerWidget, widg_name)
        addCheckBox = widg_name
    End Function

    ''' <summary>
    ''' ComboBox version of the named add. SelectedIndexChanged is routed to
    ''' widgetSelectedIndexChanged, the same handler used for list boxes and list views.
    ''' </summary>
    Private Sub addComboBox(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_combobox As New ComboBox
        the_combobox.Name = name
        addWidgetEventHandlers(the_combobox)
        AddHandler the_combobox.SelectedIndexChanged, AddressOf widgetSelectedIndexChanged

        containerWidget.Controls.Add(the_combobox)
        the_combobox.BringToFront()
    End Sub

    Private Function addComboBox(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_combobox As New ComboBox
        new_combobox.Name = getUniqueWidgetName(new_combobox)
        ' With the default DropDown style this text appears in the edit area, so the new combo box
        ' shows its own name.
        new_combobox.Text = new_combobox.Name

        If containerWidget Is Me Then
            new_combobox.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_combobox.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_combobox)
        AddHandler new_combobox.SelectedIndexChanged, AddressOf widgetSelectedIndexChanged

        containerWidget.Controls.Add(new_combobox)
        new_combobox.BringToFront()

        addComboBox = new_combobox.Name
    End Function

    Private Function addComboBox(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("ComboBox", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("ComboBox")
        addComboBox(containerWidget, widg_name)
        addComboBox = widg_name
    End Function

    ''' <summary>
    ''' DataGrid version of the named add. Only the shared handlers are attached, with no selection
    ''' or value event.
    ''' </summary>
    Private Sub addDataGrid(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_dataGrid As New DataGrid
        the_dataGrid.Name = name
        addWidgetEventHandlers(the_dataGrid)

        containerWidget.Controls.Add(the_dataGrid)
        the_dataGrid.BringToFront()
    End Sub

    Private Function addDataGrid(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_dataGrid As New DataGrid
        ' Unlike buttons, check boxes and combo boxes, the grid gets no text, so its name is not
        ' shown.
        new_dataGrid.Name = getUniqueWidgetName(new_dataGrid)

        If containerWidget Is Me Then
            new_dataGrid.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_dataGrid.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_dataGrid)

        containerWidget.Controls.Add(new_dataGrid)
        new_dataGrid.BringToFront()

        addDataGrid = new_dataGrid.Name
    End Function

    ''' <summary>
    ''' The string passed to widgetIsAContainer and to getUniqueWidgetName is the same in each
    ''' container overload; here both are "DataGrid".
    ''' </summary>
    Private Function addDataGrid(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("DataGrid", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("DataGrid")
        addDataGrid(containerWidget, widg_name)
        addDataGrid = widg_name
    End Function

    ''' <summary>
    ''' GroupBox version of the named add. The group box gets no caption here, while the point
    ''' overload sets the caption to the name.
    ''' </summary>
    Private Sub addGroupBox(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_groupBox As New GroupBox
        the_groupBox.Name = name
        addWidgetEventHandlers(the_groupBox)

        containerWidget.Controls.Add(the_groupBox)
        the_groupBox.BringToFront()
    End Sub

    Private Function addGroupBox(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_groupbox As New GroupBox
        new_groupbox.Name = getUniqueWidgetName(new_groupbox)
        ' A GroupBox draws Text as its caption, so the name appears on the frame's border.
        new_groupbox.Text = new_groupbox.Name

        If containerWidget Is Me Then
            new_groupbox.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_groupbox.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_groupbox)

        containerWidget.Controls.Add(new_groupbox)
        new_groupbox.BringToFront()

        addGroupBox = new_groupbox.Name
    End Function

    Private Function addGroupBox(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("GroupBox", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("GroupBox")
        addGroupBox(containerWidget, widg_name)
        addGroupBox = widg_name
    End Function

    ''' <summary>
    ''' Label version of the named add. A new Label starts with empty text, so it shows nothing
    ''' until text is set.
    ''' </summary>
    Private Sub addLabel(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_label As New Label
        the_label.Name = name
        addWidgetEventHandlers(the_label)

        containerWidget.Controls.Add(the_label)
        the_label.BringToFront()
    End Sub

    Private Function addLabel(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_label As New Label
        new_label.Name = getUniqueWidgetName(new_label)
        ' Using the name as text keeps a freshly placed label from being an invisible empty area.
        new_label.Text = new_label.Name

        If containerWidget Is Me Then
            new_label.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_label.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_label)

        containerWidget.Controls.Add(new_label)
        new_label.BringToFront()

        addLabel = new_label.Name
    End Function

    Private Function addLabel(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("Label", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("Label")
        addLabel(containerWidget, widg_name)
        addLabel = widg_name
    End Function

    ''' <summary>
    ''' ListBox version of the named add, with SelectedIndexChanged wired to the shared selection
    ''' handler.
    ''' </summary>
    Private Sub addListBox(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_listBox As New ListBox
        the_listBox.Name = name
        addWidgetEventHandlers(the_listBox)
        AddHandler the_listBox.SelectedIndexChanged, AddressOf widgetSelectedIndexChanged

        containerWidget.Controls.Add(the_listBox)
        the_listBox.BringToFront()
    End Sub

    Private Function addListBox(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_listBox As New ListBox
        new_listBox.Name = getUniqueWidgetName(new_listBox)
        ' A list box's Text reflects its selected item rather than a caption, so it is left empty
        ' instead of being set to the name.
        new_listBox.Text = Nothing

        If containerWidget Is Me Then
            new_listBox.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_listBox.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_listBox)
        AddHandler new_listBox.SelectedIndexChanged, AddressOf widgetSelectedIndexChanged

        containerWidget.Controls.Add(new_listBox)
        new_listBox.BringToFront()

        addListBox = new_listBox.Name
    End Function

    Private Function addListBox(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("ListBox", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("ListBox")
        addListBox(containerWidget, widg_name)
        addListBox = widg_name
    End Function

    ''' <summary>
    ''' ListView version of the named add. ItemCheck goes to listViewItemCheckedChanged and
    ''' SelectedIndexChanged to the shared selection handler. ItemCheck is raised before an item's
    ''' check state changes, so the handler finds the new state in its event arguments, not on the
    ''' item.
    ''' </summary>
    Private Sub addListView(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_listView As New ListView
        the_listView.Name = name
        addWidgetEventHandlers(the_listView)
        AddHandler the_listView.ItemCheck, AddressOf listViewItemCheckedChanged
        AddHandler the_listView.SelectedIndexChanged, AddressOf widgetSelectedIndexChanged

        containerWidget.Controls.Add(the_listView)
        the_listView.BringToFront()
    End Sub

    Private Function addListView(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_listView As New ListView
        ' No text is set for a list view, since it shows only its items.
        new_listView.Name = getUniqueWidgetName(new_listView)

        If containerWidget Is Me Then
            new_listView.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_listView.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_listView)
        AddHandler new_listView.ItemCheck, AddressOf listViewItemCheckedChanged
        AddHandler new_listView.SelectedIndexChanged, AddressOf widgetSelectedIndexChanged

        containerWidget.Controls.Add(new_listView)
        new_listView.BringToFront()

        addListView = new_listView.Name
    End Function

    Private Function addListView(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("ListView", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("ListView")
        addListView(containerWidget, widg_name)
        addListView = widg_name
    End Function

    ''' <summary>
    ''' MonthCalendar version of the named add. DateSelected goes to monthCalendarDateSelected and
    ''' is raised when the user explicitly picks a date with the mouse, not for every change of the
    ''' selection.
    ''' </summary>
    Private Sub addMonthCalendar(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_calendar As New MonthCalendar
        the_calendar.Name = name
        addWidgetEventHandlers(the_calendar)
        AddHandler the_calendar.DateSelected, AddressOf monthCalendarDateSelected

        containerWidget.Controls.Add(the_calendar)
        the_calendar.BringToFront()
    End Sub

    Private Function addMonthCalendar(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_calendar As New MonthCalendar
        new_calendar.Name = getUniqueWidgetName(new_calendar)

        If containerWidget Is Me Then
            new_calendar.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_calendar.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_calendar)
        AddHandler new_calendar.DateSelected, AddressOf monthCalendarDateSelected

        containerWidget.Controls.Add(new_calendar)
        new_calendar.BringToFront()

        addMonthCalendar = new_calendar.Name
    End Function

    Private Function addMonthCalendar(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("MonthCalendar", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("MonthCalendar")
        addMonthCalendar(containerWidget, widg_name)
        addMonthCalendar = widg_name
    End Function

    ''' <summary>
    ''' NumericUpDown version of the named add. No value-changed handler is attached, so only the
    ''' shared widget handlers are wired to this control.
    ''' </summary>
    Private Sub addNumericUpDown(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_numericupdown As New NumericUpDown
        the_numericupdown.Name = name
        addWidgetEventHandlers(the_numericupdown)

        containerWidget.Controls.Add(the_numericupdown)
        the_numericupdown.BringToFront()
    End Sub

    Private Function addNumericUpDown(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_numericupdown As New NumericUpDown
        ' The control keeps its default value and range; only its name and location are set here.
        new_numericupdown.Name = getUniqueWidgetName(new_numericupdown)

        If containerWidget Is Me Then
            new_numericupdown.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_numericupdown.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_numericupdown)

        containerWidget.Controls.Add(new_numericupdown)
        new_numericupdown.BringToFront()

        addNumericUpDown = new_numericupdown.Name
    End Function

    Private Function addNumericUpDown(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("NumericUpDown", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("NumericUpDown")
        addNumericUpDown(containerWidget, widg_name)
        addNumericUpDown = widg_name
    End Function

    ''' <summary>
    ''' Panel version of the named add. Unlike the point overload, it leaves BorderStyle at its
    ''' default, so an empty panel created this way has no visible outline.
    ''' </summary>
    Private Sub addPanel(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_panel As New Panel
        the_panel.Name = name
        addWidgetEventHandlers(the_panel)

        containerWidget.Controls.Add(the_panel)
        the_panel.BringToFront()
    End Sub

    Private Function addPanel(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_panel As New Panel
        new_panel.Name = getUniqueWidgetName(new_panel)
        ' A single-line border makes an otherwise empty panel visible on the form right after it
        ' is placed.
        new_panel.BorderStyle = BorderStyle.FixedSingle

        If containerWidget Is Me Then
            new_panel.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_panel.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_panel)

        containerWidget.Controls.Add(new_panel)
        new_panel.BringToFront()

        addPanel = new_panel.Name
    End Function

    Private Function addPanel(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("Panel", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("Panel")
        addPanel(containerWidget, widg_name)
        addPanel = widg_name
    End Function

    ''' <summary>
    ''' PictureBox version of the named add. The control gets the default BorderStyle and no image.
    ''' </summary>
    Private Sub addPictureBox(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_picturebox As New PictureBox
        the_picturebox.Name = name
        addWidgetEventHandlers(the_picturebox)

        containerWidget.Controls.Add(the_picturebox)
        the_picturebox.BringToFront()
    End Sub

    Private Function addPictureBox(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_picturebox As New PictureBox
        new_picturebox.Name = getUniqueWidgetName(new_picturebox)
        ' As with the panel, an empty picture box has nothing to draw, so the border is what shows
        ' where it was placed.
        new_picturebox.BorderStyle = BorderStyle.FixedSingle

        If containerWidget Is Me Then
            new_picturebox.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_picturebox.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_picturebox)

        containerWidget.Controls.Add(new_picturebox)
        new_picturebox.BringToFront()

        addPictureBox = new_picturebox.Name
    End Function

    Private Function addPictureBox(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("PictureBox", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("PictureBox")
        addPictureBox(containerWidget, widg_name)
        addPictureBox = widg_name
    End Function

    ''' <summary>
    ''' ProgressBar version of the named add. It gets only the shared handlers and keeps its default
    ''' range and value.
    ''' </summary>
    Private Sub addProgressBar(ByVal containerWidget As Control, ByVal name As String)
        If IsNothing(containerWidget) Then Exit Sub
        If Not (IsNothing(PD_WidgetTools.nameToWidget(name, Me, Me))) Then Exit Sub

        Dim the_progressbar As New ProgressBar
        the_progressbar.Name = name
        addWidgetEventHandlers(the_progressbar)

        containerWidget.Controls.Add(the_progressbar)
        the_progressbar.BringToFront()
    End Sub

    ''' <summary>
    ''' Point overload for the progress bar. No text is set, and the bar keeps its default range and
    ''' value.
    ''' </summary>
    Private Function addProgressBar(ByVal x As Integer, ByVal y As Integer) As String
        Dim containerWidget As Control = PD_WidgetTools.containerWidgetContainingPt(x, y, Me, Me)
        If IsNothing(containerWidget) Then containerWidget = Me

        Dim new_progressbar As New ProgressBar
        new_progressbar.Name = getUniqueWidgetName(new_progressbar)

        If containerWidget Is Me Then
            new_progressbar.Location = New Drawing.Point(x, y)
        Else
            Dim tmp_point As Drawing.Point
            tmp_point = Me.PointToScreen(New Drawing.Point(x, y))
            tmp_point = containerWidget.PointToClient(tmp_point)
            new_progressbar.Location = New Drawing.Point(tmp_point.X, tmp_point.Y)
        End If
        addWidgetEventHandlers(new_progressbar)

        containerWidget.Controls.Add(new_progressbar)
        new_progressbar.BringToFront()

        addProgressBar = new_progressbar.Name
    End Function

    ''' <summary>
    ''' Like every container overload, this returns Nothing when the container check fails and the
    ''' generated name otherwise.
    ''' </summary>
    Private Function addProgressBar(ByVal containerWidget As Control) As String
        If Not (PD_WidgetTools.widgetIsAContainer("ProgressBar", containerWidget)) Then Exit Function

        Dim widg_name As String
        widg_name = getUniqueWidgetName("ProgressBar")
        addProgressBar(containerWidget, widg_name)
        addProgressBar = widg_name
    End Function

End Class
