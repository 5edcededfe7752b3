' J20: obvafen's printing, to the default queue of cups (a cups-pdf printer, set up by .ci/run), whose jobs end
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
    Public Sub J20_PrintFormPrintsItsWidgets()
        Dim pdf As String = PrintToPdf(Sub() form.printForm(False))
        Dim text As String = Run("pdftotext", """" & pdf & """ -")
        Assert.That(text, Does.Contain("Button1").And.Contain("Label1").And.Contain("CheckBox1"))
    End Sub

    <Test>
    Public Sub J20_PrintTextWithPageNumbersFontAndColour()
        Dim mgr As New PD_PrintMgr()
        mgr.setFont("DejaVu Serif", 20, True, False, False, False)
        mgr.setColor("Red")
        mgr.setPrintPageNumbers(True, "Top", "Right", True, 7)
        Dim pdf As String = PrintToPdf(Sub() mgr.printText("Hello" & vbCrLf & "second line", False, False, False, False))
        Dim text As String = Run("pdftotext", """" & pdf & """ -")
        Assert.That(text, Does.Contain("Hello").And.Contain("second line").And.Contain("7"))
        Assert.That(Run("pdffonts", """" & pdf & """"), Does.Contain("DejaVuSerif-Bold"))
        Dim png As String = Path.Combine(Path.GetTempPath(), "printed")
        Run("pdftoppm", "-r 20 -png -singlefile """ & pdf & """ " & png)
        Dim page As New Bitmap(png & ".png")
        Dim red As Integer = 0
        For y As Integer = 0 To page.Height - 1
            For x As Integer = 0 To page.Width - 1
                If page.GetPixel(x, y).R > 200 And page.GetPixel(x, y).G < 100 Then red += 1
            Next
        Next
        Assert.That(red, Iz.GreaterThan(10))
    End Sub

    <Test>
    Public Sub J20_ScreenShotSavesTheForm()
        Dim origin As Point = form.PointToScreen(Point.Empty)
        form.screenShot(origin.X, origin.Y, 200, 150)
        Dim file As String = Path.Combine(Path.GetTempPath(), "form.png")
        Assert.IsTrue(form.saveScreenShot(file, True))
        Assert.IsFalse(form.saveScreenShot(file, False))
        Dim label As Control = form.Controls("Label1")
        Assert.That(New Bitmap(file).GetPixel(label.Left + 90, label.Top + 10).ToArgb(), Iz.EqualTo(label.BackColor.ToArgb()))
    End Sub

    ' The preview dialog's document, as it stands while the preview is open, renders the form's page.
    <Test>
    Public Sub J20_PreviewRendersTheForm()
        Dim page As Bitmap = Nothing
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim preview As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog)().FirstOrDefault()
                               If preview Is Nothing Then Return
                               t.Stop()
                               Dim controller As New Printing.PreviewPrintController()
                               preview.Document.PrintController = controller
                               preview.Document.Print()
                               page = controller.GetPreviewPageInfo()(0).Image
                               preview.Close()
                           End Sub
        t.Start()
        form.printPreviewForm(False)
        t.Dispose()
        Dim label As Control = form.Controls("Label1")
        Assert.That(page.GetPixel(label.Left + 90, label.Top + 10).ToArgb(), Iz.EqualTo(label.BackColor.ToArgb()))
    End Sub

    ' Page setup as a user does it: Landscape, then OK; the form's next print is a landscape page.
    <Test>
    Public Sub J20_PageSetupTurnsThePrintedPage()
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim setup As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f IsNot form)
                               If setup Is Nothing Then Return
                               t.Stop()
                               Dim landscape As Control() = setup.Controls.Find("radio_landscape", True)
                               CType(landscape(0), RadioButton).Checked = True
                               setup.AcceptButton.PerformClick()
                           End Sub
        t.Start()
        form.printPageSetup()
        t.Dispose()
        Dim pdf As String = PrintToPdf(Sub() form.printForm(False))
        Assert.That(Run("pdfinfo", """" & pdf & """"), Does.Contain("841 x 594"))
    End Sub
End Class
