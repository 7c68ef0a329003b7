<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaletteControl_new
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
        Me.components = New System.ComponentModel.Container()
        Me.ctxCellList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxLockAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxUnlockAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCopyHEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPasteHEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSetLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxLayout4Patch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxLayout16Patch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSlim = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxHuge = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnDuoColors = New System.Windows.Forms.Panel()
        Me.pnColor2 = New System.Windows.Forms.Panel()
        Me.ctxDuoColor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxDuo_PickColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxDuo_CopyHEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxDuo_PasteHEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxDuo_Properties = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnColor1 = New System.Windows.Forms.Panel()
        Me.ctxCellList.SuspendLayout()
        Me.pnDuoColors.SuspendLayout()
        Me.ctxDuoColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctxCellList
        '
        Me.ctxCellList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxLock, Me.ctxLockAll, Me.ctxUnlockAll, Me.ToolStripMenuItem2, Me.ctxCopyHEX, Me.ctxPasteHEX, Me.ToolStripMenuItem1, Me.ctxSaveAs, Me.ctxProperties, Me.ctxSetLayout})
        Me.ctxCellList.Name = "ctxCellList"
        Me.ctxCellList.ShowImageMargin = False
        Me.ctxCellList.Size = New System.Drawing.Size(155, 192)
        '
        'ctxLock
        '
        Me.ctxLock.Name = "ctxLock"
        Me.ctxLock.ShortcutKeyDisplayString = "Ctrl-Click"
        Me.ctxLock.Size = New System.Drawing.Size(154, 22)
        Me.ctxLock.Text = "Lock/Unlock"
        '
        'ctxLockAll
        '
        Me.ctxLockAll.Name = "ctxLockAll"
        Me.ctxLockAll.ShortcutKeyDisplayString = ""
        Me.ctxLockAll.Size = New System.Drawing.Size(154, 22)
        Me.ctxLockAll.Text = "Lock All"
        '
        'ctxUnlockAll
        '
        Me.ctxUnlockAll.Name = "ctxUnlockAll"
        Me.ctxUnlockAll.Size = New System.Drawing.Size(154, 22)
        Me.ctxUnlockAll.Text = "Unlock All"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(151, 6)
        '
        'ctxCopyHEX
        '
        Me.ctxCopyHEX.Name = "ctxCopyHEX"
        Me.ctxCopyHEX.ShortcutKeyDisplayString = ""
        Me.ctxCopyHEX.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ctxCopyHEX.Size = New System.Drawing.Size(154, 22)
        Me.ctxCopyHEX.Text = "Copy HEX"
        '
        'ctxPasteHEX
        '
        Me.ctxPasteHEX.Name = "ctxPasteHEX"
        Me.ctxPasteHEX.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ctxPasteHEX.Size = New System.Drawing.Size(154, 22)
        Me.ctxPasteHEX.Text = "Paste HEX"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(151, 6)
        '
        'ctxSaveAs
        '
        Me.ctxSaveAs.Name = "ctxSaveAs"
        Me.ctxSaveAs.Size = New System.Drawing.Size(154, 22)
        Me.ctxSaveAs.Text = "Save As..."
        Me.ctxSaveAs.Visible = False
        '
        'ctxProperties
        '
        Me.ctxProperties.Name = "ctxProperties"
        Me.ctxProperties.Size = New System.Drawing.Size(154, 22)
        Me.ctxProperties.Text = "Properties"
        '
        'ctxSetLayout
        '
        Me.ctxSetLayout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxLayout4Patch, Me.ctxLayout16Patch, Me.ctxSlim, Me.ctxNormal, Me.ctxHuge, Me.ctxCustom})
        Me.ctxSetLayout.Name = "ctxSetLayout"
        Me.ctxSetLayout.Size = New System.Drawing.Size(154, 22)
        Me.ctxSetLayout.Text = "Set Layout"
        Me.ctxSetLayout.Visible = False
        '
        'ctxLayout4Patch
        '
        Me.ctxLayout4Patch.Name = "ctxLayout4Patch"
        Me.ctxLayout4Patch.Size = New System.Drawing.Size(117, 22)
        Me.ctxLayout4Patch.Text = "4-Patch"
        '
        'ctxLayout16Patch
        '
        Me.ctxLayout16Patch.Name = "ctxLayout16Patch"
        Me.ctxLayout16Patch.Size = New System.Drawing.Size(117, 22)
        Me.ctxLayout16Patch.Text = "16-Patch"
        '
        'ctxSlim
        '
        Me.ctxSlim.Name = "ctxSlim"
        Me.ctxSlim.Size = New System.Drawing.Size(117, 22)
        Me.ctxSlim.Text = "Slim"
        '
        'ctxNormal
        '
        Me.ctxNormal.Name = "ctxNormal"
        Me.ctxNormal.Size = New System.Drawing.Size(117, 22)
        Me.ctxNormal.Text = "Normal"
        '
        'ctxHuge
        '
        Me.ctxHuge.Name = "ctxHuge"
        Me.ctxHuge.Size = New System.Drawing.Size(117, 22)
        Me.ctxHuge.Text = "Huge"
        '
        'ctxCustom
        '
        Me.ctxCustom.Name = "ctxCustom"
        Me.ctxCustom.Size = New System.Drawing.Size(117, 22)
        Me.ctxCustom.Text = "Custom"
        '
        'pnDuoColors
        '
        Me.pnDuoColors.Controls.Add(Me.pnColor2)
        Me.pnDuoColors.Controls.Add(Me.pnColor1)
        Me.pnDuoColors.Location = New System.Drawing.Point(47, 51)
        Me.pnDuoColors.Name = "pnDuoColors"
        Me.pnDuoColors.Size = New System.Drawing.Size(200, 100)
        Me.pnDuoColors.TabIndex = 1
        Me.pnDuoColors.Visible = False
        '
        'pnColor2
        '
        Me.pnColor2.ContextMenuStrip = Me.ctxDuoColor
        Me.pnColor2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnColor2.Location = New System.Drawing.Point(102, 0)
        Me.pnColor2.Name = "pnColor2"
        Me.pnColor2.Size = New System.Drawing.Size(98, 100)
        Me.pnColor2.TabIndex = 1
        '
        'ctxDuoColor
        '
        Me.ctxDuoColor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxDuo_PickColor, Me.ctx_1, Me.ctxDuo_CopyHEX, Me.ctxDuo_PasteHEX, Me.ctx_2, Me.ctxDuo_Properties})
        Me.ctxDuoColor.Name = "ctxDuoColor"
        Me.ctxDuoColor.ShowImageMargin = False
        Me.ctxDuoColor.Size = New System.Drawing.Size(99, 104)
        '
        'ctxDuo_PickColor
        '
        Me.ctxDuo_PickColor.Name = "ctxDuo_PickColor"
        Me.ctxDuo_PickColor.Size = New System.Drawing.Size(98, 22)
        Me.ctxDuo_PickColor.Text = "Pick color"
        '
        'ctx_1
        '
        Me.ctx_1.Name = "ctx_1"
        Me.ctx_1.Size = New System.Drawing.Size(95, 6)
        '
        'ctxDuo_CopyHEX
        '
        Me.ctxDuo_CopyHEX.Name = "ctxDuo_CopyHEX"
        Me.ctxDuo_CopyHEX.Size = New System.Drawing.Size(98, 22)
        Me.ctxDuo_CopyHEX.Text = "Copy HEX"
        '
        'ctxDuo_PasteHEX
        '
        Me.ctxDuo_PasteHEX.Name = "ctxDuo_PasteHEX"
        Me.ctxDuo_PasteHEX.Size = New System.Drawing.Size(98, 22)
        Me.ctxDuo_PasteHEX.Text = "Paste HEX"
        '
        'ctx_2
        '
        Me.ctx_2.Name = "ctx_2"
        Me.ctx_2.Size = New System.Drawing.Size(95, 6)
        '
        'ctxDuo_Properties
        '
        Me.ctxDuo_Properties.Name = "ctxDuo_Properties"
        Me.ctxDuo_Properties.Size = New System.Drawing.Size(98, 22)
        Me.ctxDuo_Properties.Text = "Properties"
        '
        'pnColor1
        '
        Me.pnColor1.ContextMenuStrip = Me.ctxDuoColor
        Me.pnColor1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnColor1.Location = New System.Drawing.Point(0, 0)
        Me.pnColor1.Name = "pnColor1"
        Me.pnColor1.Size = New System.Drawing.Size(102, 100)
        Me.pnColor1.TabIndex = 0
        '
        'PaletteControl_new
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ContextMenuStrip = Me.ctxCellList
        Me.Controls.Add(Me.pnDuoColors)
        Me.Name = "PaletteControl_new"
        Me.Size = New System.Drawing.Size(320, 240)
        Me.ctxCellList.ResumeLayout(False)
        Me.pnDuoColors.ResumeLayout(False)
        Me.ctxDuoColor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctxCellList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxLockAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxUnlockAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCopyHEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxSetLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxLayout4Patch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxLayout16Patch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSlim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxHuge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnDuoColors As System.Windows.Forms.Panel
    Friend WithEvents ctxPasteHEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnColor2 As System.Windows.Forms.Panel
    Friend WithEvents pnColor1 As System.Windows.Forms.Panel
    Friend WithEvents ctxDuoColor As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxDuo_PickColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxDuo_CopyHEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxDuo_PasteHEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxDuo_Properties As System.Windows.Forms.ToolStripMenuItem

End Class
