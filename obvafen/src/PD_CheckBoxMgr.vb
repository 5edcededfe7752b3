''' <summary>
''' Keeps a CheckBox and a list of name/value string properties in step, storing only the
''' CheckAlign, Checked, Image, ImageAlign and TextAlign values that differ from their defaults.
''' setControl and saveControlUI read the live control into m_propList, and
''' assignPropertiesToControl writes the list back onto the control, using a default for each absent
''' entry. getDynamicPropertyValue and setDynamicPropertyValue read or write one property by name as
''' a string and let the base class answer first. A nested CheckBox subclass is handed to the
''' property grid; its browsable setters change the real widget and pass old and new string values
''' to the form's addEditPropCommand. The mouse handlers clear AutoCheck while a widget is pressed,
''' so clicking it does not toggle Checked.
''' </summary>
Public Class PD_CheckBoxMgr

    ''' <summary>
    ''' The grid is given its caption and added to this form's Controls only after
    ''' InitializeComponent has built the form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        m_propertyGrid.Text = "CheckBox Property Page"
        Me.Controls.Add(m_propertyGrid)
    End Sub

    ''' <summary>
    ''' The grid is told first through gridClosing, then the optional close callback runs. The
    ''' CancelEventArgs is not read or set, so closing is never cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        m_propertyGrid.gridClosing()

        'update the list with this form
        If (Not (IsNothing(m_ppgCloseEventHandler))) Then
            m_ppgCloseEventHandler()
        End If
    End Sub

    ''' <summary>
    ''' A property whose value equals one of these constants is removed from the list, not stored,
    ''' so an absent entry always means the default.
    ''' </summary>
    Private Const DEF_IMAGE_ALIGNMENT As String = "MiddleCenter"
    Private Const DEF_CONTENT_ALIGNMENT As String = "MiddleLeft"
    Private Const DEF_CHECK_ALIGNMENT As String = "MiddleLeft"

    ''' <summary>
    ''' Any non-empty value from the base class wins, which lets it answer for shared properties.
    ''' Only the five CheckBox names get a local default, and any other name yields "". Example: for
    ''' "ImageAlign", if the base returns "", the result is "MiddleCenter".
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim value As String = MyBase.getDefPropValue(name)
        If (Not (PD_WinFormTools.stringEmpty(value))) Then
            Return (value)
        End If

        If (name = "CheckAlign") Then
            Return (DEF_CONTENT_ALIGNMENT)
        ElseIf (name = "Checked") Then
            Return ("FALSE")
        ElseIf (name = "Image") Then
            ' The Integer -1 is converted to the String "-1". It marks "no image", matching the -1
            ' that getDynamicPropertyValue reports for a missing image and the negative index that
            ' setDynamicPropertyValue treats as clearing the image.
            Return (-1)
        ElseIf (name = "ImageAlign") Then
            Return (DEF_IMAGE_ALIGNMENT)
        ElseIf (name = "TextAlign") Then
            Return (DEF_CONTENT_ALIGNMENT)
        Else
            Return ("")
        End If
    End Function

    ''' <summary>
    ''' Reads the control's state into the property list. When assignToUI is True it also makes the
    ''' live control enabled and visible and repaints this form.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        If (Not (IsNothing(ctrl))) Then
            ' This compares the runtime type's name, so only a control whose type is named exactly
            ' "CheckBox" passes. Any other type, including a subclass, shows the message and
            ' returns before the base class is called. A Nothing control skips the check and goes
            ' on.
            If (Not (ctrl.GetType.Name.ToString() = "CheckBox")) Then
                MessageBox.Show("Internal Error: Control not a CheckBox", "Internal Error")
                Return
            End If
        End If

        ' The base class runs before the CheckBox-specific entries are added or removed.
        MyBase.setControl(ctrl, assignToUI)

        Dim c As CheckBox
        ' DirectCast of Nothing gives Nothing, so c is Nothing exactly when ctrl was.
        c = DirectCast(ctrl, CheckBox)

        If (Not (IsNothing(c))) Then
            ' Each call builds a new wrapper around the widget, and the grid edits that wrapper,
            ' not the CheckBox itself.
            m_propertyGrid.setWidget(m_form, c, New PD_PropEditWrapper(m_form, Me, c), Me)
        End If

        ' With no control, all five CheckBox entries are dropped. Otherwise each is set only when
        ' it differs from its default. Example: if getContentAlignName(c.CheckAlign) returns
        ' "MiddleLeft", the CheckAlign entry is removed; any other name is stored as its value.
        If (IsNothing(c)) Then
            Call removeProperty("CheckAlign")
            Call removeProperty("Checked")
            Call removeProperty("Image")
            Call removeProperty("ImageAlign")
            Call removeProperty("TextAlign")
        Else
            ' Add
            If (PD_WinTypeMgr.getContentAlignName(c.CheckAlign) = DEF_CONTENT_ALIGNMENT) Then
                Call removeProperty("CheckAlign")
            Else
                Call setProperty("CheckAlign", PD_WinTypeMgr.getContentAlignName(c.CheckAlign))
            End If

            ' Checked is stored only as the literal "TRUE"; an unchecked box leaves no entry.
            If (c.Checked) Then
                Call setProperty("Checked", "TRUE")
            Else
                Call removeProperty("Checked")
            End If

            ' The image goes through the shared setImageProperty helper, with True as its third
            ' argument, rather than a string compare against a default.
            Call setImageProperty("Image", c.Image, True)

            If (PD_WinTypeMgr.getContentAlignName(c.ImageAlign) = DEF_IMAGE_ALIGNMENT) Then
                Call removeProperty("ImageAlign")
            Else
                Call setProperty("ImageAlign", PD_WinTypeMgr.getContentAlignName(c.ImageAlign))
            End If

            If (PD_WinTypeMgr.getContentAlignName(c.TextAlign) = DEF_CONTENT_ALIGNMENT) Then
                Call removeProperty("TextAlign")
            Else
                Call setProperty("TextAlign", PD_WinTypeMgr.getContentAlignName(c.TextAlign))
            End If
        End If

        ' With assignToUI False, only the property list changes; the control is left as it is and
        ' nothing is repainted.
        If (assignToUI = False) Then
            Return
        End If

        ' The live control is made enabled and visible whatever the stored values are. The
        ' wrapper's Enabled and Visible go through PD_WidgetMgr helpers instead of these flags.
        If (Not (IsNothing(m_control))) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Does the reverse of setControl: it applies the list to m_control after the base class has
    ''' applied its own entries. Each absent entry resets the property to its default constant, so
    ''' removing an entry undoes an earlier value. If m_control is not a CheckBox, the CType throws;
    ''' if it is Nothing, the method returns.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        MyBase.assignPropertiesToControl()
        Dim i As Integer
        Dim c As CheckBox = CType(m_control, CheckBox)
        If (IsNothing(c)) Then Return

        ' findPropertyIndex gives a negative index when the name is not in the list, which selects
        ' the default branch.
        i = Me.findPropertyIndex("CheckAlign")
        If (i >= 0) Then
            c.CheckAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(i).value)
        Else
            c.CheckAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_CONTENT_ALIGNMENT)
        End If

        i = Me.findPropertyIndex("Checked")
        If (i >= 0) Then
            ' The stored text is turned back into a Boolean by getBoolFromName. With no entry, the
            ' box is unchecked.
            c.Checked = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            c.Checked = False
        End If

        With c
            ' The With block only supplies c.Image as the argument to the shared image helper.
            assignImageProperty("Image", .Image)
        End With

        i = Me.findPropertyIndex("ImageAlign")
        If (i >= 0) Then
            c.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(i).value)
        Else
            c.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_IMAGE_ALIGNMENT)
        End If

        i = Me.findPropertyIndex("TextAlign")
        If (i >= 0) Then
            c.TextAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(i).value)
        Else
            c.TextAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_CONTENT_ALIGNMENT)
        End If

        ' The control is repainted once, after all five properties have been applied.
        c.Refresh()
    End Sub

    ''' <summary>
    ''' Uses the same default-or-store rules as setControl, but reads from m_control. It returns
    ''' False when the base class fails or there is no control; otherwise it updates the list, makes
    ''' the control enabled and visible, and returns True.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        If (MyBase.saveControlUI() = False) Then Return (False)
        If (IsNothing(m_control)) Then Return (False)

        Dim c As CheckBox = CType(m_control, CheckBox)

        If (PD_WinTypeMgr.getContentAlignName(c.CheckAlign) = DEF_CONTENT_ALIGNMENT) Then
            Call removeProperty("CheckAlign")
        Else
            Call setProperty("CheckAlign", PD_WinTypeMgr.getContentAlignName(c.CheckAlign))
        End If

        If (c.Checked) Then
            ' This branch runs only when Checked is True, so it stores whatever getBoolName gives
            ' for True, whereas setControl writes the literal "TRUE".
            Call setProperty("Checked", PD_WinTypeMgr.getBoolName(c.Checked))
        Else
            Call removeProperty("Checked")
        End If

        Call setImageProperty("Image", c.Image, True)

        If (PD_WinTypeMgr.getContentAlignName(c.ImageAlign) = DEF_IMAGE_ALIGNMENT) Then
            Call removeProperty("ImageAlign")
        Else
            Call setProperty("ImageAlign", PD_WinTypeMgr.getContentAlignName(c.ImageAlign))
        End If

        If (PD_WinTypeMgr.getContentAlignName(c.TextAlign) = DEF_CONTENT_ALIGNMENT) Then
            Call removeProperty("TextAlign")
        Else
            Call setProperty("TextAlign", PD_WinTypeMgr.getContentAlignName(c.TextAlign))
        End If

        m_control.Enabled = True
        m_control.Visible = True

        Return (True)
    End Function

    ''' <summary>
    ''' The result goes back through the ByRef value, and the Boolean says whether the name was
    ''' handled. The base class answers first. The five CheckBox names are read live from the
    ''' control, not from the list. Unknown names set value to "" and return False.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        If (MyBase.getDynamicPropertyValue(name, args, value)) Then Return (True)
        Dim i As Integer
        Dim c As CheckBox = CType(m_control, CheckBox)
        If (IsNothing(c)) Then Return (False)

        If (name = "CheckAlign") Then
            value = PD_WinTypeMgr.getContentAlignName(c.CheckAlign)
            Return (True)
        ElseIf (name = "Checked") Then
            value = PD_WinTypeMgr.getBoolName(c.Checked)
            Return (True)
        ElseIf (name = "Image") Then
            ' A missing image is reported as handle -1 without asking the form's image depository.
            If (c.Image Is Nothing) Then
                i = -1
            Else
                ' The image is turned into its handle in the form's image depository, so the value
                ' can later be turned back into an image through getImageFromImageDepository.
                i = m_form.getImageHandleFromImageDepository(c.Image)
            End If

            ' The handle is written as decimal text. Example: handle 3 gives "3", and no image
            ' gives "-1".
            value = CStr(PD_WinTypeMgr.strToInt(CStr(i)))
            Return (True)
        ElseIf (name = "ImageAlign") Then
            value = PD_WinTypeMgr.getContentAlignName(c.ImageAlign)
            Return (True)
        ElseIf (name = "TextAlign") Then
            value = PD_WinTypeMgr.getContentAlignName(c.TextAlign)
            Return (True)
        Else
            value = ""
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Applies one string value to the live control after the base class has declined it. Every
    ''' step is inside the Try, so any exception, such as a bad conversion, is swallowed and the
    ''' method returns False. Unknown names also return False.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        If (MyBase.setDynamicPropertyValue(name, args, value)) Then Return (True)
        Dim i As Integer
        Dim c As CheckBox = CType(m_control, CheckBox)
        If (IsNothing(c)) Then Return (False)

        Try
            If (name = "CheckAlign") Then
                c.CheckAlign = PD_WinTypeMgr.getContentAlignFromName(value)
                Return (True)
            ElseIf (name = "Checked") Then
                c.Checked = PD_WinTypeMgr.getBoolFromName(value)
                Return (True)
            ElseIf (name = "Image") Then
                ' A negative index clears the image. Example: "-1" sets Image to Nothing, and "2"
                ' loads image 2 from the form's depository.
                i = PD_WinTypeMgr.strToInt(value)

                If (i < 0) Then
                    c.Image = Nothing
                Else
                    c.Image = m_form.getImageFromImageDepository(i)
                End If
                Return (True)
            ElseIf (name = "ImageFromFile") Then 'special command for input from MC 
                ' An empty path clears the image. A path that fails isValidImageFile leaves the
                ' image unchanged, but the call still returns True.
                If (PD_WinFormTools.stringEmpty(value)) Then
                    c.Image = Nothing
                Else
                    If (PD_WinFormTools.isValidImageFile(value, True)) Then
                        c.Image = PD_WinFormTools.imageFromFile(value)
                    End If
                End If
                Return (True)
            ElseIf (name = "ImageAlign") Then
                c.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(value)
                Return (True)
            ElseIf (name = "ImageFromImageDep") Then 'special command for undo tasks
                i = PD_WinTypeMgr.strToInt(value)
                c.Image = m_form.getImageFromImageDepository(i)
                Return (True)
            End If


            ' TextAlign is tested in its own If after the chain, but still inside the Try, so its
            ' exceptions are swallowed as well.
            If (name = "TextAlign") Then
                c.TextAlign = PD_WinTypeMgr.getContentAlignFromName(value)
                Return (True)
            End If
        Catch ex As Exception
        End Try

        Return (False)
    End Function


    ''' <summary>
    ''' Clearing AutoCheck while the mouse is down stops a press on the widget from toggling
    ''' Checked; widgetMouseUp sets it back. If no mouse-up call follows, AutoCheck stays False. A
    ''' control that is not a CheckBox makes DirectCast throw.
    ''' </summary>
    Public Overrides Sub widgetMouseDown(ByVal ctrl As Control)
        Dim c As CheckBox = DirectCast(ctrl, CheckBox)
        If (IsNothing(c)) Then Return
        c.AutoCheck = False
    End Sub

    Public Overrides Sub widgetMouseUp(ByVal ctrl As Control)
        Dim c As CheckBox = DirectCast(ctrl, CheckBox)
        If (IsNothing(c)) Then Return
        c.AutoCheck = True
    End Sub

    ''' <summary>
    ''' This is the object the property grid edits. Each Overloads property hides the CheckBox
    ''' member of the same name and works on m_widget instead of on itself. Non-browsable properties
    ''' pass values straight through. Browsable ones act only on a real change: they read the old
    ''' string through the manager, apply the value, read the new string, record both with
    ''' addEditPropCommand and repaint the form.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits System.Windows.Forms.CheckBox

        ''' <summary>
        ''' All three stay Nothing unless the constructor received non-Nothing values for every
        ''' argument.
        ''' </summary>
        Private m_widget As CheckBox = Nothing
        Private m_form As PD_WinForm = Nothing
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        ''' <summary>
        ''' The arguments are ByRef but only read. If any of them is Nothing, the constructor
        ''' returns early and no field is set.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As CheckBox)
            MyBase.New()

            If (IsNothing(form)) Then Return
            If (IsNothing(widgetMgr)) Then Return
            If (IsNothing(widget)) Then Return

            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub


        '--------------------------------------------------------------------------------------------------
        ' ALL CHANGES TO THE CHECKBOX UI ELEMENT SHOULD BE PROCESSED THROUGH HERE, HENCE THESE OVERRIDES.

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property AccessibleDescription() As String
            Get
                ' Hidden from the grid with Browsable(False); reading and writing go straight to
                ' the widget, and nothing is recorded for undo.
                Return (m_widget.AccessibleDescription)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property AccessibleName() As String
            Get
                Return (m_widget.AccessibleName)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property AccessibleRole() As String
            Get
                ' The enum is passed through CInt and returned as a String, so the property shows
                ' the role's number. The setter parses that text back with CInt.
                Return (CInt(m_widget.AccessibleRole))
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CInt(Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property AllowDrop() As Boolean
            Get
                Return (m_widget.AllowDrop)
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property Anchor() As AnchorStyles
            Get
                Return (m_widget.Anchor)
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property Appearance() As Appearance
            Get
                Return (m_widget.Appearance)
            End Get
            Set(ByVal Value As Appearance)
                m_widget.Appearance = Value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property AutoCheck() As Boolean
            Get
                Return (m_widget.AutoCheck)
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AutoCheck = Value
            End Set
        End Property

        ''' <summary>
        ''' keys(1) declares two slots, but only index 0 is used, and the final argument 1 tells
        ''' addEditPropCommand how many entries count. The value is read through the manager both
        ''' before and after the change, so the recorded strings use the same format as
        ''' getDynamicPropertyValue.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property BackColor() As Color
            Get
                Return (m_widget.BackColor)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If (Not (m_widget.BackColor.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "BackColor"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.BackColor = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    ' The widget's name is passed as both the old and the new name, because only
                    ' the property changes; the Name setter is the one place they differ.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property BackgroundImage() As Image
            Get
                Return (m_widget.BackgroundImage)
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' The test is by reference with Is, so a different Image object that looks the
                ' same still counts as a change.
                If (Not (m_widget.BackgroundImage Is Value)) Then
                    Dim keys(1), oldValues(1), newValues(1) As String
                    Dim i As Integer

                    keys(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.BackgroundImage = Value
                    ' The new value is recorded as a depository handle, not read back through the
                    ' manager. An image not yet in the depository is added first, so the handle
                    ' can later find it.
                    i = m_form.getImageHandleFromImageDepository(Value)
                    If (i < 0) Then
                        i = m_form.addImageToImageDepository(Value)
                    End If

                    ' Example: if the image already sits at handle 2, newValues(0) is "2";
                    ' otherwise the handle returned by addImageToImageDepository is used.
                    newValues(0) = CStr(PD_WinTypeMgr.strToInt(CStr(i)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property CausesValidation() As Boolean
            Get
                Return (m_widget.CausesValidation)
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property CheckAlign() As System.Drawing.ContentAlignment
            Get
                Return (m_widget.CheckAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                ' For alignments, Equals compares enum values, so assigning the current alignment
                ' records nothing.
                If (Not (m_widget.CheckAlign.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "CheckAlign"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.CheckAlign = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Checked() As Boolean
            Get
                Return (m_widget.Checked)
            End Get
            Set(ByVal Value As Boolean)
                ' The old and new strings come from getDynamicPropertyValue, which formats Checked
                ' with getBoolName.
                If (Not (m_widget.Checked.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Checked"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.Checked = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property CheckState() As CheckState
            Get
                Return (m_widget.CheckState)
            End Get
            Set(ByVal Value As CheckState)
                m_widget.CheckState = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property ContextMenu() As ContextMenu
            Get
                Return (m_widget.ContextMenu)
            End Get
            Set(ByVal Value As ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Cursor() As Cursor
            Get
                Return (m_widget.Cursor)
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                ' Equals is called on the widget's current Cursor, and the manager's text form is
                ' recorded before and after.
                If (Not (m_widget.Cursor.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.Cursor = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property DataBindings() As ControlBindingsCollection
            Get
                ' The getter hands back the widget's collection itself, and the setter ignores any
                ' assignment.
                Return (m_widget.DataBindings)
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)

            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return (m_widget.Dock)
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                ' Changing Dock can move and resize the widget, so position and size are recorded
                ' too. All five keys go into one command with count 5, so undoing it restores them
                ' together.
                If (Not (m_widget.Dock.Equals(Value))) Then
                    Dim keys(5), oldValues(5), newValues(5) As String
                    keys(0) = "Dock"
                    keys(1) = "PosX"
                    keys(2) = "PosY"
                    keys(3) = "SizeX"
                    keys(4) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))
                    m_widgetMgr.getDynamicPropertyValue(keys(1), Nothing, oldValues(1))
                    m_widgetMgr.getDynamicPropertyValue(keys(2), Nothing, oldValues(2))
                    m_widgetMgr.getDynamicPropertyValue(keys(3), Nothing, oldValues(3))
                    m_widgetMgr.getDynamicPropertyValue(keys(4), Nothing, oldValues(4))

                    m_widget.Dock = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_widgetMgr.getDynamicPropertyValue(keys(1), Nothing, newValues(1))
                    m_widgetMgr.getDynamicPropertyValue(keys(2), Nothing, newValues(2))
                    m_widgetMgr.getDynamicPropertyValue(keys(3), Nothing, newValues(3))
                    m_widgetMgr.getDynamicPropertyValue(keys(4), Nothing, newValues(4))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 5)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Enabled() As Boolean
            Get
                ' Enabled is read and written through the PD_WidgetMgr helpers, not through the
                ' widget's own Enabled, which setControl and saveControlUI set to True on the
                ' managed control.
                Return (PD_WidgetMgr.isEnabledControl(m_widget))
            End Get
            Set(ByVal Value As Boolean)
                If (Not (PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Enabled"
                    If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
                        oldValues(0) = "TRUE"
                    Else
                        oldValues(0) = "FALSE"
                    End If
                    ' The new value is read back after setting, so the recorded "TRUE" or "FALSE"
                    ' is what the helper actually stored, not just the requested value.
                    PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                    If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
                        newValues(0) = "TRUE"
                    Else
                        newValues(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property FlatStyle() As System.Windows.Forms.FlatStyle
            Get
                Return (m_widget.FlatStyle)
            End Get
            Set(ByVal Value As System.Windows.Forms.FlatStyle)
                m_widget.FlatStyle = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Font() As Font
            Get
                Return (m_widget.Font)
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Font.Equals compares the fonts' settings, so assigning an equal Font object
                ' records nothing.
                If (Not (m_widget.Font.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.Font = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property ForeColor() As Color
            Get
                Return (m_widget.ForeColor)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If (Not (m_widget.ForeColor.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.ForeColor = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Image() As Image
            Get
                Return (m_widget.Image)
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' As with BackgroundImage, this is a reference test, and the recorded new value is
                ' a depository handle; an unknown image is added to the depository first.
                If (Not (m_widget.Image Is Value)) Then
                    Dim keys(1), oldValues(1), newValues(1) As String
                    Dim i As Integer

                    keys(0) = "Image"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.Image = Value
                    i = m_form.getImageHandleFromImageDepository(Value)
                    If (i < 0) Then
                        i = m_form.addImageToImageDepository(Value)
                    End If

                    newValues(0) = CStr(PD_WinTypeMgr.strToInt(CStr(i)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set

        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property ImageAlign() As System.Drawing.ContentAlignment
            Get
                Return (m_widget.ImageAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If (Not (m_widget.ImageAlign.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "ImageAlign"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.ImageAlign = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property ImageIndex() As Integer
            Get
                Return (m_widget.ImageIndex)
            End Get
            Set(ByVal Value As Integer)
                m_widget.ImageIndex = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property ImageList() As System.Windows.Forms.ImageList
            Get
                Return (m_widget.ImageList)
            End Get
            Set(ByVal Value As System.Windows.Forms.ImageList)
                m_widget.ImageList = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return (m_widget.ImeMode)
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Location() As Point
            Get
                Return (m_widget.Location)
            End Get
            Set(ByVal Value As System.Drawing.Point)
                If (Not (m_widget.Location.Equals(Value))) Then
                    ' Location is recorded as the two keys PosX and PosY, and the count argument 2
                    ' covers indices 0 and 1 only.
                    Dim keys(2), oldValues(2), newValues(1) As String
                    keys(0) = "PosX"
                    keys(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))
                    m_widgetMgr.getDynamicPropertyValue(keys(1), Nothing, oldValues(1))

                    m_widget.Location = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_widgetMgr.getDynamicPropertyValue(keys(1), Nothing, newValues(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 2)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' A new name must pass checkValidNewControlName first; a rejected name leaves the widget
        ''' unchanged and records nothing. The old and new names are recorded as raw strings,
        ''' without going through the manager.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible(), _
         System.ComponentModel.Description("The unique name of the UI component"), _
         System.ComponentModel.Category("Design")> Public Overloads Property Name() As String
            Get
                Return (m_widget.Name)
            End Get
            Set(ByVal Value As String)
                If (Not (m_widget.Name.Equals(Value))) Then
                    If (PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) = False) Then Return
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Name"
                    oldValues(0) = m_widget.Name
                    m_widget.Name = Value
                    newValues(0) = Value
                    ' This is the only setter that passes different first and second names to
                    ' addEditPropCommand: the name before and the name after the change.
                    m_form.addEditPropCommand(oldValues(0), newValues(0), keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return (m_widget.RightToLeft)
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
            Public Overloads Property Size() As Size
            Get
                Return (m_widget.Size)
            End Get
            Set(ByVal Value As System.Drawing.Size)
                If (Not (m_widget.Size.Equals(Value))) Then
                    ' Size is recorded as SizeX and SizeY, with a count of 2, in the same way
                    ' Location records PosX and PosY.
                    Dim keys(2), oldValues(2), newValues(1) As String
                    keys(0) = "SizeX"
                    keys(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))
                    m_widgetMgr.getDynamicPropertyValue(keys(1), Nothing, oldValues(1))

                    m_widget.Size = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_widgetMgr.getDynamicPropertyValue(keys(1), Nothing, newValues(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 2)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property TabIndex() As Integer
            Get
                Return (m_widget.TabIndex)
            End Get
            Set(ByVal Value As Integer)
                ' The manager's string form of TabIndex is captured around the change, so undo
                ' restores the same text.
                If (Not (m_widget.TabIndex.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.TabIndex = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property TabStop() As Boolean
            Get
                Return (m_widget.TabStop)
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property Tag() As Object
            Get
                Return (m_widget.Tag)
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Text() As String
            Get
                Return (m_widget.Text)
            End Get
            Set(ByVal Value As String)
                ' The test uses String.Equals, so it is case-sensitive: changing only the letter
                ' case still records an edit.
                If (Not (m_widget.Text.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.Text = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property TextAlign() As System.Drawing.ContentAlignment
            Get
                Return (m_widget.TextAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If (Not (m_widget.TextAlign.Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "TextAlign"
                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, oldValues(0))

                    m_widget.TextAlign = Value

                    m_widgetMgr.getDynamicPropertyValue(keys(0), Nothing, newValues(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Overloads Property ThreeState() As Boolean
            Get
                Return (m_widget.ThreeState)
            End Get
            Set(ByVal Value As Boolean)
                m_widget.ThreeState = Value
            End Set
        End Property


        ''' <summary>
        ''' CheckBox has no ToolTip member, so this property exists only here and is stored entirely
        ''' through the manager's dynamic properties. The getter returns whatever the manager writes
        ''' into tip.
        ''' </summary>
        <System.ComponentModel.Category("Behaviour") _
         , System.ComponentModel.Description("The tool tip text that appears when " + _
            "the mouse hovers over the UI component")> _
        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Property ToolTip() As String
            Get
                Dim tip As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)
                Return (tip)
            End Get
            Set(ByVal Value As String)

                Dim tip As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)

                ' The VB = operator treats Nothing and "" as equal, so replacing a missing tip
                ' with an empty one records nothing.
                If (Not (tip = Value)) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "ToolTip"
                    oldValues(0) = tip
                    ' The value is written through setDynamicPropertyValue, and Value itself is
                    ' recorded as the new value without being read back.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    newValues(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Visible() As Boolean
            Get
                ' Visible uses the PD_WidgetMgr helpers in the same way as Enabled, so the flag
                ' reported to the grid is independent of the widget's own Visible, which
                ' setControl and saveControlUI set to True on the managed control.
                Return (PD_WidgetMgr.isVisibleControl(m_widget))
            End Get
            Set(ByVal Value As Boolean)
                If (Not (PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value))) Then
                    Dim keys(1), oldValues(1), newValues(1) As String

                    keys(0) = "Visible"
                    If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
                        oldValues(0) = "TRUE"
                    Else
                        oldValues(0) = "FALSE"
                    End If
                    ' After the helper runs, the value is read again, so the recorded string
                    ' reflects the stored state, for example "FALSE" after hiding.
                    PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                    If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
                        newValues(0) = "TRUE"
                    Else
                        newValues(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)

                    Call m_form.Refresh()
                End If
            End Set
        End Property

    End Class
End Class
