' Runs the property page for a WinForms TextBox in a form designer. It keeps a property list that
' holds only the TextBox settings that differ from their defaults, writes that list onto the live
' control, and reads the control's state back into the list. setControl fills the list from a
' control and gives the property grid a PD_PropEditWrapper around it. assignPropertiesToControl
' applies the list to the control, and saveControlUI copies the control's current state back into
' the list after grid editing. getDynamicPropertyValue and setDynamicPropertyValue expose the same
' settings by string name, along with runtime values such as selection and text length. The nested
' wrapper forwards grid edits to the real TextBox and records most of them on the form as edit
' commands with old and new string values.
Imports System.ComponentModel
Imports obvafen.PD_WinTypeMgr
Imports obvafen.PD_WinFormTools

''' <summary>
''' Each override below calls the base implementation first and handles TextBox-specific names only
''' when the base returns nothing or declines, so the names the base handles never reach the
''' branches here.
''' </summary>
Public Class PD_TextBoxMgr

#Region "- Standard Property Page Routines -"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The caption is set before the grid is added to the page, so it is already in place when
        ' the grid first appears.
        m_propertyGrid.Text = "TextBox Property Page"
        ' The grid is added after InitializeComponent, so it joins the controls the designer code
        ' has already created.
        Me.Controls.Add(m_propertyGrid)
    End Sub

    ''' <summary>
    ''' The grid gets its gridClosing call before the optional close handler runs, so the handler
    ''' sees the grid already closed out. When no handler is assigned, only the grid is notified.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        m_propertyGrid.gridClosing()
        If Not (IsNothing(m_ppgCloseEventHandler)) Then
            m_ppgCloseEventHandler()
        End If
    End Sub

#End Region


