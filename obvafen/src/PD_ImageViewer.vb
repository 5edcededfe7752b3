' Shows a set of images as a tree of 64x64 thumbnails and lets the user pick one of them. addItem
' appends each image to m_imageArr, to the ImageList and to TreeView1 at the same position, so a
' node's index, its ImageIndex and its array slot line up. init creates the ImageList; if it has
' not been called, addItem calls it. A left click stores the node index for getSelectedIndex, and
' a double click also closes the form. A right click shows a "View image" menu that opens the full
' image through PD_WinFormTools.displayImage.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Public Class PD_ImageViewer
    Inherits System.Windows.Forms.Form

    Private m_imageArr As System.Drawing.Image()
    Private m_imageList As System.Windows.Forms.ImageList
    Private m_contextMenu As System.Windows.Forms.ContextMenu
    Private m_numItems As Integer
    ''' <summary>
    ''' Stays -1 until the first left click on a node; after that it keeps the index of the last
    ''' node left-clicked.
    ''' </summary>
    Private m_selectedIndex As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_numItems = 0
        m_imageArr = Nothing
        m_imageList = Nothing
        m_selectedIndex = -1
    End Sub

    Private Sub viewImage(ByVal index As Integer)
        If (IsNothing(m_imageArr)) Then Return
        ' The bounds come from m_numItems, the count of images added so far, not from the array's
        ' length.
        If (index < 0 Or index >= m_numItems) Then Return
        PD_WinFormTools.displayImage(m_imageArr(index))
    End Sub

    Private Sub contextMenuCallback(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim node As TreeNode = Me.TreeView1.SelectedNode
        If (IsNothing(node)) Then Return
        If (node.ImageIndex < 0 Or node.ImageIndex >= m_numItems) Then Return
        ' The menu callback acts on the tree's current selection, which treeViewClick has already
        ' set to the node under the right click.
        Me.viewImage(node.Index)
    End Sub

    Private Sub treeViewClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        If (IsNothing(Me.TreeView1)) Then Return
        Dim cm As ContextMenu
        Dim m1 As MenuItem
        Dim node As TreeNode
        ' The tree has not yet selected the node under the pointer during this event, so it is
        ' selected first and the click acts on it.
        If (e.Button = System.Windows.Forms.MouseButtons.Right Or e.Button = System.Windows.Forms.MouseButtons.Left) Then
            node = Me.TreeView1.GetNodeAt(New Point(e.X, e.Y))
            If (Not IsNothing(node)) Then
                Me.TreeView1.SelectedNode = node
                Me.Refresh()
            End If
        End If

        node = Me.TreeView1.SelectedNode
        If (IsNothing(node)) Then Return


        ' The index is stored before Close, so a caller can still read it through getSelectedIndex
        ' after a double click closes the viewer.
        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
            Me.m_selectedIndex = node.Index
            If (e.Clicks > 1) Then
                Me.Close()
            End If
        ElseIf (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            ' Every right click disposes the previous menu and builds a new one. m_contextMenu
            ' keeps the current menu so that viewerDisposed can release it.
            If (Not IsNothing(Me.m_contextMenu)) Then Me.m_contextMenu.Dispose()
            cm = New ContextMenu
            If IsNothing(cm) Then Return
            Me.m_contextMenu = cm
            m1 = New MenuItem("View image")
            If IsNothing(m1) Then Return
            AddHandler m1.Click, New System.EventHandler(AddressOf contextMenuCallback)
            cm.MenuItems.Add(m1)
            cm.Show(Me, New Point(e.X, e.Y))
        End If
    End Sub

    Public Sub setTitle(ByVal title As String)
        Me.Text = title
    End Sub

    Public Sub init()
        Me.m_numItems = 0
        Me.m_imageArr = Nothing
        If (Not IsNothing(Me.m_imageList)) Then Me.m_imageList.Dispose()
        Me.m_imageList = New ImageList()
        ' The item height matches the thumbnail size, so each 64-pixel image fits its tree row.
        Me.m_imageList.ImageSize = New Size(64, 64)
        Me.TreeView1.ItemHeight = 64
        Me.TreeView1.ImageList = Me.m_imageList
    End Sub

    Public Sub addItem(ByVal img As Image, ByVal text As String)
        If (IsNothing(Me.m_imageList)) Then
            Me.init()
            If (IsNothing(Me.m_imageList)) Then Return
        End If
        If (IsNothing(img)) Then Return

        ' First, create a replacement node and check for errors
        Dim node As TreeNode = New TreeNode(text)
        If (IsNothing(node)) Then Return

        ' Next, resize the image array and check for errors
        Dim newImageArr(Me.m_numItems + 1) As Image
        If (IsNothing(newImageArr)) Then Return
        Dim i As Integer
        For i = 0 To Me.m_numItems - 1
            newImageArr(i) = Me.m_imageArr(i)
        Next i
        newImageArr(Me.m_numItems) = img
        Me.m_imageArr = newImageArr

        Me.m_imageList.Images.Add(img)
        node.ImageIndex = Me.m_numItems
        node.SelectedImageIndex = Me.m_numItems
        Me.m_numItems += 1
        Me.TreeView1.Nodes.Add(node)
        ' The selection is cleared after each add, so no node is selected until the user clicks
        ' one.
        Me.TreeView1.SelectedNode = Nothing
    End Sub

    Public Function getSelectedIndex() As Integer
        Return Me.m_selectedIndex
    End Function

    ''' <summary>
    ''' Releases the last context menu and the ImageList when the form is disposed.
    ''' </summary>
    Private Sub viewerDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If (Not IsNothing(Me.m_contextMenu)) Then Me.m_contextMenu.Dispose()
        If (Not IsNothing(Me.m_imageList)) Then Me.m_imageList.Dispose()
    End Sub

End Class
