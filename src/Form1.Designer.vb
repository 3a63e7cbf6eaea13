<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.FileName = New System.Windows.Forms.ColumnHeader
        Me.FileSize = New System.Windows.Forms.ColumnHeader
        Me.mnuMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExpTxtFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExpHtmlFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Button3 = New System.Windows.Forms.Button
        Me.imgPicBox = New System.Windows.Forms.PictureBox
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog
        Me.dlgSaveHtmlFile = New System.Windows.Forms.SaveFileDialog
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.mnuMenu.SuspendLayout()
        CType(Me.imgPicBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(158, 9)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(415, 20)
        Me.TextBox2.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(142, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Please Choose Directory To Search In"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 39)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(142, 21)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Search the 20 largest files"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FileName, Me.FileSize})
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(14, 70)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(558, 304)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'FileName
        '
        Me.FileName.Text = "FileName"
        Me.FileName.Width = 451
        '
        'FileSize
        '
        Me.FileSize.Text = "FileSize (KB)"
        Me.FileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FileSize.Width = 103
        '
        'mnuMenu
        '
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.mnuOpenFolder, Me.mnuExpTxtFile, Me.mnuExpHtmlFile})
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.ShowImageMargin = False
        Me.mnuMenu.Size = New System.Drawing.Size(160, 92)
        Me.mnuMenu.Text = "mnuMenu"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(159, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuOpenFolder
        '
        Me.mnuOpenFolder.Name = "mnuOpenFolder"
        Me.mnuOpenFolder.Size = New System.Drawing.Size(159, 22)
        Me.mnuOpenFolder.Text = "Open Folder"
        '
        'mnuExpTxtFile
        '
        Me.mnuExpTxtFile.Name = "mnuExpTxtFile"
        Me.mnuExpTxtFile.Size = New System.Drawing.Size(159, 22)
        Me.mnuExpTxtFile.Text = "Export all to txt file..."
        '
        'mnuExpHtmlFile
        '
        Me.mnuExpHtmlFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuExpHtmlFile.Name = "mnuExpHtmlFile"
        Me.mnuExpHtmlFile.Size = New System.Drawing.Size(159, 22)
        Me.mnuExpHtmlFile.Text = "Export all to html file..."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Bisque
        Me.ProgressBar1.Location = New System.Drawing.Point(193, 39)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(274, 21)
        Me.ProgressBar1.TabIndex = 6
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(473, 39)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(99, 21)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Terminate Search"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'imgPicBox
        '
        Me.imgPicBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.imgPicBox.Image = CType(resources.GetObject("imgPicBox.Image"), System.Drawing.Image)
        Me.imgPicBox.InitialImage = Nothing
        Me.imgPicBox.Location = New System.Drawing.Point(158, 40)
        Me.imgPicBox.Name = "imgPicBox"
        Me.imgPicBox.Size = New System.Drawing.Size(32, 21)
        Me.imgPicBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgPicBox.TabIndex = 8
        Me.imgPicBox.TabStop = False
        '
        'dlgSaveFile
        '
        Me.dlgSaveFile.Filter = "Txt Files|*.txt|All files|*.*"
        '
        'dlgSaveHtmlFile
        '
        Me.dlgSaveHtmlFile.Filter = "Html Files|*.html|All files|*.*"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.White
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkColor = System.Drawing.Color.White
        Me.LinkLabel1.Location = New System.Drawing.Point(240, 377)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(333, 13)
        Me.LinkLabel1.TabIndex = 9
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Database knowledge and support forum  http://www.sample-board.example "
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.White
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 395)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.imgPicBox)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "List Largest Files v1.0"
        Me.mnuMenu.ResumeLayout(False)
        CType(Me.imgPicBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents mnuExpTxtFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExpHtmlFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgPicBox As System.Windows.Forms.PictureBox
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgSaveHtmlFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
