''' <summary>
''' Checks for channel list updates when the form is shown by comparing a locally saved version
''' string with one downloaded from the update site. If they differ, three list files are fetched
''' into the update folder and then moved over the copies in the application folder. The downloaded
''' version file stays as the new local version unless a fetch fails.
''' </summary>
Public Class UpdateForm
    Dim appname = Form1.appname
    Dim rebrandsite = Form1.rebrandsite
    Private Sub UpdateForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim currentversion As String = "0"
        Dim availableversion As String = currentversion
        Dim dir = My.Application.Info.DirectoryPath
        Label4.Visible = False
        Me.Refresh()
        If My.Computer.FileSystem.FileExists(dir + "/update/version.txt") Then
            currentversion = My.Computer.FileSystem.ReadAllText(dir + "/update/version.txt")
            ' Deleting it lets the download below recreate it, and if that download fails no file
            ' remains, so the available version falls back to the current one.
            My.Computer.FileSystem.DeleteFile(dir + "/update/version.txt")
        End If
        Label2.Text = Label2.Text + currentversion
        Me.Refresh()
        Try
            ' A failure here only shows the error in the window title.
            My.Computer.Network.DownloadFile("http://www.channelupdates.example/update/version.txt", dir + "/update/version.txt")
        Catch ex As Exception
            Me.Text = ex.Message
        End Try
        If My.Computer.FileSystem.FileExists(dir + "/update/version.txt") Then
            availableversion = My.Computer.FileSystem.ReadAllText(dir + "/update/version.txt")
        Else
            ' With no local file and no download, both versions stay "0" and no update runs.
            availableversion = currentversion
        End If
        Label3.Text = Label3.Text + availableversion
        Label1.Text = "Checking For Channel List Updates...Complete."
        Me.Refresh()
        ' This is a plain string comparison, so any difference in content, including whitespace,
        ' counts as a new version.
        If currentversion <> availableversion Then
            Label4.Left = Label1.Left + 10
            Label4.Text = "Update Is Available...Downloading."
            Label4.Visible = True
            ' Leftover files are removed first because this DownloadFile call fails when the
            ' destination already exists.
            If My.Computer.FileSystem.FileExists(dir + "/update/TV.ini") Then
                My.Computer.FileSystem.DeleteFile(dir + "/update/TV.ini")
            End If
            If My.Computer.FileSystem.FileExists(dir + "/update/Rad.ini") Then
                My.Computer.FileSystem.DeleteFile(dir + "/update/Rad.ini")
            End If
            If My.Computer.FileSystem.FileExists(dir + "/update/Vid.ini") Then
                My.Computer.FileSystem.DeleteFile(dir + "/update/Vid.ini")
            End If
            Me.Refresh()
            Try
                Label4.Text = Label4.Text + "."
                Me.Refresh()
                My.Computer.Network.DownloadFile("http://www.channelupdates.example/update/TV.ini", dir + "/update/TV.ini")
                Label4.Text = Label4.Text + "."
                Me.Refresh()
                My.Computer.Network.DownloadFile("http://www.channelupdates.example/update/Rad.ini", dir + "/update/Rad.ini")
                Label4.Text = Label4.Text + "."
                Me.Refresh()
                My.Computer.Network.DownloadFile("http://www.channelupdates.example/update/Vid.ini", dir + "/update/Vid.ini")
                ' The moves happen only after all three downloads succeed and replace existing
                ' files, so a failed download leaves the application folder's lists untouched.
                My.Computer.FileSystem.MoveFile(dir + "/update/TV.ini", dir + "/TV.ini", True)
                My.Computer.FileSystem.MoveFile(dir + "/update/Rad.ini", dir + "/Rad.ini", True)
                My.Computer.FileSystem.MoveFile(dir + "/update/Vid.ini", dir + "/Vid.ini", True)
                Label4.Text = Label4.Text + "Done."
                Me.Refresh()
            Catch ex As Exception
                Me.Text = ex.Message
                ' Writing back the old version string makes the next run see a difference and try
                ' again.
                My.Computer.FileSystem.WriteAllText(dir + "/update/version.txt", currentversion, False)
            End Try
        Else
            Label4.Visible = True
        End If
        Me.Refresh()
    End Sub

    Private Sub UpdateForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
