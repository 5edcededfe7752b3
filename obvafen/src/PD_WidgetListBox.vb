Public Class PD_WidgetListBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_numSels = 0
        m_selIndex = Nothing
        ' m_sortColumn is used directly as a zero-based index into ListView.Columns, so 0 is the
        ' first column.
        m_sortColumn = 0
        m_sortDescending = True
    End Sub

#Region "Private data and code for sorting a listview"
    ''' <summary>
    ''' Character codes appended after three spaces to the sorted column's header.
    ''' </summary>
    Const ARROW_UP As Integer = 9650
    Const ARROW_DOWN As Integer = 9660

    ' This private variable stores the direction of the sort.
    Private m_sortDescending As Boolean

    ' This private variable stores the current one-based column counter starting from left and moving to right in the ListView.
    ' A value of 1 refers to the first column.
    Private m_sortColumn As Integer
#End Region

#Region "Private data and code for choose a single form control"
    Private m_numSels As Integer
    Private m_selIndex() As Integer

    ' This subroutine stores the current number of selected items in the ListView (guaranteed >= 0) and
    ' nulls out all values in the selected index array.
    Private Sub collectSelectedIndices()
        ' Readers use only the first m_numSels entries; the array length is not the selection
        ' count, and with no selection it is a one-element array rather than Nothing.
        m_numSels = ListView.SelectedItems.Count
        ReDim m_selIndex(m_numSels)

        Dim i As Integer
        For i = 0 To (m_numSels - 1)
            ' Stored values are positions in Items at the time of collection, so they index the
            ' list in its order at that moment.
            m_selIndex(i) = ListView.SelectedIndices(i)
        Next i
        Return
    End Sub
#End Region

    ' This subroutine is called upon a Left Mouse Click event in the ListView control.
    Private Sub ListViewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView.Click
        Call collectSelectedIndices()
        Return
    End Sub

    ' Description: This subroutine is called upon a Double Mouse Click event in the ListView control.
    Private Sub ListViewDblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView.DoubleClick
        m_numSels = ListView.SelectedItems.Count
        If (m_numSels = 0) Then
            m_selIndex = Nothing
        Else
            ReDim m_selIndex(m_numSels)
            Dim i As Integer
            For i = 0 To (m_numSels - 1)
                m_selIndex(i) = ListView.SelectedIndices(i)
            Next i

        End If
        If (m_numSels <= 0) Then
            Return
        Else
            ' PerformClick runs OkClick, which collects the selection again and closes the form.
            Call OK.PerformClick()
            Return
        End If
    End Sub

    ' Description: This subroutine is called when the user clicks on a column header in the ListView control.
    ' INPUT: sender = Window handle of the source that triggers the event.
    ' INPUT: e = The type of event that sparked this action.
    Private Sub ListViewColumnSort(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView.ColumnClick
        ' Create an instance of a ListView column sorter and assign it to
        ' the ListView control.
        Dim lvwColumnSorter As New ListViewItemComparer(e.Column)
        ' If the new column is invalid, exit immediately.
        If IsNothing(lvwColumnSorter) Then
            Return
        End If

        Dim oldHeader As String = Me.ListView.Columns(m_sortColumn).Text
        ' Trimming spaces and both arrows strips the suffix added below; a title that itself ends
        ' in a space or one of these arrows loses those characters too.
        Dim newHeader As String = oldHeader.TrimEnd(" "c, " "c, " "c, ChrW(ARROW_UP), ChrW(ARROW_DOWN))
        Me.ListView.Columns(m_sortColumn).Text = newHeader

        ' Determine if clicked column is already the column that is being sorted.
        If (m_sortColumn = e.Column) Then
            ' Reverse the current sort direction for this column.
            m_sortDescending = Not (m_sortDescending)
        Else
            ' Set the column number that is to be sorted; default to ascending.
            m_sortColumn = e.Column
            ' A newly chosen column always starts with the flag True and the down arrow.
            m_sortDescending = True
        End If
        ' Perform the sort with these new sort options.
        If (m_sortDescending = True) Then
            ' Add the "descending" character to the column header upon which a sort is being performed
            Me.ListView.Columns(m_sortColumn).Text = Me.ListView.Columns(m_sortColumn).Text & "   " & _
            ChrW(ARROW_DOWN)
        Else
            ' Add the "ascending" character to the column header upon which a sort is being performed
            Me.ListView.Columns(m_sortColumn).Text = Me.ListView.Columns(m_sortColumn).Text & "   " & _
            ChrW(ARROW_UP)
        End If
        ' The direction is set before the sorter is assigned, because assigning ListViewItemSorter
        ' already sorts the items.
        Call lvwColumnSorter.setSortDirection(m_sortDescending)
        Me.ListView.ListViewItemSorter = lvwColumnSorter
        Me.ListView.Sort()
        Return
    End Sub

    ' Description: This subroutine is called when the OK button is clicked; it stores the selection and closes the form.
    ' INPUT: sender = Window handle of the source that triggers the event.
    ' INPUT: e = The type of event that sparked this action.
    Private Sub OkClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        m_numSels = ListView.SelectedItems.Count
        If (m_numSels = 0) Then
            m_selIndex = Nothing
        Else
            ReDim m_selIndex(m_numSels)
            Dim i As Integer
            For i = 0 To (m_numSels - 1)
                m_selIndex(i) = ListView.SelectedIndices(i)
            Next i
        End If
        If (m_numSels <= 0) Then
            Return
        Else
            Me.Close()
            Return
        End If
    End Sub

    ' This subroutine sets whether multiple items can be selected in the listview
    Public Sub setMultiSelect(ByVal multiSelect As Boolean)
        ' With MultiSelect False the selection count read back is at most one.
        ListView.MultiSelect = multiSelect
        Return
    End Sub

    ' This subroutine sets the 2-column configuration of the ListView object
    Public Sub setTwoColumn(ByVal col1Title As String, ByVal col2Title As String)
        ' Columns must be set before items are added, since each addListViewEntry overload only
        ' adds when the column count equals its field count.
        ListView.Columns.Clear()
        ' At a width of 424 the columns are 212 and 187 pixels, leaving 25 pixels unassigned.
        ListView.Columns.Add(col1Title, CInt(ListView.Width / 2), HorizontalAlignment.Left)
        ListView.Columns.Add(col2Title, CInt((ListView.Width / 2) - 25), HorizontalAlignment.Left)

        ' Add the "descending" character to the column header upon which a sort is being performed
        m_sortColumn = 0
        m_sortDescending = True
        Me.ListView.Columns(0).Text = Me.ListView.Columns(m_sortColumn).Text & "   " & ChrW(ARROW_DOWN)
        Return
    End Sub

    ' This subroutine sets the 3-column configuration of the ListView object
    Public Sub setThreeColumn(ByVal col1Title As String, ByVal col2Title As String, ByVal col3Title As String)
        ListView.Columns.Clear()
        ' At a width of 424 the columns are 141, 141 and 116 pixels.
        ListView.Columns.Add(col1Title, CInt(ListView.Width / 3), HorizontalAlignment.Left)
        ListView.Columns.Add(col2Title, CInt(ListView.Width / 3), HorizontalAlignment.Left)
        ListView.Columns.Add(col3Title, CInt((ListView.Width / 3) - 25), HorizontalAlignment.Left)

        ' Add the "descending" character to the column header upon which a sort is being performed
        m_sortColumn = 0
        m_sortDescending = True
        Me.ListView.Columns(0).Text = Me.ListView.Columns(m_sortColumn).Text & "   " & ChrW(ARROW_DOWN)
        Return
    End Sub

    ' This subroutine sets the 4-column configuration of the ListView object
    Public Sub setFourColumn(ByVal col1Title As String, ByVal col2Title As String, ByVal col3Title As String, _
                             ByVal col4Title As String)
        ListView.Columns.Clear()
        ListView.Columns.Add(col1Title, CInt((3 * ListView.Width) / 16), HorizontalAlignment.Left)
        ListView.Columns.Add(col2Title, CInt(ListView.Width / 4), HorizontalAlignment.Left)
        ListView.Columns.Add(col3Title, CInt(ListView.Width / 8), HorizontalAlignment.Left)
        ListView.Columns.Add(col4Title, CInt((ListView.Width / 2) - 25), HorizontalAlignment.Left)

        ' Add the "descending" character to the column header upon which a sort is being performed
        m_sortColumn = 0
        m_sortDescending = True
        Me.ListView.Columns(0).Text = Me.ListView.Columns(m_sortColumn).Text & "   " & ChrW(ARROW_DOWN)
        Return
    End Sub

    ' This subroutine sets the 5-column configuration of the ListView object
    Public Sub setFiveColumn(ByVal col1Title As String, ByVal col2Title As String, ByVal col3Title As String, _
                             ByVal col4Title As String, ByVal col5Title As String)
        ListView.Columns.Clear()
        ' At a width of 424 the columns are 80, 106, 26, 80 and 108 pixels; CInt rounds halves to
        ' even.
        ListView.Columns.Add(col1Title, CInt((3 * ListView.Width) / 16), HorizontalAlignment.Left)
        ListView.Columns.Add(col2Title, CInt(ListView.Width / 4), HorizontalAlignment.Left)
        ListView.Columns.Add(col3Title, CInt(ListView.Width / 16), HorizontalAlignment.Left)
        ListView.Columns.Add(col4Title, CInt((3 * ListView.Width) / 16), HorizontalAlignment.Left)
        ListView.Columns.Add(col5Title, CInt(((5 * ListView.Width) / 16) - 25), HorizontalAlignment.Left)

        ' Add the "descending" character to the column header upon which a sort is being performed
        m_sortColumn = 0
        m_sortDescending = True
        Me.ListView.Columns(0).Text = Me.ListView.Columns(m_sortColumn).Text & "   " & ChrW(ARROW_DOWN)
        Return
    End Sub

    ' This subroutine sets the title of the form
    Public Sub setTitle(ByVal title As String)
        Me.Text = title
        Return
    End Sub

    ' This subroutine sets the message text of the listbox object
    Public Sub setText(ByVal text As String)
        Me.Label.Text = text
        Return
    End Sub

    ' This subroutine sets the sort order of the listview items
    Public Sub setSorting(ByVal order As SortOrder)
        ListView.Sorting = order
        Return
    End Sub

    ' This subroutine adds a given string to the list view object (Max item size = 2)
    Public Sub addListViewEntry(ByVal field1 As String, ByVal field2 As String)
        Dim itemStr(2) As String
        ' Entries whose field count does not match the current column count are dropped without
        ' notice.
        If (ListView.Columns.Count <> 2) Then
            Return
        End If
        itemStr(0) = field1
        itemStr(1) = field2
        Dim tmp As New ListViewItem(itemStr)
        If IsNothing(tmp) Then
            Return
        End If
        Call ListView.Items.Add(tmp)
        Return
    End Sub

    ' This subroutine adds a given string to the list view object (Max item size = 3)
    Public Sub addListViewEntry(ByVal field1 As String, ByVal field2 As String, ByVal field3 As String)
        Dim itemStr(3) As String
        If (ListView.Columns.Count <> 3) Then
            Return
        End If
        itemStr(0) = field1
        itemStr(1) = field2
        itemStr(2) = field3
        Dim tmp As New ListViewItem(itemStr)
        If IsNothing(tmp) Then
            Return
        End If
        Call ListView.Items.Add(tmp)
        Return
    End Sub

    ' This subroutine adds a given string to the list view object (Max item size = 4)
    Public Sub addListViewEntry(ByVal field1 As String, ByVal field2 As String, ByVal field3 As Integer, _
                                ByVal field4 As String)
        Dim itemStr(4) As String
        If (ListView.Columns.Count <> 4) Then
            Return
        End If
        itemStr(0) = field1
        itemStr(1) = field2
        ' The number is stored as text, so sorting compares it as a string: "10" orders before
        ' "9".
        itemStr(2) = CStr(field3)
        itemStr(3) = field4
        Dim tmp As New ListViewItem(itemStr)
        If IsNothing(tmp) Then
            Return
        End If
        Call ListView.Items.Add(tmp)
        Return
    End Sub

    ' This subroutine adds a given string to the list view object (Max item size = 5)
    Public Sub addListViewEntry(ByVal field1 As String, ByVal field2 As String, ByVal field3 As Integer, _
                                ByVal field4 As String, ByVal field5 As String)
        Dim itemStr(5) As String
        If (ListView.Columns.Count <> 5) Then
            Return
        End If
        itemStr(0) = field1
        itemStr(1) = field2
        itemStr(2) = CStr(field3)
        itemStr(3) = field4
        itemStr(4) = field5
        Dim tmp As New ListViewItem(itemStr)
        If IsNothing(tmp) Then
            Return
        End If
        Call ListView.Items.Add(tmp)
        Return
    End Sub

    ' A simple function to return the number of selected listview values
    Public Function getListViewNumSelections() As Integer
        Return m_numSels
    End Function

    ' A simple function to return the selected listview values only if selected (assumes first column is used)
    Public Function getListViewSelection(ByVal itemSeparator As String) As String
        ' No selection yields an empty string, not Nothing.
        If (m_numSels <= 0) Then
            Return ""
        End If
        Dim retList As String = Nothing
        Dim i As Integer
        For i = 0 To (m_numSels - 1)
            If (i > 0) Then
                retList = retList & itemSeparator
            End If
            ' SubItems(0) is the item's own text, so with separator ";" two selections give "a;b"
            ' in stored index order.
            retList = retList & ListView.Items(m_selIndex(i)).SubItems(0).Text
        Next i
        Return retList
    End Function

    ' A simple function to return the selected listview index only if selected (assumes first column is used)
    Public Function getListViewSelectionIndex() As Integer
        If (m_numSels <= 0) Then
            Return -1
        End If
        ' Only the first stored index is returned; -1 means nothing is selected.
        Return m_selIndex(0)
    End Function

    ' A simple subroutine to deselect all listview values
    Public Sub clearListViewSelection()
        ListView.SelectedItems.Clear()
        ' Recollecting sets m_numSels back to 0 so the getters report no selection.
        Call collectSelectedIndices()
        Return
    End Sub

    ' A simple subroutine to select a specified listview value
    Public Sub addListViewSelection(ByVal item As String)
        ' A null item leaves the selection unchanged.
        If (IsNothing(item)) Then
            Return
        End If
        Dim i As Integer
        Dim listViewSize As Integer = ListView.Items.Count
        If (listViewSize < 1) Then
            Return
        End If
        For i = 0 To (listViewSize - 1)
            ' The match is exact and case-sensitive on the first column, and every matching item
            ' is selected.
            If (ListView.Items(i).Text = item) Then
                ListView.Items(i).Selected = True
            End If
        Next i
        Call collectSelectedIndices()
        Return
    End Sub

    ' Public class for implementing a custom list view item comparer for sorting
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Private sortDescending As Boolean

        Public Sub New()
            col = 0
            sortDescending = True
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
            sortDescending = True
        End Sub

        ' This subroutine sets the sort direction for the table
        Public Sub setSortDirection(ByVal descending As Boolean)
            ' True makes Compare return String.Compare(x, y) unchanged; False swaps the operands
            ' to reverse the order.
            sortDescending = descending
        End Sub


        ' This is the actual sort subroutine (specific to string comparisons)
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            If (sortDescending) Then
                ' Both items must have a subitem at col, otherwise SubItems.Item throws during the
                ' sort.
                Return String.Compare(CType(x, ListViewItem).SubItems.Item(col).Text, CType(y, ListViewItem).SubItems.Item(col).Text)
            Else
                Return String.Compare(CType(y, ListViewItem).SubItems.Item(col).Text, CType(x, ListViewItem).SubItems.Item(col).Text)
            End If
        End Function
    End Class

End Class