#Region "- Default Property List Definition -"
    ''' <summary>
    ''' Defaults for colours, cursor, border, casing, alignment and scroll bars are kept as names,
    ''' and the getXxxFromName and getXxxName helpers convert them to and from enum values. A stored
    ''' value equal to one of these names counts as "not set".
    ''' </summary>
    Const DEF_BACK_COLOR = "Window"
    Const DEF_CURSOR = "IBeam"
    Const DEF_FORE_COLOR = "WindowText"

    Const DEF_BORDER_STYLE = "Fixed3D"
    Const DEF_CASING = "Normal"
    Const DEF_CONTENT_ALIGNMENT = "Left"
    ''' <summary>
    ''' This value is both the default MaxLength and the upper clamp that assignPropertiesToControl
    ''' and setDynamicPropertyValue apply to any MaxLength they receive as a string.
    ''' </summary>
    Const DEF_MAXLENGTH = 32767
    Const DEF_SCROLLBARS = "None"

    ''' <summary>
    ''' Supplies the default back colour name to the base class, which uses it for the shared colour
    ''' properties.
    ''' </summary>
    Protected Overrides Function defBackColorName() As String
        Return DEF_BACK_COLOR
    End Function

    Protected Overrides Function defCursorName() As String
        Return DEF_CURSOR
    End Function

    Protected Overrides Function defForeColorName() As String
        Return DEF_FORE_COLOR
    End Function

    ''' <summary>
    ''' Looks up the default value for a named property. The base class is asked first, and any
    ''' non-Nothing answer wins, so names such as the colours resolve there. Only when the base
    ''' returns Nothing are the TextBox-specific names checked here.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim retval As String = MyBase.getDefPropValue(name)
        If Not (IsNothing(retval)) Then Return retval

        If (name = "BorderStyle") Then Return DEF_BORDER_STYLE
        If (name = "Casing") Then Return DEF_CASING
        ' DEF_MAXLENGTH is an integer constant, so it is returned through implicit conversion as
        ' the string "32767".
        If (name = "MaxLength") Then Return DEF_MAXLENGTH
        If (name = "Multiline") Then Return "FALSE"

        ' An empty string stands for "no password character". This matches setControl and
        ' saveControlUI, which store no entry while the control's PasswordChar is the null char.
        If (name = "PasswordChar") Then Return ""

        If (name = "ReadOnly") Then Return "FALSE"
        If (name = "ScrollBars") Then Return DEF_SCROLLBARS
        If (name = "TextAlign") Then Return DEF_CONTENT_ALIGNMENT
        If (name = "WordWrap") Then Return "TRUE"

        ' Names that neither the base nor this class knows get an empty string, not Nothing.
        Return ""
    End Function

#End Region '- Default Property List Definition -
#Region "- Properties Page Routines -"

    ''' <summary>
    ''' Binds the page to a control and rebuilds the TextBox part of the property list from it. Each
    ''' setting is stored only when it differs from its default and is removed otherwise, so the
    ''' list describes just the changes. When assignToUI is True, the control is also made enabled
    ''' and visible and the page is repainted. Passing Nothing clears every TextBox entry.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
        If (IsNothing(ctrl) = False) Then
            ' The check uses the exact runtime type name, so a class derived from TextBox under
            ' another name is rejected. That includes PD_PropEditWrapper. Returning here happens
            ' before the base setControl, so the page state is left as it was.
            If (ctrl.GetType.Name.ToString <> "TextBox") Then
                MessageBox.Show("Internal Error: Control not a TextBox", "Internal Error")
                Return
            End If
        End If

        ' The base is called with a Nothing control as well, so the shared part of the list is
        ' updated in both cases.
        MyBase.setControl(ctrl, assignToUI)

        Dim txtBox As TextBox = CType(ctrl, TextBox)
        If (IsNothing(txtBox) = False) Then
            ' The grid is given the wrapper rather than the TextBox itself, so edits made in the
            ' grid pass through the wrapper's setters and are recorded as edit commands on the
            ' form.
            m_propertyGrid.setWidget(m_form, txtBox, New PD_PropEditWrapper(m_form, Me, txtBox), Me)
        End If

        If (IsNothing(txtBox)) Then
            ' With no control bound, every TextBox entry is removed so that nothing from a
            ' previous control stays in the list.
            removeProperty("BorderStyle")
            removeProperty("Casing")
            removeProperty("MaxLength")
            removeProperty("Multiline")
            removeProperty("PasswordChar")
            removeProperty("ReadOnly")
            removeProperty("ScrollBars")
            removeProperty("TextAlign")
            removeProperty("WordWrap")
        Else
            '- BorderStyle
            If (txtBox.BorderStyle = getBorderStyleFromName(DEF_BORDER_STYLE)) Then
                ' Example: a control with Fixed3D matches the default and leaves no entry, while
                ' FixedSingle is stored under its name.
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", getBorderStyleName(txtBox.BorderStyle))
            End If

            '- CharacterCasing
            If (getCharacterCasingName(txtBox.CharacterCasing) = DEF_CASING) Then
                removeProperty("Casing")
            Else
                setProperty("Casing", getCharacterCasingName(txtBox.CharacterCasing))
            End If

            '- MaxLength
            If (txtBox.MaxLength = DEF_MAXLENGTH) Then
                ' Example: MaxLength 32767 removes the entry, while MaxLength 100 stores "100".
                removeProperty("MaxLength")
            Else
                setProperty("MaxLength", CStr(txtBox.MaxLength))
            End If

            '- Multiline
            If (txtBox.Multiline = True) Then
                ' Multiline defaults to False, so an entry exists only as "TRUE". WordWrap below
                ' is the reverse: it defaults to True and is stored only as "FALSE".
                setProperty("Multiline", "TRUE")
            Else
                removeProperty("Multiline")
            End If

            '- PasswordChar
            If (txtBox.PasswordChar = vbNullChar) Then
                ' The null char means the text is not masked. Any other character is stored as a
                ' one-character string, for example "*".
                removeProperty("PasswordChar")
            Else
                setProperty("PasswordChar", CStr(txtBox.PasswordChar))
            End If

            '- ReadOnly
            If (txtBox.ReadOnly = False) Then
                removeProperty("ReadOnly")
            Else
                setProperty("ReadOnly", "TRUE")
            End If

            '- ScrollBars
            If (getScrollBarsName(txtBox.ScrollBars) = DEF_SCROLLBARS) Then
                removeProperty("ScrollBars")
            Else
                setProperty("ScrollBars", getScrollBarsName(txtBox.ScrollBars))
            End If

            '- TextAlign
            If (getTextAlignName(txtBox.TextAlign) = DEF_CONTENT_ALIGNMENT) Then
                removeProperty("TextAlign")
            Else
                setProperty("TextAlign", getTextAlignName(txtBox.TextAlign))
            End If

            '- WordWrap
            If (txtBox.WordWrap = True) Then
                ' WordWrap being True is the default, so the entry is dropped.
                removeProperty("WordWrap")
            Else
                setProperty("WordWrap", "FALSE")
            End If
        End If

        ' A caller that only wants the list refreshed stops here. The control's Enabled and
        ' Visible flags are left untouched and the page is not repainted.
        If (assignToUI = False) Then Return

        If (IsNothing(m_control) = False) Then
            ' Whatever Enabled and Visible values the control held, it is left enabled and visible
            ' while the page is bound to it.
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the property list onto the bound TextBox, which is the reverse of setControl. For
    ''' every TextBox setting, a stored entry is converted and applied. A missing entry applies the
    ''' default explicitly, so removing an entry resets a control that previously held a non-default
    ''' value. The base class applies its shared properties first.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        MyBase.assignPropertiesToControl()

        Dim index As Integer
        Dim maxLength As Integer
        Dim txtBox As TextBox = CType(m_control, TextBox)
        ' CType of a Nothing m_control yields Nothing, so with no bound control only the base part
        ' is applied.
        If (IsNothing(txtBox)) Then Return

        '- Handle modifications to various properties
        '- BorderStyle
        index = findPropertyIndex("BorderStyle")
        If (index >= 0) Then
            ' The stored value is a name such as "FixedSingle", which the helper turns back into
            ' the enum value.
            txtBox.BorderStyle = getBorderStyleFromName(m_propList(index).value)
        Else
            txtBox.BorderStyle = getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        '- CharacterCasing
        index = findPropertyIndex("Casing")
        If (index >= 0) Then
            txtBox.CharacterCasing = getCharacterCasingFromName(m_propList(index).value)
        Else
            txtBox.CharacterCasing = getCharacterCasingFromName(DEF_CASING)
        End If

        '- MaxLength
        index = findPropertyIndex("MaxLength")
        If (index >= 0) Then
            ' The stored string is clamped to 0..DEF_MAXLENGTH. For example, "-5" becomes 0,
            ' "50000" becomes 32767, and "200" stays 200.
            maxLength = strToInt(m_propList(index).value)
            If (maxLength < 0) Then
                maxLength = 0
            ElseIf (maxLength > DEF_MAXLENGTH) Then
                maxLength = DEF_MAXLENGTH
            End If
            txtBox.MaxLength = maxLength
        Else
            txtBox.MaxLength = DEF_MAXLENGTH
        End If

        '- Multiline
        index = findPropertyIndex("Multiline")
        If (index >= 0) Then
            ' getBoolFromName interprets the stored "TRUE"/"FALSE" string written by setControl
            ' and saveControlUI.
            txtBox.Multiline = getBoolFromName(m_propList(index).value)
        Else
            txtBox.Multiline = False
        End If

        '- PasswordChar
        index = findPropertyIndex("PasswordChar")
        If (index >= 0) Then
            ' CChar takes the first character of the stored string, so "*" becomes '*'.
            txtBox.PasswordChar = CChar(m_propList(index).value)
        Else
            ' ChrW(0) turns masking off, which matches the absent entry.
            txtBox.PasswordChar = ChrW(0)
        End If

        '- ReadOnly
        index = findPropertyIndex("ReadOnly")
        If (index >= 0) Then
            txtBox.ReadOnly = getBoolFromName(m_propList(index).value)
        Else
            txtBox.ReadOnly = False
        End If

        '- ScrollBars
        index = findPropertyIndex("ScrollBars")
        If (index >= 0) Then
            txtBox.ScrollBars = getScrollBarsFromName(m_propList(index).value)
        Else
            txtBox.ScrollBars = getScrollBarsFromName(DEF_SCROLLBARS)
        End If

        '- TextAlignment
        index = findPropertyIndex("TextAlign")
        If (index >= 0) Then
            txtBox.TextAlign = getTextAlignFromName(m_propList(index).value)
        Else
            txtBox.TextAlign = getTextAlignFromName(DEF_CONTENT_ALIGNMENT)
        End If

        '- WordWrap
        index = findPropertyIndex("WordWrap")
        If (index >= 0) Then
            txtBox.WordWrap = getBoolFromName(m_propList(index).value)
        Else
            ' An absent WordWrap entry means True, the inverse of Multiline and ReadOnly, which
            ' fall back to False.
            txtBox.WordWrap = True
        End If

        ' The control is repainted once, after all settings have been applied.
        txtBox.Refresh()
    End Sub

    ''' <summary>
    ''' Copies the TextBox's current state back into the property list after it has been edited
    ''' through the grid wrapper, which writes directly to the control. It uses the same
    ''' keep-only-non-defaults rule as setControl, so both directions agree on which entries exist.
    ''' It returns False, leaving the TextBox entries unchanged, if the base save fails or no
    ''' control is bound.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        '- Retrieve settings that cannot be accessed by the property grid
        Dim success As Boolean = MyBase.saveControlUI
        ' The base save runs first, and a failure there stops the TextBox-specific save.
        If (success = False) Then Return False

        If (IsNothing(m_control)) Then Return False

        ' m_control passed the Nothing check and setControl admits only controls whose type name
        ' is TextBox, so the cast gives a usable TextBox.
        Dim txtBox As TextBox = CType(m_control, TextBox)
        ' Here the border style is compared by its name, while setControl compares enum values.
        ' Both treat Fixed3D as the default.
        If (getBorderStyleName(txtBox.BorderStyle) = DEF_BORDER_STYLE) Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", getBorderStyleName(txtBox.BorderStyle))
        End If

        If (getCharacterCasingName(txtBox.CharacterCasing) = DEF_CASING) Then
            removeProperty("Casing")
        Else
            setProperty("Casing", getCharacterCasingName(txtBox.CharacterCasing))
        End If

        If (txtBox.MaxLength = DEF_MAXLENGTH) Then
            removeProperty("MaxLength")
        Else
            ' MaxLength is stored in decimal, for example "100", and strToInt reads it back in
            ' assignPropertiesToControl.
            setProperty("MaxLength", CStr(txtBox.MaxLength))
        End If

        If (txtBox.Multiline = False) Then
            removeProperty("Multiline")
        Else
            setProperty("Multiline", "TRUE")
        End If

        If (txtBox.PasswordChar = vbNullChar) Then
            removeProperty("PasswordChar")
        Else
            ' A non-null password character is stored as a one-character string, for example "*".
            setProperty("PasswordChar", CStr(txtBox.PasswordChar))
        End If

        If (txtBox.ReadOnly = False) Then
            removeProperty("ReadOnly")
        Else
            setProperty("ReadOnly", "TRUE")
        End If

        If (getScrollBarsName(txtBox.ScrollBars) = DEF_SCROLLBARS) Then
            removeProperty("ScrollBars")
        Else
            setProperty("ScrollBars", getScrollBarsName(txtBox.ScrollBars))
        End If

        If (getTextAlignName(txtBox.TextAlign) = DEF_CONTENT_ALIGNMENT) Then
            removeProperty("TextAlign")
        Else
            setProperty("TextAlign", getTextAlignName(txtBox.TextAlign))
        End If

        If (txtBox.WordWrap = True) Then
            removeProperty("WordWrap")
        Else
            setProperty("WordWrap", "FALSE")
        End If

        ' As in setControl, the bound control is left enabled and visible after a save.
        If (IsNothing(m_control) = False) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Return True
    End Function

#End Region '- Properties Page Routines -
#Region "- Property Access Routines -"

    ''' <summary>
    ''' Returns a TextBox property as a string through value and reports whether the name was
    ''' recognised. Besides the stored settings, it answers runtime-only names (CanUndo, Modified,
    ''' SelectedText, SelectionStart, SelectionLength, TextLength) that never appear in the property
    ''' list. The wrapper's setters call this on the manager to capture old and new values for edit
    ''' commands.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, _
                                                      ByVal args As String, _
                                                      ByRef value As String) As Boolean

        ' Names the base recognises are answered there and never reach the TextBox branches.
        If (MyBase.getDynamicPropertyValue(name, args, value) = True) Then Return True

        Dim txtBox As TextBox = CType(m_control, TextBox)
        ' With no bound control, value is left as it came in and False is returned.
        If (IsNothing(txtBox)) Then Return False

        If (name = "BorderStyle") Then
            value = getBorderStyleName(txtBox.BorderStyle)
            Return True
        ElseIf (name = "CanUndo") Then
            ' CanUndo, Modified and TextLength can only be read. setDynamicPropertyValue has no
            ' branch for them, so setting them returns False.
            value = getBoolName(txtBox.CanUndo)
            Return True
        ElseIf (name = "Casing") Then
            value = getCharacterCasingName(txtBox.CharacterCasing)
            Return True
        ElseIf (name = "MaxLength") Then
            value = CStr(txtBox.MaxLength)
            Return True
        ElseIf (name = "Modified") Then
            value = getBoolName(txtBox.Modified)
            Return True
        ElseIf (name = "Multiline") Then
            value = getBoolName(txtBox.Multiline)
            Return True

        ElseIf (name = "PasswordChar") Then
            ' A null password character comes back as a one-character string containing the null
            ' char, not as "".
            value = CStr(txtBox.PasswordChar)
            Return True

        ElseIf (name = "ReadOnly") Then
            value = getBoolName(txtBox.ReadOnly)
            Return True
        ElseIf (name = "ScrollBars") Then
            value = getScrollBarsName(txtBox.ScrollBars)
            Return True

        ElseIf (name = "SelectedText") Then
            ' Selection values reflect the control's live caret and selection state at the moment
            ' of the call.
            value = txtBox.SelectedText
            Return True
        ElseIf (name = "SelectionLength") Then
            value = CStr(txtBox.SelectionLength)
            Return True
        ElseIf (name = "SelectionStart") Then
            value = CStr(txtBox.SelectionStart)
            Return True
        ElseIf (name = "TextAlign") Then
            value = getTextAlignName(txtBox.TextAlign)
            Return True
        ElseIf (name = "TextLength") Then
            value = CStr(txtBox.TextLength)
            Return True
        ElseIf (name = "WordWrap") Then
            value = getBoolName(txtBox.WordWrap)
            Return True
        End If

        ' For an unknown name, value is cleared to "" and False tells the caller the name was not
        ' handled.
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' Sets a TextBox property from its string form and returns True when the name was recognised
    ''' and the assignment succeeded. The base gets the first chance. "AddItems" appends text and
    ''' has no matching getter. Any exception thrown while converting or assigning is caught, and
    ''' the method then returns False.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, _
                                                      ByVal args As String, _
                                                      ByVal value As String) As Boolean

        ' When the base handles the name, the TextBox branches are skipped entirely.
        If (MyBase.setDynamicPropertyValue(name, args, value) = True) Then Return True

        Dim maxLength As Integer
        Dim txtBox As TextBox = CType(m_control, TextBox)
        If (IsNothing(txtBox)) Then Return False

        ' A bad value, such as an unknown enum name or a rejected control setting, raises an
        ' exception here. The empty Catch sends control on to the final Return False.
        Try
            If (name = "BorderStyle") Then
                txtBox.BorderStyle = getBorderStyleFromName(value)
                Return True
            ElseIf (name = "Casing") Then
                txtBox.CharacterCasing = getCharacterCasingFromName(value)
                Return True
            ElseIf (name = "MaxLength") Then
                ' The same clamp as in assignPropertiesToControl: "40000" becomes 32767 and "-1"
                ' becomes 0.
                maxLength = strToInt(value)
                If (maxLength < 0) Then
                    maxLength = 0
                ElseIf (maxLength > DEF_MAXLENGTH) Then
                    maxLength = DEF_MAXLENGTH
                End If
                txtBox.MaxLength = maxLength
                Return True

            ElseIf (name = "Multiline") Then
                txtBox.Multiline = getBoolFromName(value)
                Return True

            ElseIf (name = "AddItems") Then
                ' Appends value as a new line. For example, Text "a" with value "b" becomes "a" &
                ' vbCrLf & "b", while an empty Text simply becomes "b", with no leading line
                ' break.
                If Not (stringEmpty(txtBox.Text)) Then txtBox.Text &= vbCrLf
                txtBox.Text &= value
                Return True
            ElseIf (name = "PasswordChar") Then
                ' Only the first character of value is used.
                txtBox.PasswordChar = CChar(value)
                Return True

            ElseIf (name = "ReadOnly") Then
                txtBox.ReadOnly = getBoolFromName(value)
                Return True

            ElseIf (name = "ScrollBars") Then
                txtBox.ScrollBars = getScrollBarsFromName(value)
                Return True

            ElseIf (name = "SelectedText") Then
                txtBox.SelectedText = value
                Return True
            ElseIf (name = "SelectionStart") Then
                ' A negative start or length makes the TextBox throw ArgumentOutOfRangeException.
                ' That exception is caught below and the method returns False.
                txtBox.SelectionStart = strToInt(value)
                Return True
            ElseIf (name = "SelectionLength") Then
                txtBox.SelectionLength = strToInt(value)
                Return True
            ElseIf (name = "TextAlign") Then
                txtBox.TextAlign = getTextAlignFromName(value)
                Return True

            ElseIf (name = "WordWrap") Then
                txtBox.WordWrap = getBoolFromName(value)
                Return True
            End If
        Catch ex As Exception
        End Try

        ' This is reached both for unknown names and after a caught exception.
        Return False
    End Function

