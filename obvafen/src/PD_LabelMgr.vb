' Adapts the generic widget manager to Windows Forms Label controls in a form designer. It keeps
' the label-specific settings (border style, image, image alignment and text alignment) in the
' inherited property list, and only when they differ from the defaults declared at the top.
' setControl and saveControlUI copy these values from the live Label into the list, and
' assignPropertiesToControl copies them back. getDynamicPropertyValue and setDynamicPropertyValue
' read and write single values as strings, and each tries the base class first. setControl also
' hands the property grid a nested wrapper: for grid-visible properties, the wrapper forwards each
' edit to the real Label and records it on the owning form as a before/after edit command.
Partial Public Class PD_LabelMgr
  Inherits PD_WidgetMgr

  ''' <summary>
  ''' Border style name treated as the default. A label whose border style maps to this name keeps
  ''' no BorderStyle entry in the property list, and a missing entry is restored as this style.
  ''' </summary>
  Const DEF_BORDER_STYLE As String = "None"
  ''' <summary>
  ''' Default ImageAlign name, used in the same way: a matching alignment is not stored, and a
  ''' missing entry is restored to it.
  ''' </summary>
  Const DEF_IMAGE_ALIGNMENT As String = "MiddleCenter"
	''' <summary>
	''' Default TextAlign name, used in the same way as the other two defaults.
	''' </summary>
	Const DEF_CONTENT_ALIGNMENT As String = "TopLeft"

	'Defining a new widget subtype always starts with a private class definition.
	'Begin by duplicating the code from this sample, changing "PD_LabelMgr" to the appropriate 
	'  widget name.  (Feel free to modify these widget declarations as desired.)

	Private Class PD_PropEditWrapper
    Inherits System.Windows.Forms.Label

    ''' <summary>
    ''' The real Label on the design surface. Every property of this wrapper reads and writes this
    ''' object rather than the Label state the wrapper inherits.
    ''' </summary>
    Private m_widget As System.Windows.Forms.Label
    ''' <summary>
    ''' Form that receives the edit commands and is refreshed after each recorded change. It also
    ''' owns the image depository that the image setters use for handles.
    ''' </summary>
    Private m_form As PD_WinForm
    ''' <summary>
    ''' Manager whose getDynamicPropertyValue produces the before and after strings. It reads its
    ''' own current control, which setControl pairs with m_widget when it builds this wrapper.
    ''' </summary>
    Private m_widgetMgr As PD_WidgetMgr

		'THESE VARIABLES ARE DANGEROUS - ONLY USE THEM VIA THE FUCNTIONS IN PD_PropEditWrapper
		Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As System.Windows.Forms.Label)
			' If any argument is Nothing, the constructor returns with all three fields unset,
			' because every guard runs before any assignment; setControl only builds a wrapper for
			' a non-Nothing Label.
			If IsNothing(form) Then Exit Sub
			If IsNothing(widgetMgr) Then Exit Sub
			If IsNothing(widget) Then Exit Sub
			m_form = form
			m_widgetMgr = widgetMgr
			m_widget = widget
		End Sub

#Region "PROPERTIES"
    ''' <summary>
    ''' Browsable(False) properties like this one hide the inherited member from the property grid.
    ''' They forward straight to m_widget and record no edit command, so changes through them leave
    ''' nothing on the form.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Shadows Property AccessibleDescription() As String
			Get
				Return m_widget.AccessibleDescription
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleDescription = Value
			End Set
		End Property

        <System.ComponentModel.Browsable(False)> Shadows Property AccessibleName() As String
			Get
				Return m_widget.AccessibleName
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleName = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(False)> Shadows Property AccessibleRole() As String
			Get
				' CStr on the enum yields its numeric text, and the setter's CType turns such text
				' back into the enum. A non-numeric string makes that conversion throw.
				Return CStr(m_widget.AccessibleRole)
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleRole = CType(Value, System.Windows.Forms.AccessibleRole)
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Shadows Property AllowDrop() As Boolean
			Get
				Return m_widget.AllowDrop
			End Get
			Set(ByVal Value As Boolean)
				m_widget.AllowDrop = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
			Get
				Return m_widget.Anchor
			End Get
			Set(ByVal Value As System.Windows.Forms.AnchorStyles)
				m_widget.Anchor = Value
			End Set
		End Property

    ''' <summary>
    ''' Declared without Shadows, which Visual Basic then treats as shadowing. Like the other hidden
    ''' properties, it only forwards.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Property AutoSize() As Boolean
      Get
        Return m_widget.AutoSize
      End Get
      Set(ByVal Value As Boolean)
        m_widget.AutoSize = Value
      End Set
    End Property

    ''' <summary>
    ''' Grid-visible properties follow one pattern. If the value is unchanged, nothing happens.
    ''' Otherwise the setter reads the old value as a string through the manager, applies the new
    ''' value to m_widget, reads the new string, records both with addEditPropCommand and refreshes
    ''' the form.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    AlwaysVisible()> _
    Shadows Property BackColor() As System.Drawing.Color
      Get
        Return m_widget.BackColor
      End Get
      Set(ByVal Value As System.Drawing.Color)
        ' Color.Equals compares the stored colour fields, not only ARGB. A named colour and an
        ' unnamed colour with the same ARGB therefore count as different and still produce a
        ' command.
        If Not m_widget.BackColor.Equals(Value) Then
          Dim propName(1) As String
          Dim propOldValue(1) As String
          Dim propNewValue(1) As String

          propName(0) = "BackColor"
          ' The old string must be read before the widget changes, because the manager reads the
          ' live control rather than a cached copy.
          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

          m_widget.BackColor = Value

          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
          m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

          m_form.Refresh()
        End If
      End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    AlwaysVisible()> _
    Shadows Property BackgroundImage() As System.Drawing.Image
      Get
        Return m_widget.BackgroundImage()
      End Get
      Set(ByVal Value As System.Drawing.Image)
        ' Reference comparison: assigning the same Image object does nothing, while a different
        ' object with identical pixels counts as a change.
        If m_widget.BackgroundImage Is Value Then Exit Property

        Dim propName(1) As String
        Dim propOldValue(1) As String
        Dim propNewValue(1) As String

        propName(0) = "BackgroundImage"
        m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

        m_widget.BackgroundImage = Value
        ' The new value is recorded as an image depository handle rather than read through the
        ' manager. An image not yet in the depository gets a negative lookup and is added, and the
        ' handle that addImageToImageDepository returns is what the command records.
        Dim imgHandle As Integer = m_form.getImageHandleFromImageDepository(Value)
        If imgHandle < 0 Then
          imgHandle = m_form.addImageToImageDepository(Value)
        End If
				' The handle passes through strToInt and back to text, the same expression
				' getDynamicPropertyValue uses for Image, so both produce matching strings.
				propNewValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imgHandle)))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)
        
        m_form.Refresh()
      End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    AlwaysVisible()> _
    Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
      Get
        Return m_widget.BorderStyle
      End Get
      Set(ByVal Value As System.Windows.Forms.BorderStyle)
        If Not m_widget.BorderStyle.Equals(Value) Then
          Dim propName(1) As String
          Dim propOldValue(1) As String
          Dim propNewValue(1) As String

          propName(0) = "BorderStyle"
          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

          m_widget.BorderStyle = Value

          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
          m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

          m_form.Refresh()
        End If
      End Set
    End Property


        <System.ComponentModel.Browsable(False)> Shadows Property CausesValidation() As Boolean
			Get
				Return m_widget.CausesValidation
			End Get
			Set(ByVal Value As Boolean)
				m_widget.CausesValidation = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(False)> Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
			Get
				Return m_widget.ContextMenu
			End Get
			Set(ByVal Value As System.Windows.Forms.ContextMenu)
				m_widget.ContextMenu = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                If Not m_widget.Cursor.Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

                    m_widget.Cursor = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The setter is empty, so assigning bindings through the wrapper has no effect; only
        ''' reading forwards.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
			Get
				Return m_widget.DataBindings
			End Get
			Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
			End Set
		End Property

    <System.ComponentModel.Browsable(True), _
    AlwaysVisible()> _
    Shadows Property Dock() As System.Windows.Forms.DockStyle
      Get
        Return m_widget.Dock
      End Get
      Set(ByVal Value As System.Windows.Forms.DockStyle)
        ' A dock change can move and resize the label, so position and size are captured as well.
        ' All five before/after pairs go into one command tagged CNT_DOCK rather than
        ' CNT_EDITPROP.
        If Not m_widget.Dock.Equals(Value) Then
          Dim propName(5) As String
          Dim propOldValue(5) As String
          Dim propNewValue(5) As String

          propName(0) = "Dock"
          propName(1) = "PosX"
          propName(2) = "PosY"
          propName(3) = "SizeX"
          propName(4) = "SizeY"
          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))
          m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, propOldValue(1))
          m_widgetMgr.getDynamicPropertyValue(propName(2), Nothing, propOldValue(2))
          m_widgetMgr.getDynamicPropertyValue(propName(3), Nothing, propOldValue(3))
          m_widgetMgr.getDynamicPropertyValue(propName(4), Nothing, propOldValue(4))

          ' This assignment is what moves or resizes the widget, so the second round of reads
          ' reflects the docked bounds.
          m_widget.Dock = Value

          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
          m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, propNewValue(1))
          m_widgetMgr.getDynamicPropertyValue(propName(2), Nothing, propNewValue(2))
          m_widgetMgr.getDynamicPropertyValue(propName(3), Nothing, propNewValue(3))
          m_widgetMgr.getDynamicPropertyValue(propName(4), Nothing, propNewValue(4))
          m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_DOCK)

          m_form.Refresh()
        End If
      End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    AlwaysVisible()> _
    Shadows Property Enabled() As Boolean
      Get
        ' Enabled is read through isEnabledControl instead of m_widget.Enabled. setControl and
        ' saveControlUI force the live control's own Enabled to True, so that flag cannot carry
        ' the designed value.
        Return PD_WidgetMgr.isEnabledControl(m_widget)
      End Get
      Set(ByVal Value As Boolean)
        If Not PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then
          Dim propName(1) As String
          Dim propOldValue(1) As String
          Dim propNewValue(1) As String

          propName(0) = "Enabled"
          ' The before and after values are the literals "TRUE" and "FALSE" rather than manager
          ' strings. Each is taken from the helper's state on either side of setEnabledControlStr.
          If PD_WidgetMgr.isEnabledControl(m_widget) Then propOldValue(0) = "TRUE" Else propOldValue(0) = "FALSE"

          PD_WidgetMgr.setEnabledControlStr(m_widget, Value)

          If PD_WidgetMgr.isEnabledControl(m_widget) Then propNewValue(0) = "TRUE" Else propNewValue(0) = "FALSE"
          m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

          m_form.Refresh()
        End If
      End Set
    End Property

        <System.ComponentModel.Browsable(False)> Shadows Property FlatStyle() As System.Windows.Forms.FlatStyle
			Get
				Return m_widget.FlatStyle
			End Get
			Set(ByVal Value As System.Windows.Forms.FlatStyle)
				m_widget.FlatStyle = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Font.Equals compares font attributes, so assigning a new Font object with the
                ' same family, size and style records nothing.
                If Not m_widget.Font.Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

                    m_widget.Font = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.ForeColor.Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

                    m_widget.ForeColor = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            AlwaysVisible()> _
        Shadows Property Image() As System.Drawing.Image
            Get
                Return m_widget.Image
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Uses the same reference test and depository handling as BackgroundImage. An
                ' unchanged Image object is skipped; a new one is looked up, added if the lookup
                ' is negative, and its handle recorded as text.
                If Not m_widget.Image Is Value Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "Image"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))
                    m_widget.Image = Value

                    Dim imgHandle As Integer = m_form.getImageHandleFromImageDepository(Value)
                    If imgHandle < 0 Then
                        imgHandle = m_form.addImageToImageDepository(Value)
                    End If
                    propNewValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imgHandle)))

                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            AlwaysVisible()> _
            Shadows Property ImageAlign() As System.Drawing.ContentAlignment
            Get
                Return m_widget.ImageAlign
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If Not m_widget.ImageAlign.Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "ImageAlign"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))
                    m_widget.ImageAlign = Value
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

    <System.ComponentModel.Browsable(False)> Shadows Property ImageIndex() As Integer
      Get
        Return m_widget.ImageIndex
      End Get
      Set(ByVal Value As Integer)
        m_widget.ImageIndex = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> Shadows Property ImageList() As System.Windows.Forms.ImageList
      Get
        Return m_widget.ImageList
      End Get
      Set(ByVal Value As System.Windows.Forms.ImageList)
        m_widget.ImageList = value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> Shadows Property ImeMode() As System.Windows.Forms.ImeMode
      Get
        Return m_widget.ImeMode
      End Get
      Set(ByVal Value As System.Windows.Forms.ImeMode)
        m_widget.ImeMode = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    AlwaysVisible()> _
    Shadows Property Location() As System.Drawing.Point
      Get
        Return m_widget.Location
      End Get
      Set(ByVal Value As System.Drawing.Point)
        ' Point.Equals compares X and Y. Only the two position values are recorded, under
        ' CNT_REPOS, the same action the Size setter uses.
        If Not m_widget.Location.Equals(Value) Then
          Dim propName(2) As String
          Dim propOldValue(2) As String
          Dim propNewValue(1) As String

          propName(0) = "PosX"
          propName(1) = "PosY"
          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))
          m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, propOldValue(1))

          m_widget.Location = Value

          m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
          m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, propNewValue(1))
          m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_REPOS)

          m_form.Refresh()
        End If
      End Set
    End Property

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("The unique name of the UI component"), _
        System.ComponentModel.Category("Design"), _
        AlwaysVisible()> _
        Shadows Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                ' String.Equals is case-sensitive, so renaming "label1" to "Label1" counts as a
                ' change and goes to checkValidNewControlName.
                If Not m_widget.Name.Equals(Value) Then
                    ' When the name check fails, the property exits before anything changes: the
                    ' widget keeps its old name and no command is recorded.
                    If Not PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) Then Exit Property

                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "Name"
                    ' The name is taken straight from the widget rather than through the manager.
                    ' The command's first two arguments are the old and new names, whereas every
                    ' other setter passes the unchanged name twice.
                    propOldValue(0) = m_widget.Name
                    m_widget.Name = Value
                    propNewValue(0) = value

                    m_form.addEditPropCommand(propOldValue(0), propNewValue(0), propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
			Get
				Return m_widget.RightToLeft
			End Get
			Set(ByVal Value As System.Windows.Forms.RightToLeft)
				m_widget.RightToLeft = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size()
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' Size.Equals compares width and height. The change is recorded as SizeX/SizeY
                ' under CNT_REPOS, like Location.
                If Not m_widget.Size().Equals(Value) Then
                    Dim propName(2) As String
                    Dim propOldValue(2) As String
                    Dim propNewValue(1) As String

                    propName(0) = "SizeX"
                    propName(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, propOldValue(1))

                    m_widget.Size() = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, propNewValue(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_REPOS)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex()
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.TabIndex().Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

                    ' TabIndex is applied to the widget only; no other control's index is adjusted
                    ' here.
                    m_widget.TabIndex() = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> Shadows Property TabStop() As Boolean
			Get
				Return m_widget.TabStop
			End Get
			Set(ByVal Value As Boolean)
				m_widget.TabStop = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(False)> Shadows Property Tag() As Object
			Get
				Return m_widget.Tag
			End Get
			Set(ByVal Value As Object)
				m_widget.Tag = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property Text() As String
            Get
                Return m_widget.Text()
            End Get
            Set(ByVal Value As String)
                ' The comparison is case-sensitive, so changing only letter case is recorded as an
                ' edit.
                If Not m_widget.Text().Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))

                    m_widget.Text() = Value

                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            AlwaysVisible()> _
        Shadows Property TextAlign() As System.Drawing.ContentAlignment
            Get
                Return m_widget.TextAlign
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                If Not m_widget.TextAlign.Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "TextAlign"
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propOldValue(0))
                    m_widget.TextAlign = Value
                    m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propNewValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("The tool tip text that appears when the mouse hovers over the UI component"), _
        System.ComponentModel.Category("Behavior"), _
        AlwaysVisible()> _
        Shadows Property ToolTip() As String
            Get
                ' ToolTip has no counterpart on the Label. It exists only as a dynamic property of
                ' the manager, so the getter and setter go through the manager and never touch
                ' m_widget. storedTxt starts as Nothing and receives whatever the manager writes.
                Dim storedTxt As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, storedTxt)
                Return storedTxt
            End Get
            Set(ByVal Value As String)
                Dim storedTxt As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, storedTxt)
                ' The Visual Basic = operator treats Nothing and "" as equal. A stored Nothing and
                ' a new "" therefore compare equal and record no command.
                If Not (storedTxt = Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "ToolTip"
                    propOldValue(0) = storedTxt

                    ' The new value is recorded as passed in, not re-read from the manager as the
                    ' widget-backed properties do.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)

                    propNewValue(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> Shadows Property UseMnemonic() As Boolean
			Get
				Return m_widget.UseMnemonic
			End Get
			Set(ByVal Value As Boolean)
				m_widget.UseMnemonic = Value
			End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        AlwaysVisible()> _
        Shadows Property Visible() As Boolean
            Get
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                ' Visible mirrors Enabled: it is read via isVisibleControl, written via
                ' setVisibleControlStr and recorded as "TRUE"/"FALSE", because the live control's
                ' own Visible is forced to True elsewhere.
                If Not PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then
                    Dim propName(1) As String
                    Dim propOldValue(1) As String
                    Dim propNewValue(1) As String

                    propName(0) = "Visible"
                    If PD_WidgetMgr.isVisibleControl(m_widget) Then propOldValue(0) = "TRUE" Else propOldValue(0) = "FALSE"

                    PD_WidgetMgr.setVisibleControlStr(m_widget, Value)

                    If PD_WidgetMgr.isVisibleControl(m_widget) Then propNewValue(0) = "TRUE" Else propNewValue(0) = "FALSE"
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propOldValue, propNewValue, PD_WinContAction.CNT_EDITPROP)

                    m_form.Refresh()
                End If
            End Set
        End Property
#End Region

	End Class

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Force the form's names for the UI and the property grid to avoid translations
		Me.m_propertyGrid.Text = "Label Property Page"
		' m_propertyGrid is inherited. This constructor only captions it and places it on this
		' form, and setControl later gives it a widget to edit.
		Me.Controls.Add(Me.m_propertyGrid)
    End Sub

#End Region

  Dim m_curImage As String

  ''' <summary>
  ''' Tells the grid first via gridClosing, then invokes the close handler only if one was
  ''' registered. The event's Cancel flag is not touched here.
  ''' </summary>
  Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    m_propertyGrid.gridClosing()
    If Not (IsNothing(m_ppgCloseEventHandler)) Then m_ppgCloseEventHandler.Invoke()
  End Sub

	Public Overrides Function getDefPropValue(ByVal name As String) As String
		' Base defaults win: label defaults are consulted only when MyBase.getDefPropValue returns
		' Nothing.
		Dim result As String = MyBase.getDefPropValue(name)
		If Not IsNothing(result) Then Return result

    If name = "BorderStyle" Then
      Return DEF_BORDER_STYLE
    ElseIf name = "Image" Then
      ' "-1" is the same text getDynamicPropertyValue reports for a label with no image, so an
      ' image-less label matches its default.
      Return CStr(-1)
    ElseIf name = "ImageAlign" Then
      Return DEF_IMAGE_ALIGNMENT
    ElseIf name = "TextAlign" Then
      Return DEF_CONTENT_ALIGNMENT
    End If
    ' Any name unknown to both levels yields "" rather than Nothing.
    Return ""
  End Function

  Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
    'Only change the current control if it's an actual window control.
    If Not IsNothing(ctrl) Then
      ' The type test compares the exact runtime type name. A control of a class derived from
      ' Label, such as LinkLabel, is rejected with a message box before the base control changes.
      ' A ctrl of Nothing skips the test and is passed on to the base.
      If Not (ctrl.GetType.Name.ToString = "Label") Then
        MessageBox.Show("Internal Error: Control not a Label", "Internal Error")
        Exit Sub
      End If
    End If
    MyBase.setControl(ctrl, assignToUI)

		' With ctrl Nothing, the cast yields Nothing, which selects the branch that removes every
		' label-specific property.
		Dim widgetRef As System.Windows.Forms.Label = CType(ctrl, System.Windows.Forms.Label)
    'Next, hand that widget off to the property grid for processing.
    If Not IsNothing(widgetRef) Then
      ' A fresh wrapper is built on each call and paired with the same Label. The grid edits that
      ' exact control, while this manager, passed as the wrapper's widget manager, supplies its
      ' string values.
      m_propertyGrid.setWidget(m_form, widgetRef, New PD_PropEditWrapper(m_form, Me, widgetRef), Me)
    End If

    'Last, assign the relevant property list to all properties
    If IsNothing(widgetRef) Then
      ' The four names removed here are exactly the ones the other branch may store, so a cleared
      ' control leaves none of them behind.
      removeProperty("BorderStyle")
      removeProperty("Image")
      removeProperty("ImageAlign")
      removeProperty("TextAlign")
    Else
		'If this widget type has different default values than the defaults listed in this function,
		'  but it matches perfectly for all other widgets, simply add a "If..ElseIf" check here
		'  and handle your widget-specific values in that block.

    If PD_WinTypeMgr.getBorderStyleName(widgetRef.BorderStyle) = DEF_BORDER_STYLE Then
      ' Default-valued settings are removed rather than stored, so the list holds only
      ' differences. For example, a label whose TextAlign name equals DEF_CONTENT_ALIGNMENT gets
      ' no TextAlign entry, any other alignment is stored under its name, and
      ' assignPropertiesToControl later treats a missing entry as the default.
      removeProperty("BorderStyle")
    Else
      setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(widgetRef.BorderStyle))
    End If
    ' Image is not compared against a default name here; it goes through the inherited
    ' setImageProperty helper instead.
    setImageProperty("Image", widgetRef.Image, True)
    If PD_WinTypeMgr.getContentAlignName(widgetRef.ImageAlign) = DEF_IMAGE_ALIGNMENT Then
      removeProperty("ImageAlign")
    Else
      setProperty("ImageAlign", PD_WinTypeMgr.getContentAlignName(widgetRef.ImageAlign))
    End If
    If PD_WinTypeMgr.getContentAlignName(widgetRef.TextAlign) = DEF_CONTENT_ALIGNMENT Then
      removeProperty("TextAlign")
    Else
      setProperty("TextAlign", PD_WinTypeMgr.getContentAlignName(widgetRef.TextAlign))
    End If
    End If

		' With assignToUI, the live control is forced enabled and visible, whatever its Enabled
		' and Visible settings say; those settings are kept through the PD_WidgetMgr helpers.
		If assignToUI Then
      If Not IsNothing(m_control) Then
        m_control.Enabled = True
        m_control.Visible = True
      End If
			Me.Refresh()
		End If

