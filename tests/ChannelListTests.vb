Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test drives the one default Form1 from My.MyProject.Forms, so its title and tree carry over
''' from test to test; parallel test runs are turned off for this assembly.
''' </summary>
Public Class ChannelListTests
    <Fact>
    Public Sub StartShowsForm1WithItsMenu()
        Dim title As String = Nothing
        ' Runs each time the message loop goes idle: it waits until Form1 is visible, and the
        ' title check makes sure Radio is clicked only once; closing the form then ends the run.
        Dim onIdle As EventHandler = Sub()
                                         Dim f = Global.brinera.My.MyProject.Forms.Form1
                                         If Not f.Visible OrElse title IsNot Nothing Then Return
                                         f.RadioToolStripMenuItem.PerformClick()
                                         title = f.Text
                                         f.Close()
                                     End Sub
        AddHandler Windows.Forms.Application.Idle, onIdle
        Try
            ' Blocks in the application's message loop until the idle handler closes Form1.
            Global.brinera.My.MyProject.Application.Run(New String() {})
        Finally
            RemoveHandler Windows.Forms.Application.Idle, onIdle
        End Try
        Assert.Equal("brinera - Radio Stations", title)
    End Sub

    <Fact>
    Public Sub TVItemFillsTreeFromTVIniInProgramFolder()
        Dim f = Global.brinera.My.MyProject.Forms.Form1
        f.TVToolStripMenuItem.PerformClick()
        Assert.Equal("brinera - Tv Channels", f.Text)
        ' Top-level nodes are the categories of TV.ini, in file order; each child is a channel
        ' whose Tag holds its stream URL.
        Assert.Equal({"News", "Sports", "Kids"}, From n In f.TreeView1.Nodes.Cast(Of Windows.Forms.TreeNode)() Select n.Text)
        Assert.Equal(3, f.TreeView1.Nodes(0).Nodes.Count)
        Assert.Equal("Cartoon Time", f.TreeView1.Nodes(2).Nodes(0).Text)
        Assert.Equal("http://stream.cartoontime.example/live", f.TreeView1.Nodes(2).Nodes(0).Tag)
    End Sub

    <Fact>
    Public Sub FillTreeKeepsEmptyCategoryAndShowsListNameInProperCase()
        Dim file = Path.GetTempFileName()
        ' Each category is a name line, then a count line, then that many pairs of channel name
        ' and URL. "Empty" with a count of 0 must still get a node, and "Full" with a count of 1
        ' takes "One" and its URL.
        IO.File.WriteAllText(file, "[my OWN list]" & vbLf & "Empty" & vbLf & "0" & vbLf & "Full" & vbLf & "1" & vbLf & "One" & vbLf & "http://one.example/" & vbLf)
        Try
            Global.brinera.FillTree(file)
        Finally
            IO.File.Delete(file)
        End Try
        Dim tree = Global.brinera.My.MyProject.Forms.Form1.TreeView1
        ' The bracketed header "[my OWN list]" is expected to appear after the program name as "My
        ' Own List".
        Assert.Equal("brinera - My Own List", Global.brinera.My.MyProject.Forms.Form1.Text)
        Assert.Equal(2, tree.Nodes.Count)
        Assert.Equal(0, tree.Nodes(0).Nodes.Count)
        Assert.Equal("One", tree.Nodes(1).Nodes(0).Text)
        Assert.Equal("http://one.example/", tree.Nodes(1).Nodes(0).Tag)
    End Sub

    <Fact>
    Public Sub ListAfterATruncatedOneStillOpens()
        Dim file = Path.GetTempFileName()
        ' The count says 2, but only one channel follows, so the file ends partway through the
        ' category.
        IO.File.WriteAllText(file, "[cut]" & vbLf & "News" & vbLf & "2" & vbLf & "One" & vbLf & "http://one.example/" & vbLf)
        Dim boxes = 0
        ' Closes every window other than Form1 that shows up while idle, such as a message box, so
        ' the test doesn't stall waiting on it, and counts how many there were.
        Dim onIdle As EventHandler = Sub()
                                         For Each box In Windows.Forms.Application.OpenForms.OfType(Of Windows.Forms.Form)().Where(Function(w) TypeOf w IsNot Global.brinera.Form1).ToList()
                                             boxes += 1
                                             box.Close()
                                         Next
                                     End Sub
        AddHandler Windows.Forms.Application.Idle, onIdle
        Dim f = Global.brinera.My.MyProject.Forms.Form1
        Try
            Global.brinera.FillTree(file)
            f.TVToolStripMenuItem.PerformClick()
        Finally
            RemoveHandler Windows.Forms.Application.Idle, onIdle
            IO.File.Delete(file)
        End Try
        ' Exactly one such window is expected, and the TV list loaded afterwards must replace the
        ' tree with its three categories.
        Assert.Equal(1, boxes)
        Assert.Equal("brinera - Tv Channels", f.Text)
        Assert.Equal(3, f.TreeView1.Nodes.Count)
    End Sub
End Class
