' Keeps a toolbar on a designed form in step with a list of named string properties, and feeds a
' PropertyGrid page that edits that toolbar. setControl and saveControlUI read the live ToolBar
' and store only the values that differ from the defaults held in the constants.
' assignPropertiesToControl writes the stored values back onto the control, or the defaults when a
' value is absent. getDynamicPropertyValue and setDynamicPropertyValue translate single named
' properties, including the button list encoded as text and per-button geometry, and each lets the
' base implementation answer first. The nested wrapper sends grid edits to the toolbar and records
' each change on the form with its before and after strings.
Imports System.ComponentModel
Imports PD_NetLayer

Public Class PD_ToolBarMgr

' ********************************************************************************
' Private Class: PD_PropEditWrapper
'
' Wrapper class that is sent to the property-editing PropertyGrid in place of 
' the actual ToolBar control being edited. The default properties shown in the PropertyGrid
' may differ between the actual control and this wrapper, as defined in this class.
' ********************************************************************************
    Private Class PD_PropEditWrapper
        Inherits ToolBar

        ''' <summary>
        ''' The toolbar actually being edited. Every forwarded getter and setter reads or writes
        ''' this control, not the wrapper's own inherited state. It stays Nothing if the constructor
        ''' returned early.
        ''' </summary>
        Private m_widget As ToolBar = Nothing
        ''' <summary>
        ''' Form that receives the edit commands and is refreshed after each change. It is also
        ''' where the image lists and the image depository are looked up.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        ''' <summary>
        ''' Manager whose getDynamicPropertyValue and setDynamicPropertyValue supply the string
        ''' forms of the toolbar's properties before and after each edit.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        ''' <summary>
        ''' If any argument is Nothing, the constructor returns before assigning anything, and all
        ''' three fields stay Nothing. Otherwise it copies the toolbar's ImageList onto the wrapper.
        ''' It also sets the shared item list of PD_StringConverter, the converter attached to
        ''' ImageListName, to the form's image-list names. Because that field is shared, the wrapper
        ''' built last decides the list.
        ''' </summary>
        Public Sub New( _
          ByRef winForm As PD_WinForm, _
          ByRef widgetMgr As PD_WidgetMgr, _
          ByRef widget As ToolBar)
            If IsNothing(winForm) Then Return
            If IsNothing(widgetMgr) Then Return
            If IsNothing(widget) Then Return
            m_form = winForm
            m_widgetMgr = widgetMgr
            m_widget = widget
            ' Seeds the wrapper's inherited ImageList from the toolbar, so the hidden ImageList
            ' property starts out matching it.
            MyBase.ImageList = m_widget.ImageList
            Dim nameArr() As String
            Dim ctrlArr() As ImageList
            Dim numCtrls As Integer
            PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
            PD_StringConverter.m_strItems = nameArr
        End Sub

        ''' <summary>
        ''' Properties marked BrowsableAttribute(False), like this one, are hidden from the
        ''' PropertyGrid. They still forward reads and writes to the real toolbar, but they record
        ''' no edit command.
        ''' </summary>
        <BrowsableAttribute(False)> Overloads Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property
        ''' <summary>
        ''' Exposed as text holding the enumeration's integer value. The getter turns the role into
        ''' its number and then into a string. The setter parses the string back to a number and
        ''' casts it, so a non-numeric string makes CInt throw.
        ''' </summary>
        <BrowsableAttribute(False)> Overloads Property AccessibleRole() As String
            Get
                Return CStr(CInt(m_widget.AccessibleRole))
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CType(CInt(Value), System.Windows.Forms.AccessibleRole)
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property
        ''' <summary>
        ''' The editable setters share one pattern. They return at once when the value is unchanged,
        ''' read the property's string form through the manager, apply the value to the real
        ''' toolbar, and read the string form again. They then hand the names, old and new strings
        ''' and entry count to addEditPropCommand and refresh the form. The old value must be read
        ''' before the assignment, or both strings would match.
        ''' </summary>
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Appearance() As ToolBarAppearance
            Get
                Return m_widget.Appearance
            End Get
            Set(ByVal Value As ToolBarAppearance)
                If m_widget.Appearance.Equals(Value) Then Return
                ' Each array has room for two entries but only slot 0 is filled. The count
                ' argument of 1 tells addEditPropCommand how many pairs to use.
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Appearance"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.Appearance = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                ' The toolbar's name goes in as both of the first two arguments because this edit
                ' leaves the name unchanged.
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property AutoSize() As Boolean
            Get
                Return m_widget.AutoSize
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.AutoSize.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "AutoSize"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.AutoSize = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                If m_widget.BackColor.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "BackColor"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.BackColor = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property BackgroundImage() As Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As Image)
                ' Compared by reference with Is, so assigning a different Image object with
                ' identical pixels still counts as a change.
                If Not m_widget.BackgroundImage Is Value Then
                    Dim propArr(1) As String
                    Dim oldPropVals(1) As String
                    Dim newPropVals(1) As String
                    propArr(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                    m_widget.BackgroundImage = Value
                    ' Unlike the other setters, the new value is not read back through the
                    ' manager. It is the image's handle in the form's image depository, and the
                    ' image is added first when the lookup returns a negative handle. For example,
                    ' an image not yet stored gets a handle from addImageToImageDepository, and
                    ' that number, as a string, becomes the recorded new value.
                    Dim imageHandle As Integer
                    imageHandle = m_form.getImageHandleFromImageDepository(Value)
                    If imageHandle < 0 Then imageHandle = m_form.addImageToImageDepository(Value)
                    newPropVals(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imageHandle)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property BorderStyle() As BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal Value As BorderStyle)
                If m_widget.BorderStyle.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "BorderStyle"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.BorderStyle = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' ButtonSize is stored as two separate properties. Width and height are both captured
        ''' before and after, and the count passed is 2.
        ''' </summary>
        <BrowsableAttribute(True)> <AlwaysVisible()> Overloads Property ButtonSize() As Drawing.Size
            Get
                Return m_widget.ButtonSize
            End Get
            Set(ByVal Value As Drawing.Size)
                If m_widget.ButtonSize.Equals(Value) Then Return
                Dim propArr(2) As String
                Dim oldPropVals(2) As String
                Dim newPropVals(1) As String
                propArr(0) = "ButtonSizeX"
                propArr(1) = "ButtonSizeY"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, oldPropVals(1))
                m_widget.ButtonSize = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, newPropVals(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 2)
                m_form.Refresh()
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property ContextMenu() As ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Cursor() As Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As Cursor)
                If m_widget.Cursor.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.Cursor = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property DataBindings() As ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As ControlBindingsCollection)
            End Set
        End Property
        <BrowsableAttribute(True)> <AlwaysVisible()> Overloads Property Divider() As Boolean
            Get
                Return m_widget.Divider
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.Divider.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Divider"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.Divider = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Changing Dock can move and resize the toolbar. The position and size properties are
        ''' therefore captured along with Dock itself, and all five pairs go into one edit command.
        ''' </summary>
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Dock() As DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As DockStyle)
                If m_widget.Dock.Equals(Value) Then Return
                Dim propArr(5) As String
                Dim oldPropVals(5) As String
                Dim newPropVals(5) As String
                propArr(0) = "Dock"
                propArr(1) = "PosX"
                propArr(2) = "PosY"
                propArr(3) = "SizeX"
                propArr(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, oldPropVals(1))
                m_widgetMgr.getDynamicPropertyValue(propArr(2), Nothing, oldPropVals(2))
                m_widgetMgr.getDynamicPropertyValue(propArr(3), Nothing, oldPropVals(3))
                m_widgetMgr.getDynamicPropertyValue(propArr(4), Nothing, oldPropVals(4))
                m_widget.Dock = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, newPropVals(1))
                m_widgetMgr.getDynamicPropertyValue(propArr(2), Nothing, newPropVals(2))
                m_widgetMgr.getDynamicPropertyValue(propArr(3), Nothing, newPropVals(3))
                m_widgetMgr.getDynamicPropertyValue(propArr(4), Nothing, newPropVals(4))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 5)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property DropDownArrows() As Boolean
            Get
                Return m_widget.DropDownArrows
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.DropDownArrows.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "DropDownArrows"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.DropDownArrows = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Enabled state is read and written through PD_WidgetMgr helpers rather than the control's
        ''' Enabled property. The recorded new value is read back after setEnabledControlStr, so it
        ''' reflects what the helper reports rather than just the requested value. Both values are
        ''' written here as "TRUE" or "FALSE" instead of being fetched from the manager.
        ''' </summary>
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Enabled() As Boolean
            Get
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Enabled"
                If PD_WidgetMgr.isEnabledControl(m_widget) Then
                    oldPropVals(0) = "TRUE"
                Else
                    oldPropVals(0) = "FALSE"
                End If
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                If PD_WidgetMgr.isEnabledControl(m_widget) Then
                    newPropVals(0) = "TRUE"
                Else
                    newPropVals(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Font() As Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As Font)
                If m_widget.Font.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Font"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.Font = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                If m_widget.ForeColor.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.ForeColor = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Hidden from the grid. It holds the wrapper's own inherited ImageList, not the real
        ''' toolbar's; the constructor and the ImageListName setter keep the two aligned.
        ''' </summary>
        <BrowsableAttribute(False)> Overloads Property ImageList() As ImageList
            Get
                Return MyBase.ImageList
            End Get
            Set(ByVal Value As ImageList)
                MyBase.ImageList = Value
            End Set
        End Property
        ''' <summary>
        ''' Shows the image list in the grid as a name instead of an ImageList object. The getter
        ''' finds the toolbar's list among the form's image lists and returns the name at the same
        ''' position. For example, with lists {ilA, ilB} named {"a", "b"} and the toolbar using ilB,
        ''' IndexOf gives 1 and the result is "b". A list not found on the form yields Nothing.
        ''' </summary>
        <CategoryAttribute("Appearance")> <DescriptionAttribute("The ImageList component from which node images are taken")> <BrowsableAttribute(True)> <AlwaysVisible()> <TypeConverterAttribute(GetType(PD_StringConverter))> Property ImageListName() As String
            Get
                Dim imageListIndex As Integer
                Dim nameArr() As String
                Dim ctrlArr() As ImageList
                Dim numCtrls As Integer
                PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
                imageListIndex = Array.IndexOf(ctrlArr, m_widget.ImageList)
                If imageListIndex < 0 Then Return Nothing
                Return nameArr(imageListIndex)
            End Get
            Set(ByVal Value As String)
                Dim imageListIndex As Integer
                Dim controlName As String
                Dim nameArr() As String
                Dim ctrlArr() As ImageList
                Dim numCtrls As Integer
                PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
                imageListIndex = Array.IndexOf(ctrlArr, m_widget.ImageList)
                If imageListIndex < 0 Then
                    controlName = Nothing
                Else
                    controlName = nameArr(imageListIndex)
                End If
                ' Names are compared, so choosing the name already shown records no edit. The same
                ' holds for Nothing when no known list is attached.
                If controlName = Value Then Return

                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "ImageList"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                ' The name is resolved back to a list on the form. The wrapper's inherited
                ' ImageList is set as well, so the hidden ImageList property keeps matching the
                ' toolbar.
                m_widget.ImageList = PD_WidgetMgr.getImageListFromName(m_form, Value)
                MyBase.ImageList = m_widget.ImageList
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property
        ''' <summary>
        ''' Location maps onto PosX and PosY, so two pairs are recorded in one edit command.
        ''' </summary>
        <BrowsableAttribute(True)> <AlwaysVisible()> Overloads Property Location() As Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As Point)
                If m_widget.Location.Equals(Value) Then Return
                Dim propArr(2) As String
                Dim oldPropVals(2) As String
                Dim newPropVals(1) As String
                propArr(0) = "PosX"
                propArr(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, oldPropVals(1))
                m_widget.Location = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, newPropVals(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 2)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' A new name is dropped silently when checkValidNewControlName refuses it. This is the
        ''' only setter that passes different old and new names as the first two arguments of
        ''' addEditPropCommand, because the control's name itself changes. The old and new strings
        ''' are taken directly rather than through the manager.
        ''' </summary>
        <DescriptionAttribute("The unique name of the UI component")> <CategoryAttribute("Design")> <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                If m_widget.Name.Equals(Value) Then Return
                If Not PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Name"
                oldPropVals(0) = m_widget.Name
                m_widget.Name = Value
                newPropVals(0) = Value
                m_form.addEditPropCommand(oldPropVals(0), newPropVals(0), propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property
        <BrowsableAttribute(True)> <AlwaysVisible()> Overloads Property ShowToolTips() As Boolean
            Get
                Return m_widget.ShowToolTips
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.ShowToolTips.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "ShowToolTips"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.ShowToolTips = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Size maps onto SizeX and SizeY, recorded as two pairs in one edit command.
        ''' </summary>
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Size() As Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As Drawing.Size)
                If m_widget.Size.Equals(Value) Then Return
                Dim propArr(2) As String
                Dim oldPropVals(2) As String
                Dim newPropVals(1) As String
                propArr(0) = "SizeX"
                propArr(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, oldPropVals(1))
                m_widget.Size = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_widgetMgr.getDynamicPropertyValue(propArr(1), Nothing, newPropVals(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 2)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If m_widget.TabIndex.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.TabIndex = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.TabStop.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "TabStop"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.TabStop = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <BrowsableAttribute(False)> Overloads Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                If m_widget.Text.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Text"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.Text = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' The stored property is named ToolBarTextAlign, not TextAlign. That matches the key used
        ''' by getDynamicPropertyValue, setDynamicPropertyValue and the defaults.
        ''' </summary>
        <BrowsableAttribute(True)> <AlwaysVisible()> Overloads Property TextAlign() As ToolBarTextAlign
            Get
                Return m_widget.TextAlign
            End Get
            Set(ByVal Value As ToolBarTextAlign)
                If m_widget.TextAlign.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "ToolBarTextAlign"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.TextAlign = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Buttons are applied indirectly. createToolBarButtonsProperty encodes the incoming
        ''' collection as text, and setDynamicPropertyValue rebuilds the real toolbar's buttons from
        ''' that text. The encoded text is also the recorded new value. Equals compares the
        ''' collections by reference, so reassigning the collection the toolbar already holds is
        ''' skipped.
        ''' </summary>
        <BrowsableAttribute(True)> <AlwaysVisible()> Overloads Property Buttons() As ToolBar.ToolBarButtonCollection
            Get
                Return m_widget.Buttons
            End Get
            Set(ByVal Value As ToolBar.ToolBarButtonCollection)
                If m_widget.Buttons.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "ToolBarButtons"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                newPropVals(0) = createToolBarButtonsProperty(Value)
                m_widgetMgr.setDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Tool tip text is not a ToolBar property. It lives only as the manager's dynamic property
        ''' named ToolTip, so both the getter and the setter go through the manager, and the
        ''' recorded old and new values are the raw strings.
        ''' </summary>
        <CategoryAttribute("Behavior")> <DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> <BrowsableAttribute(True)> <AlwaysVisible()> Property ToolTip() As String
            Get
                Dim oldValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldValue)
                Return oldValue
            End Get
            Set(ByVal Value As String)
                Dim oldValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldValue)
                If oldValue = Value Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "ToolTip"
                oldPropVals(0) = oldValue
                m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                newPropVals(0) = Value
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Works like Enabled: visibility goes through the PD_WidgetMgr helpers and is recorded as
        ''' "TRUE" or "FALSE", read back after the set.
        ''' </summary>
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Visible() As Boolean
            Get
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Visible"
                If PD_WidgetMgr.isVisibleControl(m_widget) Then
                    oldPropVals(0) = "TRUE"
                Else
                    oldPropVals(0) = "FALSE"
                End If
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                If PD_WidgetMgr.isVisibleControl(m_widget) Then
                    newPropVals(0) = "TRUE"
                Else
                    newPropVals(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
        <AlwaysVisible()> <BrowsableAttribute(True)> Overloads Property Wrappable() As Boolean
            Get
                Return m_widget.Wrappable
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.Wrappable.Equals(Value) Then Return
                Dim propArr(1) As String
                Dim oldPropVals(1) As String
                Dim newPropVals(1) As String
                propArr(0) = "Wrappable"
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, oldPropVals(0))
                m_widget.Wrappable = Value
                m_widgetMgr.getDynamicPropertyValue(propArr(0), Nothing, newPropVals(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propArr, oldPropVals, newPropVals, 1)
                m_form.Refresh()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Builds the page and places the property grid on it. The grid gets its widget later, when
    ''' setControl is given a toolbar.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_propertyGrid.Text = "ToolBar Property Page"
        ' The grid must be on the page before setControl hands it a widget and wrapper.
        Controls.Add(m_propertyGrid)
    End Sub

#Region " Private Constants "

    ''' <summary>
    ''' Defaults for the stored properties. When saving, a property equal to its default is removed
    ''' from the list. When the property is absent, assignPropertiesToControl applies the default,
    ''' so each name must be one the matching PD_WinTypeMgr converter accepts.
    ''' </summary>
    Private Const DEF_APPEARANCE As String = "Normal"
    Private Const DEF_BORDER_STYLE As String = "FixedSingle"
    ''' <summary>
    ''' Default button size of 39 by 36 pixels, stored as the separate ButtonSizeX and ButtonSizeY
    ''' properties.
    ''' </summary>
    Private Const DEF_BUTTON_SIZE_X As Integer = 39
    Private Const DEF_BUTTON_SIZE_Y As Integer = 36
    Private Const DEF_DOCK As String = "Top"
    Private Const DEF_TOOLBARBUTTON_STYLE As String = "PushButton"
    Private Const DEF_TOOLBAR_TEXT_ALIGN As String = "Underneath"

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Tells the grid it is closing before raising the close handler, so the grid finishes its own
    ''' work first. The handler is invoked only when one has been set.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        m_propertyGrid.gridClosing()

        ' Invoke or raise custom events as needed
        If Not IsNothing(m_ppgCloseEventHandler) Then m_ppgCloseEventHandler.Invoke()
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Supplies "Top" as this manager's default dock style name.
    ''' </summary>
    Protected Overrides Function defDockStyleName() As String
        Return DEF_DOCK
    End Function

    ''' <summary>
    ''' Encodes the buttons as text, one line per button ending in CrLf. Each line holds eight
    ''' comma-separated fields in this order: quoted Text, Enabled, Visible, quoted ToolTipText,
    ''' Style, PartialPush, Pushed, ImageIndex. A missing or empty collection, or any Nothing
    ''' button, gives Nothing. For example, a button with text Open, tool tip Open file and image
    ''' index 2 gives a line that starts with the quoted Open and ends with ", 2" and CrLf.
    ''' </summary>
    Private Shared Function createToolBarButtonsProperty(ByRef buttons As ToolBar.ToolBarButtonCollection) As String
        If IsNothing(buttons) Then Return Nothing
        Dim numButtons As Integer = buttons.Count
        If numButtons = 0 Then Return Nothing
        ' Starts as Nothing. Visual Basic treats Nothing as an empty string in concatenation, so
        ' the first append works.
        Dim tbbStr As String = Nothing
        Dim curButton As ToolBarButton
        Dim i As Integer
        For i = 0 To numButtons - 1
            curButton = buttons.Item(i)
            If IsNothing(curButton) Then Return Nothing
            tbbStr = tbbStr + """" + curButton.Text + """, "                               'Text
            tbbStr = tbbStr + PD_WinTypeMgr.getBoolName(curButton.Enabled) + ", "          'Enabled
            tbbStr = tbbStr + PD_WinTypeMgr.getBoolName(curButton.Visible) + ", "          'Visible
            tbbStr = tbbStr + """" + curButton.ToolTipText + """, "                        'ToolTipText
            tbbStr = tbbStr + PD_WinTypeMgr.getToolBarButtonStyleName(curButton.Style) + ", "   'Style
            tbbStr = tbbStr + PD_WinTypeMgr.getBoolName(curButton.PartialPush) + ", "      'PartialPush
            tbbStr = tbbStr + PD_WinTypeMgr.getBoolName(curButton.Pushed) + ", "           'Pushed
            tbbStr = tbbStr + CStr(curButton.ImageIndex)                                   'ImageIndex
            tbbStr = tbbStr + ControlChars.CrLf
        Next
        Return tbbStr
    End Function
    ''' <summary>
    ''' Rebuilds the collection from the text produced by createToolBarButtonsProperty. The buttons
    ''' are cleared first, so empty text leaves the toolbar with no buttons. Any record that does
    ''' not split into exactly eight fields clears everything again, so the result is either all the
    ''' records or none.
    ''' </summary>
    Private Sub createToolBarButtonsFromProperty(ByRef buttons As ToolBar.ToolBarButtonCollection, _
                                                 ByVal propValue As String)
        If IsNothing(buttons) Then Return
        Dim curButton As ToolBarButton

        buttons.Clear()

        Dim tbbStrArr() As String
        Dim numArrEntries As Integer = NetLayer.splitString(propValue, tbbStrArr)
        If numArrEntries = 0 Then Return

        Dim i As Integer
        ' The For bound is evaluated once, so reusing numArrEntries inside the loop for the field
        ' count does not change how many records are processed.
        For i = 0 To numArrEntries - 1
            curButton = New ToolBarButton
            If IsNothing(curButton) Then
                buttons.Clear()
                Return
            End If

            Dim valueStrArr() As String
            ' Fields are split on spaces and commas, with double quotes as the opening and closing
            ' delimiters. Quoted text and tool tips that contain commas or spaces therefore stay
            ' whole, and the eight fields come back in the order they were written.
            numArrEntries = NetLayer.splitString(tbbStrArr(i), " ,", valueStrArr, """", """", False, True)
            If numArrEntries <> 8 Then
                buttons.Clear()
                Return
            End If

            curButton.Text = valueStrArr(0)                          'Text
            curButton.Enabled = PD_WinTypeMgr.getBoolFromName(valueStrArr(1))     'Enabled
            curButton.Visible = PD_WinTypeMgr.getBoolFromName(valueStrArr(2))     'Visible
            curButton.ToolTipText = valueStrArr(3)                  'ToolTipText
            curButton.Style = PD_WinTypeMgr.getToolBarButtonStyleFromName(valueStrArr(4))     'Style
            curButton.PartialPush = PD_WinTypeMgr.getBoolFromName(valueStrArr(5)) 'PartialPush
            curButton.Pushed = PD_WinTypeMgr.getBoolFromName(valueStrArr(6))      'Pushed
            curButton.ImageIndex = PD_WinTypeMgr.strToInt(valueStrArr(7))        'ImageIndex

            buttons.Add(curButton)
        Next
    End Sub
    ''' <summary>
    ''' Returns the position of the first button whose Text matches exactly. It returns -1 when
    ''' there is no toolbar or no match, and with duplicate texts only the first is ever found.
    ''' </summary>
    Private Function getToolBarButtonIndexFromText(ByVal buttonText As String) As Integer
        Dim toolBarCtrl As ToolBar
        toolBarCtrl = m_control
        If IsNothing(toolBarCtrl) Then Return -1

        Dim i As Integer
        Dim numButtons As Integer
        numButtons = toolBarCtrl.Buttons.Count
        For i = 0 To numButtons - 1
            If buttonText = toolBarCtrl.Buttons.Item(i).Text Then Return i
        Next

        Return -1
    End Function

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' The base implementation answers first, and the toolbar defaults are consulted only when it
    ''' returns Nothing. Every unknown name gives an empty string. ImageList and ToolBarButtons also
    ''' give an empty string, meaning no list and no buttons.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim defValue As String
        defValue = MyBase.getDefPropValue(name)
        If Not IsNothing(defValue) Then Return defValue

        If name = "Appearance" Then Return DEF_APPEARANCE
        If name = "AutoSize" Then Return "TRUE"
        If name = "BorderStyle" Then Return DEF_BORDER_STYLE
        If name = "ButtonSizeX" Then Return CStr(DEF_BUTTON_SIZE_X)
        If name = "ButtonSizeY" Then Return CStr(DEF_BUTTON_SIZE_Y)
        If name = "Divider" Then Return "TRUE"
        If name = "DropDownArrows" Then Return "TRUE"
        If name = "ImageList" Then Return ""
        If name = "ShowToolTips" Then Return "TRUE"
        If name = "TabStop" Then Return "FALSE"
        If name = "ToolBarButtons" Then Return ""
        If name = "ToolBarTextAlign" Then Return DEF_TOOLBAR_TEXT_ALIGN
        If name = "Wrappable" Then Return "TRUE"

        Return ""
    End Function


    ''' <summary>
    ''' Only a control whose runtime type name is exactly ToolBar passes the check. Anything else
    ''' shows an error and returns before the base sees it. Nothing is let through and clears the
    ''' toolbar properties. For a toolbar, a fresh wrapper goes to the property grid, and each
    ''' property is stored only when it differs from its default, mirroring saveControlUI.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
        If Not IsNothing(ctrl) Then
            If ctrl.GetType.Name.ToString <> "ToolBar" Then
                MessageBox.Show("Internal Error: Control not a ToolBar", "Internal Error")
                Return
            End If
        End If

        MyBase.setControl(ctrl, assignToUI)

        Dim toolBarCtrl As ToolBar
        toolBarCtrl = ctrl
        If Not IsNothing(toolBarCtrl) Then
            ' A new wrapper is created on each call, which also refreshes the shared image-list
            ' names used by ImageListName.
            m_propertyGrid.setWidget(m_form, toolBarCtrl, New PD_PropEditWrapper(m_form, Me, toolBarCtrl), Me)
        End If

        ' With no control, every toolbar-specific property is dropped so that none carries over
        ' from a previous toolbar.
        If IsNothing(toolBarCtrl) Then
            removeProperty("Appearance")
            removeProperty("AutoSize")
            removeProperty("BorderStyle")
            removeProperty("ButtonSizeX")
            removeProperty("ButtonSizeY")
            removeProperty("Divider")
            removeProperty("DropDownArrows")
            removeProperty("ImageList")
            removeProperty("ShowToolTips")
            removeProperty("TabStop")
            removeProperty("ToolBarButtons")
            removeProperty("ToolBarTextAlign")
            removeProperty("Wrappable")
        Else
            ' Enumerated values are compared with the default by converting the default name to
            ' the enumeration. A value that differs is stored by its name.
            If toolBarCtrl.Appearance = PD_WinTypeMgr.getToolBarAppearanceFromName(DEF_APPEARANCE) Then
                removeProperty("Appearance")
            Else
                setProperty("Appearance", PD_WinTypeMgr.getToolBarAppearanceName(toolBarCtrl.Appearance))
            End If

            ' Boolean properties whose default is on are stored only as FALSE; their absence means
            ' TRUE.
            If toolBarCtrl.AutoSize = False Then
                setProperty("AutoSize", "FALSE")
            Else
                removeProperty("AutoSize")
            End If

            If toolBarCtrl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE) Then
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(toolBarCtrl.BorderStyle))
            End If

            If toolBarCtrl.ButtonSize.Width = DEF_BUTTON_SIZE_X Then
                removeProperty("ButtonSizeX")
            Else
                setProperty("ButtonSizeX", CStr(toolBarCtrl.ButtonSize.Width))
            End If

            If toolBarCtrl.ButtonSize.Height = DEF_BUTTON_SIZE_Y Then
                removeProperty("ButtonSizeY")
            Else
                setProperty("ButtonSizeY", CStr(toolBarCtrl.ButtonSize.Height))
            End If

            If toolBarCtrl.Divider = False Then
                setProperty("Divider", "FALSE")
            Else
                removeProperty("Divider")
            End If

            If toolBarCtrl.DropDownArrows = False Then
                setProperty("DropDownArrows", "FALSE")
            Else
                removeProperty("DropDownArrows")
            End If

            Dim nameArr() As String
            Dim ctrlArr() As ImageList
            Dim numCtrls As Integer
            Dim imageListIndex As Integer
            ' An image list counts only when it is found within the first numCtrls entries of the
            ' form's lists. Otherwise the property is removed, as if no list were set.
            PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
            If IsNothing(toolBarCtrl.ImageList) Then
                imageListIndex = -1
                removeProperty("ImageList")
            Else
                imageListIndex = Array.IndexOf(ctrlArr, toolBarCtrl.ImageList)
                If imageListIndex < 0 Or imageListIndex >= numCtrls Then
                    imageListIndex = -1
                    removeProperty("ImageList")
                Else
                    setProperty("ImageList", nameArr(imageListIndex))
                End If
            End If

            If toolBarCtrl.ShowToolTips = False Then
                setProperty("ShowToolTips", "FALSE")
            Else
                removeProperty("ShowToolTips")
            End If

            ' TabStop defaults to off, so it is stored only as TRUE, the reverse of the other
            ' Boolean properties.
            If toolBarCtrl.TabStop = True Then
                setProperty("TabStop", "TRUE")
            Else
                removeProperty("TabStop")
            End If

            ' The whole button set is stored as one encoded string. An empty or Nothing encoding,
            ' as for a toolbar without buttons, removes the property.
            Dim buttonsStr As String
            buttonsStr = createToolBarButtonsProperty(toolBarCtrl.Buttons)
            If PD_WinFormTools.stringEmpty(buttonsStr) Then
                removeProperty("ToolBarButtons")
            Else
                setProperty("ToolBarButtons", buttonsStr)
            End If

            If toolBarCtrl.TextAlign = PD_WinTypeMgr.getToolBarTextAlignFromName(DEF_TOOLBAR_TEXT_ALIGN) Then
                removeProperty("ToolBarTextAlign")
            Else
                setProperty("ToolBarTextAlign", PD_WinTypeMgr.getToolBarTextAlignName(toolBarCtrl.TextAlign))
            End If

            If toolBarCtrl.Wrappable = False Then
                setProperty("Wrappable", "FALSE")
            Else
                removeProperty("Wrappable")
            End If
        End If

        ' Only when assignToUI is set is the design-time control made enabled and visible and the
        ' page repainted.
        If Not assignToUI Then Return

        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Writes every stored property onto the toolbar after the base assigns its own, using the
    ''' default wherever a property is absent. setControl and saveControlUI drop default values, so
    ''' absence here means default. Each branch must therefore apply the same default those methods
    ''' compare against.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        MyBase.assignPropertiesToControl()

        Dim toolBarCtrl As ToolBar
        toolBarCtrl = m_control
        If IsNothing(toolBarCtrl) Then Return

        Dim index As Integer
        index = findPropertyIndex("Appearance")
        If index >= 0 Then
            toolBarCtrl.Appearance = PD_WinTypeMgr.getToolBarAppearanceFromName(m_propList(index).value)
        Else
            toolBarCtrl.Appearance = PD_WinTypeMgr.getToolBarAppearanceFromName(DEF_APPEARANCE)
        End If

        index = findPropertyIndex("AutoSize")
        If index >= 0 Then
            toolBarCtrl.AutoSize = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            toolBarCtrl.AutoSize = True
        End If

        index = findPropertyIndex("BorderStyle")
        If index >= 0 Then
            toolBarCtrl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(index).value)
        Else
            toolBarCtrl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        ' Width and height are stored separately, but ButtonSize is one Size, so both are resolved
        ' before a single assignment. For example, storing only ButtonSizeX = "50" gives a size of
        ' 50 by 36.
        Dim buttonSizeX As Integer
        index = findPropertyIndex("ButtonSizeX")
        If index >= 0 Then
            buttonSizeX = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            buttonSizeX = DEF_BUTTON_SIZE_X
        End If

        Dim buttonSizeY As Integer
        index = findPropertyIndex("ButtonSizeY")
        If index >= 0 Then
            buttonSizeY = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            buttonSizeY = DEF_BUTTON_SIZE_Y
        End If

        toolBarCtrl.ButtonSize = New Size(buttonSizeX, buttonSizeY)

        index = findPropertyIndex("Divider")
        If index >= 0 Then
            toolBarCtrl.Divider = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            toolBarCtrl.Divider = True
        End If

        index = findPropertyIndex("DropDownArrows")
        If index >= 0 Then
            toolBarCtrl.DropDownArrows = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            toolBarCtrl.DropDownArrows = True
        End If

        Dim nameArr() As String
        Dim ctrlArr() As ImageList
        Dim numCtrls As Integer
        Dim i As Integer
        ' The stored name is looked up among the form's image-list names. A name no longer present
        ' leaves the toolbar with no image list.
        PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
        index = findPropertyIndex("ImageList")
        If index >= 0 Then
            i = PD_WinFormTools.findStrArrIndex(nameArr, numCtrls, m_propList(index).value)
            If i < 0 Then
                toolBarCtrl.ImageList = Nothing
            Else
                toolBarCtrl.ImageList = ctrlArr(i)
            End If
        Else
            toolBarCtrl.ImageList = Nothing
        End If

        index = findPropertyIndex("ShowToolTips")
        If index >= 0 Then
            toolBarCtrl.ShowToolTips = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            toolBarCtrl.ShowToolTips = True
        End If

        index = findPropertyIndex("TabStop")
        If index >= 0 Then
            toolBarCtrl.TabStop = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            toolBarCtrl.TabStop = False
        End If

        ' With no stored buttons an empty string is passed, which clears the existing buttons so
        ' the toolbar ends up with none.
        index = findPropertyIndex("ToolBarButtons")
        If index >= 0 Then
            createToolBarButtonsFromProperty(toolBarCtrl.Buttons, m_propList(index).value)
        Else
            createToolBarButtonsFromProperty(toolBarCtrl.Buttons, "")
        End If

        index = findPropertyIndex("ToolBarTextAlign")
        If index >= 0 Then
            toolBarCtrl.TextAlign = PD_WinTypeMgr.getToolBarTextAlignFromName(m_propList(index).value)
        Else
            toolBarCtrl.TextAlign = PD_WinTypeMgr.getToolBarTextAlignFromName(DEF_TOOLBAR_TEXT_ALIGN)
        End If

        index = findPropertyIndex("Wrappable")
        If index >= 0 Then
            toolBarCtrl.Wrappable = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            toolBarCtrl.Wrappable = True
        End If

        toolBarCtrl.Refresh()
    End Sub
    ''' <summary>
    ''' Inverse of assignPropertiesToControl: it reads the live toolbar and stores each value only
    ''' when it differs from its default, removing it otherwise. It returns False when the base save
    ''' fails or there is no control. On success the control is left enabled and visible.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        If Not MyBase.saveControlUI Then Return False
        If IsNothing(m_control) Then Return False

        Dim toolBarCtrl As ToolBar
        toolBarCtrl = m_control

        ' Enumerated properties are compared here by their names against the default names, while
        ' setControl compares enumeration values. Either way the stored value is the name.
        If PD_WinTypeMgr.getToolBarAppearanceName(toolBarCtrl.Appearance) = DEF_APPEARANCE Then
            removeProperty("Appearance")
        Else
            setProperty("Appearance", PD_WinTypeMgr.getToolBarAppearanceName(toolBarCtrl.Appearance))
        End If

        If toolBarCtrl.AutoSize Then
            removeProperty("AutoSize")
        Else
            setProperty("AutoSize", "FALSE")
        End If

        If PD_WinTypeMgr.getBorderStyleName(toolBarCtrl.BorderStyle) = DEF_BORDER_STYLE Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(toolBarCtrl.BorderStyle))
        End If

        If toolBarCtrl.ButtonSize.Width = DEF_BUTTON_SIZE_X Then
            removeProperty("ButtonSizeX")
        Else
            setProperty("ButtonSizeX", CStr(toolBarCtrl.ButtonSize.Width))
        End If

        If toolBarCtrl.ButtonSize.Height = DEF_BUTTON_SIZE_Y Then
            removeProperty("ButtonSizeY")
        Else
            setProperty("ButtonSizeY", CStr(toolBarCtrl.ButtonSize.Height))
        End If

        If toolBarCtrl.Divider Then
            removeProperty("Divider")
        Else
            setProperty("Divider", "FALSE")
        End If

        If toolBarCtrl.DropDownArrows Then
            removeProperty("DropDownArrows")
        Else
            setProperty("DropDownArrows", "FALSE")
        End If

        If IsNothing(toolBarCtrl.ImageList) Then
            removeProperty("ImageList")
        Else
            Dim nameArr() As String
            Dim ctrlArr() As ImageList
            Dim numCtrls As Integer
            Dim imageListIndex As Integer
            ' Without a form there are no lists to search, so the index is forced to -1 and the
            ' property is removed.
            If IsNothing(m_form) Then
                imageListIndex = -1
            Else
                PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
                imageListIndex = Array.IndexOf(ctrlArr, toolBarCtrl.ImageList)
            End If
            If imageListIndex < 0 Or imageListIndex >= numCtrls Then
                removeProperty("ImageList")
            Else
                setProperty("ImageList", nameArr(imageListIndex))
            End If
        End If

        If toolBarCtrl.ShowToolTips Then
            removeProperty("ShowToolTips")
        Else
            setProperty("ShowToolTips", "FALSE")
        End If

        If toolBarCtrl.TabStop = False Then
            removeProperty("TabStop")
        Else
            setProperty("TabStop", "TRUE")
        End If

        ' Buttons are encoded only when there are some. An empty toolbar stores no ToolBarButtons
        ' property, which assignPropertiesToControl reads as no buttons.
        If toolBarCtrl.Buttons.Count = 0 Then
            removeProperty("ToolBarButtons")
        Else
            setProperty("ToolBarButtons", _
                        createToolBarButtonsProperty(toolBarCtrl.Buttons))
        End If

        If PD_WinTypeMgr.getToolBarTextAlignName(toolBarCtrl.TextAlign) = DEF_TOOLBAR_TEXT_ALIGN Then
            removeProperty("ToolBarTextAlign")
        Else
            setProperty("ToolBarTextAlign", _
                        PD_WinTypeMgr.getToolBarTextAlignName(toolBarCtrl.TextAlign))
        End If

        If toolBarCtrl.Wrappable Then
            removeProperty("Wrappable")
        Else
            setProperty("Wrappable", "FALSE")
        End If

        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the string form of one named property of the toolbar, after letting the base
    ''' implementation answer first. It returns False with an empty value for an unknown name, and
    ''' False when there is no toolbar. The per-button names take the button index in args, except
    ''' ToolBarButtonIndex, which takes the button text.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        If MyBase.getDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If

        Dim toolBarCtrl As ToolBar
        toolBarCtrl = m_control
        If IsNothing(toolBarCtrl) Then Return False

        If name = "Appearance" Then
            value = PD_WinTypeMgr.getToolBarAppearanceName(toolBarCtrl.Appearance)
            Return True
        End If
        If name = "AutoSize" Then
            value = PD_WinTypeMgr.getBoolName(toolBarCtrl.AutoSize)
            Return True
        End If
        If name = "BorderStyle" Then
            value = PD_WinTypeMgr.getBorderStyleName(toolBarCtrl.BorderStyle)
            Return True
        End If
        If name = "ButtonSizeX" Then
            value = CStr(toolBarCtrl.ButtonSize.Width)
            Return True
        End If
        If name = "ButtonSizeY" Then
            value = CStr(toolBarCtrl.ButtonSize.Height)
            Return True
        End If
        If name = "Divider" Then
            value = PD_WinTypeMgr.getBoolName(toolBarCtrl.Divider)
            Return True
        End If
        If name = "DropDownArrows" Then
            value = PD_WinTypeMgr.getBoolName(toolBarCtrl.DropDownArrows)
            Return True
        End If
        If name = "ImageList" Then
            Dim nameArr() As String
            Dim ctrlArr() As ImageList
            Dim numCtrls As Integer
            Dim imageListIndex As Integer
            If IsNothing(m_form) Then
                imageListIndex = -1
            Else
                PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
                ' Without a form, or when the attached list is not among the form's first numCtrls
                ' lists, the value is an empty string, matching the ImageList default.
                imageListIndex = findImageListIndex(ctrlArr, numCtrls, toolBarCtrl.ImageList)
            End If
            If imageListIndex < 0 Or imageListIndex >= numCtrls Then
                value = ""
            Else
                value = nameArr(imageListIndex)
            End If
            Return True
        End If
        If name = "ShowToolTips" Then
            value = PD_WinTypeMgr.getBoolName(toolBarCtrl.ShowToolTips)
            Return True
        End If
        If name = "TabStop" Then
            value = PD_WinTypeMgr.getBoolName(toolBarCtrl.TabStop)
            Return True
        End If

        Dim index As Integer
        Dim buttonPoint As Point
        If name = "ToolBarButtonBottom" Then
            index = PD_WinTypeMgr.strToInt(args)
            ' An index outside the button range ends the lookup early without setting value.
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then Return "0"
            ' The button's rectangle is in toolbar coordinates, and going through screen
            ' coordinates converts it to the form's client coordinates. For example, a button
            ' whose Bottom is 30, in a toolbar whose client area starts 5 pixels below the top of
            ' the form's client area, reports 35.
            buttonPoint = toolBarCtrl.PointToScreen(New Point(0, toolBarCtrl.Buttons.Item(index).Rectangle.Bottom))
            buttonPoint = m_form.PointToClient(buttonPoint)
            value = CStr(buttonPoint.Y)
            Return True
        End If
        ' Looks the button up by the text in args and reports -1 when no button has that text.
        If name = "ToolBarButtonIndex" Then
            index = getToolBarButtonIndexFromText(args)
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then index = -1
            value = CStr(index)
            Return True
        End If
        ' Two names are accepted for the left edge. Only X matters here, so the vertical
        ' coordinate is fixed at 0 before conversion.
        If name = "ToolBarButtonPosX" Or _
           name = "ToolBarButtonLeft" Then
            index = PD_WinTypeMgr.strToInt(args)
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then Return "0"
            buttonPoint = toolBarCtrl.PointToScreen(New Point(toolBarCtrl.Buttons.Item(index).Rectangle.Left, 0))
            buttonPoint = m_form.PointToClient(buttonPoint)
            value = CStr(buttonPoint.X)
            Return True
        End If
        ' Two names are accepted for the top edge, converted to form coordinates the same way as
        ' the bottom edge.
        If name = "ToolBarButtonPosY" Or _
           name = "ToolBarButtonTop" Then
            index = PD_WinTypeMgr.strToInt(args)
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then Return "0"
            buttonPoint = toolBarCtrl.PointToScreen(New Point(0, toolBarCtrl.Buttons.Item(index).Rectangle.Top))
            buttonPoint = m_form.PointToClient(buttonPoint)
            value = CStr(buttonPoint.Y)
            Return True
        End If
        If name = "ToolBarButtonRight" Then
            index = PD_WinTypeMgr.strToInt(args)
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then Return "0"
            buttonPoint = toolBarCtrl.PointToScreen(New Point(toolBarCtrl.Buttons.Item(index).Rectangle.Right, 0))
            buttonPoint = m_form.PointToClient(buttonPoint)
            value = CStr(buttonPoint.X)
            Return True
        End If
        If name = "ToolBarButtons" Then
            value = createToolBarButtonsProperty(toolBarCtrl.Buttons)
            ' The button list reads back in the same encoded form that setDynamicPropertyValue
            ' accepts. That is why the wrapper's Buttons setter can record it as the old value.
            Return True
        End If
        ' Width and height are taken straight from the button rectangle. Unlike the position
        ' names, they need no conversion to form coordinates.
        If name = "ToolBarButtonSizeX" Then
            index = PD_WinTypeMgr.strToInt(args)
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then Return "0"
            value = CStr(toolBarCtrl.Buttons.Item(index).Rectangle.Width)
            Return True
        End If
        If name = "ToolBarButtonSizeY" Then
            index = PD_WinTypeMgr.strToInt(args)
            If index < 0 Or index >= toolBarCtrl.Buttons.Count Then Return "0"
            value = CStr(toolBarCtrl.Buttons.Item(index).Rectangle.Height)
            Return True
        End If

        If name = "ToolBarTextAlign" Then
            value = PD_WinTypeMgr.getToolBarTextAlignName(toolBarCtrl.TextAlign)
            Return True
        End If
        If name = "Wrappable" Then
            value = PD_WinTypeMgr.getBoolName(toolBarCtrl.Wrappable)
            Return True
        End If

        ' An unknown name clears value and returns False, so the caller can tell the name was not
        ' handled here.
        value = ""
        Return False
    End Function
    ''' <summary>
    ''' Applies one named property to the toolbar from its string form, after the base
    ''' implementation gets the first chance. Each recognised name sets success and leaves the Try
    ''' through Exit Try. An unknown name leaves success False, and any exception thrown by a
    ''' converter or by the control makes the result False.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        If MyBase.setDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If

        Dim toolBarCtrl As ToolBar
        toolBarCtrl = m_control
        If IsNothing(toolBarCtrl) Then Return False

        Dim success As Boolean
        Try
            If name = "Appearance" Then
                toolBarCtrl.Appearance = PD_WinTypeMgr.getToolBarAppearanceFromName(value)
                success = True
                Exit Try
            End If
            If name = "AutoSize" Then
                toolBarCtrl.AutoSize = PD_WinTypeMgr.getBoolFromName(value)
                success = True
                Exit Try
            End If
            If name = "BorderStyle" Then
                toolBarCtrl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                success = True
                Exit Try
            End If

            ' Changing one button dimension keeps the other, and values below 1 become 1. For
            ' example, "0" or a negative width with a height of 36 gives a size of 1 by 36.
            Dim x As Integer
            Dim y As Integer
            If name = "ButtonSizeX" Then
                x = PD_WinTypeMgr.strToInt(value)
                y = toolBarCtrl.ButtonSize.Height
                If x < 1 Then x = 1
                toolBarCtrl.ButtonSize = New Size(x, y)
                success = True
                Exit Try
            End If
            If name = "ButtonSizeY" Then
                x = toolBarCtrl.ButtonSize.Width
                y = PD_WinTypeMgr.strToInt(value)
                If y < 1 Then y = 1
                toolBarCtrl.ButtonSize = New Size(x, y)
                success = True
                Exit Try
            End If

            If name = "Divider" Then
                toolBarCtrl.Divider = PD_WinTypeMgr.getBoolFromName(value)
                success = True
                Exit Try
            End If
            If name = "DropDownArrows" Then
                toolBarCtrl.DropDownArrows = PD_WinTypeMgr.getBoolFromName(value)
                success = True
                Exit Try
            End If
            If name = "ImageList" Then
                Dim nameArr() As String
                Dim ctrlArr() As ImageList
                Dim numCtrls As Integer
                Dim imageListIndex As Integer
                If IsNothing(m_form) Then
                    imageListIndex = -1
                Else
                    PD_WidgetMgr.getImageLists(m_form, ctrlArr, nameArr, numCtrls)
                    imageListIndex = PD_WinFormTools.findStrArrIndex(nameArr, numCtrls, value)
                End If
                ' An unknown name, or a missing form, clears the image list, and this still counts
                ' as success.
                If imageListIndex < 0 Or imageListIndex >= numCtrls Then
                    toolBarCtrl.ImageList = Nothing
                Else
                    toolBarCtrl.ImageList = ctrlArr(imageListIndex)
                End If
                success = True
                Exit Try
            End If
            If name = "ShowToolTips" Then
                toolBarCtrl.ShowToolTips = PD_WinTypeMgr.getBoolFromName(value)
                success = True
                Exit Try
            End If
            If name = "TabStop" Then
                toolBarCtrl.TabStop = PD_WinTypeMgr.getBoolFromName(value)
                success = True
                Exit Try
            End If
            ' Replaces all buttons from the encoded text. Malformed text leaves no buttons, yet
            ' the call still reports success.
            If name = "ToolBarButtons" Then
                createToolBarButtonsFromProperty(toolBarCtrl.Buttons, value)
                success = True
                Exit Try
            End If
            If name = "ToolBarTextAlign" Then
                toolBarCtrl.TextAlign = PD_WinTypeMgr.getToolBarTextAlignFromName(value)
                success = True
                Exit Try
            End If
            If name = "Wrappable" Then
                toolBarCtrl.Wrappable = PD_WinTypeMgr.getBoolFromName(value)
                success = True
                Exit Try
            End If
        Catch e As Exception
            Return False
        End Try

        Return success
    End Function

#End Region

End Class
