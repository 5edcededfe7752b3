' Acts as the property page for a Windows Forms Splitter in the form editor: it connects one live
' splitter, a property grid and a nested wrapper that the grid edits in place of the splitter.
' Each visible wrapper setter follows the same steps: it reads the old text value through the
' manager's getDynamicPropertyValue, changes the real splitter, reads the new value back, records
' one edit command on the form and refreshes it. The manager keeps only BorderStyle, MinExtra and
' MinSize values that differ from their defaults in its property list, and
' assignPropertiesToControl reads them back. Dynamic property reads and writes go to the base
' class first, and only names it does not handle reach the splitter-specific branches.
Imports pdnet

Imports System.Reflection
Imports System.Reflection.MethodInfo
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Adds Splitter-specific defaults, stored properties and dynamic property names on top of the
''' generic widget manager.
''' </summary>
Public Class PD_SplitterMgr
    Inherits PD_WidgetMgr

    ' Some maintence info:
    '   ImeMode, CausesValidation should be hidden because they have no value
    '       since we can't edit them in the form editor.


    ' -----------------------------------------
    '   Private data
    ' -----------------------------------------

    ' Default #define'd values --
    Private Const DEF_BORDER_STYLE = "None"
    ''' <summary>
    ''' Returned by defCursorName as the splitter's default cursor name.
    ''' </summary>
    Private Const DEF_CURSOR = "VSplit"
    ''' <summary>
    ''' Returned by defDockStyleName as the splitter's default dock style name.
    ''' </summary>
    Private Const DEF_DOCK_STYLE = "Left"
    ''' <summary>
    ''' Compared with the live value in setControl and saveControlUI, so a MinExtra of exactly 25 is
    ''' never stored, and getDefPropValue reports it as the text "25".
    ''' </summary>
    Private Const DEF_MIN_EXTRA = 25
    ''' <summary>
    ''' Works the same way as DEF_MIN_EXTRA, but for MinSize.
    ''' </summary>
    Private Const DEF_MIN_SIZE = 25

    ' Include a sub-class to trick the grid into thinking we have one set of properties when
    ' in reality we have another
    Private Class PD_PropEditWrapper
        Inherits System.Windows.Forms.Splitter

        ' -----------------------------------------
        '   Data
        ' -----------------------------------------
        Private m_widget As System.Windows.Forms.Splitter = Nothing
        ''' <summary>
        ''' Receives the edit commands that the setters record, and is refreshed after each change.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        ''' <summary>
        ''' Called back for old and new text values; through this manager's override it reads the
        ''' splitter held in m_control, so that splitter must be the same one as m_widget.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        ''' <summary>
        ''' All three arguments must be non-null; otherwise the fields stay Nothing, and every
        ''' accessor below dereferences m_widget.
        ''' </summary>
        Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As System.Windows.Forms.Splitter)

            If (IsNothing(form)) Then Exit Sub
            If (IsNothing(widgetMgr)) Then Exit Sub
            If (IsNothing(widget)) Then Exit Sub
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget

        End Sub

        ' -----------------------------------------
        '   Control Properties
        ' -----------------------------------------
        <Browsable(False)> Overloads Public Property AccessibleDescription() As String
            Get
                ' Properties marked Browsable(False) are hidden from the grid and pass straight
                ' through to the splitter, with no edit command recorded.
                AccessibleDescription = m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property


        <Browsable(False)> Public Overloads Property AccessibleName() As String
            Get
                AccessibleName = m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <Browsable(False)> Public Overloads Property AccessibleRole() As String
            Get
                ' Exposed as a String: the getter turns the enum into its integer and then into
                ' text, and the setter parses the text with CInt, which raises
                ' InvalidCastException for non-numeric input.
                AccessibleRole = CInt(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CInt(Value)
            End Set
        End Property

        <Browsable(False)> Overloads Public Property AllowDrop() As Boolean
            Get
                AllowDrop = m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <Browsable(False)> Overloads Public Property Anchor() As AnchorStyles
            Get
                Anchor = m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property


        ''' <summary>
        ''' Browsable grid properties like this one record an edit command whenever their value
        ''' really changes.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property BackColor() As Color
            Get
                BackColor = m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                ' Setting the color the splitter already has does nothing, so no empty edit
                ' command is recorded.
                If (Not m_widget.BackColor.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    ' The single-entry arrays are indexed from 0, and the count passed to
                    ' addEditPropCommand (1 here) tells how many entries are used.
                    propName(0) = "BackColor"
                    ' The old value must be captured before the splitter changes, because it is
                    ' read from the live control and not from a cache.
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.BackColor = Value

                    ' The new value is read back through the same conversion, so the old and new
                    ' text are in the same format.
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    ' The first two arguments are the control's name before and after the edit;
                    ' they are the same here because only the Name setter renames.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property


        <AlwaysVisible(), Browsable(True)> Overloads Public Property BackgroundImage() As System.Drawing.Image
            Get
                BackgroundImage = m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Uses reference comparison, so an equal but distinct Image object still counts as
                ' a change and is recorded.
                If (Not m_widget.BackgroundImage Is Value) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    Dim oldHandle As Integer

                    propName(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.BackgroundImage = Value

                    ' convert the value to a handle in the image depository (we add it if it doesn't exist)
                    oldHandle = m_form.getImageHandleFromImageDepository(Value)
                    ' A negative handle means the image is not yet in the form's depository, so it
                    ' is added there and the returned handle is used.
                    If (oldHandle < 0) Then oldHandle = m_form.addImageToImageDepository(Value)
                    ' The new value is stored as the handle's text, for example handle 3 becomes
                    ' "3", rather than being read back via getDynamicPropertyValue.
                    newPropValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(oldHandle)))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Overloads Public Property BorderStyle() As BorderStyle
            Get
                BorderStyle = m_widget.BorderStyle
            End Get
            Set(ByVal Value As BorderStyle)
                ' Changing the border style here reaches saveControlUI later, which stores it by
                ' name unless it equals "None".
                If Not (m_widget.BorderStyle.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "BorderStyle"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.BorderStyle = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property


        <Browsable(False)> Overloads Public Property CausesValidation() As Boolean
            Get
                CausesValidation = m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property


        <Browsable(False)> Overloads Public Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                ContextMenu = m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Overloads Public Property Cursor() As Cursor
            Get
                Cursor = m_widget.Cursor
            End Get
            Set(ByVal Value As Cursor)
                ' Compares the Cursor objects, so picking the cursor already in use records
                ' nothing.
                If Not (m_widget.Cursor.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.Cursor = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property


        <Browsable(False)> Overloads Public Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                ' Hidden from the grid; only the getter forwards to the splitter.
                DataBindings = m_widget.DataBindings

            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)

            End Set
        End Property

        ''' <summary>
        ''' Docking can move and resize the splitter, so one edit command records position and size
        ''' along with Dock.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property Dock() As DockStyle
            Get
                Dock = m_widget.Dock
            End Get
            Set(ByVal Value As DockStyle)
                If Not (m_widget.Dock.Equals(Value)) Then
                    ' Five names are filled (indexes 0 to 4), which matches the count 5 passed to
                    ' addEditPropCommand.
                    Dim propName(5) As String
                    Dim oldPropValue(5) As String
                    Dim newPropValue(5) As String

                    ' when the user sets Dock, we have to read the control's X, Y, and Size propertyValues
                    ' directly so we can also add to cmd
                    propName(0) = "Dock"
                    propName(1) = "PosX"
                    propName(2) = "PosY"
                    propName(3) = "SizeX"
                    propName(4) = "SizeY"
                    ' All five old values are read before Dock changes; for example, going from
                    ' None to Left can move the splitter to the parent's left edge and stretch its
                    ' height, and undo needs the earlier PosX, PosY, SizeX and SizeY.
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldPropValue(1))
                    m_widgetMgr.getDynamicPropertyValue(propName(2), Nothing, oldPropValue(2))
                    m_widgetMgr.getDynamicPropertyValue(propName(3), Nothing, oldPropValue(3))
                    m_widgetMgr.getDynamicPropertyValue(propName(4), Nothing, oldPropValue(4))

                    m_widget.Dock = Value

                    ' All five are read again after the layout has applied the new dock style.
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newPropValue(1))
                    m_widgetMgr.getDynamicPropertyValue(propName(2), Nothing, newPropValue(2))
                    m_widgetMgr.getDynamicPropertyValue(propName(3), Nothing, newPropValue(3))
                    m_widgetMgr.getDynamicPropertyValue(propName(4), Nothing, newPropValue(4))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property


        ''' <summary>
        ''' The live control is forced to Enabled = True while it is edited (see setControl and
        ''' saveControlUI), so the designed value is read and written through PD_WidgetMgr helpers
        ''' instead of the control's own property.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property Enabled() As Boolean
            Get
                Enabled = PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not (PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "Enabled"

                    ' When setting, we need to convert the boolean from/to its String equivalent
                    If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
                        oldPropValue(0) = "TRUE"
                    Else
                        oldPropValue(0) = "FALSE"
                    End If

                    ' The new value goes through setEnabledControlStr, and is then read back so
                    ' the command shows what was actually stored.
                    PD_WidgetMgr.setEnabledControlStr(m_widget, Value)

                    If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
                        newPropValue(0) = "TRUE"
                    Else
                        newPropValue(0) = "FALSE"
                    End If

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <AlwaysVisible(), Browsable(True)> Overloads Public Property Font() As System.Drawing.Font
            Get
                Font = m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Compares with Font.Equals, so a distinct Font object with the same face, size
                ' and style is not recorded as a change.
                If Not (m_widget.Font.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.Font = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Overloads Public Property ForeColor() As Color
            Get
                ForeColor = m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                If (Not m_widget.ForeColor.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.ForeColor = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> Overloads Public Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                ImeMode = m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property


        ''' <summary>
        ''' Location is stored as the two dynamic properties PosX and PosY, so one move records two
        ''' entries (count 2).
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property Location() As System.Drawing.Point
            Get
                Location = m_widget.Location
            End Get
            Set(ByVal Value As System.Drawing.Point)
                If Not (m_widget.Location.Equals(Value)) Then
                    Dim propName(2) As String
                    Dim oldPropValue(2) As String
                    Dim newPropValue(1) As String

                    propName(0) = "PosX"
                    propName(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldPropValue(1))

                    m_widget.Location = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newPropValue(1))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Not an Overloads member: MinExtra is specific to Splitter and is also one of the three
        ''' values this manager keeps in its property list.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Public Property MinExtra() As Integer
            Get
                MinExtra = m_widget.MinExtra
            End Get
            Set(ByVal Value As Integer)
                If Not (m_widget.MinExtra.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "MinExtra"
                    ' Goes through this manager's getDynamicPropertyValue, which gives the base
                    ' class first chance and otherwise returns the integer as text, for example
                    ' "25".
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.MinExtra = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handled the same way as MinExtra: a value of 25 is later dropped from the property list
        ''' as the default.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Public Property MinSize() As Integer
            Get
                MinSize = m_widget.MinSize
            End Get
            Set(ByVal Value As Integer)
                If Not (m_widget.MinSize.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "MinSize"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.MinSize = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Renames are checked before anything changes; a duplicate or otherwise invalid name
        ''' leaves the splitter untouched, and the grid shows the getter's unchanged value.
        ''' </summary>
        <AlwaysVisible(), Browsable(True), Category("Design"), Description("The unique name of the UI component")> _
        Overloads Public Property Name() As String
            Get
                Name = m_widget.Name

            End Get
            Set(ByVal Value As String)
                If Not (m_widget.Name.Equals(Value)) Then
                    ' See if this name is acceptable
                    If Not (PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True)) Then
                        ' No: it's a duplicate or otherwise invalid
                        Exit Property
                    End If

                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "Name"

                    ' The old name is taken directly from the control rather than through
                    ' getDynamicPropertyValue.
                    oldPropValue(0) = m_widget.Name
                    m_widget.Name = Value
                    newPropValue(0) = Value

                    ' Unlike the other setters, the old and new names go in the first two
                    ' arguments, so the command carries the control's identity both before and
                    ' after the rename.
                    m_form.addEditPropCommand(oldPropValue(0), newPropValue(0), propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> Overloads Public Property RightToLeft() As RightToLeft
            Get
                RightToLeft = m_widget.RightToLeft
            End Get
            Set(ByVal Value As RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property


        ''' <summary>
        ''' Size maps to the two dynamic properties SizeX and SizeY, recorded together in one
        ''' command (count 2).
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property Size() As Size
            Get
                Size = m_widget.Size
            End Get
            Set(ByVal Value As Size)
                If Not (m_widget.Size.Equals(Value)) Then
                    Dim propName(2) As String
                    Dim oldPropValue(2) As String
                    Dim newPropValue(1) As String

                    propName(0) = "SizeX"
                    propName(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldPropValue(1))

                    m_widget.Size = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newPropValue(1))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Recorded like the other single properties; the new value is read back after the
        ''' assignment.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property TabIndex() As Integer
            Get
                TabIndex = m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If Not (m_widget.TabIndex.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.TabIndex = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> Overloads Public Property TabStop() As Boolean
            Get
                TabStop = m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <Browsable(False)> Overloads Public Property Tag() As Object
            Get
                Tag = m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Overloads Public Property Text() As String
            Get
                Text = m_widget.Text
            End Get
            Set(ByVal Value As String)
                ' Text is compared with String.Equals, so a change in letter case counts as a
                ' change.
                If Not (m_widget.Text.Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldPropValue(0))

                    m_widget.Text = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newPropValue(0))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' ToolTip is not a Splitter property; it lives only as a dynamic property on the widget
        ''' manager, so the getter fetches it on each read.
        ''' </summary>
        <AlwaysVisible(), Browsable(True), Category("Behavior"), Description("The tool tip text that appears when the mouse hovers over the UI component")> _
        Overloads Public Property ToolTip() As String
            Get
                Dim tipText As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tipText)
                ToolTip = tipText

            End Get
            Set(ByVal Value As String)
                Dim oldVal As String

                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldVal)
                ' VB's <> on strings treats Nothing and "" as equal, so clearing a tooltip that
                ' was never set records nothing.
                If (oldVal <> Value) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "ToolTip"

                    oldPropValue(0) = oldVal

                    ' Written through the manager rather than the control, and the requested value
                    ' itself is recorded as the new value.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    newPropValue(0) = Value

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same design-time rule as Enabled: the live control is kept visible, so the
        ''' stored state is handled through PD_WidgetMgr helpers.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Overloads Public Property Visible() As Boolean
            Get
                Visible = PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not (PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value)) Then
                    Dim propName(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String

                    propName(0) = "Visible"

                    ' When setting, we need to convert the boolean from/to its String equivalent
                    If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
                        oldPropValue(0) = "TRUE"
                    Else
                        oldPropValue(0) = "FALSE"
                    End If

                    ' After the change, the state is read back with isVisibleControl so the
                    ' recorded "TRUE" or "FALSE" matches what was stored.
                    PD_WidgetMgr.setVisibleControlStr(m_widget, Value)

                    If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
                        newPropValue(0) = "TRUE"
                    Else
                        newPropValue(0) = "FALSE"
                    End If

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

    End Class

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_propertyGrid.Text = "Splitter Property Page"
        ' The grid has to be added to this page's Controls collection to be shown.
        Me.Controls.Add(m_propertyGrid)

    End Sub

    ' --------------------------------------------------
    '   Property Grid Event Handlers
    ' --------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The grid is notified before any close handler runs, and the handler is called only if
        ' one is set.
        m_propertyGrid.gridClosing()
        If Not IsNothing(m_ppgCloseEventHandler) Then m_ppgCloseEventHandler()

    End Sub

    ' --------------------------------------------------
    '   Default value functions
    ' --------------------------------------------------
    Protected Overrides Function defCursorName() As String
        ' Overrides the base default so the splitter's default cursor name is used.
        Return DEF_CURSOR
    End Function

    Protected Overrides Function defDockStyleName() As String
        ' Overrides the base default so a splitter docks Left by default.
        Return DEF_DOCK_STYLE
    End Function

    Public Overrides Function getDefPropValue(ByVal name As String) As String
        ' gets a string symbol representation of a widget type's default values

        Dim defValue As String
        ' The base class answers first; any non-Nothing result wins, including "", because
        ' IsNothing("") is False.
        defValue = MyBase.getDefPropValue(name)

        If (Not IsNothing(defValue)) Then
            getDefPropValue = defValue

        ElseIf (name = "BorderStyle") Then
            getDefPropValue = DEF_BORDER_STYLE

        ElseIf (name = "MinExtra") Then
            ' The Integer constant is converted to text, so "MinExtra" yields "25"; names that
            ' neither the base nor this class knows yield "".
            getDefPropValue = DEF_MIN_EXTRA

        ElseIf (name = "MinSize") Then
            getDefPropValue = DEF_MIN_SIZE

        Else
            getDefPropValue = ""
        End If

    End Function

    ' --------------------------------------------------
    '   Property processing
    ' --------------------------------------------------
    Overloads Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)

        Dim splitter As System.Windows.Forms.Splitter

        ' Check our inheritance
        If Not (IsNothing(ctrl)) Then
            ' Matches the exact runtime type name, so a Nothing control passes through but a class
            ' derived from Splitter is rejected.
            If (Not ctrl.GetType().Name.ToString() = "Splitter") Then
                MessageBox.Show("Internal Error: Control not a Splitter", "Internal Error")
                Exit Sub
            End If
        End If

        ' When the page is loading, tell the base class class to do stuff.
        MyBase.setControl(ctrl, assignToUI)

        ' Ok -now cast the base control into a splitter type
        splitter = CType(ctrl, System.Windows.Forms.Splitter)

        If Not (IsNothing(splitter)) Then
            ' The grid gets both the real splitter and a wrapper bound to the same splitter, so
            ' edits made in the grid go through the wrapper's recording setters.
            m_propertyGrid.setWidget(m_form, splitter, New PD_PropEditWrapper(m_form, Me, splitter), Me)
        End If

        ' Add any UI properties that are missing from the form's hash table.  These should
        ' be any UI properties that take on default values -as explicit default values
        ' should not be saved to collections as they only waste space.
        If (IsNothing(splitter)) Then
            ' With no splitter, all three splitter-specific entries are cleared so stale values
            ' are not kept.
            removeProperty("BorderStyle")
            removeProperty("MinExtra")
            removeProperty("MinSize")

        Else
            ' Remove the UI entry from the list if this property has a default value
            If (PD_WinTypeMgr.getBorderStyleName(splitter.BorderStyle) = DEF_BORDER_STYLE) Then
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(splitter.BorderStyle))
            End If

            If (splitter.MinExtra = DEF_MIN_EXTRA) Then
                removeProperty("MinExtra")
            Else
                setProperty("MinExtra", CStr(splitter.MinExtra))
            End If

            If (splitter.MinSize = DEF_MIN_SIZE) Then
                removeProperty("MinSize")
            Else
                setProperty("MinSize", CStr(splitter.MinSize))
            End If
        End If

        ' Make sure the requested control is enabled and non-selected -if this object
        ' is used as a UI editor
        If (assignToUI) Then

            ' While edited, the live control is kept enabled and visible whatever its designed
            ' state.
            If Not (IsNothing(m_control)) Then
                m_control.Enabled = True
                m_control.Visible = True
            End If

            ' Redraw
            Refresh()
        End If

    End Sub

    Public Overrides Sub assignPropertiesToControl()
        ' The base properties are applied first, then the three splitter-specific ones.
        MyBase.assignPropertiesToControl()

        Dim ind As Integer
        Dim splitter As System.Windows.Forms.Splitter

        ' Is there currently a control managed by this ppg?
        splitter = CType(m_control, System.Windows.Forms.Splitter)
        ' Without a managed control there is nothing to assign.
        If IsNothing(splitter) Then Exit Sub

        ' Scan the list of UI properties and see if any of the interesting ones are
        ' defined by the form.  If not, assign it to the UI using its specified default
        ' value.

        ' Convert BorderStyle (by name)
        ind = findPropertyIndex("BorderStyle")
        If (ind >= 0) Then
            ' A stored entry means a non-default value; a missing one means the default, the
            ' reverse of the removal done in setControl and saveControlUI.
            splitter.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(ind).value)
        Else
            splitter.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        ' Convert MinExtra (as an integer)
        ind = findPropertyIndex("MinExtra")
        If (ind >= 0) Then
            ' Stored text is parsed with strToInt; with no entry, MinExtra gets DEF_MIN_EXTRA
            ' (25).
            splitter.MinExtra = PD_WinTypeMgr.strToInt(m_propList(ind).value)
        Else
            splitter.MinExtra = DEF_MIN_EXTRA
        End If

        ' Convert MinSize (as an integet)
        ind = findPropertyIndex("MinSize")
        If (ind >= 0) Then
            ' Treated the same way as MinExtra, falling back to DEF_MIN_SIZE.
            splitter.MinSize = PD_WinTypeMgr.strToInt(m_propList(ind).value)
        Else
            splitter.MinSize = DEF_MIN_SIZE
        End If

        ' Redraw
        splitter.Refresh()
    End Sub

    Public Overrides Function saveControlUI() As Boolean
        ' Adds modified properties to the export UI, if defined.  Returns false only
        ' if there was an error in updating the UI.
        Dim ok As Boolean
        ' Returns False if the base save fails or no control is managed; it returns True only
        ' after both parts are done.
        ok = MyBase.saveControlUI()

        If Not ok Then Return False

        ' Is there currently a control managed by this ppg?
        If IsNothing(m_control) Then Return False
        Dim splitter As System.Windows.Forms.Splitter
        splitter = CType(m_control, System.Windows.Forms.Splitter)

        ' Remove the UI entry from the list if this property has a default value
        If (PD_WinTypeMgr.getBorderStyleName(splitter.BorderStyle) = DEF_BORDER_STYLE) Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(splitter.BorderStyle))
        End If

        If (splitter.MinExtra = DEF_MIN_EXTRA) Then
            removeProperty("MinExtra")
        Else
            setProperty("MinExtra", CStr(splitter.MinExtra))
        End If

        If (splitter.MinSize = DEF_MIN_SIZE) Then
            removeProperty("MinSize")
        Else
            setProperty("MinSize", CStr(splitter.MinSize))
        End If

        ' Make sure the requested control is enabled and non-selected -if this object
        ' is used as a UI editor
        If Not IsNothing(m_control) Then
            ' Restores the editor state of the live control after saving, as setControl does.
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Return True
    End Function

    ' --------------------------------------------------
    '   dynamic property processing
    ' --------------------------------------------------
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean

        ' The base class handles shared names such as PosX, Font or ToolTip; only names it does
        ' not handle reach the splitter checks.
        If (MyBase.getDynamicPropertyValue(name, args, value)) Then Return True

        Dim splitter As System.Windows.Forms.Splitter
        splitter = CType(m_control, System.Windows.Forms.Splitter)
        If IsNothing(splitter) Then Return False

        ' Return a representation of the requested property
        If name = "BorderStyle" Then
            ' The border style is reported by name, the same form that saveControlUI stores.
            value = PD_WinTypeMgr.getBorderStyleName(splitter.BorderStyle)
            Return True

        ElseIf name = "MinExtra" Then
            ' The Integer is converted to text implicitly, for example 25 becomes "25".
            value = splitter.MinExtra
            Return True

        ElseIf name = "MinSize" Then
            value = splitter.MinSize
            Return True

        Else
            ' Unknown names clear the output value and return False.
            value = ""
            Return False
        End If

    End Function

    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        Dim splitter As System.Windows.Forms.Splitter

        ' The base class again gets the first chance; True from it ends the call.
        If (MyBase.setDynamicPropertyValue(name, args, value)) Then Return True

        ' Is there currently a control managed by this ppg?
        splitter = CType(m_control, System.Windows.Forms.Splitter)
        If IsNothing(splitter) Then Return False

        Try
            ' Set the requested property
            If (name = "BorderStyle") Then
                ' Any exception from converting the text or setting the property ends in the
                ' Catch, and the function returns False.
                splitter.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                Return True

            ElseIf (name = "MinExtra") Then
                splitter.MinExtra = PD_WinTypeMgr.strToInt(value)
                Return True

            ElseIf (name = "MinSize") Then
                splitter.MinSize = PD_WinTypeMgr.strToInt(value)
                Return True

            End If
        Catch ex As Exception

        End Try

        ' Reached for unknown names, a missing splitter, or a failed conversion or assignment.
        Return False
    End Function

End Class
