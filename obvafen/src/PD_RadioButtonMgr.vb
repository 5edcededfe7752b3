''' <summary>
''' Property page for one RadioButton on a design form. It keeps the same properties, defaults
''' and design-time rules as PD_CheckBoxMgr: CheckAlign, Checked, Image, ImageAlign and
''' TextAlign are stored only when they differ from their defaults.
''' </summary>
Public Class PD_RadioButtonMgr
    Inherits PD_WidgetMgr

    ''' <summary>
    ''' The string that storeAlign compares ImageAlign's name against. An ImageAlign with this name
    ''' is dropped from the property list. assignPropertiesToControl and getDefPropValue fall back
    ''' to the same string, so a dropped entry loads back as the same alignment.
    ''' </summary>
    Private Const DEF_IMAGE_ALIGNMENT As String = "MiddleCenter"
    ''' <summary>
    ''' CheckAlign and TextAlign share this one default. It is used for the store-or-remove test and
    ''' as the fallback when the key is absent.
    ''' </summary>
    Private Const DEF_CONTENT_ALIGNMENT As String = "MiddleLeft"

    ''' <summary>
    ''' Sets up the page's own window and then adds the shared m_propertyGrid to it. The grid gets
    ''' its widget later, in setControl.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(312, 350)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "PD_RadioButtonMgr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RadioButton Property Page"
        m_propertyGrid.Text = "RadioButton Property Page"
        Me.Controls.Add(m_propertyGrid)
    End Sub

    ''' <summary>
    ''' gridClosing runs before the close delegate, so any value still being typed in the grid
    ''' reaches the radio button before the handler sees it.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        m_propertyGrid.gridClosing()
        If (Not (IsNothing(m_ppgCloseEventHandler))) Then
            m_ppgCloseEventHandler()
        End If
    End Sub

    ''' <summary>
    ''' The base class is asked first. Only when it has no answer are the five RadioButton defaults
    ''' consulted.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim value As String = MyBase.getDefPropValue(name)
        ' A base answer of Nothing or an empty string both fall through to the RadioButton names
        ' below.
        If (Not (PD_WinFormTools.stringEmpty(value))) Then Return (value)
        If (name = "CheckAlign" Or name = "TextAlign") Then
            Return (DEF_CONTENT_ALIGNMENT)
        ElseIf (name = "Checked") Then
            Return ("FALSE")
        ElseIf (name = "Image") Then
            ' The Image default is the handle -1. getDynamicPropertyValue reports the same handle
            ' when the button has no image.
            Return (-1)
        ElseIf (name = "ImageAlign") Then
            Return (DEF_IMAGE_ALIGNMENT)
        End If
        ' Names with no RadioButton default give an empty string.
        Return ("")
    End Function

    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        If (Not (IsNothing(ctrl))) Then
            ' The check compares the runtime type name, so a subclass of RadioButton is refused
            ' before the base class sees it. Nothing skips the check.
            If (Not (ctrl.GetType.Name.ToString() = "RadioButton")) Then
                MessageBox.Show("Internal Error: Control not a RadioButton", "Internal Error")
                Return
            End If
        End If

        ' The base class runs only after the type check passes, so a refused control never reaches
        ' it.
        MyBase.setControl(ctrl, assignToUI)

        ' DirectCast of Nothing gives Nothing, so c is Nothing exactly when ctrl is.
        Dim c As RadioButton = DirectCast(ctrl, RadioButton)
        If (Not (IsNothing(c))) Then
            ' The grid edits the wrapper, not the button, so each grid change goes through the
            ' wrapper's setters and leaves an undo record.
            m_propertyGrid.setWidget(m_form, c, New PD_PropEditWrapper(m_form, Me, c), Me)
        End If

        ' With no control, all five RadioButton entries are removed, so the property list falls
        ' back to the defaults from getDefPropValue.
        If (IsNothing(c)) Then
            Call removeProperty("CheckAlign")
            Call removeProperty("Checked")
            Call removeProperty("Image")
            Call removeProperty("ImageAlign")
            Call removeProperty("TextAlign")
        Else
            storeProperties(c)
        End If

        ' When assignToUI is False, only the property list is updated and the design surface is
        ' left untouched.
        If (assignToUI = False) Then Return
        ' The design control is always left enabled and visible. The grid's Enabled and Visible
        ' values go through the PD_WidgetMgr helpers instead.
        If (Not (IsNothing(m_control))) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Puts the radio button's own values in the property list; a value equal to its default is
    ''' removed instead.
    ''' </summary>
    Private Sub storeProperties(ByVal c As RadioButton)
        ' CheckAlign follows the same name-compare rule as ImageAlign and TextAlign below.
        storeAlign("CheckAlign", c.CheckAlign, DEF_CONTENT_ALIGNMENT)
        ' Checked is stored only when it is true. False is removed, which matches the "FALSE"
        ' default that assignPropertiesToControl uses for a missing key.
        If (c.Checked) Then
            Call setProperty("Checked", PD_WinTypeMgr.getBoolName(c.Checked))
        Else
            Call removeProperty("Checked")
        End If
        Call setImageProperty("Image", c.Image, True)
        storeAlign("ImageAlign", c.ImageAlign, DEF_IMAGE_ALIGNMENT)
        storeAlign("TextAlign", c.TextAlign, DEF_CONTENT_ALIGNMENT)
    End Sub

    ''' <summary>
    ''' Both the stored value and the comparison use the name from getContentAlignName. For example,
    ''' a TextAlign whose name equals DEF_CONTENT_ALIGNMENT is removed, and any other alignment is
    ''' stored under its name.
    ''' </summary>
    Private Sub storeAlign(ByVal name As String, ByVal align As System.Drawing.ContentAlignment, ByVal def As String)
        If (PD_WinTypeMgr.getContentAlignName(align) = def) Then
            Call removeProperty(name)
        Else
            Call setProperty(name, PD_WinTypeMgr.getContentAlignName(align))
        End If
    End Sub

    ''' <summary>
    ''' A key missing from the list sets that property back to its default.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        ' The base properties are applied first, then the five RadioButton properties below.
        MyBase.assignPropertiesToControl()
        Dim c As RadioButton = CType(m_control, RadioButton)
        ' CType of a Nothing m_control gives Nothing, so with no control the method returns after
        ' the base call.
        If (IsNothing(c)) Then Return

        ' The fallbacks here are the same strings storeProperties compares against, so a value
        ' that was removed as a default loads back unchanged.
        c.CheckAlign = PD_WinTypeMgr.getContentAlignFromName(propertyOrDefault("CheckAlign", DEF_CONTENT_ALIGNMENT))
        c.Checked = PD_WinTypeMgr.getBoolFromName(propertyOrDefault("Checked", "FALSE"))
        With c
            assignImageProperty("Image", .Image)
        End With
        c.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(propertyOrDefault("ImageAlign", DEF_IMAGE_ALIGNMENT))
        c.TextAlign = PD_WinTypeMgr.getContentAlignFromName(propertyOrDefault("TextAlign", DEF_CONTENT_ALIGNMENT))
        c.Refresh()
    End Sub

    ''' <summary>
    ''' findPropertyIndex gives a negative index for an absent key. For example, with no "Checked"
    ''' entry, propertyOrDefault("Checked", "FALSE") returns "FALSE".
    ''' </summary>
    Private Function propertyOrDefault(ByVal name As String, ByVal def As String) As String
        Dim i As Integer = Me.findPropertyIndex(name)
        If (i >= 0) Then Return (m_propList(i).value)
        Return (def)
    End Function

    ''' <summary>
    ''' The base class saves first. If it fails, no RadioButton entry is touched and the result is
    ''' False.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        If (MyBase.saveControlUI() = False) Then Return (False)
        If (IsNothing(m_control)) Then Return (False)
        ' Uses the same storeProperties rules as setControl, so the two paths write identical
        ' entries.
        storeProperties(CType(m_control, RadioButton))
        m_control.Enabled = True
        m_control.Visible = True
        Return (True)
    End Function

    ''' <summary>
    ''' Names the base class resolves never reach here. With no control this returns False and
    ''' leaves value as it was.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        If (MyBase.getDynamicPropertyValue(name, args, value)) Then Return (True)
        Dim i As Integer
        Dim c As RadioButton = CType(m_control, RadioButton)
        If (IsNothing(c)) Then Return (False)

        If (name = "CheckAlign") Then
            value = PD_WinTypeMgr.getContentAlignName(c.CheckAlign)
        ElseIf (name = "Checked") Then
            value = PD_WinTypeMgr.getBoolName(c.Checked)
        ElseIf (name = "Image") Then
            ' A missing image is reported as handle -1. Otherwise the handle comes from the form's
            ' image depository.
            If (c.Image Is Nothing) Then
                i = -1
            Else
                i = m_form.getImageHandleFromImageDepository(c.Image)
            End If
            ' The handle passes through strToInt and back to text, so value holds the integer's
            ' plain string form.
            value = CStr(PD_WinTypeMgr.strToInt(CStr(i)))
        ElseIf (name = "ImageAlign") Then
            value = PD_WinTypeMgr.getContentAlignName(c.ImageAlign)
        ElseIf (name = "TextAlign") Then
            value = PD_WinTypeMgr.getContentAlignName(c.TextAlign)
        Else
            ' Unrecognized names clear value and return False.
            value = ""
            Return (False)
        End If
        Return (True)
    End Function

    ''' <summary>
    ''' Image and ImageFromImageDep both take a depository handle, and a negative handle clears the
    ''' image. ImageFromFile takes a file path instead.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        If (MyBase.setDynamicPropertyValue(name, args, value)) Then Return (True)
        Dim i As Integer
        Dim c As RadioButton = CType(m_control, RadioButton)
        If (IsNothing(c)) Then Return (False)

        ' Any exception from a conversion or a RadioButton setter is caught here. The method then
        ' returns False and leaves the button as far as it had got.
        Try
            If (name = "CheckAlign") Then
                c.CheckAlign = PD_WinTypeMgr.getContentAlignFromName(value)
            ElseIf (name = "Checked") Then
                c.Checked = PD_WinTypeMgr.getBoolFromName(value)
            ElseIf (name = "Image" Or name = "ImageFromImageDep") Then
                i = PD_WinTypeMgr.strToInt(value)
                If (i < 0) Then
                    c.Image = Nothing
                Else
                    c.Image = m_form.getImageFromImageDepository(i)
                End If
            ElseIf (name = "ImageFromFile") Then
                ' An empty path clears the image. A path that fails isValidImageFile leaves the
                ' image unchanged, yet the branch still returns True.
                If (PD_WinFormTools.stringEmpty(value)) Then
                    c.Image = Nothing
                ElseIf (PD_WinFormTools.isValidImageFile(value, True)) Then
                    c.Image = PD_WinFormTools.imageFromFile(value)
                End If
            ElseIf (name = "ImageAlign") Then
                c.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(value)
            ElseIf (name = "TextAlign") Then
                c.TextAlign = PD_WinTypeMgr.getContentAlignFromName(value)
            Else
                Return (False)
            End If
            Return (True)
        Catch ex As Exception
        End Try
        Return (False)
    End Function

    ''' <summary>
    ''' AutoCheck is off while the mouse is down, so a click on the design surface does not
    ''' check the button.
    ''' </summary>
    Public Overrides Sub widgetMouseDown(ByVal ctrl As Control)
        Dim c As RadioButton = DirectCast(ctrl, RadioButton)
        If (IsNothing(c)) Then Return
        c.AutoCheck = False
    End Sub

    Public Overrides Sub widgetMouseUp(ByVal ctrl As Control)
        ' Mouse-up turns AutoCheck back on, so it is off only between a press and its release on
        ' the design surface.
        Dim c As RadioButton = DirectCast(ctrl, RadioButton)
        If (IsNothing(c)) Then Return
        c.AutoCheck = True
    End Sub

    ''' <summary>
    ''' What the property grid edits: each change goes to the radio button and is recorded as
    ''' an undoable command, with old and new values read through the manager.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits System.Windows.Forms.RadioButton

        ''' <summary>
        ''' These fields stay Nothing when the constructor receives any Nothing argument.
        ''' </summary>
        Private m_widget As RadioButton = Nothing
        Private m_form As PD_WinForm = Nothing
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As RadioButton)
            MyBase.New()
            ' Or evaluates all three tests. If any argument is Nothing, no field is set, although
            ' the base RadioButton has already been built.
            If (IsNothing(form) Or IsNothing(widgetMgr) Or IsNothing(widget)) Then Return
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        ''' <summary>
        ''' Old values are read through the manager before apply runs and new values after it, so
        ''' the record holds what the button actually holds. The arrays have n+1 slots and only the
        ''' first n are filled. For example, Location passes PosX and PosY, giving n = 2.
        ''' </summary>
        Private Sub recordEdit(ByVal keys() As String, ByVal apply As Action)
            Dim n As Integer = keys.Length
            Dim i As Integer
            Dim oldValues(n), newValues(n) As String
            For i = 0 To n - 1
                m_widgetMgr.getDynamicPropertyValue(keys(i), Nothing, oldValues(i))
            Next
            apply()
            For i = 0 To n - 1
                m_widgetMgr.getDynamicPropertyValue(keys(i), Nothing, newValues(i))
            Next
            ' The widget's name is passed twice because it does not change here. Only the Name
            ' setter passes two different names.
            m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, n)
            Call m_form.Refresh()
        End Sub

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property BackColor() As Color
            Get
                Return (m_widget.BackColor)
            End Get
            Set(ByVal Value As Color)
                ' This is the pattern the browsable setters follow: an unchanged value returns at
                ' once, so no empty undo step is recorded.
                If (Not (m_widget.BackColor.Equals(Value))) Then recordEdit(New String() {"BackColor"}, Sub() m_widget.BackColor = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property CheckAlign() As System.Drawing.ContentAlignment
            Get
                Return (m_widget.CheckAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If (Not (m_widget.CheckAlign.Equals(Value))) Then recordEdit(New String() {"CheckAlign"}, Sub() m_widget.CheckAlign = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Checked() As Boolean
            Get
                Return (m_widget.Checked)
            End Get
            Set(ByVal Value As Boolean)
                If (Not (m_widget.Checked.Equals(Value))) Then recordEdit(New String() {"Checked"}, Sub() m_widget.Checked = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return (m_widget.Dock)
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                ' A Dock change moves and resizes the button, so position and size are captured
                ' with Dock in one command and a single undo restores all five.
                If (Not (m_widget.Dock.Equals(Value))) Then recordEdit(New String() {"Dock", "PosX", "PosY", "SizeX", "SizeY"}, Sub() m_widget.Dock = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Enabled() As Boolean
            Get
                ' The design control is forced enabled by setControl and saveControlUI, so the
                ' design value is read through the PD_WidgetMgr helper instead.
                Return (PD_WidgetMgr.isEnabledControl(m_widget))
            End Get
            Set(ByVal Value As Boolean)
                If (PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value)) Then Return
                ' Enabled builds its own one-entry record. The new value is read back after
                ' setEnabledControlStr rather than copied from Value.
                Dim keys(1), oldValues(1), newValues(1) As String
                keys(0) = "Enabled"
                oldValues(0) = PD_WinTypeMgr.getBoolName(PD_WidgetMgr.isEnabledControl(m_widget))
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                newValues(0) = PD_WinTypeMgr.getBoolName(PD_WidgetMgr.isEnabledControl(m_widget))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)
                Call m_form.Refresh()
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Font() As Font
            Get
                Return (m_widget.Font)
            End Get
            Set(ByVal Value As Font)
                If (Not (m_widget.Font.Equals(Value))) Then recordEdit(New String() {"Font"}, Sub() m_widget.Font = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property ForeColor() As Color
            Get
                Return (m_widget.ForeColor)
            End Get
            Set(ByVal Value As Color)
                If (Not (m_widget.ForeColor.Equals(Value))) Then recordEdit(New String() {"ForeColor"}, Sub() m_widget.ForeColor = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Image() As Image
            Get
                Return (m_widget.Image)
            End Get
            Set(ByVal Value As Image)
                ' Images compare by reference, so assigning an equal but separate Image still
                ' records a step.
                If (m_widget.Image Is Value) Then Return
                ' The image goes into the form's depository first, so the recorded new value
                ' is a handle that setDynamicPropertyValue("Image") resolves again.
                If (Not (Value Is Nothing)) Then
                    If (m_form.getImageHandleFromImageDepository(Value) < 0) Then m_form.addImageToImageDepository(Value)
                End If
                recordEdit(New String() {"Image"}, Sub() m_widget.Image = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property ImageAlign() As System.Drawing.ContentAlignment
            Get
                Return (m_widget.ImageAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If (Not (m_widget.ImageAlign.Equals(Value))) Then recordEdit(New String() {"ImageAlign"}, Sub() m_widget.ImageAlign = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Location() As Point
            Get
                Return (m_widget.Location)
            End Get
            Set(ByVal Value As Point)
                ' Location is recorded as two entries, PosX and PosY.
                If (Not (m_widget.Location.Equals(Value))) Then recordEdit(New String() {"PosX", "PosY"}, Sub() m_widget.Location = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible(), _
         System.ComponentModel.Description("The unique name of the UI component"), _
         System.ComponentModel.Category("Design")> Public Overloads Property Name() As String
            Get
                Return (m_widget.Name)
            End Get
            Set(ByVal Value As String)
                ' Re-entering the same name returns before validation. An invalid name returns
                ' without changing the widget or recording a step.
                If (m_widget.Name.Equals(Value)) Then Return
                If (PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) = False) Then Return
                Dim keys(1), oldValues(1), newValues(1) As String
                keys(0) = "Name"
                oldValues(0) = m_widget.Name
                m_widget.Name = Value
                newValues(0) = Value
                ' Unlike the other setters, the first two arguments differ: the old name, then the
                ' new name.
                m_form.addEditPropCommand(oldValues(0), newValues(0), keys, oldValues, newValues, 1)
                Call m_form.Refresh()
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Size() As Size
            Get
                Return (m_widget.Size)
            End Get
            Set(ByVal Value As Size)
                ' Size is recorded as two entries, SizeX and SizeY.
                If (Not (m_widget.Size.Equals(Value))) Then recordEdit(New String() {"SizeX", "SizeY"}, Sub() m_widget.Size = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property TabIndex() As Integer
            Get
                Return (m_widget.TabIndex)
            End Get
            Set(ByVal Value As Integer)
                If (Not (m_widget.TabIndex.Equals(Value))) Then recordEdit(New String() {"TabIndex"}, Sub() m_widget.TabIndex = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Text() As String
            Get
                Return (m_widget.Text)
            End Get
            Set(ByVal Value As String)
                If (Not (m_widget.Text.Equals(Value))) Then recordEdit(New String() {"Text"}, Sub() m_widget.Text = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property TextAlign() As System.Drawing.ContentAlignment
            Get
                Return (m_widget.TextAlign)
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If (Not (m_widget.TextAlign.Equals(Value))) Then recordEdit(New String() {"TextAlign"}, Sub() m_widget.TextAlign = Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Property ToolTip() As String
            Get
                Dim tip As String
                ' The tooltip text is held by the manager, not the button, so it is read through
                ' the dynamic-property call.
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)
                Return (tip)
            End Get
            Set(ByVal Value As String)
                ' VB string comparison treats Nothing and "" as equal, so clearing a tooltip that
                ' was never set records no step.
                If (ToolTip = Value) Then Return
                ' The change goes through the manager's setDynamicPropertyValue. recordEdit then
                ' reads the new text back through getDynamicPropertyValue.
                recordEdit(New String() {"ToolTip"}, Sub() m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value))
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Overloads Property Visible() As Boolean
            Get
                Return (PD_WidgetMgr.isVisibleControl(m_widget))
            End Get
            Set(ByVal Value As Boolean)
                ' Visible works like Enabled: the design control always stays visible, so the
                ' helpers hold the design value and the record is built by hand.
                If (PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value)) Then Return
                Dim keys(1), oldValues(1), newValues(1) As String
                keys(0) = "Visible"
                oldValues(0) = PD_WinTypeMgr.getBoolName(PD_WidgetMgr.isVisibleControl(m_widget))
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                newValues(0) = PD_WinTypeMgr.getBoolName(PD_WidgetMgr.isVisibleControl(m_widget))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, keys, oldValues, newValues, 1)
                Call m_form.Refresh()
            End Set
        End Property
    End Class
End Class
