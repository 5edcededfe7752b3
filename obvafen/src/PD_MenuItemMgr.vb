' Edits a Windows Form's main menu through a tree view, and converts menus to and from a text
' property named "MenuItems". Each tree node carries a MenuItemEntry in its Tag.
' writeMenuItemsData and readMenuItemsData copy values between the selected node's entry and the
' editing controls, so tree operations flush pending edits before they change the selection. The
' property text has one line per item: quoted text, shortcut name, then the checked, enabled,
' visible and show-shortcut flags, with PUSH and POP lines around each submenu. setControl fills
' the property and the tree from the form's live menu, saveControlUI writes the tree back into the
' property, and buildMenuFromProperty rebuilds the form's menu from that text.
Imports System.ComponentModel
Imports PD_NetLayer

Public Class PD_MenuItemMgr

    ''' <summary>
    ''' Starts with no click handler for generated menu items, and with the editing controls reset
    ''' and disabled until a tree node is selected.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_menuItemClickHandler = Nothing
        clearTreeViewSelection()

    End Sub

    ''' <summary>
    ''' Writing the selected node first ensures edits still sitting in the controls reach its Tag
    ''' before saveControlUI serializes the tree.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        writeMenuItemsData()
        ' If saving fails, the form stays open so the user's edits are not lost.
        If Not saveControlUI() Then
            Return
        End If

        ' Clearing the close handler means OnClosing skips it for this close, so it runs only when
        ' the form is closed by some route other than OK or Cancel.
        m_ppgCloseEventHandler = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without serializing the tree, so the "MenuItems" property and the form's menu keep
    ''' their last saved values; the close handler is skipped as with OK.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        m_ppgCloseEventHandler = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Per-node settings stored boxed in TreeNode.Tag. As a value type it is copied in and out of
    ''' the Tag, so an update must assign a whole new entry back to the Tag rather than change a
    ''' field in place.
    ''' </summary>
    Public Structure MenuItemEntry
        Public text As String
        Public shortCut As String
        Public showShortCut As Boolean
        Public checked As Boolean
        Public enabled As Boolean
        Public visible As Boolean
    End Structure

    ''' <summary>
    ''' Gives a freshly inserted node an entry holding its current text and the same defaults
    ''' clearMenuItemsData puts into the controls: shortcut "None", shortcut display on, unchecked,
    ''' enabled and visible.
    ''' </summary>
    Private Sub createNewMenuItemEntry(ByVal node As TreeNode)
        If IsNothing(node) Then
            Return
        End If

        Dim entry As MenuItemEntry = New MenuItemEntry
        If IsNothing(entry) Then
            Return
        End If

        entry.text = node.Text
        entry.shortCut = "None"
        entry.showShortCut = True
        entry.checked = False
        entry.enabled = True
        entry.visible = True
        node.Tag = entry
    End Sub

    Private Sub Button_MenuItem_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_MenuItem_Add.Click
        ' Inserts a new menu item onto the tree view to the right
        ' of the current selection.
        Dim newNode As New TreeNode("MenuItem")
        Dim selNode As TreeNode

        ' Flush the current menu item property edits before adding
        ' a new menu item.
        writeMenuItemsData()
        If IsNothing(newNode) Then
            Return
        End If

        ' The new node is appended at the end of the selection's sibling list, or at the end of
        ' the top level when nothing is selected or the selection is top level. The new node is
        ' not selected, so the following readMenuItemsData still shows the previously selected
        ' node, or cleared defaults when there is none.
        selNode = TreeView_MenuItems.SelectedNode
        If IsNothing(selNode) Then
            TreeView_MenuItems.Nodes.Add(newNode)
        Else
            If IsNothing(selNode.Parent) Then
                TreeView_MenuItems.Nodes.Add(newNode)
            Else
                selNode.Parent.Nodes.Add(newNode)
            End If
        End If

        ' Create a new property entry
        createNewMenuItemEntry(newNode)

        ' Update menu item property input region
        readMenuItemsData()

    End Sub

    Private Sub Button_MenuItem_AddChild_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_MenuItem_AddChild.Click
        ' Inserts a new menu subitem in the last position of the
        ' submenu associated with the current selection.  
        Dim newNode As New TreeNode("MenuItem")
        Dim parentNode As TreeNode

        ' Flush the current menu item property edits before adding 
        ' a new sub menu item.
        writeMenuItemsData()

        ' Add node to current selections child collection
        parentNode = TreeView_MenuItems.SelectedNode
        ' Without a selection there is no parent to add under, so no node is created.
        If IsNothing(parentNode) Then
            Return
        End If
        If IsNothing(newNode) Then
            Return
        End If
        ' The new child goes last in the parent's list, and expanding the parent makes it visible;
        ' the selection stays on the parent.
        parentNode.Nodes.Add(newNode)
        parentNode.ExpandAll()

        ' Create a new property entry
        createNewMenuItemEntry(newNode)

        ' Update menu item property input region
        readMenuItemsData()

    End Sub

    Private Sub Button_MenuItem_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_MenuItem_Delete.Click
        ' Removes the current selection from the tree view.
        ' Automatically, adjusts tree selection to account
        ' for the deleted item.
        Dim parentNode As TreeNode
        Dim selNode As TreeNode
        Dim selNodeIndex As Integer

        ' Flush the current menu item property edits before deleting
        ' the existing menu item.
        writeMenuItemsData()
        selNode = TreeView_MenuItems.SelectedNode
        If IsNothing(selNode) Then
            Return
        End If
        ' The index is saved before removal, because afterwards it is the only record of where the
        ' deleted node sat among its siblings.
        selNodeIndex = selNode.Index

        ' Remove the last selected item from the tree view
        If IsNothing(selNode.Parent) Then
            TreeView_MenuItems.Nodes.Remove(selNode)
            ' Picks the sibling that moved into the deleted slot, or the new last one. Example:
            ' top level A, B, C with C (index 2) deleted leaves 2 nodes, so the index is clamped
            ' to 1 and B is selected; deleting B instead keeps index 1, selecting C.
            If selNodeIndex >= TreeView_MenuItems.Nodes.Count Then
                selNodeIndex = TreeView_MenuItems.Nodes.Count - 1
                If selNodeIndex < 0 Then
                    ' No top-level items remain, so the editor returns to its disabled
                    ' no-selection state.
                    clearTreeViewSelection()
                Else
                    TreeView_MenuItems.SelectedNode = TreeView_MenuItems.Nodes.Item(selNodeIndex)
                End If
            Else
                TreeView_MenuItems.SelectedNode = TreeView_MenuItems.Nodes.Item(selNodeIndex)
            End If
        Else
            parentNode = selNode.Parent
            parentNode.Nodes.Remove(selNode)
            ' Same clamping among the parent's children; when the deleted node was the only child,
            ' the count is 0, the index becomes -1, and the parent itself is selected.
            If selNodeIndex >= parentNode.Nodes.Count Then
                selNodeIndex = parentNode.Nodes.Count - 1
                If selNodeIndex < 0 Then
                    TreeView_MenuItems.SelectedNode = parentNode
                Else
                    TreeView_MenuItems.SelectedNode = parentNode.Nodes.Item(selNodeIndex)
                End If
            Else
                TreeView_MenuItems.SelectedNode = parentNode.Nodes.Item(selNodeIndex)
            End If
        End If

    End Sub

    Private Sub Button_MenuItem_MoveLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_MenuItem_MoveLeft.Click
        ' Swaps the selected node with its node directly to the left of it
        ' along the tree view.
        Dim selNode, tmpNode As TreeNode
        Dim selNodeIndex As Integer

        ' Flush the current menu item property edits before moving
        ' the menu item to its left
        writeMenuItemsData()
        selNode = TreeView_MenuItems.SelectedNode
        If IsNothing(selNode) Then
            Return
        End If
        selNodeIndex = selNode.Index
        ' The first sibling has no left neighbour to swap with.
        If selNodeIndex = 0 Then
            Return
        End If

        ' Clearing the selection first means that when the moved node is reselected below, the
        ' BeforeSelect handler finds no selected node and writes nothing; the edits were already
        ' flushed above.
        TreeView_MenuItems.SelectedNode = Nothing

        ' Swap the current selection with the left element
        If IsNothing(selNode.Parent) Then
            ' The swap moves the left neighbour, not the selected node. Example: A, B, C with C
            ' (index 2) selected: B is cloned with its subtree and Tag, the original B is removed
            ' giving A, C, the clone is inserted at 2 giving A, C, B, and index 1 (C) is
            ' reselected.
            tmpNode = CType(TreeView_MenuItems.Nodes.Item(selNodeIndex - 1).Clone, TreeNode)
            TreeView_MenuItems.Nodes.RemoveAt(selNodeIndex - 1)
            TreeView_MenuItems.Nodes.Insert(selNodeIndex, tmpNode)
            TreeView_MenuItems.SelectedNode = TreeView_MenuItems.Nodes.Item(selNodeIndex - 1)
        Else
            tmpNode = CType(selNode.Parent.Nodes.Item(selNodeIndex - 1).Clone, TreeNode)
            selNode.Parent.Nodes.RemoveAt(selNodeIndex - 1)
            selNode.Parent.Nodes.Insert(selNodeIndex, tmpNode)
            TreeView_MenuItems.SelectedNode = selNode.Parent.Nodes.Item(selNodeIndex - 1)
        End If

    End Sub

    Private Sub Button_MenuItem_MoveRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_MenuItem_MoveRight.Click
        Dim selNode, tmpNode As TreeNode
        Dim selNodeIndex As Integer

        ' Flush the current menu item property edits before moving
        ' the menu item to its right
        writeMenuItemsData()
        selNode = TreeView_MenuItems.SelectedNode
        If IsNothing(selNode) Then
            Return
        End If
        selNodeIndex = selNode.Index

        ' Swap the current selection with the right element
        If IsNothing(selNode.Parent) Then
            ' The last sibling has no right neighbour; the return comes before the selection is
            ' cleared, so nothing changes.
            If selNodeIndex = (TreeView_MenuItems.Nodes.Count - 1) Then
                Return
            End If
            TreeView_MenuItems.SelectedNode = Nothing
            ' Moves the right neighbour in front of the selection. Example: A, B, C with A (index
            ' 0) selected: B is cloned, removed giving A, C, inserted at 0 giving B, A, C, and
            ' index 1 (A) is reselected.
            tmpNode = CType(TreeView_MenuItems.Nodes.Item(selNodeIndex + 1).Clone, TreeNode)
            TreeView_MenuItems.Nodes.RemoveAt(selNodeIndex + 1)
            TreeView_MenuItems.Nodes.Insert(selNodeIndex, tmpNode)
            TreeView_MenuItems.SelectedNode = TreeView_MenuItems.Nodes.Item(selNodeIndex + 1)
        Else
            If selNodeIndex = (selNode.Parent.Nodes.Count - 1) Then
                Return
            End If
            TreeView_MenuItems.SelectedNode = Nothing
            tmpNode = CType(selNode.Parent.Nodes.Item(selNodeIndex + 1).Clone, TreeNode)
            selNode.Parent.Nodes.RemoveAt(selNodeIndex + 1)
            selNode.Parent.Nodes.Insert(selNodeIndex, tmpNode)
            TreeView_MenuItems.SelectedNode = selNode.Parent.Nodes.Item(selNodeIndex + 1)
        End If

    End Sub

    ''' <summary>
    ''' Resets the editing controls to the same defaults a new entry gets in createNewMenuItemEntry.
    ''' </summary>
    Private Sub clearMenuItemsData()
        TextBox_MenuItem_Text.Text = ""
        ComboBox_MenuItem_ShortCut.Text = "None"
        CheckBox_MenuItem_ShowShortCut.Checked = True
        CheckBox_MenuItem_Checked.Checked = False
        CheckBox_MenuItem_Enabled.Checked = True
        CheckBox_MenuItem_Visible.Checked = True
    End Sub

    ''' <summary>
    ''' Loads the selected node's entry into the editing controls, which is how the controls follow
    ''' AfterSelect and the add buttons.
    ''' </summary>
    Private Sub readMenuItemsData()
        Dim selNode As TreeNode
        Dim entry As MenuItemEntry

        selNode = TreeView_MenuItems.SelectedNode
        ' With no selection, the controls are reset to defaults.
        If IsNothing(selNode) Then
            clearMenuItemsData()
            Return
        End If

        ' A node without a Tag leaves the controls holding whatever they showed before.
        If IsNothing(selNode.Tag) Then
            Return
        End If
        entry = CType(selNode.Tag, MenuItemEntry)

        TextBox_MenuItem_Text.Text = entry.text
        ComboBox_MenuItem_ShortCut.Text = entry.shortCut
        CheckBox_MenuItem_ShowShortCut.Checked = entry.showShortCut
        CheckBox_MenuItem_Checked.Checked = entry.checked
        CheckBox_MenuItem_Enabled.Checked = entry.enabled
        CheckBox_MenuItem_Visible.Checked = entry.visible

    End Sub

    ''' <summary>
    ''' Copies the controls into the selected node's Tag and also sets the node's label from the
    ''' text box, so renaming an item shows in the tree. With no selection it does nothing, which
    ''' the move buttons rely on when they clear the selection.
    ''' </summary>
    Private Sub writeMenuItemsData()
        Dim selNode As TreeNode
        Dim entry As MenuItemEntry

        selNode = TreeView_MenuItems.SelectedNode
        If IsNothing(selNode) Then
            Return
        End If

        entry = New MenuItemEntry
        If IsNothing(entry) Then
            Return
        End If

        entry.text = TextBox_MenuItem_Text.Text
        entry.shortCut = ComboBox_MenuItem_ShortCut.Text
        entry.showShortCut = CheckBox_MenuItem_ShowShortCut.Checked
        entry.checked = CheckBox_MenuItem_Checked.Checked
        entry.enabled = CheckBox_MenuItem_Enabled.Checked
        entry.visible = CheckBox_MenuItem_Visible.Checked
        selNode.Tag = entry
        selNode.Text = TextBox_MenuItem_Text.Text

    End Sub

    ''' <summary>
    ''' Parses one line of the "MenuItems" text in the field order generateMenuProperty writes. The
    ''' outputs are set to defaults before any check, so when it returns False they still hold
    ''' usable defaults.
    ''' </summary>
    Private Shared Function extractMenuItemFields(ByVal str As String, _
                                                  ByRef itemText As String, _
                                                  ByRef checked As Boolean, _
                                                  ByRef itemEnabled As Boolean, _
                                                  ByRef itemVisible As Boolean, _
                                                  ByRef showShortCut As Boolean, _
                                                  ByRef shortCut As String) As Boolean
        Dim fieldCount As Integer
        Dim fields() As String

        ' Assign default values
        itemText = ""
        checked = False
        itemEnabled = True
        itemVisible = True
        showShortCut = True
        shortCut = "None"

        If PD_WinFormTools.stringEmpty(str) Then
            Return False
        End If

        ' The line is split on space and comma, with the double quote passed as the opening and
        ' closing quote character so quoted item text comes back as one field; any count other
        ' than 6 rejects the line.
        fieldCount = NetLayer.splitString(str, " ,", fields, """", """", False, True)
        If fieldCount <> 6 Then
            Return False
        End If

        itemText = fields(0)
        shortCut = fields(1)
        ' Only the exact, case-sensitive string "TRUE" counts as true; any other field value
        ' yields False.
        checked = (StrComp(fields(2), "TRUE", CompareMethod.Binary) = 0)
        itemEnabled = (StrComp(fields(3), "TRUE", CompareMethod.Binary) = 0)
        itemVisible = (StrComp(fields(4), "TRUE", CompareMethod.Binary) = 0)
        showShortCut = (StrComp(fields(5), "TRUE", CompareMethod.Binary) = 0)

        Return True
    End Function

    ''' <summary>
    ''' Mirrors a menu collection into tree nodes, depth first, giving each node an entry taken from
    ''' the live item, with its shortcut stored as the name from getShortCutName.
    ''' </summary>
    Private Sub buildMenuItemTreeFromMenu(ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection, _
                                           ByVal treeCollection As TreeNodeCollection)
        Dim numMenuItems, i As Integer
        Dim node As TreeNode
        Dim entry As MenuItemEntry

        If IsNothing(menuCollection) Then
            Return
        End If
        If IsNothing(treeCollection) Then
            Return
        End If

        numMenuItems = menuCollection.Count
        For i = 0 To numMenuItems - 1
            ' Initialize the treenode
            node = New TreeNode
            If IsNothing(node) Then
                Return
            End If

            ' Initialize the menu item entry
            entry = New MenuItemEntry
            If IsNothing(entry) Then
                Return
            End If

            ' Copy the menu item settings into the tree node
            node.Text = menuCollection(i).Text
            entry.text = menuCollection(i).Text
            entry.checked = menuCollection(i).Checked
            entry.enabled = menuCollection(i).Enabled
            entry.visible = menuCollection(i).Visible
            entry.showShortCut = menuCollection(i).ShowShortcut
            entry.shortCut = PD_WinTypeMgr.getShortCutName(menuCollection(i).Shortcut)
            node.Tag = entry

            ' Insert the tree node into the parent container
            treeCollection.Add(node)

            ' Recurse on any submenus
            If menuCollection(i).MenuItems.Count > 0 Then
                ' treeCollection(i) is the node added in this iteration only because the
                ' collection was empty on entry and gains one node per pass; setControl clears the
                ' tree before calling this, and each recursion gets a brand-new node's empty
                ' Nodes.
                buildMenuItemTreeFromMenu(menuCollection(i).MenuItems, treeCollection(i).Nodes)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Puts the editor in its no-selection state: the controls are reset and every button and field
    ''' that needs a selected node is disabled, while the top-level Add button stays usable.
    ''' </summary>
    Private Sub clearTreeViewSelection()
        clearMenuItemsData()
        TreeView_MenuItems.SelectedNode = Nothing
        Button_MenuItem_AddChild.Enabled = False
        Button_MenuItem_Delete.Enabled = False
        Button_MenuItem_MoveLeft.Enabled = False
        Button_MenuItem_MoveRight.Enabled = False
        TextBox_MenuItem_Text.Enabled = False
        ComboBox_MenuItem_ShortCut.Enabled = False
        CheckBox_MenuItem_ShowShortCut.Enabled = False
        CheckBox_MenuItem_Checked.Enabled = False
        CheckBox_MenuItem_Enabled.Enabled = False
        CheckBox_MenuItem_Visible.Enabled = False
    End Sub

    ''' <summary>
    ''' Each selection change first writes the controls into the node being left, so switching nodes
    ''' never drops edits.
    ''' </summary>
    Private Sub TreeView_MenuItems_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView_MenuItems.BeforeSelect
        writeMenuItemsData()
    End Sub

    ''' <summary>
    ''' After the switch, the new node's values are loaded and the controls that need a selection
    ''' are enabled again.
    ''' </summary>
    Private Sub TreeView_MenuItems_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_MenuItems.AfterSelect
        readMenuItemsData()

        Button_MenuItem_AddChild.Enabled = True
        Button_MenuItem_Delete.Enabled = True
        Button_MenuItem_MoveLeft.Enabled = True
        Button_MenuItem_MoveRight.Enabled = True
        TextBox_MenuItem_Text.Enabled = True
        ComboBox_MenuItem_ShortCut.Enabled = True
        CheckBox_MenuItem_ShowShortCut.Enabled = True
        CheckBox_MenuItem_Checked.Enabled = True
        CheckBox_MenuItem_Enabled.Enabled = True
        CheckBox_MenuItem_Visible.Enabled = True

    End Sub

    ''' <summary>
    ''' Writing on Leave refreshes the node's label in the tree as soon as focus leaves the text
    ''' box.
    ''' </summary>
    Private Sub TextBox_MenuItem_Text_Update(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_MenuItem_Text.Leave
        writeMenuItemsData()
    End Sub

    ''' <summary>
    ''' Serializes a tree level depth first, one line per node, with each node's children between
    ''' PUSH and POP. Example: a top item File with one child Open yields File's line, PUSH, Open's
    ''' line, POP.
    ''' </summary>
    Private Function generateMenuProperty(ByVal collection As TreeNodeCollection) As String
        Dim propStr As String = Nothing
        Dim entry As MenuItemEntry
        Dim numItems As Integer
        Dim i As Integer

        If IsNothing(collection) Then
            Return Nothing
        End If

        numItems = collection.Count
        For i = 0 To numItems - 1
            entry = CType(collection(i).Tag, MenuItemEntry)
            If IsNothing(entry) Then
                Return Nothing
            End If

            ' The text is wrapped in double quotes so that extractMenuItemFields, which passes the
            ' double quote to splitString, can read text containing spaces or commas back as one
            ' field.
            propStr = propStr & """" & entry.text & """, "
            propStr = propStr & entry.shortCut & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(entry.checked) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(entry.enabled) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(entry.visible) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(entry.showShortCut)
            propStr = propStr & ControlChars.CrLf
            If collection(i).Nodes.Count > 0 Then
                propStr = propStr & "PUSH" & ControlChars.CrLf
                propStr = propStr & generateMenuProperty(collection(i).Nodes)
                propStr = propStr & "POP" & ControlChars.CrLf
            End If
        Next

        ' A collection with no nodes leaves propStr as Nothing, which saveControlUI treats as no
        ' property to keep.
        Return propStr
    End Function

    ''' <summary>
    ''' Runs the close handler whenever the form closes, unless OK or Cancel cleared it just before.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        If Not IsNothing(m_ppgCloseEventHandler) Then
            m_ppgCloseEventHandler.Invoke()
        End If
    End Sub

#Region "Public Match Menu Items"

    ''' <summary>
    ''' Depth-first, pre-order search by exact, case-sensitive text; the first match wins. Example:
    ''' if File holds Open and a later top item also holds Open, File's Open is returned, because
    ''' File's submenu is searched before the loop moves on.
    ''' </summary>
    Public Shared Function findMenuItemByName(ByVal name As String, _
                                              ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection) As MenuItem
        Dim foundItem As MenuItem
        Dim numMenuItems, i As Integer

        If IsNothing(name) Then
            Return Nothing
        End If

        If IsNothing(menuCollection) Then
            Return Nothing
        End If

        numMenuItems = menuCollection.Count
        For i = 0 To numMenuItems - 1
            If StrComp(menuCollection(i).Text, name, CompareMethod.Binary) = 0 Then
                Return menuCollection(i)
            End If

            If menuCollection(i).MenuItems.Count > 0 Then
                foundItem = findMenuItemByName(name, menuCollection(i).MenuItems)
                If Not IsNothing(foundItem) Then
                    Return foundItem
                End If
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Returns False when no item matches, so a missing item reads the same as an unchecked one;
    ''' the visible and enabled getters below behave the same way.
    ''' </summary>
    Public Shared Function getMenuItemChecked(ByVal name As String, _
                                              ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection) As Boolean
        Dim foundItem As MenuItem

        foundItem = findMenuItemByName(name, menuCollection)
        If IsNothing(foundItem) Then
            Return False
        End If

        Return foundItem.Checked
    End Function

    ''' <summary>
    ''' When no item matches, nothing is changed and no error is reported; the visible and enabled
    ''' setters below work the same way.
    ''' </summary>
    Public Shared Sub setMenuItemChecked(ByVal name As String, _
                                         ByVal checked As Boolean, _
                                         ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection)
        Dim foundItem As MenuItem

        foundItem = findMenuItemByName(name, menuCollection)
        If IsNothing(foundItem) Then
            Return
        End If

        foundItem.Checked = checked
    End Sub

    Public Shared Function getMenuItemVisible(ByVal name As String, _
                                                   ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection) As Boolean
        Dim foundItem As MenuItem

        foundItem = findMenuItemByName(name, menuCollection)
        If IsNothing(foundItem) Then
            Return False
        End If

        Return foundItem.Visible
    End Function

    Public Shared Sub setMenuItemVisible(ByVal name As String, _
                                         ByVal visible As Boolean, _
                                         ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection)
        Dim foundItem As MenuItem

        foundItem = findMenuItemByName(name, menuCollection)
        If IsNothing(foundItem) Then
            Return
        End If

        foundItem.Visible = visible
    End Sub

    Public Shared Function getMenuItemEnabled(ByVal name As String, _
                                              ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection) As Boolean
        Dim foundItem As MenuItem

        foundItem = findMenuItemByName(name, menuCollection)
        If IsNothing(foundItem) Then
            Return False
        End If

        Return foundItem.Enabled
    End Function

    Public Shared Sub setMenuItemEnabled(ByVal name As String, _
                                         ByVal enabled As Boolean, _
                                         ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection)
        Dim foundItem As MenuItem

        foundItem = findMenuItemByName(name, menuCollection)
        If IsNothing(foundItem) Then
            Return
        End If

        foundItem.Enabled = enabled

    End Sub

    ''' <summary>
    ''' Produces the same line format as generateMenuProperty but reads the form's live menu, so
    ''' setControl and getDynamicPropertyValue can fill the property without the tree.
    ''' </summary>
    Public Shared Function generateMenuPropertyFromMenu(ByVal menuCollection As System.Windows.Forms.Menu.MenuItemCollection) As String
        Dim propStr As String = Nothing
        Dim numItems As Integer
        Dim i As Integer

        If IsNothing(menuCollection) Then
            Return Nothing
        End If

        numItems = menuCollection.Count
        For i = 0 To numItems - 1
            propStr = propStr & """" & menuCollection(i).Text & """, "
            ' The shortcut is written as the name from getShortCutName, the form
            ' buildMenuFromProperty turns back into a Shortcut with getShortCutFromName.
            propStr = propStr & PD_WinTypeMgr.getShortCutName(menuCollection(i).Shortcut) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(menuCollection(i).Checked) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(menuCollection(i).Enabled) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(menuCollection(i).Visible) & ", "
            propStr = propStr & PD_WinTypeMgr.getBoolName(menuCollection(i).ShowShortcut)
            propStr = propStr & ControlChars.CrLf
            If menuCollection(i).MenuItems.Count > 0 Then
                propStr = propStr & "PUSH" & ControlChars.CrLf
                propStr = propStr & generateMenuPropertyFromMenu(menuCollection(i).MenuItems)
                propStr = propStr & "POP" & ControlChars.CrLf
            End If
        Next

        Return propStr

    End Function

    ''' <summary>
    ''' Rebuilds the form's menu from "MenuItems" text. It is Shared but takes a manager instance so
    ''' each new item can get that manager's click handler.
    ''' </summary>
    Public Shared Sub buildMenuFromProperty(ByVal menuItemMgr As obvafen.PD_MenuItemMgr, _
                                            ByVal widget As Form, _
                                            ByVal propValue As String)
        Dim iMenuItems As System.Windows.Forms.Menu.MenuItemCollection
        Dim parentMenuStack As Stack
        Dim itemText As String
        Dim checked, itemEnabled, itemVisible, showShortCut As Boolean
        Dim shortCut As String
        Dim currentmenuItem As MenuItem
        Dim numLines As Integer
        Dim numSubmenuElements As Integer
        Dim lineStart As Integer
        Dim lines() As String

        If IsNothing(menuItemMgr) Then
            Return
        End If

        If IsNothing(widget) Then
            Return
        End If

        ' Clear existing menu
        widget.Menu = Nothing

        ' The old menu was already removed above, so empty text leaves the form with no menu at
        ' all.
        If PD_WinFormTools.stringEmpty(propValue) Then
            Return
        End If

        numLines = NetLayer.splitString(propValue, lines)
        If numLines = 0 Then
            Return
        End If

        ' Build up main menu item list
        widget.Menu = New MainMenu
        If IsNothing(widget.Menu) Then
            Return
        End If

        ' Parse the stream, assign values to appropriate collection items
        parentMenuStack = New Stack
        If IsNothing(parentMenuStack) Then
            Return
        End If
        ' iMenuItems is the collection that new items go into; the stack holds the enclosing
        ' collections to return to on POP.
        iMenuItems = widget.Menu.MenuItems

        For lineStart = 0 To numLines - 1
            ' PUSH descends into the submenu of the item added last. Example: lines File, PUSH,
            ' Open, POP, Edit put Open under File, then return to the top level for Edit.
            If StrComp(lines(lineStart), "PUSH", CompareMethod.Binary) = 0 Then
                numSubmenuElements = iMenuItems.Count
                ' A PUSH with no item before it has no submenu to enter, so parsing stops and the
                ' items built so far remain.
                If numSubmenuElements = 0 Then
                    Return
                End If

                parentMenuStack.Push(iMenuItems)
                iMenuItems = iMenuItems(numSubmenuElements - 1).MenuItems
                If IsNothing(iMenuItems) Then
                    Return
                End If
            ElseIf StrComp(lines(lineStart), "POP", CompareMethod.Binary) = 0 Then
                ' POP returns to the enclosing collection; a POP without a pending PUSH makes
                ' Stack.Pop throw, which only setDynamicPropertyValue catches.
                iMenuItems = CType(parentMenuStack.Pop, System.Windows.Forms.Menu.MenuItemCollection)
                If IsNothing(iMenuItems) Then
                    Return
                End If
            Else
                ' A malformed line ends parsing, and the items created before it stay on the form.
                If Not extractMenuItemFields(lines(lineStart), itemText, checked, itemEnabled, itemVisible, showShortCut, shortCut) Then
                    Return
                End If

                ' Create menu item
                currentmenuItem = New MenuItem
                If IsNothing(currentmenuItem) Then
                    Return
                End If

                ' The handler is attached only if setMenuItemClickHandler was called before this
                ' build; items built earlier do not get a later handler.
                If Not IsNothing(menuItemMgr.m_menuItemClickHandler) Then
                    AddHandler currentmenuItem.Click, menuItemMgr.m_menuItemClickHandler
                End If
                currentmenuItem.Text = itemText
                currentmenuItem.Checked = checked
                currentmenuItem.Enabled = itemEnabled
                currentmenuItem.Visible = itemVisible
                currentmenuItem.ShowShortcut = showShortCut
                currentmenuItem.Shortcut = PD_WinTypeMgr.getShortCutFromName(shortCut)

                ' Insert menu item into collection
                iMenuItems.Add(currentmenuItem)

            End If

        Next

        Return
    End Sub

#End Region

    ''' <summary>
    ''' A non-empty default from the base class wins; otherwise every name, "MenuItems" included,
    ''' defaults to an empty string.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim defValue As String = MyBase.getDefPropValue(name)

        If Not PD_WinFormTools.stringEmpty(defValue) Then
            Return defValue
        End If

        If StrComp(name, "MenuItems", CompareMethod.Binary) = 0 Then
            Return ""
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Must be set before buildMenuFromProperty runs for the generated items to raise it.
    ''' </summary>
    Public Sub setMenuItemClickHandler(ByVal func As System.EventHandler)
        m_menuItemClickHandler = func
    End Sub

    Private m_menuItemClickHandler As System.EventHandler

    ''' <summary>
    ''' Binds the form being edited: the "MenuItems" property is first synced from the form's live
    ''' menu, then, when assignToUI is set, the tree is rebuilt from that menu.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        Dim wform As Form
        Dim menuStr As String

        If Not IsNothing(ctrl) Then
            ' The type name must match exactly, case included; Nothing passes this check and drops
            ' the property and empties the tree below.
            If StrComp(ctrl.GetType.Name.ToString, "pd_wformx", CompareMethod.Binary) <> 0 Then
                MessageBox.Show("Internal Error: Control not a Windows Form", "Internal Error")
                Return
            End If
        End If

        wform = CType(ctrl, Form)

        MyBase.setControl(ctrl, assignToUI)

        ' The property follows the form's current menu, and a form without menu items has no
        ' "MenuItems" property at all.
        If IsNothing(wform) Then
            removeProperty("MenuItems")
        Else
            ' Sync up menu item property
            If IsNothing(wform.Menu) Then
                menuStr = ""
            Else
                menuStr = generateMenuPropertyFromMenu(wform.Menu.MenuItems)
            End If
            If PD_WinFormTools.stringEmpty(menuStr) Then
                removeProperty("MenuItems")
            Else
                setProperty("MenuItems", menuStr)
            End If
        End If

        ' Leave now if we don't have to udpate the UI
        If Not assignToUI Then
            Return
        End If

        ' The tree is cleared before loading because buildMenuItemTreeFromMenu requires an empty
        ' collection to pair each new node with its menu item.
        If IsNothing(wform) Then
            TreeView_MenuItems.Nodes.Clear()
        Else
            ' Load menu tree display
            TreeView_MenuItems.Nodes.Clear()
            If Not IsNothing(wform.Menu) Then
                buildMenuItemTreeFromMenu(wform.Menu.MenuItems, TreeView_MenuItems.Nodes)
            End If
        End If

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Pushes the properties onto the form, then rebuilds its menu from "MenuItems"; when that
    ''' property is absent, building from empty text removes the form's menu.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        Dim propIndex As Integer
        Dim wform As Form

        If IsNothing(m_control) Then
            Return
        End If

        MyBase.assignPropertiesToControl()
        wform = CType(m_control, Form)

        ' *** Sync up menu item property
        propIndex = findPropertyIndex("MenuItems")
        If propIndex >= 0 Then
            buildMenuFromProperty(Me, wform, m_propList(propIndex).value)
        Else
            buildMenuFromProperty(Me, wform, "")
        End If

    End Sub

    ''' <summary>
    ''' Saves the base properties, then turns the tree into the "MenuItems" property and rebuilds
    ''' the form's menu from it; a base failure stops before the menu property is touched.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        Dim propValue As String

        If Not MyBase.saveControlUI() Then
            Return False
        End If

        ' Update the menu property
        propValue = generateMenuProperty(TreeView_MenuItems.Nodes)
        If PD_WinFormTools.stringEmpty(propValue) Then
            removeProperty("MenuItems")
        Else
            setProperty("MenuItems", propValue)
        End If

        ' The properties should already be propagated to the control,
        ' but assign again to be safe...
        assignPropertiesToControl()
        Return True
    End Function

    ''' <summary>
    ''' Reads menu state at run time; for the flag names, args is the item text to look up with
    ''' findMenuItemByName.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, _
                                                     ByVal args As String, _
                                                     ByRef value As String) As Boolean
        Dim wform As Form

        ' Check if the dynamic property name matches any of the properties
        ' handled by the parent class.
        If MyBase.getDynamicPropertyValue(name, args, value) Then
            Return True
        End If

        wform = CType(m_control, Form)
        If IsNothing(wform) Then
            Return False
        End If

        ' A form with no menu answers "FALSE", and a missing item also reads as false through the
        ' getter.
        If StrComp(name, "MenuItemChecked", CompareMethod.Binary) = 0 Then
            If IsNothing(wform.Menu) Then
                value = "FALSE"
            Else
                value = PD_WinTypeMgr.getBoolName(getMenuItemChecked(args, wform.Menu.MenuItems))
            End If
            Return True
        ElseIf StrComp(name, "MenuItemEnabled", CompareMethod.Binary) = 0 Then
            If IsNothing(wform.Menu) Then
                value = "FALSE"
            Else
                value = PD_WinTypeMgr.getBoolName(getMenuItemEnabled(args, wform.Menu.MenuItems))
            End If
            Return True
        ElseIf StrComp(name, "MenuItems", CompareMethod.Binary) = 0 Then
            If IsNothing(wform.Menu) Then
                value = ""
            Else
                value = generateMenuPropertyFromMenu(wform.Menu.MenuItems)
            End If
            Return True
        ElseIf StrComp(name, "MenuItemVisible", CompareMethod.Binary) = 0 Then
            If IsNothing(wform.Menu) Then
                value = "FALSE"
            Else
                value = PD_WinTypeMgr.getBoolName(getMenuItemVisible(args, wform.Menu.MenuItems))
            End If
            Return True
        End If

        ' Names not handled here report False with an empty value.
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' Changes menu state at run time; any exception in the branches is swallowed and the call
    ''' reports False.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, _
                                                     ByVal args As String, _
                                                     ByVal value As String) As Boolean
        Dim wform As Form

        ' Check if the dynamic property name matches any of the properties
        ' handled by the parent class.
        If MyBase.setDynamicPropertyValue(name, args, value) Then
            Return True
        End If

        wform = CType(m_control, Form)
        If IsNothing(wform) Then
            Return False
        End If

        Try
            If StrComp(name, "MenuItemChecked", CompareMethod.Binary) = 0 Then
                If Not IsNothing(wform.Menu) Then
                    setMenuItemChecked(args, PD_WinTypeMgr.getBoolFromName(value), CType(wform.Menu, Menu).MenuItems)
                End If
                Return True
            ElseIf StrComp(name, "MenuItemEnabled", CompareMethod.Binary) = 0 Then
                If Not IsNothing(wform.Menu) Then
                    setMenuItemEnabled(args, PD_WinTypeMgr.getBoolFromName(value), CType(wform.Menu, Menu).MenuItems)
                End If
                Return True
            ElseIf StrComp(name, "MenuItems", CompareMethod.Binary) = 0 Then
                ' Setting "MenuItems" replaces the whole menu with one parsed from value, with new
                ' click handlers attached.
                buildMenuFromProperty(Me, wform, value)
                Return True
            ElseIf StrComp(name, "MenuItemVisible", CompareMethod.Binary) = 0 Then
                If Not IsNothing(wform.Menu) Then
                    setMenuItemVisible(args, PD_WinTypeMgr.getBoolFromName(value), CType(wform.Menu, Menu).MenuItems)
                End If
                Return True
            End If
        Catch ex As Exception
        End Try

        Return False
    End Function

End Class
