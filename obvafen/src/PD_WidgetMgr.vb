' Keeps a widget's settings as a list of name/value strings, filled from a live Windows Forms
' control by setControl or saveControlUI and written back by assignPropertiesToControl. An entry
' equal to its default is dropped from the list, except Name, Text and the four geometry values.
' Images and icons are stored as handles into the owning PD_WinForm's depositories, so setForm
' must be called before they can be read or stored. The enabled and visible flags, the tooltip and
' a form's cursor name live in an ObjectTag structure kept in each control's Tag. The shared tag
' accessors read and write that structure. A separate pair of dynamic get/set methods reads and
' writes the live control by name without touching the list, and shared helpers check new control
' names across a form's control tree and look up image lists.
Imports obvafen.PD_WinTypeMgr
Imports obvafen.PD_WinFormTools
Imports obvafen.PD_WinTools
Imports obvafen.PD_WidgetTools

''' <summary>
''' Besides holding the list, the instance acts as the property page itself: setReadOnly and
''' setControl enable or disable its own child controls and change its Text.
''' </summary>
Public Class PD_WidgetMgr

    ''' <summary>
    ''' A control whose runtime type is pd_wformx and that has a Menu reports its height minus this
    ''' many pixels, and gets them added back when the height is applied, so the stored SizeY leaves
    ''' out the menu bar. Example: an outer height of 300 is stored as 280.
    ''' </summary>
    Private Const FORM_MENU_BAR_HEIGHT As Integer = 20

    Private Const DEF_FONT_NAME As String = "Microsoft Sans Serif"
    Private Const DEF_FONT_SIZE As Double = 8.25
    ''' <summary>
    ''' setControl compares getFontName output with this text and assignPropertiesToControl passes
    ''' it to getFontFromName, so it has to match the text those helpers produce.
    ''' </summary>
    Private Const DEF_FONT As String = """" & DEF_FONT_NAME & """, 8.25pt"
    ''' <summary>
    ''' These names are returned through the overridable def...Name methods, which is where a
    ''' derived manager changes what counts as a default.
    ''' </summary>
    Private Const DEF_FORE_COLOR As String = "ControlText"
    Private Const DEF_BACK_COLOR As String = "Control"
    Private Const DEF_CURSOR As String = "Default"
    Private Const DEF_DOCK_STYLE As String = "None"

    ''' <summary>
    ''' Holds the page's own Text while setControl shows the placeholder title for no control.
    ''' Nothing means no title is saved, so repeated calls without a control keep the first saved
    ''' title.
    ''' </summary>
    Private m_formText As String
    ''' <summary>
    ''' Set by setPpgCloseEventHandler. It is Protected, so derived pages can reach the callback.
    ''' </summary>
    Protected m_ppgCloseEventHandler As PpgCloseEventHandler

#Region "Private Methods"
    ''' <summary>
    ''' Searches the whole control tree under rootWidget for another control with this name,
    ''' ignoring case. The widget itself is skipped by reference, so its own current name does not
    ''' count. Each level checks its direct children before recursing into them, and rootWidget's
    ''' own name is not compared. Example: with a panel holding button1, asking about BUTTON1 for a
    ''' different control returns True from the recursive call on the panel.
    ''' </summary>
    Private Shared Function widgetNameUsed(ByVal name As String, ByVal widget As System.Windows.Forms.Control, ByVal rootWidget As System.Windows.Forms.Control) As Boolean
        If IsNothing(rootWidget) Then Return False

        Dim i As Integer
        Dim numWidgets As Integer = rootWidget.Controls.Count
        For i = 0 To numWidgets - 1
            If (Not rootWidget.Controls.Item(i) Is widget) And _
                (String.Compare(name, rootWidget.Controls.Item(i).Name, True) = 0) Then
                Return True
            End If
        Next

        For i = 0 To numWidgets - 1
            If widgetNameUsed(name, widget, rootWidget.Controls.Item(i)) Then Return True
        Next

        Return False
    End Function
    ''' <summary>
    ''' Returns the height that is stored as SizeY. A pd_wformx with a Menu loses
    ''' FORM_MENU_BAR_HEIGHT, so a 300-pixel form with a menu reports 280. Any other control, or
    ''' such a form without a menu, reports Size.Height, and no control reports 0.
    ''' </summary>
    Private Function getControlHeight() As Integer
        If IsNothing(m_control) Then Return 0

        ' GetType().Name is the short runtime class name, so only an exact, case-sensitive match
        ' on pd_wformx takes the branch that casts the control to Form.
        If m_control.GetType().Name.ToString() <> "pd_wformx" Then
            Return m_control.Size.Height
        Else
            Dim form As System.Windows.Forms.Form = CType(m_control, System.Windows.Forms.Form)
            If IsNothing(form.Menu) Then
                Return form.Size.Height
            Else
                Return form.Size.Height - FORM_MENU_BAR_HEIGHT
            End If
        End If
    End Function
    ''' <summary>
    ''' Applies a full outer height. Callers pass a value that already includes the menu bar:
    ''' assignPropertiesToControl adds it, and setDynamicPropertyValue adds the difference.
    ''' </summary>
    Private Sub setControlHeight(ByVal h As Integer)
        If IsNothing(m_control) Then Return

        If m_control.GetType().Name.ToString() <> "pd_wformx" Then
            m_control.Size = New System.Drawing.Size(m_control.Width, h)
        Else
            Dim form As System.Windows.Forms.Form = CType(m_control, System.Windows.Forms.Form)
            If IsNothing(form.Menu) Then
                form.Size = New System.Drawing.Size(form.Width, h)
            Else
                ' For a form with a menu, the size is assigned while no menu is attached, and then
                ' the same MainMenu object is put back.
                Dim temp As System.Windows.Forms.MainMenu = form.Menu
                form.Menu = Nothing
                form.Size = New System.Drawing.Size(form.Width, h)
                form.Menu = temp
            End If
        End If
    End Sub
    ''' <summary>
    ''' setProperty asks this before dropping a value that equals its default. The six names here
    ''' stay in the list once set, even at their defaults. So an empty Name, or a SizeX of 300, is
    ''' still stored and can be looked up.
    ''' </summary>
    Private Function removableProp(ByVal propName As String) As Boolean
        If propName = "Name" Then Return False
        If propName = "Text" Then Return False
        If propName = "PosX" Then Return False
        If propName = "PosY" Then Return False
        If propName = "SizeX" Then Return False
        If propName = "SizeY" Then Return False

        Return True     'just return true (all props in property list that are not named above are removable)
    End Function

#End Region
   

#Region "Public Properties"

    ''' <summary>
    ''' The constructor, setProperty and removeProperty keep this layout: entries 0 to m_numProps -
    ''' 1 are in use, and the array's upper bound equals m_numProps, leaving one spare default slot
    ''' at the end. setPropertyList takes the count from UBound on that basis.
    ''' </summary>
    Protected m_propList() As WidgetProperty   'property list
    ''' <summary>
    ''' Count of used entries, which is also the index of the spare slot.
    ''' </summary>
    Protected m_numProps As Integer            'number of properties
    Protected m_form As PD_WinForm                     'widget's form
    Protected m_control As System.Windows.Forms.Control   'the control describing this widget
    Protected m_readOnlyState As Boolean        'is form read only (or not)
    Protected m_disableName As Boolean      'for the ability to disable the changing of the widget's name in the property page (ie the name is not settable)
    Protected m_disableVisible As Boolean   'for the ability to disable the setting of the widget's visibility in the property page (ie the visible property is not settable)
    Protected m_propertyGrid As PD_CustomPropertyGrid  'property grid the holds properties of this vertex
    Public Delegate Sub PpgCloseEventHandler()


