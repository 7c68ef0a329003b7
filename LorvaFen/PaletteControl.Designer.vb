<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaletteControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.contextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.contextCopyHEX = New System.Windows.Forms.ToolStripMenuItem
        Me.contextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'contextMenu
        '
        Me.contextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.contextCopyHEX})
        Me.contextMenu.Name = "contextMenu"
        Me.contextMenu.Size = New System.Drawing.Size(183, 26)
        '
        'contextCopyHEX
        '
        Me.contextCopyHEX.Name = "contextCopyHEX"
        Me.contextCopyHEX.Size = New System.Drawing.Size(182, 22)
        Me.contextCopyHEX.Text = "Copy HEX to Clipboard"
        '
        'PaletteControl
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Name = "PaletteControl"
        Me.contextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents contextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents contextCopyHEX As System.Windows.Forms.ToolStripMenuItem

End Class
