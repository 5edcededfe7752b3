' obvafen's printing, to the default queue of cups (a cups-pdf printer, set up by .ci/run), whose jobs end
' as PDF files in ~/PDF; read back with poppler's pdftotext, pdffonts and pdftoppm.
Imports System.IO
Imports obvafen

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PrintingTests

    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
    Private form As PD_WinForm

    Private Shared Function Run(ByVal command As String, ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(command, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    ' The queue: cupsd is started if it is not running, and the default printer must be there.
    <OneTimeSetUp>
    Public Sub CheckQueue()
        If Run("lpstat", "-r").Contains("not running") Then Run("cupsd", "")
        Assert.That(Run("lpstat", "-d"), Does.Contain("PDF"), "no cups-pdf default printer (see .ci/run)")
    End Sub

    <SetUp>
    Public Sub Open()
        form = New PD_WinForm()
        form.Show()
        form.addWidget("Button", 10, 10, False)
        form.addWidget("Label", 10, 60, False)
        form.addWidget("CheckBox", 10, 100, False)
        Application.DoEvents()
    End Sub

    <TearDown>
    Public Sub Close()
        form.Dispose()
    End Sub

    ' Runs job and waits for the PDF that cups-pdf writes for it.
    Private Shared Function PrintToPdf(ByVal job As Action) As String
        Dim before As New HashSet(Of String)(If(Directory.Exists(PdfDir), Directory.GetFiles(PdfDir), New String() {}))
        job()
        For i As Integer = 1 To 150
            Threading.Thread.Sleep(200)
            If Directory.Exists(PdfDir) Then
                For Each f As String In Directory.GetFiles(PdfDir, "*.pdf")
                    If Not before.Contains(f) AndAlso Run("lpstat", "-o").Trim() = "" Then Return f
                Next
            End If
        Next
        Assert.Fail("no PDF from the print job")
        Return Nothing
    End Function

    <Test>
    Public Sub PrintTextWithPageNumbersFontAndColour()
        Dim mgr As New PD_PrintMgr()
        mgr.setFont("DejaVu Serif", 20, True, False, False, False)
        mgr.setColor("Red")
        mgr.setPrintPageNumbers(True, "Top", "Right", True, 7)
        Dim file As String = Path.Combine(Path.GetTempPath(), "print.txt")
        IO.File.WriteAllText(file, "Hello")
        Assert.That(CountPixels(Preview(Sub() mgr.printPreviewFile(file)), Function(c) c.R > 200 And c.G < 100), Iz.GreaterThan(10))
        Dim pdf As String = PrintToPdf(Sub() mgr.printText("Hello" & vbCrLf & "second line", False, False, False, False))
        Dim text As String = Run("pdftotext", """" & pdf & """ -")
        Assert.That(text, Does.Contain("Hello").And.Contain("second line").And.Contain("7"))
        Assert.That(Run("pdffonts", """" & pdf & """"), Does.Contain("DejaVuSerif-Bold"))
        Dim png As String = Path.Combine(Path.GetTempPath(), "printed")
        Run("pdftoppm", "-r 20 -png -singlefile """ & pdf & """ " & png)
        Assert.That(CountPixels(New Bitmap(png & ".png"), Function(c) c.R > 200 And c.G < 100), Iz.GreaterThan(10))
        ' Print in the preview window, once the preview shows, prints the previewed page. Mono's button
        ' does not print, so the test prints the window's document as the button does.
        Dim reprinted As String = PrintToPdf(
            Sub() WithDialog(Of PrintPreviewDialog)(Sub() mgr.printPreviewFile(file),
                                                     Sub(dialog)
                                                         dialog.PrintPreviewControl.DrawToBitmap(New Bitmap(10, 10), New Rectangle(0, 0, 10, 10))
                                                         dialog.Document.PrintController = New Printing.StandardPrintController()
                                                         dialog.Document.Print()
                                                         dialog.Close()
                                                     End Sub))
        Assert.That(Run("pdftotext", """" & reprinted & """ -"), Does.Contain("Hello").And.Contain("7"))
    End Sub

    <Test>
    Public Sub ScreenShotSavesTheForm()
        Dim origin As Point = form.PointToScreen(Point.Empty)
        form.screenShot(origin.X, origin.Y, 200, 150)
        Dim file As String = Path.Combine(Path.GetTempPath(), "form.png")
        Assert.IsTrue(form.saveScreenShot(file, True))
        Assert.IsFalse(form.saveScreenShot(file, False))
        Dim label As Control = form.Controls("Label1")
        Assert.That(New Bitmap(file).GetPixel(label.Left + 90, label.Top + 10).ToArgb(), Iz.EqualTo(label.BackColor.ToArgb()))
    End Sub

    ' Runs show, which opens a modal dialog of type T, and acts on the dialog once it is open.
    Private Sub WithDialog(Of T As Form)(ByVal show As Action, ByVal act As Action(Of T))
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f IsNot form)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   act(dialog)
                               End Sub
        timer.Start()
        show()
        timer.Dispose()
    End Sub

    ' What a preview dialog that show opens shows at 100 %.
    Private Function Preview(ByVal show As Action) As Bitmap
        Dim shown As Bitmap = Nothing
        WithDialog(Of PrintPreviewDialog)(show, Sub(dialog)
                                                    dialog.PrintPreviewControl.Zoom = 1
                                                    shown = New Bitmap(dialog.PrintPreviewControl.Width, dialog.PrintPreviewControl.Height)
                                                    dialog.PrintPreviewControl.DrawToBitmap(shown, New Rectangle(Point.Empty, shown.Size))
                                                    dialog.Close()
                                                End Sub)
        Return shown
    End Function

    Private Shared Function CountPixels(ByVal image As Bitmap, ByVal matches As Func(Of Color, Boolean)) As Integer
        Dim count As Integer = 0
        For y As Integer = 0 To image.Height - 1
            For x As Integer = 0 To image.Width - 1
                If matches(image.GetPixel(x, y)) Then count += 1
            Next
        Next
        Return count
    End Function

    ' The preview shows the form's page, and the form then prints with its widgets: among them a grid
    ' and a list bound to a table, a calendar of May 2024 (the 1st a Wednesday) with weeks from Monday,
    ' a bar from 50 to 150 at 100, half full, an empty text and a tab control without pages.
    <Test>
    Public Sub PreviewAndPrintShowTheForm()
        Dim shown As Bitmap = Preview(Sub() form.printPreviewForm(False))
        Assert.That(CountPixels(shown, Function(c) c.ToArgb() = SystemColors.Control.ToArgb()), Iz.GreaterThan(1000))
        form.ClientSize = New Size(600, 300)
        Dim table As New System.Data.DataTable()
        table.Columns.Add("Name")
        table.Rows.Add("alpha")
        CType(form.Controls(form.addWidget("DataGrid", 120, 10, False)), DataGrid).DataSource = table
        Dim list As ListBox = form.Controls(form.addWidget("ListBox", 120, 150, False))
        list.DataSource = table
        list.DisplayMember = "Name"
        Dim calendar As MonthCalendar = form.Controls(form.addWidget("MonthCalendar", 300, 10, False))
        calendar.FirstDayOfWeek = Day.Monday
        calendar.SetDate(New Date(2024, 5, 15))
        Dim bar As ProgressBar = form.Controls(form.addWidget("ProgressBar", 300, 250, False))
        bar.Minimum = 50
        bar.Maximum = 150
        bar.Value = 100
        CType(form.Controls(form.addWidget("RichTextBox", 450, 200, False)), RichTextBox).Text = ""
        form.addWidget("", "TabControl", "Tabs")
        form.Controls("Tabs").Top = 250
        Dim pdf As String = PrintToPdf(Sub() form.printForm(False))
        Dim text As String = Run("pdftotext", """" & pdf & """ -")
        Assert.That(text, Does.Contain("Button1").And.Contain("Label1").And.Contain("CheckBox1"))
        Assert.That(System.Text.RegularExpressions.Regex.Matches(text, "alpha").Count, Iz.EqualTo(2))
        Assert.That(Run("pdftotext", "-layout """ & pdf & """ -"), Does.Match("29 30 1 +2 3 4 5"))
        Dim png As String = Path.Combine(Path.GetTempPath(), "printedForm")
        Run("pdftoppm", "-r 100 -png -singlefile """ & pdf & """ " & png)
        Dim inner As Integer = (bar.Width - 4) * (bar.Height - 5)
        Assert.That(CountPixels(New Bitmap(png & ".png"), Function(c) c.B > 200 And c.R < 60 And c.G < 60), Iz.InRange(inner * 0.3, inner * 0.7))
    End Sub

    ' Page setup as a user does it: Landscape, then OK; the form's next print, through the print dialog, is a
    ' landscape page.
    <Test>
    Public Sub PageSetupTurnsThePrintedPage()
        WithDialog(Of Form)(Sub() form.printPageSetup(), Sub(setup)
                                                             Find(Of RadioButton)(setup, "radio_landscape").Checked = True
                                                             setup.AcceptButton.PerformClick()
                                                         End Sub)
        Dim pdf As String = PrintToPdf(Sub() WithDialog(Of Form)(Sub() form.printForm(True), Sub(dialog) dialog.AcceptButton.PerformClick()))
        Assert.That(Run("pdfinfo", """" & pdf & """"), Does.Contain("841 x 594"))
    End Sub
End Class
