Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' Prints the report through print preview into a PDF written by a cups-pdf printer and compares
''' that PDF's text and page count with the status file, then checks the paging of pd_PrintPage
''' directly through reflection.
''' </summary>
Public Class PrintTests
    ''' <summary>cups-pdf writes each job into ~/PDF (see setup-printer).</summary>
    Private Shared ReadOnly PdfFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")

    Private Shared Function Words(ByVal s As String) As String
        ' Collapses each run of whitespace, form feeds included, into one space, so PDF text and
        ' file lines compare alike whatever their layout.
        Return String.Join(" ", s.Split(New Char() {" "c, vbTab, vbCr, vbLf, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    Private Shared Function Run(ByVal command As String, ByVal arguments As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Standard output is read to the end before waiting, so a child that fills the pipe cannot
        ' block while this process waits for it to exit.
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    <Fact>
    Public Sub PrintPreviewShowsTheReportsPagesThenPrintsThem()
        ' PDFs already present are noted so that the new job's file can be found by difference.
        Dim before As String() = If(IO.Directory.Exists(PdfFolder), IO.Directory.GetFiles(PdfFolder, "*.pdf"), New String() {})
        Dim f As frmMain = ShowMainForm()
        Dim pages As Integer = 0
        ' The preview dialog is modal, so this timer ticks inside its message loop to read the
        ' page count and close it.
        Dim closer As New Timer With {.Interval = 500}
        ' After 20 seconds the timer closes every other open form, so that a stuck window cannot
        ' hang the test.
        Dim giveUp As Date = Now.AddSeconds(20)
        Try
            AddHandler closer.Tick, Sub()
                                        If pages = 0 AndAlso f.PrintPreviewDialog1.Visible Then
                                            ' StartPage stops at the last page.
                                            f.PrintPreviewDialog1.PrintPreviewControl.StartPage = 1000
                                            ' StartPage is zero-based, so the clamped last index
                                            ' plus one is the page count; with four pages, 1000
                                            ' becomes 3 and pages becomes 4.
                                            pages = f.PrintPreviewDialog1.PrintPreviewControl.StartPage + 1
                                            f.PrintPreviewDialog1.Close()
                                        ElseIf Now > giveUp Then
                                            ' Any window left open, such as an error message, is closed so that the test ends.
                                            For Each other As Form In Application.OpenForms.OfType(Of Form).Where(Function(o) o IsNot f).ToArray
                                                other.Close()
                                            Next
                                        End If
                                    End Sub
            closer.Start()
            f.mnuPrintPreview.PerformClick()
            Assert.True(pages > 1, "pages: " & pages)

            Dim pdf As String = Nothing
            Dim until As Date = Now.AddSeconds(30)
            ' The PDF appears some time after the job is sent, so the folder is polled for up to
            ' 30 seconds while messages are pumped.
            Do While pdf Is Nothing AndAlso Now < until
                Pump(200)
                If IO.Directory.Exists(PdfFolder) Then pdf = IO.Directory.GetFiles(PdfFolder, "*.pdf").Except(before).FirstOrDefault()
            Loop
            Assert.NotNull(pdf)
            ' A further second lets the writer finish the file before pdftotext reads it.
            Pump(1000)
            ' Lines too long for the page are cut at its edge, so the first words of the first line
            ' and of the last line on the second page stand for the report.
            Dim text As String = Words(Run("pdftotext", "-layout """ & pdf & """ -").Replace(ChrW(&HFB01), "fi"))
            Dim report As String() = IO.File.ReadAllLines("TESTPCData.txt").Select(AddressOf Words).Where(Function(l) l <> "").ToArray
            Assert.Contains(report(0), text)
            Assert.Contains(String.Join(" ", report(report.Length - 2).Split(" "c).Take(3)), text)
            ' pdfinfo's "Pages: N" must equal the previewed count, so that preview and print
            ' paginate alike.
            Assert.Contains("Pages: " & pages, Words(Run("pdfinfo", """" & pdf & """")))
        Finally
            closer.Dispose()
            f.Dispose()
        End Try
    End Sub
    ''' <summary>Pages that pd_PrintPage prints for a report of the given number of lines.</summary>
    Private Shared Function PageCount(ByVal f As frmMain, ByVal g As Graphics, ByVal margins As Rectangle, ByVal lines As Integer) As Integer
        Dim report As String = String.Concat(Enumerable.Range(1, lines).Select(Function(i) "line " & i & vbCrLf))
        GetType(frmMain).GetField("streamToPrint", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .SetValue(f, New IO.StreamReader(New IO.MemoryStream(System.Text.Encoding.ASCII.GetBytes(report))))
        Dim printPage As MethodInfo = GetType(frmMain).GetMethod("pd_PrintPage", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim ev As PrintPageEventArgs
        Do
            ' Each page gets new event arguments, so HasMorePages reflects only the latest call;
            ' the page bounds match the 850 by 1100 bitmap.
            ev = New PrintPageEventArgs(g, margins, New Rectangle(0, 0, 850, 1100), Nothing)
            printPage.Invoke(f, New Object() {Nothing, ev})
            PageCount += 1
        Loop While ev.HasMorePages
    End Function

    <Fact>
    Public Sub PagesHoldMarginHeightOverFontHeightLines()
        Prepare()
        Using f As New frmMain, bmp As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(bmp)
            Dim font As New Font("Courier New", 10)
            GetType(frmMain).GetField("printFont", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, font)
            Dim margins As New Rectangle(100, 100, 650, 900)
            ' Lines per page is the margin height over the font height, rounded up; a height of
            ' 17.5 gives 900 / 17.5 = 51.43, so 52 lines.
            Dim perPage As Integer = CInt(Math.Ceiling(900 / font.GetHeight(g)))
            ' An empty report still prints one page.
            Assert.Equal(1, PageCount(f, g, margins, 0))
            Assert.Equal(2, PageCount(f, g, margins, perPage + 1))
            ' A report that ends exactly at a page break prints no blank page after it.
            Assert.Equal(1, PageCount(f, g, margins, perPage))
            ' Exactly two full pages print as two, with no third blank page.
            Assert.Equal(2, PageCount(f, g, margins, 2 * perPage))
        End Using
    End Sub
End Class
