' zalveVan's Log module writing its log file.
Imports System.IO
Imports Xunit

Public Class LogTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own file under the temp folder because xUnit builds a new instance per
    ''' test, and the "N" format leaves the GUID as bare hex digits with no hyphens.
    ''' </summary>
    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), "zalveVan-log-" & Guid.NewGuid().ToString("N") & ".log")

    ''' <summary>
    ''' This runs after every test, even one whose assertions fail, so the log is finished and its
    ''' file deleted before the next test starts.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        zalveVan.Log.finish()
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Write_AppendsTimeStampedLines()
        ' This line exists before init, so the test can check that init appends to an existing
        ' file instead of truncating it.
        IO.File.WriteAllText(file, "earlier" & vbCrLf)
        zalveVan.Log.init(file)
        zalveVan.Log.write("Error connecting cnc-1")
        zalveVan.Log.write("Check NC connection 1")
        zalveVan.Log.finish()
        ' A write after finish must not reach the file; that is why exactly three lines are
        ' expected.
        zalveVan.Log.write("after finish")
        Dim lines() As String = IO.File.ReadAllLines(file)
        Assert.Equal(3, lines.Length)
        Assert.Equal("earlier", lines(0))
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d Error connecting cnc-1$", lines(1))
        Assert.EndsWith(" Check NC connection 1", lines(2))
    End Sub

    <Fact>
    Public Sub Write_StartsTheFileAgainPastItsCap()
        zalveVan.Log.init(file)
        ' The first 600000-character line fits under the cap. The second would pass it, so the
        ' file is started again and holds only the "b" line, its timestamp and its line end.
        zalveVan.Log.write(New String("a"c, 600000))
        zalveVan.Log.write(New String("b"c, 600000))
        zalveVan.Log.finish()
        Dim text As String = IO.File.ReadAllText(file)
        Assert.DoesNotContain("a", text)
        Assert.InRange(text.Length, 600000, 1000000)
    End Sub

End Class
