' Provides the property-editing page for GroupBox controls on a designed form, building on the
' PD_WidgetMgr base. setControl checks that the control is a GroupBox, hands it to the base class,
' and gives the property grid a PD_PropEditWrapper that stands in for the real control. Each
' visible property on the wrapper reads from and writes to the GroupBox. Every change is recorded
' on the owning PD_WinForm through addEditPropCommand, with old and new values as strings. Those
' strings come from getDynamicPropertyValue, which this class only passes on to its base class.
Option Strict Off

Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Public Class PD_GroupMgr
    Inherits PD_WidgetMgr

#Region "PD_PropEditWrapper class"
    ''' <summary>
    ''' Stands in for the edited GroupBox inside the property grid. Each property forwards to
    ''' m_widget, and the visible ones also record the change on m_form as an edit command holding
    ''' old and new string values.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits GroupBox

        ''' <summary>
        ''' m_widget is the control being edited, m_form receives the edit commands and refreshes,
        ''' and m_widgetMgr turns property values into the strings the commands store.
        ''' </summary>
        Private m_widget As GroupBox
        Private m_form As PD_WinForm
        Private m_widgetMgr As PD_WidgetMgr

        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As GroupBox)
            MyBase.New()
            m_form = Nothing
            m_widgetMgr = Nothing
            m_widget = Nothing
            ' If any argument is Nothing, all three fields stay Nothing and the later Return
            ' statements skip the assignments. Every accessor dereferences m_widget, so callers
            ' must pass all three.
            If (IsNothing(form)) Then Return
            If (IsNothing(widgetMgr)) Then Return
            If (IsNothing(widget)) Then Return
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub
#Region "Control Properties"

        '+++++++++++++++++++++ all component related properties ++++++++++++++++++++++++++++++
        '________________________________ Accessibility Group ________________________________
        '      AccessibleDescription, AccessibleName, 
        '      AccessibleRole
        '________________________________ Appearance Group ___________________________________
        '      AllowDrop, Anchor, CausesValidation, ContextMenu
        '+++++++++++++++++++++ End component  related properties ++++++++++++++++++++++++++++++

        '+++++++++++++++++++++ automation calls for access to component related properties ++++++++++++++++++++++++++++++
        'Began IDE called code region -- DO NOT DELETE THIS LINE

        <Browsable(false)> _
        Property AccessibleDescription() As System.String
            Get
                ' This and every other Browsable(false) property is hidden from the grid and just
                ' passes through to the widget, so changes made through these properties record no
                ' edit command.
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As System.String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <Browsable(false)> _
        Property AccessibleName() As System.String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As System.String)
                m_widget.AccessibleName = Value
            End Set
        End Property


        <Browsable(false)> _
        Property AccessibleRole() As System.String
            Get
                ' The role is exposed to the grid as a String and converted with CType in each
                ' direction.
                Return CType(m_widget.AccessibleRole, System.String)
            End Get
            Set(ByVal Value As System.String)
                m_widget.AccessibleRole = CType(Value, System.Windows.Forms.AccessibleRole)
            End Set
        End Property


        <Browsable(false)> Overloads Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <Browsable(false)> Overloads Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As System.Windows.Forms.AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property


        <Browsable(false)> _
        Property CausesValidation() As System.Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As System.Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <Browsable(false)> Overloads Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides the GroupBox member of the same name, so reflection on the wrapper finds
        ''' this accessor, which changes the edited widget rather than the wrapper itself.
        ''' </summary>
        <AlwaysVisibleAttribute(), Browsable(true)> _
        Shadows Property BackColor() As System.Drawing.Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Setting a value equal to the current one returns early, so no empty edit command
                ' is recorded.
                If m_widget.BackColor.Equals(Value) Then Return
                ' Dim x(1) declares upper bound 1, giving two slots; only index 0 is filled, and
                ' the final argument 1 to addEditPropCommand matches that count.
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "BackColor"
                ' The old string must be read before the assignment and the new one after it, so
                ' both are in the manager's string form rather than a Color.
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))

                m_widget.BackColor = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                ' The first two arguments are the control's name before and after the edit; they
                ' differ only in the Name setter.
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> Overloads Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Images are compared by reference, so a different Image object with identical
                ' pixels still counts as a change.
                If m_widget.BackgroundImage Is Value Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                Dim imageHandle As System.Int32
                propNames(0) = "BackgroundImage"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))

                m_widget.BackgroundImage = Value

                ' first check to see if the image has already been added to the image
                ' depository (by trying to locate its image handle).  If it's not there,
                ' then add it before proceeding...
                imageHandle = m_form.getImageHandleFromImageDepository(Value)
                ' A negative handle means the image is not yet in the form's depository, so it is
                ' added, and the handle returned by the add is used from then on.
                If imageHandle < 0 Then
                    imageHandle = m_form.addImageToImageDepository(Value)
                End If

                ' Unlike the other setters, the new value is the depository handle as text rather
                ' than a re-read of the property. The handle goes through strToInt and back to a
                ' string before it is recorded.
                newValues(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imageHandle)))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> Overloads Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                ' Same record-and-refresh sequence as BackColor, applied to the widget's Cursor.
                If m_widget.Cursor.Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widget.Cursor = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <Browsable(false)> Overloads Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> _
        Shadows Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                ' Docking can move and resize the control as well as change Dock, so all five
                ' values are recorded together in one command and can be undone as one edit.
                If m_widget.Dock.Equals(Value) Then Return
                ' Upper bound 5 gives six slots; indexes 0 to 4 are used, matching the count of 5
                ' passed to addEditPropCommand.
                Dim propNames(5), oldValues(5), newValues(5) As String
                propNames(0) = "Dock"
                propNames(1) = "PosX"
                propNames(2) = "PosY"
                propNames(3) = "SizeX"
                propNames(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldValues(1))
                m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, oldValues(2))
                m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, oldValues(3))
                m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, oldValues(4))
                m_widget.Dock = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newValues(1))
                m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, newValues(2))
                m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, newValues(3))
                m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, newValues(4))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 5)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> Overloads Property Enabled() As System.Boolean
            Get
                ' The design-time enabled state is read through PD_WidgetMgr.isEnabledControl
                ' instead of m_widget.Enabled, because setControl and saveControlUI force the real
                ' control's Enabled to True.
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As System.Boolean)
                If PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "Enabled"
                ' Old and new values are written directly as the literals "TRUE" and "FALSE"
                ' instead of going through getDynamicPropertyValue.
                If PD_WidgetMgr.isEnabledControl(m_widget) Then
                    oldValues(0) = "TRUE"
                Else
                    oldValues(0) = "FALSE"
                End If
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                ' The state is read back after setEnabledControlStr, so the recorded new value is
                ' what the helper actually stored, not just the requested Value.
                If PD_WidgetMgr.isEnabledControl(m_widget) Then
                    newValues(0) = "TRUE"
                Else
                    newValues(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <Browsable(false)> Overloads Property FlatStyle() As System.Windows.Forms.FlatStyle
            Get
                Return m_widget.FlatStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.FlatStyle)
                m_widget.FlatStyle = Value
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> _
        Shadows Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Same record-and-refresh sequence, comparing Font objects with Equals so that an
                ' equal font records nothing.
                If m_widget.Font.Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "Font"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widget.Font = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> _
        Shadows Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Same sequence again for ForeColor.
                If m_widget.ForeColor.Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))

                m_widget.ForeColor = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <Browsable(false)> _
        Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <AlwaysVisible(), Browsable(true)> _
        Shadows Property Location() As System.Drawing.Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As System.Drawing.Point)
                If m_widget.Location.Equals(Value) Then Return
                ' PosX and PosY are recorded as two entries in one command with count 2. The
                ' arrays have different upper bounds, but only indexes 0 and 1 are used in each.
                Dim propNames(2), oldValues(2), newValues(1) As String
                propNames(0) = "PosX"
                propNames(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldValues(1))
                m_widget.Location = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newValues(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 2)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true), Category("Design"), DescriptionAttribute("The unique name of the UI component")> _
        Shadows Property Name() As System.String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As System.String)
                ' An unchanged name returns before the validity check, so re-entering the current
                ' name never reports a duplicate.
                If m_widget.Name.Equals(Value) Then Return
                ' check to make sure the new name doesn't already exist on the form (would
                ' cause problems for rtf text controls)
                If Not PD_WidgetMgr.checkValidNewControlName(Value, Me.m_widget, Me.m_form, True) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "Name"
                ' The raw names are recorded here rather than going through
                ' getDynamicPropertyValue. The rename is applied before the command is added, so
                ' the widget already has the new name at that point.
                oldValues(0) = m_widget.Name
                m_widget.Name = Value
                newValues(0) = Value
                ' Passing the old and new names as the first two arguments lets the command
                ' identify the control under either name.
                m_form.addEditPropCommand(oldValues(0), newValues(0), propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <Browsable(false)> _
        Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> _
        Shadows Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                If m_widget.Size.Equals(Value) Then Return
                ' SizeX and SizeY go into one command with count 2, in the same way as Location.
                Dim propNames(2), oldValues(2), newValues(1) As String
                propNames(0) = "SizeX"
                propNames(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldValues(1))
                m_widget.Size = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newValues(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 2)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> _
        Overloads Property TabIndex() As System.Int32
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As System.Int32)
                ' Same single-value record-and-refresh sequence for TabIndex.
                If m_widget.TabIndex.Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widget.TabIndex = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <Browsable(false)> _
        Overloads Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <Browsable(false)> _
        Overloads Property Tag() As System.Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As System.Object)
                m_widget.Tag = Value
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> _
        Overloads Property Text() As System.String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As System.String)
                ' Same single-value record-and-refresh sequence for Text.
                If m_widget.Text.Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "Text"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widget.Text = Value
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property


        '+++++++++++++++++++++ automation calls for access to custom properties ++++++++++++++++++++++++++++++
        <AlwaysVisibleAttribute(), Browsable(true), Category("Behavior"), DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> _
        Property ToolTip() As System.String
            Get
                ' ToolTip has no counterpart on GroupBox. Its value lives only in the widget
                ' manager, so the getter asks the manager each time.
                Dim val As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, val)
                Return val
            End Get
            Set(ByVal Value As System.String)
                Dim oldVal As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldVal)
                ' The VB = operator treats Nothing and "" as equal, so changing an unset tool tip
                ' to an empty string records no command.
                If oldVal = Value Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "ToolTip"
                oldValues(0) = oldVal
                ' The new value is stored through the manager, not on m_widget, and the recorded
                ' new value is Value exactly as given rather than read back.
                m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                newValues(0) = Value
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisibleAttribute(), Browsable(true)> Overloads Property Visible() As System.Boolean
            Get
                ' Visibility follows the same rule as Enabled: the design value is kept through
                ' the PD_WidgetMgr helpers, and the literals "TRUE" and "FALSE" are recorded.
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As System.Boolean)
                If PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then Return
                Dim propNames(1), oldValues(1), newValues(1) As String
                propNames(0) = "Visible"
                If PD_WidgetMgr.isVisibleControl(m_widget) Then
                    oldValues(0) = "TRUE"
                Else
                    oldValues(0) = "FALSE"
                End If
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                If PD_WidgetMgr.isVisibleControl(m_widget) Then
                    newValues(0) = "TRUE"
                Else
                    newValues(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                ' force a refresh, since we don't have an invalidate event to trigger for ourselves
                m_form.Refresh()
            End Set
        End Property

        'End IDE called code region -- DO NOT DELETE THIS LINE
        '+++++++++++++++++++++ End automation calls for access to custom properties ++++++++++++++++++++++++++++++
#End Region

    End Class

#End Region

    Public Sub New()
        MyBase.New()
        'This call is required by the Win Form Designer.
        InitializeComponent()
        ' The property grid is captioned and placed on this page after InitializeComponent has
        ' built the form.
        Me.m_propertyGrid.Text = "GroupBox Property Page"
        Me.Controls.Add(Me.m_propertyGrid)
    End Sub

    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The grid is told it is closing before the optional close callback runs, so the callback
        ' sees the grid after gridClosing has been called.
        Me.m_propertyGrid.gridClosing()
        If Not IsNothing(Me.m_ppgCloseEventHandler) Then
            Me.m_ppgCloseEventHandler.Invoke()
        End If
    End Sub

    ''' <summary>
    ''' Defaults come only from the base class. GroupBox adds none of its own, and a Nothing result
    ''' becomes "", so callers never receive Nothing.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        ' we want to allow all custom and standard extender property values to be inherited from our
        ' base class, but we separately have to handle standard control properties.
        Dim testString As String = MyBase.getDefPropValue(name)
        If Not IsNothing(testString) Then Return testString
        Return ""
    End Function

    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
        ' First, perform object specific tests; if any fail, do not assign control
        If Not IsNothing(ctrl) Then
            ' The check matches the exact type name, so types derived from GroupBox are rejected
            ' as well. A Nothing control skips the check and goes on to the base class.
            If ctrl.GetType().Name.ToString <> "GroupBox" Then
                MessageBox.Show("Internal Error: Control not a GroupBox ", "Internal Error")
                Return
            End If
        End If

        ' Call parent's method
        MyBase.setControl(ctrl, assignToUI)

        ' add property editor override for this widget's type
        Dim widget As GroupBox
        ' With a Nothing control, widget is Nothing and no wrapper is given to the grid.
        widget = CType(ctrl, GroupBox)
        If Not IsNothing(widget) Then
            ' The grid edits the wrapper, not the GroupBox, so changes made in the grid go through
            ' the wrapper's recording setters.
            Me.m_propertyGrid.setWidget(Me.m_form, widget, New PD_PropEditWrapper(Me.m_form, Me, widget), Me)
        End If

        ' When assignToUI is False, setup stops after the grid has been wired and the control's
        ' state is left unchanged.
        If Not assignToUI Then Return
        If Not IsNothing(Me.m_control) Then
            ' The real control is kept enabled and visible whatever design values the wrapper's
            ' Enabled and Visible have recorded through the PD_WidgetMgr helpers.
            Me.m_control.Enabled = True
            Me.m_control.Visible = True
        End If
        Me.Refresh()
    End Sub

    Public Overrides Sub assignPropertiesToControl()
        MyBase.assignPropertiesToControl()
        ' do any control specific property assignment here that would not be handled
        ' correctly by just assigning to the Windows Form designer object...
        If IsNothing(m_control) Then Return
        ' Property assignment is left to the base class; afterwards the control is only repainted,
        ' if there is one.
        m_control.Refresh()
    End Sub

    Public Overrides Function saveControlUI() As Boolean
        ' Returns False if the base save fails or there is no control. Otherwise, after the base
        ' save, Enabled and Visible are forced back to True.
        If Not MyBase.saveControlUI() Then Return False
        If IsNothing(Me.m_control) Then Return False
        Me.m_control.Enabled = True
        Me.m_control.Visible = True
        Return True
    End Function

    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        ' GroupBox defines no dynamic properties of its own, so any name the base class does not
        ' handle gives "" and False.
        If MyBase.getDynamicPropertyValue(name, args, value) Then Return True
        Select Case name
            Case Else
                value = ""
                Return False
        End Select
    End Function

    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        ' As with getDynamicPropertyValue, any name the base class does not handle returns False
        ' and changes nothing.
        If MyBase.setDynamicPropertyValue(name, args, value) Then Return True
        Select Case name
            Case Else
                Return False
        End Select
    End Function
End Class
