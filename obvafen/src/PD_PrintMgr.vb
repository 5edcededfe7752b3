' Prints plain text, taken from a file or an in-memory string, through a Windows Forms
' PrintDocument, with optional page numbers and a preview window. PD_InputReader hands out one
' line at a time from either source and can be rewound. PD_PrintMgr holds one reader per job, and
' each public print or preview method replaces it before starting. On each PrintPage event the
' handler counts the page, skips pages before a requested range by reading them without drawing,
' then draws up to a page's worth of lines. It sets HasMorePages from whether input remains. Font,
' color, page-number placement and page setup are stored on the manager and apply to later jobs.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Public Class PD_InputReader

    ''' <summary>
    ''' Open reader when the source is a file; Nothing after init or when the source is text.
    ''' </summary>
    Private m_reader As StreamReader
    ''' <summary>
    ''' In text mode this holds the whole input, and m_strPos is the index where the next line
    ''' starts; -1 means the text has been fully read.
    ''' </summary>
    Private m_str As String
    Private m_strPos As Integer
    ''' <summary>
    ''' Selects which source getLine and rewind use; setFile sets it True and setText sets it False.
    ''' </summary>
    Private m_inputFile As Boolean

    Sub New()

        m_reader = Nothing
        m_str = Nothing
        m_strPos = 0
        m_inputFile = True

    End Sub

    ''' <summary>
    ''' Empties the reader and closes any open file first, so setFile, setText and closeInput never
    ''' leave a previous source open.
    ''' </summary>
    Private Sub init()

        m_str = Nothing
        m_strPos = 0
        If Not IsNothing(m_reader) Then
            m_reader.Close()
            m_reader = Nothing
        End If
        m_inputFile = True

    End Sub

    ''' <summary>
    ''' Opens path as the line source. If the file cannot be opened, the user sees a message box and
    ''' False is returned, leaving no source, so getLine returns Nothing.
    ''' </summary>
    Public Function setFile(ByVal path As String) As Boolean

        init()
        m_inputFile = True

        Try

            'Open file for read text access
            m_reader = New StreamReader(path)

            If IsNothing(m_reader) Then
                Return False
            End If

        Catch exc As Exception
            MessageBox.Show("Could not open print file <" & path & ">", "Print preview error")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Uses str as the line source, which getLine splits on CRLF; it returns True in every case.
    ''' </summary>
    Public Function setText(ByVal str As String) As Boolean

        init()
        m_inputFile = False
        m_str = str

        Return True

    End Function

    Public Sub closeInput()

        init()

    End Sub

    ''' <summary>
    ''' Starts the input again at its first line, for another pass over the same job.
    ''' </summary>
    Public Sub rewind()

        If m_inputFile Then
            If IsNothing(m_reader) Then Exit Sub
            ' Moving the stream position alone is not enough, because StreamReader keeps
            ' read-ahead data in its buffer; without the discard, the next ReadLine would continue
            ' from the old place.
            m_reader.BaseStream.Position = 0
            m_reader.DiscardBufferedData()
        Else
            ' Resetting to 0 also clears the -1 end marker, so the text is read again from its
            ' first line.
            m_strPos = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns the next line without its line break, or Nothing once the source is exhausted or
    ''' none is set.
    ''' </summary>
    Public Function getLine() As String

        Dim nPos As Integer

        If m_inputFile Then
            If IsNothing(m_reader) Then Return Nothing
            Return m_reader.ReadLine()
        Else
            If IsNothing(m_str) Then Return Nothing
            If m_strPos < 0 Then Return Nothing
            ' For "a" & vbCrLf & "b", the first call finds the break at 1, returns "a" and moves
            ' to 3; the second finds no break, returns "b" and sets -1; the third returns Nothing.
            ' Text ending in vbCrLf therefore yields a final empty line.
            nPos = m_str.IndexOf(vbCrLf, m_strPos)
            If nPos < 0 Then
                getLine = m_str.Substring(m_strPos)
                m_strPos = -1
            Else
                getLine = m_str.Substring(m_strPos, nPos - m_strPos)
                ' Steps over both characters of the CRLF pair.
                m_strPos = nPos + vbCrLf.ToString.Length
            End If
        End If

    End Function

End Class

