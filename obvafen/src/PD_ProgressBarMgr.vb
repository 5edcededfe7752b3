' Connects a WinForms ProgressBar placed on a designed form to a property page and to the
' manager's string-keyed property list. The nested wrapper is what the property grid edits. Each
' of its recorded setters changes the bar, reads the before and after values through the manager's
' getDynamicPropertyValue, passes them to the form as an edit command and repaints the form. The
' manager keeps Maximum, Minimum, Step and Value in its property list only when they differ from
' 100, 0, 10 and 0, writes them to the control in assignPropertiesToControl and reads them back in
' saveControlUI. String edits arriving through setDynamicPropertyValue are parsed, clamped and
' applied in an order that keeps Value inside the bar's range.
Imports pdnetlayer
Imports System.Drawing.Design
Imports System.ComponentModel

''' <summary>
''' Works through overridden base members: in each override the base version runs first, and this
''' class handles only the progress-bar properties Maximum, Minimum, Step and Value, plus the
''' PerformStep action.
''' </summary>
Public Class PD_ProgressBarMgr

    ''' <summary>
    ''' Object handed to the property grid instead of the bar itself. Its attributes choose which
    ''' properties the grid shows. Properties marked Browsable(False) hide the same-named Control
    ''' members from the grid while still forwarding to the bar.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits Control

        ''' <summary>
        ''' The bar being edited; every property below reads or writes it.
        ''' </summary>
        Private m_widget As ProgressBar
        ''' <summary>
        ''' Form that receives the edit commands and is repainted after each recorded change.
        ''' </summary>
        Private m_form As PD_WinForm
        ''' <summary>
        ''' Manager whose getDynamicPropertyValue supplies the string forms stored in edit commands.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr
        ''' <summary>
        ''' Callers must pass all three arguments. If any is Nothing, all three fields stay Nothing,
        ''' and no property below checks for that, so the first access would raise a
        ''' NullReferenceException. The widget parameter is typed Control but is stored in a
        ''' ProgressBar field, so the conversion throws for any other control type.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As Control)
            MyBase.New()
            ' Fields are cleared before the checks so an early return leaves them in a known
            ' state.
            m_form = Nothing
            m_widgetMgr = Nothing
            m_widget = Nothing
            If IsNothing(form) Then Return
            If IsNothing(widgetMgr) Then Return
            If IsNothing(widget) Then Return
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        ''' <summary>
        ''' The Browsable(False) properties that only forward, such as this one, do not call
        ''' addEditPropCommand and do not repaint the form.
        ''' </summary>
        <Browsable(False)> _
        Public Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property AccessibleRole() As String
            Get
                Return m_widget.AccessibleRole
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                ' Pattern shared by the recorded setters. Return early when the value is
                ' unchanged, so no empty edit is recorded. Otherwise read the old string value,
                ' set the bar, and read the new value back so the command holds what the bar
                ' actually kept. Then record the edit and repaint. The arrays have two slots, but
                ' the final argument 1 says only the first is used.
                If Not m_widget.BackColor.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "BackColor"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.BackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    ' The control's current name is passed twice because this edit does not rename
                    ' it; only the Name setter passes two different names.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property BackgroundImage() As Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As Image)
                ' Images compare by reference here, so assigning a different Image object with
                ' identical content still records an edit.
                If (m_widget.BackgroundImage Is Value) Then Return
                Dim propNames(1) As String
                Dim oldValues(1) As String
                Dim newValues(1) As String
                propNames(0) = "BackgroundImage"
                m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                m_widget.BackgroundImage = Value
                ' The new value is recorded as the image's index in the form's image store, not as
                ' the manager's string form. When the lookup returns a negative index, the image
                ' is first added to the store and its new index is used.
                Dim index As Integer = m_form.getImageHandleFromImageDepository(Value)
                If index < 0 Then index = m_form.addImageToImageDepository(Value)
                ' strToInt returns an integer, which is converted back to text for the string
                ' slot.
                newValues(0) = PD_WinTypeMgr.strToInt(CStr(index))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(False)> _
        Public Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ContextMenu() As ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Cursor() As Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As Cursor)
                If Not m_widget.Cursor.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.Cursor = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property DataBindings() As ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As ControlBindingsCollection)
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Dock() As DockStyle
            Get
                Return m_widget.Dock
            End Get

            Set(ByVal Value As DockStyle)
                ' Docking moves and resizes the bar, so position and size are captured along with
                ' Dock, both before and after the change. The arrays hold six slots, and the count
                ' 5 covers Dock, PosX, PosY, SizeX and SizeY.
                If Not m_widget.Dock.Equals(Value) Then
                    Dim propNames(5) As String
                    Dim oldValues(5) As String
                    Dim newValues(5) As String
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
                    ' Setting Dock is what changes the bounds read back into newValues(1) to
                    ' newValues(4).
                    m_widget.Dock = Value

                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newValues(1))
                    m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, newValues(2))
                    m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, newValues(3))
                    m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, newValues(4))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
            Public Property Enabled() As Boolean
            Get
                ' Reports through PD_WidgetMgr.isEnabledControl rather than the bar's own Enabled,
                ' and the setter compares against the same helper, so the grid and the recorded
                ' values agree.
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Enabled"
                    ' Enabled does not go through getDynamicPropertyValue; the state is written as
                    ' the literal string TRUE or FALSE.
                    If PD_WidgetMgr.isEnabledControl(m_widget) Then
                        oldValues(0) = "TRUE"
                    Else
                        oldValues(0) = "FALSE"
                    End If
                    PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                    ' Read back after setting, so the recorded new value is what the helper
                    ' reports rather than just the requested one.
                    If PD_WidgetMgr.isEnabledControl(m_widget) Then
                        newValues(0) = "TRUE"
                    Else
                        newValues(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
         Public Property Font() As Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As Font)
                ' Font.Equals compares the font's attributes, so assigning an equal but separate
                ' Font records nothing.
                If Not m_widget.Font.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.Font = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                ' Color.Equals also compares how the color was made, so a named color and an ARGB
                ' color with the same components count as different and still record an edit.
                If Not m_widget.ForeColor.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.ForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
 Public Property ImeMode() As ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Location() As Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As Point)
                ' Location is recorded as two properties, PosX and PosY, with count 2.
                If Not m_widget.Location.Equals(Value) Then
                    Dim propNames(2) As String
                    Dim oldValues(2) As String
                    Dim newValues(1) As String
                    propNames(0) = "PosX"
                    propNames(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldValues(1))
                    m_widget.Location = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newValues(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Maximum() As Integer
            Get
                Return m_widget.Maximum
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.Maximum.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Maximum"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    ' Only Maximum is read back and recorded; any adjustment the bar makes to
                    ' Minimum or Value while taking the new maximum is not part of this command.
                    m_widget.Maximum = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Minimum() As integer
            Get
                Return m_widget.Minimum
            End Get
            Set(ByVal Value As integer)
                ' ProgressBar itself rejects a negative Minimum with an exception; this setter
                ' does no clamping of its own.
                If Not m_widget.Minimum.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Minimum"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.Minimum = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        <Category("Design")> _
        <Description("The unique name of the UI component")> _
        Public Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                ' checkValidNewControlName decides whether the new name may be used on this form.
                ' When it refuses, the setter returns with nothing changed or recorded.
                If Not m_widget.Name.Equals(Value) Then
                    If Not PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) Then Return
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Name"
                    ' Old and new names are taken directly rather than through
                    ' getDynamicPropertyValue.
                    oldValues(0) = m_widget.Name
                    m_widget.Name = Value
                    newValues(0) = Value
                    ' Unlike the other setters, the first two arguments differ here: they are the
                    ' control's name before and after the rename.
                    m_form.addEditPropCommand(oldValues(0), newValues(0), propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property RightToLeft() As RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Size() As Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As Size)
                ' Recorded as SizeX and SizeY with count 2, in the same way as Location.
                If Not m_widget.Size.Equals(Value) Then
                    Dim propNames(2) As String
                    Dim oldValues(2) As String
                    Dim newValues(1) As String
                    propNames(0) = "SizeX"
                    propNames(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldValues(1))
                    m_widget.Size = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newValues(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Shown in the grid as StepValue but read, written and recorded under the name Step, which
        ''' is the key the manager's dynamic-property methods use.
        ''' </summary>
        <Browsable(True)> _
        <Description("The amount to increment the current value of the ProgressBar when the ""Perform step"" service of the ProgressBar Interface component is called")> _
        <Category("Behavior")> _
        <AlwaysVisible()> _
        Public Property StepValue() As Integer
            Get
                Return m_widget.Step
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.Step.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Step"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.Step = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
         Public Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.TabIndex.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.TabIndex = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                If Not m_widget.Text.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.Text = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        <Category("Behavior")> _
        <Description("The tool tip text that appears when the mouse hovers over the UI component")> _
        Public Property ToolTip() As String
            Get
                ' ToolTip is not a ProgressBar property; it exists only as a dynamic property. The
                ' manager's override answers only Maximum, Minimum, Step and Value, so the value
                ' comes from the base class's handling.
                Dim res As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, res)
                Return res
            End Get
            Set(ByVal Value As String)
                Dim oldValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldValue)
                ' In Visual Basic, <> treats Nothing and an empty string as equal, so clearing a
                ' tooltip that was never set records nothing.
                If oldValue <> Value Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "ToolTip"
                    oldValues(0) = oldValue
                    ' Written through setDynamicPropertyValue rather than to the bar. The
                    ' requested value is recorded directly as the new value, without reading it
                    ' back.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    newValues(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
         Public Property Value() as integer
            Get
                Return m_widget.Value
            End Get
            Set(ByVal Value As integer)
                ' The new value must lie between the bar's Minimum and Maximum, because
                ' ProgressBar rejects other values with an exception.
                If Not m_widget.Value.Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
                    propNames(0) = "Value"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldValues(0))
                    m_widget.Value = Value
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldValues, newValues, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
         Public Property Visible() As Boolean
            Get
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                ' Same scheme as Enabled, using the visibility helpers and the strings TRUE or
                ' FALSE.
                If Not PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then
                    Dim propNames(1) As String
                    Dim oldValues(1) As String
                    Dim newValues(1) As String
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
                    m_form.Refresh()
                End If
            End Set
        End Property
    End Class

    ''' <summary>Public Constructor</summary>
    Public Sub New()
        MyBase.New()
        ' InitializeComponent runs before m_propertyGrid is used; the grid is then titled and
        ' added to this window's controls.
        Me.InitializeComponent()
        m_propertyGrid.Text = "ProgressBar Property Page"
        Me.Controls.Add(m_propertyGrid)
    End Sub

#Region "Public methods"
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The grid is told it is closing before the registered close handler, if any, is invoked.
        m_propertyGrid.gridClosing()
        ' call parent handler
        If Not IsNothing(m_ppgCloseEventHandler) Then m_ppgCloseEventHandler.Invoke()
    End Sub

    ''' <summary>Returns the default property value associated with this widget.</summary>
    ''' <returns>The default value associated with this property, or an empty string if the value is out of range.</returns>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        ' Base defaults take priority; this class supplies its own only when the base returns
        ' Nothing. These four values match the defaults that setControl and saveControlUI leave
        ' out of the property list and that assignPropertiesToControl assumes when an entry is
        ' absent, so change them together.
        getDefPropValue = MyBase.getDefPropValue(name)
        If Not IsNothing(getDefPropValue) Then Return getDefPropValue
        If name = "Maximum" Then Return "100"
        If name = "Minimum" Then Return "0"
        If name = "Step" Then Return "10"
        If name = "Value" Then Return "0"
        ' Names not recognized here end as an empty string rather than Nothing.
        getDefPropValue = ""
    End Function

    ''' <summary>Saves a reference to the GUI window object and assigns all default and existing properties for this widget. </summary>
    ''' <param name="ctrl"> The windows forms control that this function will reference.</param>
    Public Overloads Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
        ' The check compares the runtime type's simple name, so only a control whose class is
        ' named exactly ProgressBar passes. Nothing skips the check and goes on to clear the
        ' stored properties.
        If Not IsNothing(ctrl) AndAlso ctrl.GetType().Name.ToString() <> "ProgressBar" Then
            MessageBox.Show("Internal Error: Control not a ProgressBar", "Internal Error")
            Return
        End If

        MyBase.setControl(ctrl, assignToUI)
        ' CType of Nothing yields Nothing, which the branches below rely on.
        Dim progBar As ProgressBar = CType(ctrl, ProgressBar)

        ' The wrapper gets this manager as its widget manager, so its setters read old and new
        ' values through this class's getDynamicPropertyValue.
        If Not IsNothing(progBar) Then m_propertyGrid.setWidget(m_form, progBar, New PD_PropEditWrapper(m_form, Me, progBar), Me)

        If IsNothing(progBar) Then
            removeProperty("Maximum")
            removeProperty("Minimum")
            removeProperty("Step")
            removeProperty("Value")
        Else
            ' Only non-default values are stored. For example, a bar with Maximum 250 stores
            ' "250", while Maximum 100 leaves no entry and later falls back to the default.
            If progBar.Maximum = 100 Then
                removeProperty("Maximum")
            Else
                setProperty("Maximum", CStr(progBar.Maximum))
            End If
            If progBar.Minimum = 0 Then
                removeProperty("Minimum")
            Else
                setProperty("Minimum", CStr(progBar.Minimum))
            End If
            If progBar.Step = 10 Then
                removeProperty("Step")
            Else
                setProperty("Step", CStr(progBar.Step))
            End If
            If progBar.Value = 0 Then
                removeProperty("Value")
            Else
                setProperty("Value", CStr(progBar.Value))
            End If
        End If

        ' When assignToUI is False, the method stops after updating the property list and the
        ' grid.
        If Not assignToUI Then Return
        If Not IsNothing(m_control) Then
            ' The design-time control is made enabled and visible here, whatever its stored
            ' Enabled and Visible properties say.
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Me.Refresh()
    End Sub


    ''' <summary>Assigns all property values to the control.</summary>
    ''' <remarks>For each property in the property list, this function obtains the property name
    ''' and associated value, parses the string value into the data type needed by the control and
    ''' then assigns the new value to the control's property state.</remarks>
    Public Overrides Sub assignPropertiesToControl()

        ' The base assigns its own properties first; this override then handles the four
        ' progress-bar values.
        MyBase.assignPropertiesToControl()
        Dim thisIndex As Integer
        Dim thisPropertyValue As String

        Dim progBarCtrl As ProgressBar = CType(m_control, ProgressBar)
        ' Without a bar there is nothing more to update once the base work is done.
        If IsNothing(progBarCtrl) Then Return
        ' parse all values from the property grid and then assign all value to the control

        ' get maximum value
        Dim maxVal As Integer
        ' Each of the four properties is parsed from its stored string, or takes its default when
        ' the list has no entry.
        thisIndex = findPropertyIndex("Maximum")
        If thisIndex >= 0 Then
            thisPropertyValue = m_propList(thisIndex).value
            maxVal = PD_WinTypeMgr.strToInt(thisPropertyValue)
            ' A negative Maximum is raised to 0 here; Minimum is clamped only after the swap
            ' below.
            If maxVal < 0 Then maxVal = 0
        Else
            maxVal = 100
        End If

        ' get minimum value
        Dim minVal As Integer
        thisIndex = findPropertyIndex("Minimum")
        If thisIndex >= 0 Then
            thisPropertyValue = m_propList(thisIndex).value
            minVal = PD_WinTypeMgr.strToInt(thisPropertyValue)
        Else
            minVal = 0
        End If

        ' get step value
        Dim stepVal As Integer
        thisIndex = findPropertyIndex("Step")
        If thisIndex >= 0 Then
            thisPropertyValue = m_propList(thisIndex).value
            stepVal = PD_WinTypeMgr.strToInt(thisPropertyValue)
        Else
            stepVal = 10
        End If

        ' get the value and make sure it's valid
        Dim Value As Integer
        thisIndex = findPropertyIndex("Value")
        If thisIndex >= 0 Then
            thisPropertyValue = m_propList(thisIndex).value
            Value = PD_WinTypeMgr.strToInt(thisPropertyValue)
        Else
            Value = 0
        End If

        ' make sure minimum < maximum
        Dim temp As Integer
        ' Swapping keeps minVal at or below maxVal. For example, Maximum "20", Minimum "50" and
        ' Value "70" give maxVal 20 and minVal 50, which swap to 20 and 50, and Value is then
        ' clamped to 50. Because maxVal is already at least 0, raising a negative minVal to 0
        ' afterwards cannot lift it above maxVal.
        If (minVal > maxVal) Then
            temp = minVal
            minVal = maxVal
            maxVal = temp
        End If

        ' make sure minimum and maximum are within bounds
        If minVal < 0 Then minVal = 0
        If maxVal > Int32.MaxValue Then maxVal = Int32.MaxValue

        ' make sure step value is within bounds
        If stepVal < 0 Then stepVal = 0
        If stepVal > Int32.MaxValue Then stepVal = Int32.MaxValue

        ' make sure value is within bounds
        If Value < minVal Then Value = minVal
        ' Value is clamped last, into the final range; a negative Step has already been raised to
        ' 0.
        If Value > maxVal Then Value = maxVal

        ' The bar's Value is first moved to its current Minimum so it stays inside the range while
        ' the bounds change. The clamped Value is applied only once both bounds are final, because
        ' ProgressBar throws when Value is set outside its range.
        progBarCtrl.Value = progBarCtrl.Minimum
        progBarCtrl.Minimum = minVal
        progBarCtrl.Maximum = maxVal
        progBarCtrl.Step = stepVal
        progBarCtrl.Value = Value
        progBarCtrl.Refresh()
    End Sub

    ''' <summary>
    ''' Does the same bookkeeping as setControl: reads the four values from the live bar and stores
    ''' only the non-default ones, so a later assignPropertiesToControl restores them. Returns False
    ''' without touching the property list when the base save fails or there is no control.
    ''' </summary>
    Public Overloads Overrides Function saveControlUI() As Boolean
        If Not MyBase.saveControlUI() Then Return False
        If IsNothing(m_control) Then Return False
        Dim progBarCtrl As ProgressBar = CType(m_control, ProgressBar)

        If progBarCtrl.Maximum = 100 Then
            removeProperty("Maximum")
        Else
            setProperty("Maximum", CStr(progBarCtrl.Maximum))
        End If

        If progBarCtrl.Minimum = 0 Then
            removeProperty("Minimum")
        Else
            setProperty("Minimum", CStr(progBarCtrl.Minimum))
        End If

        If progBarCtrl.Step = 10 Then
            removeProperty("Step")
        Else
            setProperty("Step", CStr(progBarCtrl.Step))
        End If

        If progBarCtrl.Value = 0 Then
            removeProperty("Value")
        Else
            setProperty("Value", CStr(progBarCtrl.Value))
        End If

        If Not IsNothing(m_control) Then
            ' As in setControl, the design-time bar is left enabled and visible.
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Return True
    End Function

    ''' <summary>Allows the property grid to retrieve property values from the control.</summary>
    ''' <returns>Returns TRUE if the property was retrieved successfully.  Returns FALSE if the property name is unknown or the control reference is bad.</returns>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        ' Base properties are answered first; this override sees only names the base did not
        ' handle.
        If MyBase.getDynamicPropertyValue(name, args, value) Then Return True

        Dim progBarCtrl As ProgressBar = CType(m_control, ProgressBar)
        ' With no control set, the four properties cannot be read and the call reports failure.
        If IsNothing(progBarCtrl) Then
            Return False
        End If


        ' Values come from the live bar rather than the property list, as decimal strings; for
        ' example, Maximum 100 gives "100".
        If name = "Maximum" Then
            value = CStr(progBarCtrl.Maximum)
            Return True
        End If
        If name = "Minimum" Then
            value = CStr(progBarCtrl.Minimum)
            Return True
        End If
        If name = "Step" Then
            value = CStr(progBarCtrl.Step)
            Return True
        End If
        If name = "Value" Then
            value = CStr(progBarCtrl.Value)
            Return True
        End If

        ' property not recognized
        value = ""
        ' Unrecognized names leave value empty and return False.
        getDynamicPropertyValue = False
    End Function


    ''' <summary>Allows the property grid to set property values directly on the control.  It is up to the control to interpret the property value and set the name and associated data appropriately.</summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean

        ' Base properties are handled first; only names the base declines reach the progress-bar
        ' cases.
        If MyBase.setDynamicPropertyValue(name, args, value) Then Return True

        Dim progBarCtrl As ProgressBar = CType(m_control, ProgressBar)
        If IsNothing(progBarCtrl) Then
            Return False
        End If

        ' set maximum value and make sure progBarCtrl.Value <= progBarCtrl.Maximum
        Try
            ' All parsing and assignments sit inside the Try, so any exception, such as the bar
            ' rejecting a value, becomes a False result.
            Dim maxVal As Integer
            Dim minVal As Integer
            Dim progValue As Integer
            ' The new Maximum is combined with the bar's current Minimum and Value. When the swap
            ' runs, progValue serves as its temporary, so the bar's value ends at the new maximum.
            ' For example, Minimum 10, Value 12 and a requested Maximum "5" leave the bar at
            ' Minimum 5, Maximum 10 and Value 10.
            If name = "Maximum" Then
                maxVal = PD_WinTypeMgr.strToInt(value)
                minVal = progBarCtrl.Minimum
                progValue = progBarCtrl.Value
                If maxVal < 0 Then maxVal = 0
                ' make sure minimum < maximum
                If (minVal > maxVal) Then
                    progValue = minVal
                    minVal = maxVal
                    maxVal = progValue
                End If
                ' make sure value is consistent with new bounds
                If (progValue < minVal) Then progValue = minVal
                If (progValue > maxVal) Then progValue = maxVal
                ' Same ordering as assignPropertiesToControl: move Value to the old Minimum,
                ' change both bounds, then set the clamped value.
                progBarCtrl.Value = progBarCtrl.Minimum
                progBarCtrl.Minimum = minVal
                progBarCtrl.Maximum = maxVal
                progBarCtrl.Value = progValue
                Return True
            End If
            ' set minimum value and make sure progBarCtrl.Value >= progBarCtrl.Minimum
            If name = "Minimum" Then
                ' Negative input becomes 0 before the swap. The swap again uses progValue, so a
                ' Minimum above the current Maximum ends with Value at the new maximum. For
                ' example, Minimum 0, Maximum 100 and a requested "150" give Minimum 100, Maximum
                ' 150 and Value 150.
                minVal = PD_WinTypeMgr.strToInt(value)  ' get minimum value
                maxVal = progBarCtrl.Maximum
                progValue = progBarCtrl.Value
                If minVal < 0 Then minVal = 0
                ' make sure minimum < maximum
                If (minVal > maxVal) Then
                    progValue = minVal
                    minVal = maxVal
                    maxVal = progValue
                End If
                ' make sure value is consistent with new bounds
                If (progValue < minVal) Then progValue = minVal
                If (progValue > maxVal) Then progValue = maxVal
                progBarCtrl.Value = progBarCtrl.Minimum
                progBarCtrl.Minimum = minVal
                progBarCtrl.Maximum = maxVal
                progBarCtrl.Value = progValue
                Return True
            End If
            ' PerformStep is an action, not a stored property. Its value is a repeat count, so "3"
            ' calls PerformStep three times, and zero or a negative count does nothing.
            If name = "PerformStep" Then
                ' execute the PerformStep event
                progValue = PD_WinTypeMgr.strToInt(value)
                For i As Integer = 0 To progValue - 1
                    progBarCtrl.PerformStep()
                Next
                Return True
            End If
            ' A negative Step becomes 1 while 0 is kept; for example, "-4" stores 1 and "0" stores
            ' 0.
            If name = "Step" Then
                progValue = PD_WinTypeMgr.strToInt(value)
                ' min step value is 1
                If (progValue < 0) Then progValue = 1
                progBarCtrl.Step = progValue
                Return True
            End If

            ' Negative input is raised to 0, then clamped to the bar's current bounds, which stay
            ' unchanged. For example, with Minimum 20 and Maximum 50, "70" sets 50 and "5" sets
            ' 20.
            If name = "Value" Then
                progValue = PD_WinTypeMgr.strToInt(value)
                ' min value is 0
                If (progValue < 0) Then progValue = 0
                ' make sure value is consistent with current bounds
                If (progValue < progBarCtrl.Minimum) Then progValue = progBarCtrl.Minimum
                If (progValue > progBarCtrl.Maximum) Then progValue = progBarCtrl.Maximum
                progBarCtrl.Value = progValue
                Return True
            End If
        Catch ex As Exception
            ' Any exception from parsing or from the bar returns False, the same result as an
            ' unknown name, so callers cannot tell the two apart.
            Return False
        End Try

        ' property name not recognized
        Return False
    End Function

#End Region

End Class
