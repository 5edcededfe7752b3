Option Strict Off
Option Explicit On
Imports pdnetlayer

Public Class PD_WidgetTools
   ' Rationale:  In order to bridge the gap between C++ strings and VB, the following
   '             function is paired with a PD call to DogBite_stringGet().
   ' Purpose:    Get the selected text from a combobox, listbox, listview, or
   '             treeview widget at a given point on the mouse.
   ' Inputs:     the form that contains the widget,
   '             the sender parameter of the widget, and the point on the form
   '             where the mouse is pointing.
   ' Returns:    string containing selected text or the empty string
   '             if no selected text is available.

   ' CONTRACT: the calling environment (PD) must return the result here
   '           to DogBite (via DogBite_stringSet()).  See the PD function
   '           DogBite_WidgetSelText().
   '
   Public Shared Function getWidgetSelectionTextAtPoint(ByVal form As PD_WinForm, ByVal sender As System.Object, ByVal x As Integer, ByVal y As Integer) As String
      Dim selText As String
      Dim classType As String
      Dim widget As System.Windows.Forms.Control
      Dim cbWid As System.Windows.Forms.ComboBox
      Dim lbWid As System.Windows.Forms.ListBox
      Dim lvWid As System.Windows.Forms.ListView
      Dim tvWid As System.Windows.Forms.TreeView
      Dim lvItem As System.Windows.Forms.ListViewItem
      Dim windex() As Integer
      Dim wx, wy As Integer
      Dim item As Integer
      Dim ptCli As System.Drawing.Point
      Dim tvNode As System.Windows.Forms.TreeNode

      If IsNothing(form) Then Return Nothing
      ' Under Option Strict Off this is an implicit cast. A sender that is not a Control throws
      ' InvalidCastException rather than returning Nothing.
      widget = sender
      If IsNothing(widget) Then Return Nothing
      classType = getWidgetTypeName(widget)
      If classType = "ComboBox" Then
         cbWid = sender
         ' A ComboBox ignores the mouse point and reports only its current selection, as the
         ' ComboBox shows it.
         If cbWid.SelectedIndex < 0 Then Return Nothing
         selText = cbWid.GetItemText(cbWid.SelectedItem)

      ElseIf classType = "ListBox" Then
         lbWid = sender
         ' The form-relative point is taken to screen coordinates and back into the list's client
         ' space, because IndexFromPoint expects list-client coordinates. The call on sender is
         ' late-bound, which Option Strict Off allows.
         ptCli = form.PointToScreen(New Point(x, y))
         ptCli = sender.PointToClient(ptCli)
         item = lbWid.IndexFromPoint(ptCli)
         If item < 0 Then
            selText = Nothing
         Else
            selText = lbWid.GetItemText(lbWid.Items(item))
         End If

      ElseIf classType = "ListView" Then
         lvWid = sender
         ptCli = form.PointToScreen(New Point(x, y))
         ptCli = sender.PointToClient(ptCli)
         lvItem = lvWid.GetItemAt(ptCli.X, ptCli.Y)
         If IsNothing(lvItem) Then
            selText = Nothing
         Else
            selText = lvItem.Text
         End If

      ElseIf classType = "TreeView" Then
         tvWid = sender
         ' A TreeView point is converted through the widget's index path from the form rather than
         ' through screen coordinates. If the tree is not found under the form, windex stays
         ' Nothing.
         widgetToWindex(tvWid, form, windex)
         form.formPointToWidgetPoint(windex, x, y, wx, wy)
         tvNode = tvWid.GetNodeAt(New Point(wx, wy))
         If IsNothing(tvNode) Then
            selText = Nothing
         Else
            selText = tvNode.Text
         End If

      Else
         ' Every type without a branch above, including the form and unrecognised types, returns
         ' its whole Text regardless of the point.
         selText = widget.Text
      End If

      Return selText
   End Function

   ' Rationale:  In order to bridge the gap between C++ strings and VB, the following
   '             function is paired with a PD call to DogBite_stringGet().
   ' Purpose:    Get the selected index path from a combobox, listbox, listview, or
   '             treeview widget at a given point on the mouse.
   ' Inputs:     the form that contains the widget,
   '             the sender parameter of the widget, and the point on the form
   '             where the mouse is pointing.
   ' Returns:    string containing selected index path arranged as:
   '             topIndex,...,selectedIndex or the empty string if no
   '             index is available.

   ' CONTRACT: the calling environment (PD) must return the result here
   '           to DogBite (via DogBite_stringSet()).  See the PD function
   '           DogBite_WidgetSelIndPath().
   '
   Public Shared Function getWidSelIndPathAtPoint(ByVal form As PD_WinForm, ByVal sender As System.Object, ByVal x As Integer, ByVal y As Integer) As String
      Dim selIndex As Integer
      Dim selInPath As String
      Dim classType As String
      Dim widget As System.Windows.Forms.Control
      Dim cbWid As System.Windows.Forms.ComboBox
      Dim lbWid As System.Windows.Forms.ListBox
      Dim lvWid As System.Windows.Forms.ListView
      Dim tvWid As System.Windows.Forms.TreeView
      Dim lvItem As System.Windows.Forms.ListViewItem
      Dim tvNode As System.Windows.Forms.TreeNode
      Dim windex() As Integer
      Dim wx, wy As Integer
      Dim ptCli As System.Drawing.Point

      If IsNothing(form) Then Return Nothing
      widget = sender
      If IsNothing(widget) Then Return Nothing
      classType = getWidgetTypeName(widget)
      If classType = "ComboBox" Then
         cbWid = sender
         selIndex = cbWid.SelectedIndex
         If selIndex < 0 Then Return Nothing
         selInPath = selIndex.ToString()

      ElseIf classType = "ListBox" Then
         lbWid = sender
         ptCli = form.PointToScreen(New Point(x, y))
         ptCli = sender.PointToClient(ptCli)
         selIndex = lbWid.IndexFromPoint(ptCli)
         If selIndex < 0 Then
            Return Nothing
         Else
            selInPath = selIndex.ToString()
         End If

      ElseIf classType = "ListView" Then
         lvWid = sender
         ptCli = form.PointToScreen(New Point(x, y))
         ptCli = sender.PointToClient(ptCli)
         lvItem = lvWid.GetItemAt(ptCli.X, ptCli.Y)
         If IsNothing(lvItem) Then
            Return Nothing
         Else
            ' The index is the item's position in Items, not its position on screen.
            selIndex = lvWid.Items.IndexOf(lvItem)
            selInPath = selIndex.ToString()
         End If

      ElseIf classType = "TreeView" Then
         tvWid = sender
         widgetToWindex(tvWid, form, windex)
         form.formPointToWidgetPoint(windex, x, y, wx, wy)
         tvNode = tvWid.GetNodeAt(New Point(wx, wy))
         If IsNothing(tvNode) Then
            Return Nothing
         Else
            ' selInPath is reset first, so the value returned is whatever getNodeIndexPath leaves
            ' in this ByRef argument.
            selInPath = Nothing
            PD_TreeViewMgr.getNodeIndexPath(tvWid, tvNode, selInPath)
         End If

      Else
         ' A widget with no list or tree reports the fixed path "0", so callers always get a path
         ' for it.
         selInPath = "0"
      End If

      Return selInPath
   End Function

   ' Rationale:  n/a
   ' Purpose:    Change the selected text of a combobox, listbox, listview, or
   '             treeview widget to the node at a given point on the mouse.
   ' Inputs:     the form that contains the widget,
   '             the sender parameter of the widget, and the point on the form
   '             where the mouse is pointing.
   ' Returns:    none
   Public Shared Sub selectWidgetSelectionTextAtPoint(ByVal form As PD_WinForm, ByVal sender As System.Object, ByVal x As Integer, ByVal y As Integer)
      Dim classType As String
      Dim widget As System.Windows.Forms.Control
      Dim lbWid As System.Windows.Forms.ListBox
      Dim lvWid As System.Windows.Forms.ListView
      Dim tvWid As System.Windows.Forms.TreeView
      Dim lvItem As System.Windows.Forms.ListViewItem
      Dim tvNode As System.Windows.Forms.TreeNode
      Dim windex() As Integer
      Dim wx, wy As Integer
      Dim item As Integer
      Dim ptCli As System.Drawing.Point

      If IsNothing(form) Then Return
      widget = sender
      If IsNothing(widget) Then Return
      classType = getWidgetTypeName(widget)
      ' A ComboBox and every other type fall through without any change.
      If classType = "ListBox" Then
         lbWid = sender
         ptCli = form.PointToScreen(New Point(x, y))
         ptCli = sender.PointToClient(ptCli)
         item = lbWid.IndexFromPoint(ptCli)
         If item < 0 Then Return
         lbWid.SelectedItem = lbWid.Items(item)

      ElseIf classType = "ListView" Then
         lvWid = sender
         ptCli = form.PointToScreen(New Point(x, y))
         ptCli = sender.PointToClient(ptCli)
         lvItem = lvWid.GetItemAt(ptCli.X, ptCli.Y)
         If IsNothing(lvItem) Then Return
         lvWid.SelectedItems.Clear()
         lvItem.Selected = True

      ElseIf classType = "TreeView" Then
         tvWid = sender
         widgetToWindex(tvWid, form, windex)
         form.formPointToWidgetPoint(windex, x, y, wx, wy)
         tvNode = tvWid.GetNodeAt(New Point(wx, wy))
         If IsNothing(tvNode) Then Return
         ' Setting SelectedNode also changes the tree's selection as seen by getWidgetText.
         tvWid.SelectedNode = tvNode
      End If

   End Sub

   ' Rationale:  In order to bridge the gap between C++ strings and VB, the following
   '             function is paired with a PD call to DogBite_stringGet().
   ' Purpose:    Get the selected text from a combobox, listbox, listview, or
   '             treeview widget at a given point on the mouse.
   ' Inputs:     the form that contains the widget,
   '             the name of the widget,
   '             and the point on the form where the mouse is pointing.
   ' Returns:    string containing selected text or the empty string
   '             if no selected text is available.
   '
   ' CONTRACT: the calling environment (PD) must return the result here
   '           to DogBite (via DogBite_stringSet()).  See the PD function
   '           DogBite_WidgetSelText().
   '
   Public Shared Function getWidgetSelectionTextAtPoint(ByVal form As PD_WinForm, ByVal widgetName As String, ByVal x As Integer, ByVal y As Integer) As String
      Dim widget As System.Windows.Forms.Control

      If IsNothing(form) Then Return Nothing
      ' The form itself is not one of its own controls, so its name is checked before searching
      ' the children.
      If widgetName = form.Name Then Return getWidgetSelectionTextAtPoint(form, CObj(form), x, y)
      widget = nameToWidget(widgetName, form, form)
      If IsNothing(widget) Then Return Nothing
      Return getWidgetSelectionTextAtPoint(form, CObj(widget), x, y)
   End Function

   ' Rationale:  In order to bridge the gap between C++ strings and VB, the following
   '             function is paired with a PD call to DogBite_stringGet().
   ' Purpose:    Get the selected index path from a combobox, listbox, listview, or
   '             treeview widget at a given point on the mouse.
   ' Inputs:     the form that contains the widget,
   '             the name of the widget,
   '             and the point on the form where the mouse is pointing.
   ' Returns:    string containing selected index path arranged as:
   '             topIndex,...,selectedIndex or the empty string if no
   '             index is available.
   '
   ' Contract with the calling environment (PD):  the calling environment must
   '           return the result here to DogBite (via DogBite_stringSet()).  See
   '           the PD function DogBite_WidgetSelIndPath().
   '
   Public Shared Function getWidSelIndPathAtPoint(ByVal form As PD_WinForm, ByVal widgetName As String, ByVal x As Integer, ByVal y As Integer) As String
      Dim widget As System.Windows.Forms.Control

      If IsNothing(form) Then Return Nothing
      If widgetName = form.Name Then Return getWidSelIndPathAtPoint(form, CObj(form), x, y)
      widget = nameToWidget(widgetName, form, form)
      If IsNothing(widget) Then Return Nothing
      Return getWidSelIndPathAtPoint(form, CObj(widget), x, y)
   End Function

   ' Rationale:  n/a
   ' Purpose:    Change the selected text of a combobox, listbox, listview, or
   '             treeview widget to the node at a given point on the mouse.
   ' Inputs:     the form that contains the widget,
   '             the name of the widget.
   '             and the point on the form where the mouse is pointing.
   ' Returns:    none
   Public Shared Sub selectWidgetSelectionTextAtPoint(ByVal form As PD_WinForm, ByVal widgetName As String, ByVal x As Integer, ByVal y As Integer)
      Dim widget As System.Windows.Forms.Control

      If IsNothing(form) Then Return
      If widgetName = form.Name Then selectWidgetSelectionTextAtPoint(form, CObj(form), x, y)
      widget = nameToWidget(widgetName, form, form)
      If IsNothing(widget) Then Return
      selectWidgetSelectionTextAtPoint(form, CObj(widget), x, y)
   End Sub

   ' Rationale:  In order to bridge the gap between C++ strings and VB, the following
   '             function is paired with a PD call to DogBite_stringGet().
   ' Purpose:    Get the text of a widget and return it as a VB string.
   ' Inputs:     the sender parameter of the widget.
   ' Returns:    string containing the widget text or empty string
   '             if no text is associated with the widget.

   ' Contract with the calling environment (PD):  the calling environment must
   '           return the result here to DogBite (via DogBite_stringSet()).  See
   '           the PD function DogBite_WidgetText().
   '
   Public Shared Function getWidgetText(ByVal sender As System.Object) As String
      Dim widgetText As String
      Dim classType As String
      Dim cbWid As System.Windows.Forms.ComboBox
      Dim lbWid As System.Windows.Forms.ListBox
      Dim lvWid As System.Windows.Forms.ListView
      Dim rtWid As System.Windows.Forms.RichTextBox
      Dim tbWid As System.Windows.Forms.TextBox
      Dim tvWid As System.Windows.Forms.TreeView
      Dim widget As System.Windows.Forms.Control

      widget = sender
      If IsNothing(widget) Then Return Nothing
      classType = getWidgetTypeName(widget)
      If classType = "ComboBox" Then
         cbWid = sender
         If cbWid.SelectedIndex < 0 Then Return Nothing
         ' Only a chosen list item is returned. Text typed into an editable ComboBox without a
         ' matching selection gives Nothing.
         widgetText = cbWid.GetItemText(cbWid.SelectedItem)

      ElseIf classType = "ListBox" Then
         lbWid = sender
         If lbWid.SelectedIndex < 0 Then Return Nothing
         ' In a multi-select ListBox, SelectedIndex is the lowest selected index, so only that
         ' item's text is returned.
         widgetText = lbWid.GetItemText(lbWid.Items(lbWid.SelectedIndex))

      ElseIf classType = "ListView" Then
         lvWid = sender
         If lvWid.SelectedItems.Count = 0 Then Return Nothing
         ' Only the first selected ListView item is returned, when several are selected.
         widgetText = lvWid.SelectedItems.Item(0).Text

      ElseIf classType = "RichTextBox" Then
         rtWid = sender
         ' Text boxes return only the highlighted part of their text, which is an empty string
         ' when nothing is highlighted, not the whole Text.
         widgetText = rtWid.SelectedText

      ElseIf classType = "TextBox" Then
         tbWid = sender
         widgetText = tbWid.SelectedText

      ElseIf classType = "TreeView" Then
         tvWid = sender
         If IsNothing(tvWid.SelectedNode) Then Return Nothing
         widgetText = tvWid.SelectedNode.Text

      Else
         widgetText = widget.Text
      End If

      Return widgetText
   End Function

   ' Rationale:  This set call is made so that we don't have to check
   '             if the widget actually has a text property (another class
   '             may or may not).
   ' Purpose:    Set the text of a widget from a new text string.
   ' Inputs:     the sender parameter of a widget and the new string.
   ' Contract with the calling environment (PD):
   '           This set function is called by DogBite (via DogBite_WidgetSetText()).

   Public Shared Sub setWidgetText(ByVal widget As System.Windows.Forms.Control, ByVal text As String)
      Dim classType As String

      If IsNothing(widget) Then Return
      ' This switches on the raw type name, so the form is matched as "pd_wformx" here. Listed
      ' types marked "nothing to do", and all unlisted types, keep their current text without
      ' error.
      classType = widget.GetType().Name.ToString()
      If classType = "pd_wformx" Then
         widget.Text = text
      ElseIf classType = "Button" Then
         widget.Text = text
      ElseIf classType = "CheckBox" Then
         widget.Text = text
      ElseIf classType = "ComboBox" Then
         widget.Text = text
      ElseIf classType = "DataGrid" Then
         'nothing to do.  Unable to control what shows up in the Caption of a DataGrid
      ElseIf classType = "GroupBox" Then
         widget.Text = text
      ElseIf classType = "Label" Then
         widget.Text = text
      ElseIf classType = "ListBox" Then
         widget.Text = text
      ElseIf classType = "ListView" Then
         'nothing to do
      ElseIf classType = "MonthCalendar" Then
         'nothing to do
      ElseIf classType = "NumericUpDown" Then
         'nothing to do
      ElseIf classType = "Panel" Then
         'nothing to do
      ElseIf classType = "PictureBox" Then
         'nothing to do
      ElseIf classType = "ProgressBar" Then
         'nothing to do
      ElseIf classType = "RadioButton" Then
         widget.Text = text
      ElseIf classType = "RichTextBox" Then
         widget.Text = text
      ElseIf classType = "Splitter" Then
         'nothing to do
      ElseIf classType = "StatusBar" Then
         'nothing to do
      ElseIf classType = "TabControl" Then
         'nothing to do
      ElseIf classType = "TabPage" Then
         'nothing to do
      ElseIf classType = "TextBox" Then
         widget.Text = text
      ElseIf classType = "ToolBar" Then
         'nothing to do
      ElseIf classType = "TrackBar" Then
         'nothing to do
      ElseIf classType = "TreeView" Then
         'nothing to do
      ElseIf classType = "AxWebBrowser" Then
         'nothing to do
      End If
   End Sub

   ' Rationale:  Most widgets in VB have a shorthand class name that represents
   '             the widget.  However, in the Form class for example, the form
   '             class name that is returned is pd_wformx.  This function maps
   '             the long name into the shorter one.
   ' Purpose:    map some widget type names from long to short.
   ' Inputs:     the sender parameter of a widget.
   ' Returns:    String containing the short widget name.
   Public Shared Function getWidgetTypeName(ByVal widget As System.Windows.Forms.Control) As String
      Dim classType As String

      If IsNothing(widget) Then Return Nothing
      ' Only an exact runtime type name is recognised. A subclass with any other name, and any
      ' type not listed below, yields Nothing. Callers then fall into their default branch. Only
      ' the form type pd_wformx is renamed, to "Form"; every other listed name maps to itself.
      classType = widget.GetType().Name.ToString()
      If classType = "pd_wformx" Then
         Return "Form"
      ElseIf classType = "Button" Then
         Return "Button"
      ElseIf classType = "CheckBox" Then
         Return "CheckBox"
      ElseIf classType = "ComboBox" Then
         Return "ComboBox"
      ElseIf classType = "DataGrid" Then
         Return "DataGrid"
      ElseIf classType = "GroupBox" Then
         Return "GroupBox"
      ElseIf classType = "Label" Then
         Return "Label"
      ElseIf classType = "ListBox" Then
         Return "ListBox"
      ElseIf classType = "ListView" Then
         Return "ListView"
      ElseIf classType = "MonthCalendar" Then
         Return "MonthCalendar"
      ElseIf classType = "NumericUpDown" Then
         Return "NumericUpDown"
      ElseIf classType = "Panel" Then
         Return "Panel"
      ElseIf classType = "PictureBox" Then
         Return "PictureBox"
      ElseIf classType = "ProgressBar" Then
         Return "ProgressBar"
      ElseIf classType = "RadioButton" Then
         Return "RadioButton"
      ElseIf classType = "RichTextBox" Then
         Return "RichTextBox"
      ElseIf classType = "Splitter" Then
         Return "Splitter"
      ElseIf classType = "StatusBar" Then
         Return "StatusBar"
      ElseIf classType = "TabControl" Then
         Return "TabControl"
      ElseIf classType = "TabPage" Then
         Return "TabPage"
      ElseIf classType = "TextBox" Then
         Return "TextBox"
      ElseIf classType = "ToolBar" Then
         Return "ToolBar"
      ElseIf classType = "TrackBar" Then
         Return "TrackBar"
      ElseIf classType = "TreeView" Then
         Return "TreeView"
      ElseIf classType = "AxWebBrowser" Then
         Return "AxWebBrowser"
      Else
         Return Nothing
      End If
   End Function

   ' Purpose:    Return the parent of a widget, or the form when the widget
   '             has no parent.
   ' Inputs:     the sender parameter of a widget and form which is the pointer
   '             to the parent form.
   ' Returns:    Control containing the parent (can be the form).
   Public Shared Function getWidgetParent(ByVal widget As System.Windows.Forms.Control, ByVal f As Form) As System.Windows.Forms.Control
      If IsNothing(widget) Then Return Nothing
      ' A widget with no parent, such as the form itself, reports f as its parent, so callers
      ' always get a container back.
      If IsNothing(widget.Parent) Then Return f
      Return widget.Parent
   End Function

   ' Rationale:  Certain widgets, such as Panels, can contain other widgets.
   '             We consider a Form to be a special container also.
   ' Purpose:    Determine if the widget is capable of containing other widgets.
   ' Inputs:     the short name of the widget type that is to be added
   '             and the sender object of the current widget.
   ' Returns:    false or true.
   Public Shared Function widgetIsAContainer(ByVal widgetTypeToBeAdded As String, ByVal widget As System.Windows.Forms.Control) As Boolean
      Dim classType As String

      If IsNothing(widgetTypeToBeAdded) Then Return False
      If IsNothing(widget) Then Return False
      classType = getWidgetTypeName(widget)
      ' Empty names are rejected after the Nothing checks. An unrecognised widget type has no
      ' short name and therefore is never a container.
      If PD_WinFormTools.stringEmpty(widgetTypeToBeAdded) Then Return False
      If PD_WinFormTools.stringEmpty(classType) Then Return False
      ' A TabPage may only be placed in a TabControl. No other widget type may be placed in a
      ' TabControl.
      If widgetTypeToBeAdded = "TabPage" Then
         If classType = "TabControl" Then Return True
         Return False
      End If
      ' The Form, GroupBox, Panel and TabPage types accept every other widget type.
      If classType = "Form" Or classType = "pd_wformx" Or classType = "GroupBox" Or classType = "Panel" Or classType = "TabPage" Then
         Return True
      End If
      Return False
   End Function

   ' Rationale:  This function snippet (except for making the return type a
   '             usable value, a 1 biased count) is used at least 3 times in DogBite and
   '             it used to get copied/pasted each time.  Now I just call this function.
   ' Purpose:    Return the length of the windex array.
   ' Inputs:     windex is an array of indices, terminated by a -1.
   ' Returns:    integer length of windex array.
   Public Shared Function getWindexLength(ByVal windex() As Integer) As Integer
      Dim i As Integer

      If IsNothing(windex) Then Return Nothing   ' clearly invalid
      i = 0
      ' This counts entries up to the first negative value. The array must hold a -1 (or any
      ' negative) terminator within its bounds; without one the loop runs past the end and throws
      ' IndexOutOfRangeException. A Nothing array returns Nothing, which is 0 for an Integer
      ' result, so callers see an empty path.
      While windex(i) >= 0
         i = i + 1
      End While: Return i
   End Function

   ' Rationale:  This function snippet is used in several places in DogBite
   '             and it used to get copied/pasted each time.  Now I just call
   '             this function.
   ' Purpose:    return the widget pointer at the end of the windex array.
   ' Inputs:     windex is an array of indices, terminated by a -1.  The last
   '             index points to a child widget of some parent widget.
   ' Returns:    widget pointer or Nothing upon error.
   Public Shared Function windexToWidget(ByVal windex() As Integer, ByVal parentWidget As System.Windows.Forms.Control) As System.Windows.Forms.Control
      Dim parentChildWidget As System.Windows.Forms.Control
      Dim wlen, i As Integer

      If IsNothing(parentWidget) Then Return Nothing
      parentChildWidget = parentWidget
      wlen = getWindexLength(windex)
      For i = 0 To wlen - 1
         ' An index past the current child count stops the walk there. The deepest widget reached
         ' so far is returned instead of Nothing. A Nothing or empty windex returns parentWidget
         ' itself.
         If windex(i) >= parentChildWidget.Controls.Count Then
            Return parentChildWidget
         End If
         parentChildWidget = parentChildWidget.Controls(windex(i))
      Next
      Return parentChildWidget
   End Function

   ' Purpose:    Recursively search thru parentWidget to see if widget exists
   '             and if so, then generate an index path to the widget as well.
   ' Inputs:     widget = pointer to a widget we are searching for.
   '             parentWidget = the parent widget of the target widget.
   '             windex = null
   ' Returns:    windex = array containing indices to widget, terminated by a -1.

   Public Shared Function widgetToWindex(ByVal widget As System.Windows.Forms.Control, ByVal parentWidget As System.Windows.Forms.Control, ByRef windex() As Integer) As Boolean
      Dim i, j, k, childCount As Integer

      If IsNothing(widget) Then Return False  ' invalid arguments
      If IsNothing(parentWidget) Then Return False
      childCount = parentWidget.Controls.Count
      If childCount = 0 Then Return False    ' no children to search through
      For i = 0 To childCount - 1
         If widget Is parentWidget.Controls(i) Then
            ' This allocates three slots (0..2): the index, the -1 terminator, and one spare slot.
            ' Any path passed in through windex is replaced.
            ReDim windex(2)
            windex(0) = i : windex(1) = -1 : Return True  ' found it
         End If
      Next
      ' No direct child contains widget, so we start searching the child windexs
      ' After we find the child containing the widget, then we go start popping stack
      '   adding the values of current i.
      For i = 0 To childCount - 1
         If parentWidget.Controls(i).Controls.Count > 0 Then  ' searchable child
            If widgetToWindex(widget, parentWidget.Controls(i), windex) Then  ' found a child
               ' when we hit the current i which was recalled when we went down the stack
               '  to get here.
               '  atop the stack (i.e., next i down in loop below), then we have a path)
               j = getWindexLength(windex)
               j = j + 1
               ' The child's path is shifted right one slot and this level's index i goes in
               ' front. For example, a widget that is child 3 of child 1 comes back from the
               ' recursion as [3,-1,0]; its length is 1, so j = 2 and the array grows to four
               ' slots. The loop copies slot 1 to 2 and slot 0 to 1, giving [1,3,-1,0]. The -1
               ' terminator always moves along with the indices, so getWindexLength still finds
               ' the end.
               ReDim Preserve windex(j + 1)
               For k = j To 1 Step -1   ' starting at index 1, swap up thru the length of windex
                  windex(k) = windex(k - 1)
               Next k
               windex(0) = i
               Return True
            Else
               ' don't pop the stack here
            End If
         End If
      Next
      Return False
   End Function

   ' Purpose:    Recursively search thru parentWidget to see if name of widget exists
   '             and if so, then generate an index path to the widget as well.
   ' Inputs:     cName = name of a widget we are searching for.
   '             parentWidget = the parent widget of the target widget.
   '             windex = null
   ' Returns:    windex = array containing indices to widget, terminated by a -1.
   Public Shared Function nameToWindex(ByVal cName As String, ByVal parentWidget As System.Windows.Forms.Control, ByRef windex() As Integer) As Boolean
      Dim i, j, k, childCount As Integer

      If IsNothing(cName) Then Return False    ' invalid arguments
      If IsNothing(parentWidget) Then Return False
      childCount = parentWidget.Controls.Count
      If childCount = 0 Then Return False 'no children to search through
      ' As in nameToWidget, direct children are checked before any subtree is descended into, so
      ' the shallowest match in child order determines the path.
      For i = 0 To childCount - 1
         If cName = parentWidget.Controls(i).Name Then
            ReDim windex(2)
            windex(0) = i : windex(1) = -1 : Return True ' found it
         End If
      Next
      ' No direct child contains widget, so we start searching the child subtrees.
      ' As we traverse stack, once we find the widget then we accumulate the indices
      '    atop the stack (i.e., next i down in loop below), then have a path
      For i = 0 To childCount - 1
         If parentWidget.Controls(i).Controls.Count > 0 Then ' searchable child
            If nameToWindex(cName, parentWidget.Controls(i), windex) Then ' found
               j = getWindexLength(windex) + 1
               ' The array grows by one slot less than in widgetToWindex. The terminator ends up
               ' in the last slot, with no spare slot after it. For example, [3,-1,0] from the
               ' child has length 1, so j = 2 and the array keeps three slots. The shift gives
               ' [i,3,-1]. The shift must run from the top index down, or slot 0 would overwrite
               ' every later slot.
               ReDim Preserve windex(j)
               For k = j To 1 Step -1   ' starting at index 1, swap up thru the length of windex
                  windex(k) = windex(k - 1)
               Next k
               windex(0) = i
               Return True
            End If
         End If
      Next
      Return False
   End Function

   ' Purpose:    Recursively search form to see if widget whose name is cName  exists
   '             and if so, then return a control pointer to that widget.
   ' Inputs:     cName = name of a widget we are searching for.
   '             f = pointer to the form containing the widget.
   ' Returns:    control = pointer to named widget.
   Public Shared Function nameToWidget(ByVal cName As String, ByVal parentWidget As System.Windows.Forms.Control, ByVal f As System.Windows.Forms.Form) As System.Windows.Forms.Control
      Dim i, childCount As Integer
      Dim found As System.Windows.Forms.Control

      If IsNothing(f) Then Return Nothing
      If IsNothing(cName) Then Return Nothing    ' invalid arguments
      If IsNothing(parentWidget) Then Return Nothing
      ' The form's own name is accepted at every recursion level, so f is returned even when the
      ' search starts below it.
      If cName = f.Name Then Return f
      childCount = parentWidget.Controls.Count
      If childCount = 0 Then Return Nothing
      ' All direct children are compared before any subtree is searched. At each level, a
      ' shallower match wins over a deeper one, and earlier children win over later ones.
      For i = 0 To childCount - 1
         If cName = parentWidget.Controls(i).Name Then
            Return parentWidget.Controls(i)
         End If
      Next
      For i = 0 To childCount - 1
         If parentWidget.Controls(i).Controls.Count > 0 Then ' searchable child
            found = nameToWidget(cName, parentWidget.Controls(i), f)
            If Not IsNothing(found) Then Return found
         End If
      Next
      Return Nothing
   End Function

   ' CONTRACT with PD:  the VB call here from DogBite.dll must be fed back to PD
   '           using the paired PD call (PD_VB_WindowOnSize()).  Not done that
   '           way right now.
   Public Shared Function isWidgetContainer(ByVal containerName As String, ByVal widget As System.Windows.Forms.Control) As Boolean
      If IsNothing(widget) Then Return False
      ' An empty container name means no containment is required, so any non-Nothing widget
      ' passes.
      If PD_WinFormTools.stringEmpty(containerName) Then Return True ' doesn't have to be contained in a container
      If IsNothing(widget.Parent) Then Return False
      If containerName = widget.Parent.Name Then Return True
      ' Every ancestor is checked by name, not just the direct parent. The walk stops at the first
      ' ancestor whose name matches, or returns False when the chain runs out.
      Return isWidgetContainer(containerName, widget.Parent)
   End Function

   ' Rationale:  When some object wants to discover it container it does it
   '             relative to the top-left corner of the application window.
   '             This routine returns the container widget that contains supplied point.
   ' Inputs:     x = mouse x coordinate
   '             y = mouse y coordinate
   '             f = pointer to the form containing the widget.
   ' Returns:    control = pointer to widget containing the point.

   Public Shared Function containerWidgetContainingPt(ByVal x As Integer, ByVal y As Integer, ByVal widget As System.Windows.Forms.Control, ByVal f As System.Windows.Forms.Form) As System.Windows.Forms.Control
      Dim i, childCount As Integer    ' assume widget is a container
      Dim changedPt, cAugLoc As System.Drawing.Point
      Dim xInWidget, yInWidget, xc2, yc2 As Integer    ' x,y of c rel to parent
      Dim affiliatedWidget As System.Windows.Forms.Control
      Dim tbWid As System.Windows.Forms.TabControl
      Dim className As String
      Dim visiTest As Boolean

      If IsNothing(f) Then Return Nothing
      If IsNothing(widget) Then Return Nothing
      If widget.Controls.Count = 0 Then Return Nothing  ' no children
      ' x and y are form client coordinates. They are converted to screen coordinates and then
      ' into this widget's client space so they can be compared with the children's Location
      ' values.
      changedPt = f.PointToScreen(New Point(x, y))
      changedPt = widget.PointToClient(changedPt)
      childCount = widget.Controls.Count
      If childCount = 0 Then Return Nothing
      className = getWidgetTypeName(widget)
      If className = "TabControl" Then tbWid = widget Else tbWid = Nothing
      For i = 0 To childCount - 1 ' loop thru the children
         If IsNothing(tbWid) Then
            visiTest = True ' is not a tabControl (must be true)
         ElseIf widget.Controls(i) Is tbWid.SelectedTab Then
            visiTest = True ' is a tabControl
         Else
            visiTest = False
         End If
         If visiTest Then
            cAugLoc = widget.Controls(i).Location
            xInWidget = cAugLoc.X
            cAugLoc = widget.Controls(i).Location
            yInWidget = cAugLoc.Y
            xc2 = xInWidget + widget.Controls(i).Width
            yc2 = yInWidget + widget.Controls(i).Height
            ' Right and bottom edges are inclusive (Location + Width and Location + Height), so a
            ' point on a shared edge goes to the earlier child. Children are tested in Controls
            ' order, which in Windows Forms is front-most first in z-order. The Visible property
            ' is not checked, so hidden children can still be hit.
            If changedPt.X >= xInWidget And changedPt.X <= xc2 And changedPt.Y >= yInWidget And changedPt.Y <= yc2 Then
               ' Ordinary widgets under the point are skipped here, and the loop goes on to later
               ' children. Only a GroupBox, Panel, TabControl or TabPage can be returned.
               className = getWidgetTypeName(widget.Controls(i))
               If className = "GroupBox" Or className = "Panel" Or className = "TabControl" Or className = "TabPage" Then
                  ' Recurse thru the containers two levels deeper
                  '   unless parent container has no children (i.e., affiliatedWidget doesn't change)
                  affiliatedWidget = containerWidgetContainingPt(x, y, widget.Controls(i), f)
                  If Not IsNothing(affiliatedWidget) Then
                     Return affiliatedWidget
                  End If
                  Return widget.Controls(i)
               End If
            End If
         End If
      Next
      Return Nothing
   End Function


   ' Rationale:  When some object wants to discover it container (i.e., determine which widget
   '             it is sitting atop, it does it relative to the top-left corner of the
   '             application window.  The point that is relative to the application
   '             is passed into this function as parameters x and y.
   '             This routine returns the widget that contains the window point given.
   '             The containment routine works recursively down two levels of containers
   '             searching the most bottom-seeming right-most parent container first and
   '             if nothing is found containing the point then the parent-most container
   '             is selected.
   '             Therefore, this routine searches at most TWO LEVEL deeper
   '             in the tree.
   ' Inputs:     x = mouse x coordinate
   '             y = mouse y coordinate
   '             widget = the initial entry into the container tree for search
   '             f = pointer to the form containing the widget.
   ' Returns:    control = pointer to widget.
   Public Shared Function widgetContainingPt(ByVal x As Integer, ByVal y As Integer, ByVal widget As System.Windows.Forms.Control, ByVal f As System.Windows.Forms.Form) As System.Windows.Forms.Control
      Dim i, childCount As Integer    ' assume widget is a container
      Dim changedPt, cAugLoc As System.Drawing.Point
      Dim xInWidget, yInWidget, xc2, yc2 As Integer    ' x,y of c rel to parent
      Dim affiliatedWidget As System.Windows.Forms.Control
      Dim tbWid As System.Windows.Forms.TabControl
      Dim className As String
      Dim visiTest As Boolean

      If IsNothing(f) Then Return Nothing
      If IsNothing(widget) Then Return Nothing
      If widget.Controls.Count = 0 Then Return Nothing  ' no children
      changedPt = f.PointToScreen(New Point(x, y))
      changedPt = widget.PointToClient(changedPt)
      childCount = widget.Controls.Count
      If childCount = 0 Then Return Nothing
      className = getWidgetTypeName(widget)
      If className = "TabControl" Then tbWid = widget Else tbWid = Nothing
      For i = 0 To childCount - 1 ' loop thru the children
         If IsNothing(tbWid) Then
            visiTest = True ' is not a tabControl (must be true)
         ElseIf widget.Controls(i) Is tbWid.SelectedTab Then
            visiTest = True ' is a tabControl
         Else
            visiTest = False
         End If
         If visiTest Then
            cAugLoc = widget.Controls(i).Location
            xInWidget = cAugLoc.X
            cAugLoc = widget.Controls(i).Location
            yInWidget = cAugLoc.Y
            xc2 = xInWidget + widget.Controls(i).Width
            yc2 = yInWidget + widget.Controls(i).Height
            If changedPt.X >= xInWidget And changedPt.X <= xc2 And changedPt.Y >= yInWidget And changedPt.Y <= yc2 Then
               className = getWidgetTypeName(widget.Controls(i))
               If className = "GroupBox" Or className = "Panel" Or className = "TabControl" Or className = "TabPage" Then
                  ' Recurse thru the containers two levels deeper
                  '   unless parent container has no children (i.e., affiliatedWidget doesn't change)
                  affiliatedWidget = widgetContainingPt(x, y, widget.Controls(i), f)
                  If Not IsNothing(affiliatedWidget) Then
                     Return affiliatedWidget
                  End If
                  Return widget.Controls(i)
               Else
                  ' Unlike containerWidgetContainingPt, the first child under the point is
                  ' returned whether or not it is a container.
                  Return widget.Controls(i)  ' simple widget containing the point
               End If
            End If
         End If
      Next
      Return Nothing
   End Function

   ' Rationale:  The widget selection list is maintained in this module.  This puts
   '             a lot of job on this module, especially maintaining the list.
   ' Purpose:    Determine if the current widget in the selection list.
   ' Inputs:     widget = pointer to a widget of interest.
   '             numSelWidgets = the length of selWidgets list.
   '             selWidgets() = list of selected widgets.
   ' Returns:    True/False

   Public Shared Function widgetIsSelected(ByVal widget As System.Windows.Forms.Control, ByVal numSelWidgets As Integer, ByRef selWidgets() As System.Windows.Forms.Control) As Boolean
      Dim i As Integer
      Dim control As System.Windows.Forms.Control

      If IsNothing(widget) Then Return False
      If numSelWidgets = 0 Then Return False
      For i = 0 To numSelWidgets - 1
         control = selWidgets(i)
         ' A Nothing entry ends the search. Live entries must therefore be packed at the front of
         ' selWidgets, below numSelWidgets. numSelWidgets must not exceed the array length.
         If IsNothing(control) Then Return False
         If widget Is control Then Return True
      Next
      Return False
   End Function

   ' Rationale:  The widget selection list is maintained in this module.  This puts
   '             a lot of job on this module, especially maintaining the list.
   ' Purpose:    Add the current widget to the selection list.
   ' Inputs:     widget = pointer to a widget of interest.
   '             numSelWidgets = the length of selWidgets list.
   '             selWidgets() = list of selected widgets.
   ' Returns:    n/a, but the selectedWidget is updated.
   Public Shared Sub addWidgetToSelList(ByVal widget As System.Windows.Forms.Control, ByRef numSelWidgets As Integer, ByRef selWidgets() As System.Windows.Forms.Control)
      If IsNothing(widget) Then Return
      If widgetIsSelected(widget, numSelWidgets, selWidgets) Then Return   ' avoid duplicate entries in selection list
      ' The array is resized to numSelWidgets + 2 slots, so the entry after the new widget is
      ' always Nothing. For example, an empty list (num = 0, array Nothing) becomes [w, Nothing]
      ' with num = 1. ReDim Preserve also works on a Nothing array, which is why
      ' clearWidgetSelList can simply drop the array.
      ReDim Preserve selWidgets(numSelWidgets + 1)
      selWidgets(numSelWidgets) = widget
      numSelWidgets = numSelWidgets + 1
   End Sub

   ' Rationale:  The widget selection list is maintained in this module.  This puts
   '             a lot of job on this module, especially maintaining the list.
   ' Purpose:    Remove the given widget (associated with a selected index) from the selection list.
   ' Inputs:     widget = pointer to a widget of interest.
   '             numSelWidgets = the length of selWidgets list.
   '             selWidgets() = list of selected widgets.
   ' Returns:    n/a, but the selectedIndex is updated. After the call, the top-most
   '             widget in the widget tree will be the selectedWidget.
   Public Shared Sub removeSelectionIndex(ByVal widget As System.Windows.Forms.Control, ByRef numSelWidgets As Integer, ByRef selWidgets() As System.Windows.Forms.Control)
      Dim i, j, indexFound As Integer
      Dim tempList() As System.Windows.Forms.Control
      Dim found As Boolean

      ' No widget can mean we are trying to unSelect.
      '   Why then do I test for currently selected widget being Nothing?
      '   Because most routines in this environment that call
      '   unSelectWidget() don't know what the selectedWidget is and its passed
      '   in as Nothing.
      If IsNothing(widget) Then Return
      If numSelWidgets = 0 Then Return
      found = False
      For i = 0 To numSelWidgets - 1
         ' If the widget appears more than once, the last match is the one removed.
         ' addWidgetToSelList never adds duplicates.
         If selWidgets(i) Is widget Then found = True : indexFound = i
      Next
      If Not found Then Return
      ' tempList gets numSelWidgets slots. After one entry is removed, the last slot stays
      ' Nothing. This keeps the trailing Nothing that widgetIsSelected relies on. For example,
      ' [a,b,c,Nothing] with num = 3 becomes [a,c,Nothing] with num = 2 when b is removed.
      ' Removing the only entry leaves [Nothing] and 0.
      ReDim tempList(numSelWidgets - 1)
      j = 0
      For i = 0 To numSelWidgets - 1
         If i <> indexFound Then
            tempList(j) = selWidgets(i)
            j = j + 1
         End If
      Next
      selWidgets = tempList
      numSelWidgets = numSelWidgets - 1
   End Sub

   ' Rationale:  The widget selection list is maintained in this module.  This puts
   '             a lot of job on this module, especially maintaining the list.
   ' Purpose:    Clear the widget selection list.
   ' Inputs:     numSelWidgets = the length of selWidgets list.
   '             selWidgets() = list of selected widgets.
   ' Returns:    n/a.  numSelWidgets is nulled and selWidgets is erased.
   Public Shared Sub clearWidgetSelList(ByRef numSelWidgets As Integer, ByRef selWidgets() As System.Windows.Forms.Control)
      numSelWidgets = 0
      ' The array is dropped rather than cleared. addWidgetToSelList rebuilds it from Nothing with
      ' ReDim Preserve.
      selWidgets = Nothing
   End Sub

   ' Rationale:  The widget selection list is maintained in this module.  This puts
   '             a lot of job on this module, especially maintaining the list.
   ' Purpose:    Determine if the a widgetType is in the selection list
   ' Inputs:     widgetType = short name of widget class.
   '             numSelWidgets = the length of selWidgets list.
   '             selWidgets() = list of selected widgets.
   ' Returns:    True/False
   Public Shared Function widgetTypeSelected(ByVal widgetType As String, ByVal numSelWidgets As Integer, ByRef selWidgets() As System.Windows.Forms.Control) As Boolean
      Dim i As Integer

      If IsNothing(widgetType) Then Return False
      If numSelWidgets = 0 Then Return False
      For i = 0 To numSelWidgets - 1
         ' This compares the raw runtime type name, not the short name from getWidgetTypeName. The
         ' form therefore matches "pd_wformx", not "Form". Every entry below numSelWidgets must be
         ' non-Nothing, or GetType throws.
         If selWidgets(i).GetType().Name.ToString() = widgetType Then Return True
      Next
      Return False
   End Function

End Class
