' Each test runs a copy of the built program, in a folder of its own, under mono on the X display.
Public Class ScanTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, named by a fresh GUID, and Dispose removes it with
    ''' everything in it.
    ''' </summary>
    Private ReadOnly root As String = IO.Path.Combine(IO.Path.GetTempPath(), "ScanVB.Tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly program As String = IO.Path.Combine(root, "program")
    Private ReadOnly tarama As String = IO.Path.Combine(program, "tarama")
    Private ReadOnly feeder As String = IO.Path.Combine(root, "feeder")

    Public Sub New()
        IO.Directory.CreateDirectory(tarama)
        ' The Driver module ships as ScanVB.Tests.exe, so the tests that meet a message box run it
        ' beside the program to print the box's text.
        For Each file In {"ScanVB.exe", "TwainDotNet.dll", "ScanVB.Tests.exe"}
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), IO.Path.Combine(program, file))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(root, True)
    End Sub

    ' Starts the program with the feeder as its scanner (Nothing: no scanner); returns what it printed once it has ended by itself.
    Private Function Start(exe As String, scanner As String, Optional args As String = "") As String
        Dim info As New ProcessStartInfo("mono", """" & IO.Path.Combine(program, exe) & """ " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' The child would otherwise inherit any TWAIN_SCANNER of the test run, so passing Nothing
        ' would not mean "no scanner".
        info.EnvironmentVariables.Remove("TWAIN_SCANNER")
        If scanner IsNot Nothing Then info.EnvironmentVariables("TWAIN_SCANNER") = scanner
        Using process = Diagnostics.Process.Start(info)
            ' Output is read while the child runs, so a full pipe cannot stall it; after 60
            ' seconds it is killed and the assertion fails.
            Dim output = process.StandardOutput.ReadToEndAsync()
            If Not process.WaitForExit(60000) Then process.Kill()
            Assert.True(process.HasExited AndAlso process.ExitCode = 0, "the program did not end by itself with exit code 0")
            Return output.Result
        End Using
    End Function

    Private Function Feed(ParamArray sizes As Size()) As String
        IO.Directory.CreateDirectory(feeder)
        For i = 0 To sizes.Length - 1
            Using page As New Bitmap(sizes(i).Width, sizes(i).Height)
                ' Ordinal sorting puts "page10" before "page2", so the feeder order matches the
                ' size order only up to nine pages.
                page.Save(IO.Path.Combine(feeder, "page" & i + 1 & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        Return feeder
    End Function

    ' The pages written in or beside the program's folder.
    Private Function PagesWritten() As String()
        ' The search covers the whole root, so a .pc file written anywhere, not only in tarama, is
        ' counted.
        Return IO.Directory.GetFiles(root, "*.pc", IO.SearchOption.AllDirectories)
    End Function

    ' Each page that is written must be a JPEG of the size of the feeder's page at the same place.
    Private Sub AssertPages(ParamArray sizes As Size())
        ' Sorting by length and then by name keeps "9.pc" before "10.pc"; for two pages exactly
        ' tarama/1.pc and tarama/2.pc must exist, with no extra file.
        Assert.Equal(Enumerable.Range(1, sizes.Length).Select(Function(n) IO.Path.Combine(tarama, n & ".pc")), PagesWritten().OrderBy(Function(f) f.Length).ThenBy(Function(f) f))
        For i = 0 To sizes.Length - 1
            Using page = Image.FromFile(IO.Path.Combine(tarama, i + 1 & ".pc"))
                Assert.Equal(Imaging.ImageFormat.Jpeg, page.RawFormat)
                Assert.Equal(sizes(i), page.Size)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub StartScansTheFeederIntoTaramaAndEnds()
        Dim sizes = {New Size(300, 200), New Size(120, 340), New Size(64, 48)}
        Start("ScanVB.exe", Feed(sizes))
        AssertPages(sizes)
    End Sub

    <Fact>
    Public Sub SecStartsASecondScanOfTheChosenScanner()
        Dim sizes = {New Size(300, 200), New Size(64, 48)}
        Start("ScanVB.Tests.exe", Feed(sizes), "sec")
        ' Scanning the same two-page feeder twice numbers the pages 1 to 4, so the expected sizes
        ' are repeated.
        AssertPages(sizes.Concat(sizes).ToArray())
    End Sub

    <Fact>
    Public Sub MissingTaramaFolderShowsTheErrorAndWritesNoPage()
        IO.Directory.Delete(tarama)
        Assert.NotEmpty(Start("ScanVB.Tests.exe", Feed(New Size(300, 200))).Trim())
        Assert.Empty(PagesWritten())
    End Sub

    <Fact>
    Public Sub TransferErrorShowsTheErrorAndWritesNoPage()
        ' page1.png is a valid image, but page2.png fails as the feeder reads it, so even the
        ' first page must not be written.
        IO.File.WriteAllText(IO.Path.Combine(Feed(New Size(300, 200)), "page2.png"), "not an image")
        Assert.NotEmpty(Start("ScanVB.Tests.exe", feeder).Trim())
        Assert.Empty(PagesWritten())
    End Sub

    <Fact>
    Public Sub NoScannerShowsTheTwainMessageAndCloses()
        ' With no source selected, StartScanning throws before it uses the message hook, so
        ' Nothing serves as the hook here.
        Dim expected = Assert.Throws(Of TwainDotNet.TwainException)(Sub() Call New TwainDotNet.Twain(Nothing).StartScanning(New TwainDotNet.ScanSettings)).Message
        Assert.Equal(expected, Start("ScanVB.Tests.exe", Nothing).Trim())
        Assert.Empty(PagesWritten())
    End Sub
End Class
