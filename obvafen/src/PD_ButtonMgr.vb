' Edits a Windows Forms Button through a property grid and keeps the button's FlatStyle, Image,
' ImageAlign and TextAlign in the manager's string property list. setControl attaches a button and
' hands the grid a nested wrapper. The wrapper's setters change the live button and pass the
' before and after strings to the form's addEditPropCommand. setControl and saveControlUI copy
' non-default values into the list, and assignPropertiesToControl writes the list back onto the
' button. getDynamicPropertyValue and setDynamicPropertyValue convert the button properties to and
' from strings after the base class has first claim on each name, and the wrapper reads its old
' and new values through them.
Imports System.ComponentModel

''' <summary>
''' Passes Me as the PD_WidgetMgr to each wrapper, so the wrapper's reads of old and new values go
''' through this class's getDynamicPropertyValue and setDynamicPropertyValue overrides.
''' </summary>
Public Class PD_ButtonMgr

#Region "Wrapper For PropertyGrid"

    ''' <summary>
    ''' Exposes to the grid only the button properties marked Browsable(True). Each such setter
    ''' skips unchanged values, reads the old string form, applies the value to the wrapped button,
    ''' reads the new string form, passes both to m_form.addEditPropCommand and refreshes the form.
    ''' Shadows hides Button's own members, so the grid sees these versions.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits System.Windows.Forms.Button
        ''' <summary>
        ''' The button being edited; every property below reads from and writes to it rather than to
        ''' the wrapper itself.
        ''' </summary>
        Private m_widget As System.Windows.Forms.Button = Nothing
        ''' <summary>
        ''' Receives the edit records, is refreshed after each recorded change, and owns the image
        ''' depository used by the image setters.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        ''' <summary>
        ''' Supplies the string form of each property before and after a change through
        ''' getDynamicPropertyValue.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        ''' <summary>
        ''' If any argument is Nothing the constructor returns early and leaves all three fields
        ''' Nothing, so the wrapper then has no widget to forward to.
        ''' </summary>
        Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As System.Windows.Forms.Button)
            MyBase.New()
            If IsNothing(form) Then Exit Sub
            If IsNothing(widgetMgr) Then Exit Sub
            If IsNothing(widget) Then Exit Sub
            ' The fields are assigned only after all three checks pass, so a wrapper never holds
            ' some references and not others.
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

#Region "Properties Accessible To The Editor"

        ''' <summary>
        ''' Browsable(False) keeps this out of the grid; the setter forwards straight to the button
        ''' and records no edit. The same holds for every other Browsable(False) property below.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property AccessibleRole() As String
            Get
                Return m_widget.AccessibleRole
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property BackColor() As System.Drawing.Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Color.Equals compares the whole value, including whether the color is named, so
                ' a named color and an ARGB color with the same components count as different and
                ' still record an edit.
                If m_widget.BackColor.Equals(Value) = False Then
                    ' Each array has two slots but only slot 0 is filled; the count passed last to
                    ' addEditPropCommand matches the number of filled slots.
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "BackColor"
                    ' Reading through m_widgetMgr before and after the assignment captures the
                    ' manager's string form of the color. Moving either read to the other side of
                    ' the assignment would record identical old and new strings.
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.BackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    ' The current name is passed as both the old and the new identifier because
                    ' only the Name setter changes it.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Images are compared by reference, so a different Image object with the same
                ' pixels still counts as a change.
                If m_widget.BackgroundImage Is Value = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    Dim imageIndex As Int32
                    propList(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.BackgroundImage = Value
                    ' The new value is recorded as the image's index in the form's depository.
                    ' When the lookup returns a negative index the image is added first, so the
                    ' recorded number can later be resolved back to this image.
                    imageIndex = m_form.getImageHandleFromImageDepository(Value)
                    If imageIndex < 0 Then imageIndex = m_form.addImageToImageDepository(Value)
                    propNewList(0) = CStr(PD_WinTypeMgr.strToInt(imageIndex))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ContextMenu() As ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                ' Cursor.Equals decides whether anything changes; choosing the cursor already
                ' shown records nothing.
                If m_widget.Cursor.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.Cursor = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)

            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property DialogResult() As System.Windows.Forms.DialogResult
            Get
                Return m_widget.DialogResult
            End Get
            Set(ByVal Value As System.Windows.Forms.DialogResult)
                m_widget.DialogResult = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                If m_widget.Dock.Equals(Value) = False Then
                    ' Docking can move and resize the button, so position and size are captured
                    ' with Dock. Five names fill slots 0 to 4 of the six-slot arrays and the count
                    ' passed is 5; docking to Top, for example, can alter PosX, PosY and SizeX at
                    ' once.
                    Dim propList(5) As String
                    Dim propOldList(5) As String
                    Dim propNewList(5) As String
                    propList(0) = "Dock"
                    propList(1) = "PosX"
                    propList(2) = "PosY"
                    propList(3) = "SizeX"
                    propList(4) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, propOldList(1))
                    m_widgetMgr.getDynamicPropertyValue(propList(2), Nothing, propOldList(2))
                    m_widgetMgr.getDynamicPropertyValue(propList(3), Nothing, propOldList(3))
                    m_widgetMgr.getDynamicPropertyValue(propList(4), Nothing, propOldList(4))
                    ' All five old values must be read before this assignment and all five new
                    ' ones after it, or the record would miss the layout change caused by docking.
                    m_widget.Dock = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, propNewList(1))
                    m_widgetMgr.getDynamicPropertyValue(propList(2), Nothing, propNewList(2))
                    m_widgetMgr.getDynamicPropertyValue(propList(3), Nothing, propNewList(3))
                    m_widgetMgr.getDynamicPropertyValue(propList(4), Nothing, propNewList(4))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Enabled() As Boolean
            Get
                ' Goes through isEnabledControl and setEnabledControlStr instead of the button's
                ' Enabled property, and records the literal strings TRUE and FALSE rather than
                ' reading them through m_widgetMgr.
                Return isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If isEnabledControl(m_widget).Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "Enabled"

                    If isEnabledControl(m_widget) Then
                        propOldList(0) = "TRUE"
                    Else
                        propOldList(0) = "FALSE"
                    End If
                    setEnabledControlStr(m_widget, Value)
                    ' The new string comes from reading back after the set, so it reflects what
                    ' setEnabledControlStr stored rather than Value as passed.
                    If isEnabledControl(m_widget) Then
                        propNewList(0) = "TRUE"
                    Else
                        propNewList(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property FlatStyle() As System.Windows.Forms.FlatStyle
            Get
                Return m_widget.FlatStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.FlatStyle)
                If m_widget.FlatStyle.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "FlatStyle"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.FlatStyle = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Font.Equals compares family, size, style and unit, so picking an equal font in
                ' the grid records nothing.
                If m_widget.Font.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.Font = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If m_widget.ForeColor.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.ForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Image() As System.Drawing.Image
            Get
                Return m_widget.Image
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Same pattern as BackgroundImage: reference comparison, old value through
                ' m_widgetMgr, new value as a depository index.
                If m_widget.Image Is Value = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    Dim imageIndex As Int32
                    propList(0) = "Image"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.Image = Value
                    imageIndex = m_form.getImageHandleFromImageDepository(Value)
                    If imageIndex < 0 Then imageIndex = m_form.addImageToImageDepository(Value)
                    propNewList(0) = CStr(PD_WinTypeMgr.strToInt(imageIndex))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property ImageAlign() As System.Drawing.ContentAlignment
            Get
                Return m_widget.ImageAlign
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If m_widget.ImageAlign.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "ImageAlign"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.ImageAlign = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ImageIndex() As Int32
            Get
                Return m_widget.ImageIndex
            End Get
            Set(ByVal Value As Int32)
                m_widget.ImageIndex = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ImageList() As ImageList
            Get
                Return m_widget.ImageList
            End Get
            Set(ByVal Value As ImageList)
                m_widget.ImageList = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Location() As System.Drawing.Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As System.Drawing.Point)
                ' A move records PosX and PosY together with a count of 2, even when only one
                ' coordinate changes, e.g. moving from (10,20) to (15,20).
                If m_widget.Location.Equals(Value) = False Then
                    Dim propList(2) As String
                    Dim propOldList(2) As String
                    Dim propNewList(1) As String
                    propList(0) = "PosX"
                    propList(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, propOldList(1))
                    m_widget.Location = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, propNewList(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True), CategoryAttribute("Design"), DescriptionAttribute("The unique name of the UI component"), AlwaysVisibleAttribute()> _
        Public Shadows Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                ' String.Equals is case-sensitive, so renaming button1 to Button1 counts as a
                ' change and goes through validation.
                If m_widget.Name.Equals(Value) = False Then
                    ' When checkValidNewControlName rejects the name, the button keeps its old
                    ' name and no edit is recorded.
                    If checkValidNewControlName(Value, m_widget, m_form, True) = False Then Exit Property
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "Name"
                    ' Old and new names are taken straight from the strings rather than through
                    ' m_widgetMgr.
                    propOldList(0) = m_widget.Name
                    m_widget.Name = Value
                    propNewList(0) = Value
                    ' Unlike the other setters, the old and new names fill the first two
                    ' arguments, because the widget's identifier itself changes with this edit.
                    m_form.addEditPropCommand(propOldList(0), propNewList(0), propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' Same scheme as Location, with SizeX and SizeY recorded together under a count of
                ' 2.
                If m_widget.Size.Equals(Value) = False Then
                    Dim propList(2) As String
                    Dim propOldList(2) As String
                    Dim propNewList(1) As String
                    propList(0) = "SizeX"
                    propList(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, propOldList(1))
                    m_widget.Size = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, propNewList(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property TabIndex() As Int32
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Int32)
                If m_widget.TabIndex.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.TabIndex = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                If m_widget.Text.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.Text = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property TextAlign() As System.Drawing.ContentAlignment
            Get
                Return m_widget.TextAlign
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If m_widget.TextAlign.Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "TextAlign"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propOldList(0))
                    m_widget.TextAlign = Value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, propNewList(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True), AlwaysVisibleAttribute(), CategoryAttribute("Behavior"), DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> _
        Public Property ToolTip() As String
            Get
                Dim value As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, value)
                Return value
            End Get
            Set(ByVal Value As String)
                Dim oldValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldValue)
                ' Visual Basic's string <> treats Nothing and an empty string as equal, so setting
                ' an unset tooltip to empty records nothing.
                If oldValue <> Value Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "ToolTip"
                    propOldList(0) = oldValue
                    ' The recorded new value is Value as given, not a value read back from the
                    ' manager.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    propNewList(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True), AlwaysVisibleAttribute()> _
        Public Shadows Property Visible() As Boolean
            Get
                ' Mirrors Enabled: goes through isVisibleControl and setVisibleControlStr and
                ' records TRUE or FALSE.
                Return isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If isVisibleControl(m_widget).Equals(Value) = False Then
                    Dim propList(1) As String
                    Dim propOldList(1) As String
                    Dim propNewList(1) As String
                    propList(0) = "Visible"

                    If isVisibleControl(m_widget) Then
                        propOldList(0) = "TRUE"
                    Else
                        propOldList(0) = "FALSE"
                    End If
                    setVisibleControlStr(m_widget, Value)
                    If isVisibleControl(m_widget) Then
                        propNewList(0) = "TRUE"
                    Else
                        propNewList(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, propOldList, propNewList, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

#End Region

    End Class

#End Region

    ''' <summary>
    ''' Defaults for the three enum properties. When a button's value has one of these names its
    ''' entry is removed from the property list, and assignPropertiesToControl and getDefPropValue
    ''' fall back to the constant.
    ''' </summary>
    Private Const DEF_FLATSTYLE As String = "Standard"
    Private Const DEF_IMAGE_ALIGNMENT As String = "MiddleCenter"
    Private Const DEF_CONTENT_ALIGNMENT As String = "MiddleCenter"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.m_propertyGrid.Text = "Button Property Page"
        Me.Controls.Add(m_propertyGrid)
    End Sub

#Region "External Event Eandlers"

    ''' <summary>
    ''' Lets the grid run gridClosing before the optional close handler; the handler is skipped when
    ''' none has been set.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        m_propertyGrid.gridClosing()
        If IsNothing(m_ppgCloseEventHandler) = False Then
            Call m_ppgCloseEventHandler()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The base class answers first; only an empty base result leads to the button defaults. Image
    ''' defaults to -1, the same handle getDynamicPropertyValue reports for a button without an
    ''' image. Any other name yields an empty string.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal propName As String) As String
        getDefPropValue = MyBase.getDefPropValue(propName)
        ' Exit Function returns the non-empty base value already held in getDefPropValue.
        If PD_WinFormTools.stringEmpty(getDefPropValue) = False Then Exit Function
        If propName = "FlatStyle" Then
            Return DEF_FLATSTYLE
        ElseIf propName = "Image" Then
            Return CStr(-1)
        ElseIf propName = "ImageAlign" Then
            Return DEF_IMAGE_ALIGNMENT
        ElseIf propName = "TextAlign" Then
            Return DEF_CONTENT_ALIGNMENT
        End If
        Return ""
    End Function

    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        If IsNothing(ctrl) = False Then
            ' Compares the runtime type's short name with Button exactly, so a control of a class
            ' derived from Button is rejected with this message and not attached. A Nothing
            ' control skips the check and passes through to the base.
            If ctrl.GetType.Name.ToString <> "Button" Then
                MessageBox.Show("Internal Error: Control not a Button", "Internal Error")
                Exit Sub
            End If
        End If
        MyBase.setControl(ctrl, assignToUI)
        ' The implicit conversion rests on the type check above; when ctrl is Nothing, btn is
        ' Nothing too.
        Dim btn As System.Windows.Forms.Button = ctrl
        If IsNothing(btn) = False Then
            ' A new wrapper is built on each attach and handed to the grid with this manager, so
            ' edits made in the grid reach the button through the wrapper's setters.
            Me.m_propertyGrid.setWidget(Me.m_form, btn, New PD_PropEditWrapper(Me.m_form, Me, btn), Me)
        End If
        ' With no button attached, the four button properties are dropped from the list.
        If IsNothing(btn) Then
            Me.removeProperty("FlatStyle")
            Me.removeProperty("Image")
            Me.removeProperty("ImageAlign")
            Me.removeProperty("TextAlign")
        Else
            ' Only non-default values are kept: a TextAlign named MiddleCenter is removed, while
            ' any other alignment is stored under its name. The same rule applies to FlatStyle and
            ' ImageAlign.
            If PD_WinTypeMgr.getFlatStyleName(btn.FlatStyle) = DEF_FLATSTYLE Then
                Me.removeProperty("FlatStyle")
            Else
                Me.setProperty("FlatStyle", PD_WinTypeMgr.getFlatStyleName(btn.FlatStyle))
            End If
            ' Image is handed to setImageProperty with the button's current image instead of being
            ' compared with a default constant.
            Me.setImageProperty("Image", btn.Image, True)
            If PD_WinTypeMgr.getContentAlignName(btn.ImageAlign) = DEF_IMAGE_ALIGNMENT Then
                Me.removeProperty("ImageAlign")
            Else
                Me.setProperty("ImageAlign", PD_WinTypeMgr.getContentAlignName(btn.ImageAlign))
            End If
            If PD_WinTypeMgr.getContentAlignName(btn.TextAlign) = DEF_CONTENT_ALIGNMENT Then
                Me.removeProperty("TextAlign")
            Else
                Me.setProperty("TextAlign", PD_WinTypeMgr.getContentAlignName(btn.TextAlign))
            End If
        End If
        ' When assignToUI is False the method stops here and leaves the live control's Enabled and
        ' Visible and this form's display untouched.
        If assignToUI = False Then Exit Sub
        If IsNothing(m_control) = False Then
            ' The live control is set enabled and visible whatever its Enabled and Visible values
            ' were.
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Counterpart of the pruning in setControl. After the base properties are applied, each of the
    ''' three enum properties is set from its stored name when present and from its default constant
    ''' when the list has no entry.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        MyBase.assignPropertiesToControl()
        ' m_control is converted implicitly; when it is Nothing the method ends after the base
        ' call.
        Dim btn As System.Windows.Forms.Button = m_control
        If IsNothing(btn) Then Exit Sub
        Dim propListIndx As Int32
        propListIndx = Me.findPropertyIndex("FlatStyle")
        If propListIndx >= 0 Then
            btn.FlatStyle = PD_WinTypeMgr.getFlatStyleFromName(m_propList(propListIndx).value)
        Else
            btn.FlatStyle = PD_WinTypeMgr.getFlatStyleFromName(DEF_FLATSTYLE)
        End If
        ' Image is applied through assignImageProperty rather than from a default constant.
        Call assignImageProperty("Image", btn.Image)
        propListIndx = Me.findPropertyIndex("ImageAlign")
        If propListIndx >= 0 Then
            btn.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(propListIndx).value)
        Else
            btn.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_IMAGE_ALIGNMENT)
        End If
        propListIndx = Me.findPropertyIndex("TextAlign")
        If propListIndx >= 0 Then
            btn.TextAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(propListIndx).value)
        Else
            btn.TextAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_CONTENT_ALIGNMENT)
        End If
        btn.Refresh()
    End Sub

    ''' <summary>
    ''' Returns False when the base save fails or no control is attached, leaving the button
    ''' properties untouched in both cases. Otherwise it stores non-default values the same way
    ''' setControl does and returns True.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        Dim retVal As Boolean
        retVal = MyBase.saveControlUI()
        If retVal = False Then Return False
        If IsNothing(m_control) Then Return False
        ' CType throws if m_control is not a Button; this method has no check of its own for that.
        Dim btn As System.Windows.Forms.Button = CType(m_control, System.Windows.Forms.Button)
        If PD_WinTypeMgr.getFlatStyleName(btn.FlatStyle) = DEF_FLATSTYLE Then
            Me.removeProperty("FlatStyle")
        Else
            Me.setProperty("FlatStyle", PD_WinTypeMgr.getFlatStyleName(btn.FlatStyle))
        End If
        Me.setImageProperty("Image", btn.Image, True)
        If PD_WinTypeMgr.getContentAlignName(btn.ImageAlign) = DEF_IMAGE_ALIGNMENT Then
            Me.removeProperty("ImageAlign")
        Else
            Me.setProperty("ImageAlign", PD_WinTypeMgr.getContentAlignName(btn.ImageAlign))
        End If
        If PD_WinTypeMgr.getContentAlignName(btn.TextAlign) = DEF_CONTENT_ALIGNMENT Then
            Me.removeProperty("TextAlign")
        Else
            Me.setProperty("TextAlign", PD_WinTypeMgr.getContentAlignName(btn.TextAlign))
        End If
        ' Unlike setControl, which depends on assignToUI, this always makes the control enabled
        ' and visible.
        m_control.Enabled = True
        m_control.Visible = True
        Return True
    End Function

    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        ' The base class is asked first, so a name it handles never reaches the button cases
        ' below; True means value was filled.
        If MyBase.getDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If
        Dim btn As System.Windows.Forms.Button = CType(m_control, System.Windows.Forms.Button)
        ' CType of Nothing gives Nothing, so with no control attached the method returns False
        ' without assigning value.
        If IsNothing(btn) Then Return False
        If name = "FlatStyle" Then
            value = PD_WinTypeMgr.getFlatStyleName(btn.FlatStyle)
            Return True
        ElseIf name = "Image" Then
            Dim imageHandle As Int32
            ' -1 stands for no image, matching the default from getDefPropValue and the negative
            ' check in setDynamicPropertyValue. Otherwise the value is whatever
            ' getImageHandleFromImageDepository returns for this image.
            If btn.Image Is Nothing Then
                imageHandle = -1
            Else
                imageHandle = Me.m_form.getImageHandleFromImageDepository(btn.Image)
            End If
            ' The handle goes through CStr and strToInt and is then converted back to a string for
            ' value.
            value = PD_WinTypeMgr.strToInt(CStr(imageHandle))
            Return True
        ElseIf name = "ImageAlign" Then
            value = PD_WinTypeMgr.getContentAlignName(btn.ImageAlign)
            Return True
        ElseIf name = "TextAlign" Then
            value = PD_WinTypeMgr.getContentAlignName(btn.TextAlign)
            Return True
        End If
        ' Unknown names clear value and return False.
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' The base class gets each name first, as in getDynamicPropertyValue. Besides the four button
    ''' properties this accepts two image-loading names, ImageFromFile and ImageFromImageDep, which
    ''' getDynamicPropertyValue does not report.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        If MyBase.setDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If
        Dim btn As System.Windows.Forms.Button = CType(m_control, System.Windows.Forms.Button)
        If IsNothing(btn) Then Return False
        ' Any exception while converting value or loading an image is caught; the failing
        ' assignment is not made and the method returns False.
        Try
            If name = "FlatStyle" Then
                btn.FlatStyle = PD_WinTypeMgr.getFlatStyleFromName(value)
                Return True
            ElseIf name = "Image" Then
                Dim imageHandle As Int32
                imageHandle = PD_WinTypeMgr.strToInt(value)
                ' A negative handle clears the image: '-1' gives Nothing, while '3' loads
                ' depository entry 3.
                If imageHandle < 0 Then
                    btn.Image = Nothing
                Else
                    btn.Image = Me.m_form.getImageFromImageDepository(imageHandle)
                End If
                Return True
            ElseIf name = "ImageAlign" Then
                btn.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(value)
                Return True
            ElseIf name = "ImageFromFile" Then
                ' An empty path clears the image. A path that fails isValidImageFile leaves the
                ' current image in place, yet the method still returns True.
                If PD_WinFormTools.stringEmpty(value) Then
                    btn.Image = Nothing
                ElseIf PD_WinFormTools.isValidImageFile(value, True) Then
                    btn.Image = PD_WinFormTools.imageFromFile(value)
                End If
                Return True
            ElseIf name = "ImageFromImageDep" Then
                Dim imageHandle As Int32
                imageHandle = PD_WinTypeMgr.strToInt(value)
                ' The parsed handle is passed to getImageFromImageDepository as it stands,
                ' negative values included.
                btn.Image = Me.m_form.getImageFromImageDepository(imageHandle)
                Return True
            ElseIf name = "TextAlign" Then
                btn.TextAlign = PD_WinTypeMgr.getContentAlignFromName(value)
                Return True
            End If
        Catch excpt As Exception
        End Try
        ' Reached for names not handled above and after any caught exception.
        Return False
    End Function

End Class
