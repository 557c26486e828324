''' <summary>
''' Main window that shows a channel list in its tree. The TV, Radio and Video menu items each pass
''' FillTree a different .ini file from the program's folder. The Update item opens UpdateForm
''' modally, so this form waits until that dialog closes.
''' </summary>
Public Class Form1
    Public appname As String = "brinera"
    Public rebrandsite As String = "http://www.channelupdates.example"
    ''' <summary>
    ''' Folder of the running program; the list files are joined to it with a forward slash, which
    ''' Windows accepts as a path separator.
    ''' </summary>
    Dim dir = My.Application.Info.DirectoryPath

    Private Sub TVToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TVToolStripMenuItem.Click
        FillTree(dir + "/TV.ini")
    End Sub

    Private Sub RadioToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioToolStripMenuItem.Click
        FillTree(dir + "/Rad.ini")
    End Sub

    Private Sub VideoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoToolStripMenuItem.Click
        FillTree(dir + "/Vid.ini")
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Dim f As New UpdateForm
        f.ShowDialog()
    End Sub
End Class
