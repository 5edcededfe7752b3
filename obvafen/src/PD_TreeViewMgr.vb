Imports System.ComponentModel

''' <summary>
''' Property page for TreeView controls. Only values that differ from the defaults below are kept as
''' text properties. setControl and saveControlUI fill that list from the control, and
''' assignPropertiesToControl writes the control from the list. The dynamic property methods read or
''' set single values by name. The constants, getDefPropValue and these methods must agree on every
''' default.
''' </summary>
Public Class PD_TreeViewMgr

    ''' <summary>
    ''' Proxy TreeView handed to the property grid in place of the real control. Every property
    ''' reads and writes the real control held in m_widget. The Browsable properties also record
    ''' each change as an undo command on the form. The hidden ones pass writes straight through
    ''' with no undo entry. Of the base TreeView state, only ImageList is used.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits TreeView

        Private m_widget As TreeView = Nothing
        Private m_form As PD_WinForm = Nothing
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        ''' <summary>
        ''' All three arguments must be set. If any is Nothing the fields stay Nothing, and every
        ''' property of this wrapper then dereferences a null field.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As TreeView)

            If IsNothing(form) Then Exit Sub
            If IsNothing(widgetMgr) Then Exit Sub
            If IsNothing(widget) Then Exit Sub

            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget

            ' Sync up the ImageList and ImageListName properties so
            '  that getAllProperties will get the correct property name
            '  instead of the internal control name
            Me.ImageList = m_widget.ImageList

            ' Load the image list for the form
            '  in preparation for getting all
            '  properties
            Dim imageListNameArr() As String
            Dim imageListArr() As ImageList
            Dim imageListCnt As Integer
            ' The image list names collected here become the drop-down choices for ImageListName.
            ' PD_StringConverter.m_strItems is shared, so each wrapper built replaces that list
            ' for every grid using the converter.
            PD_WidgetMgr.getImageLists(m_form, imageListArr, imageListNameArr, _
                imageListCnt)

            ' Create a static array from the image list names
            PD_StringConverter.m_strItems = imageListNameArr

        End Sub

        ''' <summary>
        ''' Hidden from the grid. Writes go straight to the real control and record no undo entry;
        ''' the other non-Browsable properties below work the same way.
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
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                ' The role is exposed as the enum's integer in text form. CInt throws on text that
                ' is not numeric.
                m_widget.AccessibleRole = CInt(Value)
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


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                If Not m_widget.BackColor.Equals(Value) Then
                    ' Setter pattern used by the Browsable properties. Nothing happens when the
                    ' value is unchanged. Otherwise the stored text is read before the change, the
                    ' value is assigned, the text is read again, and both strings go into one undo
                    ' command. The after text is read back, not formatted from Value, so undo and
                    ' redo hold exactly what getDynamicPropertyValue reports. Dim propNames(1)
                    ' gives two slots, 0 and 1, and the count argument 1 says only slot 0 is used.
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String

                    ' Get the property value before assignment
                    propNames(0) = "BackColor"
                    ' The text form comes from the manager's getDynamicPropertyValue, which
                    ' handles the base class names before the tree names.
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.BackColor = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    ' Repaints the form being designed so the change shows at once.
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Overloads Property BorderStyle() As BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get

            Set(ByVal Value As BorderStyle)
                If Not m_widget.BorderStyle.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "BorderStyle"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.BorderStyle = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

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


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property CheckBoxes() As Boolean
            Get
                Return m_widget.CheckBoxes
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.CheckBoxes.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "CheckBoxes"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.CheckBoxes = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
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


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get

            Set(ByVal Value As System.Windows.Forms.Cursor)
                If Not m_widget.Cursor.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.Cursor = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set

        End Property

        ''' <summary>
        ''' Assignment is ignored; the getter returns the real control's bindings.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property DataBindings() As ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As ControlBindingsCollection)

            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get

            Set(ByVal Value As System.Windows.Forms.DockStyle)
                If Not m_widget.Dock.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(5), propValuesUndo(5), propValuesExec(5) As String

                    ' Docking moves and resizes the control, so position and size are captured
                    ' together with Dock. Undo then restores the earlier bounds as well. Each
                    ' array has six slots, of which five are used, as the count 5 says.
                    propNames(0) = "Dock"
                    propNames(1) = "PosX"
                    propNames(2) = "PosY"
                    propNames(3) = "SizeX"
                    propNames(4) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, _
                        propValuesUndo(1))
                    m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, _
                        propValuesUndo(2))
                    m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, _
                        propValuesUndo(3))
                    m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, _
                        propValuesUndo(4))

                    ' Assign the property value
                    m_widget.Dock = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, _
                        propValuesExec(1))
                    m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, _
                        propValuesExec(2))
                    m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, _
                        propValuesExec(3))
                    m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, _
                        propValuesExec(4))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 5)

                    m_form.Refresh()
                End If

            End Set

        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Enabled() As Boolean
            Get
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get

            Set(ByVal Value As Boolean)
                If Not PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Enabled"
                    ' Enabled and Visible go through PD_WidgetMgr helpers instead of the control's
                    ' own property. Their undo strings are built here as "TRUE" or "FALSE" rather
                    ' than read with getDynamicPropertyValue.
                    If PD_WidgetMgr.isEnabledControl(m_widget) Then
                        propValuesUndo(0) = "TRUE"
                    Else
                        propValuesUndo(0) = "FALSE"
                    End If

                    ' Assign the property value
                    PD_WidgetMgr.setEnabledControlStr(m_widget, Value)

                    ' Retrieve the property value after assignment
                    If PD_WidgetMgr.isEnabledControl(m_widget) Then
                        propValuesExec(0) = "TRUE"
                    Else
                        propValuesExec(0) = "FALSE"
                    End If

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property [Font]() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get

            Set(ByVal Value As System.Drawing.Font)
                If Not m_widget.Font.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.Font = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set

        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get

            Set(ByVal Value As Color)
                If Not m_widget.ForeColor.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.ForeColor = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set

        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property FullRowSelect() As Boolean
            Get
                Return m_widget.FullRowSelect
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.FullRowSelect.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "FullRowSelect"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.FullRowSelect = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set
        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property HideSelection() As Boolean
            Get
                Return m_widget.HideSelection
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.HideSelection.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "HideSelection"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.HideSelection = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property HotTracking() As Boolean
            Get
                Return m_widget.HotTracking
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.HotTracking.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "HotTracking"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.HotTracking = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ImageIndex() As Integer
            Get
                Return m_widget.ImageIndex
            End Get

            Set(ByVal Value As Integer)
                m_widget.ImageIndex = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ImageList() As ImageList
            ' NOTE: This property is required only to
            '  maintain the correct *base class* ImageList
            '  value in order to avoid excessive property redraws
            Get
                Return MyBase.ImageList
            End Get

            Set(ByVal Value As ImageList)
                MyBase.ImageList = Value
            End Set
        End Property

        ''' <summary>
        ''' Image lists are chosen by their name on the form. The names are fetched from
        ''' getImageLists on every get and set, so lists added or removed after the wrapper was
        ''' built are taken into account.
        ''' </summary>
        <AlwaysVisible()> _
        <Browsable(True)> _
        <TypeConverter(GetType(PD_StringConverter))> _
        <Category("Appearance")> _
        <Description("The ImageList component from which node images are taken")> _
        Public Shadows Property ImageListName() As String
            Get
                ' Get the image list array from the front parent
                Dim imageListNameArr() As String
                Dim imageListArr() As ImageList
                Dim imageListCnt As Integer
                PD_WidgetMgr.getImageLists(m_form, imageListArr, imageListNameArr, _
                    imageListCnt)

                ' Find the control in the image list array
                Dim imageListIndex As Integer = Array.IndexOf(imageListArr, m_widget.ImageList)
                ' Nothing when the control has no image list, or has one that is not among the
                ' form's lists.
                If imageListIndex < 0 Then
                    Return Nothing
                Else
                    Return imageListNameArr(imageListIndex)
                End If
            End Get

            Set(ByVal Value As String)
                ' Get the image list name of the current setting
                Dim imageListIndexOld As Integer
                Dim currImageListName As String

                ' Get the image list array from the front parent
                Dim imageListNameArr() As String
                Dim imageListArr() As ImageList
                Dim imageListCnt As Integer
                PD_WidgetMgr.getImageLists(m_form, imageListArr, imageListNameArr, _
                    imageListCnt)

                ' Find the control in the image list array
                imageListIndexOld = Array.IndexOf(imageListArr, m_widget.ImageList)
                If imageListIndexOld < 0 Then
                    currImageListName = Nothing
                Else
                    currImageListName = imageListNameArr(imageListIndexOld)
                End If

                ' See if the images are the same...
                If currImageListName <> Value Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    ' Reached only when the names differ. VB string comparison treats Nothing as
                    ' "", so choosing an empty name while no list is set adds no undo entry. The
                    ' undo strings come from the ImageList dynamic property, which holds the list
                    ' name.
                    propNames(0) = "ImageList"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the new image list value
                    m_widget.ImageList = PD_WidgetMgr.getImageListFromName(m_form, Value)
                    ' (internal image list check)
                    ImageList = m_widget.ImageList

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, _
                        propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set

        End Property

        <Browsable(False)> _
        Public Shadows Property ImeMode() As ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Indent() As Integer
            Get
                Return m_widget.Indent
            End Get

            Set(ByVal Value As Integer)
                If Not m_widget.Indent.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Indent"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.Indent = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set

        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property ItemHeight() As Integer
            Get
                Return m_widget.ItemHeight
            End Get

            Set(ByVal Value As Integer)
                If Not m_widget.ItemHeight.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "ItemHeight"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.ItemHeight = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set

        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property LabelEdit() As Boolean
            Get
                Return m_widget.LabelEdit
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.LabelEdit.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "LabelEdit"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.LabelEdit = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Location() As Point
            Get
                Return m_widget.Location
            End Get

            Set(ByVal Value As Point)
                If Not m_widget.Location.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(2), propValuesUndo(2), propValuesExec(1) As String

                    ' Location is recorded as two entries, the PosX and PosY strings, and the
                    ' count 2 covers both. propValuesExec(1) still has the two slots needed.
                    propNames(0) = "PosX"
                    propNames(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, _
                        propValuesUndo(1))

                    ' Assign the property value
                    m_widget.Location = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, _
                        propValuesExec(1))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 2)

                    m_form.Refresh()
                End If

            End Set

        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        <Category("Design")> _
        <Description("The unique name of the UI component")> _
        Public Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get

            Set(ByVal Value As String)
                If Not m_widget.Name.Equals(Value) Then


                    ' An invalid new name leaves the control unchanged and records no undo entry.
                    If Not PD_WidgetMgr.checkValidNewControlName(Value, _
                        m_widget, m_form, True) Then Exit Property

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Name"
                    ' The undo text is the name itself. Unlike the other setters, the command gets
                    ' the old name and the new name as its first two arguments, because the name
                    ' is the value being changed.
                    propValuesUndo(0) = m_widget.Name

                    ' Assign the property value
                    m_widget.Name = Value

                    ' Set the value after the assignment
                    propValuesExec(0) = Value

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(propValuesUndo(0), propValuesExec(0), _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set

        End Property


        ''' <summary>
        ''' Assignment is ignored. The grid reaches nodes through the live collection returned here,
        ''' and no undo command is added from this property.
        ''' </summary>
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Nodes() As TreeNodeCollection
            Get
                Return m_widget.Nodes
            End Get

            Set(ByVal Value As TreeNodeCollection)
            End Set

        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property PathSeparator() As String
            Get
                Return m_widget.PathSeparator
            End Get

            Set(ByVal Value As String)
                If Not m_widget.PathSeparator.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "PathSeparator"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.PathSeparator = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property RightToLeft() As RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get

            Set(ByVal Value As RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Scrollable() As Boolean
            Get
                Return m_widget.Scrollable
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.Scrollable.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Scrollable"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.Scrollable = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property SelectedImageIndex() As Integer
            Get
                Return m_widget.SelectedImageIndex
            End Get

            Set(ByVal Value As Integer)
                m_widget.SelectedImageIndex = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property ShowLines() As Boolean
            Get
                Return m_widget.ShowLines
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.ShowLines.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "ShowLines"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.ShowLines = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property ShowPlusMinus() As Boolean
            Get
                Return m_widget.ShowPlusMinus
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.ShowPlusMinus.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "ShowPlusMinus"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.ShowPlusMinus = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property ShowRootLines() As Boolean
            Get
                Return m_widget.ShowRootLines
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.ShowRootLines.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "ShowRootLines"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.ShowRootLines = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Size() As Size
            Get
                Return m_widget.Size
            End Get

            Set(ByVal Value As Size)
                If Not m_widget.Size.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(2), propValuesUndo(2), propValuesExec(1) As String

                    ' Size is recorded as two entries, SizeX and SizeY, in the same way as
                    ' Location.
                    propNames(0) = "SizeX"
                    propNames(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, _
                        propValuesUndo(1))

                    ' Assign the property value
                    m_widget.Size = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))
                    m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, _
                        propValuesExec(1))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, _
                        propValuesUndo, propValuesExec, 2)

                    m_form.Refresh()
                End If

            End Set

        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Sorted() As Boolean
            Get
                Return m_widget.Sorted
            End Get

            Set(ByVal Value As Boolean)
                If Not m_widget.Sorted.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Sorted"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.Sorted = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get

            Set(ByVal Value As Integer)
                If Not m_widget.TabIndex.Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesUndo(0))

                    ' Assign the property value
                    m_widget.TabIndex = Value

                    ' Retrieve the property value after assignment
                    m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, _
                        propValuesExec(0))

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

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

        <Browsable(False)> _
        Public Overloads Property Text() As String
            Get
                Return m_widget.Text
            End Get

            Set(ByVal Value As String)
                m_widget.Text = Value

            End Set

        End Property

        ''' <summary>
        ''' Tool tip text is not a TreeView property. It is kept as the ToolTip dynamic property of
        ''' the widget manager, and this wrapper reads and writes it there.
        ''' </summary>
        <AlwaysVisible()> _
        <Browsable(True)> _
        <Category("Behaviour")> _
        <Description("The tool tip text that appears when the mouse hovers over " & _
    "the UI component")> _
        Public Property ToolTip() As String
            ' NOTE: This property is required only to maintain
            '  correct widget value and for the form's
            '  toolTip1 component
            Get
                ' Get the widget tool tip from the
                '  back parent
                Dim toolTipValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, toolTipValue)
                Return toolTipValue
            End Get

            Set(ByVal Value As String)
                ' Get the property value before assignment
                Dim toolTipUndo As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, _
                    toolTipUndo)

                ' See if the new tool tip string is the same as
                '  the current one
                If toolTipUndo <> Value Then
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String

                    ' Get the property value before assignment
                    propNames(0) = "ToolTip"
                    ' The after value recorded below is the input string itself, not text read
                    ' back after the set.
                    propValuesUndo(0) = toolTipUndo

                    ' Assign the property value
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)

                    ' Retrieve the property value after assignment
                    propValuesExec(0) = Value

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, _
                        propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set

        End Property


        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Overloads Property Visible() As Boolean
            Get
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get

            Set(ByVal Value As Boolean)
                ' Same scheme as Enabled, using the PD_WidgetMgr visibility helpers and literal
                ' "TRUE" and "FALSE" undo strings.
                If Not PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then

                    ' Get the property value before assignment
                    Dim propNames(1), propValuesUndo(1), propValuesExec(1) As String
                    propNames(0) = "Visible"
                    If PD_WidgetMgr.isVisibleControl(m_widget) Then
                        propValuesUndo(0) = "TRUE"
                    Else
                        propValuesUndo(0) = "FALSE"
                    End If

                    ' Assign the property value
                    PD_WidgetMgr.setVisibleControlStr(m_widget, Value)

                    ' Retrieve the property value after assignment
                    If PD_WidgetMgr.isVisibleControl(m_widget) Then
                        propValuesExec(0) = "TRUE"
                    Else
                        propValuesExec(0) = "FALSE"
                    End If

                    ' Add the edit command to the form
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, _
                        propNames, propValuesUndo, propValuesExec, 1)

                    m_form.Refresh()
                End If

            End Set

        End Property

    End Class

    ''' <summary>
    ''' A property equal to its default is removed rather than stored, and a missing property is
    ''' restored to the default on load. Changing one of these values therefore changes how saved
    ''' forms that omit it are loaded.
    ''' </summary>
    Private Const DEF_FORE_COLOR As String = "WindowText"
    Private Const DEF_BACK_COLOR As String = "Window"
    Private Const DEF_BORDER_STYLE As String = "Fixed3D"
    Private Const DEF_INDENT As Integer = 19
    Private Const DEF_ITEM_HEIGHT As Integer = 16
    Private Const DEF_PATH_SEPARATOR As String = "\"


    ''' <summary>
    ''' The property grid is titled and added as a child of this page window.
    ''' </summary>
    Public Sub New()

        ' Required for Windows Form Designer support
        InitializeComponent()

        ' NOTE: See the bottom of this constructor
        ' for property page creation

        ' Set the initial property page title
        m_propertyGrid.Text = "TreeView Property Page"

        ' Add the property page to the management dialog
        Me.Controls.Add(m_propertyGrid)

    End Sub

    ''' <summary>
    ''' Serializes a node collection to the Items text. Each node becomes one line holding its text
    ''' in double quotes, a comma and its image index. The node's children come between a PUSH line
    ''' and a POP line. For example, root "A" with image 0 holding child "B" with image 2 gives the
    ''' lines "A", 0 then PUSH then "B", 2 then POP, each ended by vbNewLine.
    ''' </summary>
    Private Shared Function createTreeViewProperty(ByVal collection As TreeNodeCollection) As String
        ' This function returns the tree view property
        '  value associated with the indicated tree
        '  node collection.  The node collection can
        '  be either the tree view top level set of
        '  nodes or any sub set of any child of any
        '  node.

        If IsNothing(collection) Then Return Nothing

        ' Check if the input collection is empty
        Dim idx, collectionSize As Integer
        collectionSize = collection.Count
        ' An empty collection yields Nothing, not an empty string. setControl and saveControlUI
        ' treat that as having no Items property. The recursion is only entered for nodes whose
        ' Count is above zero.
        If collectionSize = 0 Then Return Nothing

        ' Define the return value
        Dim retVal As String = Nothing

        ' Build the node property value from the
        '  input node collection
        For idx = 0 To collectionSize - 1

            ' Build the text name / index value
            retVal += """" & collection(idx).Text & """, "
            ' Only the text and ImageIndex of a node are written. On reload SelectedImageIndex is
            ' set from ImageIndex, and no other node state is kept.
            retVal += CStr(collection(idx).ImageIndex)

            ' Append the new line delimiter
            retVal += vbNewLine

            ' Check if this node has any children...
            If collection(idx).Nodes.Count > 0 Then
                ' Indent
                retVal += "PUSH" & vbNewLine

                ' Add the child nodes
                retVal += createTreeViewProperty(collection(idx).Nodes)

                ' Unindent
                retVal += "POP" & vbNewLine
            End If

        Next idx

        ' Return the tree view property value
        Return retVal
    End Function

    ''' <summary>
    ''' Rebuilds a node collection from Items text in the format written by createTreeViewProperty.
    ''' The collection is cleared first, so empty or Nothing text leaves it with no nodes. A PUSH
    ''' line moves into the child list of the last node added at the current level, and a POP line
    ''' goes back to the collection saved by the matching PUSH.
    ''' </summary>
    Private Shared Sub buildTreeViewFromProperty(ByVal collection As TreeNodeCollection, _
        ByVal propValue As String)
        ' This function builds a tree view from the indicated
        '  property string.  Building from a tree view property
        '  works equally well for the top level node collection
        '  or any sub node collection.

        If IsNothing(collection) Then Exit Sub

        ' Clear the current collection
        collection.Clear()

        ' Return immediately if there is no property value
        If PD_WinFormTools.stringEmpty(propValue) Then Exit Sub

        ' Split the property value into an array of node text and image indexes
        Dim propValueArr() As String
        Dim propValueArrSize As Integer
        ' Each entry is compared whole against "PUSH" and "POP"; every other entry is parsed as
        ' one node line.
        propValueArrSize = PD_NetLayer.NetLayer.splitString(propValue, propValueArr)

        ' See if the property value contains no nodes
        If propValueArrSize = 0 Then Exit Sub

        ' Create a node text / image index stack
        Dim stackNodes As New Stack
        If IsNothing(stackNodes) Then Exit Sub

        ' Add each property line to the tree
        Dim idx, collectionSize As Integer
        ' A POP needs an earlier unmatched PUSH. On an empty stack Stack.Pop throws
        ' InvalidOperationException, which setDynamicPropertyValue catches and reports as False.
        ' PUSH lines left open at the end are harmless, because the loop simply stops.
        For idx = 0 To propValueArrSize - 1

            ' Check for indent push/pop operation
            If propValueArr(idx) = "PUSH" Then
                ' Get the collection size
                collectionSize = collection.Count

                ' Check for a push on an empty collection
                If collectionSize = 0 Then
                    ' A PUSH before any node at this level has no parent to move into, so the
                    ' current level is cleared and parsing stops. Only the current level is
                    ' cleared. After earlier PUSH lines that level is a child list, and nodes
                    ' already added at the outer levels stay in place.
                    collection.Clear()
                    Exit Sub
                End If

                ' Push the current collection
                stackNodes.Push(collection)

                ' Get the collection associated with the new
                '  tree node
                If IsNothing(collection.Item(collectionSize - 1).Nodes) Then
                    collection.Clear()
                    Exit Sub
                End If
                ' The child list of the last node added becomes current. This matches
                ' createTreeViewProperty, which writes PUSH directly after its parent's line.
                collection = collection.Item(collectionSize - 1).Nodes

            ElseIf propValueArr(idx) = "POP" Then
                ' Pop the current collection
                collection = CType(stackNodes.Pop, TreeNodeCollection)

            Else
                ' Create the new tree node
                Dim newNode As New TreeNode
                If IsNothing(newNode) Then
                    collection.Clear()
                    Exit Sub
                End If

                ' Break up the property string to get the node
                '  text and image index
                Dim propStrCnt As Integer
                Dim propStrArr() As String
                propStrCnt = PD_NetLayer.NetLayer.splitString(propValueArr(idx), _
                    " ,", propStrArr, """", """", False, True)

                ' Check for invalid property value
                If propStrCnt <> 2 Then
                    ' A node line must split into exactly two parts, the text and the image index.
                    ' Any other count clears the current level and ends parsing.
                    collection.Clear()
                    Exit Sub
                End If

                ' Set the node text and image index
                newNode.Text = propStrArr(0)
                ' SelectedImageIndex is set to the same value, so a node shows one image whether
                ' or not it is selected.
                newNode.ImageIndex = PD_WinTypeMgr.strToInt(propStrArr(1))

                ' Set the selected image index
                newNode.SelectedImageIndex = newNode.ImageIndex

                ' Add the new node to the collection
                collection.Add(newNode)

            End If

        Next idx

    End Sub

    ''' <summary>
    ''' Returns the node named by a text list of indices, one per tree level, separated by spaces or
    ''' commas. Nothing is returned for a Nothing tree view, an empty list, or any index outside the
    ''' collection it selects from.
    ''' </summary>
    Private Shared Function getNodeFromItemIndexListStr(ByVal tv As TreeView, _
        ByVal itemIndexListStr As String) As TreeNode
        ' This function returns the node indicated by
        '  the input text string of item indices - one
        '  for each level of the tree view.

        If IsNothing(tv) Then Return Nothing

        ' Convert the index list string into an array of indices
        Dim indexArr() As String
        Dim indexCnt As Integer
        indexCnt = PD_NetLayer.NetLayer.splitString(itemIndexListStr, " ,", _
            indexArr, Nothing, Nothing, False, False)

        ' See if there is any index information
        If indexCnt = 0 Then Return Nothing

        ' Follow the path of the indices to find the 
        '  selected node
        Dim idx, nodeIndex As Integer
        Dim treeNodeCollection As TreeNodeCollection
        idx = 0
        treeNodeCollection = tv.Nodes
        While idx < indexCnt - 2 And Not IsNothing(treeNodeCollection)

            ' Convert the node index
            nodeIndex = CInt(Val(indexArr(idx)))

            ' Check the node index value
            If nodeIndex < 0 Then
                ' Val reads only leading digits, so "3a" gives 3 and text with no digits gives 0.
                ' CInt then rounds, so "1.5" becomes 2. A negative or too large index ends the
                ' walk with Nothing.
                treeNodeCollection = Nothing
            ElseIf nodeIndex >= treeNodeCollection.Count Then
                treeNodeCollection = Nothing
            ElseIf IsNothing(treeNodeCollection(nodeIndex)) Then
                treeNodeCollection = Nothing
            Else
                ' Set the next node collection to return
                treeNodeCollection = treeNodeCollection(nodeIndex).Nodes
            End If

            ' Increment the node index
            idx += 1
        End While

        ' Return nothing if the current tree node collection is
        '  nothing
        If IsNothing(treeNodeCollection) Then Return Nothing

        ' Validate the node index
        nodeIndex = CInt(Val(indexArr(indexCnt - 2)))
        ' The last index, before the empty part that the list's trailing separator leaves, picks
        ' the node from the collection reached by the walk, and it gets the same range checks.
        If nodeIndex < 0 Then Return Nothing
        If nodeIndex >= treeNodeCollection.Count Then Return Nothing

        ' Return the selected node
        Return treeNodeCollection(nodeIndex)

    End Function

    ''' <summary>
    ''' The grid is notified before the optional close handler is invoked.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Inform the custom paint control property grid
        '  that the control is being closing
        m_propertyGrid.gridClosing()

        ' Inform the property grid closure event handler
        '  if available
        If Not IsNothing(m_ppgCloseEventHandler) Then _
            m_ppgCloseEventHandler.Invoke()
    End Sub

    Protected Overrides Function defForeColorName() As String
        Return DEF_FORE_COLOR
    End Function


    Protected Overrides Function defBackColorName() As String
        Return DEF_BACK_COLOR
    End Function


    ''' <summary>
    ''' A non-empty base class default always takes precedence. "ImageList", "Items" and any unknown
    ''' name give "". The values here must match the constants and the fallback values in
    ''' assignPropertiesToControl.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal propName As String) As String
        ' This function returns the default property value for
        '  the indicated property name.   The default property
        '  value is that asigned by the constructor method.

        ' Check for default base class value
        Dim retVal As String = MyBase.getDefPropValue(propName)
        If Not PD_WinFormTools.stringEmpty(retVal) Then Return retVal

        If propName = "BorderStyle" Then
            Return DEF_BORDER_STYLE

        ElseIf propName = "CheckBoxes" Then
            Return "FALSE"

        ElseIf propName = "FullRowSelect" Then
            Return "FALSE"

        ElseIf propName = "HideSelection" Then
            Return "TRUE"

        ElseIf propName = "HotTracking" Then
            Return "FALSE"

        ElseIf propName = "ImageList" Then
            Return ""

        ElseIf propName = "Indent" Then
            Return CStr(DEF_INDENT)

        ElseIf propName = "ItemHeight" Then
            Return CStr(DEF_ITEM_HEIGHT)

        ElseIf propName = "Items" Then
            Return ""

        ElseIf propName = "LabelEdit" Then
            Return "FALSE"

        ElseIf propName = "PathSeparator" Then
            Return DEF_PATH_SEPARATOR

        ElseIf propName = "Scrollable" Then
            Return "TRUE"

        ElseIf propName = "ShowLines" Then
            Return "TRUE"

        ElseIf propName = "ShowPlusMinus" Then
            Return "TRUE"

        ElseIf propName = "ShowRootLines" Then
            Return "TRUE"

        ElseIf propName = "Sorted" Then
            Return "FALSE"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Loads the stored property list from a control and binds a new edit wrapper to the grid on
    ''' every call. Nothing is accepted, and it drops every tree property.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, _
        ByVal assignToUI As Boolean)

        ' Check the control type
        If Not IsNothing(ctrl) Then
            ' Only the runtime type name is compared, not the namespace or base type. A class
            ' derived from TreeView has another name and is refused with a message.
            If ctrl.GetType.Name.ToString <> "TreeView" Then
                MessageBox.Show("Internal Error: Control not a TreeView", _
                    "Internal Error")
                Exit Sub
            End If
        End If

        ' Set the control value in the base class
        MyBase.setControl(ctrl, assignToUI)

        ' Get a reference to the parent control
        Dim control As TreeView
        ' CType yields Nothing for a Nothing ctrl. Other types were already refused above.
        control = CType(ctrl, TreeView)

        ' Make sure that the control is not a null value
        If Not IsNothing(control) Then

            ' Associate this control to the property grid by
            '  creating an edit wrapper control to use as
            '  a designer control associated with all of
            '  the UI events.

            ' Set the control into the edit wrapper window.
            ' NOTE: Changes to this control are properly
            '  monitored by the shadowed event handlers
            '  in the wrapper class.  Any change to this
            '  control must be performed by accessing the
            '  property (i.e. m_widget.Name) in the edit
            '  wrapper to trigger the appropriate undo
            '  command into the form action stack.
            m_propertyGrid.setWidget(m_form, control, _
                New PD_PropEditWrapper(m_form, Me, control), Me)

            ' NOTE: The property page is now associated with
            '  the PD_PropEditWrapper widget.

        End If

        ' Check if control is nothing
        If IsNothing(control) Then
            ' With no control, every tree property is dropped from the stored list.
            removeProperty("BorderStyle")
            removeProperty("CheckBoxes")
            removeProperty("FullRowSelect")
            removeProperty("HideSelection")
            removeProperty("HotTracking")
            removeProperty("ImageList")
            removeProperty("Indent")
            removeProperty("ItemHeight")
            removeProperty("Items")
            removeProperty("LabelEdit")
            removeProperty("PathSeparator")
            removeProperty("Scrollable")
            removeProperty("ShowLines")
            removeProperty("ShowPlusMinus")
            removeProperty("ShowRootLines")
            removeProperty("Sorted")

        Else
            ' Assign the border style property
            If PD_WinTypeMgr.getBorderStyleName(control.BorderStyle) = _
                DEF_BORDER_STYLE Then
                ' From here on each property is stored only when it differs from its default, and
                ' is removed otherwise.
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", _
                    PD_WinTypeMgr.getBorderStyleName(control.BorderStyle))
            End If

            ' Assign the checkboxes property
            If Not control.CheckBoxes Then
                removeProperty("CheckBoxes")
            Else
                setProperty("CheckBoxes", _
                    PD_WinTypeMgr.getBoolName(control.CheckBoxes))
            End If

            ' Assign the full row select property
            If Not control.FullRowSelect Then
                removeProperty("FullRowSelect")
            Else
                setProperty("FullRowSelect", _
                    PD_WinTypeMgr.getBoolName(control.FullRowSelect))
            End If

            ' Assign the hide selection property
            If control.HideSelection Then
                removeProperty("HideSelection")
            Else
                setProperty("HideSelection", _
                    PD_WinTypeMgr.getBoolName(control.HideSelection))
            End If

            ' Assign the hot tracking property
            If Not control.HotTracking Then
                removeProperty("HotTracking")
            Else
                setProperty("HotTracking", _
                    PD_WinTypeMgr.getBoolName(control.HotTracking))
            End If

            ' Assign the image list
            Dim imageListIndex As Integer
            Dim imageListNames() As String
            Dim imageLists() As ImageList
            Dim imageListCount As Integer
            ' The image list is stored by its name on the form. A list the form does not own, or a
            ' missing form, stores nothing, so on load the control gets no image list.
            If IsNothing(control.ImageList) Then
                imageListIndex = -1
                removeProperty("ImageList")
            Else
                If IsNothing(m_form) Then
                    imageListIndex = -1
                Else
                    PD_WidgetMgr.getImageLists(m_form, imageLists, imageListNames, _
                        imageListCount)
                    imageListIndex = Array.IndexOf(imageLists, control.ImageList)
                End If
                ' The bound is imageListCount, not the array length, so only the first
                ' imageListCount names are valid.
                If imageListIndex < 0 Or imageListIndex >= imageListCount Then
                    ' Control not found
                    imageListIndex = -1
                    removeProperty("ImageList")
                Else
                    setProperty("ImageList", imageListNames(imageListIndex))
                End If
            End If

            ' Assign the indent
            If control.Indent = DEF_INDENT Then
                removeProperty("Indent")
            Else
                setProperty("Indent", CStr(control.Indent))
            End If

            ' Assign the item height
            If control.ItemHeight = DEF_ITEM_HEIGHT Then
                removeProperty("ItemHeight")
            Else
                setProperty("ItemHeight", CStr(control.ItemHeight))
            End If

            ' Assign the item text, index, and indent
            Dim propValue As String
            ' Nothing from a tree with no nodes removes Items.
            propValue = createTreeViewProperty(control.Nodes)
            If PD_WinFormTools.stringEmpty(propValue) Then
                removeProperty("Items")
            Else
                setProperty("Items", propValue)
            End If

            ' Assign the label edit property
            If Not control.LabelEdit Then
                removeProperty("LabelEdit")
            Else
                setProperty("LabelEdit", PD_WinTypeMgr.getBoolName(control.LabelEdit))
            End If

            ' Assign the path separator property
            If control.PathSeparator = DEF_PATH_SEPARATOR Then
                removeProperty("PathSeparator")
            Else
                setProperty("PathSeparator", control.PathSeparator)
            End If

            ' Assign the scrollable property
            If control.Scrollable Then
                removeProperty("Scrollable")
            Else
                setProperty("Scrollable", _
                    PD_WinTypeMgr.getBoolName(control.Scrollable))
            End If

            ' Assign the show lines property
            If control.ShowLines Then
                removeProperty("ShowLines")
            Else
                setProperty("ShowLines", _
                    PD_WinTypeMgr.getBoolName(control.ShowLines))
            End If

            ' Assign the show plus minus property
            If control.ShowPlusMinus Then
                removeProperty("ShowPlusMinus")
            Else
                setProperty("ShowPlusMinus", _
                    PD_WinTypeMgr.getBoolName(control.ShowPlusMinus))
            End If

            ' Assign the show root lines property
            If control.ShowRootLines Then
                removeProperty("ShowRootLines")
            Else
                setProperty("ShowRootLines", _
                    PD_WinTypeMgr.getBoolName(control.ShowRootLines))
            End If

            ' Assign the sorted property
            If Not control.Sorted Then
                removeProperty("Sorted")
            Else
                setProperty("Sorted", _
                    PD_WinTypeMgr.getBoolName(control.Sorted))
            End If

        End If

        ' Check the assignToUI flag
        If Not assignToUI Then Exit Sub

        ' Enable the property grid UI
        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' Initialize the UI
        Refresh()

    End Sub

    ''' <summary>
    ''' Writes every stored property back to the control and resets each missing one to its default,
    ''' so the stored list alone decides the result.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()

        MyBase.assignPropertiesToControl()

        ' Assign the properties back to the control
        Dim propertyIndex As Integer

        ' Get a reference to the control
        Dim control As TreeView = CType(m_control, TreeView)
        ' m_control must be a TreeView or Nothing. Any other type makes CType throw
        ' InvalidCastException.
        If IsNothing(control) Then Exit Sub

        ' Assign the border style
        propertyIndex = findPropertyIndex("BorderStyle")
        If propertyIndex >= 0 Then
            control.BorderStyle = _
                PD_WinTypeMgr.getBorderStyleFromName(m_propList(propertyIndex).value)
        Else
            control.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        ' Assign the checkboxes
        propertyIndex = findPropertyIndex("CheckBoxes")
        If propertyIndex >= 0 Then
            control.CheckBoxes = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.CheckBoxes = False
        End If

        ' Assign the full row select
        propertyIndex = findPropertyIndex("FullRowSelect")
        If propertyIndex >= 0 Then
            control.FullRowSelect = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.FullRowSelect = False
        End If

        ' Assign the Hide Selection
        propertyIndex = findPropertyIndex("HideSelection")
        If propertyIndex >= 0 Then
            control.HideSelection = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.HideSelection = True
        End If

        ' Assign the Hot Tracking
        propertyIndex = findPropertyIndex("HotTracking")
        If propertyIndex >= 0 Then
            control.HotTracking = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.HotTracking = False
        End If

        ' Assign the image list
        Dim imageListIndex As Integer
        Dim imageListNames() As String
        Dim imageLists() As ImageList
        Dim imageListCount As Integer
        propertyIndex = findPropertyIndex("ImageList")
        If propertyIndex >= 0 Then
            If IsNothing(m_form) Then
                imageListIndex = -1
            Else
                PD_WidgetMgr.getImageLists(m_form, imageLists, imageListNames, _
                    imageListCount)
                imageListIndex = PD_WinFormTools.findStrArrIndex(imageListNames, _
                    imageListCount, m_propList(propertyIndex).value)
            End If
            ' A name not found among the form's lists, or a missing form, leaves the control with
            ' no image list.
            If imageListIndex < 0 Then
                control.ImageList = Nothing
            Else
                control.ImageList = imageLists(imageListIndex)
            End If
        Else
            control.ImageList = Nothing
        End If

        ' Assign the indent
        propertyIndex = findPropertyIndex("Indent")
        If propertyIndex >= 0 Then
            ' imageListIndex is reused here as a plain integer. Indent is raised to at least 0 and
            ' item height to at least 1, so a stored "-5" gives Indent 0.
            imageListIndex = PD_WinTypeMgr.strToInt(m_propList(propertyIndex).value)
            If imageListIndex < 0 Then imageListIndex = 0
            control.Indent = imageListIndex
        Else
            control.Indent = DEF_INDENT
        End If

        ' Assign the item height
        propertyIndex = findPropertyIndex("ItemHeight")
        If propertyIndex >= 0 Then
            imageListIndex = PD_WinTypeMgr.strToInt(m_propList(propertyIndex).value)
            If imageListIndex < 1 Then imageListIndex = 1
            control.ItemHeight = imageListIndex
        Else
            control.ItemHeight = DEF_ITEM_HEIGHT
        End If

        ' Assign the list items
        propertyIndex = findPropertyIndex("Items")
        If propertyIndex >= 0 Then
            ' Rebuilding first clears all current nodes, and with them any check or expansion
            ' state.
            buildTreeViewFromProperty(control.Nodes, m_propList(propertyIndex).value)
        Else
            ' Without an Items property the control ends up with no nodes.
            buildTreeViewFromProperty(control.Nodes, "")
        End If

        ' Assign the label edit
        propertyIndex = findPropertyIndex("LabelEdit")
        If propertyIndex >= 0 Then
            control.LabelEdit = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.LabelEdit = False
        End If

        ' Assign the path separator
        propertyIndex = findPropertyIndex("PathSeparator")
        If propertyIndex >= 0 Then
            control.PathSeparator = m_propList(propertyIndex).value
        Else
            control.PathSeparator = DEF_PATH_SEPARATOR
        End If

        ' Assign the scrollable
        propertyIndex = findPropertyIndex("Scrollable")
        If propertyIndex >= 0 Then
            control.Scrollable = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.Scrollable = True
        End If

        ' Assign the show lines
        propertyIndex = findPropertyIndex("ShowLines")
        If propertyIndex >= 0 Then
            control.ShowLines = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.ShowLines = True
        End If

        ' Assign the show plus minus
        propertyIndex = findPropertyIndex("ShowPlusMinus")
        If propertyIndex >= 0 Then
            control.ShowPlusMinus = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.ShowPlusMinus = True
        End If

        ' Assign the show root lines
        propertyIndex = findPropertyIndex("ShowRootLines")
        If propertyIndex >= 0 Then
            control.ShowRootLines = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.ShowRootLines = True
        End If

        ' Assign the sorted
        propertyIndex = findPropertyIndex("Sorted")
        If propertyIndex >= 0 Then
            control.Sorted = _
                PD_WinTypeMgr.getBoolFromName(m_propList(propertyIndex).value)
        Else
            control.Sorted = False
        End If

        control.Refresh()
    End Sub

    ''' <summary>
    ''' Repeats the tree part of setControl for m_control. It returns False when the base save fails
    ''' or when there is no control.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        ' This function saves the current user interface state
        '  to an internal instance parameter that is used
        '  to set parameter properties in the form settings
        '  file.   This function is overriden in each instance
        '  defining a control manager for the purpose of
        '  adding control specific properties to the
        '  control manager.

        ' Set the default control text, etc.
        If Not MyBase.saveControlUI() Then Return False

        ' Get a reference to the parent control
        If IsNothing(m_control) Then Return False
        Dim control As TreeView = CType(m_control, TreeView)

        ' Assign the border style property
        If PD_WinTypeMgr.getBorderStyleName(control.BorderStyle) = _
            DEF_BORDER_STYLE Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", _
                PD_WinTypeMgr.getBorderStyleName(control.BorderStyle))
        End If

        ' Assign the checkboxes property
        If Not CBool(PD_WinTypeMgr.getBoolName(control.CheckBoxes)) Then
            ' CBool parses the text from getBoolName. It accepts "True" and "False" in any case,
            ' as well as numeric text, and throws on anything else. The same holds for each CBool
            ' below.
            removeProperty("CheckBoxes")
        Else
            setProperty("CheckBoxes", PD_WinTypeMgr.getBoolName(control.CheckBoxes))
        End If

        ' Assign the full row select property
        If Not CBool(PD_WinTypeMgr.getBoolName(control.FullRowSelect)) Then
            removeProperty("FullRowSelect")
        Else
            setProperty("FullRowSelect", _
                PD_WinTypeMgr.getBoolName(control.FullRowSelect))
        End If

        ' Assign the hide selection property
        If CBool(PD_WinTypeMgr.getBoolName(control.HideSelection)) Then
            removeProperty("HideSelection")
        Else
            setProperty("HideSelection", _
                PD_WinTypeMgr.getBoolName(control.HideSelection))
        End If

        ' Assign the hot tracking property
        If Not CBool(PD_WinTypeMgr.getBoolName(control.HotTracking)) Then
            removeProperty("HotTracking")
        Else
            setProperty("HotTracking", _
                PD_WinTypeMgr.getBoolName(control.HotTracking))
        End If

        ' Assign the image list
        Dim imageListIndex As Integer
        Dim imageListNames() As String
        Dim imageLists() As ImageList
        Dim imageListCount As Integer
        If IsNothing(control.ImageList) Then
            removeProperty("ImageList")
        Else
            If IsNothing(m_form) Then
                imageListIndex = -1
            Else
                PD_WidgetMgr.getImageLists(m_form, imageLists, imageListNames, _
                    imageListCount)
                imageListIndex = Array.IndexOf(imageLists, control.ImageList)
            End If
            If imageListIndex < 0 Or imageListIndex >= imageListCount Then
                removeProperty("ImageList")
            Else
                setProperty("ImageList", imageListNames(imageListIndex))
            End If
        End If

        ' Assign the indent
        If PD_WinTypeMgr.strToInt(CStr(control.Indent)) = DEF_INDENT Then
            removeProperty("Indent")
        Else
            setProperty("Indent", _
                CStr(PD_WinTypeMgr.strToInt(CStr(control.Indent))))
        End If

        ' Assign the item height
        If PD_WinTypeMgr.strToInt(CStr(control.ItemHeight)) = DEF_ITEM_HEIGHT Then
            removeProperty("ItemHeight")
        Else
            setProperty("ItemHeight", _
                CStr(PD_WinTypeMgr.strToInt(CStr(control.ItemHeight))))
        End If


        ' Add the items to the property
        Dim propValue As String
        propValue = createTreeViewProperty(control.Nodes)
        If PD_WinFormTools.stringEmpty(propValue) Then
            removeProperty("Items")
        Else
            setProperty("Items", propValue)
        End If

        ' Assign the label edit property
        If Not CBool(PD_WinTypeMgr.getBoolName(control.LabelEdit)) Then
            removeProperty("LabelEdit")
        Else
            setProperty("LabelEdit", PD_WinTypeMgr.getBoolName(control.LabelEdit))
        End If

        ' Assign the path separator
        If control.PathSeparator = DEF_PATH_SEPARATOR Then
            removeProperty("PathSeparator")
        Else
            setProperty("PathSeparator", control.PathSeparator)
        End If

        ' Assign the scrollable property
        If CBool(PD_WinTypeMgr.getBoolName(control.Scrollable)) Then
            removeProperty("Scrollable")
        Else
            setProperty("Scrollable", PD_WinTypeMgr.getBoolName(control.Scrollable))
        End If

        ' Assign the show lines property
        If CBool(PD_WinTypeMgr.getBoolName(control.ShowLines)) Then
            removeProperty("ShowLines")
        Else
            setProperty("ShowLines", PD_WinTypeMgr.getBoolName(control.ShowLines))
        End If

        ' Assign the show plus minus property
        If CBool(PD_WinTypeMgr.getBoolName(control.ShowPlusMinus)) Then
            removeProperty("ShowPlusMinus")
        Else
            setProperty("ShowPlusMinus", _
                PD_WinTypeMgr.getBoolName(control.ShowPlusMinus))
        End If

        ' Assign the show root lines property
        If CBool(PD_WinTypeMgr.getBoolName(control.ShowRootLines)) Then
            removeProperty("ShowRootLines")
        Else
            setProperty("ShowRootLines", _
                PD_WinTypeMgr.getBoolName(control.ShowRootLines))
        End If

        ' Assign the sorted property
        If Not CBool(PD_WinTypeMgr.getBoolName(control.Sorted)) Then
            removeProperty("Sorted")
        Else
            setProperty("Sorted", PD_WinTypeMgr.getBoolName(control.Sorted))
        End If

        ' Enable the property grid UI
        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' Return control creation success code
        Return True


    End Function

    ''' <summary>
    ''' After the base class names, each known name sets value to the control's current state as
    ''' text and returns True. An unknown name sets "" and returns False, and so does a missing
    ''' control.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, _
        ByVal args As String, ByRef value As String) As Boolean
        ' This function returns the dynamic property value indicated by
        '  the input name and argument.   This function is called by
        '  internal form code (e.g. during project loading or
        '  during make) to obtain any dynamic property values needed
        '  to initialize the form component.
        ' NOTE: Dynamic property values must be initialized to
        '  their correct values before adding form components to
        '  the form.
        ' NOTE: This function is overloaded in the control specific
        '  properties.

        ' Check for control type named properties
        If MyBase.getDynamicPropertyValue(name, args, value) Then
            Return True
        End If

        ' Get a reference to the parent control
        Dim control As TreeView = CType(m_control, TreeView)
        ' Base class names are handled before this cast, so a non-TreeView m_control only throws
        ' for tree names.
        If IsNothing(control) Then Return False

        ' Initialize the value to return the control name
        '  property
        If name = "BorderStyle" Then
            value = PD_WinTypeMgr.getBorderStyleName(control.BorderStyle)

            ' Return success
            Return True

        ElseIf name = "CheckBoxes" Then
            value = PD_WinTypeMgr.getBoolName(control.CheckBoxes)
            Return True

        ElseIf name = "FullRowSelect" Then
            value = PD_WinTypeMgr.getBoolName(control.FullRowSelect)
            Return True

        ElseIf name = "HideSelection" Then
            value = PD_WinTypeMgr.getBoolName(control.HideSelection)
            Return True

        ElseIf name = "HotTracking" Then
            value = PD_WinTypeMgr.getBoolName(control.HotTracking)
            Return True

        ElseIf name = "ImageList" Then
            Dim imageListIndex As Integer
            Dim imageListNames() As String
            Dim imageLists() As ImageList
            Dim imageListCount As Integer
            If IsNothing(m_form) Then
                imageListIndex = -1
            Else
                PD_WidgetMgr.getImageLists(m_form, imageLists, imageListNames, _
                    imageListCount)
                ' An image list not among the form's lists reads as "".
                imageListIndex = findImageListIndex(imageLists, imageListCount, _
                    control.ImageList)
            End If
            If imageListIndex < 0 Or imageListIndex >= imageListCount Then
                value = ""
            Else
                value = imageListNames(imageListIndex)
            End If

            ' Return success
            Return True

        ElseIf name = "Indent" Then
            value = CStr(control.Indent)
            Return True

        ElseIf name = "ItemHeight" Then
            value = CStr(control.ItemHeight)
            Return True

        ElseIf name = "Items" Then
            ' Return the property value of the current node text and
            '  image indexes
            value = createTreeViewProperty(control.Nodes)
            ' A tree with no nodes gives Nothing here, not "".
            Return True

        ElseIf name = "ItemIndex" Then
            ' See if any child node is selected that matches the
            '  input selected string

            ' Initialize the return value to no selected node
            value = "-1"

            ' See if there are any nodes
            If control.Nodes.Count > 0 Then

                ' Check for a node match
                Dim idx As Integer
                ' ItemIndex looks only at top-level nodes and compares args with the node text
                ' exactly, with case significant. The first match wins, and "-1" means no node
                ' matched.
                For idx = 0 To control.Nodes.Count - 1
                    If args = control.Nodes.Item(idx).Text Then
                        value = idx.ToString
                        ' Moving idx past the last index makes the loop stop at Next.
                        idx = control.Nodes.Count
                    End If
                Next idx
            End If

            ' Return success
            Return True

        ElseIf name = "LabelEdit" Then
            value = PD_WinTypeMgr.getBoolName(control.LabelEdit)
            Return True

        ElseIf name = "NodeChecked" Then
            Dim node As TreeNode
            ' args is a node index path. A path that finds no node reads as false.
            node = getNodeFromItemIndexListStr(control, args)
            If IsNothing(node) Then
                value = PD_WinTypeMgr.getBoolName(False)
            Else
                value = PD_WinTypeMgr.getBoolName(node.Checked)
            End If
            Return True

        ElseIf name = "PathSeparator" Then
            value = control.PathSeparator
            Return True

        ElseIf name = "Scrollable" Then
            value = PD_WinTypeMgr.getBoolName(control.Scrollable)
            Return True

        ElseIf name = "ShowLines" Then
            value = PD_WinTypeMgr.getBoolName(control.ShowLines)
            Return True

        ElseIf name = "ShowPlusMinus" Then
            value = PD_WinTypeMgr.getBoolName(control.ShowPlusMinus)
            Return True

        ElseIf name = "ShowRootLines" Then
            value = PD_WinTypeMgr.getBoolName(control.ShowRootLines)
            Return True

        ElseIf name = "Sorted" Then
            value = PD_WinTypeMgr.getBoolName(control.Sorted)
            Return True

        Else
            value = ""
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns False for an unknown name and for any exception raised while setting. The result
    ''' otherwise comes from sucFlag.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, _
        ByVal args As String, ByVal value As String) As Boolean
        ' This function sets the dynamic property value indicated by
        '  the input name and argument.   This function is called by
        '  internal form code (e.g. during project loading or
        '  during make) to set dynamic property values to
        '  the forms components.
        ' NOTE: Dynamic property values must be initialized to
        '  their correct values before adding form components to
        '  the form.
        ' NOTE: This function is overloaded in the control specific
        '  properties.

        ' Check for a base class (control name) property
        If MyBase.setDynamicPropertyValue(name, args, value) Then Return True

        ' Get a reference to the parent control
        Dim control As TreeView = CType(m_control, TreeView)
        If IsNothing(control) Then Return False

        ' sucFlag starts False; each handled name sets it to True.
        Dim sucFlag As Boolean
        Try
            ' Set the value of the current property
            If name = "AddItems" Then
                ' Adds one top-level node whose text is value.
                control.Nodes.Add(value)
                sucFlag = True

            ElseIf name = "BorderStyle" Then
                ' Set the border style
                control.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                sucFlag = True

            ElseIf name = "CheckBoxes" Then
                control.CheckBoxes = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "CollapseAll" Then
                ' Collapse all nodes
                ' NOTE: Regardless of value
                control.CollapseAll()
                ' CollapseAll and ExpandAll ignore value.
                sucFlag = True

            ElseIf name = "ExpandAll" Then
                ' Expand all nodes
                ' NOTE: Regardless of value
                control.ExpandAll()
                sucFlag = True

            ElseIf name = "FullRowSelect" Then
                control.FullRowSelect = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "HideSelection" Then
                control.HideSelection = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "HotTracking" Then
                control.HotTracking = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "ImageList" Then
                Dim imageListIndex As Integer
                Dim imageListNames() As String
                Dim imageLists() As ImageList
                Dim imageListCount As Integer
                If IsNothing(m_form) Then
                    imageListIndex = -1
                Else
                    PD_WidgetMgr.getImageLists(m_form, imageLists, imageListNames, _
                        imageListCount)
                    imageListIndex = PD_WinFormTools.findStrArrIndex(imageListNames, _
                        imageListCount, value)
                End If
                ' An unknown name, or a missing form, clears the image list instead of failing.
                If imageListIndex < 0 Or imageListIndex >= imageListCount Then
                    control.ImageList = Nothing
                Else
                    control.ImageList = imageLists(imageListIndex)
                End If
                sucFlag = True

            ElseIf name = "Indent" Then
                Dim tmpNameVal As Integer
                tmpNameVal = PD_WinTypeMgr.strToInt(value)
                ' Indent is raised to at least 0 and ItemHeight to at least 1, the same limits as
                ' in assignPropertiesToControl.
                If tmpNameVal < 0 Then tmpNameVal = 0
                control.Indent = tmpNameVal
                sucFlag = True

            ElseIf name = "ItemHeight" Then
                ' Set the new item height
                Dim tmpNameVal As Integer
                tmpNameVal = PD_WinTypeMgr.strToInt(value)
                If tmpNameVal < 1 Then tmpNameVal = 1
                control.ItemHeight = tmpNameVal
                sucFlag = True

            ElseIf name = "Items" Then
                ' Set the list of node text values / index indexes for
                '  this control
                buildTreeViewFromProperty(control.Nodes, value)
                ' Items replaces the whole node tree. A POP with no matching PUSH throws inside
                ' the rebuild, so the call returns False with the tree partly built.
                sucFlag = True

            ElseIf name = "LabelEdit" Then
                ' Set the label edit flag
                control.LabelEdit = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "NodeChecked" Then
                ' Get the node indicated by the argument item index list property
                '  string
                Dim node As TreeNode
                ' A path that finds no node changes nothing and still returns True.
                node = getNodeFromItemIndexListStr(control, args)

                ' Set the checked variable
                If Not IsNothing(node) Then node.Checked = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "PathSeparator" Then
                ' Set the path separator
                control.PathSeparator = value
                sucFlag = True

            ElseIf name = "Scrollable" Then
                ' Set the scrollable flag
                control.Scrollable = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "ShowLines" Then
                ' Set the show lines flag
                control.ShowLines = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "ShowPlusMinus" Then
                ' Set the show plus minus flag
                control.ShowPlusMinus = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "ShowRootLines" Then
                ' Set the show root lines flag
                control.ShowRootLines = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            ElseIf name = "Sorted" Then
                ' Set the sorted flag
                control.Sorted = PD_WinTypeMgr.getBoolFromName(value)
                sucFlag = True

            Else
                ' Invalid dynamic property value
                Return False
            End If

        Catch ex As Exception
            ' A throwing setter returns False, and any part of the change already applied stays on
            ' the control.
            Return False
        End Try

        Return sucFlag
    End Function

    ''' <summary>
    ''' Builds the index path of a node from the top of the tree, one index per level, outermost
    ''' first, each followed by a space. For a node at index 0 under the top-level node at index 2,
    ''' starting from an empty string, the result is "2 0 ". Any text already in indexPath ends up
    ''' after the path, so callers start it empty. The recursion depth equals the node's depth in
    ''' the tree.
    ''' </summary>
    Public Shared Sub getNodeIndexPath(ByVal tv As TreeView, ByVal tNode As TreeNode, _
        ByRef indexPath As String)
        ' This subroutine returns the index path from the top of the
        '  tree view control to the indicated tree node.

        ' Check for null value
        If IsNothing(tv) Or IsNothing(tNode) Then Exit Sub

        Dim nodeIndex As Integer

        ' Get the parent of the current node
        Dim parentNode As TreeNode
        ' IndexOf gives -1 when the node is not in the collection searched, such as a top-level
        ' node of another tree view. That -1 is written into the path, and a later lookup of the
        ' path returns Nothing.
        parentNode = tNode.Parent

        ' Check for the top level node
        If IsNothing(parentNode) Then
            ' Get the index of this node in the collection
            nodeIndex = tv.Nodes.IndexOf(tNode)

            ' Append the index of this node to the index path
            '  string
            indexPath = nodeIndex.ToString & " " & indexPath

        Else
            ' Get the index of this node in the collection
            nodeIndex = parentNode.Nodes.IndexOf(tNode)

            ' Append the index of this node to the index path
            '  string
            indexPath = nodeIndex.ToString & " " & indexPath

            ' Recursively track up the tree to add additional
            '  indexes
            getNodeIndexPath(tv, parentNode, indexPath)

        End If

    End Sub
End Class
