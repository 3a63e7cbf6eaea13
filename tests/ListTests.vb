Public Class ListTests

    ' Each test searches a folder of two files, so the list holds them and 18 blank rows.
    Private ReadOnly dir As String = Tree(1024, 2048)
    Private ReadOnly large As String = IO.Path.Combine(dir, "f2048.bin"), small As String = IO.Path.Combine(dir, "f1024.bin")

    Private Function Searched() As ListLargestFiles.Form1
        Dim f = Open()
        Search(f, dir)
        Return f
    End Function

    <Fact>
    Public Sub OpenFolderHandsTheRowsFolderToExplorer()
        ' A recording explorer.exe first on PATH.
        Dim bin = Tree(), opened = IO.Path.Combine(bin, "opened")
        IO.File.WriteAllText(IO.Path.Combine(bin, "explorer.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(bin, "explorer.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Using f = Searched()
            f.ListView1.Items(1).Selected = True
            f.mnuOpenFolder.PerformClick()
            Pump(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).Length > 0)
            Assert.Equal(dir & IO.Path.DirectorySeparatorChar & vbLf, IO.File.ReadAllText(opened))
        End Using
    End Sub

End Class
