''' <summary>
''' Parses a channel list file into Form1's tree view: a header line titles the window, then each
''' group line, count line and that many channel/value line pairs become a parent node with tagged
''' children.
''' </summary>
Public Module Functions
    Dim appname = Form1.appname
    Function FillTree(ByVal file As String)
        Dim line, value As String
        Dim count, i, cn As Integer
        Dim pn As String
        Dim channel As String
        Dim valid As Boolean = False
        pn = ""
        Form1.TreeView1.Nodes.Clear()
        Try
            FileOpen(1, file, OpenMode.Input)
            cn = 0
            pn = LineInput(1)
            ' Drops the first and last characters, so "[abc]" becomes "abc" and then "Abc".
            pn = pn.Substring(1, pn.Length - 2)
            pn = StrConv(pn, VbStrConv.ProperCase)

            Do While EOF(1) <> True
                line = LineInput(1)
                value = LineInput(1)
                Form1.TreeView1.Nodes.Add(line)
                i = 1
                count = Val(value)

                Do While i <= count
                    channel = LineInput(1)
                    value = LineInput(1)
                    ' cn indexes the group just added, because groups are appended in file order.
                    Form1.TreeView1.Nodes(cn).Nodes.Add(channel).Tag = value
                    i += 1
                Loop

                cn += 1
            Loop
            valid = True
            FileClose(1)
        Catch e As Exception
            FileClose(1)
            MsgBox("Error: " & e.Message & Chr(13))
        End Try
        Form1.Text = appname + " - " + pn
        Return valid
    End Function
End Module
