<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.menuMain = New System.Windows.Forms.MenuStrip
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.LayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DualStartColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuLicense = New System.Windows.Forms.ToolStripMenuItem
        Me.pnControl = New System.Windows.Forms.Panel
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.pnLabWheel = New System.Windows.Forms.Panel
        Me.cmdLabWheel = New System.Windows.Forms.Button
        Me.pnBlobLABColor1 = New System.Windows.Forms.Panel
        Me.lbBrightnessDiff = New System.Windows.Forms.Label
        Me.lbColorDiff = New System.Windows.Forms.Label
        Me.lbLABDistance = New System.Windows.Forms.Label
        Me.pnColor2 = New System.Windows.Forms.Panel
        Me.pnColor1 = New System.Windows.Forms.Panel
        Me.trackBlob2L = New System.Windows.Forms.TrackBar
        Me.trackBlob2C = New System.Windows.Forms.TrackBar
        Me.pnDualBlob = New System.Windows.Forms.Panel
        Me.cmdDualBlob = New System.Windows.Forms.Button
        Me.pnBlob2 = New System.Windows.Forms.Panel
        Me.pnBlob1 = New System.Windows.Forms.Panel
        Me.trackBlob1L = New System.Windows.Forms.TrackBar
        Me.trackBlob1C = New System.Windows.Forms.TrackBar
        Me.pnCentroidLAB = New System.Windows.Forms.Panel
        Me.pnLinearRGB = New System.Windows.Forms.Panel
        Me.pnCentroidColor2 = New System.Windows.Forms.Panel
        Me.pnBlobLAB = New System.Windows.Forms.Panel
        Me.BlobLAB = New System.Windows.Forms.Button
        Me.pnBlobLABColor2 = New System.Windows.Forms.Panel
        Me.pnLinearColor2 = New System.Windows.Forms.Panel
        Me.pnCentroidColor1 = New System.Windows.Forms.Panel
        Me.CentroidLAB = New System.Windows.Forms.Button
        Me.pnLinearColor1 = New System.Windows.Forms.Panel
        Me.LinearRGB = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.trackL = New System.Windows.Forms.TrackBar
        Me.trackC = New System.Windows.Forms.TrackBar
        Me.menuMain.SuspendLayout()
        Me.pnControl.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlob2L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlob2C, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlob1L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlob1C, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.LayoutToolStripMenuItem, Me.EditToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(853, 24)
        Me.menuMain.TabIndex = 1
        Me.menuMain.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.menuSaveAs})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(35, 20)
        Me.menuFile.Text = "File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Name = "menuSaveAs"
        Me.menuSaveAs.Size = New System.Drawing.Size(113, 22)
        Me.menuSaveAs.Text = "Save As"
        '
        'LayoutToolStripMenuItem
        '
        Me.LayoutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DualStartColorsToolStripMenuItem})
        Me.LayoutToolStripMenuItem.Name = "LayoutToolStripMenuItem"
        Me.LayoutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.LayoutToolStripMenuItem.Text = "Layout"
        '
        'DualStartColorsToolStripMenuItem
        '
        Me.DualStartColorsToolStripMenuItem.Name = "DualStartColorsToolStripMenuItem"
        Me.DualStartColorsToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.DualStartColorsToolStripMenuItem.Text = "DualStartColors"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuLicense})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.AboutToolStripMenuItem.Text = "Info"
        '
        'menuLicense
        '
        Me.menuLicense.Name = "menuLicense"
        Me.menuLicense.Size = New System.Drawing.Size(109, 22)
        Me.menuLicense.Text = "License"
        '
        'pnControl
        '
        Me.pnControl.Controls.Add(Me.TrackBar1)
        Me.pnControl.Controls.Add(Me.pnLabWheel)
        Me.pnControl.Controls.Add(Me.cmdLabWheel)
        Me.pnControl.Controls.Add(Me.pnBlobLABColor1)
        Me.pnControl.Controls.Add(Me.lbBrightnessDiff)
        Me.pnControl.Controls.Add(Me.lbColorDiff)
        Me.pnControl.Controls.Add(Me.lbLABDistance)
        Me.pnControl.Controls.Add(Me.pnColor2)
        Me.pnControl.Controls.Add(Me.pnColor1)
        Me.pnControl.Controls.Add(Me.trackBlob2L)
        Me.pnControl.Controls.Add(Me.trackBlob2C)
        Me.pnControl.Controls.Add(Me.pnDualBlob)
        Me.pnControl.Controls.Add(Me.cmdDualBlob)
        Me.pnControl.Controls.Add(Me.pnBlob2)
        Me.pnControl.Controls.Add(Me.pnBlob1)
        Me.pnControl.Controls.Add(Me.trackBlob1L)
        Me.pnControl.Controls.Add(Me.trackBlob1C)
        Me.pnControl.Controls.Add(Me.pnCentroidLAB)
        Me.pnControl.Controls.Add(Me.pnLinearRGB)
        Me.pnControl.Controls.Add(Me.pnCentroidColor2)
        Me.pnControl.Controls.Add(Me.pnBlobLAB)
        Me.pnControl.Controls.Add(Me.BlobLAB)
        Me.pnControl.Controls.Add(Me.pnBlobLABColor2)
        Me.pnControl.Controls.Add(Me.pnLinearColor2)
        Me.pnControl.Controls.Add(Me.pnCentroidColor1)
        Me.pnControl.Controls.Add(Me.CentroidLAB)
        Me.pnControl.Controls.Add(Me.pnLinearColor1)
        Me.pnControl.Controls.Add(Me.LinearRGB)
        Me.pnControl.Controls.Add(Me.Button1)
        Me.pnControl.Controls.Add(Me.trackL)
        Me.pnControl.Controls.Add(Me.trackC)
        Me.pnControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnControl.Location = New System.Drawing.Point(0, 39)
        Me.pnControl.Name = "pnControl"
        Me.pnControl.Size = New System.Drawing.Size(853, 513)
        Me.pnControl.TabIndex = 3
        '
        'TrackBar1
        '
        Me.TrackBar1.LargeChange = 10
        Me.TrackBar1.Location = New System.Drawing.Point(158, 268)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar1.Size = New System.Drawing.Size(45, 200)
        Me.TrackBar1.SmallChange = 10
        Me.TrackBar1.TabIndex = 37
        Me.TrackBar1.TickFrequency = 10
        '
        'pnLabWheel
        '
        Me.pnLabWheel.BackColor = System.Drawing.Color.White
        Me.pnLabWheel.Location = New System.Drawing.Point(220, 268)
        Me.pnLabWheel.Name = "pnLabWheel"
        Me.pnLabWheel.Size = New System.Drawing.Size(200, 200)
        Me.pnLabWheel.TabIndex = 36
        '
        'cmdLabWheel
        '
        Me.cmdLabWheel.Location = New System.Drawing.Point(59, 328)
        Me.cmdLabWheel.Name = "cmdLabWheel"
        Me.cmdLabWheel.Size = New System.Drawing.Size(75, 23)
        Me.cmdLabWheel.TabIndex = 35
        Me.cmdLabWheel.Text = "Button2"
        Me.cmdLabWheel.UseVisualStyleBackColor = True
        '
        'pnBlobLABColor1
        '
        Me.pnBlobLABColor1.BackColor = System.Drawing.Color.Red
        Me.pnBlobLABColor1.Location = New System.Drawing.Point(104, 129)
        Me.pnBlobLABColor1.Name = "pnBlobLABColor1"
        Me.pnBlobLABColor1.Size = New System.Drawing.Size(52, 47)
        Me.pnBlobLABColor1.TabIndex = 11
        '
        'lbBrightnessDiff
        '
        Me.lbBrightnessDiff.AutoSize = True
        Me.lbBrightnessDiff.Location = New System.Drawing.Point(484, 240)
        Me.lbBrightnessDiff.Name = "lbBrightnessDiff"
        Me.lbBrightnessDiff.Size = New System.Drawing.Size(72, 13)
        Me.lbBrightnessDiff.TabIndex = 34
        Me.lbBrightnessDiff.Text = "BrightnessDiff"
        '
        'lbColorDiff
        '
        Me.lbColorDiff.AutoSize = True
        Me.lbColorDiff.Location = New System.Drawing.Point(484, 221)
        Me.lbColorDiff.Name = "lbColorDiff"
        Me.lbColorDiff.Size = New System.Drawing.Size(47, 13)
        Me.lbColorDiff.TabIndex = 33
        Me.lbColorDiff.Text = "ColorDiff"
        '
        'lbLABDistance
        '
        Me.lbLABDistance.AutoSize = True
        Me.lbLABDistance.Location = New System.Drawing.Point(484, 200)
        Me.lbLABDistance.Name = "lbLABDistance"
        Me.lbLABDistance.Size = New System.Drawing.Size(72, 13)
        Me.lbLABDistance.TabIndex = 32
        Me.lbLABDistance.Text = "LAB Distance"
        '
        'pnColor2
        '
        Me.pnColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnColor2.Location = New System.Drawing.Point(421, 200)
        Me.pnColor2.Name = "pnColor2"
        Me.pnColor2.Size = New System.Drawing.Size(57, 53)
        Me.pnColor2.TabIndex = 31
        '
        'pnColor1
        '
        Me.pnColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnColor1.Location = New System.Drawing.Point(365, 200)
        Me.pnColor1.Name = "pnColor1"
        Me.pnColor1.Size = New System.Drawing.Size(57, 53)
        Me.pnColor1.TabIndex = 30
        '
        'trackBlob2L
        '
        Me.trackBlob2L.Location = New System.Drawing.Point(668, 159)
        Me.trackBlob2L.Maximum = 100
        Me.trackBlob2L.Name = "trackBlob2L"
        Me.trackBlob2L.Size = New System.Drawing.Size(160, 45)
        Me.trackBlob2L.TabIndex = 29
        Me.trackBlob2L.TickFrequency = 5
        Me.trackBlob2L.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackBlob2L.Value = 30
        '
        'trackBlob2C
        '
        Me.trackBlob2C.Location = New System.Drawing.Point(668, 122)
        Me.trackBlob2C.Maximum = 100
        Me.trackBlob2C.Name = "trackBlob2C"
        Me.trackBlob2C.Size = New System.Drawing.Size(160, 45)
        Me.trackBlob2C.TabIndex = 28
        Me.trackBlob2C.TickFrequency = 5
        Me.trackBlob2C.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackBlob2C.Value = 30
        '
        'pnDualBlob
        '
        Me.pnDualBlob.Location = New System.Drawing.Point(487, 61)
        Me.pnDualBlob.Name = "pnDualBlob"
        Me.pnDualBlob.Size = New System.Drawing.Size(283, 47)
        Me.pnDualBlob.TabIndex = 27
        '
        'cmdDualBlob
        '
        Me.cmdDualBlob.Location = New System.Drawing.Point(574, 32)
        Me.cmdDualBlob.Name = "cmdDualBlob"
        Me.cmdDualBlob.Size = New System.Drawing.Size(75, 23)
        Me.cmdDualBlob.TabIndex = 26
        Me.cmdDualBlob.Text = "DualBlob"
        Me.cmdDualBlob.UseVisualStyleBackColor = True
        '
        'pnBlob2
        '
        Me.pnBlob2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnBlob2.Location = New System.Drawing.Point(773, 61)
        Me.pnBlob2.Name = "pnBlob2"
        Me.pnBlob2.Size = New System.Drawing.Size(52, 47)
        Me.pnBlob2.TabIndex = 25
        '
        'pnBlob1
        '
        Me.pnBlob1.BackColor = System.Drawing.Color.Red
        Me.pnBlob1.Location = New System.Drawing.Point(431, 61)
        Me.pnBlob1.Name = "pnBlob1"
        Me.pnBlob1.Size = New System.Drawing.Size(52, 47)
        Me.pnBlob1.TabIndex = 24
        '
        'trackBlob1L
        '
        Me.trackBlob1L.Location = New System.Drawing.Point(426, 159)
        Me.trackBlob1L.Maximum = 100
        Me.trackBlob1L.Name = "trackBlob1L"
        Me.trackBlob1L.Size = New System.Drawing.Size(160, 45)
        Me.trackBlob1L.TabIndex = 23
        Me.trackBlob1L.TickFrequency = 5
        Me.trackBlob1L.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackBlob1L.Value = 30
        '
        'trackBlob1C
        '
        Me.trackBlob1C.Location = New System.Drawing.Point(426, 122)
        Me.trackBlob1C.Maximum = 100
        Me.trackBlob1C.Name = "trackBlob1C"
        Me.trackBlob1C.Size = New System.Drawing.Size(160, 45)
        Me.trackBlob1C.TabIndex = 22
        Me.trackBlob1C.TickFrequency = 5
        Me.trackBlob1C.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackBlob1C.Value = 30
        '
        'pnCentroidLAB
        '
        Me.pnCentroidLAB.Location = New System.Drawing.Point(163, 73)
        Me.pnCentroidLAB.Name = "pnCentroidLAB"
        Me.pnCentroidLAB.Size = New System.Drawing.Size(181, 47)
        Me.pnCentroidLAB.TabIndex = 21
        '
        'pnLinearRGB
        '
        Me.pnLinearRGB.Location = New System.Drawing.Point(163, 20)
        Me.pnLinearRGB.Name = "pnLinearRGB"
        Me.pnLinearRGB.Size = New System.Drawing.Size(181, 47)
        Me.pnLinearRGB.TabIndex = 20
        '
        'pnCentroidColor2
        '
        Me.pnCentroidColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnCentroidColor2.Location = New System.Drawing.Point(350, 73)
        Me.pnCentroidColor2.Name = "pnCentroidColor2"
        Me.pnCentroidColor2.Size = New System.Drawing.Size(52, 47)
        Me.pnCentroidColor2.TabIndex = 18
        '
        'pnBlobLAB
        '
        Me.pnBlobLAB.Location = New System.Drawing.Point(162, 126)
        Me.pnBlobLAB.Name = "pnBlobLAB"
        Me.pnBlobLAB.Size = New System.Drawing.Size(181, 47)
        Me.pnBlobLAB.TabIndex = 19
        '
        'BlobLAB
        '
        Me.BlobLAB.Location = New System.Drawing.Point(12, 126)
        Me.BlobLAB.Name = "BlobLAB"
        Me.BlobLAB.Size = New System.Drawing.Size(75, 23)
        Me.BlobLAB.TabIndex = 18
        Me.BlobLAB.Text = "BlobLAB"
        Me.BlobLAB.UseVisualStyleBackColor = True
        '
        'pnBlobLABColor2
        '
        Me.pnBlobLABColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnBlobLABColor2.Location = New System.Drawing.Point(350, 126)
        Me.pnBlobLABColor2.Name = "pnBlobLABColor2"
        Me.pnBlobLABColor2.Size = New System.Drawing.Size(52, 47)
        Me.pnBlobLABColor2.TabIndex = 17
        '
        'pnLinearColor2
        '
        Me.pnLinearColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnLinearColor2.Location = New System.Drawing.Point(350, 20)
        Me.pnLinearColor2.Name = "pnLinearColor2"
        Me.pnLinearColor2.Size = New System.Drawing.Size(52, 47)
        Me.pnLinearColor2.TabIndex = 10
        '
        'pnCentroidColor1
        '
        Me.pnCentroidColor1.BackColor = System.Drawing.Color.Red
        Me.pnCentroidColor1.Location = New System.Drawing.Point(104, 73)
        Me.pnCentroidColor1.Name = "pnCentroidColor1"
        Me.pnCentroidColor1.Size = New System.Drawing.Size(52, 47)
        Me.pnCentroidColor1.TabIndex = 12
        '
        'CentroidLAB
        '
        Me.CentroidLAB.Location = New System.Drawing.Point(12, 73)
        Me.CentroidLAB.Name = "CentroidLAB"
        Me.CentroidLAB.Size = New System.Drawing.Size(75, 23)
        Me.CentroidLAB.TabIndex = 11
        Me.CentroidLAB.Text = "CentroidLAB"
        Me.CentroidLAB.UseVisualStyleBackColor = True
        '
        'pnLinearColor1
        '
        Me.pnLinearColor1.BackColor = System.Drawing.Color.Red
        Me.pnLinearColor1.Location = New System.Drawing.Point(104, 20)
        Me.pnLinearColor1.Name = "pnLinearColor1"
        Me.pnLinearColor1.Size = New System.Drawing.Size(52, 47)
        Me.pnLinearColor1.TabIndex = 4
        '
        'LinearRGB
        '
        Me.LinearRGB.Location = New System.Drawing.Point(12, 20)
        Me.LinearRGB.Name = "LinearRGB"
        Me.LinearRGB.Size = New System.Drawing.Size(75, 23)
        Me.LinearRGB.TabIndex = 3
        Me.LinearRGB.Text = "LinearRGB"
        Me.LinearRGB.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(546, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'trackL
        '
        Me.trackL.Location = New System.Drawing.Point(12, 244)
        Me.trackL.Maximum = 100
        Me.trackL.Name = "trackL"
        Me.trackL.Size = New System.Drawing.Size(332, 45)
        Me.trackL.TabIndex = 1
        Me.trackL.TickFrequency = 5
        Me.trackL.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'trackC
        '
        Me.trackC.Location = New System.Drawing.Point(12, 200)
        Me.trackC.Maximum = 100
        Me.trackC.Name = "trackC"
        Me.trackC.Size = New System.Drawing.Size(332, 45)
        Me.trackC.TabIndex = 0
        Me.trackC.TickFrequency = 5
        Me.trackC.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(853, 552)
        Me.Controls.Add(Me.pnControl)
        Me.Controls.Add(Me.menuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.menuMain
        Me.Name = "frmMain"
        Me.Text = "Form1"
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.pnControl.ResumeLayout(False)
        Me.pnControl.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlob2L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlob2C, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlob1L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlob1C, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnControl As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents trackL As System.Windows.Forms.TrackBar
    Friend WithEvents trackC As System.Windows.Forms.TrackBar
    Friend WithEvents LinearRGB As System.Windows.Forms.Button
    Friend WithEvents pnLinearColor2 As System.Windows.Forms.Panel
    Friend WithEvents pnLinearColor1 As System.Windows.Forms.Panel
    Friend WithEvents BlobLAB As System.Windows.Forms.Button
    Friend WithEvents pnBlobLABColor2 As System.Windows.Forms.Panel
    Friend WithEvents pnBlobLABColor1 As System.Windows.Forms.Panel
    Friend WithEvents pnBlobLAB As System.Windows.Forms.Panel
    Friend WithEvents pnCentroidColor2 As System.Windows.Forms.Panel
    Friend WithEvents pnCentroidColor1 As System.Windows.Forms.Panel
    Friend WithEvents CentroidLAB As System.Windows.Forms.Button
    Friend WithEvents pnCentroidLAB As System.Windows.Forms.Panel
    Friend WithEvents pnLinearRGB As System.Windows.Forms.Panel
    Friend WithEvents pnDualBlob As System.Windows.Forms.Panel
    Friend WithEvents cmdDualBlob As System.Windows.Forms.Button
    Friend WithEvents pnBlob2 As System.Windows.Forms.Panel
    Friend WithEvents pnBlob1 As System.Windows.Forms.Panel
    Friend WithEvents trackBlob1L As System.Windows.Forms.TrackBar
    Friend WithEvents trackBlob1C As System.Windows.Forms.TrackBar
    Friend WithEvents trackBlob2L As System.Windows.Forms.TrackBar
    Friend WithEvents trackBlob2C As System.Windows.Forms.TrackBar
    Friend WithEvents lbColorDiff As System.Windows.Forms.Label
    Friend WithEvents lbLABDistance As System.Windows.Forms.Label
    Friend WithEvents pnColor2 As System.Windows.Forms.Panel
    Friend WithEvents pnColor1 As System.Windows.Forms.Panel
    Friend WithEvents lbBrightnessDiff As System.Windows.Forms.Label
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DualStartColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnLabWheel As System.Windows.Forms.Panel
    Friend WithEvents cmdLabWheel As System.Windows.Forms.Button
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents menuLicense As System.Windows.Forms.ToolStripMenuItem

End Class
