<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSlider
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSlider))
        Me.pnScrollArea = New System.Windows.Forms.Panel
        Me.pnSliderLine = New System.Windows.Forms.Panel
        Me.pbHandle = New System.Windows.Forms.PictureBox
        Me.pnScrollArea.SuspendLayout()
        CType(Me.pbHandle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'pnScrollArea
        Me.pnScrollArea.Controls.Add(Me.pnSliderLine)
        Me.pnScrollArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnScrollArea.Location = New System.Drawing.Point(5, 0)
        Me.pnScrollArea.Name = "pnScrollArea"
        Me.pnScrollArea.Size = New System.Drawing.Size(100, 18)
        Me.pnScrollArea.TabIndex = 2
        'pnSliderLine
        Me.pnSliderLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnSliderLine.BackgroundImage = CType(resources.GetObject("pnSliderLine.BackgroundImage"), System.Drawing.Image)
        Me.pnSliderLine.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnSliderLine.Location = New System.Drawing.Point(0, 7)
        Me.pnSliderLine.Margin = New System.Windows.Forms.Padding(0)
        Me.pnSliderLine.Name = "pnSliderLine"
        Me.pnSliderLine.Size = New System.Drawing.Size(100, 3)
        Me.pnSliderLine.TabIndex = 1
        'pbHandle
        Me.pbHandle.Image = Global.QuabeZa_Pro.My.Resources.Resources.slider_circle
        Me.pbHandle.InitialImage = Global.QuabeZa_Pro.My.Resources.Resources.slider_circle
        Me.pbHandle.Location = New System.Drawing.Point(0, 0)
        Me.pbHandle.Name = "pbHandle"
        Me.pbHandle.Size = New System.Drawing.Size(17, 17)
        Me.pbHandle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbHandle.TabIndex = 4
        Me.pbHandle.TabStop = False
        'ctlSlider
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pbHandle)
        Me.Controls.Add(Me.pnScrollArea)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Name = "ctlSlider"
        Me.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Size = New System.Drawing.Size(110, 18)
        Me.pnScrollArea.ResumeLayout(False)
        CType(Me.pbHandle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnSliderLine As System.Windows.Forms.Panel
    Friend WithEvents pnScrollArea As System.Windows.Forms.Panel
    Friend WithEvents pbHandle As System.Windows.Forms.PictureBox
End Class
