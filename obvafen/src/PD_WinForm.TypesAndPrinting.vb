'///////////////////////////////////////////////////////////////////////////////
'// PD_WinForm.vb
'// Manages PD specific Windows Form and Print Dialog Box functions
'///////////////////////////////////////////////////////////////////////////////

Option Strict On

Imports System
Imports System.Convert

Imports System.Drawing.Point
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Imports System.Drawing.Printing
Imports System.IO

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form

#Region "widget counters and editing rules"

    ''' <summary>
    ''' Declares the nested types the form uses for widget editing commands, widget descriptions and
    ''' event callback lists, and implements printing of the form and of screenshots. For printing,
    ''' the code attaches a PrintPage handler to PrintDocument1 just before a preview or print and
    ''' detaches it right afterwards, so only one drawing routine is subscribed at a time. The field
    ''' m_memoryImage is shared state: screenShot fills it, and the screenshot preview, print and
    ''' save methods read it. Those three methods do nothing, or return False, until screenShot has
    ''' run. printPageSetup stores its page settings on the same PrintDocument1 that the print paths
    ''' use.
    ''' </summary>
    Private Enum COUNTER
        COUNTER_BUTTON = 0
        COUNTER_CHECKBOX
        COUNTER_COMBOBOX
        COUNTER_DATAGRID
        COUNTER_GROUPBOX
        COUNTER_LABEL
        COUNTER_LISTBOX
        COUNTER_LISTVIEW
        COUNTER_MONTHCALENDAR
        COUNTER_NUMERICUPDOWN
        COUNTER_PANEL
        COUNTER_PICTUREBOX
        COUNTER_PROGRESSBAR
        COUNTER_RADIOBUTTON
        COUNTER_RICHTEXTBOX
        COUNTER_SPLITTER
        COUNTER_STATUSBAR
        COUNTER_TABCONTROL
        COUNTER_TABPAGE
        COUNTER_TEXTBOX
        COUNTER_TOOLBAR
        COUNTER_TRACKBAR
        COUNTER_TREEVIEW
        COUNTER_AXWEBBROWSER
        ''' <summary>
        ''' The members before this one are numbered 0 to 23, so COUNTER_DIM equals 24, the number
        ''' of widget kinds listed.
        ''' </summary>
        COUNTER_DIM
    End Enum

    ''' <summary>
    ''' Groups a destination widget name and a drag data type name with the DragDropEffects value
    ''' that goes with that pair.
    ''' </summary>
    Private Structure DRAGDROP_RULE
        Public destWidget As String
        Public dragDataType As String
        Public dragCommand As DragDropEffects
    End Structure

    Private Enum SCALE_OP
        ''' <summary>
        ''' SCL_NONE is 0, so a SCALE_OP variable that was never assigned means no scaling is in
        ''' progress.
        ''' </summary>
        SCL_NONE = 0
        SCL_LEFT
        SCL_RIGHT
        SCL_TOP
        SCL_BOTTOM
        SCL_BOTTOMLEFT
        SCL_BOTTOMRIGHT
        SCL_TOP_LEFT
        SCL_TOP_RIGHT
    End Enum

#End Region

#Region "windform commands"

    Public Enum WFORM_CMD
        ''' <summary>
        ''' CMD_UNDEFINED is 0, so a default-initialized WFORM_CMD_STRUCT carries no command until
        ''' mCmd is set.
        ''' </summary>
        CMD_UNDEFINED = 0
        CMD_ADD_WIDGETS
        CMD_DEL_WIDGETS
        CMD_TRANS_WIDGETS
        CMD_SCALE_WIDGETS
        CMD_EDIT_WIDGET_PROPS ' rename and modify properties
        CMD_PASTE_WIDGETS ' paste from widget clipboard
        CMD_CUT_PASTE_WIDGETS ' Cut from source form and paste  into other form
    End Enum

    Public Enum WFORM_CMD_TYPE
        CMD_TYPE_EXECUTED = 0
        CMD_TYPE_UNDO
        CMD_TYPE_REDO
    End Enum

    ''' <summary>
    ''' Holds one editing command with two parallel arrays of widget descriptions, curDescs and
    ''' newDescs, plus a widget count in numWidgets.
    ''' </summary>
    Public Structure WFORM_CMD_STRUCT
        Public mCmd As WFORM_CMD
        Public numWidgets As Integer
        Public curDescs() As WIDGET_DESC
        Public newDescs() As WIDGET_DESC
    End Structure

#End Region

