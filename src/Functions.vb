Public Module Functions
    Dim appname = Form1.appname
    Function FillTree(ByVal file As String)
        Dim line, une As String
        Dim wu, i, cn As Integer
        Dim pn As String
        Dim lne As String
        Dim valid As Boolean = False
        pn = ""
        Form1.TreeView1.Nodes.Clear()
        Try
            FileOpen(1, file, OpenMode.Input)
            cn = 0
            pn = LineInput(1)
            pn = pn.Substring(1, pn.Length - 2)
            pn = StrConv(pn, VbStrConv.ProperCase)

            Do While EOF(1) <> True
                line = LineInput(1)
                une = LineInput(1)
                Form1.TreeView1.Nodes.Add(line)
                i = 1
                wu = Val(une)

                Do While i <= wu
                    lne = LineInput(1)
                    une = LineInput(1)
                    Form1.TreeView1.Nodes(cn).Nodes.Add(lne).Tag = une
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
