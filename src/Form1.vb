' Lets the user pick a folder, scans its whole tree on a background thread and keeps the largest
' files found in the slots of g_arr_Files, numbered 1 to g_NumOfFilesToShow, which ListView1 shows
' one row per slot. Button2 clears the slots and starts the scan. BackgroundProcess overwrites the
' smallest slot, tracked by g_MinVal and g_MinValIdx, whenever a larger file turns up, and hands
' each redraw to the form's thread. ShowItems sorts the slots largest first and rewrites rows.
' Button3, or closing the form, aborts the scan. The context menu and export handlers read the
' same slots. Form1_Load must create the rows first, since ShowItems reaches row i - 1 for slot i.
Option Explicit On

Imports System.Threading
Imports System.IO


Public Class Form1
    ''' <summary>
    ''' Replaced by Button2_Click on each start; Button3_Click aborts it and waits for it to end.
    ''' </summary>
    Private MyThread As System.Threading.Thread

    ''' <summary>
    ''' Only OK changes TextBox2; a cancelled dialog keeps the previous path.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Result As DialogResult = FolderBrowserDialog1.ShowDialog()

        If Result = DialogResult.OK Then
            TextBox2.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The slots are cleared before the checks below, so even a refused start empties the list.
        ' InitData blanks every name, and ShowItems then rewrites each row whose text no longer
        ' matches.
        Call InitData()
        Call ShowItems()
        ProgressBar1.Value = 0

        If TextBox2.Text.Length = 0 Then
            MsgBox("Please choose a directory to search in", MsgBoxStyle.Exclamation, "Error!")
            Exit Sub
        End If

        Dim MyFolderAsDirectory As New DirectoryInfo(TextBox2.Text)

        If Not MyFolderAsDirectory.Exists Then
            MsgBox("The directory you've choosen doesn't exist.", MsgBoxStyle.Exclamation, "Error!")
            Exit Sub
        End If

        ' The comparison is on the exact text, so only the string C:\ itself is refused here.
        If TextBox2.Text = "C:\" Then
            MsgBox("Please choose some subdirectory of C:\", MsgBoxStyle.Exclamation, "Error!")
            Exit Sub
        End If

        imgPicBox.Visible = True
        ' While a scan runs Button2 stays disabled; Form1_FormClosing reads that as the sign that
        ' a scan is active.
        Button2.Enabled = False
        Button3.Enabled = True

        ' A new thread is made for each scan; the worker reads the folder from TextBox2 itself.
        MyThread = New Thread(New ThreadStart(AddressOf BackgroundProcess))
        MyThread.Start()

    End Sub

    Private Sub BackgroundProcess()

        Try
            Dim MyFolder As DirectoryInfo = New DirectoryInfo(TextBox2.Text)

            ' The files of the whole tree are listed once and counted, so the loop below can give
            ' a percentage of that same list.
            Dim AllFiles As FileInfo() = MyFolder.GetFiles("*.*", SearchOption.AllDirectories)
            Dim TotalNumOfFiles As Long = AllFiles.Length
            Dim CounterOfFiles As Long = 0, i As Integer

            For Each file As FileInfo In AllFiles
                CounterOfFiles += 1

                ' The test is strictly greater, so a file equal to the current smallest size does
                ' not displace it, and since g_MinVal starts at 0 a zero-byte file never enters.
                ' With all slots empty, a 100-byte file goes to slot 1; ShowItems keeps it there
                ' as the largest, and the rescan finds size 0 first in slot 2.
                If file.Length > g_MinVal Then
                    g_arr_Files(g_MinValIdx).FileName = file.FullName
                    g_arr_Files(g_MinValIdx).FileSize = file.Length
                    ' The controls are only touched on the form's own thread. ShowItems sorts the
                    ' slots before the rescan below, so g_MinValIdx points at the smallest slot
                    ' as sorted.
                    Me.Invoke(New MethodInvoker(Sub()
                                                    Call ShowItems()
                                                    ' The product is divided as a Double and converted
                                                    ' to the Integer the bar takes; 3 of 7 files gives
                                                    ' 300 / 7 = 42.86, shown as 43. The bar moves only
                                                    ' when a file enters the list.
                                                    ProgressBar1.Value = CounterOfFiles * 100 / TotalNumOfFiles
                                                End Sub))
                    g_MinVal = g_arr_Files(1).FileSize : g_MinValIdx = 1

                    ' Rescan all slots from slot 1. This sets g_MinVal to the smallest size held
                    ' and g_MinValIdx to the first slot holding it. With slot sizes 900, 500, 300,
                    ' a 400-byte file replaces the 300 in slot 3, and the rescan finds 400 in slot
                    ' 3.
                    For i = 2 To g_NumOfFilesToShow
                        If g_arr_Files(i).FileSize < g_MinVal Then g_MinVal = g_arr_Files(i).FileSize : g_MinValIdx = i
                    Next
                End If

            Next

            Me.Invoke(New MethodInvoker(Sub()
                                            imgPicBox.Visible = False
                                            Button2.Enabled = True
                                            Button3.Enabled = False
                                            ' Set to 100 at the end because the bar is updated
                                            ' only when a file enters the list, not for every
                                            ' file.
                                            ProgressBar1.Value = 100
                                        End Sub))

        Catch ex As ThreadAbortException
            ' Terminate Search sets the controls back itself.
        Catch ex As Exception
            ' The scan ends at the first error, a folder that can't be read for one: it is shown,
            ' and the controls are set back as at the end of a scan.
            Me.Invoke(New MethodInvoker(Sub()
                                            imgPicBox.Visible = False
                                            Button2.Enabled = True
                                            Button3.Enabled = False
                                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error!")
                                        End Sub))
        End Try

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Button2.Enabled = False Then
            ' No is the default button; answering No cancels the close and leaves the scan
            ' running.
            If MessageBox.Show("A task is running... " & vbCrLf & " Are you sure?", "Close confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button2) = DialogResult.No Then e.Cancel = True
            If e.Cancel Then Exit Sub
            ' Yes stops the scan, as Terminate Search does.
            Call Button3_Click(sender, e)
        End If

        ' Runs on every close, whether or not a scan was running, and sorts and redraws the list
        ' one last time.
        Call ShowItems()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim MyListItem As ListViewItem
        Dim i As Integer
        imgPicBox.Visible = False

        ' Init with empty values
        For i = 1 To g_NumOfFilesToShow

            g_arr_Files(i).FileName = ""
            g_arr_Files(i).FileSize = 0

            MyListItem = Me.ListView1.Items.Insert(0, g_arr_Files(i).FileName)    ' Add 20 rows
            ' FileSize was just set to 0, so this branch adds the blank subitem.
            If g_arr_Files(i).FileSize = 0 Then
                MyListItem.SubItems.Add(" ")
            Else
                MyListItem.SubItems.Add(g_arr_Files(i).FileSize)
            End If

        Next

        g_MinVal = 0 : g_MinValIdx = 1

    End Sub

    ''' <summary>
    ''' The sort compares every slot i with every slot k and swaps when slot i is larger, which
    ''' leaves the slots largest first: sizes 3, 1, 2 become 1, 3, 2, then 3, 1, 2, then 3, 2, 1.
    ''' Equal sizes are not swapped.
    ''' </summary>
    Private Sub ShowItems()

        Dim i, k As Integer
        Dim tmpVal As Long = 0
        Dim tmpFileName As String = ""
        Dim HowBig As Double = 0
        Dim tmpHowBig As String = ""

        ' Sort by size
        For i = 1 To g_NumOfFilesToShow
            For k = 1 To g_NumOfFilesToShow

                If g_arr_Files(i).FileSize > g_arr_Files(k).FileSize Then
                    tmpVal = g_arr_Files(i).FileSize : tmpFileName = g_arr_Files(i).FileName
                    g_arr_Files(i).FileSize = g_arr_Files(k).FileSize : g_arr_Files(i).FileName = g_arr_Files(k).FileName
                    g_arr_Files(k).FileSize = tmpVal : g_arr_Files(k).FileName = tmpFileName
                End If

            Next
        Next

        ' Refresh listview
        For i = 1 To g_NumOfFilesToShow
            ' A row is rewritten only when its name differs from its slot's name. Its size text
            ' changes together with the name, so a row that keeps its name keeps its old size
            ' text.
            If String.Compare(ListView1.Items(i - 1).Text, g_arr_Files(i).FileName) <> 0 Then
                ListView1.Items(i - 1).Text = g_arr_Files(i).FileName
                ' Sizes are shown in kilobytes with two decimals, so 1536 bytes gives 1.50, with
                ' the current culture's decimal separator.
                HowBig = g_arr_Files(i).FileSize / 1024
                tmpHowBig = HowBig.ToString("0.00")
                ' An empty slot gets a blank size instead of 0.00.
                If g_arr_Files(i).FileName.Length > 0 Then
                    ListView1.Items(i - 1).SubItems.Item(1).Text = tmpHowBig
                Else
                    ListView1.Items(i - 1).SubItems.Item(1).Text = ""
                End If
            End If
        Next

    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick

        ' Each selected row's text, which is a file's full path, is joined one per line and shown
        ' in frmShowFullFilenames.
        Dim ListViewItem As ListViewItem
        Dim mySelectedItems As String = ""
        For Each ListViewItem In ListView1.SelectedItems()
            mySelectedItems = mySelectedItems & ListViewItem.Text & vbCrLf
        Next
        frmShowFullFilenames.txtShowFullFilenames.Text = mySelectedItems
        frmShowFullFilenames.Show()

    End Sub

    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp

        ' Only the right button opens the menu, placed at the cursor position within ListView1.
        If e.Button = MouseButtons.Right Then
            mnuMenu.Show(ListView1, New Point(e.X, e.Y))
        End If

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        ' Builds the same text as the double-click handler, a line break after each selected path,
        ' and puts it on the clipboard.
        Dim ListViewItem As ListViewItem
        Dim mySelectedItems As String = ""
        For Each ListViewItem In ListView1.SelectedItems()
            mySelectedItems = mySelectedItems & ListViewItem.Text & vbCrLf
        Next
        Clipboard.SetDataObject(mySelectedItems)

    End Sub

    ''' <summary>
    ''' Resets the slots as Form1_Load does, without touching the list rows. With g_MinVal at 0 and
    ''' g_MinValIdx at 1, the first non-empty file goes to slot 1.
    ''' </summary>
    Private Sub InitData()

        Dim i As Integer
        For i = 1 To g_NumOfFilesToShow
            g_arr_Files(i).FileName = ""
            g_arr_Files(i).FileSize = 0
        Next
        g_MinVal = 0 : g_MinValIdx = 1

    End Sub

    Private Sub mnuOpenFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenFolder.Click

        Dim txtFilename As String = ""

        ' Acts only when exactly one row is selected; with none or several, nothing is opened.
        If ListView1.SelectedItems.Count = 1 Then
            txtFilename = ListView1.SelectedItems.Item(0).Text
            ' Keeps the path up to and including the last directory separator (the backslash on
            ' Windows), so D:\a\b.txt gives D:\a\. With no separator the result is empty and
            ' nothing is opened.
            txtFilename = Strings.Left(txtFilename, InStrRev(txtFilename, Path.DirectorySeparatorChar))
            If txtFilename.Length > 0 Then System.Diagnostics.Process.Start("explorer.exe", ControlChars.Quote & txtFilename & ControlChars.Quote)

        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Join blocks the form's thread until the worker has ended; its ThreadAbortException
        ' handler changes no controls, so the buttons and picture are reset here after the thread
        ' is gone.
        If MyThread.IsAlive Then
            MyThread.Abort()
            MyThread.Join()
        End If
        Button3.Enabled = False
        Button2.Enabled = True
        imgPicBox.Visible = False

    End Sub

    ''' <summary>
    ''' Writes every slot in slot order, which is the sorted order once ShowItems has run, as the
    ''' name, two spaces and the size in kilobytes. An empty slot still writes a line, holding only
    ''' the two spaces. File.CreateText replaces any existing file.
    ''' </summary>
    Private Sub mnuExpTxtFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExpTxtFile.Click

        Dim txtFilename As String = ""
        Dim i As Integer
        Dim Result As DialogResult
        Dim objWriter As StreamWriter
        Dim HowBig As Double = 0
        Dim tmpHowBig As String = ""

        Result = dlgSaveFile.ShowDialog()
        If Result = DialogResult.OK Then
            txtFilename = dlgSaveFile.FileName
            objWriter = File.CreateText(txtFilename)
            For i = 1 To g_NumOfFilesToShow
                HowBig = g_arr_Files(i).FileSize / 1024
                tmpHowBig = HowBig.ToString("0.00")

                If g_arr_Files(i).FileName.Length = 0 Then tmpHowBig = ""
                objWriter.WriteLine(g_arr_Files(i).FileName & "  " & tmpHowBig)
            Next
            objWriter.Close()
        End If

    End Sub

    ''' <summary>
    ''' Writes the same slots and size text as the text export, as rows of an HTML table, under a
    ''' header with the current date and time and the folder as it then reads in TextBox2, which may
    ''' differ from the folder scanned if the text was edited afterwards.
    ''' </summary>
    Private Sub mnuExpHtmlFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExpHtmlFile.Click

        Dim txtFilename As String = ""
        Dim i As Integer
        Dim Result As DialogResult
        Dim objWriter As StreamWriter
        Dim HowBig As Double = 0
        Dim tmpHowBig As String = ""

        Result = dlgSaveHtmlFile.ShowDialog()

        If Result = DialogResult.OK Then
            txtFilename = dlgSaveHtmlFile.FileName
            objWriter = File.CreateText(txtFilename)

            objWriter.WriteLine("<HTML>")
            objWriter.WriteLine("<HEAD>")
            objWriter.WriteLine("<TITLE>List 20 Largest Files</TITLE>")
            objWriter.WriteLine("<META name=""GENERATOR"" content=""www.sample-board.example"">")
            objWriter.WriteLine("<META name=""Author"" content=""Jane Sample"">")
            objWriter.WriteLine("<STYLE type=""text/css"">")
            objWriter.WriteLine("table.tabular_")
            objWriter.WriteLine("{")
            objWriter.WriteLine("Color: #000000;")
            objWriter.WriteLine("Border-style: None;")
            objWriter.WriteLine("Width: 100%;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("table.form_")
            objWriter.WriteLine("{")
            objWriter.WriteLine("Color: #000000;")
            objWriter.WriteLine("Border-style: None;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("table.title_, td.title_")
            objWriter.WriteLine("{")
            objWriter.WriteLine("Background: #F0F0F0;")
            objWriter.WriteLine("Color: #000000;")
            objWriter.WriteLine("Border-style: Solid;")
            objWriter.WriteLine("Border-width: 1px;")
            objWriter.WriteLine("Border-Color: #C0C0C0;")
            objWriter.WriteLine("Padding: 1px;")
            objWriter.WriteLine("Font-size: 12pt;")
            objWriter.WriteLine("Font-weight: Bold;")
            objWriter.WriteLine("Font-style: Italic;")
            objWriter.WriteLine("Text-align: Center;")
            objWriter.WriteLine("Width: 100%;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("table.variables_, td.variables_")
            objWriter.WriteLine("{")
            objWriter.WriteLine("Background: #F0F0F0;")
            objWriter.WriteLine("Color: #000000;")
            objWriter.WriteLine("Border-style: None;")
            objWriter.WriteLine("Font-size: 8pt;")
            objWriter.WriteLine("Font-weight: Bold;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("td")
            objWriter.WriteLine("{")
            objWriter.WriteLine("Background: #F4F4F4;")
            objWriter.WriteLine("Color: #000000;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("th")
            objWriter.WriteLine("{")
            objWriter.WriteLine("Background: #E0E0E0;")
            objWriter.WriteLine("Color: #000000;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("p.pagebreak_")
            objWriter.WriteLine("{")
            objWriter.WriteLine("page-break-before: always;")
            objWriter.WriteLine("}")
            objWriter.WriteLine("</STYLE>")
            objWriter.WriteLine("</HEAD>")
            objWriter.WriteLine("<BODY bgColor=#FFFFFF leftmargin=0 topmargin=0>")
            objWriter.WriteLine("<TABLE class=""title_"">")
            objWriter.WriteLine("<TR>")
            objWriter.WriteLine("<TD class=""title_"">List 20 Largest Files</TD>")
            objWriter.WriteLine("</TR>")
            objWriter.WriteLine("</TABLE>")
            objWriter.WriteLine("<TABLE class=""variables_"">")
            objWriter.WriteLine("<TR>")
            ' The current culture decides the date and time format.
            objWriter.WriteLine("<TD class=""variables_"">Date and Time: " & DateAndTime.Now.ToString & "</TD>")
            objWriter.WriteLine("</TR>")
            objWriter.WriteLine("<TR>")
            objWriter.WriteLine("<TD class=""variables_"">Folder: " & TextBox2.Text & "</TD>")
            objWriter.WriteLine("</TR>")
            objWriter.WriteLine("</TABLE>")
            objWriter.WriteLine("<TABLE class=""tabular_"">")
            objWriter.WriteLine("<TR>")
            objWriter.WriteLine("<TH align=""left"">File Name</TH>")
            objWriter.WriteLine("<TH align=""right"">Size</TH>")
            objWriter.WriteLine("</TR>")

            For i = 1 To g_NumOfFilesToShow
                HowBig = g_arr_Files(i).FileSize / 1024
                tmpHowBig = HowBig.ToString("0.00")

                If g_arr_Files(i).FileName.Length = 0 Then tmpHowBig = ""
                objWriter.WriteLine("<TR>")
                objWriter.WriteLine("<TD align=""left"">" & g_arr_Files(i).FileName & "</TD>")
                objWriter.WriteLine("<TD align=""right"">" & tmpHowBig & "</TD>")
                objWriter.WriteLine("</TR>")
            Next

            objWriter.WriteLine("</TABLE>")
            objWriter.WriteLine("</BODY>")
            objWriter.WriteLine("</HTML>")

            objWriter.Close()
        End If

    End Sub

    ''' <summary>
    ''' Passes the address to the shell, which opens it with the default handler for web links.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        System.Diagnostics.Process.Start("http://www.sample-board.example")

    End Sub
End Class
