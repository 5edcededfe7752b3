''' <summary>
''' This dialog edits one image list. m_imageList is the scaled copy shown in the tree, and
''' m_imageArr holds the same images at full size in the same order. Every add, delete and move must
''' update both collections and then the UI.
''' </summary>
Public Class PD_CompImageListEditor
    Inherits PD_CompBasePropEditor

    '* this code is used to edit an image list 
    '* the image list is kept in sync here with the image array

    '* m_imageArr and m_numImages are the current collection of images
    '* the m_imageArr image list is enlarged incrementally when a new image is added
    '* e.g, if 7 images are added sequentially, there will be images with indexes from 0 to 6 inclusive

    '* m_imageList holds the list of images that will be displayed in this editor
    '* it is modified as the user edits the image list

    '* the UI controls MUST be updated after any change (add, delete, move)

    Private m_imageArr() As Image
    ''' <summary>
    ''' This is set only by the OK button, and the Cancel button clears it.
    ''' </summary>
    Private m_okClicked As Boolean
    ''' <summary>
    ''' This is the number of images stored in m_imageArr, which may be smaller than the array
    ''' length.
    ''' </summary>
    Private m_numImages As Integer

    '* we cannot add images to the image list directly
    '* a copy of an image must be added (using the Add method)
    '* the image cannot be accessed from the imageList if it is added in this way
    '* thus we must keep track of it by using an Image array
    '* otherwise the image list could be accessed as
    '* m_imageList.Images.Item (index)

    Private m_imageList As ImageList        '* no need to keep track in array since cant access this way afterwards

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        '* set image variables to initial values

        m_okClicked = False
        m_numImages = 0
        m_imageArr = Nothing
        m_imageList = New ImageList()

        ' No node is selected yet, so this disables delete and the move buttons.
        updateImageListsControlUI()
        ' This binds the tree to the empty list and sets the row height from its default size.
        setImageListData()

    End Sub

    '* handling for image lists
    Private Sub addImage(ByVal img As Image)

        Dim ii As Integer

        '* we store the images contained in the image list in an array of images
        '* this is because we cannot access them using
        '* m_ImageList.Images.Item (index)
        '* thus, we must maintain m_imageArr in parallel
        '* in addition, whenever the length of the image list changes, we have to grab the image array and copy it
        '* otherwise, we cannot copy it directly
        '* this is an unfortunate hack, since we then access the data twice

        Dim tempImageArr(m_numImages + 1) As Image

        '* Sanity check

        If Not IsNothing(tempImageArr) Then


            For ii = 0 To m_numImages - 1

                tempImageArr(ii) = m_imageArr(ii)

            Next

            tempImageArr(m_numImages) = img

            '* update the PD array

            m_imageArr = tempImageArr
            m_numImages = m_numImages + 1

        End If
    End Sub
    Private Sub deleteImage(ByVal index As Integer)

        Dim ii As Integer

        '* we store the images contained in the image list in an array of images
        '* this is because we cannot access them using
        '* m_ImageList.Images.Item (index)
        '* thus, we must maintain m_imageArr in parallel
        '* in addition, whenever the length of the image list changes, we have to grab the image array and copy it
        '* otherwise, we cannot copy it directly
        '* this is an unfortunate hack, since we then access the data twice

        Dim tempImageArr(m_numImages - 1) As Image

        '* Sanity check

        If Not IsNothing(tempImageArr) Then

            Dim jj As Integer = 0

            For ii = 0 To m_numImages - 1

                If ii <> index Then

                    tempImageArr(jj) = m_imageArr(ii)
                    jj = jj + 1

                End If


            Next

            '* update the PD array

            m_imageArr = tempImageArr
            m_numImages = m_numImages - 1

        End If


    End Sub
    Private Sub updateImageListsControlUI()

        '* for image lists

        '* has the user selected an image?

        If IsNothing(TreeView_ImageCollection.SelectedNode) = True Then

            Button_ImageCollection_Delete.Enabled = False
            Button_ImageCollection_MoveLeft.Enabled = False
            Button_ImageCollection_MoveRight.Enabled = False

        Else

            Button_ImageCollection_Delete.Enabled = True
            Button_ImageCollection_MoveLeft.Enabled = True
            Button_ImageCollection_MoveRight.Enabled = True

        End If
    End Sub
    Private Sub setImageListData()

        TreeView_ImageCollection.Nodes.Clear()

        '* add an ImageList and set the Height of the TreeView_ImageCollection to the correct value (for display purposes)

        If IsNothing(m_imageList) = True Then
            TreeView_ImageCollection.ItemHeight = 16
        Else
            ' Matching the row height to the image height lets each node show the whole image.
            TreeView_ImageCollection.ItemHeight = m_imageList.ImageSize.Height
        End If

        TreeView_ImageCollection.Indent = 19
        TreeView_ImageCollection.ImageList = m_imageList
        TreeView_ImageCollection.Refresh()

        '* Sanity check

        If IsNothing(m_imageList) = True Then Exit Sub

        '* add the images into the nodes of the TreeView_ImageCollection_ 

        Dim ii As Integer

        For ii = 0 To m_imageList.Images.Count - 1

            '* if the image cannot be obtained, exit

            Dim newNode As New TreeNode()

            If IsNothing(newNode) = True Then Exit Sub

            ' The node text and image index both equal the node's position, and move, delete and
            ' double-click all rely on that.
            newNode.Text = ii
            newNode.ImageIndex = ii
            newNode.SelectedImageIndex = ii

            TreeView_ImageCollection.Nodes.Add(newNode)

        Next

        TreeView_ImageCollection.Refresh()

    End Sub
    Private Sub Button_ImageCollection_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_ImageCollection_Add.Click

        '* add image

        '* Choose an image file.

        Dim dlg As New OpenFileDialog()
        If IsNothing(dlg) = True Then Exit Sub
        dlg.Filter = "Image files (jpg, bmp, gif, tif) | *.jpg;*.bmp;*.gif;*.tif"

        '* allow user to select image

        If dlg.ShowDialog() = DialogResult.OK Then

            '* exit if the image is not an image file based on file extension

            If PD_WinFormTools.isValidImageFile(dlg.FileName, True) = False Then Exit Sub

            Dim img As Image = Image.FromFile(dlg.FileName)

            '* exit if img is null

            If IsNothing(img) = True Then Exit Sub

            '* successfully grabbed an image
            '* add it to the TreeView_ImageCollection_ and the m_imageList objects
            '* if the image cannot be obtained, exit

            Dim newNode As New TreeNode()

            If IsNothing(newNode) = True Then Exit Sub

            '* we also add it into the image collection

            m_imageList.Images.Add(img)

            '* we also need to add the  image into the m_imageArr array
            '* so we have a parallel history of the image

            addImage(img)


            '* not sure how use defined bitmaps work
            '* so I am basing this upon resources added in the Solution Explorer
            '* using wizard code...

            Dim ii As Integer = m_imageList.Images.Count - 1
            newNode.Text = ii
            newNode.ImageIndex = ii
            newNode.SelectedImageIndex = ii

            TreeView_ImageCollection.Nodes.Add(newNode)
            TreeView_ImageCollection.Refresh()

        End If

    End Sub
    Private Sub Button_ImageCollection_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_ImageCollection_Delete.Click

        '* delete image

        '* Sanity check

        If IsNothing(TreeView_ImageCollection.SelectedNode) = True Then Exit Sub
        Dim selectedNode As Integer = TreeView_ImageCollection.SelectedNode.Index
        If selectedNode < 0 Then Exit Sub
        If selectedNode >= m_imageList.Images.Count Then Exit Sub

        '* all indexes above this get shifted down by 1
        '* so we need to loop and reset them...

        TreeView_ImageCollection.Nodes.RemoveAt(selectedNode)
        m_imageList.Images.RemoveAt(selectedNode)

        '* keep track in our temp image array too

        '* also need to remove it from the m_imageArr array
        '* so we have a parallel history of the image

        deleteImage(selectedNode)

        '* renumber the indexes

        Dim maxLength As Integer = TreeView_ImageCollection.Nodes.Count

        Dim ii As Integer

        ' After RemoveAt, each node above the removed one still points one index too high into
        ' m_imageList. For example, deleting index 1 of 4 leaves nodes with indexes 0, 2 and 3
        ' until they are renumbered here.
        For ii = 0 To maxLength - 1
            TreeView_ImageCollection.Nodes.Item(ii).ImageIndex = ii
            TreeView_ImageCollection.Nodes.Item(ii).SelectedImageIndex = ii
            TreeView_ImageCollection.Nodes.Item(ii).Text = ii
        Next

        TreeView_ImageCollection.Refresh()

        ' Keep the selection at the same position. If the last node was deleted, select the new
        ' last node, or select nothing when the list is empty. For example, deleting index 4 of 5
        ' selects index 3.
        If selectedNode >= maxLength Then

            If maxLength = 0 Then

                TreeView_ImageCollection.SelectedNode = Nothing
            Else
                selectedNode = maxLength - 1
                TreeView_ImageCollection.SelectedNode = TreeView_ImageCollection.Nodes.Item(selectedNode)

            End If

        Else

            TreeView_ImageCollection.SelectedNode = TreeView_ImageCollection.Nodes.Item(selectedNode)

        End If

        updateImageListsControlUI()

    End Sub
    Private Sub Button_ImageCollection_MoveLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_ImageCollection_MoveLeft.Click

        '* move image left 

        If IsNothing(TreeView_ImageCollection.SelectedNode) = True Then Exit Sub

        Dim selectedNode As Integer = TreeView_ImageCollection.SelectedNode.Index

        '* Sanity check

        If selectedNode = 0 Then Exit Sub

        '* swap the actual images in the image list (MUST be done for both m_imagelist and m_imageArr)

        Dim img As Image
        img = m_imageList.Images.Item(selectedNode - 1)
        m_imageList.Images.Item(selectedNode - 1) = m_imageList.Images.Item(selectedNode)
        m_imageList.Images.Item(selectedNode) = img

        '* must also change the parallel image array

        img = m_imageArr(selectedNode - 1)
        m_imageArr(selectedNode - 1) = m_imageArr(selectedNode)
        m_imageArr(selectedNode) = img

        '* refresh is our way of forcing the control to be updated

        TreeView_ImageCollection.Refresh()
        ' The selection follows the moved image, so repeated clicks keep moving the same image.
        TreeView_ImageCollection.SelectedNode = TreeView_ImageCollection.Nodes.Item(selectedNode - 1)

    End Sub
    Private Sub Button_ImageCollection_MoveRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_ImageCollection_MoveRight.Click

        '* move image right

        If IsNothing(TreeView_ImageCollection.SelectedNode) = True Then Exit Sub

        Dim selectedNode As Integer = TreeView_ImageCollection.SelectedNode.Index

        '* Sanity checks

        If selectedNode >= (TreeView_ImageCollection.Nodes.Count - 1) Then Exit Sub
        ' Do not move past the last stored image, because m_imageArr may have more slots than
        ' images.
        If selectedNode >= m_numImages Then Exit Sub

        '* swap the actual images in the image list (MUST be done for both m_imagelist and m_imageArr)

        Dim img As Image
        img = m_imageList.Images.Item(selectedNode + 1)
        m_imageList.Images.Item(selectedNode + 1) = m_imageList.Images.Item(selectedNode)
        m_imageList.Images.Item(selectedNode) = img

        '* must also change the parallel image array

        img = m_imageArr(selectedNode + 1)
        m_imageArr(selectedNode + 1) = m_imageArr(selectedNode)
        m_imageArr(selectedNode) = img

        '* refresh is our way of forcing the control to be updated

        TreeView_ImageCollection.Refresh()
        ' The selection follows the moved image, so repeated clicks keep moving the same image.
        TreeView_ImageCollection.SelectedNode = TreeView_ImageCollection.Nodes.Item(selectedNode + 1)

    End Sub
    Private Sub TreeView_ImageCollection_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_ImageCollection.AfterSelect

        updateImageListsControlUI()

    End Sub
    Private Sub TreeView_ImageCollection_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView_ImageCollection.DoubleClick

        '* handle a double click event
        '* as of now, display the image

        '* Sanity checks

        If IsNothing(TreeView_ImageCollection.SelectedNode) = True Then Exit Sub
        If IsNothing(m_imageList) = True Then Exit Sub

        Dim selectedNode As Integer = TreeView_ImageCollection.SelectedNode.Index

        '* Sanity checks

        If selectedNode >= m_numImages Then Exit Sub

        '* Handle the image

        PD_WinFormTools.displayImage(m_imageArr(selectedNode))

    End Sub

    '* wrapper for PD_EditBox object

    Private Sub TextBox_Name_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Name.DoubleClick

        Dim dlg As New PD_EditBox()
        If IsNothing(dlg) = True Then Exit Sub
        dlg.setTitle("Edit Component Property")
        dlg.setText(TextBox_Name.Text)

        '* allow modal dialog

        If dlg.ShowDialog() = DialogResult.OK Then

            '* successfully created dialog

            TextBox_Name.Text = dlg.getText()

        End If

    End Sub
    Private Sub TextBox_Desc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Desc.DoubleClick

        Dim dlg As New PD_EditBox()
        If IsNothing(dlg) = True Then Exit Sub
        dlg.setTitle("Edit Component Property")
        dlg.setText(TextBox_Desc.Text)

        '* allow modal dialog

        If dlg.ShowDialog() = DialogResult.OK Then

            '* successfully created dialog

            TextBox_Desc.Text = dlg.getText()

        End If


    End Sub
    Private Sub setImageSize()

        Dim ii As Integer

        Dim sizex As Integer = PD_WinTypeMgr.strToInt(TextBox_ImageSizeX.Text)
        Dim sizey As Integer = PD_WinTypeMgr.strToInt(TextBox_ImageSizeY.Text)

        ' ImageList.ImageSize only accepts 1 to 256 in each dimension. For example, 300 becomes
        ' 256 and the box is updated to show the clamped value.
        If sizex < 1 Then
            sizex = 1
            TextBox_ImageSizeX.Text = sizex
        ElseIf sizex > 256 Then
            sizex = 256
            TextBox_ImageSizeX.Text = sizex
        End If

        If sizey < 1 Then
            sizey = 1
            TextBox_ImageSizeY.Text = sizey
        ElseIf sizey > 256 Then
            sizey = 256
            TextBox_ImageSizeY.Text = sizey
        End If

        '* Sanity checks
        If IsNothing(m_imageList) Then Exit Sub

        ' The new list is rebuilt from m_imageArr, which keeps the images at their full size, so
        ' the list can be resized more than once without losing any images.
        Dim tempImageList As New ImageList()
        If IsNothing(tempImageList) Then Exit Sub

        tempImageList.ImageSize = New System.Drawing.Size(sizex, sizey)
        '* Add a main bitmap.

        For ii = 0 To m_numImages - 1
            tempImageList.Images.Add(m_imageArr(ii))
        Next

        ' The tree must be rebuilt because its nodes index into the old list.
        Dim oldImageList As ImageList = m_imageList
        m_imageList = tempImageList
        setImageListData()
        oldImageList.Dispose()

    End Sub
    Private Sub TextBox_ImageSizeX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_ImageSizeX.Leave
        setImageSize()
    End Sub
    Private Sub TextBox_ImageSizeY_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_ImageSizeY.Leave
        setImageSize()
    End Sub

    '* manage subparts clicked by user

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click

        ' The flag is set before Close so that okClicked reports the button the user pressed.
        m_okClicked = True
        Me.Close()

    End Sub
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click

        m_okClicked = False
        Me.Close()

    End Sub
    '* manage service name

    Public Sub clearServiceNameList()

        ComboBox_Service.Items.Clear()

    End Sub
    Public Sub addServiceNameToList(ByVal service As String)

        ' The combo box is sorted, so items appear in alphabetical order whatever order they are
        ' added in.
        ComboBox_Service.Items.Add(service)

    End Sub
    Public Sub getServiceName(ByRef service As String)

        service = ComboBox_Service.Text

    End Sub
    Public Sub setServiceName(ByVal service As String)

        ' The combo box is a DropDownList, so call this after the names have been added so the
        ' value can match an item.
        ComboBox_Service.Text = service

    End Sub

    '* wrappers for specific data

    '* return the ImageList (accordion structure) of images displayed in the ImageList control

    Public Sub setImageList(ByVal imgList() As Image, ByVal numImages As Integer, ByVal name As String, ByVal desc As String, ByVal sizeX As Integer, ByVal sizeY As Integer)

        Dim ii As Integer

        '* user the type of items found in the main list to set the dialog caption

        Me.Text = "Component Properties: "
        Me.Text = Me.Text + name
        Me.Text = Me.Text + " (Image list)"
        Me.Refresh()

        '* Sanity checks

        If IsNothing(imgList) Then Exit Sub

        '* rebuild the image list

        m_imageArr = CType(imgList.Clone(), Image())
        ' numImages must not exceed the length of imgList.
        m_numImages = numImages

        m_imageList = New ImageList()

        '* Sanity check

        If IsNothing(m_imageList) Then Exit Sub

        m_imageList.ImageSize = New System.Drawing.Size(sizeX, sizeY)

        '* NOTE: We must add a copy of the images present in the array

        For ii = 0 To numImages - 1
            ' The list gets clones of the images, so later edits keep the images in m_imageArr and
            ' m_imageList as separate objects in the same order.
            m_imageList.Images.Add(imgList(ii).Clone())
        Next

        '* fill in the values in the prop window

        TextBox_Name.Text = name
        TextBox_Desc.Text = desc
        TextBox_ImageSizeX.Text = m_imageList.ImageSize.Width
        TextBox_ImageSizeY.Text = m_imageList.ImageSize.Height

        '* copy the images to the underlying buffers

        setImageListData()

    End Sub
    Public Sub getImageList(ByRef imgList() As Image, ByRef numImages As Integer, ByRef name As String, ByRef desc As String, ByRef sizeX As Integer, ByRef sizeY As Integer)

        '* name and desc are easy

        name = TextBox_Name.Text
        desc = TextBox_Desc.Text

        '* get image size from dims

        sizeX = PD_WinTypeMgr.strToInt(TextBox_ImageSizeX.Text)
        sizeY = PD_WinTypeMgr.strToInt(TextBox_ImageSizeY.Text)

        imgList = m_imageArr
        numImages = m_numImages

    End Sub

    '* manage okClicked property

    Public Function okClicked() As Boolean
        okClicked = m_okClicked
    End Function

End Class