End Sub

Public Overrides Sub assignPropertiesToControl()
  ' Runs in the opposite direction to setControl: once the base class has applied its own
  ' properties, this pushes the label entries from the list onto the live Label.
  MyBase.assignPropertiesToControl()

  Dim propIndex As Integer
  Dim widgetRef As System.Windows.Forms.Label = CType(m_control, System.Windows.Forms.Label)
  ' CType to Label throws for a non-Label control, so only a Nothing control stops here quietly.
  If IsNothing(widgetRef) Then Exit Sub

    propIndex = findPropertyIndex("BorderStyle")
    If (propIndex >= 0) Then
      ' The stored value is a name converted back by getBorderStyleFromName. DEF_BORDER_STYLE is
      ' converted the same way when there is no entry, so removal and default always agree.
      widgetRef.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(propIndex).value)
    Else
      widgetRef.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
    End If

    ' Restoring the image is delegated to the inherited assignImageProperty helper, the
    ' counterpart of setImageProperty.
    assignImageProperty("Image", widgetRef.Image)

    propIndex = findPropertyIndex("ImageAlign")
    If (propIndex >= 0) Then
      ' As with border style, a stored name wins and a missing entry falls back to the declared
      ' default alignment.
      widgetRef.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(propIndex).value)
    Else
      widgetRef.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_IMAGE_ALIGNMENT)
    End If

    propIndex = findPropertyIndex("TextAlign")
    If (propIndex >= 0) Then
      widgetRef.TextAlign = PD_WinTypeMgr.getContentAlignFromName(m_propList(propIndex).value)
    Else
      widgetRef.TextAlign = PD_WinTypeMgr.getContentAlignFromName(DEF_CONTENT_ALIGNMENT)
    End If

    widgetRef.Refresh()

  End Sub
 
  Public Overrides Function saveControlUI() As Boolean
    'Save base widget information
    If Not MyBase.saveControlUI Then Return False

		' A failed base save or a missing control returns False before any label property is
		' touched.
		If IsNothing(m_control) Then Return False
		Dim widgetRef As System.Windows.Forms.Label = CType(m_control, System.Windows.Forms.Label)

    ' Same capture as the non-Nothing branch of setControl, so the property list reflects edits
    ' made to the live control since it was installed.
    If PD_WinTypeMgr.getBorderStyleName(widgetRef.BorderStyle) = DEF_BORDER_STYLE Then
      removeProperty("BorderStyle")
    Else
      setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(widgetRef.BorderStyle))
    End If
    setImageProperty("Image", widgetRef.Image, True)
    If PD_WinTypeMgr.getContentAlignName(widgetRef.ImageAlign) = DEF_IMAGE_ALIGNMENT Then
      removeProperty("ImageAlign")
    Else
      setProperty("ImageAlign", PD_WinTypeMgr.getContentAlignName(widgetRef.ImageAlign))
    End If
    If PD_WinTypeMgr.getContentAlignName(widgetRef.TextAlign) = DEF_CONTENT_ALIGNMENT Then
      removeProperty("TextAlign")
    Else
      setProperty("TextAlign", PD_WinTypeMgr.getContentAlignName(widgetRef.TextAlign))
    End If

    ' As in setControl, the live control is left enabled and visible after saving, independent of
    ' the designed Enabled and Visible values.
    If Not IsNothing(m_control) Then
      m_control.Enabled = True
      m_control.Visible = True
    End If

    Return True
  End Function

	'These next functions allow developers to define dynamic properties (properties for which
	' Visual Studio does not need to generate a static intellisense entry.  This is helpful for
	' advanced users (e.g. assigning a filename to an image property, assigning a window handle
	' instead of an image etc.)
  Public Overloads Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
    ' Base names are tried first, so a name the base class handles never reaches the label cases.
    ' With no control, the function returns False and leaves value as the base left it; an unknown
    ' label name returns False with value set to "".
    If MyBase.getDynamicPropertyValue(name, args, value) Then Return True
    Dim imgIndex As Integer
    Dim tmpWidget As System.Windows.Forms.Label = CType(m_control, System.Windows.Forms.Label)
    If IsNothing(tmpWidget) Then Return False

    If name = "BorderStyle" Then
      ' Enums are reported by name through PD_WinTypeMgr, the same names setDynamicPropertyValue
      ' converts back.
      value = PD_WinTypeMgr.getBorderStyleName(tmpWidget.BorderStyle)
      Return True
    ElseIf name = "Image" Then
			If tmpWidget.Image Is Nothing Then
				imgIndex = -1
			Else
				imgIndex = m_form.getImageHandleFromImageDepository(tmpWidget.Image)
			End If
			' Image is reported as a depository handle in text, "-1" when the label has none. For
			' example, an image held at handle 2 reports "2".
			value = CStr(PD_WinTypeMgr.strToInt(CStr(imgIndex)))
      Return True
    ElseIf name = "ImageAlign" Then
      value = PD_WinTypeMgr.getContentAlignName(tmpWidget.ImageAlign)
      Return True
    ElseIf name = "TextAlign" Then
      value = PD_WinTypeMgr.getContentAlignName(tmpWidget.TextAlign)
      Return True
    End If

    value = ""
    Return False
  End Function

  Public Overloads Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
    ' Tries the base first, as the getter does. Each handled name returns True once it is applied,
    ' and any exception from a conversion, depository lookup or file load is caught, so the
    ' function returns False.
    If MyBase.setDynamicPropertyValue(name, args, value) Then Return True
    Dim imgIndex As Integer
    Dim tmpWidget As System.Windows.Forms.Label = CType(m_control, System.Windows.Forms.Label)
    If IsNothing(tmpWidget) Then Return False

    Try

      If name = "BorderStyle" Then
        tmpWidget.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
        Return True
      ElseIf name = "Image" Then
        ' A negative index clears the image. For example, "-1", the Image default, removes it,
        ' while "4" loads depository entry 4.
        imgIndex = PD_WinTypeMgr.strToInt(value)
        If imgIndex < 0 Then
          tmpWidget.Image = Nothing
        Else
          tmpWidget.Image = m_form.getImageFromImageDepository(imgIndex)
        End If
        Return True
      ElseIf name = "ImageAlign" Then
        tmpWidget.ImageAlign = PD_WinTypeMgr.getContentAlignFromName(value)
        Return True
      ElseIf name = "ImageFromFile" Then
        ' An empty value clears the image. A file that fails isValidImageFile leaves the current
        ' image in place, yet the call still returns True.
        If PD_WinFormTools.stringEmpty(value) Then
          tmpWidget.Image = Nothing
        Else
          If PD_WinFormTools.isValidImageFile(value, True) Then
            tmpWidget.Image = PD_WinFormTools.imageFromFile(value)
          End If
        End If
        Return True
      ElseIf name = "ImageFromImageDep" Then
				' Unlike "Image", this case has no negative check: the parsed index goes straight
				' to getImageFromImageDepository.
				imgIndex = PD_WinTypeMgr.strToInt(value)
				tmpWidget.Image = m_form.getImageFromImageDepository(imgIndex)
				Return True
      ElseIf name = "TextAlign" Then
        tmpWidget.TextAlign = PD_WinTypeMgr.getContentAlignFromName(value)
        Return True
      End If

    Catch enumEx As System.Exception
    End Try
    ' Reached for names outside the label set and whenever the Try block caught an exception.
    Return False
  End Function

End Class
