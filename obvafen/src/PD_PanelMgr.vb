' Binds a Windows Forms Panel to a designer widget manager and keeps two copies of its AutoScroll
' and BorderStyle settings in step: the live Panel and the manager's string property list.
' setControl and saveControlUI copy from the Panel into the list. assignPropertiesToControl copies
' from the list back onto the Panel. get/setDynamicPropertyValue give string access to the live
' Panel after the base class declines a name. The nested wrapper is what the property grid edits;
' its setters change the real Panel and pass old and new string values to the form's
' addEditPropCommand.
Option Explicit On

Imports System
Imports System.ComponentModel

Public Class PD_PanelMgr
        Inherits obvafen.PD_WidgetMgr

    ''' <summary>
    ''' Border style name treated as the default. A panel with this style keeps no BorderStyle entry
    ''' in the property list, and assignPropertiesToControl applies this style when the entry is
    ''' absent.
    ''' </summary>
    Private Const DEF_BORDER_STYLE As String = "FixedSingle"
    Private Const DEF_CONTENT_ALIGNMENT As String = "MiddleCenter"

    ''' <summary>
    ''' The base constructor runs first, then the designer's component setup; only after both does
    ''' the property grid get its title and get placed in this window's Controls.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_propertyGrid.Text = "Panel Property Page"
        Me.Controls.Add(m_propertyGrid)

    End Sub

    ''' <summary>
    ''' Flushes the grid first so an edit still in progress reaches the widget, then notifies the
    ''' optional close callback. The CancelEventArgs is never changed here, so this code does not
    ''' cancel the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' Allow property value to update widget UI
        m_propertyGrid.gridClosing()

        ' The close callback is optional; when none is registered, nothing further happens on
        ' close.
        If Not (IsNothing(m_ppgCloseEventHandler)) Then
            m_ppgCloseEventHandler()
        End If

    End Sub

    ''' <summary>
    ''' Panel-specific defaults apply only when the base class returns Nothing; any non-Nothing base
    ''' result, including an empty string, wins. Example: with the base returning Nothing,
    ''' "AutoScroll" gives "FALSE", "BorderStyle" gives "FixedSingle", and any other name gives ""
    ''' rather than Nothing.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim defPropValue As String = MyBase.getDefPropValue(name)
        If Not (IsNothing(defPropValue)) Then
            Return defPropValue
        End If

        If (name = "AutoScroll") Then
            Return "FALSE"
        End If

        If (name = "BorderStyle") Then
            Return DEF_BORDER_STYLE
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Attaches a Panel, or detaches when ctrl is Nothing. Either way the property list ends up
    ''' holding only non-default values for AutoScroll and BorderStyle. When assignToUI is True, the
    ''' control is also enabled, shown and repainted.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
        Dim panel As Panel

        If Not (IsNothing(ctrl)) Then
            ' The check compares the runtime type's short name only. A class derived from Panel is
            ' rejected with a message box and nothing changes, while Nothing skips the check and
            ' goes on to detach.
            If (ctrl.GetType().Name.ToString() <> "Panel") Then
                System.Windows.Forms.MessageBox.Show("Internal Error: Control not a Panel", "Internal Error")
                Return
            End If
        End If

        ' The base call comes before the cast and the grid setup; m_control, which the later steps
        ' read, is only used after it.
        MyBase.setControl(ctrl, assignToUI)

        ' CType of Nothing yields Nothing, so a detach call reaches the removal branch below
        ' instead of failing here.
        panel = CType(ctrl, Panel)

        If Not (IsNothing(panel)) Then

            ' set the control for the property editor
            m_propertyGrid.setWidget(m_form, panel, New PD_PropEditWrapper(m_form, Me, panel), Me)

        End If

        ' Only non-default values are stored. Example: a panel with AutoScroll True and
        ' BorderStyle Fixed3D gets "AutoScroll"="TRUE" plus the Fixed3D name; a panel with
        ' AutoScroll False and FixedSingle gets both entries removed. saveControlUI applies the
        ' same rule.
        If (IsNothing(panel)) Then
            removeProperty("AutoScroll")
            removeProperty("BorderStyle")
        Else
            ' Handle the scroll bar, if necessary
            If (panel.AutoScroll = False) Then
                removeProperty("AutoScroll")
            Else
                setProperty("AutoScroll", "TRUE")
            End If

            ' Handle the border style, if necessary
            If (panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(panel.BorderStyle))
            End If

        End If

        ' With assignToUI False, only the property list is updated; the control's visibility and
        ' the repaint are left alone.
        If (assignToUI = False) Then Return

        If Not (IsNothing(m_control)) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Refresh()

    End Sub

    ''' <summary>
    ''' Reverse of saveControlUI: pushes the stored strings onto the live Panel after the base class
    ''' has applied its own properties. A missing entry means the default, so removing a property
    ''' resets the panel.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        Dim panel As Panel
        Dim propIndex As Integer

        MyBase.assignPropertiesToControl()

        ' setControl lets only a Panel through, so the cast expects m_control to hold a Panel.
        ' When no control is attached, the method returns without touching anything.
        panel = CType(m_control, Panel)

        If (IsNothing(panel)) Then Return

        ' Since panels have an attribute "AutoScroll" which is unique,
        ' assign it here.
        propIndex = findPropertyIndex("AutoScroll")
        If (propIndex >= 0) Then
            ' The stored text is converted back with getBoolFromName; the list only ever receives
            ' "TRUE" from this class.
            panel.AutoScroll = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
        Else
            ' An absent entry forces AutoScroll off, matching the "FALSE" default from
            ' getDefPropValue.
            panel.AutoScroll = False
        End If

        ' Since panels have an attribute "BorderStyle" which is unique,
        ' assign it here.
        propIndex = findPropertyIndex("BorderStyle")
        If (propIndex >= 0) Then
            panel.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(propIndex).value)
        Else
            ' An absent entry resets the panel to the default style by converting the
            ' DEF_BORDER_STYLE name, so both directions share one default.
            panel.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        panel.Refresh()

    End Sub

    ''' <summary>
    ''' Reads the live Panel back into the property list using the same non-default rule as
    ''' setControl. Returns False when the base save fails or no control is attached, leaving the
    ''' list unchanged in those cases.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        Dim panel As Panel
        Dim attrValue As String

        If (MyBase.saveControlUI() = False) Then
            Return False
        End If

        ' We're still in development mode, so no use saving off any Panel data.
        If (IsNothing(m_control)) Then
            Return False
        End If

        ' get a pointer to the panel
        panel = CType(m_control, Panel)

        ' add any information from the panel box to the properties
        If (panel.AutoScroll = False) Then
            removeProperty("AutoScroll")
        Else
            setProperty("AutoScroll", "TRUE")
        End If

        ' Default detection compares names, so a style whose name equals DEF_BORDER_STYLE is
        ' removed from the list and any other style is stored by name.
        attrValue = PD_WinTypeMgr.getBorderStyleName(panel.BorderStyle)
        If (attrValue = DEF_BORDER_STYLE) Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(panel.BorderStyle))
        End If

        If (IsNothing(m_control) = False) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Return True
    End Function

    ''' <summary>
    ''' The base class gets the first chance at the name. Only AutoScroll and BorderStyle are
    ''' answered here, and they come from the live Panel, so defaults are returned too (for example,
    ''' AutoScroll False yields getBoolName(False)) even though the property list omits them.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        Dim b As Boolean
        Dim panel As Panel

        b = MyBase.getDynamicPropertyValue(name, args, value)
        If (b = True) Then
            Return True
        End If

        ' Get the panel from m_control
        panel = CType(m_control, Panel)
        ' With no attached control the result is False, and value is left as the base call left
        ' it.
        If (IsNothing(panel)) Then
            Return False
        End If

        If (name = "AutoScroll") Then
            value = PD_WinTypeMgr.getBoolName(panel.AutoScroll)
            Return True
        ElseIf (name = "BorderStyle") Then
            value = PD_WinTypeMgr.getBorderStyleName(panel.BorderStyle)
            Return True
        End If

        ' Unknown names clear value and report False so callers can tell the name was not handled.
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' Mirror of getDynamicPropertyValue: the base class first, then the two panel-specific names
    ''' applied straight to the live Panel. The property list is not touched; saveControlUI copies
    ''' the change into it later.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        Dim b As Boolean
        Dim panel As Panel

        b = MyBase.setDynamicPropertyValue(name, args, value)
        If (b = True) Then
            Return True
        End If

        ' Get the panel from m_control
        panel = CType(m_control, Panel)
        If (IsNothing(panel)) Then
            Return False
        End If

        ' Any exception from converting the text or assigning the property is caught, and the
        ' method then reports False as if the name were unknown.
        Try
            If (name = "AutoScroll") Then
                panel.AutoScroll = PD_WinTypeMgr.getBoolFromName(value)
                Return True
            ElseIf (name = "BorderStyle") Then
                panel.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                Return True
            End If
        Catch ex As Exception
        End Try

        Return False
    End Function

    ' Property Page Editor Support
    Private Class PD_PropEditWrapper
        Inherits Panel

        ''' <summary>
        ''' The real panel being edited. Every wrapper property reads and writes this panel, never
        ''' the wrapper's own inherited Panel state.
        ''' </summary>
        Private m_widget As Panel
        Private m_form As obvafen.PD_WinForm
        Private m_widgetMgr As obvafen.PD_WidgetMgr

        ''' <summary>
        ''' All three arguments must be non-Nothing. If any is Nothing, every field stays Nothing
        ''' instead of being partly filled.
        ''' </summary>
        Public Sub New(ByRef form As obvafen.PD_WinForm, ByRef widgetMgr As obvafen.PD_WidgetMgr, ByRef widget As Panel)
            MyBase.New()
            m_form = Nothing
            m_widgetMgr = Nothing
            m_widget = Nothing
            If (IsNothing(form)) Then Return
            If (IsNothing(widgetMgr)) Then Return
            If (IsNothing(widget)) Then Return
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        ''' <summary>
        ''' Non-browsable pass-through properties like this one hide the Panel member from the grid
        ''' and forward reads and writes straight to the widget without recording an edit command.
        ''' </summary>
        <BrowsableAttribute(False)> Public Overloads Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        ''' <summary>
        ''' The role is exposed as the enum's integer in text form. The setter parses it with CInt,
        ''' so non-numeric text throws before the widget changes.
        ''' </summary>
        <BrowsableAttribute(False)> Public Overloads Property AccessibleRole() As String
            Get
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CType(CInt(Value), System.Windows.Forms.AccessibleRole)
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        ''' <summary>
        ''' Recorded-edit pattern shared by the browsable setters: return early if nothing changes,
        ''' read the old string through the manager, assign, read the new string, pass both to
        ''' addEditPropCommand, and repaint the form. The old value must be read before the
        ''' assignment because the manager reads the live widget.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property AutoScroll() As Boolean
            Get
                Return m_widget.AutoScroll
            End Get
            Set(ByVal Value As Boolean)
                ' An array declared with (1) has two slots, indices 0 and 1. Only slot 0 is
                ' filled, so slot 1 is passed on as Nothing.
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (m_widget.AutoScroll = Value) Then Return

                propertyName(0) = "AutoScroll"
                ' For names other than AutoScroll and BorderStyle, the manager's override hands
                ' the lookup to its base class.
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.AutoScroll = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property AutoScrollMargin() As Size
            Get
                Return m_widget.AutoScrollMargin
            End Get
            Set(ByVal Value As Size)
                m_widget.AutoScrollMargin = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property AutoScrollMinSize() As Size
            Get
                Return m_widget.AutoScrollMinSize
            End Get
            Set(ByVal Value As Size)
                m_widget.AutoScrollMinSize = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (m_widget.BackColor = Value) Then Return

                propertyName(0) = "BackColor"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.BackColor = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Images are compared by reference, so a different Image object with the same pixels still
        ''' counts as a change.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property BackgroundImage() As Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As Image)
                Dim bitmapHandle As Integer
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (m_widget.BackgroundImage Is Value) Then Return

                propertyName(0) = "BackgroundImage"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.BackgroundImage = Value

                ' The recorded new value is the form's image handle rather than a manager lookup.
                ' A negative handle means the image is not yet in the depository, so it is added
                ' first and the returned handle is recorded.
                bitmapHandle = m_form.getImageHandleFromImageDepository(Value)
                If (bitmapHandle < 0) Then
                    bitmapHandle = m_form.addImageToImageDepository(Value)
                End If
                ' The handle goes through a string-to-int-and-back round trip before it is stored
                ' as the new value text.
                newPropertyValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(bitmapHandle)))

                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)

                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property BorderStyle() As System.Windows.Forms.BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.BorderStyle)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                ' Enum Equals compares the underlying values, so assigning the current style
                ' records nothing.
                If (m_widget.BorderStyle.Equals(Value)) Then Return

                propertyName(0) = "BorderStyle"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.BorderStyle = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Cursor() As Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As Cursor)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                ' Cursor equality uses the current Cursor's Equals, so assigning the same cursor
                ' records no command.
                If (m_widget.Cursor.Equals(Value)) Then Return

                propertyName(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.Cursor = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Assignments to DataBindings are ignored; the getter returns the widget's live
        ''' collection.
        ''' </summary>
        <BrowsableAttribute(False)> Public Overloads Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property

        ''' <summary>
        ''' Changing Dock can move and resize the panel, so position and size are captured along
        ''' with Dock. All five values are recorded as one MultiValueChange. The arrays declared
        ''' with (5) have six slots, and slots 0 to 4 are used.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                Dim propertyName(5) As String
                Dim oldPropertyValue(5) As String
                Dim newPropertyValue(5) As String

                If (m_widget.Dock.Equals(Value)) Then Return

                propertyName(0) = "Dock"
                propertyName(1) = "PosX"
                propertyName(2) = "PosY"
                propertyName(3) = "SizeX"
                propertyName(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))
                m_widgetMgr.getDynamicPropertyValue(propertyName(1), Nothing, oldPropertyValue(1))
                m_widgetMgr.getDynamicPropertyValue(propertyName(2), Nothing, oldPropertyValue(2))
                m_widgetMgr.getDynamicPropertyValue(propertyName(3), Nothing, oldPropertyValue(3))
                m_widgetMgr.getDynamicPropertyValue(propertyName(4), Nothing, oldPropertyValue(4))

                m_widget.Dock = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_widgetMgr.getDynamicPropertyValue(propertyName(1), Nothing, newPropertyValue(1))
                m_widgetMgr.getDynamicPropertyValue(propertyName(2), Nothing, newPropertyValue(2))
                m_widgetMgr.getDynamicPropertyValue(propertyName(3), Nothing, newPropertyValue(3))
                m_widgetMgr.getDynamicPropertyValue(propertyName(4), Nothing, newPropertyValue(4))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.MultiValueChange)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Assignments to DockPadding are ignored; only the getter forwards to the widget.
        ''' </summary>
        <BrowsableAttribute(False)> Public Overloads Property DockPadding() As System.Windows.Forms.ScrollableControl.DockPaddingEdges
            Get
                Return m_widget.DockPadding
            End Get
            Set(ByVal Value As System.Windows.Forms.ScrollableControl.DockPaddingEdges)
            End Set
        End Property

        ''' <summary>
        ''' Enabled state comes from the manager's helpers rather than m_widget.Enabled. The old and
        ''' new values are written as "TRUE"/"FALSE" here instead of being read through
        ''' getDynamicPropertyValue.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Enabled() As Boolean
            Get
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (PD_WidgetMgr.isEnabledControl(m_widget) = Value) Then Return

                propertyName(0) = "Enabled"
                If (PD_WidgetMgr.isEnabledControl(m_widget) = True) Then
                    oldPropertyValue(0) = "TRUE"
                Else
                    oldPropertyValue(0) = "FALSE"
                End If
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                ' The new value is read back after setEnabledControlStr, so the command records
                ' what the helper actually applied rather than the requested value.
                If (PD_WidgetMgr.isEnabledControl(m_widget) = True) Then
                    newPropertyValue(0) = "TRUE"
                Else
                    newPropertyValue(0) = "FALSE"
                End If

                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Font() As Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As Font)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                ' Font.Equals compares font attributes, so an equal font in a new object records
                ' nothing.
                If (m_widget.Font.Equals(Value)) Then Return

                propertyName(0) = "Font"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.Font = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (m_widget.ForeColor = Value) Then Return

                propertyName(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.ForeColor = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        ''' <summary>
        ''' Location is stored as two properties, PosX and PosY, which are read before and after the
        ''' move. The edit is recorded as an XYChange, and both arrays cover slots 0 and 1.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Location() As Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As Point)
                Dim propertyName(2) As String
                Dim oldPropertyValue(2) As String
                Dim newPropertyValue(1) As String

                If (m_widget.Location.Equals(Value)) Then Return

                propertyName(0) = "PosX"
                propertyName(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))
                m_widgetMgr.getDynamicPropertyValue(propertyName(1), Nothing, oldPropertyValue(1))

                m_widget.Location = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_widgetMgr.getDynamicPropertyValue(propertyName(1), Nothing, newPropertyValue(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.XYChange)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Renames go through checkValidNewControlName, and a rejected name is dropped silently.
        ''' The command receives the old and new names as its first two arguments, while every other
        ''' setter passes the same name twice.
        ''' </summary>
        <DescriptionAttribute("The unique name of the UI component"), CategoryAttribute("Design"), BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (m_widget.Name.Equals(Value)) Then Return
                If (PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) = False) Then Return

                propertyName(0) = "Name"
                ' The old and new names are taken directly from the widget and the argument, not
                ' through the manager.
                oldPropertyValue(0) = m_widget.Name
                m_widget.Name = Value
                newPropertyValue(0) = Value
                m_form.addEditPropCommand(oldPropertyValue(0), newPropertyValue(0), propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        ''' <summary>
        ''' Size is stored as SizeX and SizeY and recorded as an XYChange, like Location.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Size() As Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As Size)
                Dim propertyName(2) As String
                Dim oldPropertyValue(2) As String
                Dim newPropertyValue(1) As String

                If (m_widget.Size.Equals(Value)) Then Return

                propertyName(0) = "SizeX"
                propertyName(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))
                m_widgetMgr.getDynamicPropertyValue(propertyName(1), Nothing, oldPropertyValue(1))

                m_widget.Size = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_widgetMgr.getDynamicPropertyValue(propertyName(1), Nothing, newPropertyValue(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.XYChange)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                ' Assigning the current tab index returns early and records nothing.
                If (m_widget.TabIndex = Value) Then Return

                propertyName(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, oldPropertyValue(0))

                m_widget.TabIndex = Value

                m_widgetMgr.getDynamicPropertyValue(propertyName(0), Nothing, newPropertyValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Pass-through with no command recorded, like the other non-browsable properties.
        ''' </summary>
        <BrowsableAttribute(False)> Public Overloads Property [TabStop]() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        ''' <summary>
        ''' The tooltip is not a Panel property; it is read and written only through the manager's
        ''' dynamic-property calls under the name "ToolTip", which the panel override hands on to
        ''' its base class.
        ''' </summary>
        <DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component"), CategoryAttribute("Behavior"), BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property [ToolTip]() As String
            Get
                Dim tip As String
                ' tip is passed ByRef without an initial value, so the getter returns whatever the
                ' manager stores in it, or Nothing if it stores nothing.
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)
                Return tip
            End Get
            Set(ByVal Value As String)
                Dim tip As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)
                ' Identical text returns early, so repeating the current tooltip records no
                ' command.
                If (tip = Value) Then Return
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String
                propertyName(0) = "ToolTip"
                oldPropertyValue(0) = tip
                m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                ' The new value recorded is the text as given, not read back after
                ' setDynamicPropertyValue.
                newPropertyValue(0) = Value
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Visibility follows the same pattern as Enabled: the manager's helpers are used, the old
        ''' and new values are written as "TRUE"/"FALSE", and the new value is read back after
        ''' setVisibleControlStr.
        ''' </summary>
        <BrowsableAttribute(True), AlwaysVisible()> Public Overloads Property Visible() As Boolean
            Get
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                Dim propertyName(1) As String
                Dim oldPropertyValue(1) As String
                Dim newPropertyValue(1) As String

                If (PD_WidgetMgr.isVisibleControl(m_widget) = Value) Then Return

                propertyName(0) = "Visible"
                If (PD_WidgetMgr.isVisibleControl(m_widget) = True) Then
                    oldPropertyValue(0) = "TRUE"
                Else
                    oldPropertyValue(0) = "FALSE"
                End If
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                If (PD_WidgetMgr.isVisibleControl(m_widget) = True) Then
                    newPropertyValue(0) = "TRUE"
                Else
                    newPropertyValue(0) = "FALSE"
                End If

                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propertyName, oldPropertyValue, newPropertyValue, PD_PropertyEditCommand.ValueChange)
                m_form.Refresh()
            End Set
        End Property

    End Class
End Class