#Region "widget description"
    ' Full widget description
    Public Structure WIDGET_DESC
        Public widgetName As String
        Public widgetType As String
        Public parentWidgetName As String

        ''' <summary>
        ''' Both coordinates are declared on one line, so both are Integer fields.
        ''' </summary>
        Public x, y As Integer

        Public propertyList() As PD_WidgetMgr.WidgetProperty
        Public numProperties As Integer

        Public prop As PD_WidgetMgr.WidgetProperty
    End Structure
#End Region

#Region "windows form event placeholder"
    ' Windows.Form widget event list
    Public Enum WINEVENT
        ''' <summary>
        ''' Numbering starts at 0 and runs without gaps, so WINEVENT_DIM ends up as 25, the count of
        ''' real events before it.
        ''' </summary>
        WINEVENT_MOUSE_MOVE = 0
        WINEVENT_MOUSE_LEFT_DOWN
        WINEVENT_MOUSE_LEFT_UP
        WINEVENT_MOUSE_LEFT_DBL_CLICK
        WINEVENT_MOUSE_MIDDLE_DOWN
        WINEVENT_MOUSE_MIDDLE_UP
        WINEVENT_MOUSE_RIGHT_DOWN
        WINEVENT_MOUSE_RIGHT_UP
        WINEVENT_MOUSE_WHEEL

        WINEVENT_KEY_PRESSED
        WINEVENT_KEY_RELEASED


        WINEVENT_REFRESH
        WINEVENT_DRAG_DROP
        WINEVENT_DRAG_DROP_RESULT
        WINEVENT_FORM_MOVED ' Window.form specific
        WINEVENT_FORM_RESIZED ' Window.form specific

        ' Advanced widgets specific
        WINEVENT_SELECTION_CHANGED ' For widgets with self checking selection feature.
        WINEVENT_STATE_CHANGED ' combo, listbox, tabstrip, trackbar
        WINEVENT_CHECKED_CHANGED
        WINEVENT_LINK_CLICKED

        ' not used so far
        WINEVENT_CONTEXT_MENU
        WINEVENT_FORM_CLOSE_REQUEST
        WINEVENT_FORM_CLOSED
        WINEVENT_TIMER
        WINEVENT_CUSTOM

        ' must be the last value in the enumeration for bound check purposes.
        WINEVENT_DIM
    End Enum

    Public Enum WINEVT_SCOPE
        EXACT_MATCH = 0 ' Only call back to the widget with exactly the same name
        PARTIAL_MATCH ' callback all the widgets with same prefix
        CONTAINER ' like groupbox/tabstrip to catch events from child widgets with specified name prefix
    End Enum

    ' Used for handling OnPaint callback
    ' If name prefix is none and widget name is empty, it calls back PD_WinBase.OnPaint
    ' If widget name is none empty, it calls back PD_WidgetBase.OnPaint
    Public Structure WINEVTCALLBACK
        Public compName As String ' component name
        Public widgetName As String
        Public scope As WINEVT_SCOPE
        Public consume As Boolean ' default is false
    End Structure

    ' Invalid state if eventType is dim or num < 0 or cblist array is not dimmed
    Public Structure WINEVTCALLBACKLIST
        Public eventType As WINEVENT
        Public num As Integer
        Public cbList() As WINEVTCALLBACK
    End Structure

#End Region

#Region "PD_WinForm print capabilities"

    ''' <summary>
    ''' Previews the whole form through printHandler, optionally after a printer dialog. A Cancel in
    ''' that dialog ends the method without showing any preview.
    ''' </summary>
    Public Sub printPreviewForm(ByVal showDialog As Boolean)
        ' VERIFY THAT THE OBJECTS ARE NOT NOTHING.
        Dim disp As New PrintDialog
        If (IsNothing(disp)) = True Then
            Return
        End If

        ' Each call starts from a new dialog's default printer settings, which replaces any
        ' printer chosen in an earlier call.
        PrintDocument1.PrinterSettings = disp.PrinterSettings
        disp.Document = PrintDocument1

        If showDialog = True Then

            Dim result As DialogResult = disp.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then

                ' Keeps the printer chosen in the dialog on the document that the preview renders.
                PrintDocument1.PrinterSettings = disp.PrinterSettings
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.WindowState = FormWindowState.Normal
                ' The handler is added for this preview only, because every call adds it again.
                AddHandler PrintDocument1.PrintPage, AddressOf printHandler
                PrintPreviewDialog1.ShowDialog()
                ' ShowDialog is modal, so this runs after the preview closes. Without it, the next
                ' call would add a second subscription and each page would be drawn twice.
                RemoveHandler PrintDocument1.PrintPage, AddressOf printHandler
            End If
        Else
            PrintPreviewDialog1.Document = PrintDocument1
            PrintPreviewDialog1.WindowState = FormWindowState.Normal

            AddHandler PrintDocument1.PrintPage, AddressOf printHandler

            PrintPreviewDialog1.ShowDialog()
            RemoveHandler PrintDocument1.PrintPage, AddressOf printHandler
        End If

    End Sub 'printPreviewForm

    ''' <summary>
    ''' Mono's preview leaves its own controller on the document, so a later Print would only preview
    ''' again: a closed preview gives the document a printing controller back.
    ''' </summary>
    Private Sub PrintPreviewDialog1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles PrintPreviewDialog1.FormClosed
        ' StandardPrintController prints without showing a progress dialog.
        PrintDocument1.PrintController = New StandardPrintController()
    End Sub

    ''' <summary>
    ''' Prints the whole form straight to the printer, with the same settings flow as printForm's
    ''' preview counterpart. The printer dialog is shown first only when showDialog is True.
    ''' </summary>
    Public Sub printForm(ByVal showDialog As Boolean)
        Dim dialog As New PrintDialog()

        ' VERIFY THAT THE OBJECTS ARE NOT NOTHING.
        If (IsNothing(dialog)) Then
            Return
        End If
        PrintDocument1.PrinterSettings = dialog.PrinterSettings
        dialog.Document = PrintDocument1

        If showDialog = True Then

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                PrintDocument1.PrinterSettings = dialog.PrinterSettings
                AddHandler PrintDocument1.PrintPage, AddressOf printHandler
                ' Try/Finally detaches the handler even when Print throws, for example when no
                ' printer is available. A handler left attached would fire again on a later print.
                Try
                    PrintDocument1.Print()
                Finally
                    RemoveHandler PrintDocument1.PrintPage, AddressOf printHandler
                End Try
            End If
        Else
            AddHandler PrintDocument1.PrintPage, AddressOf printHandler
            Try
                PrintDocument1.Print()
            Finally
                RemoveHandler PrintDocument1.PrintPage, AddressOf printHandler
            End Try
        End If

    End Sub 'printForm

    ''' <summary>
    ''' Lets the user edit page settings on PrintDocument1. The document's settings change only when
    ''' the dialog ends with OK, and Cancel leaves them as they were.
    ''' </summary>
    Public Sub printPageSetup()
        PageSetupDialog1.Document = PrintDocument1

        Dim result As DialogResult = PageSetupDialog1.ShowDialog()

        ' OK being clicked
        If result = Windows.Forms.DialogResult.OK Then
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            PrintDocument1.PrinterSettings = PageSetupDialog1.PrinterSettings
        End If

    End Sub

    ''' <summary>
    ''' Renders the form for one page by handing the form and the page's Graphics to
    ''' PD_WinPrint.printControls. The first argument passed is Nothing.
    ''' </summary>
    Private Sub printHandler(ByVal sender As Object, ByVal ppeArgs As PrintPageEventArgs)
        If (IsNothing(ppeArgs)) = True Then
            Return
        End If


        Dim grf As Graphics = ppeArgs.Graphics

        If (IsNothing(grf)) = True Then
            Return
        End If

        PD_WinPrint.printControls(Nothing, Me, grf)

        ' Setting HasMorePages to False makes the output a single page, and anything drawn beyond
        ' that page is lost.
        ppeArgs.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Draws the captured bitmap with its top-left corner at the page graphics origin as one page.
    ''' It draws nothing when no screenshot exists.
    ''' </summary>
    Private Sub printImageHandler(ByVal sender As Object, ByVal ppeArgs As PrintPageEventArgs)
        If (IsNothing(m_memoryImage)) = True Then
            Return
        End If

        If (IsNothing(ppeArgs)) = True Then
            Return
        End If

        Dim grfx As Graphics = ppeArgs.Graphics
        If (IsNothing(grfx)) = True Then
            Return
        End If

        grfx.DrawImage(m_memoryImage, 0, 0)
        ppeArgs.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Captures a width by height area whose top-left corner (x, y) is given in screen coordinates,
    ''' and stores it in m_memoryImage.
    ''' </summary>
    Public Sub screenShot(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        Dim gfxScreen As Graphics = Me.CreateGraphics

        If (IsNothing(gfxScreen)) = True Then
            Return
        End If

        Dim oldImage As Bitmap = m_memoryImage
        ' The new bitmap takes its resolution from the form's Graphics. The old bitmap is disposed
        ' only after this line succeeds, so if the constructor throws (for example, on a width of
        ' 0) m_memoryImage still holds the previous capture.
        m_memoryImage = New Bitmap(width, height, gfxScreen)
        If (IsNothing(oldImage)) = False Then
            oldImage.Dispose()
        End If
        ' The source is the form's own client-area Graphics, so the capture reads pixels from the
        ' form's window.
        CaptureScreen(x, y, width, height, m_memoryImage, gfxScreen)
        gfxScreen.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as printPreviewForm, but it draws the stored screenshot through printImageHandler.
    ''' It returns at once when screenShot has not been called.
    ''' </summary>
    Public Sub printPreviewScreenShot(ByVal showDialog As Boolean)
        If (IsNothing(m_memoryImage)) = True Then
            Return
        End If

        Dim disp As New PrintDialog
        ' VERIFY THAT THE OBJECTS ARE NOT NOTHING.
        If (IsNothing(disp)) = True Then
            Return
        End If

        PrintDocument1.PrinterSettings = disp.PrinterSettings
        disp.Document = PrintDocument1

        If showDialog = True Then

            Dim result As DialogResult = disp.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then

                PrintDocument1.PrinterSettings = disp.PrinterSettings
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.WindowState = FormWindowState.Normal
                AddHandler PrintDocument1.PrintPage, AddressOf printImageHandler
                PrintPreviewDialog1.ShowDialog()
                RemoveHandler PrintDocument1.PrintPage, AddressOf printImageHandler
            End If
        Else
            PrintPreviewDialog1.Document = PrintDocument1
            PrintPreviewDialog1.WindowState = FormWindowState.Normal

            AddHandler PrintDocument1.PrintPage, AddressOf printImageHandler
            PrintPreviewDialog1.ShowDialog()
            RemoveHandler PrintDocument1.PrintPage, AddressOf printImageHandler
        End If

    End Sub

    ''' <summary>
    ''' Prints the stored screenshot, with the same dialog and Try/Finally handling as printForm.
    ''' Without a capture it returns without printing.
    ''' </summary>
    Public Sub printScreenShot(ByVal showDialog As Boolean)

        If (IsNothing(m_memoryImage)) = True Then
            Return
        End If

        Dim dialog As New PrintDialog()

        ' VERIFY THAT THE OBJECTS ARE NOT NOTHING.
        If (IsNothing(dialog)) Then
            Return
        End If
        PrintDocument1.PrinterSettings = dialog.PrinterSettings
        dialog.Document = PrintDocument1

        If showDialog = True Then

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                PrintDocument1.PrinterSettings = dialog.PrinterSettings
                AddHandler PrintDocument1.PrintPage, AddressOf printImageHandler
                Try
                    PrintDocument1.Print()
                Finally
                    RemoveHandler PrintDocument1.PrintPage, AddressOf printImageHandler
                End Try
            End If
        Else
            AddHandler PrintDocument1.PrintPage, AddressOf printImageHandler
            Try
                PrintDocument1.Print()
            Finally
                RemoveHandler PrintDocument1.PrintPage, AddressOf printImageHandler
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes the stored screenshot to path. It returns False when there is no capture, when the
    ''' file exists and overwrite is False, or when Save throws. It returns True only after a
    ''' successful save.
    ''' </summary>
    Function saveScreenShot(ByVal path As String, ByVal overwrite As Boolean) As Boolean
        If (IsNothing(m_memoryImage)) = True Then
            Return False
        End If

        ' When overwrite is True, an existing file is left for Save to replace.
        If File.Exists(path) = True Then
            If overwrite = False Then 'the option to not overwrite is set and the file exists
                Return False
            End If
        End If

        Try
            m_memoryImage.Save(path)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Copies pixels from the form's device context into memoryImage at (0, 0).
    ''' </summary>
    Private Sub CaptureScreen(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal memoryImage As Bitmap, ByVal g As Graphics)
        If (IsNothing(memoryImage)) = True Then
            Return
        End If
        If (IsNothing(g)) = True Then
            Return
        End If

        ' BitBlt works in g's client coordinates. For example, with the client area's top-left at
        ' screen point (100, 50), the inputs x = 130 and y = 70 become the source point (30, 20).
        Dim location As Point = PointToClient(New Point(x, y))
        Dim memoryGraphics As Graphics = Graphics.FromImage(memoryImage)
        ' GetHdc locks each Graphics object until ReleaseHdc is called, so neither can be drawn
        ' with or disposed before the release below.
        Dim dc1 As IntPtr = g.GetHdc
        Dim dc2 As IntPtr = memoryGraphics.GetHdc

        ' SourceCopy copies the source pixels unchanged into a width by height block of the
        ' bitmap.
        BitBlt(dc2, 0, 0, width, height, dc1, location.X, location.Y, CInt(CopyPixelOperation.SourceCopy))

        g.ReleaseHdc(dc1)
        ' The bitmap's device context is released before memoryGraphics is disposed, because
        ' disposing a Graphics that still holds its HDC is not allowed.
        memoryGraphics.ReleaseHdc(dc2)
        memoryGraphics.Dispose()
    End Sub

#End Region

End Class
