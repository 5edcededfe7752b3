''' <summary>
''' Keeps a designer ListView and a named string property list in sync, in both directions.
''' setControl and saveControlUI read the control and store a setting only when it differs from the
''' default that getDefPropValue reports. assignPropertiesToControl writes the list back to the
''' control and falls back to those same defaults for absent entries. Columns and Items travel as
''' multi-line text that the createXProperty functions build and the createXFromProperty routines
''' parse. The nested PD_PropEditWrapper is what the property grid edits, and each visible change it
''' makes is recorded on the form as an edit command built from getDynamicPropertyValue text.
''' </summary>
Public Class PD_ListViewMgr

    ''' <summary>
    ''' Defaults are kept as their PD_WinTypeMgr name strings. A setting whose name equals one of
    ''' these is removed from the property list rather than stored, and an absent entry is restored
    ''' from the same constant, so one spelling serves both directions.
    ''' </summary>
    Private Const DEF_ALIGNMENT As String = "Top"
    Private Const DEF_BACK_COLOR As String = "Window"
    Private Const DEF_BORDER_STYLE As String = "Fixed3D"
    Private Const DEF_FORE_COLOR As String = "WindowText"
    Private Const DEF_HEADER_STYLE As String = "Clickable"
    Private Const DEF_SORT_ORDER As String = "None"
    Private Const DEF_VIEW_TYPE As String = "LargeIcon"

    ''' <summary>
    ''' The property grid is added to this form's controls once the designer components exist; it
    ''' receives its widget later, in setControl.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        m_propertyGrid.Text = "ListView Property Page"
        Controls.Add(m_propertyGrid)
    End Sub

    ''' <summary>
    ''' The grid is told to close first, and then the close callback runs only when one has been
    ''' assigned.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        m_propertyGrid.gridClosing()
        If Not IsNothing(m_ppgCloseEventHandler) Then
            m_ppgCloseEventHandler()
        End If
    End Sub

    ''' <summary>
    ''' Supplies the base class with this control type's default colour names.
    ''' </summary>
    Protected Overrides Function defForeColorName() As String
        Return DEF_FORE_COLOR
    End Function

    Protected Overrides Function defBackColorName() As String
        Return DEF_BACK_COLOR
    End Function

    ''' <summary>
    ''' Serializes the columns as one line per column: the header text in double quotes, the
    ''' PD_WinTypeMgr alignment name and the width, joined by ", " and ended by CRLF. Two columns
    ''' give two such lines, and createColumnsFromProperty expects exactly these three fields on
    ''' each line. A missing or empty collection returns Nothing.
    ''' </summary>
    Private Shared Function createColumnsProperty(ByRef columns As System.Windows.Forms.ListView.ColumnHeaderCollection) As String
        Dim str As String
        Dim i As Integer
        Dim cnt As Integer
        Dim col As System.Windows.Forms.ColumnHeader

        If IsNothing(columns) Then Return Nothing
        cnt = columns.Count
        If cnt = 0 Then Return Nothing

        ' Starting from Nothing works because VB string concatenation treats Nothing as an empty
        ' string.
        str = Nothing
        For i = 0 To cnt - 1
            col = columns.Item(i)
            ' The quotes around the header text pair with the Chr(34) delimiter arguments that
            ' createColumnsFromProperty passes to splitString when it reads the line back.
            str = str & "" & Chr(34) & col.Text & Chr(34) & ", "
            str = str & PD_WinTypeMgr.getTextAlignName(col.TextAlign) & ", "
            str = str & CStr(col.Width)
            str = str & vbCrLf
        Next i

        Return str
    End Function

    ''' <summary>
    ''' Rebuilds the columns from text made by createColumnsProperty. The collection is cleared on
    ''' entry. On any bad definition it is cleared again and the method returns, so the result holds
    ''' either every column or none, never a partial set.
    ''' </summary>
    Private Shared Sub createColumnsFromProperty(ByRef columns As System.Windows.Forms.ListView.ColumnHeaderCollection, ByVal propValue As String)
        Dim i As Integer
        Dim cnt As Integer
        Dim col As System.Windows.Forms.ColumnHeader
        Dim colDefs() As String
        Dim colDef() As String


        If IsNothing(columns) Then Return
        ' Clearing before parsing means an empty or Nothing value leaves the ListView without
        ' columns.
        columns.Clear()

        ' Each element of colDefs is treated as one column definition, matching the
        ' one-line-per-column layout of the writer. A count of zero stops here with the collection
        ' already empty.
        cnt = PD_NetLayer.NetLayer.splitString(propValue, colDefs)
        If cnt = 0 Then Return

        ' VB fixes a For loop's upper bound when the loop starts, so reassigning cnt inside the
        ' body does not change how many definitions are read.
        For i = 0 To cnt - 1
            col = New System.Windows.Forms.ColumnHeader
            If IsNothing(col) Then
                columns.Clear()
                Return
            End If

            ' Splits on spaces and commas with Chr(34) as both the opening and closing delimiter,
            ' the same quote character the writer puts around the header text.
            cnt = PD_NetLayer.NetLayer.splitString(colDefs(i), " ,", colDef, Chr(34), Chr(34), False, True)
            ' Any field count other than 3 throws away every column added so far. For example, a
            ' line with only text and alignment gives 2 and empties the collection.
            If cnt <> 3 Then
                columns.Clear()
                Return
            End If

            col.Text = colDef(0)
            ' The alignment and width come from their text forms through PD_WinTypeMgr, the
            ' inverse of getTextAlignName and CStr in createColumnsProperty.
            col.TextAlign = PD_WinTypeMgr.getTextAlignFromName(colDef(1))
            col.Width = PD_WinTypeMgr.strToInt(colDef(2))

            columns.Add(col)
        Next i
    End Sub

    ''' <summary>
    ''' Serializes items as one "Item" line each, followed by one "SubItem" line for each extra
    ''' subitem. An Item line holds quoted text, quoted fore and back colour names, the checked and
    ''' use-item-style flags, the image index and the font name. A SubItem line holds quoted text,
    ''' quoted colours and the font name. createItemsFromProperty depends on this order to attach
    ''' each SubItem line to the Item line above it.
    ''' </summary>
    Private Shared Function createItemsProperty(ByRef items As System.Windows.Forms.ListView.ListViewItemCollection) As String
        Dim str As String
        Dim i As Integer
        Dim cnt As Integer
        Dim ssCnt As Integer
        Dim j As Integer
        Dim item As System.Windows.Forms.ListViewItem
        Dim subItem As System.Windows.Forms.ListViewItem.ListViewSubItem

        ' A missing or empty collection returns Nothing, the same convention used for columns.
        If IsNothing(items) Then Return Nothing
        cnt = items.Count
        If cnt = 0 Then Return Nothing

        str = Nothing
        For i = 0 To cnt - 1
            item = items.Item(i)
            str = str & "" & "Item" & ", "
            str = str & "" & Chr(34) & item.Text & Chr(34) & ", "
            str = str & Chr(34) & PD_WinTypeMgr.getColorName(item.ForeColor) & Chr(34) & ", "
            str = str & Chr(34) & PD_WinTypeMgr.getColorName(item.BackColor) & Chr(34) & ", "
            str = str & PD_WinTypeMgr.getBoolName(item.Checked) & ", "
            str = str & PD_WinTypeMgr.getBoolName(item.UseItemStyleForSubItems) & ", "
            str = str & CStr(item.ImageIndex) & ", "
            ' The font name is written without quotes. The reader puts its first split piece back
            ' in quotes and rejoins the remaining pieces with ", " before passing the string to
            ' getFontFromName.
            str = str & PD_WinTypeMgr.getFontName(item.Font) & ", "
            ' Every line ends in ", " before the CRLF, so the reader's splitter sees a trailing
            ' separator after the last field.
            str = str & vbCrLf

            ssCnt = item.SubItems.Count
            ' Starts at 1 because SubItems(0) of a ListViewItem is the item's own text, which is
            ' already on the Item line. An item with a SubItems count of 1 writes no SubItem
            ' lines.
            For j = 1 To ssCnt - 1
                subItem = items.Item(i).SubItems.Item(j)
                str = str & "" & "SubItem" & ", "
                str = str & "" & Chr(34) & subItem.Text & Chr(34) & ", "
                str = str & Chr(34) & PD_WinTypeMgr.getColorName(subItem.ForeColor) & Chr(34) & ", "
                str = str & Chr(34) & PD_WinTypeMgr.getColorName(subItem.BackColor) & Chr(34) & ", "
                str = str & PD_WinTypeMgr.getFontName(subItem.Font) & ", "
                str = str & vbCrLf
            Next j
        Next i

        Return str
    End Function

    ''' <summary>
    ''' Parses text from createItemsProperty back into the collection. The collection is cleared on
    ''' entry. An empty line, an unknown keyword, a line that is too short or a SubItem before any
    ''' Item clears it again and stops, so one bad line drops every item.
    ''' </summary>
    Private Shared Sub createItemsFromProperty(ByRef items As System.Windows.Forms.ListView.ListViewItemCollection, ByVal propValue As String)
        Dim i As Integer
        Dim cnt As Integer
        Dim j As Integer
        ' Starts as Nothing so that a SubItem line with no Item before it can be detected. After
        ' that it holds the most recent Item, so following SubItem lines attach to it.
        Dim item As System.Windows.Forms.ListViewItem = Nothing
        Dim propDefs() As String
        Dim propDef As String
        Dim subItem As System.Windows.Forms.ListViewItem.ListViewSubItem
        Dim fontDef As String
        Dim pieces() As String


        If IsNothing(items) Then Return
        items.Clear()

        ' One element per line of the serialized text. A count of zero leaves the list empty.
        cnt = PD_NetLayer.NetLayer.splitString(propValue, propDefs)
        If cnt = 0 Then Return

        For i = 0 To cnt - 1
            ' j receives this line's field count and is reused further down as the font-joining
            ' loop variable.
            j = PD_NetLayer.NetLayer.splitString(propDefs(i), " ,", pieces, Chr(34), Chr(34), False, True)
            If j = 0 Then
                items.Clear()
                Return
            End If

            If StrComp(pieces(0), "Item") = 0 Then
                ' An Item line needs at least 9 fields: keyword, text, two colours, two flags, the
                ' image index and at least two font pieces.
                If j < 9 Then
                    items.Clear()
                    Return
                End If
                item = New System.Windows.Forms.ListViewItem
                If IsNothing(item) Then
                    items.Clear()
                    Return
                End If
                item.Text = pieces(1)
                item.ForeColor = PD_WinTypeMgr.getColorFromName(pieces(2))
                item.BackColor = PD_WinTypeMgr.getColorFromName(pieces(3))
                ' A flag is True only when its field matches "TRUE" under StrComp. Any other text
                ' gives False rather than an error.
                item.Checked = (StrComp(pieces(4), "TRUE") = 0)
                item.UseItemStyleForSubItems = (StrComp(pieces(5), "TRUE") = 0)
                ' The image index goes through strToInt, the inverse of the CStr used by the
                ' writer.
                item.ImageIndex = PD_WinTypeMgr.strToInt(pieces(6))
                ' Rebuilds the font text from the split pieces. For an 11-field line, pieces 7 and
                ' 8 start the string and the loop below appends pieces 9 and 10, each after ", ".
                fontDef = Chr(34) & pieces(7) & Chr(34) & ", "
                fontDef = fontDef & pieces(8)
                ' The upper bound j - 1 is evaluated once, before j is reset to 9. The loop
                ' therefore runs from 9 to the original field count minus one, and with exactly 9
                ' fields it runs zero times.
                For j = 9 To j - 1 Step 1
                    fontDef = fontDef & ", " & pieces(j)
                Next j
                item.Font = PD_WinTypeMgr.getFontFromName(fontDef)

                ' The item is added only after every field has been applied, so a rejected line
                ' never leaves a half-built item in the list.
                items.Add(item)
            ElseIf StrComp(pieces(0), "SubItem") = 0 Then
                ' A SubItem line must follow an Item line and carry at least 6 fields: keyword,
                ' text, two colours and at least two font pieces.
                If IsNothing(item) Then
                    items.Clear()
                    Return
                End If
                If j < 6 Then
                    items.Clear()
                    Return
                End If
                subItem = New System.Windows.Forms.ListViewItem.ListViewSubItem
                If IsNothing(subItem) Then
                    items.Clear()
                    Return
                End If
                subItem.Text = pieces(1)
                subItem.ForeColor = PD_WinTypeMgr.getColorFromName(pieces(2))
                subItem.BackColor = PD_WinTypeMgr.getColorFromName(pieces(3))
                ' Font text is rebuilt as for items, starting at field 4. For example, 8 fields
                ' give pieces 4 and 5 followed by pieces 6 and 7.
                fontDef = Chr(34) & pieces(4) & Chr(34) & ", "
                fontDef = fontDef & pieces(5)
                For j = 6 To j - 1 Step 1
                    fontDef = fontDef & ", " & pieces(j)
                Next j
                subItem.Font = PD_WinTypeMgr.getFontFromName(fontDef)

                ' Appending to the latest item keeps subitem order equal to line order, which is
                ' the order createItemsProperty wrote them in.
                item.SubItems.Add(subItem)
            Else
                items.Clear()
                Return
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Returns the default text for a property name. The base class is asked first, and only a
    ''' Nothing answer falls through to the ListView names here. These values are the ones
    ''' setControl and saveControlUI drop from the property list and the ones
    ''' assignPropertiesToControl applies when an entry is absent. An unknown name returns "".
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim val As String

        val = MyBase.getDefPropValue(name)
        If Not IsNothing(val) Then Return val

        If StrComp(name, "Alignment") = 0 Then
            Return DEF_ALIGNMENT

        ElseIf StrComp(name, "AllowColumnReorder") = 0 Then
            Return "FALSE"

        ElseIf StrComp(name, "AutoArrange") = 0 Then
            Return "TRUE"

        ElseIf StrComp(name, "BorderStyle") = 0 Then
            Return DEF_BORDER_STYLE

        ElseIf StrComp(name, "CheckBoxes") = 0 Then
            Return "FALSE"

        ElseIf StrComp(name, "Columns") = 0 Then
            ' Columns, ImageList and Items default to empty, meaning no columns, no image list and
            ' no items.
            Return ""

        ElseIf StrComp(name, "FullRowSelect") = 0 Then
            Return "FALSE"

        ElseIf StrComp(name, "GridLines") = 0 Then
            Return "FALSE"

        ElseIf StrComp(name, "HeaderStyle") = 0 Then
            Return DEF_HEADER_STYLE

        ElseIf StrComp(name, "HideSelection") = 0 Then
            Return "TRUE"

        ElseIf StrComp(name, "HoverSelection") = 0 Then
            Return "FALSE"

        ElseIf StrComp(name, "ImageList") = 0 Then
            Return ""

        ElseIf StrComp(name, "Items") = 0 Then
            Return ""

        ElseIf StrComp(name, "LabelEdit") = 0 Then
            Return "FALSE"

        ElseIf StrComp(name, "LabelWrap") = 0 Then
            Return "TRUE"

        ElseIf StrComp(name, "Scrollable") = 0 Then
            Return "TRUE"

        ElseIf StrComp(name, "Sorting") = 0 Then
            Return DEF_SORT_ORDER

        ElseIf StrComp(name, "View") = 0 Then
            Return DEF_VIEW_TYPE

        End If
        Return ""
    End Function

    ''' <summary>
    ''' Binds the page to a control, or to none when ctrl is Nothing, and loads the ListView
    ''' settings from that control into the property list. A control of another type shows an error
    ''' and returns before the base class is called. When assignToUI is False the list is still
    ''' filled, but the control is neither re-enabled nor refreshed.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        Dim lv As System.Windows.Forms.ListView
        Dim indx As Integer
        Dim imgListNames() As String
        Dim imgLists() As System.Windows.Forms.ImageList
        Dim imgListCnt As Integer
        Dim list As String

        If Not IsNothing(ctrl) Then
            ' StrComp returns a nonzero value on a mismatch, and the If treats that as True. The
            ' test compares the exact runtime type name, so a class derived from ListView under a
            ' different name is rejected.
            If StrComp(ctrl.GetType().Name.ToString(), "ListView") Then
                System.Windows.Forms.MessageBox.Show("Internal Error: Control not a ListView", "Internal Error")
                Return
            End If
        End If
        MyBase.setControl(ctrl, assignToUI)

        ' This narrowing conversion relies on the type check above. When ctrl is Nothing, lv is
        ' Nothing too.
        lv = ctrl
        If Not IsNothing(lv) Then
            ' The grid edits through a PD_PropEditWrapper around lv, so grid changes reach the
            ' real control and are recorded on m_form as edit commands.
            m_propertyGrid.setWidget(m_form, lv, New PD_PropEditWrapper(m_form, Me, lv), Me)
        End If

        ' With no control bound, every ListView-specific entry is removed so that no setting
        ' carries over from a previously bound control.
        If IsNothing(lv) Then
            removeProperty("Alignment")
            removeProperty("AllowColumnReorder")
            removeProperty("AutoArrange")
            removeProperty("BorderStyle")
            removeProperty("CheckBoxes")
            removeProperty("Columns")
            removeProperty("FullRowSelect")
            removeProperty("GridLines")
            removeProperty("HeaderStyle")
            removeProperty("HideSelection")
            removeProperty("HoverSelection")
            removeProperty("ImageList")
            removeProperty("Items")
            removeProperty("LabelEdit")
            removeProperty("LabelWrap")
            removeProperty("Scrollable")
            removeProperty("Sorting")
            removeProperty("View")

        Else
            ' Each setting is stored only when it differs from its default and removed otherwise.
            ' For example, AutoArrange True removes the entry, while False stores its boolean
            ' name.
            If StrComp(PD_WinTypeMgr.getListViewAlignmentName(lv.Alignment), DEF_ALIGNMENT) = 0 Then
                removeProperty("Alignment")
            Else
                setProperty("Alignment", PD_WinTypeMgr.getListViewAlignmentName(lv.Alignment))
            End If

            If lv.AllowColumnReorder = False Then
                removeProperty("AllowColumnReorder")
            Else
                setProperty("AllowColumnReorder", PD_WinTypeMgr.getBoolName(lv.AllowColumnReorder))
            End If

            If lv.AutoArrange = True Then
                removeProperty("AutoArrange")
            Else
                setProperty("AutoArrange", PD_WinTypeMgr.getBoolName(lv.AutoArrange))
            End If

            If StrComp(PD_WinTypeMgr.getBorderStyleName(lv.BorderStyle), DEF_BORDER_STYLE) = 0 Then
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(lv.BorderStyle))
            End If

            If lv.CheckBoxes = False Then
                removeProperty("CheckBoxes")
            Else
                setProperty("CheckBoxes", PD_WinTypeMgr.getBoolName(lv.CheckBoxes))
            End If

            ' A ListView without columns gets Nothing back from createColumnsProperty, and the
            ' entry is removed whenever stringEmpty reports the text empty.
            list = createColumnsProperty(lv.Columns)
            If PD_WinFormTools.stringEmpty(list) Then
                removeProperty("Columns")
            Else
                setProperty("Columns", list)
            End If

            If lv.FullRowSelect = False Then
                removeProperty("FullRowSelect")
            Else
                setProperty("FullRowSelect", PD_WinTypeMgr.getBoolName(lv.FullRowSelect))
            End If

            If lv.GridLines = False Then
                removeProperty("GridLines")
            Else
                setProperty("GridLines", PD_WinTypeMgr.getBoolName(lv.GridLines))
            End If

            If StrComp(PD_WinTypeMgr.getColumnHeaderStyleName(lv.HeaderStyle), DEF_HEADER_STYLE) = 0 Then
                removeProperty("HeaderStyle")
            Else
                setProperty("HeaderStyle", PD_WinTypeMgr.getColumnHeaderStyleName(lv.HeaderStyle))
            End If

            If lv.HideSelection = True Then
                removeProperty("HideSelection")
            Else
                setProperty("HideSelection", PD_WinTypeMgr.getBoolName(lv.HideSelection))
            End If

            If lv.HoverSelection = False Then
                removeProperty("HoverSelection")
            Else
                setProperty("HoverSelection", PD_WinTypeMgr.getBoolName(lv.HoverSelection))
            End If

            ' The image list is stored by its name on the form. The entry is removed when the
            ' control has no list, or when its list's index is negative or at or beyond
            ' imgListCnt, meaning it is not one of the form's named lists.
            getImageLists(m_form, imgLists, imgListNames, imgListCnt)
            If IsNothing(lv.LargeImageList) Then
                indx = -1
                removeProperty("ImageList")
            Else
                ' Array.IndexOf compares ImageList references, so only the very same ImageList
                ' object is found.
                indx = System.Array.IndexOf(imgLists, lv.LargeImageList)
                If indx < 0 Or indx >= imgListCnt Then
                    indx = -1
                    removeProperty("ImageList")
                Else
                    setProperty("ImageList", imgListNames(indx))
                End If
            End If
            ' Both views are made to share the large image list. This changes the control itself,
            ' not only the property list.
            lv.SmallImageList = lv.LargeImageList

            ' Items follow the same stored-only-when-present rule as Columns, using the
            ' Item/SubItem text format.
            list = createItemsProperty(lv.Items)
            If PD_WinFormTools.stringEmpty(list) Then
                removeProperty("Items")
            Else
                setProperty("Items", list)
            End If

            If lv.LabelEdit = False Then
                removeProperty("LabelEdit")
            Else
                setProperty("LabelEdit", PD_WinTypeMgr.getBoolName(lv.LabelEdit))
            End If

            If lv.LabelWrap = True Then
                removeProperty("LabelWrap")
            Else
                setProperty("LabelWrap", PD_WinTypeMgr.getBoolName(lv.LabelWrap))
            End If

            If lv.Scrollable = True Then
                removeProperty("Scrollable")
            Else
                setProperty("Scrollable", PD_WinTypeMgr.getBoolName(lv.Scrollable))
            End If

            If StrComp(PD_WinTypeMgr.getSortOrderName(lv.Sorting), DEF_SORT_ORDER) = 0 Then
                removeProperty("Sorting")
            Else
                setProperty("Sorting", PD_WinTypeMgr.getSortOrderName(lv.Sorting))
            End If

            If StrComp(PD_WinTypeMgr.getListViewTypeName(lv.View), DEF_VIEW_TYPE) = 0 Then
                removeProperty("View")
            Else
                setProperty("View", PD_WinTypeMgr.getListViewTypeName(lv.View))
            End If
        End If

        ' Everything after this point affects only the live control and the page's display.
        If Not assignToUI Then Return

        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Applies the property list to the control. Base properties go first, then each ListView
    ''' setting from its stored entry, or from its default when findPropertyIndex returns a negative
    ''' index. Nothing beyond the base call happens when no ListView is bound.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        Dim lv As System.Windows.Forms.ListView
        Dim i As Integer
        Dim indx As Integer
        Dim imgListNames() As String
        Dim imgLists() As System.Windows.Forms.ImageList
        Dim imgListCnt As Integer

        MyBase.assignPropertiesToControl()

        ' m_control is narrowed to a ListView. A Nothing control ends the method here.
        lv = m_control
        If IsNothing(lv) Then Return

        i = findPropertyIndex("Alignment")
        If i >= 0 Then
            lv.Alignment = PD_WinTypeMgr.getListViewAlignmentFromName(m_propList(i).value)
        Else
            ' Enum defaults are converted from the same name constants that getDefPropValue
            ' returns, so a stored value and a default always share one spelling.
            lv.Alignment = PD_WinTypeMgr.getListViewAlignmentFromName(DEF_ALIGNMENT)
        End If

        i = findPropertyIndex("AllowColumnReorder")
        If i >= 0 Then
            lv.AllowColumnReorder = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.AllowColumnReorder = False
        End If

        i = findPropertyIndex("AutoArrange")
        If i >= 0 Then
            lv.AutoArrange = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.AutoArrange = True
        End If

        i = findPropertyIndex("BorderStyle")
        If i >= 0 Then
            lv.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(i).value)
        Else
            lv.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        i = findPropertyIndex("CheckBoxes")
        If i >= 0 Then
            lv.CheckBoxes = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.CheckBoxes = False
        End If

        ' Columns are rebuilt from scratch on every call. An absent entry passes "", which clears
        ' any existing columns.
        i = findPropertyIndex("Columns")
        If i >= 0 Then
            createColumnsFromProperty(lv.Columns, m_propList(i).value)
        Else
            createColumnsFromProperty(lv.Columns, "")
        End If

        i = findPropertyIndex("FullRowSelect")
        If i >= 0 Then
            lv.FullRowSelect = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.FullRowSelect = False
        End If

        i = findPropertyIndex("GridLines")
        If i >= 0 Then
            lv.GridLines = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.GridLines = False
        End If

        i = findPropertyIndex("HeaderStyle")
        If i >= 0 Then
            lv.HeaderStyle = PD_WinTypeMgr.getColumnHeaderStyleFromName(m_propList(i).value)
        Else
            lv.HeaderStyle = PD_WinTypeMgr.getColumnHeaderStyleFromName(DEF_HEADER_STYLE)
        End If

        i = findPropertyIndex("HideSelection")
        If i >= 0 Then
            lv.HideSelection = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.HideSelection = True
        End If

        i = findPropertyIndex("HoverSelection")
        If i >= 0 Then
            lv.HoverSelection = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.HoverSelection = False
        End If

        ' An ImageList entry whose name matches none of the form's image lists clears both lists
        ' instead of failing. A match sets both lists to the same list.
        getImageLists(m_form, imgLists, imgListNames, imgListCnt)
        i = findPropertyIndex("ImageList")
        If i >= 0 Then
            indx = PD_WinFormTools.findStrArrIndex(imgListNames, imgListCnt, m_propList(i).value)
            If indx < 0 Then
                lv.LargeImageList = Nothing
                lv.SmallImageList = Nothing
            Else
                lv.LargeImageList = imgLists(indx)
                lv.SmallImageList = lv.LargeImageList
            End If
        Else
            lv.LargeImageList = Nothing
            lv.SmallImageList = Nothing
        End If

        ' Items are rebuilt the same way as columns, so an absent entry empties the ListView.
        i = findPropertyIndex("Items")
        If i >= 0 Then
            createItemsFromProperty(lv.Items, m_propList(i).value)
        Else
            createItemsFromProperty(lv.Items, "")
        End If

        i = findPropertyIndex("LabelEdit")
        If i >= 0 Then
            lv.LabelEdit = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.LabelEdit = False
        End If

        i = findPropertyIndex("LabelWrap")
        If i >= 0 Then
            lv.LabelWrap = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.LabelWrap = True
        End If

        i = findPropertyIndex("Scrollable")
        If i >= 0 Then
            lv.Scrollable = PD_WinTypeMgr.getBoolFromName(m_propList(i).value)
        Else
            lv.Scrollable = True
        End If

        i = findPropertyIndex("Sorting")
        If i >= 0 Then
            lv.Sorting = PD_WinTypeMgr.getSortOrderFromName(m_propList(i).value)
        Else
            lv.Sorting = PD_WinTypeMgr.getSortOrderFromName(DEF_SORT_ORDER)
        End If

        i = findPropertyIndex("View")
        If i >= 0 Then
            lv.View = PD_WinTypeMgr.getListViewTypeFromName(m_propList(i).value)
        Else
            lv.View = PD_WinTypeMgr.getListViewTypeFromName(DEF_VIEW_TYPE)
        End If

        ' A single repaint after all settings have been applied.
        lv.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the control's current ListView settings back into the property list, again storing
    ''' only values that differ from the defaults, and then re-enables and shows the control.
    ''' Returns False when the base save fails or no control is bound, and True otherwise. Unlike
    ''' setControl, booleans are written as the literals "TRUE" and "FALSE", and Columns and Items
    ''' are tested by Count.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        Dim lv As System.Windows.Forms.ListView
        Dim indx As Integer
        Dim imgListNames() As String
        Dim imgLists() As System.Windows.Forms.ImageList
        Dim imgListCnt As Integer

        ' A failed base save stops here and leaves every ListView entry unchanged.
        If Not MyBase.saveControlUI() Then Return False
        If IsNothing(m_control) Then Return False

        lv = m_control

        If StrComp(PD_WinTypeMgr.getListViewAlignmentName(lv.Alignment), DEF_ALIGNMENT) = 0 Then
            removeProperty("Alignment")
        Else
            setProperty("Alignment", PD_WinTypeMgr.getListViewAlignmentName(lv.Alignment))
        End If

        If lv.AllowColumnReorder = False Then
            removeProperty("AllowColumnReorder")
        Else
            setProperty("AllowColumnReorder", "TRUE")
        End If

        If lv.AutoArrange = True Then
            removeProperty("AutoArrange")
        Else
            setProperty("AutoArrange", "FALSE")
        End If

        If StrComp(PD_WinTypeMgr.getBorderStyleName(lv.BorderStyle), DEF_BORDER_STYLE) = 0 Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(lv.BorderStyle))
        End If

        If lv.CheckBoxes = False Then
            removeProperty("CheckBoxes")
        Else
            setProperty("CheckBoxes", "TRUE")
        End If

        ' Here the column count decides, so any non-empty collection is stored with whatever text
        ' createColumnsProperty produces.
        If lv.Columns.Count = 0 Then
            removeProperty("Columns")
        Else
            setProperty("Columns", createColumnsProperty(lv.Columns))
        End If

        If lv.FullRowSelect = False Then
            removeProperty("FullRowSelect")
        Else
            setProperty("FullRowSelect", "TRUE")
        End If

        If lv.GridLines = False Then
            removeProperty("GridLines")
        Else
            setProperty("GridLines", "TRUE")
        End If

        If StrComp(PD_WinTypeMgr.getColumnHeaderStyleName(lv.HeaderStyle), DEF_HEADER_STYLE) = 0 Then
            removeProperty("HeaderStyle")
        Else
            setProperty("HeaderStyle", PD_WinTypeMgr.getColumnHeaderStyleName(lv.HeaderStyle))
        End If

        If lv.HideSelection = True Then
            removeProperty("HideSelection")
        Else
            setProperty("HideSelection", "FALSE")
        End If

        If lv.HoverSelection = False Then
            removeProperty("HoverSelection")
        Else
            setProperty("HoverSelection", "TRUE")
        End If

        If IsNothing(lv.LargeImageList) Then
            removeProperty("ImageList")
        Else
            ' Without a form there are no named image lists to match against, so the entry is
            ' removed.
            If IsNothing(m_form) Then
                indx = -1
            Else
                getImageLists(m_form, imgLists, imgListNames, imgListCnt)
                ' Unlike setControl, no imgListCnt bound is applied. Any non-negative index from
                ' IndexOf is used to read imgListNames.
                indx = System.Array.IndexOf(imgLists, lv.LargeImageList)
            End If
            If indx < 0 Then
                removeProperty("ImageList")
            Else
                setProperty("ImageList", imgListNames(indx))
            End If
        End If

        If lv.Items.Count = 0 Then
            removeProperty("Items")
        Else
            setProperty("Items", createItemsProperty(lv.Items))
        End If

        If lv.LabelEdit = False Then
            removeProperty("LabelEdit")
        Else
            setProperty("LabelEdit", "TRUE")
        End If

        If lv.LabelWrap = True Then
            removeProperty("LabelWrap")
        Else
            setProperty("LabelWrap", "FALSE")
        End If

        If lv.Scrollable = True Then
            removeProperty("Scrollable")
        Else
            setProperty("Scrollable", "FALSE")
        End If

        If StrComp(PD_WinTypeMgr.getSortOrderName(lv.Sorting), DEF_SORT_ORDER) = 0 Then
            removeProperty("Sorting")
        Else
            setProperty("Sorting", PD_WinTypeMgr.getSortOrderName(lv.Sorting))
        End If

        If StrComp(PD_WinTypeMgr.getListViewTypeName(lv.View), DEF_VIEW_TYPE) = 0 Then
            removeProperty("View")
        Else
            setProperty("View", PD_WinTypeMgr.getListViewTypeName(lv.View))
        End If

        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' Assigning to the function's name sets its return value.
        saveControlUI = True
    End Function

    ''' <summary>
    ''' Reads one property of the live control as text. The base class is tried first, and its
    ''' answer is returned unchanged when it has one. Names handled here set value and return True.
    ''' An unknown name clears value and returns False. Besides the stored settings, this also
    ''' answers runtime-only queries: ItemIndex, MultiSelect, SelectedIndex and SelectedItem.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        Dim lv As System.Windows.Forms.ListView
        Dim i As Integer
        Dim idx As Integer
        Dim imgListNames() As String
        Dim imgLists() As System.Windows.Forms.ImageList
        Dim imgListCnt As Integer
        Dim cnt As Integer
        Dim selIndxs As System.Windows.Forms.ListView.SelectedIndexCollection

        If MyBase.getDynamicPropertyValue(name, args, value) Then Return True

        ' Once the base class declines, nothing can be answered without a bound ListView, and
        ' value is left as it was.
        lv = m_control
        If IsNothing(lv) Then Return False

        If StrComp(name, "Alignment") = 0 Then
            value = PD_WinTypeMgr.getListViewAlignmentName(lv.Alignment)
            Return True

        ElseIf StrComp(name, "AllowColumnReorder") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.AllowColumnReorder)
            Return True

        ElseIf StrComp(name, "AutoArrange") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.AutoArrange)
            Return True

        ElseIf StrComp(name, "BorderStyle") = 0 Then
            value = PD_WinTypeMgr.getBorderStyleName(lv.BorderStyle)
            Return True

        ElseIf StrComp(name, "CheckBoxes") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.CheckBoxes)
            Return True

        ElseIf StrComp(name, "Columns") = 0 Then
            ' Gives the same serialized text that is stored in the property list, or Nothing when
            ' there are no columns.
            value = createColumnsProperty(lv.Columns)
            Return True

        ElseIf StrComp(name, "FullRowSelect") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.FullRowSelect)
            Return True

        ElseIf StrComp(name, "GridLines") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.GridLines)
            Return True

        ElseIf StrComp(name, "HeaderStyle") = 0 Then
            value = PD_WinTypeMgr.getColumnHeaderStyleName(lv.HeaderStyle)
            Return True

        ElseIf StrComp(name, "HideSelection") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.HideSelection)
            Return True

        ElseIf StrComp(name, "HoverSelection") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.HoverSelection)
            Return True

        ElseIf StrComp(name, "ImageList") = 0 Then
            getImageLists(m_form, imgLists, imgListNames, imgListCnt)
            ' Uses findImageListIndex here, whereas other methods use Array.IndexOf. A result
            ' outside 0 to imgListCnt - 1 gives an empty name.
            idx = findImageListIndex(imgLists, imgListCnt, lv.LargeImageList)
            If idx < 0 Or idx >= imgListCnt Then
                value = ""
            Else
                value = imgListNames(idx)
            End If
            Return True

        ElseIf StrComp(name, "Items") = 0 Then
            value = createItemsProperty(lv.Items)
            Return True

        ElseIf StrComp(name, "ItemIndex") = 0 Then
            ' Returns the index of the first item whose text equals args, or "-1" when none
            ' matches. For items A, B, A and args A, the result is "0".
            value = "-1"
            If lv.Items.Count > 0 Then
                For i = 0 To lv.Items.Count - 1
                    If StrComp(args, lv.Items.Item(i).Text) = 0 Then
                        value = i.ToString
                        ' Setting i to Count lets the Next increment carry it past the bound,
                        ' which ends the search at the first match.
                        i = lv.Items.Count
                    End If
                Next i
            End If
            Return True

        ElseIf StrComp(name, "LabelEdit") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.LabelEdit)
            Return True

        ElseIf StrComp(name, "LabelWrap") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.LabelWrap)
            Return True

        ElseIf StrComp(name, "MultiSelect") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.MultiSelect)
            Return True

        ElseIf StrComp(name, "Scrollable") = 0 Then
            value = PD_WinTypeMgr.getBoolName(lv.Scrollable)
            Return True

        ElseIf StrComp(name, "SelectedIndex") = 0 Then
            ' Returns the first selected index as text, or "-1" when there is no selection. When
            ' several items are selected, only the first entry of SelectedIndices counts.
            selIndxs = lv.SelectedIndices
            If IsNothing(selIndxs) Then
                value = "-1"
                Return True
            End If
            cnt = selIndxs.Count
            If cnt = 0 Then
                value = "-1"
                Return True
            End If
            value = selIndxs.Item(0).ToString
            Return True

        ElseIf StrComp(name, "SelectedItem") = 0 Then
            ' Text of the first selected item, or "" when nothing is selected.
            If lv.SelectedItems.Count = 0 Then
                value = ""
            Else
                value = lv.SelectedItems.Item(0).Text
            End If
            Return True

        ElseIf StrComp(name, "Sorting") = 0 Then
            value = PD_WinTypeMgr.getSortOrderName(lv.Sorting)
            Return True

        ElseIf StrComp(name, "View") = 0 Then
            value = PD_WinTypeMgr.getListViewTypeName(lv.View)
            Return True

        End If
        ' An unknown name clears the output value so that callers never see a leftover string.
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' Applies one property to the live control from its text form. The base class is tried first.
    ''' Names handled here return True and unknown names return False. An exception raised while
    ''' converting or applying the value is caught and reported as False.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        Dim lv As System.Windows.Forms.ListView
        Dim res As Boolean
        Dim indx As Integer
        Dim imgListNames() As String
        Dim imgLists() As System.Windows.Forms.ImageList
        Dim imgListCnt As Integer

        If MyBase.setDynamicPropertyValue(name, args, value) Then Return True

        lv = m_control
        If IsNothing(lv) Then Return False

        Try
            ' AddItems sits in its own If, outside the chain below. It appends value as one new
            ' item's text, and because no later branch matches that name, res stays True.
            If StrComp(name, "AddItems") = 0 Then
                lv.Items.Add(value)
                res = True
            End If

            If StrComp(name, "Alignment") = 0 Then
                lv.Alignment = PD_WinTypeMgr.getListViewAlignmentFromName(value)
                res = True

            ElseIf StrComp(name, "AllowColumnReorder") = 0 Then
                lv.AllowColumnReorder = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "AutoArrange") = 0 Then
                lv.AutoArrange = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "BorderStyle") = 0 Then
                lv.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                res = True

            ElseIf StrComp(name, "CheckBoxes") = 0 Then
                lv.CheckBoxes = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "Columns") = 0 Then
                ' Columns and Items replace the whole collection from serialized text. A malformed
                ' value leaves the collection empty without raising an error, so True is still
                ' returned.
                createColumnsFromProperty(lv.Columns, value)
                res = True

            ElseIf StrComp(name, "FullRowSelect") = 0 Then
                lv.FullRowSelect = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "GridLines") = 0 Then
                lv.GridLines = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "HeaderStyle") = 0 Then
                lv.HeaderStyle = PD_WinTypeMgr.getColumnHeaderStyleFromName(value)
                res = True

            ElseIf StrComp(name, "HideSelection") = 0 Then
                lv.HideSelection = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "HoverSelection") = 0 Then
                lv.HoverSelection = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "ImageList") = 0 Then
                getImageLists(m_form, imgLists, imgListNames, imgListCnt)
                indx = PD_WinFormTools.findStrArrIndex(imgListNames, imgListCnt, value)
                ' An unknown name clears both image lists, and a known one sets both to the same
                ' list, matching assignPropertiesToControl.
                If indx < 0 Or indx >= imgListCnt Then
                    lv.LargeImageList = Nothing
                    lv.SmallImageList = Nothing
                Else
                    lv.LargeImageList = imgLists(indx)
                    lv.SmallImageList = lv.LargeImageList
                End If
                res = True

            ElseIf StrComp(name, "Items") = 0 Then
                createItemsFromProperty(lv.Items, value)
                res = True

            ElseIf StrComp(name, "LabelEdit") = 0 Then
                lv.LabelEdit = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "LabelWrap") = 0 Then
                lv.LabelWrap = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "MultiSelect") = 0 Then
                lv.MultiSelect = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "Scrollable") = 0 Then
                lv.Scrollable = PD_WinTypeMgr.getBoolFromName(value)
                res = True

            ElseIf StrComp(name, "Sorting") = 0 Then
                lv.Sorting = PD_WinTypeMgr.getSortOrderFromName(value)
                res = True

            ElseIf StrComp(name, "View") = 0 Then
                lv.View = PD_WinTypeMgr.getListViewTypeFromName(value)
                res = True

            End If
        Catch e As Exception
            Return False
        End Try
        ' res keeps its initial False when no branch matched the name.
        Return res
    End Function

    ''' <summary>
    ''' A ListView subclass that the property grid edits in place of the real control. Each Shadows
    ''' property forwards to m_widget. Properties marked Browsable False are hidden from the grid
    ''' and simply pass values through. The visible ones compare, apply, record the change on m_form
    ''' and refresh the form.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits System.Windows.Forms.ListView

        ''' <summary>
        ''' The real control being edited, its form, and the manager used to read and write property
        ''' values as text.
        ''' </summary>
        Private m_widget As System.Windows.Forms.ListView
        Private m_form As PD_WinForm
        Private m_widgetMgr As PD_WidgetMgr

        ''' <summary>
        ''' If any argument is Nothing, the constructor returns early and all three fields stay
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As System.Windows.Forms.ListView)
            MyBase.New()
            Dim imgListNames() As String
            Dim imgLists() As System.Windows.Forms.ImageList
            Dim imgListCnt As Integer

            If IsNothing(form) Then Return
            If IsNothing(widgetMgr) Then Return
            If IsNothing(widget) Then Return

            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget

            ' Unqualified, these names bind to this class's shadowed properties, so the
            ' assignments write m_widget's own lists back into m_widget.
            LargeImageList = m_widget.LargeImageList
            SmallImageList = m_widget.SmallImageList

            getImageLists(m_form, imgLists, imgListNames, imgListCnt)
            ' Publishes the form's image list names through a Shared field of PD_StringConverter,
            ' the type converter attached to ImageListName. Because the field is shared, it holds
            ' the names from the most recently constructed wrapper.
            PD_StringConverter.m_strItems = imgListNames
        End Sub

        ''' <summary>
        ''' Browsable False keeps this property out of the grid. Its setter writes to the real
        ''' control without recording an edit command.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property AccessibleRole() As String
            Get
                ' AccessibleRole is exposed as text. The getter converts the enum to its numeric
                ' string, and the setter needs numeric text because CInt throws on anything else.
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CInt(Value)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property Activation() As System.Windows.Forms.ItemActivation
            Get
                Return m_widget.Activation
            End Get
            Set(ByVal Value As System.Windows.Forms.ItemActivation)
                m_widget.Activation = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Alignment() As System.Windows.Forms.ListViewAlignment
            Get
                Return m_widget.Alignment
            End Get
            Set(ByVal Value As System.Windows.Forms.ListViewAlignment)
                ' Setters act only on a real change, in a fixed order: read the old text through
                ' getDynamicPropertyValue, set the control, read the new text, then record both
                ' with addEditPropCommand. Reading after the set records the value the control
                ' actually holds, not just the one requested.
                If Not m_widget.Alignment.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Alignment"
                    ' Nothing is passed for args because none of these properties take an
                    ' argument.
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.Alignment = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    ' The widget's name is passed twice because it does not change here. Only the
                    ' Name setter passes different old and new names.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property AllowColumnReorder() As Boolean
            Get
                Return m_widget.AllowColumnReorder
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.AllowColumnReorder.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "AllowColumnReorder"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.AllowColumnReorder = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As System.Windows.Forms.AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property AutoArrange() As Boolean
            Get
                Return m_widget.AutoArrange
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.AutoArrange.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "AutoArrange"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.AutoArrange = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property BackColor() As System.Drawing.Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' BackColor has no branch in this manager's getDynamicPropertyValue, so both the
                ' old and new text come from the base implementation that method calls first.
                If Not m_widget.BackColor.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "BackColor"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.BackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Images are compared by reference with Is rather than with Equals.
                If Not m_widget.BackgroundImage Is Value Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String
                    Dim handle As Integer

                    props(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.BackgroundImage = Value
                    ' The new value is recorded as the image's handle in the form's image
                    ' depository. A negative handle means the image is not there yet, so it is
                    ' added and the new handle is used.
                    handle = m_form.getImageHandleFromImageDepository(Value)
                    If handle < 0 Then handle = m_form.addImageToImageDepository(Value)
                    newVals(0) = CStr(PD_WinTypeMgr.strToInt(CStr(handle)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.BorderStyle)
                If Not m_widget.BorderStyle.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "BorderStyle"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.BorderStyle = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property CheckBoxes() As Boolean
            Get
                Return m_widget.CheckBoxes
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.CheckBoxes.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "CheckBoxes"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.CheckBoxes = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Columns() As System.Windows.Forms.ListView.ColumnHeaderCollection
            Get
                Return m_widget.Columns
            End Get
            Set(ByVal Value As System.Windows.Forms.ListView.ColumnHeaderCollection)
                ' Collection setters serialize the incoming collection and apply that text through
                ' setDynamicPropertyValue, which rebuilds m_widget's columns from it. The recorded
                ' new value is therefore exactly the text that was applied.
                If Not m_widget.Columns.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Columns"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    newVals(0) = createColumnsProperty(Value)
                    m_widgetMgr.setDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                ' Cursor, like BackColor, is read through the base class's dynamic property
                ' handling, because this manager has no Cursor branch.
                If Not m_widget.Cursor.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.Cursor = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                If Not m_widget.Dock.Equals(Value) Then
                    ' Docking can move and resize the control, so the position and size are
                    ' recorded alongside Dock in one command, under the resize category.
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
                    m_widget.Dock = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, newVals(1))
                    m_widgetMgr.getDynamicPropertyValue(props(2), Nothing, newVals(2))
                    m_widgetMgr.getDynamicPropertyValue(props(3), Nothing, newVals(3))
                    m_widgetMgr.getDynamicPropertyValue(props(4), Nothing, newVals(4))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_RESIZE_COSM_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Enabled() As Boolean
            Get
                ' Enabled and Visible go through PD_WidgetMgr helpers instead of the control's own
                ' property. Their recorded values are "TRUE" or "FALSE" strings built here rather
                ' than read through getDynamicPropertyValue.
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Enabled"
                    If PD_WidgetMgr.isEnabledControl(m_widget) Then
                        oldVals(0) = "TRUE"
                    Else
                        oldVals(0) = "FALSE"
                    End If
                    PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                    ' The new value is read back after the helper has run, so the command records
                    ' the resulting state rather than the requested one.
                    If PD_WidgetMgr.isEnabledControl(m_widget) Then
                        newVals(0) = "TRUE"
                    Else
                        newVals(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Font changes are recorded as getDynamicPropertyValue text supplied by the base
                ' class, because this manager has no Font branch.
                If Not m_widget.Font.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.Font = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.ForeColor.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.ForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property FullRowSelect() As Boolean
            Get
                Return m_widget.FullRowSelect
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.FullRowSelect.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "FullRowSelect"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.FullRowSelect = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property GridLines() As Boolean
            Get
                Return m_widget.GridLines
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.GridLines.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "GridLines"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.GridLines = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property HeaderStyle() As System.Windows.Forms.ColumnHeaderStyle
            Get
                Return m_widget.HeaderStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.ColumnHeaderStyle)
                If Not m_widget.HeaderStyle.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "HeaderStyle"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.HeaderStyle = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property HideSelection() As Boolean
            Get
                Return m_widget.HideSelection
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.HideSelection.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "HideSelection"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.HideSelection = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property HoverSelection() As Boolean
            Get
                Return m_widget.HoverSelection
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.HoverSelection.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "HoverSelection"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.HoverSelection = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.Componentmodel.TypeConverter(GetType(PD_StringConverter)), System.ComponentModel.BrowsableAttribute(True), AlwaysVisible(), _
        System.Componentmodel.Category("Appearance"), _
        System.ComponentModel.Description("The ImageList component from which node images are taken")> _
        Public Property ImageListName() As String
            Get
                Dim indx As Integer
                Dim imgListNames() As String
                Dim imgLists() As System.Windows.Forms.ImageList
                Dim imgListCnt As Integer

                ' Returns the name of the form image list that m_widget uses for large icons, or
                ' Nothing when that list is none of the form's.
                getImageLists(m_form, imgLists, imgListNames, imgListCnt)
                indx = System.Array.IndexOf(imgLists, m_widget.LargeImageList)
                If indx < 0 Then Return Nothing
                Return imgListNames(indx)
            End Get

            Set(ByVal Value As String)
                Dim indx As Integer
                Dim oldName As String
                Dim imgListNames() As String
                Dim imgLists() As System.Windows.Forms.ImageList
                Dim imgListCnt As Integer

                ' The old name is worked out the same way as in the getter, so that it can be
                ' compared with the requested name.
                getImageLists(m_form, imgLists, imgListNames, imgListCnt)
                indx = System.Array.IndexOf(imgLists, m_widget.LargeImageList)
                If indx < 0 Then
                    oldName = Nothing
                Else
                    oldName = imgListNames(indx)
                End If

                ' Names are compared, so choosing the current list again records nothing.
                If Not (StrComp(oldName, Value) = 0) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "ImageList"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    ' The chosen list goes to both views, the same sharing that setControl
                    ' applies.
                    m_widget.LargeImageList = getImageListFromName(m_form, Value)
                    m_widget.SmallImageList = m_widget.LargeImageList
                    LargeImageList = m_widget.LargeImageList
                    SmallImageList = m_widget.SmallImageList
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Items() As System.Windows.Forms.ListView.ListViewItemCollection
            Get
                Return m_widget.Items
            End Get
            Set(ByVal Value As System.Windows.Forms.ListView.ListViewItemCollection)
                If Not m_widget.Items.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Items"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    ' Same serialize-then-apply path as Columns, using the Item/SubItem text
                    ' format.
                    newVals(0) = createItemsProperty(Value)
                    m_widgetMgr.setDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property LabelEdit() As Boolean
            Get
                Return m_widget.LabelEdit
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.LabelEdit.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "LabelEdit"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.LabelEdit = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property LabelWrap() As Boolean
            Get
                Return m_widget.LabelWrap
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.LabelWrap.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "LabelWrap"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.LabelWrap = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the grid; image lists are chosen by name through ImageListName instead.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property LargeImageList() As System.Windows.Forms.ImageList
            Get
                Return m_widget.LargeImageList
            End Get
            Set(ByVal Value As System.Windows.Forms.ImageList)
                m_widget.LargeImageList = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Location() As System.Drawing.Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As System.Drawing.Point)
                ' Location and Size record their X and Y parts as separate properties, under the
                ' position category rather than the cosmetic one.
                If Not m_widget.Location.Equals(Value) Then
                    Dim props(2) As String
                    Dim oldVals(2) As String
                    Dim newVals(1) As String

                    props(0) = "PosX"
                    props(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, oldVals(1))
                    m_widget.Location = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, newVals(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_POSITION_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property MultiSelect() As Object
            Get
                Return m_widget.MultiSelect
            End Get
            Set(ByVal Value As Object)
                ' MultiSelect is typed Object, and CBool converts whatever the caller supplies.
                m_widget.MultiSelect = CBool(Value)
            End Set
        End Property

        <System.ComponentModel.DescriptionAttribute("The unique name of the UI component"), _
        System.ComponentModel.BrowsableAttribute(True), AlwaysVisible(), _
        System.ComponentModel.Category("Design")> _
        Public Shadows Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                If Not m_widget.Name.Equals(Value) Then
                    ' A name that checkValidNewControlName rejects leaves the control untouched
                    ' and records nothing.
                    If Not PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) Then Return

                    Dim props(1) As String
                    Dim oldVal(1) As String
                    Dim newVals(1) As String

                    props(0) = "Name"
                    oldVal(0) = m_widget.Name
                    m_widget.Name = Value
                    newVals(0) = Value
                    ' The old and new names are passed as the first two arguments, unlike the
                    ' other setters, which pass the current name twice. This way the command
                    ' identifies the control under both names.
                    m_form.addEditPropCommand(oldVal(0), newVals(0), props, oldVal, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Scrollable() As Boolean
            Get
                Return m_widget.Scrollable
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.Scrollable.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Scrollable"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.Scrollable = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                If Not m_widget.Size.Equals(Value) Then
                    Dim props(2) As String
                    Dim oldVals(2) As String
                    Dim newVals(1) As String

                    props(0) = "SizeX"
                    props(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, oldVals(1))
                    m_widget.Size = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_widgetMgr.getDynamicPropertyValue(props(1), Nothing, newVals(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_POSITION_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property SmallImageList() As System.Windows.Forms.ImageList
            Get
                Return m_widget.SmallImageList
            End Get
            Set(ByVal Value As System.Windows.Forms.ImageList)
                m_widget.SmallImageList = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Sorting() As System.Windows.Forms.SortOrder
            Get
                Return m_widget.Sorting
            End Get
            Set(ByVal Value As System.Windows.Forms.SortOrder)
                If Not m_widget.Sorting.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Sorting"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.Sorting = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Not part of the stored property set; it only passes values through to the control.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property StateImageList() As System.Windows.Forms.ImageList
            Get
                Return m_widget.StateImageList
            End Get
            Set(ByVal Value As System.Windows.Forms.ImageList)
                m_widget.StateImageList = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.TabIndex.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.TabIndex = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        ''' <summary>
        ''' Text is hidden from the grid, but setting it in code is still recorded as an edit
        ''' command.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Shadows Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                If Not m_widget.Text.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.Text = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component"), _
        System.ComponentModel.BrowsableAttribute(True), AlwaysVisible(), _
        System.ComponentModel.Category("Behavior")> _
        Public Property [ToolTip]() As String
            Get
                Dim tip As String

                ' ToolTip is not a ListView property. It is read and written only through the
                ' manager's dynamic property of that name.
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)
                Return tip
            End Get

            Set(ByVal Value As String)
                Dim tip As String

                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tip)
                If Not (StrComp(tip, Value) = 0) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "ToolTip"
                    oldVals(0) = tip
                    ' Here the new value recorded is the requested text itself, not a value read
                    ' back after setting it.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    newVals(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property View() As System.Windows.Forms.View
            Get
                Return m_widget.View
            End Get
            Set(ByVal Value As System.Windows.Forms.View)
                If Not m_widget.View.Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "View"
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, oldVals(0))
                    m_widget.View = Value
                    m_widgetMgr.getDynamicPropertyValue(props(0), Nothing, newVals(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), AlwaysVisible()> _
        Public Shadows Property Visible() As Boolean
            Get
                ' Visible uses the isVisibleControl and setVisibleControlStr pair, so the grid
                ' shows the helper's view of visibility rather than the control's own Visible
                ' flag.
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then
                    Dim props(1) As String
                    Dim oldVals(1) As String
                    Dim newVals(1) As String

                    props(0) = "Visible"
                    If PD_WidgetMgr.isVisibleControl(m_widget) Then
                        oldVals(0) = "TRUE"
                    Else
                        oldVals(0) = "FALSE"
                    End If
                    PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                    If PD_WidgetMgr.isVisibleControl(m_widget) Then
                        newVals(0) = "TRUE"
                    Else
                        newVals(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, props, oldVals, newVals, PD_UndoRedoMgr.UrEditCmd.EDIT_COSMETIC_CHNG)

                    m_form.Refresh()
                End If
            End Set
        End Property

    End Class

End Class
