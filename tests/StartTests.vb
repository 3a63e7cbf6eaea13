''' <summary>
''' Runs the program's own start with no arguments and checks the main form's first state: its
''' title, twenty empty rows, the picture hidden and Terminate disabled.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTwentyEmptyRows()
        Dim app = ListLargestFiles.My.MyProject.Application
        Dim title As String = Nothing, rows As String() = Nothing
        Dim picture, terminate As Boolean
        Using t As New Timer With {.Interval = 100}
            ' Reads the main form once the program's own start shows it, then closes it.
            AddHandler t.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of ListLargestFiles.Form1).FirstOrDefault()
                                   ' Until the start has created and shown the form, each tick
                                   ' just waits for the next one.
                                   If f Is Nothing OrElse Not f.Visible Then Return
                                   t.Stop()
                                   title = f.Text : rows = UI.Rows(f)
                                   picture = f.imgPicBox.Visible : terminate = f.Button3.Enabled
                                   f.Close()
                               End Sub
            t.Start()
            ' Run blocks in the message loop until the tick closes the form.
            app.Run(New String() {})
        End Using
        Assert.Equal("List Largest Files v1.0", title)
        Assert.Equal(Enumerable.Repeat("|", 20), rows)
        Assert.False(picture)
        Assert.False(terminate)
    End Sub

End Class
