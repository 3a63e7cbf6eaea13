<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 on the test's own thread as a user would: the dialogs are modal, so they are
''' answered from a timer that runs inside their message loop.
''' </summary>
Friend Module UI

    ' Shows Form1's default instance, as the program's start does.
    Function Open() As ListLargestFiles.Form1
        Dim f = ListLargestFiles.My.MyProject.Forms.Form1
        f.Show()
        Return f
    End Function

    ' Each row as "name|size".
    Function Rows(f As ListLargestFiles.Form1) As String()
        Return f.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "|" & r.SubItems(1).Text.Trim()).ToArray()
    End Function

    Sub Pump(done As Func(Of Boolean))
        Dim limit = Now.AddSeconds(60)
        While Not done() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done())
    End Sub

    ' Runs action; the modal dialog it opens is answered with the button of that text. Returns
    ' the dialog's caption, or Nothing when none opened.
    Function Answer(button As String, action As Action) As String
        Dim caption As String = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Modal)
                                   If dlg Is Nothing Then Return
                                   t.Stop()
                                   caption = dlg.Text
                                   dlg.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                               End Sub
            t.Start()
            action()
        End Using
        Return caption
    End Function

    ' A new folder holding a file of each size, named f<size>.bin.
    Function Tree(ParamArray sizes() As Integer) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dir)
        For Each size In sizes
            IO.File.WriteAllBytes(IO.Path.Combine(dir, "f" & size & ".bin"), New Byte(size - 1) {})
        Next
        Return dir
    End Function

    Sub Search(f As ListLargestFiles.Form1, dir As String)
        f.TextBox2.Text = dir
        f.Button2.PerformClick()
        Pump(Function() f.Button2.Enabled)
    End Sub

End Module
