' Provides the designer-side property manager for tab pages. It keeps a page's AutoScroll,
' BorderStyle and ImageIndex in a string property list, copies that list into the live control and
' reads it back, and drives a property grid through a nested wrapper. The wrapper is a TabPage
' subclass whose Shadows properties forward to the real page. Each browsable setter reads the old
' value as a string, assigns the new one, reads it again and hands both to the form as an edit
' command before refreshing. setControl binds the page, builds the wrapper and syncs the list.
' assignPropertiesToControl then copies list to control, and saveControlUI copies control to list,
' each after the base manager has done its share.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
'
' TabPageMgr class definition
'
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Public Class PD_TabPageMgr

    ''' <summary>
    ''' Stands in for the real tab page inside the property grid. Only properties marked
    ''' Browsable(True) appear there, and each one reads or writes m_widget rather than the wrapper
    ''' itself, so the grid edits the designed page while the wrapper's own inherited TabPage state
    ''' plays no part in these properties.
    ''' </summary>
    Private Class PD_PropEditWrapper : Inherits TabPage

        ''' <summary>
        ''' The designed tab page that every property forwards to. It stays Nothing if any
        ''' constructor argument is Nothing, and every property below dereferences it, so the
        ''' constructor's three arguments must all be supplied.
        ''' </summary>
        Private m_widget As TabPage = Nothing
        ''' <summary>
        ''' Form that validates renames, receives the edit commands, holds the image depository and
        ''' is refreshed after each recorded change.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        ''' <summary>
        ''' Private TabControl that hosts the wrapper itself. It is created only when the wrapped
        ''' page already sits inside a TabControl.
        ''' </summary>
        Private m_tabControl As TabControl
        ''' <summary>
        ''' Manager whose getDynamicPropertyValue and setDynamicPropertyValue turn properties into
        ''' the strings recorded in edit commands; setControl passes the owning PD_TabPageMgr here.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr = Nothing
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Name: PD_PropEditWrapper::PD_PropEditWrapper
        ' Inputs:
        '   -- ref PD_WinForm form - control's enclosing form
        '   -- ref PD_WidgetMgr widgetMgr - associated widget manager
        '   -- ref TabPage widget -- control to wrap
        ' Abstract:
        '   -- constructor
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Sub New( _
            ByRef form As PD_WinForm, _
            ByRef widgetMgr As PD_WidgetMgr, ByRef widget As TabPage)
            ' Each argument is checked in turn, and any Nothing returns before a field is set,
            ' leaving the wrapper with empty fields.
            If (IsNothing(form)) Then
                Return
            End If
            If (IsNothing(widgetMgr)) Then
                Return
            End If
            If (IsNothing(widget)) Then
                Return
            End If
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
            ' CType yields Nothing when the page has no parent, and throws InvalidCastException if
            ' the parent is some other kind of control. The page is therefore expected to be
            ' either unparented or inside a TabControl.
            Dim wP As TabControl = CType(widget.Parent, TabControl)
            If (IsNothing(wP) = False) Then
                ' The wrapper is placed in its own TabControl that shares the real parent's
                ' ImageList. Image lookups made against the wrapper's parent then see the same
                ' images, in the same order, as the designed page.
                m_tabControl = New TabControl
                m_tabControl.ImageList = wP.ImageList
                m_tabControl.TabPages.Add(Me)
            End If
        End Sub
        '
        ' commonly used fields (place early in list so quick review)
        ' allows designer to control whether property is surfaced to VB grid
        ' allows for specification of "Category" and "Description" metadata
        '
        <AlwaysVisible()> _
        <Browsable(True)> _
        <Category("Design")> _
        <Description("The unique name of the UI component")> _
        Public Shadows Property Name() As System.String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As System.String)
                ' Every browsable setter returns early on an equal value, so a grid commit that
                ' changes nothing adds no entry to the edit history.
                If (m_widget.Name.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                ' Renames are validated against the form before anything changes; a rejected name
                ' leaves the page untouched and records no command.
                If (PD_WidgetMgr.checkValidNewControlName( _
                    Value, m_widget, m_form, True) = False) Then
                    Return
                End If
                ' VB array bounds are inclusive, so (1) gives slots 0 and 1. The count of 1 passed
                ' to addEditPropCommand means only slot 0 is recorded; the same pattern holds in
                ' the other single-property setters.
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "Name"
                ' The old name is taken straight from the page before the assignment, and the
                ' command receives the old and new names as its first two arguments, whereas the
                ' other setters pass the unchanged name twice.
                oldPropValues(0) = m_widget.Name
                m_widget.Name = Value
                newPropValues(0) = Value
                m_form.addEditPropCommand( _
                    oldPropValues(0), newPropValues(0), propNames, _
                    oldPropValues, newPropValues, 1)
                ' The form repaints after every recorded edit so the designer surface shows the
                ' change at once.
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Text() As System.String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As System.String)
                If (m_widget.Text.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "Text"
                ' Old and new values are read through the widget manager rather than from the
                ' page, so the command stores the string form the manager reports for "Text". The
                ' read must happen on both sides of the assignment to capture before and after.
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.Text = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        <Category("Behavior")> _
        <Description("The tool tip text that appears when the mouse hovers over the UI component")> _
        Public Shadows Property ToolTip() As System.String
            Get
                Dim curToolTip As String
                ' The tooltip is kept only as a manager property and is never read from the page;
                ' if the manager has none, curToolTip stays Nothing.
                m_widgetMgr.getDynamicPropertyValue( _
                    "ToolTip", Nothing, curToolTip)
                Return curToolTip
            End Get
            Set(ByVal Value As System.String)
                Dim curToolTip As String
                m_widgetMgr.getDynamicPropertyValue( _
                    "ToolTip", Nothing, curToolTip)
                ' StrComp treats Nothing as an empty string, so setting "" on a page with no
                ' tooltip counts as unchanged and records nothing.
                If (StrComp(curToolTip, Value) = 0) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "ToolTip"
                oldPropValues(0) = curToolTip
                ' The value lives in the manager, so it is written there directly, and the new
                ' value is recorded exactly as given instead of being read back.
                m_widgetMgr.setDynamicPropertyValue( _
                    "ToolTip", Nothing, Value)
                newPropValues(0) = Value
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        '
        ' note: the tab page's image index is CRITICAL, and it must conform to
        ' both the tab order, and the ORDER of stored images in the image list
        ' specified by the parent tab control
        '
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ImageIndex() As Integer
            Get
                Return (m_widget.ImageIndex)
            End Get
            Set(ByVal Value As Integer)
                ' The manager reports the index as text, for example "2" for the third image or
                ' "-1" for none, and that text is what the command records.
                If (m_widget.ImageIndex.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "ImageIndex"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.ImageIndex = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        '
        ' canonical properties
        ' note that each WidgetMgr is free to override as needed to
        '   (a) specify a custom value for Browsable
        '   (b) specify a custom value for Description
        '   (c) specify a custom value for Category
        '
        <Browsable(False)> _
        Public Shadows Property AccessibleDescription() As System.String
            Get
                ' Properties marked Browsable(False) are hidden from the grid and forward straight
                ' to the page with no change check and no edit command, so setting them records
                ' nothing in the edit history.
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As System.String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property AccessibleName() As System.String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As System.String)
                m_widget.AccessibleName = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property AccessibleRole() As System.String
            Get
                ' CStr on the enum gives its underlying number as text, and the setter turns such
                ' text back with CInt, so a non-numeric string raises an exception there.
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As System.String)
                m_widget.AccessibleRole = CInt(Value)
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property AllowDrop() As System.Boolean
            Get
                Return (m_widget.AllowDrop)
            End Get
            Set(ByVal Value As System.Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Return (m_widget.Anchor)
            End Get
            Set(ByVal Value As System.Windows.Forms.AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property AutoScroll() As System.Boolean
            Get
                Return (m_widget.AutoScroll)
            End Get
            Set(ByVal Value As System.Boolean)
                ' The manager reports "AutoScroll" through PD_WinTypeMgr.getBoolName unless the
                ' base manager answers the name first.
                If (m_widget.AutoScroll.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "AutoScroll"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.AutoScroll = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property AutoScrollMargin() As System.Drawing.Size
            Get
                Return (m_widget.AutoScrollMargin)
            End Get
            Set(ByVal Value As System.Drawing.Size)
                m_widget.AutoScrollMargin = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property AutoScrollMinSize() As System.Drawing.Size
            Get
                Return (m_widget.AutoScrollMinSize)
            End Get
            Set(ByVal Value As System.Drawing.Size)
                m_widget.AutoScrollMinSize = Value
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property BackColor() As System.Drawing.Color
            Get
                Return (m_widget.BackColor)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Color.Equals also compares how a colour was created. A named colour and the same
                ' ARGB value built from numbers therefore count as a change and are recorded.
                If (m_widget.BackColor.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "BackColor"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.BackColor = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property BackgroundImage() As System.Drawing.Image
            Get
                Return (m_widget.BackgroundImage)
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Images have no value equality, so only the very same Image object counts as
                ' unchanged; an identical picture loaded again is recorded as a change.
                If (m_widget.BackgroundImage Is Value = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "BackgroundImage"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.BackgroundImage = Value
                ' The new value is recorded as the form's image-depository handle, not as image
                ' data. A negative handle means the image is not stored yet, so it is added and
                ' the handle returned by that call is used.
                Dim prevHandle As Integer = m_form.getImageHandleFromImageDepository( _
                    Value)
                If (prevHandle < 0) Then
                    prevHandle = m_form.addImageToImageDepository( _
                        Value)
                End If
                newPropValues(0) = CStr(PD_WinTypeMgr.strToInt(CStr(prevHandle)))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
            Get
                Return (m_widget.BorderStyle)
            End Get
            Set(ByVal Value As System.Windows.Forms.BorderStyle)
                ' The command stores the border-style name the manager reports, the same form that
                ' setControl and saveControlUI compare against DEF_BORDER_STYLE.
                If (m_widget.BorderStyle.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "BorderStyle"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.BorderStyle = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property CausesValidation() As System.Boolean
            Get
                Return (m_widget.CausesValidation)
            End Get
            Set(ByVal Value As System.Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return (m_widget.ContextMenu)
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return (m_widget.Cursor)
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                If (m_widget.Cursor.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.Cursor = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return (m_widget.DataBindings)
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return (m_widget.Dock)
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                ' Docking moves and resizes the page, so PosX, PosY, SizeX and SizeY are captured
                ' along with Dock before and after the change, and all five go into one command.
                ' Undoing a dock to Fill then restores the earlier position and size together.
                If (m_widget.Dock.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                ' Bounds of 5 give six slots, 0 to 5. Only the first five are filled, and the
                ' count of 5 keeps the spare slot out of the command.
                Dim propNames(5) As String
                Dim oldPropValues(5) As String
                Dim newPropValues(5) As String
                propNames(0) = "Dock"
                propNames(1) = "PosX"
                propNames(2) = "PosY"
                propNames(3) = "SizeX"
                propNames(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(1), Nothing, oldPropValues(1))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(2), Nothing, oldPropValues(2))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(3), Nothing, oldPropValues(3))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(4), Nothing, oldPropValues(4))
                m_widget.Dock = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(1), Nothing, newPropValues(1))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(2), Nothing, newPropValues(2))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(3), Nothing, newPropValues(3))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(4), Nothing, newPropValues(4))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 5)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property DockPadding() As System.Windows.Forms.ScrollableControl.DockPaddingEdges
            Get
                Return (m_widget.DockPadding)
            End Get
            Set(ByVal Value As System.Windows.Forms.ScrollableControl.DockPaddingEdges)
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Enabled() As System.Boolean
            Get
                ' The designed state is read through PD_WidgetMgr.isEnabledControl and set through
                ' setEnabledControlStr rather than the page's own Enabled. setControl and
                ' saveControlUI force the live control's Enabled to True, so the page's own flag
                ' is not what this property reports.
                Return (PD_WidgetMgr.isEnabledControl(m_widget))
            End Get
            Set(ByVal Value As System.Boolean)
                If (PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "Enabled"
                ' The state is recorded as the literal strings "TRUE" and "FALSE". It is read
                ' again after the set so the command reflects what the helper actually stored.
                If (PD_WidgetMgr.isEnabledControl(m_widget) = True) Then
                    oldPropValues(0) = "TRUE"
                Else
                    oldPropValues(0) = "FALSE"
                End If
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                If (PD_WidgetMgr.isEnabledControl(m_widget) = True) Then
                    newPropValues(0) = "TRUE"
                Else
                    newPropValues(0) = "FALSE"
                End If
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Font() As System.Drawing.Font
            Get
                Return (m_widget.Font)
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Font.Equals compares the font's description rather than identity, so a new Font
                ' object with the same family, size and style is treated as unchanged.
                If (m_widget.Font.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "Font"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.Font = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ForeColor() As System.Drawing.Color
            Get
                Return (m_widget.ForeColor)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If (m_widget.ForeColor.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.ForeColor = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return (m_widget.ImeMode)
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Location() As System.Drawing.Point
            Get
                Return (m_widget.Location)
            End Get
            Set(ByVal Value As System.Drawing.Point)
                ' The position is recorded as the two manager properties PosX and PosY in a single
                ' command with a count of 2, so one undo restores both coordinates.
                If (m_widget.Location.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(2) As String
                Dim oldPropValues(2) As String
                Dim newPropValues(1) As String
                propNames(0) = "PosX"
                propNames(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(1), Nothing, oldPropValues(1))
                m_widget.Location = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(1), Nothing, newPropValues(1))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 2)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return (m_widget.RightToLeft)
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Size() As System.Drawing.Size
            Get
                Return (m_widget.Size)
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' The size likewise maps onto SizeX and SizeY, read through the manager before and
                ' after the resize and recorded together.
                If (m_widget.Size.Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(2) As String
                Dim oldPropValues(2) As String
                Dim newPropValues(1) As String
                propNames(0) = "SizeX"
                propNames(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(1), Nothing, oldPropValues(1))
                m_widget.Size = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(1), Nothing, newPropValues(1))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 2)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property TabIndex() As Integer
            Get
                Return (m_widget.TabIndex)
            End Get
            Set(ByVal Value As Integer)
                ' Only this page's own index is assigned and recorded; sibling pages keep their
                ' values.
                If (m_widget.TabIndex.Equals(Value) = True) Then

                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, oldPropValues(0))
                m_widget.TabIndex = Value
                m_widgetMgr.getDynamicPropertyValue( _
                    propNames(0), Nothing, newPropValues(0))
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property TabStop() As System.Boolean
            Get
                Return (m_widget.TabStop)
            End Get
            Set(ByVal Value As System.Boolean)
                m_widget.TabStop = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property Tag() As Object
            Get
                Return (m_widget.Tag)
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property ToolTipText() As System.String
            Get
                ' The page's own ToolTipText is hidden and passed straight through; the tooltip
                ' the grid edits is the separate ToolTip property, which lives in the manager.
                Return (m_widget.ToolTipText)
            End Get
            Set(ByVal Value As System.String)
                m_widget.ToolTipText = Value
            End Set
        End Property
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Visible() As System.Boolean
            Get
                ' Like Enabled, visibility goes through the PD_WidgetMgr helpers and is recorded
                ' as "TRUE" or "FALSE". The live control's own Visible is forced True by
                ' setControl and saveControlUI.
                Return (PD_WidgetMgr.isVisibleControl(m_widget))
            End Get
            Set(ByVal Value As System.Boolean)
                If (PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) = True) Then
                    Return ' value is unchanged (don't "set"!)
                End If
                Dim propNames(1) As String
                Dim oldPropValues(1) As String
                Dim newPropValues(1) As String
                propNames(0) = "Visible"
                If (PD_WidgetMgr.isVisibleControl(m_widget) = True) Then
                    oldPropValues(0) = "TRUE"
                Else
                    oldPropValues(0) = "FALSE"
                End If
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                If (PD_WidgetMgr.isVisibleControl(m_widget) = True) Then
                    newPropValues(0) = "TRUE"
                Else
                    newPropValues(0) = "FALSE"
                End If
                m_form.addEditPropCommand( _
                    m_widget.Name, m_widget.Name, propNames, _
                    oldPropValues, newPropValues, 1)
                m_form.Refresh()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Border-style name treated as the default. A page whose border has this name keeps no
    ''' BorderStyle entry in the property list, and an absent entry is restored to it.
    ''' </summary>
    Private Const DEF_BORDER_STYLE As System.String = "None"

    ' holds current Form which PDTabPageMgr is indexing
    Private m_indexForm As Form

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The designer components are built first, then the property grid is titled for tab pages
        ' and hosted as a child control of this manager.
        m_propertyGrid.Text = "TabPage Property Page"

        Me.Controls.Add(m_propertyGrid)

        m_indexForm = Nothing
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: PD_TabPageMgr::OnClosing
    ' Inputs:
    '   -- ByVal e As CancelEventArgs - standard event arguments
    ' Abstract:
    '   cleanup on closing
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

        ' The grid's closing step runs before any close handler is invoked; the handler is
        ' optional and is skipped when unset.
        m_propertyGrid.gridClosing()

        If (IsNothing(m_ppgCloseEventHandler) = False) Then
            m_ppgCloseEventHandler.Invoke()
        End If

    End Sub

    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim value As String
        ' The base manager is asked first, and any non-Nothing answer, even an empty string, wins
        ' over the tab-page defaults below.
        value = MyBase.getDefPropValue(name)
        If (IsNothing(value) = False) Then
            Return (value)
        End If
        ' These defaults match what setControl and saveControlUI treat as absent: "FALSE" for
        ' AutoScroll, DEF_BORDER_STYLE for BorderStyle and "-1" (no image) for ImageIndex. Any
        ' other unknown name yields an empty string.
        If (StrComp(name, "AutoScroll") = 0) Then
            Return ("FALSE")
        ElseIf (StrComp(name, "BorderStyle") = 0) Then
            Return (DEF_BORDER_STYLE)
        ElseIf (StrComp(name, "ImageIndex") = 0) Then
            Return "-1"
        End If
        Return ("")
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: PD_TabPageMgr::setControl
    ' Inputs:
    '   -- ByVal ctrl As Control - control to associate
    '   -- ByVal assignToUI as bool - if true, assigns to UI as well
    ' Abstract:
    '   relies on default implementation
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)

        ' A null control skips the check and goes on to the base. Otherwise the runtime type name
        ' must be exactly "TabPage", so any subclass, including PD_PropEditWrapper, is rejected
        ' with a message and nothing is bound.
        If (IsNothing(ctrl) = False) Then
            If (StrComp(ctrl.GetType().Name.ToString(), "TabPage") <> 0) Then
                MessageBox.Show("Internal Error: Control not a TabPage", "Internal Error")
                Return
            End If
        End If

        ' default behavior for most controls
        MyBase.setControl(ctrl, assignToUI)

        ' for display, use a dummy TabPage wrapper object
        ' so as to make its anchor and similar properties non-editable
        Dim tabPageControl As TabPage = CType(ctrl, TabPage)
        ' CType of Nothing gives Nothing, so a null control gets no wrapper. Otherwise the grid
        ' receives the form, the real page, a fresh wrapper around it and this manager as the
        ' wrapper's widget manager.
        If (IsNothing(tabPageControl) = False) Then
            m_propertyGrid.setWidget(m_form, tabPageControl, New PD_TabPageMgr.PD_PropEditWrapper(m_form, Me, tabPageControl), Me)
        End If

        '
        ' extract parameters from control and send them to our
        ' custom property grid so they are displayed assignToUI
        '
        If (IsNothing(tabPageControl) = True) Then
            ' With no control bound, all three tab-page entries are dropped from the property
            ' list.
            Me.removeProperty("AutoScroll")
            Me.removeProperty("BorderStyle")
            Me.removeProperty("ImageIndex")
        Else
            ' Only non-default values are kept, so AutoScroll False, a border named
            ' DEF_BORDER_STYLE and a negative ImageIndex are removed. For example, a page with
            ' ImageIndex 2 and no border stores just ImageIndex "2".
            If (tabPageControl.AutoScroll = False) Then
                Me.removeProperty("AutoScroll")
            Else
                Me.setProperty("AutoScroll", PD_WinTypeMgr.getBoolName(tabPageControl.AutoScroll))
            End If
            If (StrComp(PD_WinTypeMgr.getBorderStyleName(tabPageControl.BorderStyle), DEF_BORDER_STYLE) = 0) Then
                Me.removeProperty("BorderStyle")
            Else
                Me.setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(tabPageControl.BorderStyle))
            End If
            If (tabPageControl.ImageIndex < 0) Then
                Me.removeProperty("ImageIndex")
            Else
                Me.setProperty("ImageIndex", CStr(tabPageControl.ImageIndex))
            End If
        End If

        ' Callers that only want the property list synced stop here, before the live control is
        ' touched.
        If (assignToUI = False) Then
            Return
        End If

        '
        ' if control was previously hidden and disabled, make it active
        ' in the UI and obscure any previously active control
        '
        If (IsNothing(m_control) = False) Then
            ' The live control is forced enabled and visible on the designer surface, whatever its
            ' designed Enabled and Visible values are.
            m_control.Enabled = True
            m_control.Visible = True
        End If

        '
        ' redraw so any grid and idle control made visible
        '
        Refresh()

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: PD_TabPageMgr::assignPropertiesToControl
    ' Inputs:
    ' Abstract:
    '   assign properties which the PdWinTypeMgr recognizes into
    '   the internal control, and then call the next widgetMgr in
    '   the class heirarchy.  This allows separate widgetMgr's to
    '   make changes which "stick" (since any changes which are overwritten
    '   will be overwritten with the previous widgetMgr's values)
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overrides Sub assignPropertiesToControl()
        Dim curIndex, intValue As Integer

        ' The base manager assigns its properties first, and this class then applies its three
        ' tab-page properties on top.
        MyBase.assignPropertiesToControl()

        Dim assignedControl As TabPage
        ' CType throws InvalidCastException if m_control holds something other than a TabPage, and
        ' yields Nothing when it is unset, which ends the call.
        assignedControl = CType(m_control, TabPage)
        If (IsNothing(assignedControl) = True) Then
            Return
        End If

        ' design
        curIndex = Me.findPropertyIndex("AutoScroll")
        ' Each property is written whether or not it is in the list. An absent entry resets the
        ' page to its default, so a value removed from the list does not linger on the control.
        If (curIndex >= 0) Then
            assignedControl.AutoScroll = PD_WinTypeMgr.getBoolFromName(m_propList(curIndex).value)
        Else
            assignedControl.AutoScroll = False
        End If
        curIndex = Me.findPropertyIndex("BorderStyle")
        If (curIndex >= 0) Then
            assignedControl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(curIndex).value)
        Else
            assignedControl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If
        curIndex = Me.findPropertyIndex("ImageIndex")
        If (curIndex >= 0) Then
            intValue = PD_WinTypeMgr.strToInt(m_propList(curIndex).value)
            ' Any negative stored index is clamped, so "-5" becomes -1, meaning no image.
            If (intValue < 0) Then
                intValue = -1
            End If
            assignedControl.ImageIndex = intValue
        Else
            assignedControl.ImageIndex = -1
        End If
        ' Repaint so a new border or image shows at once.
        assignedControl.Refresh()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: PD_TabPageMgr::saveControlUI
    ' Inputs:
    ' Abstract:
    '   savesControl's UI values into PD_WinTypeMgr
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overrides Function saveControlUI() As Boolean

        ' Base saving runs first, and a failure there is passed straight back without touching
        ' this class's entries.
        If (MyBase.saveControlUI() = False) Then
            Return (False)
        End If
        If (IsNothing(m_control) = True) Then
            Return (False)
        End If

        Dim tabPageControl As TabPage = CType(m_control, TabPage)
        '
        ' design: set AutoScroll as a property only if not false (only need to store
        ' true values -- false is the default)
        '
        If (tabPageControl.AutoScroll = False) Then
            Me.removeProperty("AutoScroll")
        Else
            Me.setProperty("AutoScroll", "TRUE")
        End If
        ' Border style and image index follow the same rule as setControl: the default name and
        ' negative indexes are dropped, and anything else is stored as text.
        If (StrComp(PD_WinTypeMgr.getBorderStyleName(tabPageControl.BorderStyle), DEF_BORDER_STYLE) = 0) Then
            Me.removeProperty("BorderStyle")
        Else
            Me.setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(tabPageControl.BorderStyle))
        End If
        If (tabPageControl.ImageIndex < 0) Then
            Me.removeProperty("ImageIndex")
        Else
            Me.setProperty("ImageIndex", CStr(tabPageControl.ImageIndex))
        End If

        '
        ' if control was previously hidden and disabled, make it active
        ' in the UI and obscure any previously active control
        '
        If (IsNothing(m_control) = False) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' True means both the base manager and this class stored their values.
        Return (True)

    End Function


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: PD_TabPageMgr::getDynamicPropertyValue
    ' Inputs:
    '   -- ByVal name As String - name of the property
    '   -- ByVal args As String - string containing list of args
    '                              (set NULL to retrieve scalar value)
    '   -- ByRef value As String - value of property
    ' Abstract:
    '   -- returns the value of a property
    ' Returns:
    '   TRUE for success
    '   FALSE for failure
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overrides Function getDynamicPropertyValue( _
        ByVal name As String, ByVal args As String, ByRef value As String) _
        As Boolean

        ' The base manager answers the names it knows; only names it declines fall through to the
        ' three tab-page properties.
        If (MyBase.getDynamicPropertyValue(name, args, value)) Then
            Return (True)
        End If

        Dim pdProp As TabPage
        pdProp = CType(m_control, TabPage)
        ' Without a bound TabPage nothing can be read, and value is not reset on this path.
        If (IsNothing(pdProp) = True) Then
            Return (False)
        End If

        If (StrComp(name, "AutoScroll") = 0) Then
            value = PD_WinTypeMgr.getBoolName(pdProp.AutoScroll)
            Return (True)
        ElseIf (StrComp(name, "BorderStyle") = 0) Then
            value = PD_WinTypeMgr.getBorderStyleName(pdProp.BorderStyle)
            Return (True)
        ElseIf (StrComp(name, "ImageIndex") = 0) Then
            ' A page showing the third image reports "2", and one with no image reports "-1".
            value = CStr(pdProp.ImageIndex)
            Return (True)
        End If

        ' Unknown names clear value to an empty string and report failure, so a caller reading old
        ' and new values gets "" rather than stale text.
        value = ""
        Return (False)
    End Function


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: PD_TabPageMgr::setDynamicPropertyValue
    ' Inputs:
    '   -- ByVal name As String - name of the property
    '   -- ByVal args As String - string containing list of args
    '                              (set NULL to retrieve scalar value)
    '   -- ByVal value As String - value, assigned to control
    ' Abstract:
    '   -- sets the value of a property
    ' Returns:
    '   TRUE for success
    '   FALSE for failure
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Overrides Function setDynamicPropertyValue( _
        ByVal name As String, ByVal args As String, ByVal value As String) _
        As Boolean

        ' As with reading, the base manager handles the names it knows first, and only the rest
        ' reach the tab-page cases below.
        If (MyBase.setDynamicPropertyValue(name, args, value)) Then
            Return (True)
        End If

        Dim intValue As Integer
        Dim pdProp As TabPage
        pdProp = CType(m_control, TabPage)
        ' Without a bound TabPage there is nothing to assign, so the call reports failure.
        If (IsNothing(pdProp) = True) Then
            Return (False)
        End If

        ' Any exception from conversion or assignment is caught and the call returns False, the
        ' same result as for a name not handled here.
        Try
            If (StrComp(name, "AutoScroll") = 0) Then
                pdProp.AutoScroll = PD_WinTypeMgr.getBoolFromName(value)
                Return (True)
            ElseIf (StrComp(name, "BorderStyle") = 0) Then
                pdProp.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                Return (True)
            ElseIf (StrComp(name, "ImageIndex") = 0) Then
                intValue = PD_WinTypeMgr.strToInt(value)
                ' Negative input is clamped, so "-3" sets -1, meaning no image.
                If (intValue < 0) Then
                    intValue = -1
                End If
                pdProp.ImageIndex = intValue
                Return (True)
            End If
        Catch ex As Exception

        End Try
        Return (False)
    End Function

End Class
