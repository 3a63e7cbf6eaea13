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
    ' "caption: message" as the dialog shows it, or Nothing when none opened.
    Function Answer(button As String, action As Action) As String
        Dim caption As String = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Modal)
                                   If dlg Is Nothing Then Return
                                   t.Stop()
                                   Dim message = dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   caption = dlg.Text & ": " & message?.GetValue(dlg)
                                   dlg.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                               End Sub
            t.Start()
            action()
        End Using
        Return caption
    End Function

    ' A new folder holding a file of each size.
    Function Tree(ParamArray sizes() As Integer) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dir)
        For Each size In sizes
            Put(dir, size)
        Next
        Return dir
    End Function

    ' Writes a file of that size into dir, named f<size>.bin, and returns its path.
    Function Put(dir As String, size As Integer) As String
        IO.Directory.CreateDirectory(dir)
        Dim file = IO.Path.Combine(dir, "f" & size & ".bin")
        IO.File.WriteAllBytes(file, New Byte(size - 1) {})
        Return file
    End Function

    ' Opens Form1 and searches dir to the end. A control touched off the form's thread throws.
    Function Search(dir As String) As ListLargestFiles.Form1
        Control.CheckForIllegalCrossThreadCalls = True
        Dim f = Open()
        f.TextBox2.Text = dir
        f.Button2.PerformClick()
        Pump(Function() f.Button2.Enabled)
        Return f
    End Function

End Module
