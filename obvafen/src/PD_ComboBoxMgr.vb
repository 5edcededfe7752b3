' Manages a combo box being edited in a form designer: it shows the control's properties in a
' property grid, keeps a name/value property list holding only the settings that differ from the
' combo box defaults, and moves values between that list and the live ComboBox. The nested
' PD_PropEditWrapper is what the grid edits; each recorded setter reads the old value through the
' manager's getDynamicPropertyValue, changes the real control, reads the new value and passes both
' to the form's addEditPropCommand before refreshing the form. setControl and saveControlUI copy
' control state into the list and drop default-valued entries, while assignPropertiesToControl
' copies the list back and fills absent entries from the same defaults. getDynamicPropertyValue
' and setDynamicPropertyValue give string access by property name, asking the base class first and
' handling combo box names only when the base did not.
Imports System.Windows.Forms
Imports pdnetlayer

Public Class PD_ComboBoxMgr
   Inherits PD_WidgetMgr

   ''' <summary>
   ''' Default color names handed to the base class through defForeColorName and defBackColorName.
   ''' </summary>
   Const DEF_FORE_COLOR As String = "WindowText"
   Const DEF_BACK_COLOR As String = "Window"

   ''' <summary>
   ''' Combo box defaults. setControl and saveControlUI leave a property out of the list when the
   ''' control matches its constant, assignPropertiesToControl applies the constant when the
   ''' property is absent, and getDefPropValue reports it, so changing one constant changes all four
   ''' paths together.
   ''' </summary>
   Const DEF_MAX_LENGTH As Integer = 0

   ''' <summary>
   ''' Compared as text against PD_WinTypeMgr.getComboBoxStyleName and turned back into a style by
   ''' getComboBoxStyleFromName, so it must match the spelling those helpers use.
   ''' </summary>
   Const DEF_DROP_DOWN_STYLE As String = "DropDown"
   Const DEF_DROP_DOWN_WIDTH As Integer = 121
   Const DEF_ITEM_HEIGHT As Integer = 13
   Const DEF_MAX_DROP_DOWN_ITEMS As Integer = 8

   ''' <summary>
   ''' Object handed to the property grid in place of the real combo box. Every shown property reads
   ''' and writes m_widget rather than the wrapper's own inherited ComboBox state. Properties marked
   ''' browsable record each actual change as an edit command on m_form; hidden ones mostly forward
   ''' to m_widget without a record.
   ''' </summary>
   Private Class PD_PropEditWrapper
      Inherits System.Windows.Forms.ComboBox

      ' non-browseble or always visible properties
      <System.ComponentModel.DescriptionAttribute("The unique name of the UI component"), _
         System.ComponentModel.CategoryAttribute("Design"), _
         System.ComponentModel.BrowsableAttribute(True), _
         AlwaysVisible()> _
         Shadows Property Name() As String
         Get
            Return m_widget.Name
         End Get
         Set(ByVal Value As String)
            If m_widget.Name.Equals(Value) = False Then
               ' A name rejected by checkValidNewControlName leaves the setter early, so the
               ' control keeps its old name and no command is recorded.
               If PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) = False Then Exit Property

               ' An upper bound of 1 gives two slots; only slot 0 is filled, and the count of 1
               ' passed to addEditPropCommand says how many entries are used. The other
               ' single-value setters size their arrays the same way.
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Name"
               propValueOld(0) = m_widget.Name
               m_widget.Name = Value
               propValueNew(0) = Value
               ' Unlike the other setters, the command gets the old and the new name as its first
               ' two arguments, because the widget's name is the thing that changed; the others
               ' pass the current name twice.
               m_form.addEditPropCommand(propValueOld(0), propValueNew(0), propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Enabled() As Boolean
         Get
            Return PD_WidgetMgr.isEnabledControl(m_widget)
         End Get
         Set(ByVal Value As Boolean)
            ' Enabled goes through PD_WidgetMgr helpers instead of m_widget.Enabled, because
            ' setControl and saveControlUI force the edited control to Enabled = True, so the
            ' control's own flag does not hold the designed value.
            If PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Enabled"
               If PD_WidgetMgr.isEnabledControl(m_widget) = True Then
                  propValueOld(0) = "TRUE"
               Else
                  propValueOld(0) = "FALSE"
               End If
               PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
               ' The new value is read back after setEnabledControlStr instead of copied from
               ' Value, so the recorded "TRUE" or "FALSE" is what the helper actually stored.
               If PD_WidgetMgr.isEnabledControl(m_widget) = True Then
                  propValueNew(0) = "TRUE"
               Else
                  propValueNew(0) = "FALSE"
               End If
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Visible() As Boolean
         Get
            Return PD_WidgetMgr.isVisibleControl(m_widget)
         End Get
         Set(ByVal Value As Boolean)
            ' Visible follows the Enabled pattern for the same reason: the edited control is
            ' always kept visible on the design surface.
            If PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Visible"
               If PD_WidgetMgr.isVisibleControl(m_widget) = True Then
                  propValueOld(0) = "TRUE"
               Else
                  propValueOld(0) = "FALSE"
               End If
               PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
               If PD_WidgetMgr.isVisibleControl(m_widget) = True Then
                  propValueNew(0) = "TRUE"
               Else
                  propValueNew(0) = "FALSE"
               End If
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property BackColor() As System.Drawing.Color
         Get
            Return m_widget.BackColor
         End Get
         Set(ByVal Value As System.Drawing.Color)
            ' Old and new values are read through getDynamicPropertyValue immediately before and
            ' after the assignment, so the command stores them in the manager's string form rather
            ' than as Color objects. Reading the old value after the assignment would record the
            ' new value twice. Most later setters repeat this order.
            If m_widget.BackColor.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "BackColor"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.BackColor = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Font() As System.Drawing.Font
         Get
            Return m_widget.Font
         End Get
         Set(ByVal Value As System.Drawing.Font)
            If m_widget.Font.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Font"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.Font = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property ForeColor() As System.Drawing.Color
         Get
            Return m_widget.ForeColor
         End Get
         Set(ByVal Value As System.Drawing.Color)
            If m_widget.ForeColor.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "ForeColor"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.ForeColor = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property

      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property [Dock]() As System.Windows.Forms.DockStyle
         Get
            Return m_widget.Dock
         End Get
         Set(ByVal Value As System.Windows.Forms.DockStyle)
            ' Changing Dock can move and resize the control, so PosX, PosY, SizeX and SizeY are
            ' captured with it and recorded as five entries in one command; the arrays have six
            ' slots and the count of 5 limits use to indices 0 through 4.
            If m_widget.Dock.Equals(Value) = False Then
               Dim propNames(5) As String
               Dim propValueOld(5) As String
               Dim propValueNew(5) As String
               propNames(0) = "Dock"
               propNames(1) = "PosX"
               propNames(2) = "PosY"
               propNames(3) = "SizeX"
               propNames(4) = "SizeY"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, propValueOld(1))
               m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, propValueOld(2))
               m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, propValueOld(3))
               m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, propValueOld(4))
               m_widget.Dock = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, propValueNew(1))
               m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, propValueNew(2))
               m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, propValueNew(3))
               m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, propValueNew(4))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 5)
               m_form.Refresh()
            End If
         End Set
      End Property

      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Location() As System.Drawing.Point
         Get

            'Used by designer
            Return m_widget.Location

         End Get
         Set(ByVal Value As System.Drawing.Point)

            ' A move records PosX and PosY together as two entries; propValueNew has two slots,
            ' which covers indices 0 and 1.
            If m_widget.Location.Equals(Value) = False Then
               Dim propNames(2) As String
               Dim propValueOld(2) As String
               Dim propValueNew(1) As String
               propNames(0) = "PosX"
               propNames(1) = "PosY"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, propValueOld(1))
               m_widget.Location = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, propValueNew(1))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 2)
               m_form.Refresh()
            End If
         End Set
      End Property

      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Size() As System.Drawing.Size
         Get
            Return m_widget.Size
         End Get
         Set(ByVal Value As System.Drawing.Size)

            ' A resize records SizeX and SizeY together as two entries, in the same way as
            ' Location.
            If m_widget.Size.Equals(Value) = False Then
               Dim propNames(2) As String
               Dim propValueOld(2) As String
               Dim propValueNew(1) As String
               propNames(0) = "SizeX"
               propNames(1) = "SizeY"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, propValueOld(1))
               m_widget.Size = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, propValueNew(1))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 2)
               m_form.Refresh()
            End If
         End Set
      End Property

      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Cursor() As System.Windows.Forms.Cursor
         Get
            Return m_widget.Cursor
         End Get
         Set(ByVal Value As System.Windows.Forms.Cursor)

            If m_widget.Cursor.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Cursor"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.Cursor = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property

      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Overloads Property TabIndex() As Integer
         Get
            Return m_widget.TabIndex
         End Get
         Set(ByVal Value As Integer)
            If m_widget.TabIndex.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "TabIndex"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.TabIndex = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property

      ''' <summary>
      ''' ToolTip has no counterpart on ComboBox; both accessors read and write the manager's
      ''' dynamic property of that name rather than m_widget.
      ''' </summary>
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible(), _
         System.ComponentModel.DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component"), _
         System.ComponentModel.CategoryAttribute("Behavior")> Property ToolTip() As String
         Get
            Dim value As String
            m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, value)
            Return value
         End Get
         Set(ByVal Value As String)
            Dim curValue As String
            m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, curValue)
            ' StrComp returns 0 for equal strings, so an unchanged tooltip records nothing. Here
            ' the new value recorded is Value as given, not read back after the set.
            If StrComp(curValue, Value) <> 0 Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "ToolTip"
               propValueOld(0) = curValue
               m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
               propValueNew(0) = Value
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property

      ' non-browseble properties
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property AccessibleDescription() As String
         Get
            ' The hidden properties from here through DrawMode forward straight to m_widget
            ' without an edit command, except BackgroundImage, which records one, and
            ' DataBindings, whose setter does nothing.
            Return m_widget.AccessibleDescription
         End Get
         Set(ByVal Value As String)
            m_widget.AccessibleDescription = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property AccessibleName() As String
         Get
            Return m_widget.AccessibleName
         End Get
         Set(ByVal Value As String)
            m_widget.AccessibleName = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property AccessibleRole() As String
         Get
            ' Typed as String while the control uses an enumeration: the getter returns the enum's
            ' number as text, and the setter needs a numeric string, since CInt raises an
            ' exception on text it cannot convert.
            Return CInt(m_widget.AccessibleRole)
         End Get
         Set(ByVal Value As String)
            m_widget.AccessibleRole = CInt(Value)
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property BackgroundImage() As System.Drawing.Image
         Get
            Return m_widget.BackgroundImage
         End Get
         Set(ByVal Value As System.Drawing.Image)
            ' Is compares references, so assigning a different Image object counts as a change
            ' even if it shows the same picture.
            If m_widget.BackgroundImage Is Value = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "BackgroundImage"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.BackgroundImage = Value
               ' The new value recorded is the image's index in the form's image depository; an
               ' image not found there (negative index) is added first and the index returned by
               ' the add is used.
               Dim index As Integer = m_form.getImageHandleFromImageDepository(value)
               If index < 0 Then
                  index = m_form.addImageToImageDepository(value)
               End If
               propValueNew(0) = PD_WinTypeMgr.strToInt(CStr(index))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
         Get
            Return m_widget.RightToLeft
         End Get
         Set(ByVal Value As System.Windows.Forms.RightToLeft)
            m_widget.RightToLeft = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property TabStop() As Boolean
         Get
            Return m_widget.TabStop
         End Get
         Set(ByVal Value As Boolean)
            m_widget.TabStop = value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property Tag() As Object
         Get
            Return m_widget.Tag
         End Get
         Set(ByVal Value As Object)
            m_widget.Tag = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
         Get
            Return m_widget.DataBindings
         End Get
         Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            ' dataBindings cannot be set directly, make null assignment
            ' does nothing.
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property ImeMode() As System.Windows.Forms.ImeMode
         Get
            Return m_widget.ImeMode
         End Get
         Set(ByVal Value As System.Windows.Forms.ImeMode)
            m_widget.ImeMode = value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
         Get
            Return m_widget.ContextMenu
         End Get
         Set(ByVal Value As System.Windows.Forms.ContextMenu)
            m_widget.ContextMenu = value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property AllowDrop() As Boolean
         Get
            Return m_widget.AllowDrop
         End Get
         Set(ByVal Value As Boolean)
            m_widget.AllowDrop = value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
         Get
            Return m_widget.Anchor
         End Get
         Set(ByVal Value As System.Windows.Forms.AnchorStyles)
            m_widget.Anchor = value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property CausesValidation() As Boolean
         Get
            Return m_widget.CausesValidation
         End Get
         Set(ByVal Value As Boolean)
            m_widget.CausesValidation = value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property DataSource() As Object
         Get
            ' DataSource, DisplayMember and ValueMember are declared on ListControl, the base
            ' class of ComboBox, hence the cast.
            Return CType(m_widget, System.Windows.Forms.ListControl).DataSource
         End Get
         Set(ByVal Value As Object)
            CType(m_widget, System.Windows.Forms.ListControl).DataSource = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property DisplayMember() As String
         Get
            Return CType(m_widget, System.Windows.Forms.ListControl).DisplayMember
         End Get
         Set(ByVal Value As String)
            CType(m_widget, System.Windows.Forms.ListControl).DisplayMember = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property ValueMember() As String
         Get
            Return CType(m_widget, System.Windows.Forms.ListControl).ValueMember
         End Get
         Set(ByVal Value As String)
            CType(m_widget, System.Windows.Forms.ListControl).ValueMember = Value
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(False)> _
      Shadows Property DrawMode() As System.Windows.Forms.DrawMode
         Get
            Return m_widget.DrawMode
         End Get
         Set(ByVal Value As System.Windows.Forms.DrawMode)
            m_widget.DrawMode = value
         End Set
      End Property

      ' Browsable properties
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
         Get
            Return m_widget.DropDownStyle
         End Get
         Set(ByVal Value As System.Windows.Forms.ComboBoxStyle)
            If m_widget.DropDownStyle.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "DropDownStyle"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.DropDownStyle = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property DropDownWidth() As Integer
         Get
            Return m_widget.DropDownWidth
         End Get
         Set(ByVal Value As Integer)
            ' No range check is made here; assignPropertiesToControl raises a stored width below 1
            ' to 1, and setDynamicPropertyValue ignores one.
            If m_widget.DropDownWidth.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "DropDownWidth"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.DropDownWidth = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property IntegralHeight() As Boolean
         Get
            Return m_widget.IntegralHeight
         End Get
         Set(ByVal Value As Boolean)
            If m_widget.IntegralHeight.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "IntegralHeight"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.IntegralHeight = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property ItemHeight() As Integer
         Get
            Return m_widget.ItemHeight
         End Get
         Set(ByVal Value As Integer)
            If m_widget.ItemHeight.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "ItemHeight"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.ItemHeight = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Items() As System.Windows.Forms.ComboBox.ObjectCollection
         Get
            Return m_widget.Items
         End Get
         Set(ByVal Value As System.Windows.Forms.ComboBox.ObjectCollection)
            ' Object.Equals on the collections decides whether anything happens, so the setter
            ' runs whenever the grid supplies a collection other than the control's own Items
            ' object.
            If CType(m_widget.Items, Object).Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Items"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))

               ' Each item is turned into text and joined with CRLF, the same line format
               ' getDynamicPropertyValue("Items") produces; items "red" and "green" give "red" &
               ' vbCrLf & "green". A Nothing Value leaves newText Nothing. The text is built
               ' before Items.Clear so the source collection is read in full first.
               Dim newText As String = Nothing
               If Not IsNothing(Value) Then
                  Dim jj As Integer
                  For jj = 0 To Value.Count - 1
                     If jj > 0 Then
                        newText = newText & vbCrLf
                     End If
                     newText = newText & Value(jj).ToString()
                  Next
               End If

               Dim arr() As String
               ' getCollection splits the joined text back into arr. The loop adds indices 0
               ' through UBound(arr) - 1, so the last slot of arr is never added;
               ' assignPropertiesToControl and setDynamicPropertyValue use the same bound.
               obvafen.PD_WinFormTools.getCollection(newText, arr)
               m_widget.Items.Clear()
               If Not IsNothing(arr) Then
                  Dim ii As Integer
                  For ii = 0 To UBound(arr) - 1
                     m_widget.Items.Add(arr(ii))
                  Next
               End If

               ' Read after the list has been rebuilt, so the recorded new value is the items as
               ' actually added, not Value as supplied.
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property MaxDropDownItems() As Integer
         Get
            Return m_widget.MaxDropDownItems
         End Get
         Set(ByVal Value As Integer)
            ' No range check is made here; assignPropertiesToControl and setDynamicPropertyValue
            ' keep a stored value within 1 to 100.
            If m_widget.MaxDropDownItems.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "MaxDropDownItems"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.MaxDropDownItems = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property MaxLength() As Integer
         Get
            Return m_widget.MaxLength
         End Get
         Set(ByVal Value As Integer)
            If m_widget.MaxLength.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "MaxLength"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.MaxLength = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Sorted() As Boolean
         Get
            Return m_widget.Sorted
         End Get
         Set(ByVal Value As Boolean)
            ' Turning Sorted on also reorders the items already in m_widget, so later reads of
            ' Items return them in sorted order.
            If m_widget.Sorted.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Sorted"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.Sorted = Value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property
      <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
      Shadows Property Text() As String
         Get
            Return m_widget.Text
         End Get
         Set(ByVal Value As String)
            If m_widget.Text.Equals(Value) = False Then
               Dim propNames(1) As String
               Dim propValueOld(1) As String
               Dim propValueNew(1) As String
               propNames(0) = "Text"
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueOld(0))
               m_widget.Text = value
               m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, propValueNew(0))
               m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, propValueOld, propValueNew, 1)
               m_form.Refresh()
            End If
         End Set
      End Property

      ''' <summary>
      ''' The real combo box on the form being designed.
      ''' </summary>
      Private m_widget As System.Windows.Forms.ComboBox
      ''' <summary>
      ''' Form that receives each edit command and is refreshed after every recorded change.
      ''' </summary>
      Private m_form As PD_WinForm
      ''' <summary>
      ''' Manager whose getDynamicPropertyValue produces the old and new strings and which holds the
      ''' ToolTip value; setControl passes the PD_ComboBoxMgr that creates the wrapper.
      ''' </summary>
      Private m_widgetMgr As PD_WidgetMgr

      Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As System.Windows.Forms.ComboBox)
         MyBase.New()

         ' new property wrapper. Property sets are checked for differences.
         ' If diffrences exist an edit properties command is added to the owner
         ' form's command list. this command is executed during resize() time

         m_form = Nothing
         ' All three fields are cleared first, so a Nothing argument leaves every field Nothing
         ' instead of a partly filled wrapper.
         m_widgetMgr = Nothing
         m_widget = Nothing

         If IsNothing(form) Then Exit Sub
         If IsNothing(widgetMgr) Then Exit Sub
         If IsNothing(widget) Then Exit Sub

         m_form = form
         m_widgetMgr = widgetMgr
         m_widget = widget
      End Sub
   End Class

   ''' <summary>
   ''' Titles the property grid and places it in this manager's own Controls collection, so the
   ''' manager is the window that shows the property page.
   ''' </summary>
   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call

      ' assign property wrapper to editor

      CType(m_propertyGrid, System.Windows.Forms.Control).Text = "ComboBox Property Page"
      Me.Controls.Add(m_propertyGrid)

   End Sub

   ''' <summary>
   ''' The grid is told through gridClosing before the optional close callback runs; a callback that
   ''' was never set is skipped.
   ''' </summary>
   Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
      Call CType(m_propertyGrid, PD_CustomPropertyGrid).gridClosing()
      If IsNothing(m_ppgCloseEventHandler) = False Then
         Call m_ppgCloseEventHandler()
      End If
   End Sub

   ''' <summary>
   ''' Supplies the combo box's default fore and back color names to the base class.
   ''' </summary>
   Protected Overrides Function defForeColorName() As String
      defForeColorName = DEF_FORE_COLOR
   End Function
   Protected Overrides Function defBackColorName() As String
      defBackColorName = DEF_BACK_COLOR
   End Function

   ''' <summary>
   ''' Only a Nothing result from the base falls through to the combo box defaults. Integer
   ''' constants are turned into strings by implicit conversion, so "DropDownWidth" gives "121" and
   ''' "MaxLength" gives "0"; booleans use the "TRUE"/"FALSE" spelling that setControl writes. Names
   ''' not listed return "".
   ''' </summary>
   Public Overrides Function getDefPropValue(ByVal name As String) As String
      getDefPropValue = MyBase.getDefPropValue(name)
      If IsNothing(getDefPropValue) = False Then Exit Function

      If StrComp(name, "DropDownStyle") = 0 Then
         getDefPropValue = DEF_DROP_DOWN_STYLE
         Exit Function
      End If

      If StrComp(name, "DropDownWidth") = 0 Then
         getDefPropValue = DEF_DROP_DOWN_WIDTH
         Exit Function
      End If

      If StrComp(name, "IntegralHeight") = 0 Then
         getDefPropValue = "TRUE"
         Exit Function
      End If

      If StrComp(name, "ItemHeight") = 0 Then
         getDefPropValue = DEF_ITEM_HEIGHT
         Exit Function
      End If

      If StrComp(name, "Items") = 0 Then
         getDefPropValue = ""
         Exit Function
      End If

      If StrComp(name, "MaxDropDownItems") = 0 Then
         getDefPropValue = DEF_MAX_DROP_DOWN_ITEMS
         Exit Function
      End If

      If StrComp(name, "MaxLength") = 0 Then
         getDefPropValue = DEF_MAX_LENGTH
         Exit Function
      End If

      If StrComp(name, "Sorted") = 0 Then
         getDefPropValue = "FALSE"
         Exit Function
      End If

      getDefPropValue = ""
   End Function

   ''' <summary>
   ''' Binds the manager to a control and rebuilds the combo box entries of the property list from
   ''' it. When assignToUI is False it stops after the list is updated; otherwise it also forces the
   ''' control enabled and visible and repaints the page.
   ''' </summary>
   Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)

      If IsNothing(ctrl) = False Then
         ' The runtime type name must be exactly "ComboBox", so a class derived from ComboBox is
         ' also rejected with a message box before the base is updated. A Nothing control skips
         ' the check, which lets the manager be cleared.
         If StrComp(ctrl.GetType().Name.ToString(), "ComboBox") <> 0 Then
            System.Windows.Forms.MessageBox.Show("Internal Error: Control not a ComboBox", "Internal Error")
            Exit Sub
         End If
      End If

      ' save caller and form
      Call MyBase.setControl(ctrl, assignToUI)

      ' populate the property list
      Dim cBox As ComboBox = CType(ctrl, ComboBox)

      ' A new wrapper is made on each call, bound to this manager and the form, and given to the
      ' grid together with the real control.
      If IsNothing(cBox) = False Then
         ' check if the form would like a special property wrapper ?
         Call CType(m_propertyGrid, PD_CustomPropertyGrid).setWidget(m_form, cBox, _
            New PD_PropEditWrapper(m_form, CType(Me, PD_WidgetMgr), cBox), Me)
      End If

      Dim arr As String
      arr = Nothing

      If IsNothing(cBox) = True Then

         ' With no control every combo box property is removed, so values left from a previous
         ' control cannot stay in the list.
         Call removeProperty("DropDownStyle")
         Call removeProperty("DropDownWidth")
         Call removeProperty("IntegralHeight")
         Call removeProperty("ItemHeight")
         Call removeProperty("Items")
         Call removeProperty("MaxDropDownItems")
         Call removeProperty("MaxLength")
         Call removeProperty("Sorted")

      Else

         ' -----------------------------------------
         ' add the properties in alphabetical order
         ' -----------------------------------------

         ' -----------------------
         ' add the DropDownStyle property
         ' -----------------------
         If StrComp(PD_WinTypeMgr.getComboBoxStyleName(cBox.DropDownStyle), DEF_DROP_DOWN_STYLE) = 0 Then
            ' Each property stays in the list only while it differs from its default; a default
            ' value removes the entry, so the list holds only customized settings and
            ' assignPropertiesToControl restores the defaults for the rest. The same rule is
            ' applied below and again in saveControlUI.
            Call removeProperty("DropDownStyle")
         Else
            Call setProperty("DropDownStyle", PD_WinTypeMgr.getComboBoxStyleName(cBox.DropDownStyle))
         End If

         ' -----------------------
         ' add the DropDownWidth property
         ' -----------------------
         If (cBox.DropDownWidth = DEF_DROP_DOWN_WIDTH) Then
            Call removeProperty("DropDownWidth")
         Else
            Call setProperty("DropDownWidth", CStr(cBox.DropDownWidth))
         End If

         ' -----------------------
         ' add the IntegralHeight  property
         ' -----------------------
         If cBox.IntegralHeight = True Then
            Call removeProperty("IntegralHeight")
         Else
            Call setProperty("IntegralHeight", "FALSE")
         End If

         ' -----------------------
         ' add the ItemHeight property
         ' -----------------------
         If (cBox.ItemHeight = DEF_ITEM_HEIGHT) Then
            Call removeProperty("ItemHeight")
         Else
            Call setProperty("ItemHeight", CStr(cBox.ItemHeight))
         End If

         ' -----------------------
         ' add the Items  property
         ' -----------------------
         Dim idx As Integer
         ' Items are joined with CRLF into one string; three items "a", "b", "c" give "a" & vbCrLf
         ' & "b" & vbCrLf & "c". With no items arr stays Nothing and the check below decides
         ' whether the property is removed.
         arr = Nothing
         If cBox.Items.Count > 0 Then
            For idx = 0 To cBox.Items.Count - 1
               If idx > 0 Then
                  arr = arr & vbCrLf
               End If
               arr = arr + cBox.Items(idx)
            Next
         End If

         If PD_WinFormTools.stringEmpty(arr) = True Then
            Call removeProperty("Items")
         Else
            Call setProperty("Items", arr)
         End If

         ' -----------------------
         ' add the MaxDropDownItems  property
         ' -----------------------
         If (cBox.MaxDropDownItems = DEF_MAX_DROP_DOWN_ITEMS) Then
            Call removeProperty("MaxDropDownItems")
         Else
            Call setProperty("MaxDropDownItems", CStr(cBox.MaxDropDownItems))
         End If

         ' -----------------------
         ' add the MaxLength  property
         ' -----------------------
         If (cBox.MaxLength = DEF_MAX_LENGTH) Then
            Call removeProperty("MaxLength")
         Else
            Call setProperty("MaxLength", CStr(cBox.MaxLength))
         End If

         ' -----------------------
         ' add the Sorted  property
         ' -----------------------
         If (cBox.Sorted = False) Then
            Call removeProperty("Sorted")
         Else
            Call setProperty("Sorted", "TRUE")
         End If
      End If

      ' assign property changes to control
      If assignToUI = False Then Exit Sub

      ' widgets that are being edited in the UI are always enabled and visible
      ' edit state affects this in the designer, so reset to enabled and visible
      If IsNothing(m_control) = False Then
         m_control.Enabled = True
         m_control.Visible = True
      End If

      Me.Refresh()

   End Sub

   ''' <summary>
   ''' The base applies its own properties first. Each combo box property is then taken from the
   ''' list if present and reset to its default if absent, so a property removed from the list
   ''' reverts on the control at the next call.
   ''' </summary>
   Public Overrides Sub assignPropertiesToControl()

      ' call parent
      Call MyBase.assignPropertiesToControl()

      Dim cBox As ComboBox = CType(m_control, ComboBox)
      ' With no control nothing past the base call is applied.
      If IsNothing(cBox) = True Then Exit Sub

      Dim idx As Integer
      Dim arr() As String
      Dim ii As Integer
      Dim num As Integer

      ' ----------------------
      ' get the DropDownStyle property
      ' ----------------------
      idx = findPropertyIndex("DropDownStyle")
      If idx >= 0 Then
         ' The stored style name and the default constant both go through
         ' getComboBoxStyleFromName.
         cBox.DropDownStyle = PD_WinTypeMgr.getComboBoxStyleFromName(m_propList(idx).value)
      Else
         cBox.DropDownStyle = PD_WinTypeMgr.getComboBoxStyleFromName(DEF_DROP_DOWN_STYLE)
      End If

      ' ----------------------
      ' get the DropDownWidth property
      ' ----------------------
      idx = findPropertyIndex("DropDownWidth")
      If idx >= 0 Then
         num = PD_WinTypeMgr.strToInt(m_propList(idx).value)
         ' A stored width of "0" or a negative number becomes 1.
         If num < 1 Then num = 1
         cBox.DropDownWidth = num
      Else
         cBox.DropDownWidth = DEF_DROP_DOWN_WIDTH
      End If

      ' ----------------------
      ' get the IntegralHeight property
      ' ----------------------
      idx = findPropertyIndex("IntegralHeight")
      If idx >= 0 Then
         cBox.IntegralHeight = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
      Else
         cBox.IntegralHeight = True
      End If

      ' ----------------------
      ' get the ItemHeight property
      ' ----------------------
      idx = findPropertyIndex("ItemHeight")
      If idx >= 0 Then
         num = PD_WinTypeMgr.strToInt(m_propList(idx).value)
         ' A stored height below 1 becomes 1, as for DropDownWidth.
         If num < 1 Then num = 1
         cBox.ItemHeight = num
      Else
         cBox.ItemHeight = DEF_ITEM_HEIGHT
      End If

      ' ----------------------
      ' get the Items property
      ' ----------------------
      idx = findPropertyIndex("Items")
      If idx >= 0 Then
         ' The stored text is split by getCollection and the list is cleared before adding, so the
         ' items are replaced, not appended; an absent Items property leaves the list empty.
         Call obvafen.PD_WinFormTools.getCollection(m_propList(idx).value, arr)
         cBox.Items.Clear()
         If IsNothing(arr) = False Then
            For ii = 0 To UBound(arr) - 1
               cBox.Items.Add(arr(ii))
            Next
         End If
      Else
         cBox.Items.Clear()
      End If

      ' ----------------------
      ' get the MaxDropDownItems property
      ' ----------------------
      idx = findPropertyIndex("MaxDropDownItems")
      If idx >= 0 Then
         num = PD_WinTypeMgr.strToInt(m_propList(idx).value)
         ' Kept within 1 to 100: a stored "0" becomes 1 and "250" becomes 100.
         If num < 1 Then
            num = 1
         ElseIf num > 100 Then
            num = 100
         End If
         cBox.MaxDropDownItems = num
      Else
         cBox.MaxDropDownItems = DEF_MAX_DROP_DOWN_ITEMS
      End If

      ' ----------------------
      ' get the MaxLength property
      ' ----------------------
      idx = findPropertyIndex("MaxLength")
      If idx >= 0 Then
         ' MaxLength is passed on without a range check.
         cBox.MaxLength = PD_WinTypeMgr.strToInt(m_propList(idx).value)
      Else
         cBox.MaxLength = DEF_MAX_LENGTH
      End If

      ' ----------------------
      ' get the Sorted property
      ' ----------------------
      idx = findPropertyIndex("Sorted")
      If idx >= 0 Then
         cBox.Sorted = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
      Else
         cBox.Sorted = False
      End If

      ' refresh display
      cBox.Refresh()

   End Sub

   ''' <summary>
   ''' Copies the control's state into the property list after editing in the UI. Returns False when
   ''' the base call fails, in which case nothing combo-specific is saved, or when there is no
   ''' control; otherwise True. The default-dropping rules match setControl and should be kept in
   ''' step with it.
   ''' </summary>
   Public Overrides Function saveControlUI() As Boolean
      saveControlUI = MyBase.saveControlUI()
      If saveControlUI = False Then Exit Function

      If IsNothing(m_control) = True Then
         saveControlUI = False
         Exit Function
      End If

      Dim cBox As ComboBox = CType(m_control, ComboBox)

      ' save combo specific properties

      ' send property changes

      '  ------------------------
      ' add the DropDownStyle property
      ' ------------------------
      If StrComp(PD_WinTypeMgr.getComboBoxStyleName(cBox.DropDownStyle), DEF_DROP_DOWN_STYLE) = 0 Then
         Call removeProperty("DropDownStyle")
      Else
         Call setProperty("DropDownStyle", PD_WinTypeMgr.getComboBoxStyleName(cBox.DropDownStyle))
      End If

      '  ------------------------
      ' add the DropDownWidth property
      ' ------------------------
      If cBox.DropDownWidth = DEF_DROP_DOWN_WIDTH Then
         Call removeProperty("DropDownWidth")
      Else
         Call setProperty("DropDownWidth", CStr(cBox.DropDownWidth))
      End If

      '  ------------------------
      ' add the IntegralHeight property
      ' ------------------------
      If cBox.IntegralHeight = True Then
         Call removeProperty("IntegralHeight")
      Else
         Call setProperty("IntegralHeight", "FALSE")
      End If

      '  ------------------------
      ' add the ItemHeight property
      ' ------------------------
      If cBox.ItemHeight = DEF_ITEM_HEIGHT Then
         Call removeProperty("ItemHeight")
      Else
         Call setProperty("ItemHeight", CStr(cBox.ItemHeight))
      End If

      '  ------------------------
      ' add the Items property
      ' ------------------------
      Dim arr As String
      If cBox.Items.Count() = 0 Then
         ' No items removes the property; otherwise the items are joined with CRLF as in
         ' setControl.
         Call removeProperty("Items")
      Else
         Dim idxb As Integer
         arr = Nothing
         If cBox.Items.Count > 0 Then
            For idxb = 0 To cBox.Items.Count - 1
               If idxb > 0 Then
                  arr = arr + vbCrLf
               End If
               arr = arr + cBox.Items(idxb)
            Next
         End If
         Call setProperty("Items", arr)
      End If

      '  ------------------------
      ' add the MaxDropDownItems property
      ' ------------------------
      If cBox.MaxDropDownItems = DEF_MAX_DROP_DOWN_ITEMS Then
         Call removeProperty("MaxDropDownItems")
      Else
         Call setProperty("MaxDropDownItems", CStr(cBox.MaxDropDownItems))
      End If

      '  ------------------------
      ' add the MaxLength property
      ' ------------------------
      If cBox.MaxLength = DEF_MAX_LENGTH Then
         Call removeProperty("MaxLength")
      Else
         Call setProperty("MaxLength", CStr(cBox.MaxLength))
      End If

      '  ------------------------
      ' add the Sorted property
      ' ------------------------
      If cBox.Sorted = False Then
         Call removeProperty("Sorted")
      Else
         Call setProperty("Sorted", "TRUE")
      End If

      ' widgets that are being edited in the UI are always enabled and visible
      ' edit state affects this in the designer, so reset to enabled and visible
      m_control.Enabled = True
      m_control.Visible = True

      saveControlUI = True

   End Function

   ''' <summary>
   ''' The base is asked first and a True from it ends the lookup with the base's value. Combo box
   ''' names are answered from the live control, not from the property list. With no control the
   ''' result is False; an unknown name sets value to "" and returns False.
   ''' </summary>
   Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
      getDynamicPropertyValue = True

      If MyBase.getDynamicPropertyValue(name, args, value) = True Then Exit Function

      Dim cBox As ComboBox = CType(m_control, ComboBox)

      ' get combo specific properties
      If IsNothing(cBox) = True Then
         getDynamicPropertyValue = False
         Exit Function
      End If

      ' ----------------------
      ' get the DropDownStyle property
      ' ----------------------
      If StrComp(name, "DropDownStyle") = 0 Then
         ' Returned as a style name, the same form setControl and saveControlUI store and the
         ' wrapper records.
         value = PD_WinTypeMgr.getComboBoxStyleName(cBox.DropDownStyle)
         Exit Function
      End If

      ' ----------------------
      ' get the DropDownWidth property
      ' ----------------------
      If StrComp(name, "DropDownWidth") = 0 Then
         value = CStr(cBox.DropDownWidth)
         Exit Function
      End If

      ' ----------------------
      ' get the IntegralHeight property
      ' ----------------------
      If StrComp(name, "IntegralHeight") = 0 Then
         ' getBoolName gives the string form used for booleans, which assignPropertiesToControl
         ' reads back through getBoolFromName.
         value = PD_WinTypeMgr.getBoolName(cBox.IntegralHeight)
         Exit Function
      End If

      ' ----------------------
      ' get the ItemHeight property
      ' ----------------------
      If StrComp(name, "ItemHeight") = 0 Then
         value = CStr(cBox.ItemHeight)
         Exit Function
      End If

      ' ----------------------
      ' get the ItemIndex property
      ' ----------------------
      Dim idx As Integer
      ' args holds the item text, and the index of the first item equal to it is returned as a
      ' string, or "-1" if none matches. Setting idx to Count ends the For loop after a match,
      ' since Next then steps past the upper bound. Items "x", "y", "y" with args "y" give "1".
      If StrComp(name, "ItemIndex") = 0 Then
         value = "-1"
         If cBox.Items.Count() > 0 Then
            For idx = 0 To cBox.Items.Count() - 1
               If (args = cBox.Items.Item(idx)) Then
                  value = idx.ToString()
                  idx = cBox.Items.Count()
               End If
            Next
         End If
         Exit Function
      End If

      ' ----------------------
      ' get the Items property
      ' ----------------------
      If StrComp(name, "Items") = 0 Then
         ' value starts as Nothing, so an empty list returns Nothing. Items are joined with CRLF,
         ' the format the Items setters split again with getCollection.
         value = Nothing
         If cBox.Items.Count() > 0 Then
            For idx = 0 To cBox.Items.Count() - 1
               If idx > 0 Then
                  value += vbCrLf
               End If
               value = value + cBox.Items.Item(idx)
            Next
         End If
         Exit Function
      End If

      ' ----------------------
      ' get the MaxDropDownItems property
      ' ----------------------
      If StrComp(name, "MaxDropDownItems") = 0 Then
         value = CStr(cBox.MaxDropDownItems)
         Exit Function
      End If
      ' ----------------------
      ' get the MaxLength property
      ' ----------------------
      If StrComp(name, "MaxLength") = 0 Then
         value = CStr(cBox.MaxLength)
         Exit Function
      End If
      ' ----------------------
      ' get the Sorted property
      ' ----------------------
      If StrComp(name, "Sorted") = 0 Then
         value = PD_WinTypeMgr.getBoolName(cBox.Sorted)
         Exit Function
      End If

      value = ""
      getDynamicPropertyValue = False
   End Function

   ''' <summary>
   ''' The base handles its own names first. AddItems appends value as a single item and Clear
   ''' empties the list. Both return as soon as they are done.
   ''' </summary>
   Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
      ' Starts as True so every handled name can leave through Exit Function with success,
      ' including exits inside the Try block; only unknown names, a missing control or an
      ' exception reach the False at the end.
      setDynamicPropertyValue = True

      If MyBase.setDynamicPropertyValue(name, args, value) = True Then Exit Function

      Dim cBox As ComboBox = CType(m_control, ComboBox)

      If IsNothing(cBox) = True Then
         ' set combo specific properties
         setDynamicPropertyValue = False
         Exit Function
      End If

      Try
         ' ----------------------
         ' set AddItem property
         ' ----------------------
         If StrComp(name, "AddItems") = 0 Then
            cBox.Items.Add(value)
            Exit Function
         End If

         ' ----------------------
         ' set Clear property
         ' ----------------------
         If StrComp(name, "Clear") = 0 Then
            cBox.Items.Clear()
            Exit Function
         End If

         ' ----------------------
         ' set the DropDownStyle property
         ' ----------------------
         If StrComp(name, "DropDownStyle") = 0 Then
            cBox.DropDownStyle = PD_WinTypeMgr.getComboBoxStyleFromName(value)
            Exit Function
         End If

         ' ----------------------
         ' set the DropDownWidth property
         ' ----------------------
         If StrComp(name, "DropDownWidth") = 0 Then
            Dim nWidth As Integer = PD_WinTypeMgr.strToInt(value)
            ' A width that strToInt turns into zero or less is ignored and the current width
            ' stays, whereas assignPropertiesToControl raises such a stored value to 1.
            If nWidth > 0 Then
               cBox.DropDownWidth = nWidth
            End If
            Exit Function
         End If

         ' ----------------------
         ' set the IntegralHeight property
         ' ----------------------
         If StrComp(name, "IntegralHeight") = 0 Then
            cBox.IntegralHeight = PD_WinTypeMgr.getBoolFromName(value)
            Exit Function
         End If

         ' ----------------------
         ' set the ItemHeight property
         ' ----------------------
         If StrComp(name, "ItemHeight") = 0 Then
            Dim nHeight As Integer = PD_WinTypeMgr.strToInt(value)
            ' A height of zero or less is ignored in the same way as DropDownWidth.
            If nHeight > 0 Then
               cBox.ItemHeight = nHeight
            End If
            Exit Function
         End If

         ' ----------------------
         ' set the Items property
         ' ----------------------
         Dim ii As Integer
         If StrComp(name, "Items") = 0 Then
            Dim arr() As String
            ' Items are replaced wholesale, split and bounded the same way as in the wrapper's
            ' Items setter.
            obvafen.PD_WinFormTools.getCollection(value, arr)
            cBox.Items.Clear()
            If IsNothing(arr) = False Then
               For ii = 0 To UBound(arr) - 1
                  cBox.Items.Add(arr(ii))
               Next
            End If
            Exit Function
         End If

         ' ----------------------
         ' set the MaxDropDownItems property
         ' ----------------------
         If StrComp(name, "MaxDropDownItems") = 0 Then
            Dim nItems As Integer = PD_WinTypeMgr.strToInt(value)
            ' Kept within 1 to 100, matching assignPropertiesToControl: "0" becomes 1 and "250"
            ' becomes 100.
            If nItems < 1 Then
               nItems = 1
            ElseIf nItems > 100 Then
               nItems = 100
            End If
            cBox.MaxDropDownItems = nItems
            Exit Function
         End If

         ' ----------------------
         ' set the MaxLength property
         ' ----------------------
         If StrComp(name, "MaxLength") = 0 Then
            ' Passed without a range check; any exception the control raises here, as for every
            ' name in the Try block, is discarded by the empty Catch.
            cBox.MaxLength = PD_WinTypeMgr.strToInt(value)
            Exit Function
         End If

         ' ----------------------
         ' set the Sorted property
         ' ----------------------
         If StrComp(name, "Sorted") = 0 Then
            cBox.Sorted = PD_WinTypeMgr.getBoolFromName(value)
            Exit Function
         End If
      Catch e As Exception
      End Try

      ' Reached for names not handled above and after any exception caught in the Try block; a
      ' change the control accepted before an exception is not undone.
      setDynamicPropertyValue = False
   End Function

End Class
