' Manages a StatusBar placed on a designed form. It keeps three StatusBar settings, Panels,
' ShowPanels and SizingGrip, in the manager's string property list and copies them to and from the
' live control. setControl and saveControlUI read the control into the list and store only values
' that differ from the defaults getDefPropValue reports. assignPropertiesToControl and
' setDynamicPropertyValue push text back onto the control. Panels travel as text:
' createPanelsProperty writes one line of eight comma-separated fields per panel,
' buildPanelsFromProperty parses it back, and icons are shared with the form by depository handle.
' The nested PD_PropEditWrapper is what the property grid edits, and each visible setter applies
' the change to the real control and records old and new values with the form as an edit command.
Imports System.ComponentModel
Imports ADODB
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports PD_NetLayer

Public Class PD_StatusBarMgr

  ''' <summary>
  ''' Returned by defDockStyleName as this widget's default dock style name.
  ''' </summary>
  Private Const DEF_DOCK_STYLE As String = "Bottom"

  Private m_statusBar As StatusBar

  ''' <summary>
  ''' Sets up the property page window: the designer components first, then the property grid is
  ''' titled and hosted as a child control.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    m_propertyGrid.Text = "StatusBar Property Page"

    Controls.Add(m_propertyGrid)

    m_statusBar = New StatusBar()

  End Sub

  ''' <summary>
  ''' Serializes the panel collection to text, one line per panel. Each line holds the alignment
  ''' name, auto-size name, quoted text, quoted tool tip, width, minimum width, border style name
  ''' and icon handle. A Nothing or empty collection, or any Nothing item, gives Nothing, which
  ''' callers treat as no Panels property. Example: a panel with text Ready, an empty tool tip,
  ''' width 100 and minimum width 10 yields its two names, then "Ready", "", 100, 10, then its
  ''' border name and icon handle.
  ''' </summary>
  Private Shared Function createPanelsProperty(ByVal form As PD_WinForm, ByRef panels As StatusBar.StatusBarPanelCollection) As String

    If (IsNothing(panels)) Then
      Return Nothing
    End If

    Dim numPanels As Integer = panels.Count()

    Dim idx As Integer

    If (numPanels = 0) Then
      Return Nothing
    End If

    Dim panelWidget As StatusBarPanel
    Dim handle As Integer

    ' The function's own return variable is the accumulator. It starts as Nothing, which & treats
    ' as an empty string, and vbNewLine goes before every panel but the first.
    For idx = 0 To numPanels - 1
      panelWidget = panels.Item(idx)
      If (IsNothing(panelWidget)) Then
        Return Nothing
      Else
        If (idx > 0) Then
          createPanelsProperty = createPanelsProperty & vbNewLine
        End If
        createPanelsProperty = createPanelsProperty & PD_WinTypeMgr.getTextAlignName(panelWidget.Alignment) & ", "
        createPanelsProperty = createPanelsProperty & PD_WinTypeMgr.getStatusBarPanelAutoSizeName(panelWidget.AutoSize) & ", "
        ' Text and tool tip are wrapped in double quotes because the parser splits on spaces and
        ' commas and passes double quotes to splitString, so quoted text with spaces stays one
        ' field.
        createPanelsProperty = createPanelsProperty & Chr(34) & panelWidget.Text & Chr(34) & ", "
        createPanelsProperty = createPanelsProperty & Chr(34) & panelWidget.ToolTipText & Chr(34) & ", "
        createPanelsProperty = createPanelsProperty & panelWidget.Width & ", "
        createPanelsProperty = createPanelsProperty & panelWidget.MinWidth & ", "
        createPanelsProperty = createPanelsProperty & PD_WinTypeMgr.getStatusBarPanelBorderStyleName(panelWidget.BorderStyle) & ", "
        ' Icons are stored as handles into the form's icon depository. An icon not yet there
        ' (handle below zero) is added, so serializing can grow the depository.
        handle = form.getIconHandleFromIconDepository(panelWidget.Icon)
        If (handle < 0) Then
          handle = form.addIconToIconDepository(panelWidget.Icon)
        End If
        createPanelsProperty = createPanelsProperty & handle
      End If
    Next
    Return createPanelsProperty
  End Function

  ''' <summary>
  ''' Rebuilds the collection from text written by createPanelsProperty. A Nothing form or
  ''' collection leaves it untouched. Otherwise it is cleared before parsing, so an empty value
  ''' leaves no panels, and a malformed cell clears it again and stops: the result is every panel or
  ''' none.
  ''' </summary>
  Private Shared Sub buildPanelsFromProperty(ByVal form As PD_WinForm, ByRef panels As StatusBar.StatusBarPanelCollection, ByVal propValue As String)
    If (IsNothing(form)) Then
      Return
    End If
    If (IsNothing(panels)) Then
      Return
    End If
    panels.Clear()
    If (PD_WinFormTools.stringEmpty(propValue)) Then
      Return
    End If
    Dim cells() As String
    ' One cell per panel; a count of zero leaves the collection empty.
    Dim numPanels As Integer = netLayer.splitString(propValue, cells)
    If (numPanels = 0) Then
      Return
    End If
    Dim idx As Integer
    Dim count As Integer
    Dim panel As StatusBarPanel
    Dim args() As String
    Dim handle As Integer

    For idx = 0 To numPanels - 1
      ' Each cell is split on spaces and commas, with double quotes passed as the quote characters
      ' so quoted text and tool tips come back whole.
      count = netLayer.splitString(cells(idx), " ,", args, Chr(34), Chr(34), False, True)
      ' Six fields are required: alignment, auto-size, text, tool tip, width and minimum width. A
      ' short cell also discards panels already added from earlier cells.
      If (count < 6) Then
        panels.Clear()
        Return
      End If
      panel = New StatusBarPanel()
      If (IsNothing(panel)) Then
        panels.Clear()
        Return
      End If
      ' PD_WinTypeMgr turns the names back into values, the inverse of the lookups
      ' createPanelsProperty used.
      panel.Alignment = PD_WinTypeMgr.getTextAlignFromName(args(0))
      panel.AutoSize = PD_WinTypeMgr.getStatusBarPanelAutoSizeFromName(args(1))
      panel.Text = args(2)
      panel.ToolTipText = args(3)
      panel.Width = PD_WinTypeMgr.strToInt(args(4))
      panel.MinWidth = PD_WinTypeMgr.strToInt(args(5))
      ' Border style and icon handle are read only as a pair. A cell with six or seven fields
      ' keeps the default border style and no icon.
      If (count >= 8) Then
        panel.BorderStyle = PD_WinTypeMgr.getStatusBarPanelBorderStyleFromName(args(6))
        handle = PD_WinTypeMgr.strToInt(args(7))
        ' A negative handle means no icon; otherwise the icon is fetched back from the form's
        ' depository by handle.
        If (handle < 0) Then
          panel.Icon = Nothing
        Else
          panel.Icon = form.getIconFromIconDepository(handle)
        End If
      End If
      panels.Add(panel)
    Next
  End Sub

  ''' <summary>
  ''' Lets the grid finish its close handling before the optional close callback runs.
  ''' </summary>
  Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    m_propertyGrid.gridClosing()

    If (Not (IsNothing(m_ppgCloseEventHandler))) Then
      m_ppgCloseEventHandler()
    End If

  End Sub

  Protected Overloads Overrides Function defDockStyleName() As String
    defDockStyleName = DEF_DOCK_STYLE
  End Function

  ''' <summary>
  ''' Defaults from the base take priority; only names the base leaves as Nothing fall through to
  ''' the status bar defaults. These match what assignPropertiesToControl uses when a property is
  ''' absent (no panels, ShowPanels false, SizingGrip true). That is why setControl and
  ''' saveControlUI remove properties equal to them. Unknown names give an empty string.
  ''' </summary>
  Public Overloads Overrides Function getDefPropValue(ByVal name As String) As String

    getDefPropValue = MyBase.getDefPropValue(name)

    If (Not (IsNothing(getDefPropValue))) Then
      Return getDefPropValue
    End If

    If (name = "Panels") Then
      getDefPropValue = ""
    ElseIf (name = "ShowPanels") Then
      getDefPropValue = "FALSE"
    ElseIf (name = "SizingGrip") Then
      getDefPropValue = "TRUE"
    Else
      getDefPropValue = ""
    End If

  End Function

  ''' <summary>
  ''' Attaches a control, or Nothing, and captures its status bar settings into the property list.
  ''' Only a control whose type name is exactly StatusBar is accepted. Anything else shows an error
  ''' and returns before the base call, leaving the manager unchanged.
  ''' </summary>
  Public Overloads Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)

    Dim widget As StatusBar
    Dim createdPanelsProperty As String

    If ((Not (IsNothing(ctrl))) AndAlso (ctrl.GetType().Name.ToString() <> "StatusBar")) Then
      MessageBox.Show("Internal Error: Control not a StatusBar", "Internal Error")
      Return
    End If

    MyBase.setControl(ctrl, assignToUI)

    widget = ctrl

    If (Not (IsNothing(widget))) Then
      ' The grid gets a PD_PropEditWrapper around the widget, so edits made in the grid go through
      ' the wrapper's setters and are recorded as edit commands.
      m_propertyGrid.setWidget(m_form, widget, New PD_PropEditWrapper(m_form, Me, widget), Me)
    End If

    ' With no control all three properties are dropped. Otherwise each is stored only when it
    ' differs from its default: ShowPanels is saved as TRUE only when panels are shown, and
    ' SizingGrip as FALSE only when the grip is hidden.
    If (IsNothing(widget)) Then
      removeProperty("Panels")
      removeProperty("ShowPanels")
      removeProperty("SizingGrip")
    Else
      createdPanelsProperty = createPanelsProperty(m_form, widget.Panels)
      ' No panels, or a Nothing panel item, makes createPanelsProperty return Nothing, so the
      ' property is removed rather than stored empty.
      If (PD_WinFormTools.stringEmpty(createdPanelsProperty)) Then
        removeProperty("Panels")
      Else
        setProperty("Panels", createdPanelsProperty)
      End If
      If (Not (widget.ShowPanels)) Then
        removeProperty("ShowPanels")
      Else
        setProperty("ShowPanels", "TRUE")
      End If
      If (widget.SizingGrip) Then
        removeProperty("SizingGrip")
      Else
        setProperty("SizingGrip", "FALSE")
      End If
    End If

    ' When assignToUI is set, the control is forced enabled and visible and the page is repainted.
    If (Not (assignToUI)) Then
      Return
    End If

    If (Not (IsNothing(m_control))) Then
      m_control.Enabled = True
      m_control.Visible = True
    End If

    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Pushes the property list onto the control after the base properties are applied. An absent
  ''' property resets the control to its default, so an absent Panels still clears the panels.
  ''' </summary>
  Public Overrides Sub assignPropertiesToControl()

    Dim idx As Integer
    Dim widget As StatusBar

    MyBase.assignPropertiesToControl()

    widget = m_control

    If (IsNothing(widget)) Then
      Return
    End If

    idx = findPropertyIndex("Panels")

    If (idx >= 0) Then
      buildPanelsFromProperty(m_form, widget.Panels, m_propList(idx).value)
    Else
      buildPanelsFromProperty(m_form, widget.Panels, "")
    End If

    idx = findPropertyIndex("ShowPanels")

    If (idx >= 0) Then
      widget.ShowPanels = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
    Else
      widget.ShowPanels = False
    End If

    idx = findPropertyIndex("SizingGrip")

    If (idx >= 0) Then
      widget.SizingGrip = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
    Else
      widget.SizingGrip = True
    End If

    widget.Refresh()

  End Sub

  ''' <summary>
  ''' Reads the control back into the property list, the reverse of assignPropertiesToControl, using
  ''' the same store-only-non-defaults rule as setControl. Returns False when the base save fails or
  ''' no control is attached.
  ''' </summary>
  Public Overrides Function saveControlUI() As Boolean

    Dim widget As StatusBar

    If (Not (MyBase.saveControlUI())) Then
      Return False
    End If
    If (IsNothing(m_control)) Then
      Return False
    End If

    widget = m_control

    ' An empty collection drops the property instead of storing text.
    If (widget.Panels.Count = 0) Then
      removeProperty("Panels")
    Else
      setProperty("Panels", createPanelsProperty(m_form, widget.Panels))
    End If

    If (Not (widget.ShowPanels)) Then
      removeProperty("ShowPanels")
    Else
      setProperty("ShowPanels", "TRUE")
    End If

    If (widget.SizingGrip) Then
      removeProperty("SizingGrip")
    Else
      setProperty("SizingGrip", "FALSE")
    End If

    ' As in setControl, the control is left enabled and visible after saving.
    If (Not (IsNothing(m_control))) Then
      m_control.Enabled = True
      m_control.Visible = True
    End If

    Return True
  End Function

  ''' <summary>
  ''' The base gets the first chance at every name. Only names it declines reach the three status
  ''' bar properties, which are read live from the control rather than from the property list.
  ''' Unknown names, or no control, return False, and an unknown name also sets value to an empty
  ''' string.
  ''' </summary>
  Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean

    If (MyBase.getDynamicPropertyValue(name, args, value)) Then
      Return True
    End If

    Dim widget As StatusBar

    widget = m_control

    If (IsNothing(widget)) Then
      Return False
    End If

    If (name = "Panels") Then
      ' Value can be Nothing here when the control has no panels, because createPanelsProperty
      ' returns Nothing then.
      value = createPanelsProperty(m_form, widget.Panels)
      Return True
    ElseIf (name = "ShowPanels") Then
      value = PD_WinTypeMgr.getBoolName(widget.ShowPanels)
      Return True
    ElseIf (name = "SizingGrip") Then
      value = PD_WinTypeMgr.getBoolName(widget.SizingGrip)
      Return True
    Else
      value = ""
      Return False
    End If

  End Function

  ''' <summary>
  ''' Applies a value to the live control once the base declines the name. Any exception during
  ''' parsing or assignment is swallowed and reported as False, as are an unknown name and a missing
  ''' control. A malformed Panels value still returns True but leaves the control with no panels,
  ''' because buildPanelsFromProperty clears first.
  ''' </summary>
  Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean

    If (MyBase.setDynamicPropertyValue(name, args, value)) Then
      Return True
    End If

    Dim widget As StatusBar

    widget = m_control

    If (IsNothing(widget)) Then
      Return False
    End If

    Try
      If (name = "Panels") Then
        buildPanelsFromProperty(m_form, widget.Panels, value)
        Return True
      ElseIf (name = "ShowPanels") Then
        widget.ShowPanels = PD_WinTypeMgr.getBoolFromName(value)
        Return True
      ElseIf (name = "SizingGrip") Then
        widget.SizingGrip = PD_WinTypeMgr.getBoolFromName(value)
        Return True
      End If
    Catch ex1 As System.Exception
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Object the property grid edits instead of the real status bar. It inherits StatusBar so the
  ''' grid sees StatusBar properties, and each Shadows property redirects to m_widget. Properties
  ''' marked Browsable(False) are hidden and either forward directly or do nothing, while every
  ''' visible one records its edits with the form.
  ''' </summary>
  Private Class PD_PropEditWrapper
    Inherits StatusBar

    Private m_form As PD_WinForm = Nothing
    Private m_widgetMgr As PD_WidgetMgr = Nothing
    Private m_widget As StatusBar = Nothing

    ''' <summary>
    ''' The three references are stored only when none of them is Nothing; otherwise every field
    ''' stays Nothing.
    ''' </summary>
    Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As StatusBar)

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

    End Sub

    <Browsable(False)> Public Shadows Property AccessibleDescription() As String
      Get
        Return m_widget.AccessibleDescription
      End Get
      Set(ByVal Value As String)
        m_widget.AccessibleDescription = Value
      End Set
    End Property

    <Browsable(False)> Public Shadows Property AccessibleName() As String
      Get
        Return m_widget.AccessibleName
      End Get
      Set(ByVal Value As String)
        m_widget.AccessibleName = Value
      End Set
    End Property

    <Browsable(False)> Public Shadows Property AccessibleRole() As String
      Get
        Return m_widget.AccessibleRole
      End Get
      Set(ByVal Value As String)
        m_widget.AccessibleRole = Value
      End Set
    End Property

    <Browsable(False)> Public Shadows Property AllowDrop() As Boolean
      Get
        Return m_widget.AllowDrop
      End Get
      Set(ByVal Value As Boolean)
        m_widget.AllowDrop = Value
      End Set
    End Property

    <Browsable(False)> Public Shadows Property Anchor() As AnchorStyles
      Get
        Return m_widget.Anchor
      End Get
      Set(ByVal Value As AnchorStyles)
        m_widget.Anchor = Value
      End Set
    End Property

    ''' <summary>
    ''' Setter pattern shared by the visible properties. An unchanged value returns without a
    ''' record. The old value is read as text through the manager before the change and the new
    ''' value after it. Both go to the form as one edit command whose last argument is the number of
    ''' names recorded.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Shadows Property BackColor() As Color
      Get
        Return m_widget.BackColor
      End Get
      Set(ByVal Value As Color)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.BackColor.Equals(Value)) Then
          Return
        End If

        propNames(0) = "BackColor"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.BackColor = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property BackgroundImage() As Image
      Get
        Return m_widget.BackgroundImage
      End Get
      Set(ByVal Value As Image)

        Dim handle As Integer

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        ' Images are compared by reference. The new value is recorded from the image's depository
        ' handle, adding the image to the form's depository when it is not there yet, while the
        ' old value comes from the manager.
        If (Not (m_widget.BackgroundImage Is Value)) Then

          propNames(0) = "BackgroundImage"

          m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

          m_widget.BackgroundImage = Value

          handle = m_form.getImageHandleFromImageDepository(Value)
          If (handle < 0) Then
            handle = m_form.addImageToImageDepository(Value)
          End If
          newPropValues(0) = PD_WinTypeMgr.strToInt(handle)

          m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

          m_form.Refresh()

        End If

      End Set
    End Property

    <Browsable(False)> Public Shadows Property CausesValidation() As Boolean
      Get
        Return m_widget.CausesValidation
      End Get
      Set(ByVal Value As Boolean)
        m_widget.CausesValidation = Value
      End Set
    End Property

    <Browsable(False)> Public Shadows Property ContextMenu() As ContextMenu
      Get
        Return m_widget.ContextMenu
      End Get
      Set(ByVal Value As ContextMenu)
        m_widget.ContextMenu = Value
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property Cursor() As Cursor
      Get
        Return m_widget.Cursor
      End Get
      Set(ByVal Value As Cursor)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.Cursor.Equals(Value)) Then
          Return
        End If

        propNames(0) = "Cursor"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.Cursor = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <Browsable(False)> Public Shadows Property DataBindings() As ControlBindingsCollection
      Get
        Return m_widget.DataBindings
      End Get
      Set(ByVal Value As ControlBindingsCollection)
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property Dock() As DockStyle
      Get
        Return m_widget.Dock
      End Get
      Set(ByVal Value As DockStyle)

        Dim propNames(5) As String
        Dim oldPropValues(5) As String
        Dim newPropValues(5) As String

        If (m_widget.Dock.Equals(Value)) Then
          Return
        End If

        ' Changing Dock can move and resize the control, so position and size are captured with
        ' Dock in the same command, five names in all.
        propNames(0) = "Dock"
        propNames(1) = "PosX"
        propNames(2) = "PosY"
        propNames(3) = "SizeX"
        propNames(4) = "SizeY"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))
        m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldPropValues(1))
        m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, oldPropValues(2))
        m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, oldPropValues(3))
        m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, oldPropValues(4))

        m_widget.Dock = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))
        m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newPropValues(1))
        m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, newPropValues(2))
        m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, newPropValues(3))
        m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, newPropValues(4))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 5)

        m_form.Refresh()

      End Set
    End Property

    ''' <summary>
    ''' Enabled is read and written through PD_WidgetMgr helpers rather than the control's own
    ''' property. Old and new values are recorded as the literals TRUE and FALSE instead of through
    ''' getDynamicPropertyValue.
    ''' </summary>
    <AlwaysVisible(), Browsable(True)> Public Shadows Property Enabled() As Boolean
      Get
        Return PD_WidgetMgr.isEnabledControl(m_widget)
      End Get
      Set(ByVal Value As Boolean)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value)) Then
          Return
        End If

        propNames(0) = "Enabled"

        If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
          oldPropValues(0) = "TRUE"
        Else
          oldPropValues(0) = "FALSE"
        End If

        PD_WidgetMgr.setEnabledControlStr(m_widget, Value)

        If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
          newPropValues(0) = "TRUE"
        Else
          newPropValues(0) = "FALSE"
        End If

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property Font() As Font
      Get
        Return m_widget.Font
      End Get
      Set(ByVal Value As Font)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.Font.Equals(Value)) Then
          Return
        End If

        propNames(0) = "Font"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.Font = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property ForeColor() As Color
      Get
        Return m_widget.ForeColor
      End Get
      Set(ByVal Value As Color)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.ForeColor.Equals(Value)) Then
          Return
        End If

        propNames(0) = "ForeColor"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.ForeColor = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <Browsable(False)> Public Shadows Property ImeMode() As ImeMode
      Get
        Return m_widget.ImeMode
      End Get
      Set(ByVal Value As ImeMode)
        m_widget.ImeMode = Value
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property Location() As Point
      Get
        Return m_widget.Location
      End Get
      Set(ByVal Value As Point)

        Dim propNames(2) As String
        Dim oldPropValues(2) As String
        Dim newPropValues(1) As String

        If (m_widget.Location.Equals(Value)) Then
          Return
        End If

        ' A move is recorded as the PosX and PosY pair, two names in one command.
        propNames(0) = "PosX"
        propNames(1) = "PosY"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))
        m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldPropValues(1))

        m_widget.Location = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))
        m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newPropValues(1))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 2)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True), Category("Design"), Description("The unique name of the UI component")> Public Shadows Property Name() As String
      Get
        Return m_widget.Name
      End Get
      Set(ByVal Value As String)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.Name.Equals(Value)) Then
          Return
        End If

        ' The rename happens only when checkValidNewControlName accepts the new name; otherwise
        ' the assignment is silently dropped with no record.
        If (Not (PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True))) Then
          Return
        End If

        propNames(0) = "Name"

        oldPropValues(0) = m_widget.Name

        m_widget.Name = Value

        newPropValues(0) = Value

        ' Unlike the other setters, which pass the current name twice, this passes the old name
        ' and then the new one.
        m_form.addEditPropCommand(oldPropValues(0), newPropValues(0), propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property Panels() As StatusBar.StatusBarPanelCollection
      Get
        Return m_widget.Panels
      End Get
      Set(ByVal Value As StatusBar.StatusBarPanelCollection)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        ' Value is used only for this equality check.
        If (m_widget.Panels.Equals(Value)) Then
          Return
        End If

        propNames(0) = "Panels"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        ' The new text is serialized from the widget's current panels, which also registers any
        ' new icons with the form. setDynamicPropertyValue then reapplies it, clearing and
        ' rebuilding the collection from that text.
        newPropValues(0) = PD_StatusBarMgr.createPanelsProperty(m_form, m_widget.Panels)

        m_widgetMgr.setDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()
      End Set
    End Property

    <Browsable(False)> Public Shadows Property RightToLeft() As RightToLeft
      Get
        Return m_widget.RightToLeft
      End Get
      Set(ByVal Value As RightToLeft)
        m_widget.RightToLeft = Value
      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property ShowPanels() As Boolean
      Get
        Return m_widget.ShowPanels
      End Get
      Set(ByVal Value As Boolean)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.ShowPanels.Equals(Value)) Then
          Return
        End If

        propNames(0) = "ShowPanels"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.ShowPanels = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property Size() As Size
      Get
        Return m_widget.Size
      End Get
      Set(ByVal Value As Size)

        Dim propNames(2) As String
        Dim oldPropValues(2) As String
        Dim newPropValues(1) As String

        If (m_widget.Size.Equals(Value)) Then
          Return
        End If

        ' A resize is recorded as the SizeX and SizeY pair, two names in one command.
        propNames(0) = "SizeX"
        propNames(1) = "SizeY"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))
        m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, oldPropValues(1))

        m_widget.Size = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))
        m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newPropValues(1))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 2)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property SizingGrip() As Boolean
      Get
        Return m_widget.SizingGrip
      End Get
      Set(ByVal Value As Boolean)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.SizingGrip.Equals(Value)) Then
          Return
        End If

        propNames(0) = "SizingGrip"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.SizingGrip = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <AlwaysVisible(), Browsable(True)> Public Shadows Property TabIndex() As Integer
      Get
        Return m_widget.TabIndex
      End Get
      Set(ByVal Value As Integer)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (m_widget.TabIndex.Equals(Value)) Then
          Return
        End If

        propNames(0) = "TabIndex"

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldPropValues(0))

        m_widget.TabIndex = Value

        m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newPropValues(0))

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    <Browsable(False)> Public Shadows Property TabStop() As Boolean
      Get
        Return m_widget.TabStop
      End Get
      Set(ByVal Value As Boolean)
        m_widget.TabStop = Value
      End Set
    End Property

    <Browsable(False)> Public Shadows Property Tag() As Object
      Get
        Return m_widget.Tag
      End Get
      Set(ByVal Value As Object)
        m_widget.Tag = Value
      End Set
    End Property

    ''' <summary>
    ''' Not a StatusBar property: the text is held by the manager and reached only through its
    ''' getDynamicPropertyValue and setDynamicPropertyValue under the name ToolTip.
    ''' </summary>
    <AlwaysVisible(), Browsable(True), Category("Behavior"), Description("The tool tip text that appears when the mouse hovers over the UI component")> Public Property ToolTip() As String
      Get

        Dim propValue As String

        m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, propValue)

        Return propValue

      End Get
      Set(ByVal Value As String)

        Dim propValue As String

        m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, propValue)
        If (propValue = Value) Then
          Return
        End If

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        propNames(0) = "ToolTip"
        oldPropValues(0) = propValue

        m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)

        ' The recorded new value is the assigned text itself, not a value read back after the set.
        newPropValues(0) = Value

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

    ''' <summary>
    ''' Uses the same scheme as Enabled, through the visibility helpers, recording TRUE or FALSE
    ''' literals.
    ''' </summary>
    <Browsable(True), AlwaysVisible()> Public Shadows Property Visible() As Boolean
      Get
        Return PD_WidgetMgr.isVisibleControl(m_widget)
      End Get
      Set(ByVal Value As Boolean)

        Dim propNames(1) As String
        Dim oldPropValues(1) As String
        Dim newPropValues(1) As String

        If (PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value)) Then
          Return
        End If

        propNames(0) = "Visible"

        If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
          oldPropValues(0) = "TRUE"
        Else
          oldPropValues(0) = "FALSE"
        End If

        PD_WidgetMgr.setVisibleControlStr(m_widget, Value)

        If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
          newPropValues(0) = "TRUE"
        Else
          newPropValues(0) = "FALSE"
        End If

        m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldPropValues, newPropValues, 1)

        m_form.Refresh()

      End Set
    End Property

  End Class

End Class