#End Region '- Property Access Routines -

    ''' <summary>
    ''' Presents a TextBox to the property grid while forwarding every property to the real widget
    ''' held in m_widget. Properties marked Browsable(False) pass through unseen. Most visible
    ''' setters, when the value actually changes, read the old value as a string through the widget
    ''' manager, apply the change, read the new value, and hand both to m_form.addEditPropCommand,
    ''' then repaint the form. Setting a value equal to the current one records nothing.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits TextBox

        ''' <summary>
        ''' This is the real control being edited. The wrapper's own TextBox state is not used by
        ''' the properties below.
        ''' </summary>
        Private m_widget As TextBox
        Private m_form As PD_WinForm = Nothing
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        ''' <summary>
        ''' The fields are set only when the form, the manager and the widget are all supplied.
        ''' Otherwise m_widget stays Nothing and the other two keep their Nothing initialisers.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As TextBox)
            m_widget = Nothing
            If (IsNothing(form)) Then Return
            If (IsNothing(widgetMgr)) Then Return
            If (IsNothing(widget)) Then Return

            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        ''' <summary>
        ''' This and the other Browsable(False) properties are hidden from the grid and forward
        ''' directly to the widget, without recording an edit command.
        ''' </summary>
        <BrowsableAttribute(False)> Public Shadows Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Shadows Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Shadows Property AccessibleRole() As String
            Get
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                ' The grid sees the role as a string, and CInt converts it back to the numeric
                ' enum value before it is assigned.
                m_widget.AccessibleRole = CInt(Value)
            End Set
        End Property

        <BrowsableAttribute(False)> Public Shadows Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        ''' <summary>
        ''' The common recording pattern starts here. The old value is read, the widget is changed,
        ''' the new value is read back, and one command naming the widget, the property list and the
        ''' old and new values is added, with count 1.
        ''' </summary>
        <AlwaysVisible()> <Browsable(True)> Public Overloads Property BackColor() As System.Drawing.Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                If m_widget.BackColor.Equals(value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "BackColor"
                    ' The old value has to be captured before the assignment, because reading it
                    ' afterwards would record the new colour as both old and new.
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.BackColor = value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    ' The widget's name is passed twice because it does not change. Only the Name
                    ' setter passes different old and new names.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' This is a reference comparison, so assigning the same Image object is ignored,
                ' while a different object holding identical pixels is still recorded.
                If (m_widget.BackgroundImage Is Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.BackgroundImage = Value
                    ' The form's image store is searched first. A negative handle means the image
                    ' is not stored yet, so it is added and the handle of the new entry is used.
                    Dim imageHandle As Integer = m_form.getImageHandleFromImageDepository(Value)
                    If (imageHandle < 0) Then
                        imageHandle = m_form.addImageToImageDepository(Value)
                    End If
                    ' The new value is recorded as the image handle string rather than read back
                    ' through the manager.
                    pNewVals(0) = CStr(strToInt(CStr(imageHandle)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property BorderStyle() As System.Windows.Forms.BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.BorderStyle)
                ' Unlike most visible properties here, BorderStyle and CharacterCasing write
                ' straight to the widget and record no edit command. saveControlUI later picks the
                ' change up into the property list.
                m_widget.BorderStyle = Value
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property CharacterCasing() As System.Windows.Forms.CharacterCasing
            Get
                Return m_widget.CharacterCasing
            End Get
            Set(ByVal Value As System.Windows.Forms.CharacterCasing)
                m_widget.CharacterCasing = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Shadows Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <BrowsableAttribute(False)> Public Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal value As System.Windows.Forms.Cursor)
                If m_widget.Cursor.Equals(value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.Cursor = value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)

            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal value As System.Windows.Forms.DockStyle)
                ' Docking can move and resize the widget, so Dock, PosX, PosY, SizeX and SizeY are
                ' captured together, five entries in all.
                If m_widget.Dock.Equals(value) Then
                Else
                    Dim pNames(5) As String
                    Dim pOldVals(5) As String
                    Dim pNewVals(5) As String
                    pNames(0) = "Dock"
                    pNames(1) = "PosX"
                    pNames(2) = "PosY"
                    pNames(3) = "SizeX"
                    pNames(4) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widgetMgr.getDynamicPropertyValue(pNames(1), Nothing, pOldVals(1))
                    m_widgetMgr.getDynamicPropertyValue(pNames(2), Nothing, pOldVals(2))
                    m_widgetMgr.getDynamicPropertyValue(pNames(3), Nothing, pOldVals(3))
                    m_widgetMgr.getDynamicPropertyValue(pNames(4), Nothing, pOldVals(4))
                    ' The position and size values read after this assignment reflect the layout
                    ' that results from the new dock setting.
                    m_widget.Dock = value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_widgetMgr.getDynamicPropertyValue(pNames(1), Nothing, pNewVals(1))
                    m_widgetMgr.getDynamicPropertyValue(pNames(2), Nothing, pNewVals(2))
                    m_widgetMgr.getDynamicPropertyValue(pNames(3), Nothing, pNewVals(3))
                    m_widgetMgr.getDynamicPropertyValue(pNames(4), Nothing, pNewVals(4))
                    ' The count of 5 tells the command how many entries of the arrays are filled.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Shadows Property Enabled() As Boolean
            Get
                ' Enabled state is read through the isEnabledControl helper rather than the
                ' widget's own Enabled property.
                Return isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If isEnabledControl(m_widget).Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Enabled"
                    ' The old state is recorded as the literal "TRUE"/"FALSE" instead of going
                    ' through the manager.
                    If (isEnabledControl(m_widget) = True) Then
                        pOldVals(0) = "TRUE"
                    Else
                        pOldVals(0) = "FALSE"
                    End If
                    setEnabledControlStr(m_widget, Value)
                    ' The state is read back after the change, so the recorded new value is
                    ' whatever the helper actually applied.
                    If (isEnabledControl(m_widget) = True) Then
                        pNewVals(0) = "TRUE"
                    Else
                        pNewVals(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal value As System.Drawing.Font)
                If m_widget.Font.Equals(value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.Font = value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If m_widget.ForeColor.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.ForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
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

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property Location() As System.Drawing.Point
            Get
                Return m_widget.Location
            End Get

            Set(ByVal Value As System.Drawing.Point)
                ' A move records PosX and PosY as two entries, with count 2.
                If m_widget.Location.Equals(Value) Then
                Else
                    Dim pNames(2) As String
                    Dim pOldVals(2) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "PosX"
                    pNames(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widgetMgr.getDynamicPropertyValue(pNames(1), Nothing, pOldVals(1))
                    m_widget.Location = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_widgetMgr.getDynamicPropertyValue(pNames(1), Nothing, pNewVals(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property MaxLength() As Integer
            Get
                Return m_widget.MaxLength
            End Get
            Set(ByVal Value As Integer)
                If m_widget.MaxLength.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "MaxLength"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.MaxLength = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <BrowsableAttribute(True)> Public Overloads Property Multiline() As Boolean
            Get
                Return m_widget.Multiline
            End Get

            Set(ByVal Value As Boolean)
                If m_widget.Multiline.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Multiline"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.Multiline = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Renames the widget. A rejected name changes nothing and records nothing.
        ''' </summary>
        <BrowsableAttribute(True)> <AlwaysVisible()> <CategoryAttribute("Design"), DescriptionAttribute("The unique name of the UI component")> Public Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal value As String)
                If m_widget.Name.Equals(value) Then
                Else
                    ' checkValidNewControlName vets the proposed name against the widget and the
                    ' form, and a failed check leaves the current name in place.
                    If Not (checkValidNewControlName(value, m_widget, m_form, True)) Then Return
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Name"
                    pOldVals(0) = m_widget.Name
                    m_widget.Name = value
                    pNewVals(0) = value
                    ' The old name and then the new name are passed, where the other setters pass
                    ' the unchanged name twice.
                    m_form.addEditPropCommand(pOldVals(0), pNewVals(0), pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property PasswordChar() As Char
            Get
                Return m_widget.PasswordChar
            End Get

            Set(ByVal Value As Char)
                ' Char equality is exact, so changing between two different masking characters is
                ' recorded while reassigning the same one is not.
                If m_widget.PasswordChar.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "PasswordChar"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.PasswordChar = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property [ReadOnly]() As Boolean
            Get
                Return m_widget.ReadOnly
            End Get

            Set(ByVal Value As Boolean)
                If m_widget.ReadOnly.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "ReadOnly"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.ReadOnly = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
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

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property ScrollBars() As System.Windows.Forms.ScrollBars
            Get
                Return m_widget.ScrollBars
            End Get
            Set(ByVal value As System.Windows.Forms.ScrollBars)
                If m_widget.ScrollBars.Equals(value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "ScrollBars"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.ScrollBars = value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' A resize records SizeX and SizeY as two entries, with count 2.
                If m_widget.Size.Equals(Value) Then
                Else
                    Dim pNames(2) As String
                    Dim pOldVals(2) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "SizeX"
                    pNames(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widgetMgr.getDynamicPropertyValue(pNames(1), Nothing, pOldVals(1))
                    m_widget.Size = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_widgetMgr.getDynamicPropertyValue(pNames(1), Nothing, pNewVals(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If m_widget.TabIndex.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.TabIndex = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(False)> Public Overloads Property TabStop() As Boolean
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

        <AlwaysVisible()> <Browsable(True)> Public Overloads Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                ' The comparison is exact and case-sensitive, so a change of letter case alone is
                ' recorded as an edit.
                If m_widget.Text.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.Text = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The grid works with ContentAlignment, while the TextBox uses its own TextAlign type.
        ''' PD_WinTypeMgr converts in both directions.
        ''' </summary>
        <AlwaysVisible()> <Browsable(True)> Public Overloads Property TextAlign() As System.Drawing.ContentAlignment
            Get
                Return PD_WinTypeMgr.getContentAlignFromTextAlign(m_widget.TextAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                ' The comparison is made on the converted value, so a ContentAlignment that
                ' converts to the current TextAlign records nothing.
                If m_widget.TextAlign.Equals(PD_WinTypeMgr.getTextAlignFromContentAlign(Value)) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "TextAlign"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.TextAlign = PD_WinTypeMgr.getTextAlignFromContentAlign(Value)
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property WordWrap() As Boolean
            Get
                Return m_widget.WordWrap
            End Get

            Set(ByVal Value As Boolean)
                If m_widget.WordWrap.Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "WordWrap"
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pOldVals(0))
                    m_widget.WordWrap = Value
                    m_widgetMgr.getDynamicPropertyValue(pNames(0), Nothing, pNewVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The tooltip is not held on the TextBox. It is read and written as the manager's
        ''' "ToolTip" dynamic property.
        ''' </summary>
        <AlwaysVisible()> <Browsable(True)> <CategoryAttribute("Behavior"), DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> Public Property ToolTip() As String
            Get
                Dim tmpText As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tmpText)
                Return tmpText
            End Get
            Set(ByVal Value As String)
                Dim oldText As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldText)
                ' If the text is unchanged, the setter returns before building any command.
                If (oldText = Value) Then Return
                Dim pNames(1) As String
                Dim pOldVals(1) As String
                Dim pNewVals(1) As String
                pNames(0) = "ToolTip"
                pOldVals(0) = oldText
                m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                ' The new value is recorded as given, not read back through the manager as most
                ' other setters do.
                pNewVals(0) = Value
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                m_form.Refresh()
            End Set
        End Property

        <BrowsableAttribute(True)> <AlwaysVisible()> Public Overloads Property Visible() As Boolean
            Get
                ' Visibility is read and written through the isVisibleControl and
                ' setVisibleControlStr helpers, the same way Enabled is handled above. Old and new
                ' states are recorded as "TRUE"/"FALSE".
                Return isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If isVisibleControl(m_widget).Equals(Value) Then
                Else
                    Dim pNames(1) As String
                    Dim pOldVals(1) As String
                    Dim pNewVals(1) As String
                    pNames(0) = "Visible"
                    If (isVisibleControl(m_widget) = True) Then
                        pOldVals(0) = "TRUE"
                    Else
                        pOldVals(0) = "FALSE"
                    End If
                    setVisibleControlStr(m_widget, Value)
                    If (isVisibleControl(m_widget) = True) Then
                        pNewVals(0) = "TRUE"
                    Else
                        pNewVals(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, pNames, pOldVals, pNewVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
    End Class
End Class
