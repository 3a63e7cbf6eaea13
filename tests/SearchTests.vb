Public Class SearchTests

    <Fact>
    Public Sub SearchListsTheTwentyLargestLargestFirst()
        Dim dir = Tree(1536000), d = dir, expected As New List(Of String)
        ' Files of 1000 to 20000 bytes, each a folder deeper, so the scan meets them smallest
        ' first, after the big one: the order in which a stale minimum slot loses a file.
        For size = 1000 To 20000 Step 1000
            d = IO.Path.Combine(d, "d")
            expected.Insert(0, Put(d, size) & "|" & (size / 1024).ToString("0.00"))
        Next
        Using f = Search(dir)
            Assert.Equal({IO.Path.Combine(dir, "f1536000.bin|1500.00")}.Concat(expected.Take(19)), Rows(f))
            Assert.Equal(100, f.ProgressBar1.Value)
            Assert.False(f.imgPicBox.Visible)
            Assert.False(f.Button3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SearchListsFilesOf2GBLeavesRowsBlankAndNeverListsEmptyFiles()
        Dim dir = Tree(0, 1024, 2048)
        ' 2 GiB, one byte past what an Integer holds; sparse, so it takes no room on disk.
        Using big = IO.File.Create(IO.Path.Combine(dir, "big.bin"))
            big.SetLength(2147483648L)
        End Using
        Using f = Search(dir)
            Dim expected = {IO.Path.Combine(dir, "big.bin|2097152.00"), IO.Path.Combine(dir, "f2048.bin|2.00"), IO.Path.Combine(dir, "f1024.bin|1.00")}.Concat(Enumerable.Repeat("|", 17))
            Assert.Equal(expected, Rows(f))
        End Using
    End Sub

    <Fact>
    Public Sub SearchShowsAnErrorThatEndsTheScanAndSetsTheButtonsBack()
        ' Past the longest path the system takes, a folder can't be listed. GNU mkdir -p makes
        ' it one folder at a time.
        Dim dir = Tree(1024)
        Process.Start("mkdir", "-p " & dir & String.Concat(Enumerable.Repeat("/" & New String("d"c, 200), 21))).WaitForExit()
        Dim f As ListLargestFiles.Form1 = Nothing
        Dim shown = Answer("OK", Sub() f = Search(dir))
        Using f
            Assert.StartsWith("Error!: ", shown)
            Assert.False(f.imgPicBox.Visible)
            Assert.False(f.Button3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SearchRefusesAnEmptyBoxAndAMissingFolderAfterClearingTheList()
        Dim dir = Tree(1024)
        Using f = Search(dir)
            f.TextBox2.Text = ""
            Assert.Equal("Error!: Please choose a directory to search in", Answer("OK", AddressOf f.Button2.PerformClick))
            Assert.Equal(Enumerable.Repeat("|", 20), Rows(f))
            f.TextBox2.Text = IO.Path.Combine(dir, "missing")
            Assert.Equal("Error!: The directory you've choosen doesn't exist.", Answer("OK", AddressOf f.Button2.PerformClick))
            Assert.True(f.Button2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TerminateEndsARunningSearch()
        Using f = Open()
            f.TextBox2.Text = Tree(Enumerable.Range(1, 200).ToArray())
            f.Button2.PerformClick()
            Assert.True(f.imgPicBox.Visible)
            Assert.False(f.Button2.Enabled)
            f.Button3.PerformClick()
            Assert.True(f.Button2.Enabled)
            Assert.False(f.Button3.Enabled)
            Assert.False(f.imgPicBox.Visible)
            ' An ended scan never reaches the end that sets the bar to 100.
            Dim wait = Now.AddSeconds(2)
            Pump(Function() Now > wait)
            Assert.True(f.ProgressBar1.Value < 100)
        End Using
    End Sub

End Class
