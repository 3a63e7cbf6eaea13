<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowFullFilenames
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtShowFullFilenames = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtShowFullFilenames
        '
        Me.txtShowFullFilenames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtShowFullFilenames.Multiline = True
        Me.txtShowFullFilenames.Name = "txtShowFullFilenames"
        Me.txtShowFullFilenames.ReadOnly = True
        Me.txtShowFullFilenames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtShowFullFilenames.WordWrap = False
        Me.txtShowFullFilenames.TabIndex = 0
        '
        'frmShowFullFilenames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 200)
        Me.Controls.Add(Me.txtShowFullFilenames)
        Me.Name = "frmShowFullFilenames"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Full File Names"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtShowFullFilenames As System.Windows.Forms.TextBox

End Class