#End Region


#Region "Public Methods"
  

    ''' <summary>
    ''' Starts with the entries every list carries, Name and the four geometry values, all with
    ''' Nothing values. No control or form is attached yet, so the image, icon and dynamic-property
    ''' methods return early or give False until setForm and setControl have been called.
    ''' </summary>
    Sub New()
        m_control = Nothing
        m_form = Nothing
        m_formText = Nothing
        m_ppgCloseEventHandler = Nothing       'for property page closing

        m_numProps = Nothing
        ' Bounds 0 to 5: five named entries plus the spare slot.
        ReDim m_propList(5)
        If IsNothing(m_propList) Then Return

        m_numProps = 5              'number of default props in property list
        m_propList(0).name = "Name"           'index 0
        m_propList(1).name = "PosX"           'index 1
        m_propList(2).name = "PosY"           'index 2
        m_propList(3).name = "SizeX"          'index 3
        m_propList(4).name = "SizeY"          'index 4
        m_readOnlyState = False
        m_disableName = False
        m_disableVisible = False

        ' Built once per instance, including the temporary instances that the shared cursor
        ' helpers create.
        m_propertyGrid = New PD_CustomPropertyGrid
        m_propertyGrid.CommandsVisibleIfAvailable = True
        m_propertyGrid.Dock = System.Windows.Forms.DockStyle.Fill   'fill up the entire control (most usually just the tableLayoutPanel's cell that holds this control)
        m_propertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical    'display properties in alphabetical order (not categories)

       
    End Sub

    ''' <summary>
    ''' getDefPropValue, setControl, saveControlUI and assignPropertiesToControl all go through
    ''' these. A derived manager that overrides one changes both what is dropped from the list and
    ''' what is applied when the entry is missing.
    ''' </summary>
    Protected Overridable Function defForeColorName() As String
        Return DEF_FORE_COLOR
    End Function
    Protected Overridable Function defBackColorName() As String
        Return DEF_BACK_COLOR
    End Function
    Protected Overridable Function defCursorName() As String
        Return DEF_CURSOR
    End Function
    Protected Overridable Function defDockStyleName() As String
        Return DEF_DOCK_STYLE
    End Function

    ''' <summary>
    ''' Linear scan using String.Compare, which is case-sensitive, so BackColor and backcolor are
    ''' different entries. Returns the first matching index, or -1 when the list is Nothing or holds
    ''' no such name. Every list read and write goes through this method.
    ''' </summary>
    Protected Function findPropertyIndex(ByVal propName As String) As Integer

        Dim i As Integer
        If IsNothing(m_propList) Then Return -1
        For i = 0 To m_numProps
            If String.Compare(propName, m_propList(i).name) = 0 Then Return i
        Next

        Return -1                           'property not in property list
    End Function
    ''' <summary>
    ''' Gives a control with an empty Tag a fresh ObjectTag, marked enabled and visible, with no
    ''' tooltip and no cursor string. A Tag that already holds anything is left as it is. The shared
    ''' tag accessors call this first, so a control seen for the first time reads as enabled and
    ''' visible.
    ''' </summary>
    Protected Shared Sub createObjectTag(ByVal widget As System.Windows.Forms.Control)
        If IsNothing(widget) Then Return
        If Not IsNothing(widget.Tag) Then Return

        Dim ot As ObjectTag
        ot = New ObjectTag
        If IsNothing(ot) Then Return
        ot.m_enabled = True
        ot.m_visible = True
        ot.m_toolTip = Nothing
        ot.m_cursorTypeStr = Nothing

        widget.Tag = ot
    End Sub

#Region "Property Get/Set Methods"
    ''' <summary>
    ''' Stores an image as the decimal text of its handle in the form's image depository. Nothing
    ''' removes the property, and so does an image that ends up with no handle. An image not yet in
    ''' the depository is added when addMissingImage is True, unless it is the default background
    ''' image, which is left out. Example: an image found at handle 3 is stored as 3.
    ''' </summary>
    Protected Sub setImageProperty(ByVal propName As String, ByVal img As System.Drawing.Image, _
                                   ByVal addMissingImage As Boolean)
        If IsNothing(propName) Or IsNothing(m_form) Then Return
        If IsNothing(img) Then
            removeProperty(propName)        'img nothing -> "delete" the property
            Return
        End If

        Dim imgHandle As Integer
        If IsNothing(img) Then
            imgHandle = -1                  'not in depository
        Else
            imgHandle = m_form.getImageHandleFromImageDepository(img)
            If imgHandle < 0 Then
                If addMissingImage Then
                    'if image is not def btn bk img, add it to depository and reset handle
                    If Not PD_WinForm.imageIsDefBackgroundImage(img) Then
                        imgHandle = m_form.addImageToImageDepository(img)         'add if missing    
                    End If
                End If
            End If
        End If

        If imgHandle < 0 Then
            removeProperty(propName)        'imageHandle < 0 -> "delete" the property
        Else
            setProperty(propName, CStr(imgHandle))
        End If

    End Sub
    ''' <summary>
    ''' Inverse of setImageProperty. A present entry's text becomes a handle through strToInt and is
    ''' looked up in the depository, and a negative handle gives Nothing. An absent entry also gives
    ''' Nothing. When the argument is a property such as Control.BackgroundImage, VB writes the
    ''' result back to that property after the call.
    ''' </summary>
    Protected Sub assignImageProperty(ByVal propName As String, ByRef imgMember As System.Drawing.Image)
        If IsNothing(propName) Or IsNothing(m_form) Then Return

        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd >= 0 Then                'prop is in property list
            If IsNothing(m_form) Then Return

            Dim handle As Integer = strToInt(m_propList(propInd).value)
            Dim img As System.Drawing.Image
            If handle < 0 Then
                img = Nothing
            Else
                img = m_form.getImageFromImageDepository(handle)
            End If
            imgMember = img
        Else                                'prop "delete", no image
            imgMember = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same scheme as setImageProperty, applied to the form's icon depository. An icon that
    ''' iconIsDefault accepts is not added, so it leaves the property removed.
    ''' </summary>
    Protected Sub setIconProperty(ByVal propName As String, ByVal ic As System.Drawing.Icon, _
                                   ByVal addMissingIcon As Boolean)
        If IsNothing(propName) Or IsNothing(m_form) Then Return
        If IsNothing(ic) Then
            removeProperty(propName)        'img nothing -> "delete" the property
            Return
        End If

        Dim icHandle As Integer
        If IsNothing(ic) Then
            icHandle = -1                  'not in depository
        Else
            icHandle = m_form.getIconHandleFromIconDepository(ic)
            If icHandle < 0 And addMissingIcon Then
                'if icon is not def icon, add it to the depository
                If Not iconIsDefault(ic) Then
                    icHandle = m_form.addIconToIconDepository(ic)         'add if missing    
                End If
            End If
        End If

        If (icHandle < 0) Then
            removeProperty(propName)        'imageHandle < 0 -> "delete" the property
        Else
            setProperty(propName, CStr(icHandle))
        End If

    End Sub
    ''' <summary>
    ''' Inverse of setIconProperty: a present entry's handle is looked up in the icon depository,
    ''' while a negative handle or an absent entry gives Nothing. With no name or no form, icMember
    ''' keeps its value.
    ''' </summary>
    Protected Sub assignIconProperty(ByVal propName As String, ByRef icMember As System.Drawing.Icon)
        If IsNothing(propName) Or IsNothing(m_form) Then Return

        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd >= 0 Then                'prop is in property list
            If IsNothing(m_form) Then Return

            Dim handle As Integer = strToInt(m_propList(propInd).value)
            Dim ic As System.Drawing.Icon
            If handle < 0 Then
                ic = Nothing
            Else
                ic = m_form.getIconFromIconDepository(handle)
            End If

            icMember = ic
        Else                                'prop "delete", no icon
            icMember = Nothing
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Copies the form's image-list depository into two parallel arrays, lists and names, index for
    ''' index. With no form, imageLists is Nothing, the count is 0, and imageListNames is left
    ''' untouched.
    ''' </summary>
    Protected Shared Sub getImageLists(ByVal form As obvafen.PD_WinForm, ByRef imageLists() As System.Windows.Forms.ImageList, _
                                 ByRef imageListNames() As String, ByRef numImageLists As Integer)
        imageLists = Nothing
        numImageLists = 0
        If IsNothing(form) Then Return
        numImageLists = form.getNumImageListsInImageListDepository()

        ' ReDim with the count gives one slot more than the count, and only indexes 0 to
        ' numImageLists - 1 are filled.
        ReDim imageLists(numImageLists)
        If IsNothing(imageLists) Then
            numImageLists = 0
            Return
        End If
        ReDim imageListNames(numImageLists)
        If IsNothing(imageListNames) Then
            imageLists = Nothing
            numImageLists = 0
            Return
        End If

        Dim imageList As System.Windows.Forms.ImageList
        Dim imageListName As String
        Dim ind As Integer
        For ind = 0 To numImageLists - 1
            ' If any entry cannot be read, both arrays become Nothing and the count 0, so callers
            ' get no partly filled result.
            If Not form.getImageListEntryFromImageListDepository(ind, imageList, imageListName) Then
                imageLists = Nothing
                imageListNames = Nothing
                numImageLists = 0
                Return
            End If
            imageLists(ind) = imageList
            imageListNames(ind) = imageListName
        Next

    End Sub
    ''' <summary>
    ''' Matches by reference with Is, not by contents or name. Returns the position in the arrays
    ''' from getImageLists, or -1 when the list is absent or the array is Nothing.
    ''' </summary>
    Protected Function findImageListIndex(ByVal imageLists() As System.Windows.Forms.ImageList, ByVal numImageLists As Integer, _
                                          ByVal imgList As System.Windows.Forms.ImageList) As Integer
        If IsNothing(imageLists) Then Return -1

        Dim i As Integer
        For i = 0 To numImageLists - 1
            If imgList Is imageLists(i) Then Return i
        Next

        Return -1                           'image list not found
    End Function

    ''' <summary>
    ''' Enables or disables each child control of this page and remembers the state. setControl
    ''' reads m_readOnlyState when it attaches a control, so a read-only page stays disabled across
    ''' later setControl calls.
    ''' </summary>
    Public Sub setReadOnly(ByVal readOnlyState As Boolean)
        Dim i As Integer
        Dim numControls As Integer = Me.Controls.Count
        For i = 0 To numControls - 1
            If readOnlyState Then
                Me.Controls(i).Enabled = False
            Else
                Me.Controls(i).Enabled = True
            End If
        Next
        m_readOnlyState = readOnlyState
    End Sub
    ''' <summary>
    ''' Passing Nothing clears the stored callback.
    ''' </summary>
    Public Sub setPpgCloseEventHandler(ByVal func As PpgCloseEventHandler)
        m_ppgCloseEventHandler = func
    End Sub
    Public Sub refreshCustomPropGrid()
        If Not IsNothing(m_propertyGrid) Then
            m_propertyGrid.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Returns the array itself, not a copy, so changes the caller makes show up here. Because of
    ''' the spare slot, take the count from getNumProperties rather than from the array length.
    ''' </summary>
    Public Function getPropertyList() As WidgetProperty()
        Return m_propList
    End Function
    Public Function getNumProperties() As Integer
        Return m_numProps
    End Function
    ''' <summary>
    ''' Adopts the caller's array and takes the count from its upper bound under the spare-slot
    ''' layout: an array declared as x(5) with five entries gives 5. The list is then applied to the
    ''' attached control straight away.
    ''' </summary>
    Public Sub setPropertyList(ByRef propList() As WidgetProperty)
        m_propList = propList
        m_numProps = UBound(m_propList, 1)
        assignPropertiesToControl()
    End Sub
    ''' <summary>
    ''' With no list, findPropertyIndex returns -1 for every name. getPropertyValue then gives
    ''' Nothing, and assignPropertiesToControl falls back to defaults, with sizes of 1.
    ''' </summary>
    Public Sub clearPropertyList()
        m_propList = Nothing
        m_numProps = 0
    End Sub
    ''' <summary>
    ''' Compares two lists entry by entry in order, using the upper bounds as counts. Name and value
    ''' must match at each index, so [Name=a, PosX=1] and [PosX=1, Name=a] compare unequal.
    ''' </summary>
    Public Function propertyListsEqual(ByRef propList1() As WidgetProperty, ByRef propList2() As WidgetProperty) As Boolean
        Dim i As Integer
        Dim numProps As Integer = UBound(propList1, 1)
        If numProps <> UBound(propList2, 1) Then Return False

        For i = 0 To numProps - 1
            If Not propList1(i).propertiesEqual(propList2(i)) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Defaults in stored-text form. setProperty drops a removable entry whose value matches one of
    ''' these, and assignPropertiesToControl falls back to them for missing entries. BackgroundImage
    ''' -1 matches the handle for no image. A name not listed gives Nothing.
    ''' </summary>
    Public Overridable Function getDefPropValue(ByVal propName As String) As String
        If propName = "BackColor" Then Return defBackColorName()
        If propName = "BackgroundImage" Then Return "-1"
        If propName = "Cursor" Then Return defCursorName()
        If propName = "Dock" Then Return defDockStyleName()
        If propName = "Enabled" Then Return "TRUE"
        If propName = "Font" Then Return DEF_FONT
        If propName = "ForeColor" Then Return defForeColorName()
        If propName = "Name" Then Return ""
        If propName = "PosX" Then Return "0"
        If propName = "PosY" Then Return "0"
        If propName = "SizeX" Then Return "300"
        If propName = "SizeY" Then Return "300"
        If propName = "TabIndex" Then Return "0"
        If propName = "Text" Then Return ""
        If propName = "ToolTip" Then Return ""                  'no default tooltip
        If propName = "Visible" Then Return "TRUE"

        Return Nothing                      'not a property with default value
    End Function
    ''' <summary>
    ''' Gives Nothing both for a missing entry and for an entry whose value is Nothing.
    ''' </summary>
    Public Function getPropertyValue(ByVal propName As String) As String

        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd < 0 Then Return Nothing
        Return m_propList(propInd).value
    End Function
    ''' <summary>
    ''' A missing entry yields a default WidgetProperty, whose name and value are Nothing.
    ''' </summary>
    Public Function getProperty(ByVal propName As String) As WidgetProperty
        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd >= 0 Then Return m_propList(propInd)

        Dim prop As WidgetProperty
        Return prop
    End Function
    ''' <summary>
    ''' Replaces or appends a whole entry. The stored name is prop.name, while propName is used only
    ''' for the lookup and the default check. For a name with no default, getDefPropValue gives
    ''' Nothing, and VB string equality treats Nothing and an empty string as equal, so an empty
    ''' value removes such an entry.
    ''' </summary>
    Public Sub setProperty(ByVal propName As String, ByVal prop As WidgetProperty)

        If removableProp(propName) And prop.value = getDefPropValue(propName) Then
            removeProperty(propName)        'delete the property
            Return
        End If

        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd >= 0 Then
            m_propList(propInd) = prop
        Else
            ' Grows the array by one: the old spare slot takes the new entry and a new spare
            ' appears, so the bound still equals the count. Example: count 5 and bound 5 become
            ' bound 6, with the entry at 5 and a count of 6.
            ReDim Preserve m_propList(m_numProps + 1)       'preserving 1D array just increases last dimension, fast!
            m_propList(m_numProps) = prop                   'last index
            m_numProps = m_numProps + 1
        End If
    End Sub
    ''' <summary>
    ''' Changes only the value of an existing entry, or appends a name/value pair, after the same
    ''' default check. setProperty("Dock", "None") removes Dock, while setProperty("SizeX", "300")
    ''' keeps SizeX because it is not removable.
    ''' </summary>
    Public Sub setProperty(ByVal propName As String, ByVal value As String)

        If removableProp(propName) And value = getDefPropValue(propName) Then
            removeProperty(propName)        'delete the property
            Return
        End If

        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd >= 0 Then                'property is in property list
            m_propList(propInd).value = value
        Else                                'property is not in property list
            ReDim Preserve m_propList(m_numProps + 1)       'preserving 1D array just increases last dimension, fast!
            m_propList(m_numProps).name = propName          'last index
            m_propList(m_numProps).value = value
            m_numProps = m_numProps + 1
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the array without the named entry and keeps the other entries in order. A name that
    ''' is not in the list leaves it unchanged.
    ''' </summary>
    Public Sub removeProperty(ByVal propName As String)
        Dim i, j As Integer

        Dim propInd As Integer = findPropertyIndex(propName)
        If propInd < 0 Then Return

        ' The upper bound m_numProps - 1 gives m_numProps slots for m_numProps - 1 entries, so the
        ' spare-slot layout survives. Example: with a count of 6, removing index 2 copies indexes
        ' 0, 1, 3, 4 and 5 into 0 to 4, leaving slot 5 empty and a count of 5.
        Dim newProp(m_numProps - 1) As WidgetProperty
        j = 0
        For i = 0 To m_numProps - 1
            If i <> propInd Then                    'copy over everything except the property to be removed
                newProp(j) = m_propList(i)
                j = j + 1
            End If
        Next

        m_propList = newProp
        m_numProps = m_numProps - 1

    End Sub
    ''' <summary>
    ''' The form supplies the image and icon depositories and is the target of the point queries.
    ''' Image, icon and dynamic-property methods return early or give False until it is set.
    ''' </summary>
    Public Sub setForm(ByRef f As obvafen.PD_WinForm)
        m_form = f
    End Sub
    Public Function getControl() As System.Windows.Forms.Control
        Return m_control
    End Function
    ''' <summary>
    ''' Attaches a control without reading its state into the list, unlike setControl and
    ''' setControlPositionAndSize.
    ''' </summary>
    Public Sub setControlPtr(ByVal widget As System.Windows.Forms.Control)
        m_control = widget
    End Sub
    ''' <summary>
    ''' Attaches the control and refreshes only the four geometry entries. SizeY comes from
    ''' getControlHeight, so it leaves out a form's menu bar.
    ''' </summary>
    Public Overridable Sub setControlPositionAndSize(ByVal widget As System.Windows.Forms.Control)
        m_control = widget
        If IsNothing(m_control) Then
            setProperty("PosX", "")
            setProperty("PosY", "")
            setProperty("SizeX", "")
            setProperty("SizeY", "")                  'note propereis not removeable, set to ""
            Return
        End If

        setProperty("PosX", CStr(m_control.Location.X))
        setProperty("PosY", CStr(m_control.Location.Y))
        setProperty("SizeX", CStr(m_control.Size.Width))
        setProperty("SizeY", CStr(getControlHeight()))

    End Sub
    ''' <summary>
    ''' Attaches a control and rebuilds the list from it: a property at its default is removed, and
    ''' any other value is stored as text. Name, the geometry values and Text are stored whenever a
    ''' control is present. Enabled, Visible, ToolTip and a pd_wformx cursor come from the ObjectTag
    ''' in the control's Tag rather than from the control's own properties. When assignToUI is True,
    ''' the page itself is updated afterwards.
    ''' </summary>
    Public Overridable Sub setControl(ByVal widget As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        Dim i As Integer
        Dim s As String
        Dim tooltip As String
        Dim cursorTypeName As String

        m_control = widget
        If IsNothing(m_control) Then

            removeProperty("BackColor")
            removeProperty("BackgroundImage")
            removeProperty("Cursor")
            removeProperty("Dock")
            removeProperty("Enabled")
            removeProperty("Font")
            removeProperty("ForeColor")
            setProperty("Name", "")
            setProperty("PosX", "")
            setProperty("PosY", "")
            setProperty("SizeX", "")
            setProperty("SizeY", "")                        'note propereis not removeable, set to ""
            removeProperty("TabIndex")
            setProperty("Text", "")
            removeProperty("ToolTip")
            removeProperty("Visible")
        Else
            s = getColorName(m_control.BackColor)
            If s = defBackColorName() Then
                removeProperty("BackColor")
            Else
                setProperty("BackColor", s)
            End If
            setImageProperty("BackgroundImage", m_control.BackgroundImage, True)
            ' For a pd_wformx, the cursor text kept in its ObjectTag is used instead of
            ' Control.Cursor, and an empty or default string removes the entry.
            If m_control.GetType().Name.ToString() = "pd_wformx" Then
                cursorTypeName = getCursorTypeStr(m_control)
                If stringEmpty(cursorTypeName) Or cursorTypeName = defCursorName() Then
                    removeProperty("Cursor")
                Else
                    setProperty("Cursor", cursorTypeName)
                End If
            Else
                If getCursorName(m_control.Cursor) = defCursorName() Then
                    removeProperty("Cursor")
                Else
                    setProperty("Cursor", getCursorName(m_control.Cursor))
                End If
            End If
            If getDockStyleName(m_control.Dock) = defDockStyleName() Then
                removeProperty("Dock")
            Else
                setProperty("Dock", getDockStyleName(m_control.Dock))
            End If
            ' Reads the flag from the ObjectTag, which assignPropertiesToControl sets together
            ' with Control.Enabled. Only a disabled state is stored, as FALSE.
            If isEnabledControl(m_control) Then
                removeProperty("Enabled")
            Else
                setProperty("Enabled", "FALSE")
            End If
            s = PD_WinTypeMgr.getColorName(m_control.ForeColor)
            If s = defForeColorName() Then
                removeProperty("ForeColor")
            Else
                setProperty("ForeColor", s)
            End If
            ' The comparison is made as text against DEF_FONT, so the default font is recognized
            ' only when getFontName produces exactly that text.
            If getFontName(m_control.Font) = DEF_FONT Then
                removeProperty("Font")
            Else
                setProperty("Font", getFontName(m_control.Font))
            End If
            setProperty("Name", m_control.Name)
            setProperty("PosX", CStr(m_control.Location.X))
            setProperty("PosY", CStr(m_control.Location.Y))
            setProperty("SizeX", CStr(m_control.Size.Width))
            setProperty("SizeY", CStr(getControlHeight()))
            If m_control.TabIndex = 0 Then
                removeProperty("TabIndex")
            Else
                setProperty("TabIndex", CStr(m_control.TabIndex))
            End If
            setProperty("Text", m_control.Text)
            tooltip = getToolTipStr(m_control)
            If stringEmpty(tooltip) Then
                removeProperty("ToolTip")
            Else
                setProperty("ToolTip", tooltip)
            End If
            If isVisibleControl(m_control) Then
                removeProperty("Visible")
            Else
                setProperty("Visible", "FALSE")
            End If
        End If

        ' Without assignToUI the method stops here, and the page's title and child controls are
        ' left alone.
        If Not assignToUI Then Return       'used for saving

        ' With no control, the page's own title is saved once into m_formText, the placeholder
        ' title is shown, and the child controls are disabled. Attaching a control restores the
        ' title, clears the saved copy and re-enables the children unless the page is read-only.
        If IsNothing(m_control) Then
            If IsNothing(m_formText) Then m_formText = Me.Text 'save form's text
            Me.Text = "Widget Property Page" 'set form's text
            For i = 0 To Me.Controls.Count - 1
                Me.Controls(i).Enabled = False
            Next
        Else
            If Not IsNothing(m_formText) Then Me.Text = m_formText 'restore form's text
            m_formText = Nothing
            For i = 0 To Me.Controls.Count - 1
                Me.Controls(i).Enabled = Not m_readOnlyState
            Next
        End If
    End Sub
    ''' <summary>
    ''' Inverse of setControl: writes each list entry onto the attached control, and writes the
    ''' default for each missing entry, so a removed property is reset rather than left as it was.
    ''' Enabled, Visible, ToolTip and a pd_wformx cursor go both to the control and to its
    ''' ObjectTag, so setControl reads back the same values. Name is skipped when m_disableName is
    ''' set, and visibility when m_disableVisible is set.
    ''' </summary>
    Public Overridable Sub assignPropertiesToControl()
        If IsNothing(m_control) Then Return
        Dim form As System.Windows.Forms.Form
        Dim propInd As Integer, c As System.Drawing.Color

        propInd = findPropertyIndex("BackColor")
        If propInd >= 0 Then
            c = PD_WinTypeMgr.getColorFromName(m_propList(propInd).value)
            If IsNothing(c) Then
                m_control.BackColor = Color.FromName(defBackColorName())
            Else
                m_control.BackColor = c
            End If
        Else
            m_control.BackColor = Color.FromName(defBackColorName())
        End If

        ' BackgroundImage is passed ByRef, so VB copies the result back into the property after
        ' the call, which sets or clears the control's image.
        assignImageProperty("BackgroundImage", m_control.BackgroundImage)

        propInd = findPropertyIndex("Cursor")
        If propInd >= 0 Then
            m_control.Cursor = getCursorFromName(m_propList(propInd).value)
            If m_control.GetType().Name.ToString() = "pd_wformx" Then
                setCursorTypeStr(m_control, m_propList(propInd).value)
            End If
        Else
            m_control.Cursor = getCursorFromName(defCursorName())
            If m_control.GetType().Name.ToString() = "pd_wformx" Then
                setCursorTypeStr(m_control, defCursorName())
            End If
        End If
        propInd = findPropertyIndex("Dock")
        If propInd >= 0 Then
            m_control.Dock = getDockStyleFromName(m_propList(propInd).value)
        Else
            m_control.Dock = getDockStyleFromName(defDockStyleName())
        End If
        propInd = findPropertyIndex("Enabled")
        If propInd >= 0 Then
            If m_propList(propInd).value = "TRUE" Then
                m_control.Enabled = True
                setEnabledControlStr(m_control, True)
            Else
                m_control.Enabled = False
                setEnabledControlStr(m_control, False)
            End If
        Else
            m_control.Enabled = True
            setEnabledControlStr(m_control, True)
        End If
        propInd = findPropertyIndex("Font")
        If propInd >= 0 Then
            m_control.Font = getFontFromName(m_propList(propInd).value)
        Else
            m_control.Font = getFontFromName(DEF_FONT)
        End If
        propInd = findPropertyIndex("ForeColor")
        If propInd >= 0 Then
            c = PD_WinTypeMgr.getColorFromName(m_propList(propInd).value)
            If IsNothing(c) Then
                m_control.ForeColor = Color.FromName(defForeColorName())
            Else
                m_control.ForeColor = c
            End If
        Else
            m_control.ForeColor = Color.FromName(defForeColorName())
        End If

        If Not m_disableName Then               'only set the widget's name if not disabling it (can only be changed at widget creation time)
            propInd = findPropertyIndex("Name")
            If propInd >= 0 Then
                m_control.Name = m_propList(propInd).value
            Else
                m_control.Name = ""
            End If
        End If

        ' A missing position entry leaves 0. A missing size entry also leaves 0, which the clamp
        ' below raises to 1.
        Dim realPosX As Integer = 0
        Dim realPosY As Integer = 0
        Dim realSizeX As Integer = 0
        Dim realSizeY As Integer = 0
        propInd = findPropertyIndex("PosX")
        If propInd >= 0 Then
            realPosX = strToInt(m_propList(propInd).value)
        End If
        propInd = findPropertyIndex("PosY")
        If propInd >= 0 Then
            realPosY = strToInt(m_propList(propInd).value)
        End If
        propInd = findPropertyIndex("SizeX")
        If propInd >= 0 Then
            realSizeX = strToInt(m_propList(propInd).value)
        End If
        propInd = findPropertyIndex("SizeY")
        If propInd >= 0 Then
            realSizeY = strToInt(m_propList(propInd).value)
            ' The menu bar is added back because the stored SizeY leaves it out. A stored 280 on a
            ' pd_wformx with a menu becomes an outer height of 300.
            If m_control.GetType().Name.ToString() = "pd_wformx" Then
                form = CType(m_control, System.Windows.Forms.Form)
                If Not IsNothing(form.Menu) Then
                    realSizeY = realSizeY + FORM_MENU_BAR_HEIGHT
                End If
            End If
        End If
        ' Any size at or below 0 becomes 1.
        If realSizeX <= 0 Then realSizeX = 1
        If realSizeY <= 0 Then realSizeY = 1
        m_control.Location = New System.Drawing.Point(realPosX, realPosY)
        m_control.Size = New System.Drawing.Size(realSizeX, realSizeY)

        ' The height is applied again through setControlHeight, which for a pd_wformx with a menu
        ' assigns it while the menu is detached.
        setControlHeight(realSizeY)

        propInd = findPropertyIndex("TabIndex")
        If propInd >= 0 Then
            m_control.TabIndex = strToInt(m_propList(propInd).value)
        Else
            m_control.TabIndex = 0
        End If

        propInd = findPropertyIndex("Text")
        If propInd >= 0 Then
            m_control.Text = m_propList(propInd).value
        Else
            m_control.Text = getDefPropValue("Text")
        End If

        propInd = findPropertyIndex("ToolTip")
        If propInd >= 0 Then
            setToolTipStr(m_control, m_propList(propInd).value)
        Else
            ' When there is no ToolTip entry, Nothing is passed as the tooltip text.
            setToolTipStr(m_control, Nothing)
        End If

        If Not m_disableVisible Then                'only set visibility if not disabled
            propInd = findPropertyIndex("Visible")
            If propInd >= 0 Then
                If m_propList(propInd).value = "TRUE" Then
                    m_control.Visible = True
                    setVisibleControlStr(m_control, True)
                Else
                    m_control.Visible = False
                    setVisibleControlStr(m_control, False)
                End If
            Else
                m_control.Visible = True
                setVisibleControlStr(m_control, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the attached control's current state back into the list, using the same default rules
    ''' as setControl. Unlike setControl, it leaves the page's title and child controls alone, and
    ''' it leaves Name alone when m_disableName is set. With no control the list is unchanged. It
    ''' returns True in every case.
    ''' </summary>
    Public Overridable Function saveControlUI() As Boolean
        Dim s As String

        If Not IsNothing(m_control) Then
            If getColorName(m_control.BackColor) = defBackColorName() Then
                removeProperty("BackColor")
            Else
                setProperty("BackColor", getColorName(m_control.BackColor))
            End If
            setImageProperty("BackgroundImage", m_control.BackgroundImage, True)
            If m_control.GetType().Name.ToString() = "pd_wformx" Then
                s = getCursorTypeStr(m_control)
                If stringEmpty(s) Or s = defCursorName() Then
                    removeProperty("Cursor")
                Else
                    setProperty("Cursor", s)
                End If
            Else
                If getCursorName(m_control.Cursor) = defCursorName() Then
                    removeProperty("Cursor")
                Else
                    setProperty("Cursor", getCursorName(m_control.Cursor))
                End If
            End If
            If getDockStyleName(m_control.Dock) = defDockStyleName() Then
                removeProperty("Dock")
            Else
                setProperty("Dock", getDockStyleName(m_control.Dock))
            End If
            If isEnabledControl(m_control) Then
                removeProperty("Enabled")
            Else
                setProperty("Enabled", "FALSE")
            End If
            If getColorName(m_control.ForeColor) = defForeColorName() Then
                removeProperty("ForeColor")
            Else
                setProperty("ForeColor", getColorName(m_control.ForeColor))
            End If
            ' The font is compared as a Font object, with Equals, against the one built from
            ' DEF_FONT, unlike setControl's text comparison.
            If m_control.Font.Equals(PD_WinTypeMgr.getFontFromName(DEF_FONT)) Then
                removeProperty("Font")
            Else
                setProperty("Font", getFontName(m_control.Font))
            End If
            If Not m_disableName Then           'don't want to change widget's name once it is created
                setProperty("Name", m_control.Name)
            End If

            ' Each geometry value is passed through strToInt before it is stored.
            setProperty("PosX", CStr(strToInt(CStr(m_control.Location.X))))
            setProperty("PosY", CStr(strToInt(CStr(m_control.Location.Y))))
            setProperty("SizeX", CStr(strToInt(CStr(m_control.Size.Width))))
            setProperty("SizeY", CStr(strToInt(CStr(getControlHeight()))))
            If m_control.TabIndex = 0 Then
                removeProperty("TabIndex")
            Else
                setProperty("TabIndex", CStr(m_control.TabIndex))
            End If
            setProperty("Text", m_control.Text)
            If stringEmpty(getToolTipStr(m_control)) Then
                removeProperty("ToolTip")
            Else
                setProperty("ToolTip", getToolTipStr(m_control))
            End If
            If isVisibleControl(m_control) Then
                removeProperty("Visible")
            Else
                setProperty("Visible", "FALSE")
            End If
        End If

        Return True                             'success
    End Function
    ''' <summary>
    ''' Reads a value straight from the live control by name, without consulting or changing the
    ''' property list. Returns False when there is no control or form, or when the name is unknown,
    ''' and True otherwise. Enabled and Visible come from the control's own properties here, not
    ''' from its ObjectTag. SizeY excludes a form's menu bar.
    ''' </summary>
    Public Overridable Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean

        value = Nothing
        If IsNothing(m_control) Then Return False
        If IsNothing(m_form) Then Return False

        If name = "BackColor" Then                   'always return a color name that works (not "default", ie unknown color)
            value = getColorName(m_control.BackColor)
            Return True
        ElseIf name = "BackgroundImage" Then
            ' An image that is not in the depository takes whatever handle the depository returns,
            ' and setImageProperty treats a negative handle as missing.
            Dim bkImgHandle As Integer
            If m_control.BackgroundImage Is Nothing Then
                bkImgHandle = -1
            Else
                bkImgHandle = m_form.getImageHandleFromImageDepository(m_control.BackgroundImage)
            End If
            value = CStr(strToInt(CStr(bkImgHandle)))
            Return True
        ElseIf name = "Cursor" Then
            If m_control.GetType().Name.ToString() = "pd_wformx" Then
                value = getCursorTypeStr(m_control)
            Else
                value = getCursorName(m_control.Cursor)
            End If
            Return True
        ElseIf name = "Dock" Then
            value = getDockStyleName(m_control.Dock)
            Return True
        ElseIf name = "Enabled" Then
            value = getBoolName(m_control.Enabled)
            Return True
        ElseIf name = "Font" Then
            value = getFontName(m_control.Font)
            Return True
        ElseIf name = "ForeColor" Then
            value = getColorName(m_control.ForeColor)
            Return True
        ElseIf name = "IndPathOfItemAtPt" Then
            Dim args2() As String
            ' args must split on comma-plus-space into exactly two parts, read as x and y, so "10,
            ' 20" queries the point (10, 20). Any other shape leaves value as Nothing but still
            ' returns True.
            If PD_NetLayer.NetLayer.splitString(args, ", ", args2) = 2 Then
                value = getWidSelIndPathAtPoint(m_form, m_control.Name, CInt(args2(0)), CInt(args2(1)))
            End If
            Return True
        ElseIf name = "PosX" Then
            value = CStr(m_control.Location.X)
            Return True
        ElseIf name = "PosY" Then
            value = CStr(m_control.Location.Y)
            Return True
        ElseIf name = "SizeX" Then
            value = CStr(m_control.Size.Width)
            Return True
        ElseIf name = "SizeY" Then
            value = CStr(getControlHeight())
            Return True
        ElseIf name = "TabIndex" Then
            value = CStr(m_control.TabIndex)
            Return True
        ElseIf name = "Text" Then
            value = m_control.Text
            Return True
        ElseIf name = "TextSelection" Then
            Dim args2() As String
            If PD_NetLayer.NetLayer.splitString(args, ", ", args2) = 2 Then
                value = getWidgetSelectionTextAtPoint(m_form, m_control.Name, CInt(args2(0)), CInt(args2(1)))
            End If
            Return True
        ElseIf name = "ToolTip" Then
            value = getToolTipStr(m_control)
            Return True
        ElseIf name = "Visible" Then
            value = getBoolName(m_control.Visible)
            Return True
        End If

        Return False                        'name not recognized

    End Function
    ''' <summary>
    ''' Writes a value straight to the live control by name without updating the property list;
    ''' saveControlUI captures such changes into the list. Any exception inside is caught and
    ''' reported as False, the same result as an unknown name or a missing control or form. Example
    ''' for SizeY: a pd_wformx with a menu, with Size.Height 300 and getControlHeight 280, given
    ''' 400, passes 400 + 300 - 280 = 420 to setControlHeight.
    ''' </summary>
    Public Overridable Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        Dim i As Integer
        Dim args2() As String

        If IsNothing(m_control) Then Return False
        If IsNothing(m_form) Then Return False

        Try
            If name = "BackColor" Then
                m_control.BackColor = getColorFromName(value)
                Return True
            ElseIf name = "BackgroundImage" Then
                i = strToInt(value)
                If i < 0 Then
                    m_control.BackgroundImage = Nothing
                Else
                    m_control.BackgroundImage = m_form.getImageFromImageDepository(i)
                End If
                Return True
            ElseIf name = "BkImageFromFile" Then
                ' An empty value clears the background image.
                If stringEmpty(value) Then
                    m_control.BackgroundImage = Nothing
                Else
                    ' A file that fails isValidImageFile leaves the current image in place.
                    If isValidImageFile(value, True) Then
                        m_control.BackgroundImage = imageFromFile(value)
                    End If
                End If
                Return True
            ElseIf name = "BkImageFromImageDep" Then
                i = strToInt(value)
                m_control.BackgroundImage = m_form.getImageFromImageDepository(i)
                Return True
            ElseIf name = "Cursor" Then
                m_control.Cursor = getCursorFromName(value)
                If m_control.GetType().Name.ToString() = "pd_wformx" Then
                    setCursorTypeStr(m_control, value)
                End If
                Return True
            ElseIf name = "Dock" Then
                m_control.Dock = getDockStyleFromName(value)
                Return True
            ElseIf name = "Enabled" Then
                m_control.Enabled = getBoolFromName(value)
                Return True
            ElseIf name = "Focus" Then
                ' Focus acts like a command: only a true value does anything, and only on a
                ' control that can take focus.
                If getBoolFromName(value) Then
                    If m_control.CanFocus Then
                        m_control.Focus()
                    End If
                End If
                Return True
            ElseIf name = "Font" Then
                m_control.Font = getFontFromName(value)
                Return True
            ElseIf name = "ForeColor" Then
                m_control.ForeColor = getColorFromName(value)
                Return True
            ElseIf name = "PosX" Then
                m_control.Location = New System.Drawing.Point(strToInt(value), m_control.Location.Y)
                Return True
            ElseIf name = "PosY" Then
                m_control.Location = New System.Drawing.Point(m_control.Location.X, strToInt(value))
                Return True
            ElseIf name = "Refresh" Then
                m_control.Refresh()
                Return True
            ElseIf name = "SizeX" Then
                m_control.Size = New System.Drawing.Size(strToInt(value), m_control.Size.Height)
                Return True
            ElseIf name = "SizeY" Then
                ' The value leaves out the menu bar, as getDynamicPropertyValue gives it, so the
                ' bar's allowance is added back for the full height setControlHeight takes.
                setControlHeight(strToInt(value) + m_control.Size.Height - getControlHeight())
                Return True
            ElseIf name = "TabIndex" Then
                ' A negative tab index is stored as 0.
                If strToInt(value) < 0 Then
                    m_control.TabIndex = 0
                Else
                    m_control.TabIndex = strToInt(value)
                End If
                Return True
            ElseIf name = "Text" Then
                m_control.Text = value
                Return True
            ElseIf name = "TextSelection" Then
                ' Uses the same x, y argument format as the get side. A malformed args string does
                ' nothing but still returns True.
                If PD_NetLayer.NetLayer.splitString(args, ", ", args2) = 2 Then
                    selectWidgetSelectionTextAtPoint(m_form, m_control.Name, CInt(args2(0)), CInt(args2(1)))
                End If
                Return True
            ElseIf name = "ToolTip" Then
                setToolTipStr(m_control, value)
                Return True
            ElseIf name = "Visible" Then
                m_control.Visible = getBoolFromName(value)
                Return True
            End If
        Catch ex As Exception
        End Try

        Return False                        'name not recognized
    End Function
    ''' <summary>
    ''' These hooks do nothing here, and derived classes can override them.
    ''' </summary>
    Public Overridable Sub widgetMouseDown(ByVal widget As System.Windows.Forms.Control)
    End Sub
    Public Overridable Sub widgetMouseUp(ByVal widget As System.Windows.Forms.Control)
    End Sub

#End Region

#Region "Public Shared Methods"
    ''' <summary>
    ''' Reads the enabled flag from the control's ObjectTag, creating the tag first if Tag is empty.
    ''' A Nothing widget returns Nothing, which is False as a Boolean.
    ''' </summary>
    Public Shared Function isEnabledControl(ByVal widget As System.Windows.Forms.Control) As Boolean
        If IsNothing(widget) Then Return Nothing
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        ' ObjectTag is a structure, so this line unboxes a copy of what Tag holds.
        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return Nothing
        Return ot.m_enabled
    End Function
    Public Shared Sub setEnabledControlStr(ByVal widget As System.Windows.Forms.Control, ByVal enabledBool As Boolean)
        If IsNothing(widget) Then Return
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return
        ot.m_enabled = enabledBool
        ' Changing the copy does not change the boxed value inside Tag, so the copy is stored back
        ' into Tag.
        widget.Tag = ot
    End Sub
    Public Shared Function isVisibleControl(ByVal widget As System.Windows.Forms.Control) As Boolean
        If IsNothing(widget) Then Return Nothing
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return Nothing
        Return ot.m_visible
    End Function
    Public Shared Sub setVisibleControlStr(ByVal widget As System.Windows.Forms.Control, ByVal visibleBool As Boolean)
        If IsNothing(widget) Then Return
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return
        ot.m_visible = visibleBool
        ' Stores the changed copy back into Tag, for the same structure-copy reason as
        ' setEnabledControlStr.
        widget.Tag = ot
    End Sub
    ''' <summary>
    ''' The text lives in a ToolTip component kept in the tag. A widget whose tag has no ToolTip yet
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function getToolTipStr(ByVal widget As System.Windows.Forms.Control) As String
        If IsNothing(widget) Then Return Nothing
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return Nothing
        If IsNothing(ot.m_toolTip) Then Return Nothing       'no tooltip defined
        Return ot.m_toolTip.GetToolTip(widget)
    End Function
    ''' <summary>
    ''' Creates the tag's ToolTip on first use, one component per widget, and then sets the text on
    ''' it. assignPropertiesToControl passes Nothing here when there is no ToolTip entry.
    ''' </summary>
    Public Shared Sub setToolTipStr(ByVal widget As System.Windows.Forms.Control, ByVal toolTipStr As String)
        If IsNothing(widget) Then Return
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return
        If IsNothing(ot.m_toolTip) Then
            ot.m_toolTip = New System.Windows.Forms.ToolTip
            If IsNothing(ot.m_toolTip) Then Return
        End If
        ot.m_toolTip.SetToolTip(widget, toolTipStr)
        ' Without this write-back, a newly created ToolTip would be lost from the structure held
        ' in Tag.
        widget.Tag = ot
    End Sub
    ''' <summary>
    ''' Returns the cursor text kept in the tag, or the base default cursor name when the tag holds
    ''' none.
    ''' </summary>
    Public Shared Function getCursorTypeStr(ByVal widget As System.Windows.Forms.Control) As String
        If IsNothing(widget) Then Return Nothing
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        ' A temporary base-class instance supplies the default through getDefPropValue, so a
        ' derived manager's override of defCursorName is not consulted here. Building the instance
        ' also creates a property grid.
        Dim pdmgr As PD_WidgetMgr = New PD_WidgetMgr
        If IsNothing(pdmgr) Then Return Nothing

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return pdmgr.getDefPropValue("Cursor")
        If stringEmpty(ot.m_cursorTypeStr) Then Return pdmgr.getDefPropValue("Cursor")
        Return ot.m_cursorTypeStr
    End Function
    Public Shared Sub setCursorTypeStr(ByVal widget As System.Windows.Forms.Control, ByVal cursorTypeStr As String)
        If IsNothing(widget) Then Return
        createObjectTag(widget)         'make sure widget's tag has an objectTag struct

        Dim ot As ObjectTag = widget.Tag
        If IsNothing(ot) Then Return
        ' Empty text is replaced by the base default before storing, so the tag does not keep an
        ' empty cursor name.
        If stringEmpty(cursorTypeStr) Then
            Dim pdmgr As PD_WidgetMgr = New PD_WidgetMgr
            If IsNothing(pdmgr) Then Return
            cursorTypeStr = pdmgr.getDefPropValue("Cursor")
        End If
        ot.m_cursorTypeStr = cursorTypeStr
        widget.Tag = ot
    End Sub
    ''' <summary>
    ''' Names-only version of getImageLists with the same layout: one slot more than the count, and
    ''' entries 0 to numImageLists - 1 filled. If any entry cannot be read, it gives Nothing and a
    ''' count of 0.
    ''' </summary>
    Public Shared Sub getImageListNames(ByVal form As obvafen.PD_WinForm, ByRef imageListNames() As String, _
                                 ByRef numImageLists As Integer)
        numImageLists = Nothing
        numImageLists = 0
        If IsNothing(form) Then Return
        numImageLists = form.getNumImageListsInImageListDepository()

        ReDim imageListNames(numImageLists)
        If IsNothing(imageListNames) Then Return

        Dim imageList As System.Windows.Forms.ImageList
        Dim imageListName As String
        Dim ind As Integer
        For ind = 0 To numImageLists - 1
            If Not form.getImageListEntryFromImageListDepository(ind, imageList, imageListName) Then
                imageListNames = Nothing
                numImageLists = 0
                Return
            Else
                imageListNames(ind) = imageListName
            End If
        Next

    End Sub
    ''' <summary>
    ''' Looks a list up by name, using findStrArrIndex over the names from getImageLists. An unknown
    ''' name, a failed read or no form gives Nothing.
    ''' </summary>
    Public Shared Function getImageListFromName(ByVal form As obvafen.PD_WinForm, _
                    ByVal imageListName As String) As System.Windows.Forms.ImageList
        If IsNothing(form) Then Return Nothing

        Dim ind As Integer
        Dim imageListNames() As String
        Dim imageListArr() As System.Windows.Forms.ImageList
        Dim numImageLists As Integer
        getImageLists(form, imageListArr, imageListNames, numImageLists)
        ind = findStrArrIndex(imageListNames, numImageLists, imageListName)
        If ind < 0 Or ind >= numImageLists Then Return Nothing
        Return imageListArr(ind)
    End Function
    ''' <summary>
    ''' The checks run in order. An unchanged name, matching the current name exactly, is accepted
    ''' even if it is empty. An empty new name is rejected. A control that is not a pd_wformx may
    ''' not take the form's name, ignoring case. Finally, no other control anywhere under the form
    ''' may already use the name, ignoring case. issueErrMesg decides whether a rejection also shows
    ''' a message box. Example: on a form named Form1, renaming a button to form1 fails the
    ''' form-name check.
    ''' </summary>
    Public Shared Function checkValidNewControlName(ByVal name As String, ByVal widget As System.Windows.Forms.Control, _
                ByVal form As System.Windows.Forms.Form, ByVal issueErrMesg As Boolean) As Boolean
        If IsNothing(widget) Then Return False
        If IsNothing(form) Then Return False

        If name = widget.Name Then Return True      'no change on name -> return OK

        If stringEmpty(name) Then
            If issueErrMesg Then MessageBox.Show("Invalid UI component name", "UI Component Name Error")
            Return False
        End If
        If widget.GetType().Name.ToString() <> "pd_wformx" Then
            If String.Compare(name, form.Name, True) = 0 Then
                If issueErrMesg Then MessageBox.Show("Invalid UI component name: Cannot be same name as Windows Form", "UI Component Name Error")
                Return False
            End If
        End If
        If widgetNameUsed(name, widget, form) Then
            If issueErrMesg Then MessageBox.Show("UI component name " & name & " is already used", "UI Component Naming Error")
            Return False
        End If

        Return True
    End Function

#End Region

    ''' <summary>
    ''' One list entry, a property name and its value as text. Handles, numbers, colors, booleans
    ''' and fonts are all kept in string form.
    ''' </summary>
    Public Structure WidgetProperty
        Public name As String
        Public value As String

        ''' <summary>
        ''' Entries are equal when both name and value match under VB string comparison, where
        ''' Nothing and an empty string count as equal.
        ''' </summary>
        Public Function propertiesEqual(ByRef prop As WidgetProperty) As Boolean
            If IsNothing(prop) Then Return False
            If name <> prop.name Then Return False
            If value <> prop.value Then Return False
            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Per-control state kept in Control.Tag by createObjectTag and the shared accessors: the
    ''' enabled and visible flags last assigned through this class, the control's ToolTip component,
    ''' and the cursor name used for pd_wformx controls. As a structure, it is copied on each read
    ''' from Tag, which is why each setter writes it back.
    ''' </summary>
    Public Structure ObjectTag
        Public m_enabled As Boolean
        Public m_visible As Boolean
        Public m_toolTip As System.Windows.Forms.ToolTip
        Public m_cursorTypeStr As String
    End Structure

End Class
