<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlValueBox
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
        Me.numUDValue = New System.Windows.Forms.NumericUpDown
        Me.lbPrefix = New System.Windows.Forms.Label
        Me.lbPostFix = New System.Windows.Forms.Label
        Me.pnValueHolder = New System.Windows.Forms.Panel
        Me.pnNumValue = New System.Windows.Forms.Panel
        Me.pnHEX = New System.Windows.Forms.Panel
        Me.tbHEX = New System.Windows.Forms.TextBox
        CType(Me.numUDValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnValueHolder.SuspendLayout()
        Me.pnNumValue.SuspendLayout()
        Me.pnHEX.SuspendLayout()
        Me.SuspendLayout()
        'numUDValue
        Me.numUDValue.BackColor = System.Drawing.Color.White
        Me.numUDValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.numUDValue.Dock = System.Windows.Forms.DockStyle.Right
        Me.numUDValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numUDValue.Location = New System.Drawing.Point(-16, 0)
        Me.numUDValue.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.numUDValue.Name = "numUDValue"
        Me.numUDValue.Size = New System.Drawing.Size(38, 15)
        Me.numUDValue.TabIndex = 0
        Me.numUDValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numUDValue.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.numUDValue.Value = New Decimal(New Integer() {360, 0, 0, 0})
        'lbPrefix
        Me.lbPrefix.BackColor = System.Drawing.Color.Transparent
        Me.lbPrefix.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPrefix.Location = New System.Drawing.Point(0, 0)
        Me.lbPrefix.Name = "lbPrefix"
        Me.lbPrefix.Size = New System.Drawing.Size(25, 16)
        Me.lbPrefix.TabIndex = 1
        Me.lbPrefix.Text = "C:"
        'lbPostFix
        Me.lbPostFix.BackColor = System.Drawing.Color.White
        Me.lbPostFix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbPostFix.Location = New System.Drawing.Point(49, 0)
        Me.lbPostFix.Name = "lbPostFix"
        Me.lbPostFix.Size = New System.Drawing.Size(26, 16)
        Me.lbPostFix.TabIndex = 2
        Me.lbPostFix.Text = "deg"
        'pnValueHolder
        Me.pnValueHolder.BackColor = System.Drawing.SystemColors.HotTrack
        Me.pnValueHolder.Controls.Add(Me.pnNumValue)
        Me.pnValueHolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnValueHolder.Location = New System.Drawing.Point(25, 0)
        Me.pnValueHolder.Name = "pnValueHolder"
        Me.pnValueHolder.Padding = New System.Windows.Forms.Padding(1)
        Me.pnValueHolder.Size = New System.Drawing.Size(24, 16)
        Me.pnValueHolder.TabIndex = 3
        'pnNumValue
        Me.pnNumValue.Controls.Add(Me.numUDValue)
        Me.pnNumValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNumValue.Location = New System.Drawing.Point(1, 1)
        Me.pnNumValue.Name = "pnNumValue"
        Me.pnNumValue.Size = New System.Drawing.Size(22, 14)
        Me.pnNumValue.TabIndex = 4
        'pnHEX
        Me.pnHEX.BackColor = System.Drawing.SystemColors.HotTrack
        Me.pnHEX.Controls.Add(Me.tbHEX)
        Me.pnHEX.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnHEX.Location = New System.Drawing.Point(20, 0)
        Me.pnHEX.Name = "pnHEX"
        Me.pnHEX.Padding = New System.Windows.Forms.Padding(1)
        Me.pnHEX.Size = New System.Drawing.Size(55, 16)
        Me.pnHEX.TabIndex = 4
        'tbHEX
        Me.tbHEX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbHEX.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbHEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbHEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbHEX.Location = New System.Drawing.Point(1, 1)
        Me.tbHEX.MaxLength = 6
        Me.tbHEX.Multiline = True
        Me.tbHEX.Name = "tbHEX"
        Me.tbHEX.Size = New System.Drawing.Size(53, 14)
        Me.tbHEX.TabIndex = 0
        Me.tbHEX.Text = "FFFFFF"
        Me.tbHEX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'ctlValueBox
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnHEX)
        Me.Controls.Add(Me.lbPostFix)
        Me.Controls.Add(Me.pnValueHolder)
        Me.Controls.Add(Me.lbPrefix)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ctlValueBox"
        Me.Size = New System.Drawing.Size(75, 16)
        CType(Me.numUDValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnValueHolder.ResumeLayout(False)
        Me.pnNumValue.ResumeLayout(False)
        Me.pnHEX.ResumeLayout(False)
        Me.pnHEX.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents numUDValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbPrefix As System.Windows.Forms.Label
    Friend WithEvents lbPostFix As System.Windows.Forms.Label
    Friend WithEvents pnValueHolder As System.Windows.Forms.Panel
    Friend WithEvents pnNumValue As System.Windows.Forms.Panel
    Friend WithEvents pnHEX As System.Windows.Forms.Panel
    Friend WithEvents tbHEX As System.Windows.Forms.TextBox
End Class
