''' <summary>
''' Checks the list's context menu, double click, folder browser, close prompt and exports through
''' the UI helpers. Most tests first run Search on a folder of two files, so all twenty rows are
''' filled before items are selected or exported. A dialog opened by a click is answered from
''' Answer's timer while that click is still running.
''' </summary>
Public Class ListTests

    ' Each test searches a folder of two files, so the list holds them and 18 blank rows.
    Private ReadOnly dir As String = Tree(1024, 2048)
    ''' <summary>
    ''' These are the paths as Put names them. The list puts the larger file first, so row 0 is
    ''' f2048.bin and row 1 is f1024.bin.
    ''' </summary>
    Private ReadOnly large As String = IO.Path.Combine(dir, "f2048.bin"), small As String = IO.Path.Combine(dir, "f1024.bin")

    <Fact>
    Public Sub OpenFolderHandsTheRowsFolderToExplorer()
        ' A recording explorer.exe first on PATH.
        Dim bin = Tree(), opened = IO.Path.Combine(bin, "opened")
        ' The stub is a shell script that writes its first argument to the opened file, so the
        ' test can read what the menu passed; echo adds the trailing line feed asserted below.
        IO.File.WriteAllText(IO.Path.Combine(bin, "explorer.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        ' Without the execute bit the script can't be started as explorer.exe.
        Process.Start("chmod", "+x " & IO.Path.Combine(bin, "explorer.exe")).WaitForExit()
        ' Prepending the stub's folder puts it ahead of any other explorer.exe on PATH.
        Environment.SetEnvironmentVariable("PATH", bin & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Using f = Search(dir)
            f.ListView1.Items(1).Selected = True
            f.mnuOpenFolder.PerformClick()
            ' The stub runs as a separate process, so the test waits until the file holds a
            ' non-empty line before reading it.
            Pump(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).Length > 0)
            ' The expected text is the row's folder with a trailing separator, then echo's line
            ' feed.
            Assert.Equal(dir & IO.Path.DirectorySeparatorChar & vbLf, IO.File.ReadAllText(opened))
        End Using
    End Sub

    <Fact>
    Public Sub ChooseFolderPutsTheChosenPathInTheBox()
        Using f = Open()
            f.FolderBrowserDialog1.SelectedPath = dir
            ' OK is clicked from the timer while Button1's click waits on the dialog, so the
            ' preset SelectedPath is what the dialog returns.
            Answer("OK", AddressOf f.Button1.PerformClick)
            Assert.Equal(dir, f.TextBox2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingDuringASearchAsksAndNoKeepsTheForm()
        Using f = Open()
            ' Two hundred files keep the scan running long enough for Close to arrive mid-search.
            f.TextBox2.Text = Tree(Enumerable.Range(1, 200).ToArray())
            f.Button2.PerformClick()
            ' Answering No must cancel the close; Answer returns the caption and the message
            ' joined by ": ".
            Assert.Equal("Close confirmation: A task is running... " & vbCrLf & " Are you sure?", Answer("No", AddressOf f.Close))
            Assert.True(f.Visible)
            ' Terminate stops the scan before the form is disposed.
            f.Button3.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickShowsTheSelectedFullNames()
        Using f = Search(dir)
            f.ListView1.Items(0).Selected = True
            f.ListView1.Items(1).Selected = True
            ' OnMouseDoubleClick is protected, so reflection raises the list's double click
            ' without a real mouse.
            GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ListView1, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
            Dim shown = ListLargestFiles.My.MyProject.Forms.frmShowFullFilenames
            Assert.True(shown.Visible)
            ' The selected full names come in row order, each ending in CRLF.
            Assert.Equal(large & vbCrLf & small & vbCrLf, shown.txtShowFullFilenames.Text)
            shown.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheSelectedNamesOnTheClipboard()
        Using f = Search(dir)
            f.ListView1.Items(0).Selected = True
            f.ListView1.Items(1).Selected = True
            f.mnuCopy.PerformClick()
            Assert.Equal(large & vbCrLf & small & vbCrLf, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub ExportTxtWritesEachRowAsNameAndSize()
        Dim file = IO.Path.Combine(Tree(), "list.txt")
        Using f = Search(dir)
            f.dlgSaveFile.FileName = file
            Answer("Save", AddressOf f.mnuExpTxtFile.PerformClick)
        End Using
        ' Each line is the name, two spaces, then the size in KiB to two places, so 2048 bytes
        ' gives 2.00. Each of the 18 blank rows gives just the two spaces.
        Assert.Equal({large & "  2.00", small & "  1.00"}.Concat(Enumerable.Repeat("  ", 18)), IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub ExportHtmlWritesTheFolderAndTheRowsLargestFirst()
        Dim file = IO.Path.Combine(Tree(), "list.html")
        Using f = Search(dir)
            f.dlgSaveHtmlFile.FileName = file
            Answer("Save", AddressOf f.mnuExpHtmlFile.PerformClick)
        End Using
        Dim page = IO.File.ReadAllText(file)
        Assert.Contains("Folder: " & dir & "</TD>", page)
        ' Only the name cells are left-aligned, so the matches are the twenty names in list order,
        ' with blank rows giving empty strings.
        Dim names = Text.RegularExpressions.Regex.Matches(page, "<TD align=""left"">(.*)</TD>").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value)
        Assert.Equal({large, small}.Concat(Enumerable.Repeat("", 18)), names)
    End Sub

End Class
