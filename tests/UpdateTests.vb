Imports System.IO
Imports Xunit

''' <summary>
''' xUnit makes a new instance for each test, so every test first captures the program's lists and
''' version file, and Dispose writes them back afterwards.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    ReadOnly dir As String = Path.GetDirectoryName(GetType(Global.brinera.Form1).Assembly.Location)
    ReadOnly site As String = Path.Combine(Path.GetDirectoryName(GetType(Global.UpdateSite.Site).Assembly.Location), "site")
    ReadOnly lists As String() = {"TV.ini", "Rad.ini", "Vid.ini"}
    ''' <summary>
    ''' Keyed by path relative to the program folder; values are the file contents from before the
    ''' test.
    ''' </summary>
    ReadOnly saved As Dictionary(Of String, String) = lists.Concat({"update/version.txt"}).ToDictionary(Function(n) n, Function(n) File.ReadAllText(Path.Combine(dir, n)))

    Function ShowUpdate(ByVal programVersion As String) As Global.brinera.UpdateForm
        ' The local version the update compares against the site's; the tests expect the site to
        ' offer v2.
        File.WriteAllText(Path.Combine(dir, "update/version.txt"), programVersion)
        ' Sends every request through the stub on port 8089, which answers for any host name.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:8089/")
        Dim listener = Global.UpdateSite.Site.Start("8089")
        Try
            Dim f As New Global.brinera.UpdateForm
            f.Show()
            ' "Complete." marks the end of the check; there is no timeout, so a stalled update
            ' hangs the test.
            Do Until f.Label1.Text.EndsWith("Complete.")
                Windows.Forms.Application.DoEvents()
            Loop
            Return f
        Finally
            ' Frees the port for the next test even if waiting throws; the returned form is still
            ' open, so callers dispose of it.
            listener.Close()
        End Try
    End Function

    <Fact>
    Public Sub NewerVersionOnSiteReplacesTheLists()
        Using f = ShowUpdate("1")
            Assert.Equal("Current Version: v1", f.Label2.Text)
            Assert.Equal("Available Version: v2", f.Label3.Text)
            Assert.EndsWith("Done.", f.Label4.Text)
        End Using
        For Each n In lists
            Assert.Equal(File.ReadAllText(Path.Combine(site, "update", n)), File.ReadAllText(Path.Combine(dir, n)))
        Next
    End Sub

    <Fact>
    Public Sub SameVersionOnSiteKeepsTheLists()
        Using f = ShowUpdate("2")
            Assert.Equal("Available Version: v2", f.Label3.Text)
            Assert.True(f.Label4.Visible)
            Assert.Equal("You Already Have The Latest Version.", f.Label4.Text)
        End Using
        For Each n In lists
            Assert.Equal(saved(n), File.ReadAllText(Path.Combine(dir, n)))
        Next
    End Sub

    <Fact>
    Public Sub FailedListDownloadKeepsTheListsAndTheVersion()
        Dim missing = Path.Combine(site, "update", "Rad.ini")
        ' The stub answers 404 for the missing file; the Finally puts it back for the other tests.
        File.Move(missing, missing & ".away")
        Try
            ShowUpdate("1").Dispose()
        Finally
            File.Move(missing & ".away", missing)
        End Try
        ' When one download fails, the version stays at "1" and no list is replaced, not even
        ' those fetched before the failure.
        Assert.Equal("1", File.ReadAllText(Path.Combine(dir, "update/version.txt")))
        For Each n In lists
            Assert.Equal(saved(n), File.ReadAllText(Path.Combine(dir, n)))
        Next
    End Sub

    ''' <summary>
    ''' Restores the captured files so later tests and runs start from the same state.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each n In saved.Keys
            File.WriteAllText(Path.Combine(dir, n), saved(n))
        Next
    End Sub
End Class
