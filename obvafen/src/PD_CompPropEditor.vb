' Builds and runs a modal property editor with one row per property: a read-only description box,
' a value shown either as a multiline text box or as a drop-down list, and an optional "..."
' browser button. Callers must call setNumRows first, because Init creates every row's controls
' only once and later resizing is ignored; then they fill rows, register forms and component
' entries, and call showWidget. A browser button picks a browse dialog from the row's list type
' and records the row in m_browserClickedIndex, and the dialog writes its result into that row's
' text box. Edits reach propertyValueChanged only while notifications are enabled, which
' showWidget switches on just before the dialog opens.
Imports pdnetlayer


'
' Class: PD_CompPropEditor
' Purpose:  UI-specific implementation of the PD_CompBasePropEditor class
' Calls-to/Inherits-from: PD_CompBasePropEditor, PD_WinForm
' Called-by/Inherited-by: none
' 
Partial Public Class PD_CompPropEditor
  Inherits PD_CompBasePropEditor

    ''' <summary>
    ''' One row of the component browser's list; browseComponents shows all three fields as columns
    ''' and uses type for filtering.
    ''' </summary>
    Protected Structure CompEntry
        Dim name As String
        Dim type As String
        Dim desc As String
    End Structure

    'Member variables
    Const DEF_WIN_WIDTH As Integer = 616
    ''' <summary>
    ''' Default form height; resized compares the current height against it to find how far the
    ''' panel must grow or shrink.
    ''' </summary>
    Const DEF_WIN_HEIGHT As Integer = 304
    Const DEF_PANEL_WIDTH As Integer = 594
    ''' <summary>
    ''' Default panel height, to which resized adds the clamped height difference.
    ''' </summary>
    Const DEL_PANEL_HEIGHT As Integer = 232
    ''' <summary>
    ''' Default width of the value column; resized adds the width difference to it, and every row's
    ''' text box and combo follow Label_Value's width.
    ''' </summary>
    Const DEF_VALUE_SIZE As Integer = 288
    ''' <summary>
    ''' The six row arrays below are allocated together by setNumRows and index the same row, so
    ''' index i in each belongs to one property row.
    ''' </summary>
    Protected m_descTextBoxes() As TextBox
    Protected m_valueTextBoxes() As TextBox
    Protected m_valueCombos() As ComboBox
    Protected m_browserButtons() As Button
    ''' <summary>
    ''' Per-row browser mode: -2 hides the button and does nothing on click, -1 opens a context menu
    ''' of browsers, and 0 to 8 picks one browser directly by its position in browserButtonClick's
    ''' menu list.
    ''' </summary>
    Protected m_browserListType() As Integer
    ''' <summary>
    ''' Per-row filter passed to the component and UI component browsers; an empty value lists every
    ''' entry.
    ''' </summary>
    Protected m_browserListFilter() As String
    ''' <summary>
    ''' Forms offered by the form browser and scanned by the UI component browser; only the first
    ''' m_numWinForms slots are filled.
    ''' </summary>
    Protected m_winForms() As PD_WinForm
    ''' <summary>
    ''' Entries for the component browser; only the first m_numCompEntries slots are filled, since
    ''' addCompEntry grows the array ahead of the count.
    ''' </summary>
    Protected m_compEntries() As CompEntry
    ''' <summary>
    ''' Set once Init has created the row controls; after that setNumRows has no effect and Init
    ''' returns at once.
    ''' </summary>
    Protected m_initialized As Boolean
    ''' <summary>
    ''' Gates every call to propertyValueChanged, so values set in code before the dialog is shown
    ''' do not count as user edits.
    ''' </summary>
    Protected m_enablePropChangeNotifications As Boolean
    ''' <summary>
    ''' Set while a text box is being typed into and consumed when focus leaves it, so a change is
    ''' reported once per edit instead of once per keystroke.
    ''' </summary>
    Protected m_textModified As Boolean
    Protected m_numRows As Integer
    Protected m_numWinForms As Integer
    Protected m_numCompEntries As Integer
    ''' <summary>
    ''' Row whose browser button was clicked last; every browse method writes its result into this
    ''' row's text box.
    ''' </summary>
    Protected m_browserClickedIndex As Integer

    ' Methods:
    Public Sub New()

        ' The base constructor and InitializeComponent must run first, because the designer
        ' controls (OK, Cancel, labels, Panel) they create are used below and by Init.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' initialize variables
        m_initialized = False
        ' Notifications stay off during setup so controls filled in code raise no property changes
        ' until showWidget enables them.
        m_enablePropChangeNotifications = False
        m_textModified = False
        m_numRows = 0
        m_numWinForms = 0
        m_winForms = Nothing
        m_numCompEntries = 0
        m_compEntries = Nothing
        ' Enter triggers OK and Escape triggers Cancel, which decide the result showWidget reads.
        AcceptButton = OK
        CancelButton = Cancel

    End Sub

    ''' <summary>
    ''' Creates the controls for each of m_numRows rows inside Panel, aligning them under the header
    ''' labels Label_Desc, Label_Value and Label_Browser. If it runs before setNumRows, m_numRows is
    ''' 0, no rows are created, and the initialized flag still blocks any later setNumRows.
    ''' </summary>
    Private Sub Init()
        If m_initialized = True Then
            Exit Sub
        End If
        ' assumes the row label client values have
        ' already been set
        Dim optionHeight As Integer
        ' Row pitch is the header height plus 2 pixels. For example, if Label_Desc is at Y 8 with
        ' height 20, the pitch is 22 and the offset is 13, so row 0 sits at 35 and row 1 at 57;
        ' the (i + 1) term keeps row 0 one pitch below the header.
        optionHeight = Label_Desc.Height + 2
        Dim optionOffsetVert As Integer = Label_Desc.Location.Y + 5
        Dim optionWidth As Integer = Label_Desc.Width
        Dim optionHeight2 As Integer = Label_Desc.Height
        Dim optionWidth2 As Integer = Label_Value.Width
        Dim browserWidth As Integer = Label_Browser.Width
        Dim optionOffsetHorz As Integer = Label_Desc.Location.X
        Dim optionOffsetHorz2 As Integer = Label_Value.Location.X
        Dim browserOffsetHorz As Integer = Label_Browser.Location.X
        Dim i As Integer
        For i = 0 To m_numRows - 1
            ' Description boxes are read-only, so only the value column can be edited.
            m_descTextBoxes(i) = New TextBox()
            m_descTextBoxes(i).Location = New Point(optionOffsetHorz, _
                ((i + 1) * optionHeight) + optionOffsetVert)
            m_descTextBoxes(i).Width = optionWidth
            m_descTextBoxes(i).Height = optionHeight2
            m_descTextBoxes(i).Multiline = True
            m_descTextBoxes(i).ReadOnly = True
            Panel.Controls.Add(m_descTextBoxes(i))

            ' The value text box and the combo share one position; which one shows is switched
            ' later by addComboValue or setComboBoxVisible.
            m_valueTextBoxes(i) = New TextBox()
            m_valueTextBoxes(i).Location = New Point(optionOffsetHorz2, _
                ((i + 1) * optionHeight) + optionOffsetVert)
            m_valueTextBoxes(i).Width = optionWidth2
            m_valueTextBoxes(i).Height = optionHeight2
            m_valueTextBoxes(i).Multiline = True
            Panel.Controls.Add(m_valueTextBoxes(i))
            ' A double-click opens the larger edit dialog, TextChanged marks the text dirty, and
            ' Leave reports the change, so these three handlers work as one path.
            AddHandler m_valueTextBoxes(i).MouseDown, AddressOf editValue
            AddHandler m_valueTextBoxes(i).TextChanged, AddressOf textValueChanged
            AddHandler m_valueTextBoxes(i).Leave, AddressOf textFieldLeave

            ' DropDownList restricts the combo to its listed values, so getPropValue always
            ' returns one of the items added through addComboValue.
            m_valueCombos(i) = New ComboBox()
            m_valueCombos(i).Location = New Point(optionOffsetHorz2, _
                ((i + 1) * optionHeight) + optionOffsetVert)
            m_valueCombos(i).Width = optionWidth2
            m_valueCombos(i).Height = optionHeight2
            m_valueCombos(i).Visible = False
            Panel.Controls.Add(m_valueCombos(i))
            m_valueCombos(i).Visible = False
            m_valueCombos(i).DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler m_valueCombos(i).SelectedValueChanged, AddressOf selectedValueChanged

            ' Browser buttons start hidden with list type -2; setBrowserListType decides whether
            ' they appear.
            m_browserButtons(i) = New Button()
            m_browserButtons(i).Location = New Point(browserOffsetHorz, _
                ((i + 1) * optionHeight) + optionOffsetVert)
            m_browserButtons(i).Width = browserWidth
            m_browserButtons(i).Height = optionHeight2
            m_browserButtons(i).Text = "..."
            m_browserButtons(i).TextAlign = ContentAlignment.MiddleCenter
            AddHandler m_browserButtons(i).Click, AddressOf browserButtonClick
            Panel.Controls.Add(m_browserButtons(i))
            m_browserButtons(i).Visible = False
            m_browserListType(i) = -2
            m_browserListFilter(i) = Nothing
        Next i

        ' Marked only after every row exists, so a second call returns at once instead of adding
        ' duplicate controls.
        m_initialized = True

    End Sub

    ' Overless:
    ' public:void propertyValueChanged(int row, string propName, string propVal);

    Protected Overrides Sub propertyValueChanged(ByVal row As Integer, _
        ByVal propName As String, ByVal propValue As String)
    End Sub

    ''' <summary>
    ''' Lays the form out for its new size by adding the size change to the default layout. The
    ''' change is clamped at -100 in width and -30 in height, so the columns never shrink below
    ''' those limits: a form 400 wide gives dW -216, clamped to -100, so Label_Value becomes 188
    ''' wide.
    ''' </summary>
    Private Sub resized(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Dim dW As Integer = Size.Width - DEF_WIN_WIDTH
        If dW < -100 Then
            dW = -100
        End If

        Dim dH As Integer = Size.Height - DEF_WIN_HEIGHT
        If dH < -30 Then
            dH = -30
        End If

        Label_Value.Width = (DEF_VALUE_SIZE + dW)
        ' The browser column is kept 2 pixels to the right of the value column, and every row's
        ' button is moved to match in the loop below.
        Label_Browser.Left = Label_Value.Left + Label_Value.Width + 2
        Panel.Width = (DEF_PANEL_WIDTH + dW)
        Panel.Height = (DEL_PANEL_HEIGHT + dH)

        ' size/move buttons
        OK.Top = Panel.Top + Panel.Height + 10
        Cancel.Top = OK.Top
        OK.Left = Panel.Width / 2 - OK.Width - 5
        Cancel.Left = Panel.Width / 2 + 5
        Dim i As Integer
        For i = 0 To m_numRows - 1
            ' Only width and horizontal position change; row heights and vertical positions stay
            ' as Init placed them.
            m_valueTextBoxes(i).Width = Label_Value.Width
            m_valueCombos(i).Width = Label_Value.Width
            m_browserButtons(i).Left = Label_Browser.Left
        Next i
    End Sub

    ''' <summary>
    ''' Opens a larger PD_EditBox on a double-click of a value text box; single clicks return so
    ''' normal caret placement is kept. A read-only row opens in view mode and its text is never
    ''' written back.
    ''' </summary>
    Private Sub editValue(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Clicks < 2 Then
            Exit Sub
        End If
        If IsNothing(sender) = True Then
            Exit Sub
        End If
        Dim dlg As PD_EditBox
        Dim tboxIndex As Integer = -1
        Dim i As Integer
        ' Finds which row raised the event by reference; a sender that is not a row text box
        ' leaves the index at -1 and ends the method.
        For i = 0 To m_numRows - 1
            If sender Is m_valueTextBoxes(i) Then
                tboxIndex = i
            End If
        Next i
        If tboxIndex < 0 Then
            Exit Sub
        End If

        dlg = New PD_EditBox()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        ' launch the edit box dialog
        ' modified slightly to take into 
        ' account textbox read only property
        dlg.setReadOnly(m_valueTextBoxes(tboxIndex).ReadOnly)
        If (m_valueTextBoxes(tboxIndex).ReadOnly) = True Then
            dlg.setTitle("View Component Property")
        Else
            dlg.setTitle("Edit Component Property")
        End If

        dlg.setText(m_valueTextBoxes(tboxIndex).Text)
        Dim result As System.Windows.Forms.DialogResult = dlg.ShowDialog
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        ' The dialog may return OK even in view mode, so the read-only check is repeated before
        ' the text is replaced.
        If m_valueTextBoxes(tboxIndex).ReadOnly = True Then
            Exit Sub
        End If

        ' if we are not read only
        ' get the result and store
        ' it in the correct textbox widget
        m_valueTextBoxes(tboxIndex).Text = dlg.getText()
    End Sub

    ''' <summary>
    ''' Only marks the text as changed; textFieldLeave does the reporting, so a typed value reaches
    ''' propertyValueChanged once, when the user leaves the box.
    ''' </summary>
    Private Sub textValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_enablePropChangeNotifications <> True Then
            Exit Sub
        End If

        ' textbox is being modified
        m_textModified = True

        ' go to text Field leave function
        ' to set PD_ComponentList class data
        ' after text is considered modified
    End Sub

    ''' <summary>
    ''' Reports a text row's new value when focus leaves the box, passing the row index, the
    ''' description text as the property name, and the current text.
    ''' </summary>
    Private Sub textFieldLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_textModified <> True Then
            Exit Sub
        End If
        ' reset modified flag
        m_textModified = False
        If m_enablePropChangeNotifications <> True Then
            Exit Sub
        End If

        Dim index As Integer = -1
        Dim i As Integer
        For i = 0 To m_numRows - 1
            If sender Is m_valueTextBoxes(i) Then
                index = i
            End If
        Next i

        If index < 0 Then
            Exit Sub
        End If
        ' The description text doubles as the property name, so setDesc must hold the name the
        ' caller expects back.
        propertyValueChanged(index, m_descTextBoxes(index).Text, m_valueTextBoxes(index).Text)
    End Sub

    ''' <summary>
    ''' Combo changes are reported at once, with no dirty flag, because a DropDownList can only
    ''' change to a listed value; the gate also silences the SelectedIndex reset that addComboValue
    ''' makes in code.
    ''' </summary>
    Private Sub selectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_enablePropChangeNotifications <> True Then
            Exit Sub
        End If
        Dim index As Integer = -1
        Dim i As Integer
        For i = 0 To m_numRows - 1
            If sender Is m_valueCombos(i) Then
                index = i
            End If
        Next i

        If index < 0 Then
            Exit Sub
        End If
        propertyValueChanged(index, m_descTextBoxes(index).Text, m_valueCombos(index).Text)
    End Sub

    ''' <summary>
    ''' Lets the user pick an existing file and writes its full path into the clicked row;
    ''' cancelling leaves the text unchanged.
    ''' </summary>
    Private Sub browseLoadFiles()

        Dim dlg As OpenFileDialog
        Dim result As DialogResult
        dlg = New OpenFileDialog()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        result = dlg.ShowDialog
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        m_valueTextBoxes(m_browserClickedIndex).Text = dlg.FileName

    End Sub

    ''' <summary>
    ''' Same flow as browseLoadFiles but with a save dialog; the menu built in browserButtonClick
    ''' leaves this entry out, so it is reached only through list type 1.
    ''' </summary>
    Private Sub browseSaveFiles()

        Dim dlg As SaveFileDialog
        Dim result As DialogResult
        dlg = New SaveFileDialog()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        result = dlg.ShowDialog
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        m_valueTextBoxes(m_browserClickedIndex).Text = dlg.FileName
    End Sub

    ''' <summary>
    ''' Writes the chosen folder path into the clicked row; cancelling leaves the text unchanged.
    ''' </summary>
    Private Sub browseFolder()
        Dim dlg As FolderBrowserDialog
        Dim result As DialogResult
        dlg = New FolderBrowserDialog()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        result = dlg.ShowDialog
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        m_valueTextBoxes(m_browserClickedIndex).Text = dlg.SelectedPath

    End Sub

    ''' <summary>
    ''' Shows the registered component entries in a three-column, ascending-sorted list, limited by
    ''' the row's filter, and writes the chosen names back to the row joined by CR-LF.
    ''' </summary>
    Private Sub browseComponents()

        Dim compNameFilter As String = m_browserListFilter(m_browserClickedIndex)

        Dim dlg As PD_WidgetListBox
        dlg = New PD_WidgetListBox()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        dlg.setThreeColumn("Name", "Type", "Description")
        dlg.setSorting(SortOrder.Ascending)
        ' The filter also shapes the captions, so a filter value appears in both the title and the
        ' prompt.
        If PD_WinFormTools.stringEmpty(compNameFilter) = True Then
            dlg.setTitle("Component Browser")
            dlg.setText("Select a Component")
        Else
            dlg.setTitle(compNameFilter & " Component Browser")
            dlg.setText("Select a " & compNameFilter & " Component")
        End If

        ' fill it up
        Dim i As Integer
        Dim isFilter As Boolean
        If m_numCompEntries > 0 Then
            For i = 0 To m_numCompEntries - 1
                ' An empty filter admits every entry; otherwise PD_WinFormTools.hasFilterOption
                ' decides from the entry's type whether it is listed.
                If PD_WinFormTools.stringEmpty(compNameFilter) = True Then
                    isFilter = True
                ElseIf PD_WinFormTools.hasFilterOption(compNameFilter, m_compEntries(i).type) Then
                    isFilter = True
                Else
                    isFilter = False
                End If
                If isFilter = True Then
                    dlg.addListViewEntry(m_compEntries(i).name, _
                        m_compEntries(i).type, m_compEntries(i).desc)
                End If
            Next i
        End If


        ' associate initial selection widgets
        ' with the list view widget
        Dim selections() As String
        ' The row's current text is split into a collection so names already chosen come up
        ' preselected in the list.
        PD_WinFormTools.getCollection(m_valueTextBoxes(m_browserClickedIndex).Text, selections)
        Dim iNumSelect As Integer = UBound(selections)
        For i = 0 To iNumSelect - 1
            dlg.addListViewSelection(selections(i))
        Next i

        ' pop-up dialog
        Dim result As System.Windows.Forms.DialogResult = dlg.ShowDialog()

        If result <> DialogResult.OK Then
            Exit Sub
        End If

        ' add widgets to textfield selections
        m_valueTextBoxes(m_browserClickedIndex).Text = _
            dlg.getListViewSelection(vbCrLf)

    End Sub

    ''' <summary>
    ''' Lists the name of every registered PD_WinForm, sorted, and writes the chosen name into the
    ''' clicked row.
    ''' </summary>
    Private Sub browseWindowsForms()

        Dim dlg As PD_CompEditorListBox
        dlg = New PD_CompEditorListBox()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        dlg.setTitle("Windows Form Browser")
        dlg.setText("Select a Windows Form")
        dlg.setSorted(True)

        ' fill it up
        Dim i As Integer
        Dim formName As String
        If m_numWinForms > 0 Then
            For i = 0 To m_numWinForms - 1
                ' getFormName fills formName through its argument; the name is then added as one
                ' list entry per registered form.
                m_winForms(i).getFormName(formName)
                dlg.addListBoxString(formName)
            Next i
        End If
        Dim result As System.Windows.Forms.DialogResult = dlg.ShowDialog()
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        ' The text is replaced only when an item is actually selected; OK with no selection keeps
        ' the old value.
        i = dlg.getListBoxSelectionIndex()
        If i >= 0 Then
            m_valueTextBoxes(m_browserClickedIndex).Text = dlg.getListBoxSelection()
        End If
    End Sub

    ''' <summary>
    ''' Offers a fixed, sorted list of event names and writes the chosen name into the clicked row.
    ''' </summary>
    Private Sub browseWindowsEvents()
        Dim dlg As PD_CompEditorListBox
        dlg = New PD_CompEditorListBox()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        dlg.setTitle("Window Event List")
        dlg.setText("Select a Window Event")
        dlg.setSorted(True)

        ' fill it up
        dlg.addListBoxString("MouseMoveEvent")
        dlg.addListBoxString("LeftMouseButtonDownEvent")
        dlg.addListBoxString("LeftMouseButtonUpEvent")
        dlg.addListBoxString("LeftMouseDblClickEvent")
        dlg.addListBoxString("MiddleMouseButtonDownEvent")
        dlg.addListBoxString("MiddleMouseButtonUpEvent")
        dlg.addListBoxString("RightMouseButtonDownEvent")
        dlg.addListBoxString("MouseWheelEvent")
        dlg.addListBoxString("KeyPressedEvent")
        dlg.addListBoxString("KeyReleasedEvent")
        dlg.addListBoxString("RightMouseButtonUpEvent")
        dlg.addListBoxString("SelectionChangedEvent")
        dlg.addListBoxString("CheckedChangedEvent")
        dlg.addListBoxString("LinkClickedEvent")
        dlg.addListBoxString("TimerEvent")
        dlg.addListBoxString("StateChangedEvent")
        dlg.addListBoxString("RefreshEvent")
        dlg.addListBoxString("FormMovedEvent")
        dlg.addListBoxString("FormResizedEvent")
        dlg.addListBoxString("FormCloseRequestEvent")
        dlg.addListBoxString("FormClosedEvent")
        dlg.addListBoxString("DragDropEvent")
        dlg.addListBoxString("DragDropEventResult")
        dlg.addListBoxString("ContextMenuEvent")
        dlg.addListBoxString("CustomEvent")

        Dim result As System.Windows.Forms.DialogResult = dlg.ShowDialog()
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        ' As with the form browser, the value changes only if an item was selected before OK.
        Dim index As Integer = dlg.getListBoxSelectionIndex()
        If index >= 0 Then
            m_valueTextBoxes(m_browserClickedIndex).Text = dlg.getListBoxSelection()
        End If

    End Sub

    ''' <summary>
    ''' Collects UI components from every registered form into a three-column list (name, type,
    ''' form), limited by the row's filter, and writes the chosen names back joined by CR-LF.
    ''' </summary>
    Private Sub browseWidgets()

        Dim widgetFilter As String = m_browserListFilter(m_browserClickedIndex)

        Dim dlg As PD_WidgetListBox
        dlg = New PD_WidgetListBox()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        dlg.setThreeColumn("Name", "Type", "Form")
        If PD_WinFormTools.stringEmpty(widgetFilter) = True Then
            dlg.setTitle("UI Component Browser")
            dlg.setText("Select a UI Component")
        Else
            dlg.setTitle(widgetFilter & " UI Component Browser")
            dlg.setText("Select a " & widgetFilter & " UI Component")
        End If
        dlg.setSorting(SortOrder.Ascending)

        ' fill it up
        Dim i As Integer

        If m_numWinForms > 0 Then
            For i = 0 To m_numWinForms - 1
                ' A fresh two-slot array with its first slot set to -1 is passed to each form's
                ' getWidgetList, together with the dialog it fills and the row's filter.
                Dim indices(1) As Integer
                indices(0) = -1
                m_winForms(i).getWidgetList(indices, dlg, True, widgetFilter)
            Next i
        End If

        ' set initial selections
        Dim selections() As String
        ' Names already in the row are split out and preselected, as in browseComponents.
        PD_WinFormTools.getCollection(m_valueTextBoxes(m_browserClickedIndex).Text, selections)
        Dim iNumSelect As Integer = UBound(selections)
        For i = 0 To iNumSelect - 1
            dlg.addListViewSelection(selections(i))
        Next i

        Dim result As System.Windows.Forms.DialogResult = dlg.ShowDialog()
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        m_valueTextBoxes(m_browserClickedIndex).Text = dlg.getListViewSelection(vbCrLf)

    End Sub

    ''' <summary>
    ''' Turns a Color into the short text stored in a row. Color.ToString gives text of the form
    ''' "Color [Red]": when the first seven characters are "Color [", the characters from index 7 to
    ''' the one before the closing bracket are returned. For "Color [Red]", the length is 11 and
    ''' indexes 7 to 9 give "Red"; text shorter than 7 characters, or with another prefix, is
    ''' returned unchanged.
    ''' </summary>
    Private Function getColorName(ByVal c As Color) As String
        If IsNothing(c) = True Then
            Return Nothing
        End If
        Dim str As String
        Dim val As String = c.ToString()
        Dim len As Integer = val.Length
        If len < 7 Then
            Return val
        End If
        Dim i As Integer

        ' Collects the first seven characters; str starts as Nothing, which VB string
        ' concatenation treats as empty.
        For i = 0 To 6
            str = str & val.Chars(i)
        Next i

        If str <> "Color [" Then
            Return val
        End If

        str = Nothing
        ' len - 2 stops before the final "]" so only the bracket's content is kept.
        For i = 7 To len - 2
            str = str & val.Chars(i)
        Next i

        Return str
    End Function

    Private Sub browseColors()

        Dim dlg As ColorDialog
        Dim result As DialogResult
        dlg = New ColorDialog()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        ' The dialog opens on the colour named by the row's current text, and on OK the chosen
        ' colour goes back into the row in getColorName's short form.
        dlg.Color = _
            PD_WinTypeMgr.getColorFromName(m_valueTextBoxes(m_browserClickedIndex).Text)
        result = dlg.ShowDialog
        If result <> DialogResult.OK Then
            Exit Sub
        End If
        m_valueTextBoxes(m_browserClickedIndex).Text = _
            getColorName(dlg.Color)
    End Sub

    ''' <summary>
    ''' Lists every installed font family, sorted, by the part of its ToString text after the first
    ''' "=", and writes the chosen family name into the clicked row.
    ''' </summary>
    Private Sub browseFonts()

        Dim dlg As PD_CompEditorListBox
        dlg = New PD_CompEditorListBox()
        If IsNothing(dlg) = True Then
            Exit Sub
        End If

        dlg.setTitle("Font Families List")
        dlg.setText("Select a Font Family")
        dlg.setSorted(True)

        Dim fontFams() As FontFamily
        fontFams = FontFamily.Families

        ' fill it up
        Dim family As FontFamily

        Dim i, index As Integer
        Dim val As String
        Dim upper As Integer
        Dim result As System.Windows.Forms.DialogResult
        For Each family In fontFams
            val = family.ToString
            index = -1
            upper = val.Length - 1
            For i = 0 To upper
                ' Only the first "=" is recorded, because index stays fixed once it is no longer
                ' negative.
                If val.Chars(i) = "=" And index < 0 Then
                    index = i
                End If
            Next i
            ' For text such as "[FontFamily: Name=Arial]", the trailing "]" is dropped first and
            ' then everything up to and including "=" is removed, leaving "Arial"; text with no
            ' "=" is listed unchanged.
            If index >= 0 Then
                If val.Chars(upper) = "]" Then
                    val = val.Substring(0, upper)
                End If
                val = val.Substring(index + 1)
            End If

            dlg.addListBoxString(val)
        Next family

        result = dlg.ShowDialog()

        If result <> DialogResult.OK Then
            Exit Sub
        End If

        i = dlg.getListBoxSelectionIndex()

        If i >= 0 Then
            m_valueTextBoxes(m_browserClickedIndex).Text = dlg.getListBoxSelection()
        End If
    End Sub

    ''' <summary>
    ''' Sends a menu choice to its browse method by the item's caption, so captions here must match
    ''' the labels made in browserButtonClick exactly; an unknown caption does nothing.
    ''' </summary>
    Private Sub browserSelectionListClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myMenuItem As MenuItem = CType(sender, System.Windows.Forms.MenuItem)
        If myMenuItem.Text = "File Browser" Then
            browseLoadFiles()
        ElseIf myMenuItem.Text = "Save File Browser" Then
            browseSaveFiles()
        ElseIf myMenuItem.Text = "Folder Browser" Then
            browseFolder()
        ElseIf myMenuItem.Text = "Component Browser" Then
            browseComponents()
        ElseIf myMenuItem.Text = "Window Forms Browser" Then
            browseWindowsForms()
        ElseIf myMenuItem.Text = "Windows Event List" Then
            browseWindowsEvents()
        ElseIf myMenuItem.Text = "UI Component Browser" Then
            browseWidgets()
        ElseIf myMenuItem.Text = "Color Browser" Then
            browseColors()
        ElseIf myMenuItem.Text = "Font Families Browser" Then
            browseFonts()
        End If
    End Sub

    ''' <summary>
    ''' Responds to a row's "..." button by finding the row, building the nine browser captions, and
    ''' then either showing a context menu or running one browser directly, depending on the row's
    ''' list type.
    ''' </summary>
    Private Sub browserButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim myMenus(9) As MenuItem
        If m_numRows = 0 Then
            Exit Sub
        End If

        Dim clickedIndex As Integer = -1
        For i = 0 To m_numRows - 1
            ' The clickedIndex < 0 test keeps the first matching row if a sender could match more
            ' than one.
            If sender Is m_browserButtons(i) And clickedIndex < 0 Then
                clickedIndex = i
            End If
        Next i
        If clickedIndex < 0 Then
            Exit Sub
        End If

        ' The array position of each caption is the number setBrowserListType stores: for example,
        ' list type 7 selects "Color Browser" and runs browseColors.
        myMenus(0) = New MenuItem("File Browser")
        If IsNothing(myMenus(0)) = True Then
            Exit Sub
        End If
        myMenus(1) = New MenuItem("Save File Browser")
        If IsNothing(myMenus(1)) = True Then
            Exit Sub
        End If
        myMenus(2) = New MenuItem("Folder Browser")
        If IsNothing(myMenus(2)) = True Then
            Exit Sub
        End If
        myMenus(3) = New MenuItem("Component Browser")
        If IsNothing(myMenus(3)) = True Then
            Exit Sub
        End If
        myMenus(4) = New MenuItem("Window Forms Browser")
        If IsNothing(myMenus(4)) = True Then
            Exit Sub
        End If
        myMenus(5) = New MenuItem("Windows Event List")
        If IsNothing(myMenus(5)) = True Then
            Exit Sub
        End If
        myMenus(6) = New MenuItem("UI Component Browser")
        If IsNothing(myMenus(6)) = True Then
            Exit Sub
        End If
        myMenus(7) = New MenuItem("Color Browser")
        If IsNothing(myMenus(7)) = True Then
            Exit Sub
        End If
        myMenus(8) = New MenuItem("Font Families Browser")
        If IsNothing(myMenus(8)) = True Then
            Exit Sub
        End If

        ' Saved before any browse method runs, because those methods read this field to know which
        ' row's text box gets the result.
        m_browserClickedIndex = clickedIndex

        If m_browserListType(clickedIndex) = -1 Then
            Dim newMenu As ContextMenu = New System.Windows.Forms.ContextMenu
            If IsNothing(newMenu) = True Then
                Exit Sub
            End If
            For i = 0 To 8
                ' Index 1 (the save-file browser) is left out of the menu, so it can be reached
                ' only through a direct list type of 1.
                If i <> 1 Then  ' omit save dialog for now
                    AddHandler myMenus(i).Click, _
                        AddressOf browserSelectionListClicked
                    newMenu.MenuItems.Add(myMenus(i))
                End If
            Next i
            ' The menu opens over the form at the clicked button's Location; each item's Click
            ' handler dispatches through browserSelectionListClicked.
            newMenu.Show(Me, m_browserButtons(clickedIndex).Location)
        ElseIf m_browserListType(clickedIndex) >= 0 Then
            ' A non-negative type skips the menu and reuses the matching MenuItem as the sender,
            ' so the same caption-based dispatch runs; -2 and other negative values below -1 do
            ' nothing.
            browserSelectionListClicked(myMenus(m_browserListType(clickedIndex)), e)
        End If
    End Sub

    ' Function: setTitle()
    ' wrapper for pdnetlayer function
    ' sets window title
    Public Function setTitle(ByVal title As String)
        ' The caption is stored in the form's Text property, which Windows Forms shows in the
        ' title bar.
        Me.Text = title
    End Function

    ' Function: setPropChangeNotifications()
    ' wrapper for pdnetlayer function
    ' sets/unsets property change notifications
    Public Sub setPropChangeNotifications(ByVal enable As Boolean)
        ' Turning this off also stops textFieldLeave and selectedValueChanged from reporting
        ' edits, though textFieldLeave still clears its dirty flag.
        m_enablePropChangeNotifications = enable
    End Sub

    ' Function: showWidget()
    ' wrapper for pdnetlayer function
    ' loads this class
    Public Function showWidget() As Boolean
        ' Creates the rows if no setup call has done so, focuses Cancel so Enter does not fall on
        ' a value box, enables change notifications, and shows the form modally. Returns True only
        ' when the dialog closes with OK.
        If m_initialized <> True Then
            Init()
        End If
        Cancel.Select()
        ' Enabled only here, so values filled in by code during setup raise no change
        ' notifications.
        setPropChangeNotifications(True)
        Dim result As System.Windows.Forms.DialogResult = ShowDialog()
        If result <> DialogResult.OK Then
            Return False  ' cancel selected
        End If
        Return True  ' ok selected
    End Function

    ' Method: setNumRows()
    ' class initialization function
    ' dynamically creates all child class
    ' widgets specific to this class
    Public Sub setNumRows(ByVal rows As Integer)
        ' Works only before Init has run: ReDim with the upper bound rows gives rows + 1 slots in
        ' each array, of which Init fills indexes 0 to rows - 1. Once any row call or showWidget
        ' has created the controls, this call does nothing.
        If m_initialized <> True Then

            ReDim m_descTextBoxes(rows)
            ReDim m_valueTextBoxes(rows)
            ReDim m_valueCombos(rows)
            ReDim m_browserButtons(rows)
            ReDim m_browserListType(rows)
            ReDim m_browserListFilter(rows)

            m_numRows = rows

            Init()  'init dialog
        End If
    End Sub

    ' Method: setDesc()
    ' wrapper for pdnetlayer function
    ' sets associated description widget att
    ' widget
    Public Sub setDesc(ByVal row As Integer, ByVal val As String)
        If m_initialized <> True Then
            Init()
        End If
        ' Rows at or past m_numRows are ignored, as in every row setter below.
        If row >= m_numRows Then
            Exit Sub
        End If
        m_descTextBoxes(row).Text = val
    End Sub

    ' Function: getPropValue()
    ' wrapper for pdnetlayer function
    ' gets property associated with the given
    ' row
    Public Function getPropValue(ByVal row As Integer) As String
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Return ""
        End If

        ' A row with combo items returns the selected item, which can be Nothing when no item is
        ' selected; any other row returns its text box text, even if the combo was made visible by
        ' setComboBoxVisible.
        If m_valueCombos(row).Items.Count > 0 Then
            Return CType(m_valueCombos(row).SelectedItem, String)
        End If

        Return m_valueTextBoxes(row).Text
    End Function

    ' Method: setPropValue()
    ' wrapper for pdnetlayer function
    ' sets associated property value at
    ' the given row
    Public Sub setPropValue(ByVal row As Integer, ByVal val As String)
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        ' Both controls receive the value, so the row reads back correctly whichever of the two is
        ' showing.
        m_valueTextBoxes(row).Text = val
        m_valueCombos(row).SelectedItem = val
    End Sub

    ' Method: addComboValue()
    ' wrapper for pdnetlayer function
    ' sets associated combo value at given
    ' row.  If called for the particular
    ' PD_WidgetListCell class instance
    ' widget will show as combo box widget
    Public Sub addComboValue(ByVal row As Integer, ByVal val As String)
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        ' Each call adds one item, switches the row to show the combo, and selects item 0 again;
        ' so a caller that adds the list and then sets a value should call setPropValue after the
        ' last addComboValue.
        m_valueCombos(row).Items.Add(val)
        m_valueCombos(row).Visible = True
        m_valueCombos(row).Enabled = True
        m_valueTextBoxes(row).Visible = False
        ' Changing SelectedIndex raises SelectedValueChanged, which is silent while notifications
        ' are disabled before showWidget.
        m_valueCombos(row).SelectedIndex = 0
    End Sub

    ' Method: setReadOnly()
    ' wrapper for pdnetlayer function
    ' sets associated textfield widget
    ' to read only
    Public Sub setReadOnly(ByVal row As Integer)
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        ' Only the text box becomes read-only; editValue then opens the edit dialog in view mode,
        ' and setBrowserListType hides the button only when told isReadOnly.
        m_valueTextBoxes(row).ReadOnly = True
    End Sub

    ' Method: setComboBoxVisible()
    ' wrapper for pdnetlayer function
    ' sets associated textfield/combo
    ' widgets visiblity flags accordingly
    ' when visible is set to true, set text 
    ' field invisible
    Public Sub setComboBoxVisible(ByVal row As Integer, ByVal visible As Boolean)
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        ' Exactly one of the two value controls shows at a time; getPropValue still picks its
        ' source by whether the combo has items, not by which control is visible.
        m_valueCombos(row).Visible = visible
        m_valueTextBoxes(row).Visible = Not visible
    End Sub

    ' Method: setSort()
    ' wrapper for pdnetlayer function
    ' sets combo box widget sort property according
    ' to param: sort
    Public Sub setSort(ByVal row As Integer, ByVal sort As Boolean)
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Dim tempVal As String
        Dim selected As String

        ' Changing Sorted reorders the combo's items, so the text and the selected item are saved
        ' first and restored afterwards to keep the same value chosen.
        tempVal = m_valueTextBoxes(row).Text
        selected = CType(m_valueCombos(row).SelectedItem, String)
        m_valueCombos(row).Sorted = sort
        m_valueTextBoxes(row).Text = tempVal
        m_valueCombos(row).SelectedItem = selected
    End Sub

    ' Mehtod: setBrowserListType()
    ' wrapper function for pdnetlayer
    ' function
    ' associates browserListType with
    ' associated browser buton
    Public Sub setBrowserListType(ByVal row As Integer, _
        ByVal type As Integer, ByVal isReadOnly As Boolean)
        ' Stores the row's browser mode and shows the button only when the row is not read-only,
        ' has no combo items, and the type is not -2. Because the combo test uses the current item
        ' count, addComboValue should run before this call for the button to stay hidden.
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If

        m_browserListType(row) = type
        If isReadOnly Then
            m_browserButtons(row).Visible = False
        ElseIf m_valueCombos(row).Items.Count = 0 Then
            If type = -2 Then
                m_browserButtons(row).Visible = False
            Else
                m_browserButtons(row).Visible = True
            End If
        Else
            ' if its a combo box, hide the browser button
            m_browserButtons(row).Visible = False
        End If
    End Sub

    ' Method: setBrowserListFilter()
    ' wrapper for pdnetlayer function
    ' sets browserListFilterType
    ' to supplied filterType param
    Public Sub setBrowserListFilter(ByVal row As Integer, ByVal filterType As String)
        If m_initialized <> True Then
            Init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If

        ' Read when the component or UI component browser opens for this row; the value is passed
        ' on to PD_WinFormTools.hasFilterOption or to each form's getWidgetList.
        m_browserListFilter(row) = filterType

    End Sub

    ''' <summary>
    ''' Setting the count to 0 empties both form browsers, which read only the first m_numWinForms
    ''' slots.
    ''' </summary>
    Public Sub clearWinForms()
        m_winForms = Nothing
        m_numWinForms = 0
    End Sub

    Public Sub addWinForm(ByVal winForm As PD_WinForm)
        If IsNothing(winForm) = True Then
            Exit Sub
        End If
        ' ReDim Preserve keeps the existing forms and grows the upper bound to count + 1, leaving
        ' one spare slot past the new entry; only the count decides what is read.
        ReDim Preserve m_winForms(m_numWinForms + 1)
        m_winForms(m_numWinForms) = winForm
        m_numWinForms = m_numWinForms + 1
    End Sub

    Public Sub addCompEntry(ByVal compName As String, ByVal compType As String, ByVal compDesc As String)
        ' An entry without a name is dropped; type and description may be Nothing, and a Nothing
        ' type is still handed to the filter check.
        If IsNothing(compName) = True Then
            Exit Sub
        End If
        ' Grows the array while keeping existing entries, writes the new entry at the current
        ' count, then advances the count, so entries keep the order in which they were added.
        ReDim Preserve m_compEntries(m_numCompEntries + 1)
        m_compEntries(m_numCompEntries).name = compName
        m_compEntries(m_numCompEntries).type = compType
        m_compEntries(m_numCompEntries).desc = compDesc
        m_numCompEntries = m_numCompEntries + 1
    End Sub

End Class
