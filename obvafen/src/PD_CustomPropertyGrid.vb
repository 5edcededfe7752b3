Option Strict On
Option Explicit On 

Imports PD_NetLayer

Public Class PD_CustomPropertyGrid
       Inherits System.Windows.Forms.PropertyGrid

       Private Const VIRT_KEY_CTRL As Integer = 17
       Private Const WM_KEYDOWN As Integer = &H100

       Private m_form As PD_WinForm = Nothing
       Private m_curPropLabel As String
       Private m_targetWidget As System.Windows.Forms.Control
       Private m_widgetMgr As PD_WidgetMgr = Nothing

       Public Sub New()
           MyBase.New()

           'Sorting the properties alphabetically is better in my opinion.
           Me.PropertySort = PropertySort.Alphabetical

           'We want to manually track property changes because we track changes
           'as undo/redo commands.
           AddHandler Me.SelectedGridItemChanged, AddressOf Me.SelectedGridItemChangedEventHandler

           'Set widget not browsable by default. Mono's PropertyGrid keeps an assignment only once its
           'default list has been read.
           Dim defaultAttributes As System.ComponentModel.AttributeCollection = Me.BrowsableAttributes
           Me.BrowsableAttributes = New System.ComponentModel.AttributeCollection(New System.Attribute() {New AlwaysVisibleAttribute()})
       End Sub

       ' Set proper values for the specified property name and widget properties.
       'This function can only be used with the currently selected widget as the m_widgetMgr is static.
       Private Sub getPropertyInfo(ByVal propName As String, ByRef propValue As String(), _
                                   ByRef widgetName As String, ByRef numProps As Integer)
           propValue = Nothing
           widgetName = Nothing
           numProps = 0

           widgetName = m_widgetMgr.getPropertyValue("Name")

           numProps = 1
           ' numProps, not the array length, tells callers how many entries are filled. Only
           ' index 0 is set here, so index 1 stays Nothing.
           ReDim propValue(numProps)
           propValue(0) = m_widgetMgr.getPropertyValue(propName)

           'If property value is not set in widget properties, then use the default values set in the definitions file.
           If PD_WinFormTools.stringEmpty(propValue(0)) Then
               propValue(0) = m_widgetMgr.getDefPropValue(propName)
           End If

       End Sub

       'Only works for the currently selected widget because that's the only widget we have loaded in widgetMgr.
       Private Sub createEditPropCommand(ByVal propName As String)

           If IsNothing(m_form) Then Exit Sub
           If IsNothing(m_widgetMgr) Then Exit Sub
           If IsNothing(m_targetWidget) Then Exit Sub

           Dim origValues() As String
           Dim numProps As Integer
           Dim newValues(1) As String
           Dim propNames(1) As String
           Dim widgetName As String

           propNames(0) = propName
           getPropertyInfo(propNames(0), origValues, widgetName, numProps)

           ' If the live value cannot be read, no command is recorded.
           If Not m_widgetMgr.getDynamicPropertyValue(propName, Nothing, newValues(0)) Then Exit Sub

           'Check if the original property value is the same as the new property value before allocating memory for a new command class and adding it to the undo list.
           Dim exitFunc As Boolean = True

           Dim i As Integer
           For i = 0 To numProps - 1
               If (origValues(i) <> newValues(i)) Then exitFunc = False
           Next

           ' No undo step is added when the value is unchanged, so selecting a row without
           ' editing it records nothing.
           If exitFunc Then Exit Sub

           m_form.addEditPropCommand(widgetName, widgetName, propNames, origValues, newValues, numProps)
           m_form.Refresh()

       End Sub


       Private Sub SelectedGridItemChangedEventHandler(ByVal sender As Object, ByVal e As SelectedGridItemChangedEventArgs)
           ' Item list edits are recorded when the selection leaves the Items or Nodes row. Both
           ' are stored under the "Items" property name.
           If Not IsNothing(e.OldSelection) Then
           Select Case e.OldSelection.Label
               Case "Items", "Nodes"
                   createEditPropCommand("Items")
               Case Else


           End Select
           End If

           ' This is remembered so the Delete key knows which row it applies to.
           m_curPropLabel = e.NewSelection.Label

       End Sub


       Protected Overrides Function ProcessKeyPreview(ByRef mesg As System.Windows.Forms.Message) As Boolean
           ' For key messages, WParam holds the virtual key code. Letter codes match their
           ' uppercase ASCII values.
           Dim key As Integer = mesg.WParam.ToInt32()
          
           ' Returning True consumes the key, so the grid does not handle Ctrl+Z or Ctrl+Y
           ' itself.
           If mesg.Msg = WM_KEYDOWN AndAlso key = Asc("Z") AndAlso NetLayer.virtualKeyIsDown(VIRT_KEY_CTRL) Then
               m_form.undo()
               Return True
           End If

           If mesg.Msg = WM_KEYDOWN AndAlso key = Asc("Y") AndAlso NetLayer.virtualKeyIsDown(VIRT_KEY_CTRL) Then
               m_form.redo()
               Return True
           End If

           ' Simulate temporarily reset property to programmatically set value by pressing 'Delete' key.
           If key = 46 Then
               If (m_curPropLabel = "Image") OrElse (m_curPropLabel = "BackgroundImage") Then
                   Dim propVal As String
                   m_widgetMgr.getDynamicPropertyValue(m_curPropLabel, Nothing, propVal)
                   ' Image values are indexes and -1 means none. Only an assigned image is reset,
                   ' so Delete on an empty image adds no step.
                   If CInt(propVal) >= 0 Then
                       ' The live value must change before the command is built, because the
                       ' command compares the stored value with the live one.
                       m_widgetMgr.setDynamicPropertyValue(m_curPropLabel, Nothing, "-1")
                       createEditPropCommand(m_curPropLabel)
                       Me.Refresh()
                   End If
               End If

           End If

           'Send keyevent to base class.
           Return Me.ProcessKeyEventArgs(mesg)

       End Function


       Public Sub setWidget(ByRef form As PD_WinForm, ByRef widget As System.Windows.Forms.Control, ByRef filterWidget As System.Windows.Forms.Control, _
                            ByRef widgetMgr As PD_WidgetMgr)

           ' If any argument is Nothing, the previous selection is left as it was.
           If IsNothing(form) Then Exit Sub
           If IsNothing(widget) Then Exit Sub
           If IsNothing(filterWidget) Then Exit Sub
           If IsNothing(widgetMgr) Then Exit Sub

           m_form = form
           m_targetWidget = widget
           m_widgetMgr = widgetMgr

           ' The grid shows filterWidget, and only properties marked AlwaysVisible are listed.
           Me.SelectedObject = filterWidget

       End Sub

       ' We want to create an undo/redo command for the currently selected 'Items' property, if it has been changes.
       Public Sub gridClosing()

           'This seems to always throw an exception when quitting the application.
           If IsNothing(Me.SelectedGridItem) Then Exit Sub
           ' This records a pending Items or Nodes edit before the grid closes.
           m_curPropLabel = Me.SelectedGridItem.Label
           Select Case m_curPropLabel
               Case "Items", "Nodes"
                   createEditPropCommand("Items")
               Case Else

           End Select

       End Sub

   End Class
