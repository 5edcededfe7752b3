' Edits a Windows Form as a designer widget by keeping its settings in a list of named string
' properties and moving them between that list and the live form. setControl attaches a form to
' the property grid and reads the form into the list, assignPropertiesToControl writes the list
' back onto the form, and saveControlUI refreshes the list after the user changes the form.
' getDynamicPropertyValue and setDynamicPropertyValue read or change one named property on the
' live form. A property equal to its default is removed from the list rather than stored, and
' getDefPropValue supplies those defaults; FormBorderStyle is forced to Sizable while base code
' runs and is applied last. The nested PD_PropEditWrapper is what the grid edits: it forwards each
' change to the real form and records old and new values as an undoable command.
Imports pdBaseTypes
Imports pdWinInterface

Public Class PD_FormMgr

	''' <summary>
	''' The default names are the same names PD_WinTypeMgr produces for the enum values, so a form
	''' whose setting maps to one of these strings has that property dropped from the list instead
	''' of stored.
	''' </summary>
	Private Const DEF_BORDER_STYLE As String = "Sizable"
	''' <summary>
	''' Parsed with CDbl wherever opacity is compared or assigned, so this default stands for full
	''' opacity, 1.0.
	''' </summary>
	Private Const DEF_OPACITY As String = "1.0"
	Private Const DEF_SIZEGRIP_STYLE As String = "Auto"
	Private Const DEF_START_POS As String = "WindowsDefaultLocation"
	Private Const DEF_WINDOW_STATE As String = "Normal"
	''' <summary>
	''' Click handler given to each PD_MenuItemMgr created in assignPropertiesToControl and
	''' setDynamicPropertyValue, so menus rebuilt from a property string are wired to it; it stays
	''' Nothing until setMenuItemClickHandler is called.
	''' </summary>
	Private m_menuItemClickHandler As EventHandler

    Public Sub New()
        MyBase.New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call

		m_disableName = True
		m_disableVisible = True

		' The grid is captioned and added to this page's Controls only here; setControl later just
		' points it at a form through setWidget.
		m_propertyGrid.Text = "Windows Form Property Page"
		Controls.Add(m_propertyGrid)
    End Sub

	''' <summary>
	''' Lets the property grid close its open pages first, then calls the close callback if one was
	''' registered, so the callback runs with the grid already closed.
	''' </summary>
	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		' Close all open property pages.

		m_propertyGrid.gridClosing()

		If Not IsNothing(m_ppgCloseEventHandler) Then
			m_ppgCloseEventHandler.Invoke()
		End If
	End Sub

	''' <summary>
	''' Returns the base class default when that is non-empty; otherwise supplies the form-specific
	''' default, matching what assignPropertiesToControl applies when a property is absent from the
	''' list. Unknown names give an empty string. For example, "Opacity" yields "1.0" and
	''' "WindowState" yields "Normal".
	''' </summary>
	Public Overrides Function getDefPropValue(ByVal name As String) As String
		Dim value As String = MyBase.getDefPropValue(name)

		If PD_WinFormTools.stringEmpty(value) = False Then
			Return value
		End If

		' TRUE and FALSE use the same spellings that saveControlUI writes, such as "FALSE" for a
		' form without a control box.
		If name = "AutoScale" Then Return "TRUE"
		If name = "AutoScroll" Then Return "FALSE"
		If name = "BorderStyle" Then Return DEF_BORDER_STYLE
		If name = "ControlBox" Then Return "TRUE"
		' "-1" is the icon handle meaning no icon, the same value getDynamicPropertyValue reports
		' for a form whose Icon is Nothing.
		If name = "Icon" Then Return CStr(-1)
		If name = "MaximizeBox" Then Return "TRUE"
		' A zero width or height stands for no limit, which is why setControl and saveControlUI
		' drop these properties when the form's value is 0.
		If name = "MaximumSizeX" Then Return CStr(0)
		If name = "MaximumSizeY" Then Return CStr(0)
		' An empty menu string means no menu; it is also what setControl produces for a form whose
		' Menu is Nothing.
		If name = "MenuItems" Then Return ""
		If name = "MinimizeBox" Then Return "TRUE"
		If name = "MinimumSizeX" Then Return CStr(0)
		If name = "MinimumSizeY" Then Return CStr(0)
		If name = "Opacity" Then Return DEF_OPACITY
		If name = "ShowInTaskbar" Then Return "TRUE"
		If name = "SizeGripStyle" Then Return DEF_SIZEGRIP_STYLE
		If name = "StartPosition" Then Return DEF_START_POS
		If name = "TabStop" Then Return "TRUE"
		If name = "TopMost" Then Return "FALSE"
		If name = "WindowState" Then Return DEF_WINDOW_STATE

		Return ""
	End Function

	' Methods for help managing menu item properties.
	Public Sub setMenuItemClickHandler(ByVal func As EventHandler)
		m_menuItemClickHandler = func
    End Sub

	''' <summary>
	''' Attaches a form to this page and loads its settings into the property list. A non-null
	''' control whose type name is not pd_wformx is rejected with a message box and nothing else
	''' happens. Passing Nothing detaches, and every form-specific property is removed from the
	''' list. The page is refreshed at the end only when assignToUI is True.
	''' </summary>
	Public Overloads Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
		If IsNothing(ctrl) = False Then
			' The test compares the runtime type name, so a subclass of that type with a different
			' name is rejected as well.
			If ctrl.GetType.Name.ToString <> "pd_wformx" Then
				MessageBox.Show("Internal Error: Control not a Windows Form", "Internal Error")
				Exit Sub
			End If
		End If

		' A Nothing control gives a Nothing form, which selects the detach branch further down.
		Dim form As Form = ctrl
		If IsNothing(form) = False Then
			' The grid is given a PD_PropEditWrapper around the form rather than the form itself,
			' so grid edits go through the wrapper and get recorded for undo.
			m_propertyGrid.setWidget(m_form, form, New PD_PropEditWrapper(m_form, Me, form), Me)
		End If

		Dim origFormBorderStyle As System.Windows.Forms.FormBorderStyle
		If IsNothing(form) = False Then
			' Kept so the form's real border style can be put back after the base call and then
			' recorded as the BorderStyle property.
			origFormBorderStyle = form.FormBorderStyle

			' Temporarily force our form's form border style to "sizable".

			form.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		End If

		' The base class reads the form while its border is Sizable; the original style is
		' restored straight afterwards, before any form property below is read.
		MyBase.setControl(ctrl, assignToUI)

		' With no form attached, all form properties are dropped so none carries over from a
		' previously attached form.
		If IsNothing(form) = True Then
			removeProperty("AutoScale")
			removeProperty("AutoScroll")
			removeProperty("BorderStyle")
			removeProperty("ControlBox")
			removeProperty("Icon")
			removeProperty("MaximizeBox")
			removeProperty("MaximumSizeX")
			removeProperty("MaximumSizeY")
			removeProperty("MenuItems")
			removeProperty("MinimizeBox")
			removeProperty("MinimumSizeX")
			removeProperty("MinimumSizeY")
			removeProperty("Opacity")
			removeProperty("ShowInTaskbar")
			removeProperty("SizeGripStyle")
			removeProperty("StartPosition")
			removeProperty("TabStop")
			removeProperty("TopMost")
			removeProperty("WindowState")
		Else
			' Assign back our original form border style before we got started.
			form.FormBorderStyle = origFormBorderStyle

			' Set all form properties.

			If form.AutoScale = True Then
				' Each block below stores a property only when the form differs from the default:
				' AutoScale True is removed, while False is stored as its bool name.
				removeProperty("AutoScale")
			Else
				setProperty("AutoScale", PD_WinTypeMgr.getBoolName(form.AutoScale))
			End If

			If form.AutoScroll = False Then
				removeProperty("AutoScroll")
			Else
				setProperty("AutoScroll", PD_WinTypeMgr.getBoolName(form.AutoScroll))
			End If

			If form.ControlBox = True Then
				removeProperty("ControlBox")
			Else
				setProperty("ControlBox", PD_WinTypeMgr.getBoolName(form.ControlBox))
			End If

			' The icon does not use the default test; the inherited setIconProperty handles it
			' here and again in saveControlUI.
			setIconProperty("Icon", form.Icon, True)

			If form.MaximizeBox = True Then
				removeProperty("MaximizeBox")
			Else
				setProperty("MaximizeBox", PD_WinTypeMgr.getBoolName(form.MaximizeBox))
			End If

			' Width and height are tested separately, so a maximum of 800 by 0 stores only
			' MaximumSizeX as "800".
			If form.MaximumSize.Width = 0 Then
				removeProperty("MaximumSizeX")
			Else
				setProperty("MaximumSizeX", form.MaximumSize.Width.ToString)
			End If

			If form.MaximumSize.Height = 0 Then
				removeProperty("MaximumSizeY")
			Else
				setProperty("MaximumSizeY", form.MaximumSize.Height.ToString)
			End If

			If form.MinimizeBox = True Then
				removeProperty("MinimizeBox")
			Else
				setProperty("MinimizeBox", PD_WinTypeMgr.getBoolName(form.MinimizeBox))
			End If

			If form.MinimumSize.Width = 0 Then
				removeProperty("MinimumSizeX")
			Else
				setProperty("MinimumSizeX", form.MinimumSize.Width.ToString)
			End If

			If form.MinimumSize.Height = 0 Then
				removeProperty("MinimumSizeY")
			Else
				setProperty("MinimumSizeY", form.MinimumSize.Height.ToString)
			End If

			' Compared with the parsed default, so an opacity of 1.0 is dropped and 0.5 is stored
			' through ToString as "0.5".
			If form.Opacity = CDbl(DEF_OPACITY) Then
				removeProperty("Opacity")
			Else
				setProperty("Opacity", form.Opacity.ToString)
			End If

			If form.ShowInTaskbar = True Then
				removeProperty("ShowInTaskbar")
			Else
				setProperty("ShowInTaskbar", PD_WinTypeMgr.getBoolName(form.ShowInTaskbar))
			End If

			If form.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Auto Then
				removeProperty("SizeGripStyle")
			Else
				setProperty("SizeGripStyle", PD_WinTypeMgr.getSizeGripStyleName(form.SizeGripStyle))
			End If

			' Start position and window state are compared by name, using the same PD_WinTypeMgr
			' names that get stored.
			If PD_WinTypeMgr.getFormStartPositionName(form.StartPosition) = DEF_START_POS Then
				removeProperty("StartPosition")
			Else
				setProperty("StartPosition", PD_WinTypeMgr.getFormStartPositionName(form.StartPosition))
			End If

			If form.TabStop = True Then
				removeProperty("TabStop")
			Else
				setProperty("TabStop", PD_WinTypeMgr.getBoolName(form.TabStop))
			End If

			If form.TopMost = False Then
				removeProperty("TopMost")
			Else
				setProperty("TopMost", PD_WinTypeMgr.getBoolName(form.TopMost))
			End If

			If PD_WinTypeMgr.getFormWindowStateName(form.WindowState) = DEF_WINDOW_STATE Then
				removeProperty("WindowState")
			Else
				setProperty("WindowState", PD_WinTypeMgr.getFormWindowStateName(form.WindowState))
			End If

			' Add back form menu properties.
			Dim propMenuItemStr As String
			' PD_MenuItemMgr serialises the whole menu into one string; a form without a Menu
			' gives an empty string, which removes MenuItems.
			If IsNothing(form.Menu) Then
				propMenuItemStr = ""
			Else
				propMenuItemStr = PD_MenuItemMgr.generateMenuPropertyFromMenu(form.Menu.MenuItems)
			End If

			If PD_WinFormTools.stringEmpty(propMenuItemStr) Then
				removeProperty("MenuItems")
			Else
				setProperty("MenuItems", propMenuItemStr)
			End If

			' Assign FormBorderStyle last, so other properties can be assigned first.
			If PD_WinTypeMgr.getFormBorderStyleName(form.FormBorderStyle) = DEF_BORDER_STYLE Then
				' The border style read here is the restored original, not the temporary Sizable
				' one.
				removeProperty("BorderStyle")
			Else
				setProperty("BorderStyle", PD_WinTypeMgr.getFormBorderStyleName(form.FormBorderStyle))
			End If
		End If

		' Callers passing False update the list without a repaint.
		If assignToUI = False Then
			Exit Sub
		End If

		Refresh()
	End Sub

	''' <summary>
	''' Writes the property list onto the attached form. Each form property found in m_propList is
	''' converted from its string; a missing one gets the same default that getDefPropValue reports,
	''' so the values dropped by setControl and saveControlUI come back as their defaults. Nothing
	''' is applied when no form is attached.
	''' </summary>
	Public Overrides Sub assignPropertiesToControl()
		Dim form As Form = m_control

		If IsNothing(form) = True Then
			Exit Sub
		End If

		' Define a menuItem manager object to handle menu application for this window.
		Dim menuItemMgr As PD_MenuItemMgr = New PD_MenuItemMgr()

		If IsNothing(menuItemMgr) = True Then
			Exit Sub
		End If

        ' The manager has to carry the click handler before buildMenuFromProperty runs further
        ' down, so the rebuilt menu items are wired to it.
        menuItemMgr.setMenuItemClickHandler(m_menuItemClickHandler)

		' Temporarily override our form's borderstyle to sizable.

		form.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

		' Allow our base widget manager to assign our properties.

		MyBase.assignPropertiesToControl()

		' Dereference our property values based on the defaults
		' provided in the button's property page.

		Dim propIndex As Integer
		Dim intValueX As Integer
		Dim intValueY As Integer

		' findPropertyIndex gives a negative index when the property is not in the list, which
		' selects the default branch.
		propIndex = findPropertyIndex("AutoScale")
		If propIndex >= 0 Then
			form.AutoScale = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			' Every Else branch in this method uses the same default as getDefPropValue; for
			' example, a missing AutoScale means True.
			form.AutoScale = True
		End If

		propIndex = findPropertyIndex("AutoScroll")
		If propIndex >= 0 Then
			form.AutoScroll = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.AutoScroll = False
		End If

		propIndex = findPropertyIndex("ControlBox")
		If propIndex >= 0 Then
			form.ControlBox = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.ControlBox = True
		End If

		' The inherited assignIconProperty applies the stored icon, given the form's current icon.
		assignIconProperty("Icon", form.Icon)

		propIndex = findPropertyIndex("MaximizeBox")
		If propIndex >= 0 Then
			form.MaximizeBox = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.MaximizeBox = True
		End If

		' Get the form's specified maximum size.

		propIndex = findPropertyIndex("MaximumSizeX")
		' The two sides are read separately and combined into one Size; a missing side becomes 0,
		' so a list holding only MaximumSizeY "600" gives a maximum of 0 by 600.
		If propIndex >= 0 Then
			intValueX = PD_WinTypeMgr.strToInt(m_propList(propIndex).value)
		Else
			intValueX = 0
		End If

		propIndex = findPropertyIndex("MaximumSizeY")
		If propIndex >= 0 Then
			intValueY = PD_WinTypeMgr.strToInt(m_propList(propIndex).value)
		Else
			intValueY = 0
		End If

		' Assign the form's specified maximum size.

		form.MaximumSize = New Size(intValueX, intValueY)

		propIndex = findPropertyIndex("MinimizeBox")
		If propIndex >= 0 Then
			form.MinimizeBox = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.MinimizeBox = True
		End If

		' Get the form's specified minimum size.

		propIndex = findPropertyIndex("MinimumSizeX")
		' Minimum size follows the same rule as maximum size: each side is read on its own and a
		' missing side becomes 0.
		If propIndex >= 0 Then
			intValueX = PD_WinTypeMgr.strToInt(m_propList(propIndex).value)
		Else
			intValueX = 0
		End If

		propIndex = findPropertyIndex("MinimumSizeY")
		If propIndex >= 0 Then
			intValueY = PD_WinTypeMgr.strToInt(m_propList(propIndex).value)
		Else
			intValueY = 0
		End If

		' Assign the form's specified minimum size.

		form.MinimumSize = New Size(intValueX, intValueY)

		propIndex = findPropertyIndex("Opacity")
		If propIndex >= 0 Then
			' The stored text is parsed with CDbl, the same conversion used for the default.
			form.Opacity = CDbl(m_propList(propIndex).value)
		Else
			form.Opacity = CDbl(DEF_OPACITY)
		End If

		propIndex = findPropertyIndex("ShowInTaskbar")
		If propIndex >= 0 Then
			form.ShowInTaskbar = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.ShowInTaskbar = True
		End If

		propIndex = findPropertyIndex("SizeGripStyle")
		If propIndex >= 0 Then
			form.SizeGripStyle = PD_WinTypeMgr.getSizeGripStyleFromName(m_propList(propIndex).value)
		Else
			form.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Auto
		End If

		propIndex = findPropertyIndex("StartPosition")
		If propIndex >= 0 Then
			form.StartPosition = PD_WinTypeMgr.getFormStartPositionFromName(m_propList(propIndex).value)
		Else
			' Defaults for start position and window state go through the same name conversion as
			' stored values.
			form.StartPosition = PD_WinTypeMgr.getFormStartPositionFromName(DEF_START_POS)
		End If

		propIndex = findPropertyIndex("TabStop")
		If propIndex >= 0 Then
			form.TabStop = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.TabStop = True
		End If

		propIndex = findPropertyIndex("TopMost")
		If propIndex >= 0 Then
			form.TopMost = PD_WinTypeMgr.getBoolFromName(m_propList(propIndex).value)
		Else
			form.TopMost = False
		End If

		propIndex = findPropertyIndex("WindowState")
		If propIndex >= 0 Then
			form.WindowState = PD_WinTypeMgr.getFormWindowStateFromName(m_propList(propIndex).value)
		Else
			form.WindowState = PD_WinTypeMgr.getFormWindowStateFromName(DEF_WINDOW_STATE)
		End If

		' Add back form menu properties.

		propIndex = findPropertyIndex("MenuItems")
		' When MenuItems is absent the builder still runs, with an empty string, so the form's
		' menu always passes through buildMenuFromProperty.
		If propIndex >= 0 Then
			PD_MenuItemMgr.buildMenuFromProperty(menuItemMgr, form, m_propList(propIndex).value)
		Else
			PD_MenuItemMgr.buildMenuFromProperty(menuItemMgr, form, "")
		End If

		' Assign FormBorderStyle last, so other properties can be assigned first.

		propIndex = findPropertyIndex("BorderStyle")
		' Applied after every other property and after the temporary Sizable override, so the form
		' ends with the stored style, or Sizable when none is stored.
		If propIndex >= 0 Then
			form.FormBorderStyle = PD_WinTypeMgr.getFormBorderStyleFromName(m_propList(propIndex).value)
		Else
			form.FormBorderStyle = PD_WinTypeMgr.getFormBorderStyleFromName(DEF_BORDER_STYLE)
		End If
	End Sub

	''' <summary>
	''' Refreshes the property list from the form after the user has edited it. Returns False when
	''' no form is attached or the base save fails. Otherwise it rewrites each form-specific
	''' property, keeping only values that differ from their defaults, and returns True.
	''' </summary>
	Public Overrides Function saveControlUI() As Boolean
		Dim form As Form = m_control

		If IsNothing(form) = True Then
			Return False
		End If

		' Temporarily define our form's border style to sizable, so
		' we get correct width/height values when determining
		' visible form area.

		Dim oldFormBorderStyle As System.Windows.Forms.FormBorderStyle = form.FormBorderStyle
		form.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

		' Save visible properties first. Properties not directly visible
		' may be adjusted as a result of visible properties being changed.
		Dim baseRet As Boolean = MyBase.saveControlUI()

		' Restored before the base result is checked, so the form gets its real border style back
		' on both the failure and the success path.
		form.FormBorderStyle = oldFormBorderStyle

		' If we failed the MyBase test, then we've already reset our "invalid" form to a valid
		' state. So in this case, just exit.

		If baseRet = False Then
			Return False
		End If

		' OK, base properties passed, and our old form has been reset. Time to handle properties unique to this widget.
		' Check optional properties to see if the user set them. If not, get rid of their associated properties.

		If form.AutoScale = True Then
			' Only a non-default value can reach the Else branch, so literal strings are enough:
			' AutoScale is stored only as "FALSE" and AutoScroll only as "TRUE".
			removeProperty("AutoScale")
		Else
			setProperty("AutoScale", "FALSE")
		End If

		If form.AutoScroll = False Then
			removeProperty("AutoScroll")
		Else
			setProperty("AutoScroll", "TRUE")
		End If

		' The border was restored above, so the name saved here is the form's real style rather
		' than the temporary Sizable one.
		If PD_WinTypeMgr.getFormBorderStyleName(form.FormBorderStyle) = DEF_BORDER_STYLE Then
			removeProperty("BorderStyle")
		Else
			setProperty("BorderStyle", PD_WinTypeMgr.getFormBorderStyleName(form.FormBorderStyle))
		End If

		If form.ControlBox = True Then
			removeProperty("ControlBox")
		Else
			setProperty("ControlBox", "FALSE")
		End If

		' As in setControl, the icon is recorded by the inherited setIconProperty rather than by a
		' default test.
		setIconProperty("Icon", form.Icon, True)

		If form.MaximizeBox = True Then
			removeProperty("MaximizeBox")
		Else
			setProperty("MaximizeBox", "FALSE")
		End If

		If form.MaximumSize.Width = 0 Then
			removeProperty("MaximumSizeX")
		Else
			setProperty("MaximumSizeX", form.MaximumSize.Width.ToString)
		End If

		If form.MaximumSize.Height = 0 Then
			removeProperty("MaximumSizeY")
		Else
			setProperty("MaximumSizeY", form.MaximumSize.Height.ToString)
		End If

		' Add back form menu properties.
		Dim propMenuItemStr As String
		' Same serialisation as in setControl, so a menu edited on the form is saved back as one
		' string.
		If IsNothing(form.Menu) Then
			propMenuItemStr = ""
		Else
			propMenuItemStr = PD_MenuItemMgr.generateMenuPropertyFromMenu(form.Menu.MenuItems)
		End If

		If PD_WinFormTools.stringEmpty(propMenuItemStr) Then
			removeProperty("MenuItems")
		Else
			setProperty("MenuItems", propMenuItemStr)
		End If

		If form.MinimizeBox = True Then
			removeProperty("MinimizeBox")
		Else
			setProperty("MinimizeBox", "FALSE")
		End If

		If form.MinimumSize.Width = 0 Then
			removeProperty("MinimumSizeX")
		Else
			setProperty("MinimumSizeX", form.MinimumSize.Width.ToString)
		End If

		If form.MinimumSize.Height = 0 Then
			removeProperty("MinimumSizeY")
		Else
			setProperty("MinimumSizeY", form.MinimumSize.Height.ToString)
		End If

		If form.Opacity = CDbl(DEF_OPACITY) Then
			removeProperty("Opacity")
		Else
			setProperty("Opacity", form.Opacity.ToString)
		End If

		If form.ShowInTaskbar = True Then
			removeProperty("ShowInTaskbar")
		Else
			setProperty("ShowInTaskbar", "FALSE")
		End If

		' The size grip is compared by name here, while setControl compares the enum with Auto;
		' both drop the Auto default.
		If PD_WinTypeMgr.getSizeGripStyleName(form.SizeGripStyle) = DEF_SIZEGRIP_STYLE Then
			removeProperty("SizeGripStyle")
		Else
			setProperty("SizeGripStyle", PD_WinTypeMgr.getSizeGripStyleName(form.SizeGripStyle))
		End If

		If PD_WinTypeMgr.getFormStartPositionName(form.StartPosition) = DEF_START_POS Then
			removeProperty("StartPosition")
		Else
			setProperty("StartPosition", PD_WinTypeMgr.getFormStartPositionName(form.StartPosition))
		End If

		If form.TabStop = True Then
			removeProperty("TabStop")
		Else
			setProperty("TabStop", "FALSE")
		End If

		If form.TopMost = False Then
			removeProperty("TopMost")
		Else
			setProperty("TopMost", "TRUE")
		End If

		' Reached only after the base save succeeded.
		Return True
	End Function

	''' <summary>
	''' Reads one property by name from the live form into value, returning True when the name is
	''' handled. The base class is asked first, so any name it answers never reaches the code below.
	''' No attached form returns False with value untouched; an unknown name returns False with
	''' value set to an empty string. args is used only by the MenuItem queries, to pick one menu
	''' item.
	''' </summary>
	Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
		If MyBase.getDynamicPropertyValue(name, args, value) = True Then
			Return True
		End If

		Dim form As Form = m_control

		If IsNothing(form) = True Then
			Return False
		End If

		Dim iconHandle As Integer

		If name = "AutoScale" Then
			value = PD_WinTypeMgr.getBoolName(form.AutoScale)
			Return True
		End If

		If name = "AutoScroll" Then
			value = PD_WinTypeMgr.getBoolName(form.AutoScroll)
			Return True
		End If

		If name = "BorderStyle" Then
			value = PD_WinTypeMgr.getFormBorderStyleName(form.FormBorderStyle)
			Return True
		End If

		If name = "ControlBox" Then
			value = PD_WinTypeMgr.getBoolName(form.ControlBox)
			Return True
		End If

		If name = "Icon" Then
			' Get the handle of the object in our icon depository.

			If IsNothing(form.Icon) = True Then
				' -1 marks a form with no icon, the same value getDefPropValue gives for Icon.
				iconHandle = -1
			Else
				' An icon is reported as its handle in the owning window's icon depository, not as
				' the image itself.
				iconHandle = m_form.getIconHandleFromIconDepository(form.Icon)
			End If

			value = CStr(PD_WinTypeMgr.strToInt(CStr(iconHandle)))

			Return True
		End If

		If name = "MaximizeBox" Then
			value = PD_WinTypeMgr.getBoolName(form.MaximizeBox)
			Return True
		End If

		If name = "MaximumSizeX" Then
			value = form.MaximumSize.Width.ToString
			Return True
		End If

		If name = "MaximumSizeY" Then
			value = form.MaximumSize.Height.ToString
			Return True
		End If

		' "MenuItem<field>" properties alter specific properties based on the
		' specific menuItem string that is passed to us.

		If name = "MenuItemChecked" Then
			' Without a menu, any menu item reads as "FALSE" instead of failing on the missing
			' menu.
			If IsNothing(form.Menu) = True Then
				value = "FALSE"
			Else
				value = PD_WinTypeMgr.getBoolName(PD_MenuItemMgr.getMenuItemChecked(args, form.Menu.MenuItems))
			End If

			Return True
		End If

		If name = "MenuItemEnabled" Then
			If IsNothing(form.Menu) = True Then
				value = "FALSE"
			Else
				value = PD_WinTypeMgr.getBoolName(PD_MenuItemMgr.getMenuItemEnabled(args, form.Menu.MenuItems))
			End If

			Return True
		End If

		If name = "MenuItems" Then
			If IsNothing(form.Menu) = True Then
				value = ""
			Else
				' Serialised the same way as the stored MenuItems property, so the result can be
				' passed back to setDynamicPropertyValue to rebuild the menu.
				value = PD_MenuItemMgr.generateMenuPropertyFromMenu(form.Menu.MenuItems)
			End If

			Return True
		End If

		If name = "MenuItemVisible" Then
			If IsNothing(form.Menu) = True Then
				value = "FALSE"
			Else
				value = PD_WinTypeMgr.getBoolName(PD_MenuItemMgr.getMenuItemVisible(args, form.Menu.MenuItems))
			End If

			Return True
		End If

		If name = "MinimizeBox" Then
			value = PD_WinTypeMgr.getBoolName(form.MinimizeBox)
			Return True
		End If

		If name = "MinimumSizeX" Then
			value = form.MinimumSize.Width.ToString
			Return True
		End If

		If name = "MinimumSizeY" Then
			value = form.MinimumSize.Height.ToString
			Return True
		End If

		If name = "Opacity" Then
			value = form.Opacity.ToString
			Return True
		End If

		If name = "ShowInTaskbar" Then
			value = PD_WinTypeMgr.getBoolName(form.ShowInTaskbar)
			Return True
		End If

		If name = "SizeGripStyle" Then
			value = PD_WinTypeMgr.getSizeGripStyleName(form.SizeGripStyle)
			Return True
		End If

		If name = "StartPosition" Then
			value = PD_WinTypeMgr.getFormStartPositionName(form.StartPosition)
			Return True
		End If

		If name = "TabStop" Then
			value = PD_WinTypeMgr.getBoolName(form.TabStop)
			Return True
		End If

		If name = "TopMost" Then
			value = PD_WinTypeMgr.getBoolName(form.TopMost)
			Return True
		End If

		If name = "WindowState" Then
			value = PD_WinTypeMgr.getFormWindowStateName(form.WindowState)
			Return True
		End If

		value = ""
		Return False
	End Function

    ''' <summary>
    ''' Applies one named property to the live form from its string value. The base class gets the
    ''' first chance, and only names it declines reach the form code. Returns True when the name was
    ''' handled, and False for an unknown name, for no attached form, or when a conversion or
    ''' assignment throws.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        If MyBase.setDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If

        Dim form As Form = m_control

        If IsNothing(form) = True Then
            Return False
        End If

		' Define a menuItem manager object to handle menu application for this window.

		Dim menuItemMgr As PD_MenuItemMgr = New PD_MenuItemMgr()

		If IsNothing(menuItemMgr) = True Then
			Return False
		End If

        ' The handler is attached before any branch runs, since the MenuItems branch rebuilds the
        ' menu through this manager.
        menuItemMgr.setMenuItemClickHandler(m_menuItemClickHandler)

		Try
			If name = "AutoScale" Then
				form.AutoScale = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "AutoScroll" Then
				form.AutoScroll = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "BorderStyle" Then
				form.FormBorderStyle = PD_WinTypeMgr.getFormBorderStyleFromName(value)
				Return True
			End If

			If name = "ControlBox" Then
				form.ControlBox = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "Icon" Then
				' An empty value clears the icon. Any other value is used as an icon file path and
				' loaded only when isValidIconFile accepts it; True is returned in both cases.
				If PD_WinFormTools.stringEmpty(value) = True Then
					form.Icon = Nothing
				Else
					' Load the suggested icon.
					If PD_WinFormTools.isValidIconFile(value, True) = True Then
						form.Icon = New System.Drawing.Icon(value)
					End If
				End If

				Return True
			End If

			If name = "MaximizeBox" Then
				form.MaximizeBox = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "MaximumSizeX" Then
				' Only one side of the size changes and the other is kept: with a maximum of 800
				' by 600, setting MaximumSizeX to "1024" gives 1024 by 600.
				Dim oldValueY As Integer = form.MaximumSize.Height
				form.MaximumSize = New Size(PD_WinTypeMgr.strToInt(value), oldValueY)
				Return True
			End If

			If name = "MaximumSizeY" Then
				Dim oldValueX As Integer = form.MaximumSize.Width
				form.MaximumSize = New Size(oldValueX, PD_WinTypeMgr.strToInt(value))
				Return True
			End If

			' "MenuItem<field>" properties alter specific properties based on the
			' specific menuItem string that is passed to us.

			If name = "MenuItemChecked" Then
				' Without a menu the change is skipped, yet the name still counts as handled and
				' True is returned.
				If IsNothing(form.Menu) = False Then
					PD_MenuItemMgr.setMenuItemChecked(args, PD_WinTypeMgr.getBoolFromName(value), form.Menu.MenuItems)
				End If

				Return True
			End If

			If name = "MenuItemEnabled" Then
				If IsNothing(form.Menu) = False Then
					PD_MenuItemMgr.setMenuItemEnabled(args, PD_WinTypeMgr.getBoolFromName(value), form.Menu.MenuItems)
				End If

				Return True
			End If

			If name = "MenuItems" Then
				' The whole menu is rebuilt from the property string through a manager that
				' already carries the click handler.
				PD_MenuItemMgr.buildMenuFromProperty(menuItemMgr, form, value)
				Return True
			End If

			If name = "MenuItemVisible" Then
				If IsNothing(form.Menu) = False Then
					PD_MenuItemMgr.setMenuItemVisible(args, PD_WinTypeMgr.getBoolFromName(value), form.Menu.MenuItems)
				End If

				Return True
			End If

			If name = "MinimizeBox" Then
				form.MinimizeBox = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "MinimumSizeX" Then
				' Same rule as the maximum size: setting MinimumSizeX keeps the current minimum
				' height.
				Dim oldValueY As Integer = form.MinimumSize.Height
				form.MinimumSize = New Size(PD_WinTypeMgr.strToInt(value), oldValueY)
				Return True
			End If

			If name = "MinimumSizeY" Then
				Dim oldValueX As Integer = form.MinimumSize.Width
				form.MinimumSize = New Size(oldValueX, PD_WinTypeMgr.strToInt(value))
				Return True
			End If

			If name = "Opacity" Then
				' CDbl throws on text it cannot parse; the Catch below turns that into a False
				' return.
				form.Opacity = CDbl(value)
				Return True
			End If

			If name = "ShowInTaskbar" Then
				form.ShowInTaskbar = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "SizeGripStyle" Then
				form.SizeGripStyle = PD_WinTypeMgr.getSizeGripStyleFromName(value)
				Return True
			End If

			If name = "StartPosition" Then
				form.StartPosition = PD_WinTypeMgr.getFormStartPositionFromName(value)
				Return True
			End If

			If name = "TabStop" Then
				form.TabStop = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "TopMost" Then
				form.TopMost = PD_WinTypeMgr.getBoolFromName(value)
				Return True
			End If

			If name = "WindowState" Then
				form.WindowState = PD_WinTypeMgr.getFormWindowStateFromName(value)
				Return True
			End If
		Catch ex As Exception

			' Ignore all errors as errors are expected in the normal flow
			' of things.

		End Try

        ' Reached for names not handled above and for any exception caught during conversion or
        ' assignment.
        Return False
    End Function

#Region " PD_PropEditWrapper         ("
	''' <summary>
	''' Form-derived proxy that the property grid inspects instead of the edited form. Each property
	''' shadows the Form property of the same name and reads or writes the wrapped form.
	''' Browsable(False) members are hidden from the grid and pass values straight through.
	''' Browsable ones record each real change as an undoable edit on the owning PD_WinForm and then
	''' repaint it.
	''' </summary>
	Private Class PD_PropEditWrapper
		Inherits Form

		''' <summary>
		''' All three references start as Nothing and are set only when every argument is non-null,
		''' so one missing argument leaves the wrapper holding no references at all.
		''' </summary>
		Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As Form)
			MyBase.New()

			m_form = Nothing
			m_widgetMgr = Nothing
			m_widget = Nothing

			If IsNothing(form) = True Then
				Exit Sub
			End If

			If IsNothing(widgetMgr) = True Then
				Exit Sub
			End If

			If IsNothing(widget) = True Then
				Exit Sub
			End If

			m_form = form
			m_widgetMgr = widgetMgr
			m_widget = widget
		End Sub

		' Hide properties we don't want to appear in the property descriptors for a Form
		' requiring code support by the widget manager.

		<System.ComponentModel.Browsable(False)> Public Shadows Property AcceptButton() As System.Windows.Forms.IButtonControl
			Get
				' Hidden properties such as this one forward directly to the wrapped form and
				' record no undo step.
				Return m_widget.AcceptButton
			End Get
			Set(ByVal Value As System.Windows.Forms.IButtonControl)
				m_widget.AcceptButton = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property AccessibleDescription() As String
			Get
				Return m_widget.AccessibleDescription
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleDescription = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property AccessibleName() As String
			Get
				Return m_widget.AccessibleName
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleName = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property AccessibleRole() As String
			Get
				' AccessibleRole is exposed as text holding the enum's integer value, and the
				' setter converts it back with CInt.
				Return CStr(m_widget.AccessibleRole)
			End Get
			Set(ByVal Value As String)
				m_widget.AccessibleRole = CType(CInt(Value), System.Windows.Forms.AccessibleRole)
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property AllowDrop() As Boolean
			Get
				Return m_widget.AllowDrop
			End Get
			Set(ByVal Value As Boolean)
				m_widget.AllowDrop = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
			Get
				Return m_widget.Anchor
			End Get
			Set(ByVal Value As System.Windows.Forms.AnchorStyles)
				m_widget.Anchor = Value
			End Set
		End Property

		''' <summary>
		''' Setter pattern shared by most browsable properties: skip when unchanged, read the old
		''' value through the widget manager under the stored property name, assign, read the new
		''' value the same way, then record both with addEditPropCommand and repaint the window.
		''' Reading through getDynamicPropertyValue keeps undo data in the same string form as the
		''' stored properties.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property AutoScale() As Boolean
			Get
				Return m_widget.AutoScale
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.AutoScale.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "AutoScale"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.AutoScale = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Same recording pattern as AutoScale, under the property name AutoScroll.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property AutoScroll() As Boolean
			Get
				Return m_widget.AutoScroll
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.AutoScroll.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "AutoScroll"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.AutoScroll = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property AutoScrollMargin() As System.Drawing.Size
			Get
				Return m_widget.AutoScrollMargin
			End Get
			Set(ByVal Value As System.Drawing.Size)
				m_widget.AutoScrollMargin = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property AutoScrollMinSize() As System.Drawing.Size
			Get
				Return m_widget.AutoScrollMinSize
			End Get
			Set(ByVal Value As System.Drawing.Size)
				m_widget.AutoScrollMinSize = Value
			End Set
		End Property

		''' <summary>
		''' Colors are recorded as the strings the widget manager reports for BackColor, not as
		''' Color values.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property BackColor() As System.Drawing.Color
			Get
				Return m_widget.BackColor
			End Get
			Set(ByVal Value As System.Drawing.Color)
				If m_widget.BackColor.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "BackColor"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.BackColor = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' The getter reports Nothing when the form shows the designer's default background image.
		''' The setter compares by reference and records the image's depository handle rather than
		''' the image. A new image that is not the default is added to the depository first, and a
		''' Nothing value puts a grid image from a freshly made PD_WinForm back as the background.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property BackgroundImage() As System.Drawing.Image
			Get
				If PD_WinForm.imageIsDefBackgroundImage(m_widget.BackgroundImage) = True Then
					Return Nothing
				End If

				Return m_widget.BackgroundImage
			End Get
			Set(ByVal Value As System.Drawing.Image)
				If m_widget.BackgroundImage Is Value Then

					' Skip the rest of this if we don't have a change.

				Else
					' We have a change. Load a watermark if we have one.

					Dim propName(1) As String
					Dim propValue(1) As String
					Dim propNewValue(1) As String
					Dim handle As Integer

					propName(0) = "BackgroundImage"

					' Save the old value.

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propValue(0))

					' Add the image to the collection.

					handle = m_form.getImageHandleFromImageDepository(Value)

					' A negative handle means the image is not in the depository yet; the default
					' background image is never added, so its handle stays negative.
					If handle < 0 Then
						' Only add the image to the image depository if the image is an image
						' other than the default background image.

						If PD_WinForm.imageIsDefBackgroundImage(Value) = False Then
							handle = m_form.addImageToImageDepository(Value)
						End If
					End If

					' Perform the assignment for our watermark.

					propNewValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(handle)))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propValue, propNewValue, 1)

					If IsNothing(Value) = True Then
						Dim winForm As PD_WinForm = New PD_WinForm()

						m_widget.BackgroundImage = winForm.getGridImage()
					Else
						m_widget.BackgroundImage = Value
					End If

					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Recorded under the property name BorderStyle, the name used in the stored list and in
		''' getDynamicPropertyValue.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property FormBorderStyle() As System.Windows.Forms.FormBorderStyle
			Get
				Return m_widget.FormBorderStyle
			End Get
			Set(ByVal Value As System.Windows.Forms.FormBorderStyle)
				If m_widget.FormBorderStyle.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "BorderStyle"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.FormBorderStyle = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property CancelButton() As System.Windows.Forms.IButtonControl
			Get
				Return m_widget.CancelButton
			End Get
			Set(ByVal Value As System.Windows.Forms.IButtonControl)
				m_widget.CancelButton = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property CausesValidation() As Boolean
			Get
				Return m_widget.CausesValidation
			End Get
			Set(ByVal Value As Boolean)
				m_widget.CausesValidation = Value
			End Set
		End Property

		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property ControlBox() As Boolean
			Get
				Return m_widget.ControlBox
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.ControlBox.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "ControlBox"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.ControlBox = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
			Get
				Return m_widget.ContextMenu
			End Get
			Set(ByVal Value As System.Windows.Forms.ContextMenu)
				m_widget.ContextMenu = Value
			End Set
		End Property

		''' <summary>
		''' The getter rebuilds the cursor from the type string kept by PD_WidgetMgr rather than
		''' returning the form's Cursor. The setter updates both the real cursor and that string
		''' before reading the new value, so the recorded value reflects both.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return PD_WinTypeMgr.getCursorFromName(PD_WidgetMgr.getCursorTypeStr(m_widget))
			End Get
			Set(ByVal Value As System.Windows.Forms.Cursor)
				If m_widget.Cursor.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "Cursor"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))

					m_widget.Cursor = Value
					PD_WidgetMgr.setCursorTypeStr(m_widget, PD_WinTypeMgr.getCursorName(Value))

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' The setter is empty, so the grid can read the bindings but any assignment is dropped.
		''' </summary>
		<System.ComponentModel.Browsable(False)> Public Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
			Get
				Return m_widget.DataBindings
			End Get
			Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property DialogResult() As System.Windows.Forms.DialogResult
			Get
				Return m_widget.DialogResult
			End Get
			Set(ByVal Value As System.Windows.Forms.DialogResult)
				m_widget.DialogResult = Value
			End Set
		End Property

		''' <summary>
		''' Docking can move and resize the form, so the edit records PosX, PosY, SizeX and SizeY
		''' along with Dock, five values in one command that a single undo restores together.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property Dock() As System.Windows.Forms.DockStyle
			Get
				Return m_widget.Dock
			End Get
			Set(ByVal Value As System.Windows.Forms.DockStyle)
				If m_widget.Dock.Equals(Value) = False Then
					Dim propName(5) As String
					Dim oldValues(5) As String
					Dim newValues(5) As String

					propName(0) = "Dock"
					propName(1) = "PosX"
					propName(2) = "PosY"
					propName(3) = "SizeX"
					propName(4) = "SizeY"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldValues(1))
					m_widgetMgr.getDynamicPropertyValue(propName(2), Nothing, oldValues(2))
					m_widgetMgr.getDynamicPropertyValue(propName(3), Nothing, oldValues(3))
					m_widgetMgr.getDynamicPropertyValue(propName(4), Nothing, oldValues(4))

					m_widget.Dock = Value

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newValues(1))
					m_widgetMgr.getDynamicPropertyValue(propName(2), Nothing, newValues(2))
					m_widgetMgr.getDynamicPropertyValue(propName(3), Nothing, newValues(3))
					m_widgetMgr.getDynamicPropertyValue(propName(4), Nothing, newValues(4))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 5)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Like DataBindings, readable only: the empty setter discards assignments.
		''' </summary>
		<System.ComponentModel.Browsable(False)> Public Shadows Property DockPadding() As System.Windows.Forms.ScrollableControl.DockPaddingEdges
			Get
				Return m_widget.DockPadding
			End Get
			Set(ByVal Value As System.Windows.Forms.ScrollableControl.DockPaddingEdges)
			End Set
		End Property

		''' <summary>
		''' Uses PD_WidgetMgr's stored enabled state rather than the form's Enabled property, and
		''' writes the old and new values directly as "TRUE" or "FALSE" instead of asking the widget
		''' manager for them.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property Enabled() As Boolean
			Get
				Return PD_WidgetMgr.isEnabledControl(m_widget)
			End Get
			Set(ByVal Value As Boolean)
				If PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "Enabled"

					If PD_WidgetMgr.isEnabledControl(m_widget) = True Then
						oldValues(0) = "TRUE"
					Else
						oldValues(0) = "FALSE"
					End If
					PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
					If PD_WidgetMgr.isEnabledControl(m_widget) = True Then
						newValues(0) = "TRUE"
					Else
						newValues(0) = "FALSE"
					End If

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property Font() As System.Drawing.Font
			Get
				Return m_widget.Font
			End Get
			Set(ByVal Value As System.Drawing.Font)
				' Font changes are detected with Equals, so assigning an equal font records
				' nothing.
				If m_widget.Font.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "Font"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.Font = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property ForeColor() As System.Drawing.Color
			Get
				Return m_widget.ForeColor
			End Get
			Set(ByVal Value As System.Drawing.Color)
				If m_widget.ForeColor.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "ForeColor"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.ForeColor = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property HelpButton() As Boolean
			Get
				Return m_widget.HelpButton
			End Get
			Set(ByVal Value As Boolean)
				m_widget.HelpButton = Value
			End Set
		End Property

		''' <summary>
		''' Icon edits are recorded as depository handles. An old value that reads back empty is
		''' recorded as -1, the no-icon handle. The new icon is assigned first and then looked up; a
		''' new icon that is not the default is added to the depository to obtain a handle.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property Icon() As System.Drawing.Icon
			Get
				Return m_widget.Icon
			End Get
			Set(ByVal Value As System.Drawing.Icon)

				' Look for a change in the form's icon. If we have one, then add the revised icon
				' to our icon depository.

				If m_widget.Icon Is Value Then
				Else
					Dim propName(1) As String
					Dim propValue(1) As String
					Dim propNewValue(1) As String
					Dim handle As Integer

					propName(0) = "Icon"

					' Save the old value.

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, propValue(0))
					If PD_WinFormTools.stringEmpty(propValue(0)) = True Then
						propValue(0) = CStr(-1)
					End If

					' Add the icon to the collection.

					m_widget.Icon = Value
					handle = m_form.getIconHandleFromIconDepository(Value)

					' A negative handle means the icon is not in the depository; a default icon is
					' not added, so its recorded handle stays negative.
					If handle < 0 Then
						' Add the Icon to the Icon depository ONLY if the change is not the
						' default control icon.

						If PD_WinTools.iconIsDefault(Value) = False Then
							handle = m_form.addIconToIconDepository(Value)
						End If
					End If

					' Perform the assignment for our icon.

					propNewValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(handle)))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, propValue, propNewValue, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
			Get
				Return m_widget.ImeMode
			End Get
			Set(ByVal Value As System.Windows.Forms.ImeMode)
				m_widget.ImeMode = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property IsMdiContainer() As Boolean
			Get
				Return m_widget.IsMdiContainer
			End Get
			Set(ByVal Value As Boolean)
				m_widget.IsMdiContainer = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property KeyPreview() As Boolean
			Get
				Return m_widget.KeyPreview
			End Get
			Set(ByVal Value As Boolean)
				m_widget.KeyPreview = Value
			End Set
		End Property

		''' <summary>
		''' Location is split into PosX and PosY to match the two stored properties, and the count
		''' passed is 2.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property Location() As System.Drawing.Point
			Get
				Return m_widget.Location
			End Get
			Set(ByVal Value As System.Drawing.Point)
				If m_widget.Location.Equals(Value) = False Then
					Dim propName(2) As String
					Dim oldValues(2) As String
					Dim newValues(1) As String

					propName(0) = "PosX"
					propName(1) = "PosY"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldValues(1))

					m_widget.Location = Value

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newValues(1))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 2)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property MaximizeBox() As Boolean
			Get
				Return m_widget.MaximizeBox
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.MaximizeBox.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "MaximizeBox"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.MaximizeBox = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Both sides are recorded in one command, so a single undo restores MaximumSizeX and
		''' MaximumSizeY together.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property MaximumSize() As System.Drawing.Size
			Get
				Return m_widget.MaximumSize
			End Get
			Set(ByVal Value As System.Drawing.Size)
				If m_widget.MaximumSize.Equals(Value) = False Then
					Dim propName(2) As String
					Dim oldValues(2) As String
					Dim newValues(1) As String

					propName(0) = "MaximumSizeX"
					propName(1) = "MaximumSizeY"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldValues(1))

					m_widget.MaximumSize = Value

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newValues(1))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 2)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' The menu object itself is hidden; the widget manager handles menus as the MenuItems
		''' string instead.
		''' </summary>
		<System.ComponentModel.Browsable(False)> Public Shadows Property Menu() As System.Windows.Forms.MainMenu
			Get
				Return m_widget.Menu
			End Get
			Set(ByVal Value As System.Windows.Forms.MainMenu)
				m_widget.Menu = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property MinimizeBox() As Boolean
			Get
				Return m_widget.MinimizeBox
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.MinimizeBox.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "MinimizeBox"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.MinimizeBox = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Recorded as MinimumSizeX and MinimumSizeY in one command, like the maximum size.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property MinimumSize() As System.Drawing.Size
			Get
				Return m_widget.MinimumSize
			End Get
			Set(ByVal Value As System.Drawing.Size)
				If m_widget.MinimumSize.Equals(Value) = False Then
					Dim propName(2) As String
					Dim oldValues(2) As String
					Dim newValues(1) As String

					propName(0) = "MinimumSizeX"
					propName(1) = "MinimumSizeY"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldValues(1))

					m_widget.MinimumSize = Value

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newValues(1))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 2)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Opacity is compared with Double.Equals, so only an exact change in value is recorded.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property Opacity() As Double
			Get
				Return m_widget.Opacity
			End Get
			Set(ByVal Value As Double)
				If m_widget.Opacity.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "Opacity"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.Opacity = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
			Get
				Return m_widget.RightToLeft
			End Get
			Set(ByVal Value As System.Windows.Forms.RightToLeft)
				m_widget.RightToLeft = Value
			End Set
		End Property

		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property ShowInTaskbar() As Boolean
			Get
				Return m_widget.ShowInTaskbar
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.ShowInTaskbar.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "ShowInTaskbar"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.ShowInTaskbar = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Size is split into SizeX and SizeY, matching the stored properties, with a count of 2.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property Size() As System.Drawing.Size
			Get
				Return m_widget.Size
			End Get
			Set(ByVal Value As System.Drawing.Size)
				If m_widget.Size.Equals(Value) = False Then
					Dim propName(2) As String
					Dim oldValues(2) As String
					Dim newValues(1) As String

					propName(0) = "SizeX"
					propName(1) = "SizeY"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, oldValues(1))

					m_widget.Size = Value

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))
					m_widgetMgr.getDynamicPropertyValue(propName(1), Nothing, newValues(1))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 2)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Recorded under SizeGripStyle with the name string the widget manager reports.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property SizeGripStyle() As System.Windows.Forms.SizeGripStyle
			Get
				Return m_widget.SizeGripStyle
			End Get
			Set(ByVal Value As System.Windows.Forms.SizeGripStyle)
				If m_widget.SizeGripStyle.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "SizeGripStyle"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.SizeGripStyle = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Recorded under StartPosition with the name string the widget manager reports.
		''' </summary>
		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property StartPosition() As System.Windows.Forms.FormStartPosition
			Get
				Return m_widget.StartPosition
			End Get
			Set(ByVal Value As System.Windows.Forms.FormStartPosition)
				If m_widget.StartPosition.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "StartPosition"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.StartPosition = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Tab order changes are recorded through the TabIndex property name like any other single
		''' value.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property TabIndex() As Integer
			Get
				Return m_widget.TabIndex
			End Get
			Set(ByVal Value As Integer)
				If m_widget.TabIndex.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "TabIndex"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.TabIndex = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property TabStop() As Boolean
			Get
				Return m_widget.TabStop
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.TabStop.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "TabStop"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.TabStop = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property Tag() As Object
			Get
				Return m_widget.Tag
			End Get
			Set(ByVal Value As Object)
				m_widget.Tag = Value
			End Set
		End Property

		''' <summary>
		''' Text is compared with String.Equals, so a change only in letter case still counts as a
		''' change and is recorded.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property Text() As String
			Get
				Return m_widget.Text
			End Get
			Set(ByVal Value As String)
				If m_widget.Text.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "Text"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.Text = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' A Form has no tool tip property of its own; the text lives in the widget manager and is
		''' read and written through its dynamic property calls. The new value is recorded exactly
		''' as given rather than read back.
		''' </summary>
		<System.ComponentModel.DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component"), AlwaysVisible(), System.ComponentModel.CategoryAttribute("Behavior"), System.ComponentModel.Browsable(True)> Public Shadows Property ToolTip() As String
			Get
				Dim toolTipText As String = Nothing
				m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, toolTipText)
				Return toolTipText
			End Get
			Set(ByVal Value As String)
				Dim oldToolTipText As String = Nothing
				m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldToolTipText)

				' The Visual Basic <> operator treats Nothing and an empty string as equal, so
				' clearing a tool tip that was never set records nothing.
				If oldToolTipText <> Value Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "ToolTip"

					oldValues(0) = oldToolTipText

					m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)

					newValues(0) = Value

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<AlwaysVisible(), System.ComponentModel.Browsable(True)> Public Shadows Property TopMost() As Boolean
			Get
				Return m_widget.TopMost
			End Get
			Set(ByVal Value As Boolean)
				If m_widget.TopMost.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "TopMost"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.TopMost = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> Public Shadows Property TransparencyKey() As System.Drawing.Color
			Get
				Return m_widget.TransparencyKey
			End Get
			Set(ByVal Value As System.Drawing.Color)
				m_widget.TransparencyKey = Value
			End Set
		End Property

		''' <summary>
		''' Like Enabled, this uses PD_WidgetMgr's stored visibility rather than the form's Visible
		''' property and records "TRUE" or "FALSE" directly.
		''' </summary>
		<System.ComponentModel.Browsable(True), AlwaysVisible()> Public Shadows Property Visible() As Boolean
			Get
				Return PD_WidgetMgr.isVisibleControl(m_widget)
			End Get
			Set(ByVal Value As Boolean)
				If PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "Visible"

					If PD_WidgetMgr.isVisibleControl(m_widget) = True Then
						oldValues(0) = "TRUE"
					Else
						oldValues(0) = "FALSE"
					End If
					PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
					If PD_WidgetMgr.isVisibleControl(m_widget) = True Then
						newValues(0) = "TRUE"
					Else
						newValues(0) = "FALSE"
					End If

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' Hidden from the grid, yet its setter still records an undoable edit in the same way as
		''' the browsable properties.
		''' </summary>
		<System.ComponentModel.Browsable(False)> Public Shadows Property WindowState() As System.Windows.Forms.FormWindowState
			Get
				Return m_widget.WindowState
			End Get
			Set(ByVal Value As System.Windows.Forms.FormWindowState)
				If m_widget.WindowState.Equals(Value) = False Then
					Dim propName(1) As String
					Dim oldValues(1) As String
					Dim newValues(1) As String

					propName(0) = "WindowState"

					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, oldValues(0))
					m_widget.WindowState = Value
					m_widgetMgr.getDynamicPropertyValue(propName(0), Nothing, newValues(0))

					m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldValues, newValues, 1)
					m_form.Refresh()
				End If
			End Set
		End Property

		''' <summary>
		''' The edited form; every shadowed property reads and writes this one.
		''' </summary>
		Private m_widget As Form
		''' <summary>
		''' Owning window that receives edit commands and Refresh calls and holds the icon and image
		''' depositories.
		''' </summary>
		Private m_form As PD_WinForm
		''' <summary>
		''' Manager used to read property values as strings for undo records and to hold the tool
		''' tip text.
		''' </summary>
		Private m_widgetMgr As PD_WidgetMgr
	End Class
#End Region

End Class
