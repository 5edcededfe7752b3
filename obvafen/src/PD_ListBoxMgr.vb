' Manages a ListBox on a form being designed. It keeps the control's settings as named string
' properties, writes them onto the live control, reads them back, and shows the control in a
' property grid. The grid edits a private ListBox-derived wrapper rather than the control itself.
' Each recorded setter in the wrapper captures the value as text through the manager's
' getDynamicPropertyValue, changes the real control, captures it again, passes both to the form's
' addEditPropCommand and refreshes the form. setControl and saveControlUI copy control state into
' the property list and store only values that differ from the defaults assumed by getDefPropValue
' and assignPropertiesToControl; assignPropertiesToControl does the reverse.
Imports System.ComponentModel

Public Class PD_ListBoxMgr

  ''' <summary>
  ''' These are default colour names returned by defForeColorName and defBackColorName. They are
  ''' passed on as names, not as Color values.
  ''' </summary>
  Private Const DEF_BACK_COLOR = "Window"
  Private Const DEF_FORE_COLOR = "WindowText"
  ''' <summary>
  ''' HorizontalExtent 0 and ItemHeight 13 count as defaults. setControl and saveControlUI drop the
  ''' property when the control holds these values, and assignPropertiesToControl and
  ''' getDefPropValue fall back to them when the property is missing.
  ''' </summary>
  Private Const DEF_HORIZONTAL_EXTENT = 0
  Private Const DEF_ITEM_HEIGHT = 13

  ''' <summary>
  ''' The property grid gets this object in place of the real ListBox. Its shadowing properties read
  ''' and write m_widget, never the wrapper's own inherited state. Browsable(False) members are
  ''' hidden from the grid and forward without recording anything. Most browsable members record
  ''' each real change as an edit command on the form.
  ''' </summary>
  Private Class PD_PropEditWrapper
    Inherits ListBox

    ''' <summary>
    ''' This is the designed ListBox whose properties are shown. Every getter and setter goes to it.
    ''' </summary>
    Private m_widget As ListBox
    ''' <summary>
    ''' This form receives edit commands through addEditPropCommand and is refreshed after each
    ''' recorded change.
    ''' </summary>
    Private m_form As PD_WinForm
    ''' <summary>
    ''' setControl passes the outer manager here, so getDynamicPropertyValue calls for ListBox names
    ''' land in its override below. It also holds ToolTip, which the ListBox itself does not have.
    ''' </summary>
    Private m_widgetMgr As PD_WidgetMgr

    ''' <summary>
    ''' If any argument is Nothing, the object is still built but its fields stay Nothing, and any
    ''' later property access fails with a NullReferenceException. setControl only builds a wrapper
    ''' when the control is not Nothing.
    ''' </summary>
    Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As ListBox)
      MyBase.New()
      If IsNothing(form) Then Exit Sub
      If IsNothing(widgetMgr) Then Exit Sub
      If IsNothing(widget) Then Exit Sub
      m_form = form
      m_widgetMgr = widgetMgr
      m_widget = widget
    End Sub

#Region "Interface to show in the widget property editor"

    ''' <summary>
    ''' This is a hidden forwarder. The value goes straight to the widget, with no edit command and
    ''' no form refresh. The other Browsable(False) properties with a setter body work the same way.
    ''' </summary>
    <Browsable(False)> Public Overloads Property AccessibleDescription() As String
      Get
        Return CType(Me.m_widget, Control).AccessibleDescription
      End Get
      Set(ByVal Value As String)
        CType(Me.m_widget, Control).AccessibleDescription = Value
      End Set
    End Property

    <Browsable(False)> Public Overloads Property AccessibleName() As String
      Get
        Return CType(Me.m_widget, Control).AccessibleName
      End Get
      Set(ByVal Value As String)
        CType(Me.m_widget, Control).AccessibleName = Value
      End Set
    End Property

    ''' <summary>
    ''' The property is exposed as a String. The getter turns the AccessibleRole enum into its
    ''' number and returns that as text, and the setter converts text back with CInt, so a
    ''' non-numeric string throws InvalidCastException.
    ''' </summary>
    <Browsable(False)> Public Overloads Property AccessibleRole() As String
      Get
        Return CInt(CType(Me.m_widget, Control).AccessibleRole)
      End Get
      Set(ByVal Value As String)
        CType(Me.m_widget, Control).AccessibleRole = CInt(Value)
      End Set
    End Property

    <Browsable(False)> Public Overloads Property AllowDrop() As Boolean
      Get
        Return CType(Me.m_widget, Control).AllowDrop
      End Get
      Set(ByVal Value As Boolean)
        CType(Me.m_widget, Control).AllowDrop = Value
      End Set
    End Property

    <Browsable(False)> Public Overloads Property Anchor() As AnchorStyles
      Get
        Return CType(Me.m_widget, Control).Anchor
      End Get
      Set(ByVal Value As AnchorStyles)
        CType(Me.m_widget, Control).Anchor = Value
      End Set
    End Property

    ''' <summary>
    ''' Most browsable properties share this recorded-setter pattern. An unchanged value does
    ''' nothing. Otherwise the text value is captured before and after the change so the command
    ''' holds both, then the widget is updated and the form refreshed.
    ''' </summary>
    <Browsable(True), AlwaysVisible()> Public Overloads Property BackColor() As Color
      Get
        Return Me.m_widget.BackColor
      End Get
      Set(ByVal Value As Color)
        If Not Me.m_widget.BackColor.Equals(Value) Then
          ' Each array is declared with upper bound 1, which gives two slots. Only index 0 is
          ' filled, and the final argument 1 to addEditPropCommand says how many entries are used.
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "BackColor"
          ' The old value is captured before the widget changes, so it reflects the value being
          ' replaced.
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.BackColor = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          ' The widget name is passed twice, as both the old and new control name. Only the Name
          ' setter passes two different names here.
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property BackgroundImage() As Image
      Get
        Return Me.m_widget.BackgroundImage
      End Get
      Set(ByVal Value As Image)
        ' Images are compared by reference, so assigning a different Image object still records a
        ' change even if its content is identical.
        If Not Me.m_widget.BackgroundImage Is Value Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "BackgroundImage"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.BackgroundImage = Value
          ' The new value is not read back as text. Instead the image is looked up in the form's
          ' image depository and added when the lookup returns a negative handle. The handle is
          ' what the command records as the new value.
          Dim imgHandle As Integer = Me.m_form.getImageHandleFromImageDepository(Value)
          If imgHandle < 0 Then imgHandle = Me.m_form.addImageToImageDepository(Value)
          cmdNewValue(0) = PD_WinTypeMgr.strToInt(imgHandle)
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Overloads Property BorderStyle() As BorderStyle
      Get
        Return Me.m_widget.BorderStyle
      End Get
      Set(ByVal Value As BorderStyle)
        ' BorderStyle is an enum, so Equals compares the enum values.
        If Not Me.m_widget.BorderStyle.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "BorderStyle"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.BorderStyle = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property CausesValidation() As Boolean
      Get
        Return CType(Me.m_widget, Control).CausesValidation
      End Get
      Set(ByVal Value As Boolean)
        CType(Me.m_widget, Control).CausesValidation = Value
      End Set
    End Property

    <Browsable(True), AlwaysVisible()> Public Overloads Property ColumnWidth() As Integer
      Get
        Return Me.m_widget.ColumnWidth
      End Get
      Set(ByVal Value As Integer)
        If Not Me.m_widget.ColumnWidth.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "ColumnWidth"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.ColumnWidth = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property ContextMenu() As ContextMenu
      Get
        Return CType(Me.m_widget, Control).ContextMenu
      End Get
      Set(ByVal Value As ContextMenu)
        CType(Me.m_widget, Control).ContextMenu = Value
      End Set
    End Property

    ''' <summary>
    ''' This setter uses the same recorded pattern but goes through the Control cast, like Dock,
    ''' Font, Location, Size and TabIndex.
    ''' </summary>
    <Browsable(True), AlwaysVisible()> Public Overloads Property Cursor() As Cursor
      Get
        Return CType(Me.m_widget, Control).Cursor
      End Get
      Set(ByVal Value As Cursor)
        If Not CType(Me.m_widget, Control).Cursor.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Cursor"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          CType(Me.m_widget, Control).Cursor = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property DataBindings() As ControlBindingsCollection
      Get
        Return CType(Me.m_widget, Control).DataBindings
      End Get
      Set(ByVal Value As ControlBindingsCollection)
      End Set
    End Property

    <Browsable(False)> Public Overloads Property DataSource() As Object
      Get
        Return CType(Me.m_widget, ListControl).DataSource
      End Get
      Set(ByVal Value As Object)
        CType(Me.m_widget, ListControl).DataSource = Value
      End Set
    End Property

    <Browsable(False)> Public Overloads Property DisplayMember() As String
      Get
        Return CType(Me.m_widget, ListControl).DisplayMember
      End Get
      Set(ByVal Value As String)
        CType(Me.m_widget, ListControl).DisplayMember = Value
      End Set
    End Property

    ''' <summary>
    ''' Changing Dock can move and resize the widget. The command therefore records Dock together
    ''' with PosX, PosY, SizeX and SizeY, each captured before and after the change.
    ''' </summary>
    <Browsable(True), AlwaysVisible()> Public Overloads Property Dock() As DockStyle
      Get
        Return CType(Me.m_widget, Control).Dock
      End Get
      Set(ByVal Value As DockStyle)
        If Not CType(Me.m_widget, Control).Dock.Equals(Value) Then
          ' With cmdNumProp = 5 the arrays get six slots (bounds 0 to 5). Indexes 0 to 4 are
          ' filled, and passing 5 as the count leaves the last slot out of the command.
          Const cmdNumProp As Integer = 5
          Dim cmdPropName(cmdNumProp), cmdOldValue(cmdNumProp), cmdNewValue(cmdNumProp) As String
          cmdPropName(0) = "Dock" : cmdPropName(1) = "PosX" : cmdPropName(2) = "PosY" : cmdPropName(3) = "SizeX" : cmdPropName(4) = "SizeY"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(1), Nothing, cmdOldValue(1))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(2), Nothing, cmdOldValue(2))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(3), Nothing, cmdOldValue(3))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(4), Nothing, cmdOldValue(4))
          CType(Me.m_widget, Control).Dock = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(1), Nothing, cmdNewValue(1))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(2), Nothing, cmdNewValue(2))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(3), Nothing, cmdNewValue(3))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(4), Nothing, cmdNewValue(4))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, cmdNumProp)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property DrawMode() As DrawMode
      Get
        Return Me.m_widget.DrawMode
      End Get
      Set(ByVal Value As DrawMode)
        Me.m_widget.DrawMode = Value
      End Set
    End Property

    ''' <summary>
    ''' Enabled is read and written through PD_WidgetMgr helpers rather than Control.Enabled. The
    ''' command values are the literal strings TRUE and FALSE, not the output of
    ''' getDynamicPropertyValue.
    ''' </summary>
    <Browsable(True), AlwaysVisible()> Public Overloads Property Enabled() As Boolean
      Get
        Return PD_WidgetMgr.isEnabledControl(Me.m_widget)
      End Get
      Set(ByVal Value As Boolean)
        If Not PD_WidgetMgr.isEnabledControl(Me.m_widget).Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Enabled"
          If PD_WidgetMgr.isEnabledControl(Me.m_widget) Then cmdOldValue(0) = "TRUE" Else cmdOldValue(0) = "FALSE"
          PD_WidgetMgr.setEnabledControlStr(Me.m_widget, Value)
          ' The new value is read back after setEnabledControlStr rather than copied from Value,
          ' so the command records the state the helper actually left.
          If PD_WidgetMgr.isEnabledControl(Me.m_widget) Then cmdNewValue(0) = "TRUE" Else cmdNewValue(0) = "FALSE"
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Overloads Property Font() As Font
      Get
        Return CType(Me.m_widget, Control).Font
      End Get
      Set(ByVal Value As Font)
        If Not CType(Me.m_widget, Control).Font.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Font"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          CType(Me.m_widget, Control).Font = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(True), AlwaysVisible()> Public Overloads Property ForeColor() As Color
      Get
        Return Me.m_widget.ForeColor
      End Get
      Set(ByVal Value As Color)
        If Not Me.m_widget.ForeColor.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "ForeColor"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.ForeColor = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    ''' <summary>
    ''' HorizontalExtent and HorizontalScrollbar are both recorded. setControl treats an extent of 0
    ''' and a scrollbar of False as defaults that are not stored.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Overloads Property HorizontalExtent() As Integer
      Get
        Return Me.m_widget.HorizontalExtent
      End Get
      Set(ByVal Value As Integer)
        If Not Me.m_widget.HorizontalExtent.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "HorizontalExtent"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.HorizontalExtent = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Overloads Property HorizontalScrollbar() As Boolean
      Get
        Return Me.m_widget.HorizontalScrollbar
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.m_widget.HorizontalScrollbar.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "HorizontalScrollbar"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.HorizontalScrollbar = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property ImeMode() As ImeMode
      Get
        Return CType(Me.m_widget, Control).ImeMode
      End Get
      Set(ByVal Value As ImeMode)
        CType(Me.m_widget, Control).ImeMode = Value
      End Set
    End Property

    <Browsable(True), AlwaysVisible()> Public Overloads Property IntegralHeight() As Boolean
      Get
        Return Me.m_widget.IntegralHeight
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.m_widget.IntegralHeight.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "IntegralHeight"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.IntegralHeight = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(True), AlwaysVisible()> Public Overloads Property ItemHeight() As Integer
      Get
        Return Me.m_widget.ItemHeight
      End Get
      Set(ByVal Value As Integer)
        If Not Me.m_widget.ItemHeight.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "ItemHeight"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.ItemHeight = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    ''' <summary>
    ''' ObjectCollection Equals compares references, so this block runs only when a different
    ''' collection object is assigned.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Overloads Property Items() As ListBox.ObjectCollection
      Get
        Return Me.m_widget.Items
      End Get
      Set(ByVal Value As ListBox.ObjectCollection)
        If Not Me.m_widget.Items.Equals(Value) Then
          Dim hndl As Integer, cmdValues() As String
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Items"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          ' The widget's items are rebuilt from the collection text captured just above, parsed by
          ' PD_WinFormTools.getCollection, not from the elements of Value.
          PD_WinFormTools.getCollection(cmdOldValue(0), cmdValues)
          Me.m_widget.Items.Clear()
          If Not IsNothing(cmdValues) Then
            ' The loop stops at UBound - 1, so the final element of the parsed array is not added.
            ' assignPropertiesToControl and setDynamicPropertyValue use the same bound.
            For hndl = 0 To UBound(cmdValues) - 1
              Me.m_widget.Items.Add(cmdValues(hndl))
            Next
          End If
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    ''' <summary>
    ''' A move is recorded as the two text properties PosX and PosY, not as one Point.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Overloads Property Location() As Drawing.Point
      Get
        Return CType(Me.m_widget, Control).Location
      End Get
      Set(ByVal Value As Drawing.Point)
        If Not CType(Me.m_widget, Control).Location.Equals(Value) Then
          ' The name and old-value arrays have three slots and the new-value array has two.
          ' Indexes 0 and 1 hold PosX and PosY, and the count 2 passed below limits the command to
          ' those.
          Dim cmdPropName(2), cmdOldValue(2), cmdNewValue(1) As String
          cmdPropName(0) = "PosX" : cmdPropName(1) = "PosY"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(1), Nothing, cmdOldValue(1))
          CType(Me.m_widget, Control).Location = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(1), Nothing, cmdNewValue(1))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 2)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property MultiColumn() As Boolean
      Get
        Return Me.m_widget.MultiColumn
      End Get
      Set(ByVal Value As Boolean)
        Me.m_widget.MultiColumn = Value
      End Set
    End Property

    ''' <summary>
    ''' Name is the only setter that validates its value before changing anything.
    ''' </summary>
    <Browsable(True)> <CategoryAttribute("Design")> <DescriptionAttribute("The unique name of the UI component")> <AlwaysVisible()> _
    Public Overloads Property Name() As String
      Get
        Return CType(Me.m_widget, Control).Name
      End Get
      Set(ByVal Value As String)
        If Not CType(Me.m_widget, Control).Name.Equals(Value) Then
          ' checkValidNewControlName decides whether Value may be used. When it returns False the
          ' property is left unchanged and nothing is recorded.
          If PD_WidgetMgr.checkValidNewControlName(Value, Me.m_widget, Me.m_form, True) = False Then Exit Property
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Name"
          ' The old and new names are taken directly from the control and Value instead of through
          ' getDynamicPropertyValue.
          cmdOldValue(0) = CType(Me.m_widget, Control).Name
          CType(Me.m_widget, Control).Name = Value
          cmdNewValue(0) = Value
          ' Unlike the other setters, the old and new names are passed as the two control names,
          ' so the command carries the rename itself.
          Me.m_form.addEditPropCommand(cmdOldValue(0), cmdNewValue(0), cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property RightToLeft() As RightToLeft
      Get
        Return Me.m_widget.RightToLeft
      End Get
      Set(ByVal Value As RightToLeft)
        Me.m_widget.RightToLeft = Value
      End Set
    End Property

    <Browsable(True), AlwaysVisible()> Public Overloads Property ScrollAlwaysVisible() As Boolean
      Get
        Return Me.m_widget.ScrollAlwaysVisible
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.m_widget.ScrollAlwaysVisible.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "ScrollAlwaysVisible"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.ScrollAlwaysVisible = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Overloads Property Sorted() As Boolean
      Get
        Return Me.m_widget.Sorted
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.m_widget.Sorted.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Sorted"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.Sorted = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    ''' <summary>
    ''' This follows the same layout as Location but records SizeX and SizeY.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Overloads Property Size() As Drawing.Size
      Get
        Return CType(Me.m_widget, Control).Size
      End Get
      Set(ByVal Value As Drawing.Size)
        If Not CType(Me.m_widget, Control).Size.Equals(Value) Then
          Dim cmdPropName(2), cmdOldValue(2), cmdNewValue(1) As String
          cmdPropName(0) = "SizeX" : cmdPropName(1) = "SizeY"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(1), Nothing, cmdOldValue(1))
          CType(Me.m_widget, Control).Size = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(1), Nothing, cmdNewValue(1))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 2)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Overloads Property TabIndex() As Integer
      Get
        Return CType(Me.m_widget, Control).TabIndex
      End Get
      Set(ByVal Value As Integer)
        If Not CType(Me.m_widget, Control).TabIndex.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "TabIndex"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          CType(Me.m_widget, Control).TabIndex = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property TabStop() As Boolean
      Get
        Return CType(Me.m_widget, Control).TabStop
      End Get
      Set(ByVal Value As Boolean)
        CType(Me.m_widget, Control).TabStop = Value
      End Set
    End Property

    <Browsable(False)> Public Overloads Property Tag() As Object
      Get
        Return CType(Me.m_widget, Control).Tag
      End Get
      Set(ByVal Value As Object)
        CType(Me.m_widget, Control).Tag = Value
      End Set
    End Property

    ''' <summary>
    ''' Text is recorded like the other single-value properties. Its old and new text come from
    ''' getDynamicPropertyValue, which asks the base class for this name.
    ''' </summary>
    <Browsable(True), AlwaysVisible()> Public Overloads Property Text() As String
      Get
        Return Me.m_widget.Text
      End Get
      Set(ByVal Value As String)
        If Not Me.m_widget.Text.Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Text"
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdOldValue(0))
          Me.m_widget.Text = Value
          Me.m_widgetMgr.getDynamicPropertyValue(cmdPropName(0), Nothing, cmdNewValue(0))
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    ''' <summary>
    ''' This property is not declared Overloads because ListBox has no ToolTip member. The value
    ''' exists only as a dynamic property kept by the manager and is never set on the widget
    ''' directly.
    ''' </summary>
    <Browsable(True)> <CategoryAttribute("Behavior")> <DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> <AlwaysVisible()> _
    Public Property ToolTip() As String
      Get
        Dim txt As String : Me.m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, txt) : Return txt
      End Get
      Set(ByVal Value As String)
        Dim oldTxt As String : Me.m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldTxt)
        ' StrComp treats Nothing as an empty string, so switching between Nothing and an empty
        ' string is not a change and is not recorded.
        If StrComp(oldTxt, Value) <> 0 Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "ToolTip" : cmdOldValue(0) = oldTxt
          ' The old and new values come from oldTxt and Value rather than a second read, because
          ' the value lives only in the manager.
          Me.m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
          cmdNewValue(0) = Value
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

    <Browsable(False)> Public Overloads Property UseTabStops() As Boolean
      Get
        Return Me.m_widget.UseTabStops
      End Get
      Set(ByVal Value As Boolean)
        Me.m_widget.UseTabStops = Value
      End Set
    End Property

    <Browsable(False)> Public Overloads Property ValueMember() As String
      Get
        Return CType(Me.m_widget, ListControl).ValueMember
      End Get
      Set(ByVal Value As String)
        CType(Me.m_widget, ListControl).ValueMember = Value
      End Set
    End Property

    ''' <summary>
    ''' Visible mirrors Enabled. It uses the PD_WidgetMgr helpers, records TRUE or FALSE, and reads
    ''' the new state back after setVisibleControlStr.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Overloads Property Visible() As Boolean
      Get
        Return PD_WidgetMgr.isVisibleControl(Me.m_widget)
      End Get
      Set(ByVal Value As Boolean)
        If Not PD_WidgetMgr.isVisibleControl(Me.m_widget).Equals(Value) Then
          Dim cmdPropName(1), cmdOldValue(1), cmdNewValue(1) As String
          cmdPropName(0) = "Visible"
          If PD_WidgetMgr.isVisibleControl(Me.m_widget) Then cmdOldValue(0) = "TRUE" Else cmdOldValue(0) = "FALSE"
          PD_WidgetMgr.setVisibleControlStr(Me.m_widget, Value)
          If PD_WidgetMgr.isVisibleControl(Me.m_widget) Then cmdNewValue(0) = "TRUE" Else cmdNewValue(0) = "FALSE"
          Me.m_form.addEditPropCommand(Me.m_widget.Name, Me.m_widget.Name, cmdPropName, cmdOldValue, cmdNewValue, 1)
          Me.m_form.Refresh()
        End If
      End Set
    End Property

#End Region

  End Class

  ''' <summary>
  ''' The constructor builds the designer components, titles the property grid and adds the grid to
  ''' this object's own Controls collection.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    Me.m_propertyGrid.Text = "ListBox Property Page"
    MyBase.Controls.Add(m_propertyGrid)
  End Sub

  ''' <summary>
  ''' gridClosing always runs first. The close callback is invoked afterwards, and only when one has
  ''' been set.
  ''' </summary>
  Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    Me.m_propertyGrid.gridClosing()
    If Not IsNothing(Me.m_ppgCloseEventHandler) Then Me.m_ppgCloseEventHandler.Invoke()
  End Sub

  ''' <summary>
  ''' These two overrides give the base class the default colour names as text.
  ''' </summary>
  Protected Overrides Function defForeColorName() As String
    Return DEF_FORE_COLOR
  End Function

  Protected Overrides Function defBackColorName() As String
    Return DEF_BACK_COLOR
  End Function

  'Property function to get the default value of a property
  Public Overrides Function getDefPropValue(ByVal name As String) As String
    ' The base class answers first, and a Nothing result means it does not handle the name.
    ' ListBox names then map to their defaults as text: "IntegralHeight" gives "TRUE" and
    ' "ItemHeight" gives "13". "Items" and any unknown name both give an empty string, so callers
    ' cannot tell them apart by the result.
    Dim retVal As String : retVal = MyBase.getDefPropValue(name)
    If Not IsNothing(retVal) Then Return retVal
    If StrComp(name, "HorizontalExtent") = 0 Then Return CStr(DEF_HORIZONTAL_EXTENT)
    If StrComp(name, "HorizontalScrollbar") = 0 Then Return "FALSE"
    If StrComp(name, "IntegralHeight") = 0 Then Return "TRUE"
    If StrComp(name, "ItemHeight") = 0 Then Return CStr(DEF_ITEM_HEIGHT)
    If StrComp(name, "Items") = 0 Then Return ""
    If StrComp(name, "ScrollAlwaysVisible") = 0 Then Return "FALSE"
    If StrComp(name, "Sorted") = 0 Then Return "FALSE"
    Return ""
  End Function

  'Function to set the associated control
  Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
    ' The type is checked by exact runtime type name, so a class derived from ListBox is rejected.
    ' The check runs before MyBase.setControl, so a rejected control leaves the manager's state
    ' untouched. Nothing passes the check.
    If Not IsNothing(ctrl) AndAlso StrComp(ctrl.GetType.Name.ToString, "ListBox") <> 0 Then
      MessageBox.Show("Internal Error: Control not a ListBox", "Internal Error")
      Exit Sub
    End If
    MyBase.setControl(ctrl, assignToUI)

    ' CType of Nothing yields Nothing, which selects the removal branch below.
    Dim cmp As ListBox : cmp = CType(ctrl, ListBox)
    Dim j As Integer
    Dim ucmpItems As String

    If Not IsNothing(cmp) Then
      ' The grid receives the real control and a new wrapper that records edits through this
      ' manager.
      Me.m_propertyGrid.setWidget(Me.m_form, cmp, New PD_PropEditWrapper(Me.m_form, Me, cmp), Me)
    End If

    ' With no control, the ListBox-only properties listed here are dropped from the property list.
    If IsNothing(cmp) Then
      Me.removeProperty("HorizontalExtent")
      Me.removeProperty("HorizontalScrollbar")
      Me.removeProperty("IntegralHeight")
      Me.removeProperty("ItemHeight")
      Me.removeProperty("Items")
      Me.removeProperty("ScrollAlwaysVisible")
      Me.removeProperty("Sorted")

    Else
      ' Only values that differ from the defaults are stored. For example, ItemHeight 13 removes
      ' the property while 20 stores it. IntegralHeight is reversed: True is the default, so only
      ' FALSE is stored. BorderStyle counts Fixed3D as its default.
      If cmp.HorizontalExtent = 0 Then Me.removeProperty("HorizontalExtent") Else Me.setProperty("HorizontalExtent", cmp.HorizontalExtent)
      If cmp.HorizontalScrollbar = False Then Me.removeProperty("HorizontalScrollbar") Else Me.setProperty("HorizontalScrollbar", "TRUE")
      If cmp.IntegralHeight = True Then Me.removeProperty("IntegralHeight") Else Me.setProperty("IntegralHeight", "FALSE")
      If cmp.ItemHeight = DEF_ITEM_HEIGHT Then Me.removeProperty("ItemHeight") Else Me.setProperty("ItemHeight", cmp.ItemHeight)
      If cmp.BorderStyle = BorderStyle.Fixed3D Then Me.removeProperty("BorderStyle") Else Me.setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(cmp.BorderStyle))
      If cmp.ColumnWidth = 0 Then Me.removeProperty("ColumnWidth") Else Me.setProperty("ColumnWidth", cmp.ColumnWidth)

      ' Items are joined with vbNewLine separators, starting from Nothing, which string
      ' concatenation treats as empty. Items "a" and "b" give "a", a newline, then "b".
      ' stringEmpty then decides whether the property is removed or set.
      ucmpItems = Nothing
      If cmp.Items.Count > 0 Then
        For j = 0 To cmp.Items.Count - 1
          If j > 0 Then ucmpItems = ucmpItems & vbNewLine
          ucmpItems = ucmpItems + cmp.Items.Item(j)
        Next j
      End If
      If PD_WinFormTools.stringEmpty(ucmpItems) Then Me.removeProperty("Items") Else Me.setProperty("Items", ucmpItems)

      If cmp.ScrollAlwaysVisible = False Then Me.removeProperty("ScrollAlwaysVisible") Else Me.setProperty("ScrollAlwaysVisible", "TRUE")
      If cmp.Sorted = False Then Me.removeProperty("Sorted") Else Me.setProperty("Sorted", "TRUE")
    End If

    ' Everything after this line runs only when the caller asks to assign to the UI. The control
    ' is then forced enabled and visible; the wrapper's Enabled and Visible go through
    ' PD_WidgetMgr helpers instead of these control properties.
    If assignToUI = False Then Exit Sub
    If Not IsNothing(Me.m_control) Then
      Me.m_control.Enabled = True
      Me.m_control.Visible = True
    End If
    Me.Refresh()
  End Sub

  'Method to assign the UI with the properties
  Public Overrides Sub assignPropertiesToControl()
    ' This is the inverse of saveControlUI. Each ListBox property found in m_propList is parsed
    ' onto the control, and each missing one resets the control to the default value that the save
    ' side leaves out.
    MyBase.assignPropertiesToControl()
    Dim cmp As ListBox : cmp = CType(Me.m_control, ListBox)
    ' CType throws if m_control is some other control type. If m_control is Nothing, the method
    ' stops here after the base class has run.
    If IsNothing(cmp) Then Exit Sub
    Dim i, j As Integer, values() As String
    i = Me.findPropertyIndex("HorizontalExtent")
    If i >= 0 Then cmp.HorizontalExtent = PD_WinTypeMgr.strToInt(Me.m_propList(i).value) Else cmp.HorizontalExtent = 0
    i = Me.findPropertyIndex("HorizontalScrollbar")
    If i >= 0 Then cmp.HorizontalScrollbar = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value) Else cmp.HorizontalScrollbar = False
    i = Me.findPropertyIndex("IntegralHeight")
    If i >= 0 Then cmp.IntegralHeight = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value) Else cmp.IntegralHeight = True
    i = Me.findPropertyIndex("ItemHeight")
    ' ItemHeight is clamped to at least 1, so a stored "0" or a negative value becomes 1.
    If i >= 0 Then
      j = PD_WinTypeMgr.strToInt(Me.m_propList(i).value)
      If j < 1 Then j = 1
      cmp.ItemHeight = j
    Else
      cmp.ItemHeight = CInt(DEF_ITEM_HEIGHT)
    End If

    ' A missing BorderStyle restores Fixed3D and a missing ColumnWidth restores 0, matching what
    ' the save side omits.
    i = Me.findPropertyIndex("BorderStyle")
    If i >= 0 Then cmp.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(Me.m_propList(i).value) Else cmp.BorderStyle = BorderStyle.Fixed3D
    i = Me.findPropertyIndex("ColumnWidth")
    If i >= 0 Then cmp.ColumnWidth = PD_WinTypeMgr.strToInt(Me.m_propList(i).value) Else cmp.ColumnWidth = 0

    ' A stored Items text replaces the whole list. With no Items property the list is emptied.
    i = Me.findPropertyIndex("Items")
    If i >= 0 Then
      PD_WinFormTools.getCollection(Me.m_propList(i).value, values)
      cmp.Items.Clear()
      If Not IsNothing(values) Then
        For j = 0 To UBound(values) - 1
          cmp.Items.Add(values(j))
        Next j
      End If
    Else
      cmp.Items.Clear()
    End If

    i = Me.findPropertyIndex("ScrollAlwaysVisible")
    If i >= 0 Then cmp.ScrollAlwaysVisible = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value) Else cmp.ScrollAlwaysVisible = False
    i = Me.findPropertyIndex("Sorted")
    If i >= 0 Then cmp.Sorted = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value) Else cmp.Sorted = False
    cmp.Refresh()
  End Sub

  'Method to save the UI into the current property list
  Public Overrides Function saveControlUI() As Boolean
    ' The method fails when the base save fails or there is no control. Otherwise it stores the
    ' same non-default subset as setControl, so a change to one mapping also belongs in setControl
    ' and assignPropertiesToControl.
    If MyBase.saveControlUI = False Then Return False

    If IsNothing(Me.m_control) Then Return False
    ' CType throws InvalidCastException if m_control is not a ListBox.
    Dim cmp As ListBox : cmp = CType(Me.m_control, ListBox)
    Dim i As Integer
    Dim ucmpItems As String

    If cmp.HorizontalExtent = 0 Then Me.removeProperty("HorizontalExtent") Else Me.setProperty("HorizontalExtent", cmp.HorizontalExtent)
    If cmp.HorizontalScrollbar = False Then Me.removeProperty("HorizontalScrollbar") Else Me.setProperty("HorizontalScrollbar", "TRUE")
    If cmp.IntegralHeight = True Then Me.removeProperty("IntegralHeight") Else Me.setProperty("IntegralHeight", "FALSE")
    If cmp.ItemHeight = DEF_ITEM_HEIGHT Then Me.removeProperty("ItemHeight") Else Me.setProperty("ItemHeight", cmp.ItemHeight)
    If cmp.BorderStyle = BorderStyle.Fixed3D Then Me.removeProperty("BorderStyle") Else Me.setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(cmp.BorderStyle))
    If cmp.ColumnWidth = 0 Then Me.removeProperty("ColumnWidth") Else Me.setProperty("ColumnWidth", cmp.ColumnWidth)

    ucmpItems = Nothing
    If cmp.Items.Count > 0 Then
      For i = 0 To cmp.Items.Count - 1
        If i > 0 Then ucmpItems = ucmpItems & vbNewLine
        ucmpItems = ucmpItems + cmp.Items.Item(i)
      Next i
    End If
    If PD_WinFormTools.stringEmpty(ucmpItems) Then Me.removeProperty("Items") Else Me.setProperty("Items", ucmpItems)

    If cmp.ScrollAlwaysVisible = False Then Me.removeProperty("ScrollAlwaysVisible") Else Me.setProperty("ScrollAlwaysVisible", "TRUE")
    If cmp.Sorted = False Then Me.removeProperty("Sorted") Else Me.setProperty("Sorted", "TRUE")

    ' After saving, the control is again forced enabled and visible, and the method returns True.
    If Not IsNothing(Me.m_control) Then
      Me.m_control.Enabled = True
      Me.m_control.Visible = True
    End If
    Return True
  End Function

  ''' <summary>
  ''' Renders a property as the text used in commands and property lists. The base class is asked
  ''' first. With no control, the method returns False and leaves value untouched; an unhandled name
  ''' sets value to an empty string and returns False.
  ''' </summary>
  Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
    If MyBase.getDynamicPropertyValue(name, args, value) Then Return True
    Dim cmp As ListBox : cmp = CType(Me.m_control, ListBox)
    Dim i As Integer
    If IsNothing(cmp) Then Return False
    If StrComp(name, "HorizontalExtent") = 0 Then
      value = CStr(cmp.HorizontalExtent) : Return True
    End If

    If StrComp(name, "BorderStyle") = 0 Then
      value = PD_WinTypeMgr.getBorderStyleName(cmp.BorderStyle) : Return True
    End If

    If StrComp(name, "ColumnWidth") = 0 Then
      value = CStr(cmp.ColumnWidth) : Return True
    End If

    If StrComp(name, "HorizontalScrollbar") = 0 Then
      value = PD_WinTypeMgr.getBoolName(cmp.HorizontalScrollbar) : Return True
    End If

    If StrComp(name, "IntegralHeight") = 0 Then
      value = PD_WinTypeMgr.getBoolName(cmp.IntegralHeight) : Return True
    End If

    If StrComp(name, "ItemHeight") = 0 Then
      value = CStr(cmp.ItemHeight) : Return True
    End If

    ' ItemIndex looks for the first item equal to args and returns its position as text, or "-1"
    ' if none matches. For items "a", "b", "b" and args "b", the result is "1". Setting i to Count
    ' makes Next push it past the bound, which ends the loop.
    If StrComp(name, "ItemIndex") = 0 Then
      value = "-1"
      If cmp.Items.Count > 0 Then
        For i = 0 To cmp.Items.Count - 1
          If args = cmp.Items.Item(i) Then
            value = i.ToString
            i = cmp.Items.Count ' exit at first match
          End If
        Next i
      End If
      Return True
    End If

    ' Items returns Nothing for an empty list, not an empty string. Otherwise it returns the items
    ' joined by vbNewLine, as in saveControlUI.
    If StrComp(name, "Items") = 0 Then
      value = Nothing
      If cmp.Items.Count > 0 Then
        For i = 0 To cmp.Items.Count - 1
          If i > 0 Then value = value & vbNewLine
          value = value + cmp.Items.Item(i)
        Next i
      End If
      Return True
    End If

    If StrComp(name, "ScrollAlwaysVisible") = 0 Then
      value = PD_WinTypeMgr.getBoolName(cmp.ScrollAlwaysVisible) : Return True
    End If

    If StrComp(name, "Sorted") = 0 Then
      value = PD_WinTypeMgr.getBoolName(cmp.Sorted) : Return True
    End If

    value = ""
    Return False
  End Function

  ''' <summary>
  ''' Applies a property from text. The base class handles the names it knows first. All ListBox
  ''' cases run inside a Try, so a failed conversion or assignment returns False, the same as an
  ''' unknown name.
  ''' </summary>
  Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
    If MyBase.setDynamicPropertyValue(name, args, value) Then Return True
    Dim cmp As ListBox : cmp = CType(Me.m_control, ListBox)
    Dim i, j As Integer, values() As String
    If IsNothing(cmp) Then Return False
    Try
      ' AddItems appends a single item and has no matching getter. Items replaces the whole list.
      If StrComp(name, "AddItems") = 0 Then
        cmp.Items.Add(value) : Return True
      End If
      If StrComp(name, "HorizontalExtent") = 0 Then
        cmp.HorizontalExtent = PD_WinTypeMgr.strToInt(value) : Return True : End If

      If StrComp(name, "BorderStyle") = 0 Then
        cmp.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value) : Return True : End If

      If StrComp(name, "ColumnWidth") = 0 Then
        cmp.ColumnWidth = PD_WinTypeMgr.strToInt(value) : Return True : End If

      If StrComp(name, "HorizontalScrollbar") = 0 Then
        cmp.HorizontalScrollbar = PD_WinTypeMgr.getBoolFromName(value) : Return True : End If

      If StrComp(name, "IntegralHeight") = 0 Then
        cmp.IntegralHeight = PD_WinTypeMgr.getBoolFromName(value) : Return True : End If

      ' ItemHeight gets the same clamp to at least 1 as in assignPropertiesToControl.
      If StrComp(name, "ItemHeight") = 0 Then
        j = PD_WinTypeMgr.strToInt(value)
        If j < 1 Then j = 1
        cmp.ItemHeight = j : Return True : End If

      ' The Items text is parsed with getCollection, the list is cleared, and the parsed values
      ' are added up to UBound - 1. A Nothing result leaves the list empty.
      If StrComp(name, "Items") = 0 Then
        PD_WinFormTools.getCollection(value, values)
        cmp.Items.Clear()
        If Not IsNothing(values) Then
          For i = 0 To UBound(values) - 1
            cmp.Items.Add(values(i))
          Next i
        End If
        Return True : End If

      If StrComp(name, "ScrollAlwaysVisible") = 0 Then
        cmp.ScrollAlwaysVisible = PD_WinTypeMgr.getBoolFromName(value) : Return True : End If

      If StrComp(name, "Sorted") = 0 Then
        cmp.Sorted = PD_WinTypeMgr.getBoolFromName(value) : Return True : End If
    Catch ex As Exception
    End Try
    Return False
  End Function

End Class
