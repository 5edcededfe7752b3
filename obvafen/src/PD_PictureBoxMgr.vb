''' <summary>
''' Property page for one picture box, adding BorderStyle and Image on top of PD_WidgetMgr.
''' BorderStyle is stored by name, Image as an image-depository handle where -1 means no image.
''' </summary>
Public Class PD_PictureBoxMgr

    ''' <summary>
    ''' Border style that is never stored. setControl and saveControlUI remove the BorderStyle entry
    ''' when the control has this style, and assignPropertiesToControl applies it when the entry is
    ''' missing. Changing it changes how saved forms without a BorderStyle entry load.
    ''' </summary>
    Const DEF_BORDER_STYLE As String = "FixedSingle"          ' PictureBox default BorderStyle

    Private m_curImage As String

    ''' <summary>
    ''' Object shown in the property grid in place of the widget. It inherits PictureBox so the grid
    ''' lists PictureBox properties, but every property forwards to m_widget. Browsable(False)
    ''' properties are hidden and pass values straight through. The visible ones record each change
    ''' in the form's edit history and refresh the form.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits PictureBox

        Private m_form As PD_WinForm             ' PD form
        Private m_widget As PictureBox          ' UI control
        Private m_widgetMgr As PD_WidgetMgr

        ''' <summary>
        ''' All three arguments must be non-Nothing. If any is Nothing, all fields stay Nothing and
        ''' the properties below, which use them unchecked, must not be called. The ByRef arguments
        ''' are never reassigned.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As PictureBox)
            MyBase.New()
            m_form = Nothing
            m_widgetMgr = Nothing
            m_widget = Nothing

            ' Check for empty form
            If (IsNothing(form) = True) Then Exit Sub

            ' Check for empty widget manager
            If (IsNothing(widgetMgr) = True) Then Exit Sub

            ' Check for empty widget
            If (IsNothing(widget) = True) Then Exit Sub

            ' Assign params
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property AccessibleRole() As String
            Get
                Return CType(m_widget.AccessibleRole, Integer)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CType(Value, Integer)
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                ' Check for any change in state
                If (m_widget.BackColor.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                ' A setter that gets the current value exits before this point, so no history
                ' entry is added for it. Dim x(1) gives two slots, 0 and 1. Only slot 0 is filled,
                ' and the count of 1 passed to addEditPropCommand says how many are used.
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "BackColor"
                ' The original value is read before the control changes. Reading it afterwards
                ' would record the new value twice, and undo would restore nothing. Every
                ' recording setter below keeps this order.
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the background color
                m_widget.BackColor = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Check for any change in state
                If (m_widget.BackgroundImage Is Value) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "BackgroundImage"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the image
                m_widget.BackgroundImage = Value

                ' Check to see if image already exists in the depository
                Dim imgHandle As Integer
                ' The history stores the image as a depository handle, not through
                ' getDynamicPropertyValue. A negative lookup result means the depository does not
                ' hold the image yet, so it is added and that handle is recorded.
                imgHandle = m_form.getImageHandleFromImageDepository(Value)

                ' If it does not exist, add it
                If (imgHandle < 0) Then
                    imgHandle = m_form.addImageToImageDepository(Value)
                End If

                ' Fill in remaining parameter information
                paramValNew(0) = PD_WinTypeMgr.strToInt(imgHandle)

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
        Public Overloads Property BorderStyle() As System.Windows.Forms.BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.BorderStyle)
                ' Check for any change in state
                If (m_widget.BorderStyle.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "BorderStyle"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the UI control
                m_widget.BorderStyle = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
        Public Overloads Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                ' Check for any change in state
                If (m_widget.Cursor.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the UI control
                m_widget.Cursor = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property DataBindings() As ControlBindingsCollection
            Get
                ' Assignments are ignored. Bindings are changed through the collection the getter
                ' returns, which belongs to the widget.
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As ControlBindingsCollection)
                ' Do nothing
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(True)> _
        <AlwaysVisible()> _
        Public Overloads Property Dock() As DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As DockStyle)
                ' Check for any change in state
                If (m_widget.Dock.Equals(Value) = True) Then Exit Property

                ' Create string for original and new values
                Dim paramNames(5) As String
                ' (5) gives six slots, 0 to 5. Five are filled and the count passed is 5.
                Dim paramValOrg(5) As String
                Dim paramValNew(5) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Dock"
                ' Docking moves and resizes the control, so position and size are recorded with
                ' Dock. All five originals are read before Dock is set, so undo restores the
                ' bounds as well as the style.
                paramNames(1) = "PosX"
                paramNames(2) = "PosY"
                paramNames(3) = "SizeX"
                paramNames(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))
                m_widgetMgr.getDynamicPropertyValue(paramNames(1), vbNullString, paramValOrg(1))
                m_widgetMgr.getDynamicPropertyValue(paramNames(2), vbNullString, paramValOrg(2))
                m_widgetMgr.getDynamicPropertyValue(paramNames(3), vbNullString, paramValOrg(3))
                m_widgetMgr.getDynamicPropertyValue(paramNames(4), vbNullString, paramValOrg(4))

                ' Set new property
                m_widget.Dock = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))
                m_widgetMgr.getDynamicPropertyValue(paramNames(1), vbNullString, paramValNew(1))
                m_widgetMgr.getDynamicPropertyValue(paramNames(2), vbNullString, paramValNew(2))
                m_widgetMgr.getDynamicPropertyValue(paramNames(3), vbNullString, paramValNew(3))
                m_widgetMgr.getDynamicPropertyValue(paramNames(4), vbNullString, paramValNew(4))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 5)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property [Enabled]() As Boolean
            Get
                ' Enabled is read and set through PD_WidgetMgr helpers, not m_widget.Enabled.
                ' setControl and saveControlUI set the control's own Enabled and Visible to True.
                ' Values are recorded as the strings "TRUE" and "FALSE".
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                ' Check for any change in state
                If (PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Enabled"
                If (PD_WidgetMgr.isEnabledControl(m_widget) = True) Then
                    paramValOrg(0) = "TRUE"
                Else
                    paramValOrg(0) = "FALSE"
                End If

                ' Set new property
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)

                ' Fill in the new parameter value
                If (PD_WidgetMgr.isEnabledControl(m_widget) = True) Then
                    paramValNew(0) = "TRUE"
                Else
                    paramValNew(0) = "FALSE"
                End If

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Check for any change in state
                If (m_widget.Font.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Font"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the UI control
                m_widget.Font = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                ' Check for any change in state
                If (m_widget.ForeColor.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the foreground color
                m_widget.ForeColor = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
        <System.ComponentModel.Browsable(True)> _
        Public Overloads Property Image() As System.Drawing.Image
            Get
                Return m_widget.Image
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Check for any change in state
                If (m_widget.Image Is Value) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Image"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the image
                m_widget.Image = Value

                ' Check to see if image already exists in the depository
                Dim imgHandle As Integer
                ' Same handle scheme as BackgroundImage. A negative lookup adds the image to the
                ' depository first.
                imgHandle = m_form.getImageHandleFromImageDepository(Value)

                ' If it does not exist, add it
                If (imgHandle < 0) Then
                    imgHandle = m_form.addImageToImageDepository(Value)
                End If

                ' Fill in remaining parameter information
                paramValNew(0) = PD_WinTypeMgr.strToInt(imgHandle)

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property Location() As Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As Point)
                ' Check for any change in state
                If (m_widget.Location.Equals(Value) = True) Then Exit Property

                ' Create string for original and new values
                Dim paramNames(2) As String
                Dim paramValOrg(2) As String
                ' Two slots, 0 and 1, hold the two new values. The count passed is 2.
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "PosX"
                paramNames(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))
                m_widgetMgr.getDynamicPropertyValue(paramNames(1), vbNullString, paramValOrg(1))

                ' Update the UI control
                m_widget.Location = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))
                m_widgetMgr.getDynamicPropertyValue(paramNames(1), vbNullString, paramValNew(1))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 2)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            <System.ComponentModel.Description("The unique name of the UI component")> _
            <System.ComponentModel.Category("Design")> _
            Public Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                If (m_widget.Name.Equals(Value) = True) Then Exit Property

                ' Check to see if desired name is valid (e.g. not a duplicate)
                If (PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) = False) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Name"
                ' The old name is taken from the control itself. Old and new names go to
                ' addEditPropCommand as its first two arguments, while the other setters pass the
                ' unchanged name twice.
                paramValOrg(0) = m_widget.Name

                ' Update the name of the UI widget
                m_widget.Name = Value

                ' Fill in the parameter with the new name
                paramValNew(0) = Value

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(paramValOrg(0), paramValNew(0), paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' Check for any change in state
                If (m_widget.Size.Equals(Value) = True) Then Exit Property

                ' Create string for original and new values
                Dim paramNames(2) As String
                Dim paramValOrg(2) As String
                ' Two slots, 0 and 1, hold SizeX and SizeY. The count passed is 2.
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "SizeX"
                paramNames(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))
                m_widgetMgr.getDynamicPropertyValue(paramNames(1), vbNullString, paramValOrg(1))

                ' Update the UI control
                m_widget.Size = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))
                m_widgetMgr.getDynamicPropertyValue(paramNames(1), vbNullString, paramValNew(1))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 2)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property SizeMode() As PictureBoxSizeMode
            Get
                Return m_widget.SizeMode
            End Get
            Set(ByVal Value As PictureBoxSizeMode)
                m_widget.SizeMode = Value
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property [TabIndex]() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                ' Check for any change in state
                If (m_widget.TabIndex.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the UI control
                m_widget.TabIndex = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property [TabStop]() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        ' UI control override
        <System.ComponentModel.Browsable(False)> _
            Public Overloads Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property [Text]() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                ' Check for any change in state
                If (m_widget.Text.Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Text"
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValOrg(0))

                ' Update the UI control
                m_widget.Text = Value

                ' Fill in remaining parameter information
                m_widgetMgr.getDynamicPropertyValue(paramNames(0), vbNullString, paramValNew(0))

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

        ' Manually implemented tool tip property
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            <System.ComponentModel.Category("Behavior")> _
            <System.ComponentModel.Description("The tool tip text that appears when the mouse hovers over the UI component")> _
            Public Overloads Property [ToolTip]() As String
            Get
                ' Tool tip is not a PictureBox property here. It lives only as the manager's
                ' dynamic property "ToolTip", read and written by name.
                Dim value As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", vbNullString, value)
                Return value
            End Get
            Set(ByVal Value As String)
                ' See if the value has changed; if not, exit
                Dim oldValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", vbNullString, oldValue)
                ' VB string = treats Nothing and "" as equal. Setting an empty tool tip where none
                ' is stored therefore records no edit.
                If (oldValue = Value) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "ToolTip"
                paramValOrg(0) = oldValue

                ' If the value *has* changed, update the tool tip.
                m_widgetMgr.setDynamicPropertyValue("ToolTip", vbNullString, Value)

                ' Fill in remaining parameter information
                paramValNew(0) = Value

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()

            End Set
        End Property

        ' UI control override
        <AlwaysVisible()> _
            <System.ComponentModel.Browsable(True)> _
            Public Overloads Property Visible() As Boolean
            Get
                ' Same helper scheme as Enabled, with "TRUE" and "FALSE" recorded.
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                ' Check for any change in state
                If (PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) = True) Then Exit Property

                ' Create a variable to contain the param names, original and new values
                Dim paramNames(1) As String
                Dim paramValOrg(1) As String
                Dim paramValNew(1) As String

                ' Fill in the parameter name & original value
                paramNames(0) = "Visible"
                If (PD_WidgetMgr.isVisibleControl(m_widget) = True) Then
                    paramValOrg(0) = "TRUE"
                Else
                    paramValOrg(0) = "FALSE"
                End If

                ' Set new property
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)

                ' Fill in the parameter value
                If (PD_WidgetMgr.isVisibleControl(m_widget) = True) Then
                    paramValNew(0) = "TRUE"
                Else
                    paramValNew(0) = "FALSE"
                End If

                ' Add the edit command (w/ original & new param values) to the Edit History
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, paramNames, paramValOrg, paramValNew, 1)

                ' Refresh the form
                m_form.Refresh()
            End Set
        End Property

    End Class

    ''' <summary>
    ''' InitializeComponent does not create m_propertyGrid. The grid is only titled and attached
    ''' here.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_propertyGrid.Text = "PictureBox Property Page"

        ' Attach the property grid to this control
        Me.Controls.Add(m_propertyGrid)

    End Sub

    ''' <summary>
    ''' Grid cleanup runs before the close handler. The handler is optional and runs only when set.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Clean up anything in the grid that requires it
        m_propertyGrid.gridClosing()

        ' Close the form
        If (IsNothing(m_ppgCloseEventHandler) = False) Then m_ppgCloseEventHandler.Invoke()

    End Sub

    ''' <summary>
    ''' Base defaults win. Picture box names are answered only when the base returns Nothing.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim strOut As String
        strOut = MyBase.getDefPropValue(name)

        If (IsNothing(strOut) = False) Then
            getDefPropValue = strOut
            Exit Function
        End If

        ' Image defaults to -1, returned as the string "-1", the same value
        ' getDynamicPropertyValue gives when no image is set. Other unknown names give "" rather
        ' than Nothing.
        If (name = "BorderStyle") Then
            getDefPropValue = DEF_BORDER_STYLE
        ElseIf (name = "Image") Then
            getDefPropValue = -1
        Else
            getDefPropValue = ""
        End If
    End Function

    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        If (IsNothing(ctrl) = False) Then
            ' Compares the exact runtime type name, so classes derived from PictureBox are
            ' rejected too. A Nothing control passes this check and clears the picture box
            ' properties below.
            If (ctrl.GetType.Name.ToString <> "PictureBox") Then
                MessageBox.Show("Internal Error: Control not a PictureBox", "Internal Error")
                Exit Sub
            End If
        End If

        ' Make sure the params are correct for this control
        MyBase.setControl(ctrl, assignToUI)

        ' Assign this control to our class-level reference
        Dim ctlRef As PictureBox
        ' CType of Nothing gives Nothing, which selects the removal branch below.
        ctlRef = CType(ctrl, PictureBox)

        ' Get the widget into the property grid
        If (IsNothing(ctlRef) = False) Then m_propertyGrid.setWidget(m_form, ctlRef, New PD_PropEditWrapper(m_form, Me, ctlRef), Me)

        ' With no control, the BorderStyle and Image entries are removed so values from an earlier
        ' control are not kept.
        If (IsNothing(ctlRef) = True) Then
            ' Remove widget specific properties if no control is assigned
            removeProperty("BorderStyle")
            removeProperty("Image")
        Else
            ' Control param adding if necessary
            If (ctlRef.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)) Then
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(ctlRef.BorderStyle))
            End If

            ' Use the new image tracking method
            setImageProperty("Image", ctlRef.Image, True)

        End If

        ' Only assign properties to control if directed
        If (assignToUI = True) Then
            ' The control itself is always made enabled and visible here. The Enabled and Visible
            ' grid properties use PD_WidgetMgr helpers instead of these flags.
            If (IsNothing(m_control) = False) Then
                m_control.Enabled = True
                m_control.Visible = True
            End If
            Refresh()
        End If

    End Sub

    Public Overrides Sub assignPropertiesToControl()
        Dim ctlRef As PictureBox
        Dim i As Integer

        ' Base properties are assigned first, then the picture box ones.
        MyBase.assignPropertiesToControl()
        ctlRef = CType(m_control, PictureBox)
        If (IsNothing(ctlRef) = True) Then Exit Sub

        ' Make sure any widget specific code params are brought into the UI
        Dim paramName As String
        ' A missing BorderStyle entry gives the DEF_BORDER_STYLE style. This mirrors
        ' saveControlUI, which removes the entry for that style.
        i = findPropertyIndex("BorderStyle")
        If (i >= 0) Then
            paramName = m_propList(i).value
            ctlRef.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(paramName)
        Else
            ctlRef.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        ' Handle the new image tracking method
        assignImageProperty("Image", ctlRef.Image)

        ctlRef.Refresh()

    End Sub

    Public Overrides Function saveControlUI() As Boolean
        ' A False from the base ends here with the default return value False.
        If (MyBase.saveControlUI() = False) Then Exit Function

        If (IsNothing(m_control) = True) Then
            saveControlUI = False
            Exit Function
        End If

        Dim ctlRef As PictureBox
        ctlRef = CType(m_control, PictureBox)

        ' Specific setting of the border style
        If (PD_WinTypeMgr.getBorderStyleName(ctlRef.BorderStyle) = DEF_BORDER_STYLE) Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(ctlRef.BorderStyle))
        End If

        ' Handle the new image tracking method
        setImageProperty("Image", ctlRef.Image, True)

        If (IsNothing(m_control) = False) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        saveControlUI = True
    End Function

    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        ' Names the base handles are answered by the base, so they never reach the picture box
        ' lookups below.
        If (MyBase.getDynamicPropertyValue(name, args, value) = True) Then
            getDynamicPropertyValue = True
            Exit Function
        End If

        Dim ctlRef As PictureBox
        ctlRef = CType(m_control, PictureBox)
        If (IsNothing(ctlRef) = True) Then
            getDynamicPropertyValue = False
            Exit Function
        End If

        Dim value2 As Integer
        If (name = "BorderStyle") Then
            value = PD_WinTypeMgr.getBorderStyleName(ctlRef.BorderStyle)
            Return True
        ElseIf (name = "Image") Then
            ' -1 means no image. It matches the Image default in getDefPropValue and the negative
            ' check in setDynamicPropertyValue.
            If (ctlRef.Image Is Nothing = True) Then
                value2 = -1
            Else
                value2 = m_form.getImageHandleFromImageDepository(ctlRef.Image)
            End If
            value = PD_WinTypeMgr.strToInt(value2)
            Return True
        End If

        ' Unknown names give an empty string and False.
        value = ""
        getDynamicPropertyValue = False
    End Function

    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        ' The base gets the first chance to set the value, as in getDynamicPropertyValue.
        If (MyBase.setDynamicPropertyValue(name, args, value) = True) Then
            setDynamicPropertyValue = True
            Exit Function
        End If

        Dim ctlRef As PictureBox
        ctlRef = CType(m_control, PictureBox)
        If (IsNothing(ctlRef) = True) Then
            setDynamicPropertyValue = False
            Exit Function
        End If

        Dim bValue As Boolean
        Dim value2 As Integer
        ' Any exception raised in a branch returns False.
        Try
            If (name = "BorderStyle") Then
                ctlRef.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                bValue = True
            ElseIf (name = "Image") Then
                ' Image takes a depository handle as text. A negative handle clears the image.
                value2 = PD_WinTypeMgr.strToInt(value)
                If (value2 < 0) Then
                    ctlRef.Image = Nothing
                Else
                    ctlRef.Image = m_form.getImageFromImageDepository(value2)
                End If
                bValue = True
            ElseIf (name = "ImageFromFile") Then
                ' ImageFromFile: an empty path clears the image. A path that fails
                ' isValidImageFile leaves the image unchanged and still returns True.
                If (PD_WinFormTools.stringEmpty(value) = True) Then
                    ctlRef.Image = Nothing
                Else
                    If (PD_WinFormTools.isValidImageFile(value, True) = True) Then ctlRef.Image = PD_WinFormTools.imageFromFile(value)
                End If
                bValue = True
            ElseIf (name = "ImageFromImageDep") Then
                value2 = PD_WinTypeMgr.strToInt(value)
                ctlRef.Image = m_form.getImageFromImageDepository(value2)
                bValue = True
            End If
        Catch ex As System.Exception
            Return False
        End Try

        setDynamicPropertyValue = bValue
    End Function

End Class
