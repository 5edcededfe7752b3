' Manages a hosted AxWebBrowser control inside a form designer. setControl checks the control's
' type, hands it to the property grid through a nested wrapper, and mirrors the control's
' AllowDrop into the manager's property list. assignPropertiesToControl pushes that list back onto
' the control, and saveControlUI reads it from the control again. get/setDynamicPropertyValue
' answer by name, and setDynamicPropertyValue also runs browser actions such as GoBack or URL
' navigation. The wrapper shadows the control's properties so that grid edits reach the real
' control, and its browsable setters record each change on the form as an old/new value command.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports pdnetlayer
Imports AxSHDocVw

Public Class PD_AxWebBrowserMgr
	Inherits PD_WidgetMgr

	''' <summary>
	''' Names of system colours, returned as this widget's default fore and back colours by
	''' defForeColorName and defBackColorName.
	''' </summary>
	Private Const DEF_FORE_COLOR As String = "WindowText"
	Private Const DEF_BACK_COLOR As String = "Window"

	Public Sub New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' The grid is added to this window's own controls, so the manager window itself displays
		' it.
		m_propertyGrid.Text = "WebBrowser Property Page"
		Me.Controls.Add(m_propertyGrid)
	End Sub

	'*********************************************************************
	'*
	'* Form closing - Notify the property grid and the close handler
	'*
	'*********************************************************************
	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		' The grid is told first, then the optional close handler runs; neither sets e.Cancel.
		m_propertyGrid.gridClosing()
		If Not IsNothing(m_ppgCloseEventHandler) Then
			m_ppgCloseEventHandler.Invoke()
		End If
	End Sub

	'*********************************************************************
	'*
	'* Widget specific default values
	'*
	'*********************************************************************
	Protected Overrides Function defForeColorName() As String
		Return (DEF_FORE_COLOR)
	End Function
	Protected Overrides Function defBackColorName() As String
		Return (DEF_BACK_COLOR)
	End Function
	Public Overrides Function getDefPropValue(ByVal propName As String) As String
		Dim value As String

		' A non-empty default from the base class wins; only when it is empty does the local table
		' apply.
		value = MyBase.getDefPropValue(propName)
		If (Not PD_WinFormTools.stringEmpty(value)) Then Return value

		' AllowDrop is the only local default; any other unknown name yields an empty string.
		If (propName = "AllowDrop") Then Return "FALSE"

		Return ("")
	End Function

	'*********************************************************************
	'*
	'* Initialization
	'*
	'*********************************************************************
	Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
		Dim e As AxSHDocVw.AxWebBrowser

		'Not applicable for this control
		If (Not IsNothing(ctrl)) Then
			' The match is by type name string, and a Nothing control skips the check so the
			' manager can be detached; on a mismatch it exits before the base call, so the
			' manager's state is left as it was.
			If (Not (ctrl.GetType().Name.ToString() = "AxWebBrowser")) Then
				MessageBox.Show("Internal Error: Control not a WebBrowser", "Internal Error")
				Exit Sub
			End If
		End If

		MyBase.setControl(ctrl, assignToUI)

		' CType of Nothing gives Nothing, so e is Nothing when detaching, and the grid setup below
		' is skipped.
		e = CType(ctrl, AxSHDocVw.AxWebBrowser)

		' Set up the property grid object 
		If (Not IsNothing(e)) Then
			' The grid gets both the real control and a wrapper built around it; the wrapper is
			' the object whose shadowed properties the grid edits, and each of them writes through
			' to e.
			m_propertyGrid.setWidget(m_form, e, New PD_PropEditWrapper(m_form, Me, e), Me)
		End If

		'
		'Initialize local properties
		'
		If (IsNothing(e)) Then
			' AllowDrop is stored only when true: no control, or a false value, removes the entry,
			' so a missing entry means false.
			removeProperty("AllowDrop")
		Else
			If (Not e.AllowDrop) Then
				removeProperty("AllowDrop")
			Else
				setProperty("AllowDrop", PD_WinTypeMgr.getBoolName(e.AllowDrop))
			End If
		End If

		'
		'Sync properties with control
		'
		If (assignToUI) Then
			If Not IsNothing(m_control) Then
				' The live control is forced enabled and visible in the designer before Refresh.
				m_control.Enabled = True
				m_control.Visible = True
			End If
			Refresh()
		End If
	End Sub
	Public Overrides Sub assignPropertiesToControl()
		Dim e As AxSHDocVw.AxWebBrowser
		Dim i As Integer

		' The base class applies the common properties first; only AllowDrop is handled here.
		MyBase.assignPropertiesToControl()
		e = CType(m_control, AxSHDocVw.AxWebBrowser)
		If (IsNothing(e)) Then Exit Sub

		i = findPropertyIndex("AllowDrop")
		If (i >= 0) Then
			e.AllowDrop = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
		Else
			' A missing entry maps to False, the counterpart of the removal rule in setControl and
			' saveControlUI.
			e.AllowDrop = False
		End If

		e.Refresh()
	End Sub

	'*********************************************************************
	'*
	'* Utility functions
	'*
	'*********************************************************************
	Public Overrides Function saveControlUI() As Boolean
		Dim e As AxSHDocVw.AxWebBrowser

		' Fails when the base save fails or no control is attached; otherwise the control's
		' AllowDrop is read back into the list.
		If (Not MyBase.saveControlUI()) Then Return (False)
		If (IsNothing(m_control)) Then Return (False)

		e = CType(m_control, AxSHDocVw.AxWebBrowser)

		' The bool name is converted back with CBool: true stores the entry and false removes it,
		' the same rule setControl follows.
		If (CBool(PD_WinTypeMgr.getBoolName(e.AllowDrop))) Then
			setProperty("AllowDrop", PD_WinTypeMgr.getBoolName(e.AllowDrop))
		Else
			removeProperty("AllowDrop")
		End If

		If Not IsNothing(m_control) Then
			m_control.Enabled = True
			m_control.Visible = True
		End If

		Return (True)
	End Function

	Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
		Dim e As AxSHDocVw.AxWebBrowser

		' Is it a common property? 
		If (MyBase.getDynamicPropertyValue(name, args, value)) Then
			Return (True)
		End If

		' Is it a local property? 
		e = CType(m_control, AxSHDocVw.AxWebBrowser)
		' With no control, False is returned and value keeps whatever the base call left in it.
		If (IsNothing(e)) Then
			Return (False)
		End If
		' AllowDrop is the only local name; for any other name value is cleared and False is
		' returned.
		If (name = "AllowDrop") Then
			value = PD_WinTypeMgr.getBoolName(e.AllowDrop)
			Return (True)
		Else
			value = ""
			Return (False)
		End If
	End Function
	Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
		Dim e As AxSHDocVw.AxWebBrowser

		' Is it a common property? 
		If (MyBase.setDynamicPropertyValue(name, args, value)) Then
			Return (True)
		End If

		e = CType(m_control, AxSHDocVw.AxWebBrowser)
		If (IsNothing(e)) Then Return (False)

		Try

			' AllowDrop sets a property, while GoBack, GoForward, GoHome, Refresh and Stop are
			' actions that ignore value, and URL navigates to value; for example name "Stop" calls
			' e.Stop() and returns True.
			If (name = "AllowDrop") Then
				e.AllowDrop = PD_WinTypeMgr.getBoolFromName(value)
				Return (True)

			ElseIf (name = "GoBack") Then
				e.GoBack()
				Return (True)

			ElseIf (name = "GoForward") Then
				e.GoForward()
				Return (True)

			ElseIf (name = "GoHome") Then
				e.GoHome()
				Return (True)

			ElseIf (name = "Refresh") Then
				e.Refresh()
				Return (True)

			ElseIf (name = "Stop") Then
				e.Stop()
				Return (True)

			ElseIf (name = "URL") Then
				e.Navigate(value)
				Return (True)
			End If

		Catch excpt As Exception
		End Try

		Return (False)

	End Function

	''' <summary>
	''' Subclass of AxWebBrowser that serves only as the object shown in the property grid. Each
	''' shadowed property reads from and writes to m_widget, the real control. Browsable(False)
	''' hides a property from the grid, while the Browsable(True) ones carry AlwaysVisible and
	''' record an edit command on m_form.
	''' </summary>
	Private Class PD_PropEditWrapper
		Inherits AxSHDocVw.AxWebBrowser

		Dim m_form As PD_WinForm = Nothing
		Dim m_widgetMgr As PD_WidgetMgr = Nothing
		Dim m_widget As AxSHDocVw.AxWebBrowser = Nothing

		''' <summary>
		''' If any argument is Nothing, the fields stay Nothing and nothing is assigned.
		''' </summary>
		Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As AxSHDocVw.AxWebBrowser)

			If (IsNothing(form)) Then Exit Sub
			If (IsNothing(widgetMgr)) Then Exit Sub
			If (IsNothing(widget)) Then Exit Sub

			m_form = form
			m_widgetMgr = widgetMgr
			m_widget = widget
		End Sub

		'**********************************************************************************
		'**********************************************************************************
		'**********************************************************************************
		'**********************************************************************************
		'*
		'* Properties (ALWAYS enter data entirely flush left!)

		<Browsable(False)> _
		Public Shadows Property [AccessibleDescription]() As String
			Get
				Return (m_widget.AccessibleDescription)
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleDescription = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [AccessibleName]() As String
			Get
				Return (m_widget.AccessibleName)
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleName = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [AccessibleRole]() As String
			Get
				' The role is exposed as text through its numeric enum value; on set, CInt throws
				' for non-numeric text.
				Return (CStr(m_widget.AccessibleRole))
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleRole = CInt(value)
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [AllowDrop]() As Boolean
			Get
				Return (m_widget.AllowDrop)
			End Get
			Set(ByVal Value As Boolean)
				m_widget.AllowDrop = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [Anchor]() As AnchorStyles
			Get
				Return (m_widget.Anchor)
			End Get
			Set(ByVal Value As AnchorStyles)
				m_widget.Anchor = value
			End Set
		End Property

		''' <summary>
		''' Every recording setter follows this order: compare, read the old value as manager text,
		''' assign, read the new text, add one command with the count of properties, then refresh
		''' the form. An equal value records nothing.
		''' </summary>
		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [BackColor]() As Color
			Get
				Return (m_widget.BackColor)
			End Get
			Set(ByVal Value As Color)
				Dim ctrl As Control

				ctrl = m_widget
				If (Not m_widget.BackColor.Equals(value)) Then
					' In VB, Dim x(1) makes two slots, indexes 0 and 1; only index 0 is filled,
					' and the count passed is 1.
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "BackColor"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widget.BackColor = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					' The name is passed as both the old and the new control name because it does
					' not change here, unlike in the Name setter.
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [CausesValidation]() As Boolean
			Get
				Return (m_widget.CausesValidation)
			End Get
			Set(ByVal Value As Boolean)
				m_widget.CausesValidation = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [ContextMenu]() As ContextMenu
			Get
				Return (m_widget.ContextMenu)
			End Get
			Set(ByVal Value As ContextMenu)
				m_widget.ContextMenu = value
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [Cursor]() As Cursor
			Get
				Return (m_widget.Cursor)
			End Get
			Set(ByVal Value As Cursor)
				Dim ctrl As Control

				ctrl = m_widget
				' Same recording pattern as BackColor, with the value read as manager text under
				' "Cursor".
				If (Not m_widget.Cursor.Equals(value)) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "Cursor"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widget.Cursor = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [DataBindings]() As ControlBindingsCollection
			Get
				Return (m_widget.DataBindings)
			End Get
			Set(ByVal Value As ControlBindingsCollection)
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [Dock]() As DockStyle
			Get
				Return (m_widget.Dock)
			End Get
			Set(ByVal Value As DockStyle)
				Dim ctrl As Control

				ctrl = m_widget
				' The current Dock is boxed as System.Enum so that Equals compares it with the
				' boxed DockStyle value. A new Dock can move and resize the control, so position
				' and size are captured as well, and all five go into one command.
				If (Not CType(m_widget.Dock, System.Enum).Equals(value)) Then
					' Six slots (0 to 5), of which five are used, matching the count of 5 below.
					Dim props(5) As String
					Dim oldVals(5) As String
					Dim newVals(5) As String
					props(0) = "Dock"
					props(1) = "PosX"
					props(2) = "PosY"
					props(3) = "SizeX"
					props(4) = "SizeY"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, oldVals(1))
					m_widgetMgr.getDynamicPropertyValue(props(2), Nothing, oldVals(2))
					m_widgetMgr.getDynamicPropertyValue(props(3), Nothing, oldVals(3))
					m_widgetMgr.getDynamicPropertyValue(props(4), Nothing, oldVals(4))
					m_widget.Dock = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, newVals(1))
					m_widgetMgr.getDynamicPropertyValue(props(2), Nothing, newVals(2))
					m_widgetMgr.getDynamicPropertyValue(props(3), Nothing, newVals(3))
					m_widgetMgr.getDynamicPropertyValue(props(4), Nothing, newVals(4))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 5)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [Enabled]() As Boolean
			Get
				Return (PD_WidgetMgr.isEnabledControl(m_widget))
			End Get
			Set(ByVal Value As Boolean)
				' Uses the manager's isEnabledControl rather than m_widget.Enabled, and records
				' literal "TRUE"/"FALSE". The new value is read back after setEnabledControlStr,
				' so the command holds what was actually stored; for example, enabling a disabled
				' control records "FALSE" then "TRUE".
				If (Not PD_WidgetMgr.isEnabledControl(m_widget).Equals(value)) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "Enabled"
					If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
						oldVals(0) = "TRUE"
					Else
						oldVals(0) = "FALSE"
					End If
					PD_WidgetMgr.setEnabledControlStr(m_widget, value)
					If (PD_WidgetMgr.isEnabledControl(m_widget)) Then
						newVals(0) = "TRUE"
					Else
						newVals(0) = "FALSE"
					End If
					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Hidden from the grid, yet a set from code still records a command in the same way as
		''' BackColor.
		''' </summary>
		<Browsable(False)> _
		Public Shadows Property [Font]() As Font
			Get
				Return (m_widget.Font)
			End Get
			Set(ByVal Value As Font)
				Dim ctrl As Control

				ctrl = m_widget
				If (Not m_widget.Font.Equals(value)) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "Font"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widget.Font = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Hidden like Font; its setter still records old and new text through the manager.
		''' </summary>
		<Browsable(False)> _
		Public Shadows Property [ForeColor]() As Color
			Get
				Return (m_widget.ForeColor)
			End Get
			Set(ByVal Value As Color)
				Dim ctrl As Control

				ctrl = m_widget
				If (Not m_widget.ForeColor.Equals(value)) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "ForeColor"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widget.ForeColor = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [ImeMode]() As ImeMode
			Get
				Return (m_widget.ImeMode)
			End Get
			Set(ByVal Value As ImeMode)
				m_widget.ImeMode = value
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [Location]() As Point
			Get
				Return (m_widget.Location)
			End Get
			Set(ByVal Value As Point)
				Dim ctrl As Control

				ctrl = m_widget
				' A move is recorded as the two manager properties PosX and PosY, with a count of
				' 2.
				If (Not m_widget.Location.Equals(value)) Then
					Dim props(2) As String
					Dim oldVals(2) As String
					Dim newVals(1) As String

					props(0) = "PosX"
					props(1) = "PosY"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, oldVals(1))
					m_widget.Location = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, newVals(1))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 2)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' The Description and Category attributes set how the grid shows and groups this property.
		''' </summary>
		<Browsable(True), _
		Description("The unique name of the UI component"), _
		AlwaysVisible(), _
		Category("Design")> _
		Public Shadows Property [Name]() As String
			Get
				Dim ctrl As Control

				ctrl = m_widget
				Return (ctrl.Name)
			End Get
			Set(ByVal Value As String)
				Dim ctrl As Control
				Dim oldVal As String

				ctrl = m_widget
				oldVal = ctrl.Name
				' String.Equals is case-sensitive, so renaming "web1" to "Web1" counts as a
				' change.
				If (Not oldVal.Equals(value)) Then
					' A name rejected by checkValidNewControlName leaves the control untouched and
					' records nothing.
					If (Not PD_WidgetMgr.checkValidNewControlName(value, m_widget, m_form, True)) Then Exit Property

					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "Name"
					oldVals(0) = oldVal
					ctrl.Name = value
					newVals(0) = value
					' The old and new names go in as the first two arguments, so the command
					' identifies the control under both.
					m_form.addEditPropCommand(oldVals(0), newVals(0), props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [Size]() As Size
			Get
				Return (m_widget.Size)
			End Get
			Set(ByVal Value As Size)
				Dim ctrl As Control

				ctrl = m_widget
				' A resize is recorded as SizeX and SizeY, with a count of 2, like Location.
				If (Not m_widget.Size.Equals(value)) Then
					Dim props(2) As String
					Dim oldVals(2) As String
					Dim newVals(1) As String

					props(0) = "SizeX"
					props(1) = "SizeY"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, oldVals(1))
					m_widget.Size = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, newVals(1))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 2)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [TabIndex]() As Integer
			Get
				Return (m_widget.TabIndex)
			End Get
			Set(ByVal Value As Integer)
				Dim ctrl As Control

				ctrl = m_widget
				' Same recording pattern, with the value read as manager text under "TabIndex".
				If (Not m_widget.TabIndex.Equals(value)) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "TabIndex"
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
					m_widget.TabIndex = value
					m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [TabStop]() As Boolean
			Get
				Return (m_widget.TabStop)
			End Get
			Set(ByVal Value As Boolean)
				m_widget.TabStop = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [Tag]() As Object
			Get
				Return (m_widget.Tag)
			End Get
			Set(ByVal Value As Object)
				m_widget.Tag = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property [Text]() As String
			Get
				Return (m_widget.Text)
			End Get
			Set(ByVal Value As String)
				m_widget.Text = value
			End Set
		End Property

		''' <summary>
		''' ToolTip is not a property of the control; the manager keeps it, and both accessors go
		''' through the dynamic get/set under the name "ToolTip".
		''' </summary>
		<Browsable(True), _
		Description("The tool tip text that appears when the mouse hovers over the UI component"), _
		AlwaysVisible(), _
		Category("Behaviour")> _
		Public Shadows Property [ToolTip]() As String
			Get
				Dim widgetValue As String
				' If the manager never assigns widgetValue, the getter returns Nothing.
				m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, widgetValue)
				Return (widgetValue)
			End Get
			Set(ByVal Value As String)
				Dim ctrl As Control
				Dim oldVal As String

				ctrl = m_widget
				m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldVal)
				' VB's <> treats Nothing and "" as equal, so clearing a tooltip that was never set
				' records nothing.
				If (oldVal <> value) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "ToolTip"
					oldVals(0) = oldVal
					m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, value)
					' The requested value is recorded as given rather than read back from the
					' manager.
					newVals(0) = value
					m_form.addEditPropCommand(ctrl.Name, ctrl.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<Browsable(True), _
		AlwaysVisible()> _
		Public Shadows Property [Visible]() As Boolean
			Get
				Return (PD_WidgetMgr.isVisibleControl(m_widget))
			End Get
			Set(ByVal Value As Boolean)
				' Mirrors Enabled, using isVisibleControl and setVisibleControlStr and recording
				' "TRUE"/"FALSE".
				If (Not PD_WidgetMgr.isVisibleControl(m_widget).Equals(value)) Then
					Dim props(1) As String
					Dim oldVals(1) As String
					Dim newVals(1) As String

					props(0) = "Visible"
					If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
						oldVals(0) = "TRUE"
					Else
						oldVals(0) = "FALSE"
					End If
					PD_WidgetMgr.setVisibleControlStr(m_widget, value)
					If (PD_WidgetMgr.isVisibleControl(m_widget)) Then
						newVals(0) = "TRUE"
					Else
						newVals(0) = "FALSE"
					End If
					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, 1)
					m_form.Refresh()
				End If
			End Set
		End Property
	End Class

End Class