''' <summary>
''' Prints plain text through one PrintDocument. Each job needs a fresh PD_InputReader, which
''' the handler closes and releases when the job ends; a preview's reader is closed when its
''' window closes.
''' </summary>
Public Class PD_PrintMgr

    ''' <summary>
    ''' Point size of the fixed Arial font used for page numbers and for the default text font; it
    ''' also spaces page numbers from the page edge.
    ''' </summary>
    Const PAGE_FONT_HEIGHT = 12

    Private m_Font As Font
    Private m_brush As SolidBrush
    Private m_printDoc As PrintDocument
    Private m_pageSetup As PageSetupDialog
    Private m_inputReader As PD_InputReader
    ''' <summary>
    ''' Number of PrintPage events seen in the current job, skipped pages included; this physical
    ''' page number drives the page-number code.
    ''' </summary>
    Private m_pageCount As Integer
    ''' <summary>
    ''' Number printed on the first page; see getPrintPageNumber.
    ''' </summary>
    Private m_pageNumStart As Integer
    Private m_pageNumPos As String
    Private m_pageNumAlign As String
    Private m_printPageNumbers As Boolean
    Private m_firstPageNumber As Boolean
    ''' <summary>
    ''' True during a preview: the page range is then ignored, and the input is rewound rather than
    ''' closed at the end of a run.
    ''' </summary>
    Private m_previewing As Boolean

    Public Sub New()

        m_pageCount = 0
        m_inputReader = Nothing

        m_Font = New Font("Arial", PAGE_FONT_HEIGHT)
        m_brush = New SolidBrush(Color.Black)
        m_printPageNumbers = True
        m_pageNumPos = "Bottom"
        m_pageNumAlign = "Middle"
        m_firstPageNumber = True
        m_pageNumStart = 1

        m_pageSetup = New PageSetupDialog
        If Not IsNothing(m_pageSetup) Then
            m_pageSetup.AllowMargins = True
            m_pageSetup.AllowOrientation = True
            m_pageSetup.AllowPaper = True
            m_pageSetup.AllowPrinter = True
            m_pageSetup.ShowHelp = True
        End If

        m_printDoc = New PrintDocument
        If Not IsNothing(m_printDoc) Then
            ' Handlers run in the order they are added, so PD_WinPrint.printPageInHundredths runs
            ' before the text handler on each page.
            AddHandler m_printDoc.PrintPage, AddressOf PD_WinPrint.printPageInHundredths
            AddHandler m_printDoc.PrintPage, AddressOf printTextFileHandler
        End If

    End Sub

    ''' <summary>
    ''' Maps a physical page to its printed number: with a start of 5, page 1 prints 5 and page 3
    ''' prints 7.
    ''' </summary>
    Private Function getPrintPageNumber(ByVal pageNumber As Integer) As Integer

        Return m_pageNumStart + pageNumber - 1

    End Function

    ''' <summary>
    ''' Turns position and alignment into one of six location names, or "None" when nothing should
    ''' be drawn. Inside puts even pages on the left and odd pages on the right; Outside does the
    ''' reverse.
    ''' </summary>
    Private Function getPageNumberLocation(ByVal pageNumber As Integer, _
                                           ByVal pageNumPos As String, _
                                           ByVal pageNumAlign As String, _
                                           ByVal firstPageNumber As Boolean) As String


        ' The first-page test uses the physical page, so with firstPageNumber False page 1 stays
        ' unnumbered whatever m_pageNumStart is.
        If (pageNumber = 1) And Not firstPageNumber Then Return "None"

        If pageNumPos = "Top" Then

            If pageNumAlign = "Left" Then
                Return "TopLeft"
            ElseIf pageNumAlign = "Middle" Then
                Return "TopMiddle"
            ElseIf pageNumAlign = "Right" Then
                Return "TopRight"
            ElseIf pageNumAlign = "Inside" Then
                If (pageNumber Mod 2) = 0 Then
                    Return "TopLeft"
                Else
                    Return "TopRight"
                End If
            ElseIf pageNumAlign = "Outside" Then
                If (pageNumber Mod 2) = 0 Then
                    Return "TopRight"
                Else
                    Return "TopLeft"
                End If
            End If

        ElseIf pageNumPos = "Bottom" Then

            If pageNumAlign = "Left" Then
                Return "BottomLeft"
            ElseIf pageNumAlign = "Middle" Then
                Return "BottomMiddle"
            ElseIf pageNumAlign = "Right" Then
                Return "BottomRight"
            ElseIf pageNumAlign = "Inside" Then
                If (pageNumber Mod 2) = 0 Then
                    Return "BottomLeft"
                Else
                    Return "BottomRight"
                End If
            ElseIf pageNumAlign = "Outside" Then
                If (pageNumber Mod 2) = 0 Then
                    Return "BottomRight"
                Else
                    Return "BottomLeft"
                End If
            End If

        End If

        ' Reached for any position other than Top or Bottom, or an alignment outside the five
        ' known ones.
        Return "None"

    End Function

    Private Sub printPageNumber(ByVal pageNumber As Integer, _
                                ByVal ppeArgs As PrintPageEventArgs)

        Dim g As Graphics
        Dim width As Single, height As Single
        Dim location As String

        If IsNothing(ppeArgs) Then Exit Sub

        g = ppeArgs.Graphics
        If IsNothing(g) Then Exit Sub

        location = getPageNumberLocation(pageNumber, _
                                         m_pageNumPos, _
                                         m_pageNumAlign, _
                                         m_firstPageNumber)

        ' The x value is the left edge of the drawn number: the left margin, half the page width,
        ' or the right margin. Top numbers sit 3 font sizes (36 units) below the page top, and
        ' bottom numbers sit 6 (72 units) above the page bottom.
        If location = "TopLeft" Then
            width = ppeArgs.MarginBounds.Left
            height = ppeArgs.PageBounds.Top + 3 * PAGE_FONT_HEIGHT
        ElseIf location = "TopMiddle" Then
            width = ppeArgs.PageBounds.Width / 2
            height = ppeArgs.PageBounds.Top + 3 * PAGE_FONT_HEIGHT
        ElseIf location = "TopRight" Then
            width = ppeArgs.MarginBounds.Right
            height = ppeArgs.PageBounds.Top + 3 * PAGE_FONT_HEIGHT
        ElseIf location = "BottomLeft" Then
            width = ppeArgs.MarginBounds.Left
            height = ppeArgs.PageBounds.Bottom - 6 * PAGE_FONT_HEIGHT
        ElseIf location = "BottomMiddle" Then
            width = ppeArgs.PageBounds.Width / 2
            height = ppeArgs.PageBounds.Bottom - 6 * PAGE_FONT_HEIGHT
        ElseIf location = "BottomRight" Then
            width = ppeArgs.MarginBounds.Right
            height = ppeArgs.PageBounds.Bottom - 6 * PAGE_FONT_HEIGHT
        Else
            Exit Sub
        End If

        ' Numbers use their own Arial 12 font and black brush, so setFont and setColor do not
        ' change them.
        g.DrawString(getPrintPageNumber(pageNumber).ToString, _
                     New System.Drawing.Font("Arial", PAGE_FONT_HEIGHT), _
                     System.Drawing.Brushes.Black, _
                     width, _
                     height, _
                     New System.Drawing.StringFormat())

    End Sub

    ''' <summary>
    ''' Reads the lines for one page and draws them when pageInRange is True; with False the same
    ''' lines are consumed without drawing, which is how pages before a range are skipped. Returns
    ''' True when the page filled and False when the input ran out.
    ''' </summary>
    Private Function printPage(ByVal ppeArgs As PrintPageEventArgs, _
                               ByVal pageInRange As Boolean) As Boolean

        Dim i As Integer
        Dim bDone As Boolean
        Dim inputLine As String
        Dim g As Graphics
        Dim fHeight As Integer
        Dim maxLinesOnPage As Integer
        Dim yPos As Single
        Dim bRet As Boolean

        'Check reference values
        If IsNothing(m_inputReader) Then Return False
        If IsNothing(m_Font) Then Return False
        If IsNothing(ppeArgs) Then Return False
        g = ppeArgs.Graphics
        If IsNothing(g) Then Return False

        fHeight = m_Font.Height
        ' With Option Strict Off the division yields a Double that is converted to Integer. A
        ' margin height of 900 and a font height of 19 give 47.37 - 1, so 46 lines.
        maxLinesOnPage = ppeArgs.MarginBounds.Height / fHeight - 1

        'Loop over lines inside current page
        i = 0
        bDone = False
        bRet = True
        While Not bDone

            'If current page full stop
            If i >= maxLinesOnPage Then

                ' Stops before reading, so a page that fills exactly on the last input line still
                ' returns True; the end of input is then found on the next page event.
                bDone = True

                '...else get next line from file or buffer...
            Else

                inputLine = m_inputReader.getLine()
                'If no more lines stop
                If IsNothing(inputLine) Then
                    bDone = True
                    bRet = False

                    '...else print input line to printer if current page within range
                Else
                    If pageInRange Then
                        ' Lines are stacked down from the top margin in whole font heights, each
                        ' starting at the left margin.
                        yPos = ppeArgs.MarginBounds.Top + i * fHeight
                        g.DrawString(inputLine, _
                                     m_Font, _
                                     m_brush, _
                                     ppeArgs.MarginBounds.Left, _
                                     yPos, _
                                     New System.Drawing.StringFormat())
                    End If
                    i = i + 1
                End If
            End If
        End While

        'Print page number if required
        If pageInRange And m_printPageNumbers Then
            ' Uses the running page count, so skipped pages still advance the numbering.
            printPageNumber(m_pageCount, ppeArgs)
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Runs once per page. With a range of 3 to 4, the first event counts page 1, consumes pages 1
    ''' and 2 without drawing, draws page 3 and asks for more. The second event draws page 4, then
    ''' stops and closes the input because it has reached the end page.
    ''' </summary>
    Private Sub printTextFileHandler(ByVal sender As Object, _
                                     ByVal ppeArgs As PrintPageEventArgs)

        Dim pageStart As Integer, pageEnd As Integer
        Dim bDone As Boolean

        'Shall we print more pages?
        bDone = True

        'Page count
        m_pageCount = m_pageCount + 1

        'Print-range All or print-range Pages
        If Not m_previewing And _
               ppeArgs.PageSettings.PrinterSettings.PrintRange = PrintRange.SomePages Then

            pageStart = ppeArgs.PageSettings.PrinterSettings.FromPage
            pageEnd = ppeArgs.PageSettings.PrinterSettings.ToPage

            'Special case for print-range pages: user requested from-page larger than to-page
            If pageStart > pageEnd Then

                ' A from-page above the to-page ends the job at once, with nothing drawn on this
                ' page.
                bDone = False

            ElseIf m_pageCount < pageStart Then

                'Spool to right page
                Do
                    ' Each pass consumes one page and advances the count. It stops early if the
                    ' input runs out, leaving bDone False so that the job ends.
                    bDone = printPage(ppeArgs, False)
                    m_pageCount = m_pageCount + 1
                Loop While bDone And m_pageCount < pageStart

            ElseIf m_pageCount > pageEnd Then

                ' Beyond the end page the job ends without drawing.
                bDone = False

            End If
        End If

        'When spooling stop here if no more pages
        If bDone Then bDone = printPage(ppeArgs, True)

        'Special case for print-range pages
        If bDone Then
            ' Only a real print with a page range can stop before the input ends. Without a range
            ' pageEnd is 0, but the PrintRange test already makes the whole condition False.
            If Not m_previewing And _
                   ppeArgs.PageSettings.PrinterSettings.PrintRange = PrintRange.SomePages And _
                   m_pageCount >= pageEnd Then

                'Stop printing at specified end page and clean up
                ppeArgs.HasMorePages = False
                ' The job is over, so the reader is released here; the next print or preview
                ' method creates its own.
                m_inputReader.closeInput()
                m_inputReader = Nothing
            Else
                ppeArgs.HasMorePages = True
            End If
        Else
            ' The input is exhausted or the range was rejected, so the job ends.
            ppeArgs.HasMorePages = False
            If m_previewing Then
                ' The preview window's Print runs the job again, so its input starts over.
                m_inputReader.rewind()
                m_pageCount = 0
            Else
                ' A printed job's reader is closed and dropped so the file is not held open after
                ' printing.
                m_inputReader.closeInput()
                m_inputReader = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' pageNumPos is compared with "Top" and "Bottom", and pageNumAlign with "Left", "Middle",
    ''' "Right", "Inside" and "Outside"; any other value prints no number. The new values apply from
    ''' the next page drawn.
    ''' </summary>
    Public Sub setPrintPageNumbers(ByVal printPageNumbers As Boolean, _
                                   ByVal pageNumPos As String, _
                                   ByVal pageNumAlign As String, _
                                   ByVal firstPageNumber As Boolean, _
                                   ByVal pageNumStart As Integer)

        m_printPageNumbers = printPageNumbers
        m_pageNumPos = pageNumPos
        m_pageNumAlign = pageNumAlign
        m_firstPageNumber = firstPageNumber
        m_pageNumStart = pageNumStart

    End Sub

    ''' <summary>
    ''' Builds the body-text font in points. Style flags combine with Or, so bold and underline give
    ''' Bold Or Underline. Page numbers keep their own font.
    ''' </summary>
    Public Sub setFont(ByVal fontFamily As String, _
                       ByVal pitch As Single, _
                       ByVal bold As Boolean, _
                       ByVal italic As Boolean, _
                       ByVal strikeout As Boolean, _
                       ByVal underline As Boolean)

        Dim fontStyle As FontStyle

        fontStyle = System.Drawing.FontStyle.Regular
        If bold Then fontStyle = fontStyle Or FontStyle.Bold
        If italic Then fontStyle = fontStyle Or FontStyle.Italic
        If strikeout Then fontStyle = fontStyle Or FontStyle.Strikeout
        If underline Then fontStyle = fontStyle Or FontStyle.Underline

        Try

            ' Font holds unmanaged resources, so the font being replaced is disposed.
            If Not IsNothing(m_Font) Then
                m_Font.Dispose()
            End If

            m_Font = New Font(fontFamily, pitch, fontStyle, GraphicsUnit.Point)

        Catch exc As Exception
            MessageBox.Show("Could not set print text font", "Print error")
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the named color through PD_WinTypeMgr.getColorFromName and replaces the body-text
    ''' brush; an exception here shows a message box.
    ''' </summary>
    Public Sub setColor(ByVal color As String)

        Dim winMgr As PD_WinTypeMgr
        Dim clr As Color

        winMgr = New PD_WinTypeMgr
        If IsNothing(winMgr) Then Exit Sub

        Try
            clr = PD_WinTypeMgr.getColorFromName(color)
            If IsNothing(clr) Then Exit Sub
            If Not IsNothing(m_brush) Then
                m_brush.Dispose()
            End If
            m_brush = New SolidBrush(clr)
        Catch exc As Exception
            MessageBox.Show("Could not set print text color", "Print error")
        End Try

    End Sub

    ''' <summary>
    ''' Starts a print job for the text file at path. Any previous reader is closed first, and if
    ''' the file cannot be opened nothing is printed. With usePrintDialog the user picks the printer
    ''' and range, and cancelling prints nothing; otherwise the document prints at once with its
    ''' current settings.
    ''' </summary>
    Public Sub printFile(ByVal path As String, _
                         ByVal usePrintDialog As Boolean, _
                         ByVal allowSomePages As Boolean, _
                         ByVal allowPrintToFile As Boolean, _
                         ByVal allowSelection As Boolean)

        If IsNothing(m_printDoc) Then Exit Sub

        'Close input if it exists and create new input reader
        If Not IsNothing(m_inputReader) Then
            m_inputReader.closeInput()
            m_inputReader = Nothing
        End If
        m_inputReader = New PD_InputReader
        If IsNothing(m_inputReader) Then Exit Sub
        If Not m_inputReader.setFile(path) Then Exit Sub

        ' The document name is what the print queue shows for the job.
        m_printDoc.DocumentName = path
        m_pageCount = 0
        ' With the preview flag cleared, the handler honours a page range and closes the reader at
        ' the end.
        m_previewing = False

        If usePrintDialog Then

            Dim printDialog As PrintDialog

            printDialog = New PrintDialog
            If IsNothing(printDialog) Then Exit Sub

            printDialog.AllowSomePages = allowSomePages
            printDialog.AllowPrintToFile = allowPrintToFile
            printDialog.AllowSelection = allowSelection
            ' Starts from the printer settings chosen in page setup, then resets the range to all
            ' pages so an earlier range is not offered again.
            printDialog.PrinterSettings = m_pageSetup.PrinterSettings
            printDialog.PrinterSettings.PrintRange = PrintRange.AllPages
            printDialog.PrinterSettings.FromPage = 0
            printDialog.PrinterSettings.ToPage = 0
            printDialog.Document = m_printDoc

            If printDialog.ShowDialog() = DialogResult.OK Then
                ' The chosen printer and range go to the document, where the handler reads
                ' PrintRange, FromPage and ToPage.
                m_printDoc.PrinterSettings = printDialog.PrinterSettings
                m_printDoc.Print()
            End If

        Else

            m_printDoc.Print()

        End If

    End Sub

    ''' <summary>
    ''' Shows the file in a modal preview window, which runs the whole job through the same handler.
    ''' After the window closes, the dialog is disposed and the reader is closed.
    ''' </summary>
    Public Sub printPreviewFile(ByVal path As String)

        If IsNothing(m_printDoc) Then Exit Sub

        'Close input if it exists and create new input reader
        If Not IsNothing(m_inputReader) Then
            m_inputReader.closeInput()
            m_inputReader = Nothing
        End If
        m_inputReader = New PD_InputReader
        If IsNothing(m_inputReader) Then Exit Sub
        If Not m_inputReader.setFile(path) Then Exit Sub

        Dim printPreviewDialog As PrintPreviewDialog
        printPreviewDialog = New PrintPreviewDialog
        If IsNothing(printPreviewDialog) Then Exit Sub

        m_printDoc.DocumentName = path
        m_pageCount = 0
        ' In preview the page range is ignored, and at the end of each run the reader is rewound
        ' rather than closed.
        m_previewing = True

        printPreviewDialog.Document = m_printDoc
        printPreviewDialog.WindowState = FormWindowState.Normal

        printPreviewDialog.ShowDialog()
        printPreviewDialog.Dispose()
        m_inputReader.closeInput()
        m_inputReader = Nothing
        ' Mono's preview leaves its own controller on the document: a later Print would only preview.
        m_printDoc.PrintController = New StandardPrintController()

    End Sub

    ''' <summary>
    ''' Works like printFile but reads the lines from text, split on CRLF, and gives the job no
    ''' document name.
    ''' </summary>
    Public Sub printText(ByVal text As String, _
                         ByVal usePrintDialog As Boolean, _
                         ByVal allowSomePages As Boolean, _
                         ByVal allowPrintToFile As Boolean, _
                         ByVal allowSelection As Boolean)

        If IsNothing(m_printDoc) Then Exit Sub

        'Close input if it exists and create new input reader
        If Not IsNothing(m_inputReader) Then
            m_inputReader.closeInput()
            m_inputReader = Nothing
        End If
        m_inputReader = New PD_InputReader
        If IsNothing(m_inputReader) Then Exit Sub
        If Not m_inputReader.setText(text) Then Exit Sub

        m_printDoc.DocumentName = Nothing
        m_pageCount = 0
        m_previewing = False

        If usePrintDialog Then

            Dim printDialog As PrintDialog

            printDialog = New PrintDialog
            If IsNothing(printDialog) Then Exit Sub

            printDialog.AllowSomePages = allowSomePages
            printDialog.AllowPrintToFile = allowPrintToFile
            printDialog.AllowSelection = allowSelection
            printDialog.PrinterSettings = m_pageSetup.PrinterSettings
            printDialog.PrinterSettings.PrintRange = PrintRange.AllPages
            printDialog.PrinterSettings.FromPage = 0
            printDialog.PrinterSettings.ToPage = 0
            printDialog.Document = m_printDoc

            If printDialog.ShowDialog() = DialogResult.OK Then
                m_printDoc.PrinterSettings = printDialog.PrinterSettings
                m_printDoc.Print()
            End If

        Else

            m_printDoc.Print()

        End If

    End Sub

    ''' <summary>
    ''' Preview counterpart of printText; after the window closes the reader is closed and the
    ''' controller is reset, as in printPreviewFile.
    ''' </summary>
    Public Sub printPreviewText(ByVal text As String)

        If IsNothing(m_printDoc) Then Exit Sub

        'Close input if it exists and create new input reader
        If Not IsNothing(m_inputReader) Then
            m_inputReader.closeInput()
            m_inputReader = Nothing
        End If
        m_inputReader = New PD_InputReader
        If IsNothing(m_inputReader) Then Exit Sub
        If Not m_inputReader.setText(text) Then Exit Sub

        Dim printPreviewDialog As PrintPreviewDialog
        printPreviewDialog = New PrintPreviewDialog
        If IsNothing(printPreviewDialog) Then Exit Sub

        m_printDoc.DocumentName = Nothing
        m_pageCount = 0
        m_previewing = True

        printPreviewDialog.Document = m_printDoc
        printPreviewDialog.WindowState = FormWindowState.Normal

        printPreviewDialog.ShowDialog()
        printPreviewDialog.Dispose()
        m_inputReader.closeInput()
        m_inputReader = Nothing
        m_printDoc.PrintController = New StandardPrintController()

    End Sub

    ''' <summary>
    ''' Lets the user edit margins, paper, orientation and printer for the document. On OK the
    ''' settings are stored on the document so later jobs and previews use them, and the print
    ''' dialog later starts from the same printer settings.
    ''' </summary>
    Public Sub pageSetupFile()

        If IsNothing(m_printDoc) Then Exit Sub
        If IsNothing(m_pageSetup) Then Exit Sub

        m_pageSetup.Document = m_printDoc
        If m_pageSetup.ShowDialog() = DialogResult.OK Then
            m_printDoc.DefaultPageSettings = m_pageSetup.PageSettings
            m_printDoc.PrinterSettings = m_pageSetup.PrinterSettings
        End If

    End Sub

End Class
