<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColorPicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmColorPicker))
        Me.lbSelectAColor = New System.Windows.Forms.Label
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.tbImagePath = New System.Windows.Forms.TextBox
        Me.lbComingSoon = New System.Windows.Forms.Label
        Me.pnExtractedColors = New System.Windows.Forms.Panel
        Me.flowNamelist = New System.Windows.Forms.FlowLayoutPanel
        Me.flowHEX = New System.Windows.Forms.FlowLayoutPanel
        Me.flowCMYK = New System.Windows.Forms.FlowLayoutPanel
        Me.flowRGB = New System.Windows.Forms.FlowLayoutPanel
        Me.flowHSB = New System.Windows.Forms.FlowLayoutPanel
        Me.pnB = New System.Windows.Forms.Panel
        Me.pnHS = New System.Windows.Forms.Panel
        Me.pnMain = New System.Windows.Forms.Panel
        Me.pnTabs = New System.Windows.Forms.Panel
        Me.cmdMinimize = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.pnTab_t = New System.Windows.Forms.Panel
        Me.cmdFromPicture = New System.Windows.Forms.Button
        Me.cmdFromPalette = New System.Windows.Forms.Button
        Me.cmdFromName = New System.Windows.Forms.Button
        Me.cmdFromValue = New System.Windows.Forms.Button
        Me.pnOldNewColors = New System.Windows.Forms.Panel
        Me.pnOriColor = New System.Windows.Forms.Panel
        Me.pnSelectedColor = New System.Windows.Forms.Panel
        Me.cmdOK = New System.Windows.Forms.Button
        Me.pnTab_l = New System.Windows.Forms.Panel
        Me.pnTab_l_m = New System.Windows.Forms.Panel
        Me.pnTab_t_l = New System.Windows.Forms.Panel
        Me.pnTab_r = New System.Windows.Forms.Panel
        Me.pnTab_r_m = New System.Windows.Forms.Panel
        Me.pnTab_t_r = New System.Windows.Forms.Panel
        Me.pnTab_b = New System.Windows.Forms.Panel
        Me.pnTab_b_r = New System.Windows.Forms.Panel
        Me.pnTab_b_l = New System.Windows.Forms.Panel
        Me.cmdRandomColor = New System.Windows.Forms.Button
        Me.pnFromName = New System.Windows.Forms.Panel
        Me.pnFromPalette = New System.Windows.Forms.Panel
        Me.flowPalette = New System.Windows.Forms.FlowLayoutPanel
        Me.cmdBrowseDir = New System.Windows.Forms.Button
        Me.tbDirectory = New System.Windows.Forms.TextBox
        Me.lbSelectAColor_Palette = New System.Windows.Forms.Label
        Me.pnPreviewPalette = New System.Windows.Forms.Panel
        Me.pbPreview = New System.Windows.Forms.PictureBox
        Me.pnFrame_r = New System.Windows.Forms.Panel
        Me.pnFrame_l = New System.Windows.Forms.Panel
        Me.pnFrame_b = New System.Windows.Forms.Panel
        Me.pnFrame_b_r = New System.Windows.Forms.Panel
        Me.pnFrame_b_l = New System.Windows.Forms.Panel
        Me.pnFrame_t = New System.Windows.Forms.Panel
        Me.pnFrame_t_r = New System.Windows.Forms.Panel
        Me.pnFrame_t_l = New System.Windows.Forms.Panel
        Me.pnMain.SuspendLayout()
        Me.pnTabs.SuspendLayout()
        Me.pnOldNewColors.SuspendLayout()
        Me.pnTab_l.SuspendLayout()
        Me.pnTab_r.SuspendLayout()
        Me.pnTab_b.SuspendLayout()
        Me.pnFromName.SuspendLayout()
        Me.pnFromPalette.SuspendLayout()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFrame_b.SuspendLayout()
        Me.pnFrame_t.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbSelectAColor
        '
        Me.lbSelectAColor.AutoSize = True
        Me.lbSelectAColor.Location = New System.Drawing.Point(265, 76)
        Me.lbSelectAColor.Name = "lbSelectAColor"
        Me.lbSelectAColor.Size = New System.Drawing.Size(75, 13)
        Me.lbSelectAColor.TabIndex = 5
        Me.lbSelectAColor.Text = "Select a color:"
        Me.lbSelectAColor.Visible = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(345, 47)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(67, 24)
        Me.cmdBrowse.TabIndex = 3
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'tbImagePath
        '
        Me.tbImagePath.BackColor = System.Drawing.Color.White
        Me.tbImagePath.Location = New System.Drawing.Point(29, 50)
        Me.tbImagePath.Name = "tbImagePath"
        Me.tbImagePath.ReadOnly = True
        Me.tbImagePath.Size = New System.Drawing.Size(311, 20)
        Me.tbImagePath.TabIndex = 2
        Me.tbImagePath.Text = "Load an image to begin..."
        '
        'lbComingSoon
        '
        Me.lbComingSoon.AutoSize = True
        Me.lbComingSoon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbComingSoon.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbComingSoon.Location = New System.Drawing.Point(152, 105)
        Me.lbComingSoon.Name = "lbComingSoon"
        Me.lbComingSoon.Size = New System.Drawing.Size(93, 13)
        Me.lbComingSoon.TabIndex = 0
        Me.lbComingSoon.Text = "Coming Soon..."
        Me.lbComingSoon.Visible = False
        '
        'pnExtractedColors
        '
        Me.pnExtractedColors.Location = New System.Drawing.Point(268, 92)
        Me.pnExtractedColors.Name = "pnExtractedColors"
        Me.pnExtractedColors.Size = New System.Drawing.Size(140, 90)
        Me.pnExtractedColors.TabIndex = 4
        '
        'flowNamelist
        '
        Me.flowNamelist.AutoScroll = True
        Me.flowNamelist.BackColor = System.Drawing.Color.White
        Me.flowNamelist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowNamelist.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowNamelist.Location = New System.Drawing.Point(1, 1)
        Me.flowNamelist.Margin = New System.Windows.Forms.Padding(0)
        Me.flowNamelist.Name = "flowNamelist"
        Me.flowNamelist.Size = New System.Drawing.Size(377, 145)
        Me.flowNamelist.TabIndex = 0
        '
        'flowHEX
        '
        Me.flowHEX.Location = New System.Drawing.Point(319, 129)
        Me.flowHEX.Margin = New System.Windows.Forms.Padding(0)
        Me.flowHEX.Name = "flowHEX"
        Me.flowHEX.Size = New System.Drawing.Size(80, 38)
        Me.flowHEX.TabIndex = 35
        '
        'flowCMYK
        '
        Me.flowCMYK.Location = New System.Drawing.Point(319, 40)
        Me.flowCMYK.Margin = New System.Windows.Forms.Padding(0)
        Me.flowCMYK.Name = "flowCMYK"
        Me.flowCMYK.Size = New System.Drawing.Size(80, 80)
        Me.flowCMYK.TabIndex = 34
        '
        'flowRGB
        '
        Me.flowRGB.Location = New System.Drawing.Point(239, 107)
        Me.flowRGB.Margin = New System.Windows.Forms.Padding(0)
        Me.flowRGB.Name = "flowRGB"
        Me.flowRGB.Size = New System.Drawing.Size(80, 60)
        Me.flowRGB.TabIndex = 33
        '
        'flowHSB
        '
        Me.flowHSB.Location = New System.Drawing.Point(239, 40)
        Me.flowHSB.Margin = New System.Windows.Forms.Padding(0)
        Me.flowHSB.Name = "flowHSB"
        Me.flowHSB.Size = New System.Drawing.Size(80, 60)
        Me.flowHSB.TabIndex = 32
        '
        'pnB
        '
        Me.pnB.Location = New System.Drawing.Point(226, 40)
        Me.pnB.Name = "pnB"
        Me.pnB.Size = New System.Drawing.Size(10, 187)
        Me.pnB.TabIndex = 15
        '
        'pnHS
        '
        Me.pnHS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnHS.Location = New System.Drawing.Point(20, 40)
        Me.pnHS.Name = "pnHS"
        Me.pnHS.Size = New System.Drawing.Size(200, 187)
        Me.pnHS.TabIndex = 13
        '
        'pnMain
        '
        Me.pnMain.Controls.Add(Me.pnTabs)
        Me.pnMain.Controls.Add(Me.pnHS)
        Me.pnMain.Controls.Add(Me.flowHEX)
        Me.pnMain.Controls.Add(Me.pnOldNewColors)
        Me.pnMain.Controls.Add(Me.cmdOK)
        Me.pnMain.Controls.Add(Me.flowCMYK)
        Me.pnMain.Controls.Add(Me.pnTab_l)
        Me.pnMain.Controls.Add(Me.pnTab_r)
        Me.pnMain.Controls.Add(Me.flowRGB)
        Me.pnMain.Controls.Add(Me.pnTab_b)
        Me.pnMain.Controls.Add(Me.pnB)
        Me.pnMain.Controls.Add(Me.flowHSB)
        Me.pnMain.Location = New System.Drawing.Point(9, 9)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.Size = New System.Drawing.Size(430, 247)
        Me.pnMain.TabIndex = 20
        '
        'pnTabs
        '
        Me.pnTabs.Controls.Add(Me.cmdMinimize)
        Me.pnTabs.Controls.Add(Me.cmdClose)
        Me.pnTabs.Controls.Add(Me.pnTab_t)
        Me.pnTabs.Controls.Add(Me.cmdFromPicture)
        Me.pnTabs.Controls.Add(Me.cmdFromPalette)
        Me.pnTabs.Controls.Add(Me.cmdFromName)
        Me.pnTabs.Controls.Add(Me.cmdFromValue)
        Me.pnTabs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTabs.Location = New System.Drawing.Point(8, 0)
        Me.pnTabs.Name = "pnTabs"
        Me.pnTabs.Size = New System.Drawing.Size(414, 23)
        Me.pnTabs.TabIndex = 1
        '
        'cmdMinimize
        '
        Me.cmdMinimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMinimize.BackgroundImage = My.Resources.Resources.min
        Me.cmdMinimize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMinimize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMinimize.FlatAppearance.BorderSize = 0
        Me.cmdMinimize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMinimize.Font = New System.Drawing.Font("Microsoft Sans Serif", 2.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMinimize.Location = New System.Drawing.Point(382, 1)
        Me.cmdMinimize.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdMinimize.Name = "cmdMinimize"
        Me.cmdMinimize.Size = New System.Drawing.Size(14, 14)
        Me.cmdMinimize.TabIndex = 32
        Me.cmdMinimize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdMinimize.UseVisualStyleBackColor = True
        Me.cmdMinimize.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackgroundImage = My.Resources.Resources.close
        Me.cmdClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 2.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(399, 1)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(14, 14)
        Me.cmdClose.TabIndex = 31
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'pnTab_t
        '
        Me.pnTab_t.BackgroundImage = My.Resources.Resources.tab_corner_t1
        Me.pnTab_t.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnTab_t.Location = New System.Drawing.Point(304, 20)
        Me.pnTab_t.Name = "pnTab_t"
        Me.pnTab_t.Size = New System.Drawing.Size(110, 3)
        Me.pnTab_t.TabIndex = 4
        '
        'cmdFromPicture
        '
        Me.cmdFromPicture.BackgroundImage = CType(resources.GetObject("cmdFromPicture.BackgroundImage"), System.Drawing.Image)
        Me.cmdFromPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFromPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFromPicture.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdFromPicture.FlatAppearance.BorderSize = 0
        Me.cmdFromPicture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFromPicture.Location = New System.Drawing.Point(228, 0)
        Me.cmdFromPicture.Name = "cmdFromPicture"
        Me.cmdFromPicture.Size = New System.Drawing.Size(76, 23)
        Me.cmdFromPicture.TabIndex = 3
        Me.cmdFromPicture.Tag = "0"
        Me.cmdFromPicture.Text = "Picture"
        Me.cmdFromPicture.UseVisualStyleBackColor = True
        '
        'cmdFromPalette
        '
        Me.cmdFromPalette.BackgroundImage = CType(resources.GetObject("cmdFromPalette.BackgroundImage"), System.Drawing.Image)
        Me.cmdFromPalette.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFromPalette.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFromPalette.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdFromPalette.FlatAppearance.BorderSize = 0
        Me.cmdFromPalette.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFromPalette.Location = New System.Drawing.Point(152, 0)
        Me.cmdFromPalette.Name = "cmdFromPalette"
        Me.cmdFromPalette.Size = New System.Drawing.Size(76, 23)
        Me.cmdFromPalette.TabIndex = 2
        Me.cmdFromPalette.Tag = "0"
        Me.cmdFromPalette.Text = "Palette"
        Me.cmdFromPalette.UseVisualStyleBackColor = True
        '
        'cmdFromName
        '
        Me.cmdFromName.BackgroundImage = CType(resources.GetObject("cmdFromName.BackgroundImage"), System.Drawing.Image)
        Me.cmdFromName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFromName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFromName.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdFromName.FlatAppearance.BorderSize = 0
        Me.cmdFromName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFromName.Location = New System.Drawing.Point(76, 0)
        Me.cmdFromName.Name = "cmdFromName"
        Me.cmdFromName.Size = New System.Drawing.Size(76, 23)
        Me.cmdFromName.TabIndex = 1
        Me.cmdFromName.Tag = "0"
        Me.cmdFromName.Text = "Name"
        Me.cmdFromName.UseVisualStyleBackColor = True
        '
        'cmdFromValue
        '
        Me.cmdFromValue.BackgroundImage = My.Resources.Resources.tab_on
        Me.cmdFromValue.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFromValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFromValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdFromValue.FlatAppearance.BorderSize = 0
        Me.cmdFromValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFromValue.Location = New System.Drawing.Point(0, 0)
        Me.cmdFromValue.Name = "cmdFromValue"
        Me.cmdFromValue.Size = New System.Drawing.Size(76, 23)
        Me.cmdFromValue.TabIndex = 0
        Me.cmdFromValue.Tag = "1"
        Me.cmdFromValue.Text = "Value"
        Me.cmdFromValue.UseVisualStyleBackColor = True
        '
        'pnOldNewColors
        '
        Me.pnOldNewColors.Controls.Add(Me.pnOriColor)
        Me.pnOldNewColors.Controls.Add(Me.pnSelectedColor)
        Me.pnOldNewColors.Location = New System.Drawing.Point(263, 196)
        Me.pnOldNewColors.Name = "pnOldNewColors"
        Me.pnOldNewColors.Padding = New System.Windows.Forms.Padding(1)
        Me.pnOldNewColors.Size = New System.Drawing.Size(104, 31)
        Me.pnOldNewColors.TabIndex = 15
        '
        'pnOriColor
        '
        Me.pnOriColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnOriColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnOriColor.Location = New System.Drawing.Point(1, 1)
        Me.pnOriColor.Name = "pnOriColor"
        Me.pnOriColor.Size = New System.Drawing.Size(51, 29)
        Me.pnOriColor.TabIndex = 14
        '
        'pnSelectedColor
        '
        Me.pnSelectedColor.BackColor = System.Drawing.Color.Teal
        Me.pnSelectedColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSelectedColor.Location = New System.Drawing.Point(1, 1)
        Me.pnSelectedColor.Name = "pnSelectedColor"
        Me.pnSelectedColor.Size = New System.Drawing.Size(102, 29)
        Me.pnSelectedColor.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.BackgroundImage = My.Resources.Resources.ok
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdOK.FlatAppearance.BorderSize = 0
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(374, 197)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(30, 30)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'pnTab_l
        '
        Me.pnTab_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_l.Controls.Add(Me.pnTab_l_m)
        Me.pnTab_l.Controls.Add(Me.pnTab_t_l)
        Me.pnTab_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTab_l.Location = New System.Drawing.Point(0, 0)
        Me.pnTab_l.Name = "pnTab_l"
        Me.pnTab_l.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.pnTab_l.Size = New System.Drawing.Size(8, 239)
        Me.pnTab_l.TabIndex = 3
        '
        'pnTab_l_m
        '
        Me.pnTab_l_m.BackgroundImage = My.Resources.Resources.tab_corner_l
        Me.pnTab_l_m.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_l_m.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTab_l_m.Location = New System.Drawing.Point(0, 28)
        Me.pnTab_l_m.Name = "pnTab_l_m"
        Me.pnTab_l_m.Size = New System.Drawing.Size(8, 211)
        Me.pnTab_l_m.TabIndex = 4
        '
        'pnTab_t_l
        '
        Me.pnTab_t_l.BackgroundImage = My.Resources.Resources.tab_corner_t_l
        Me.pnTab_t_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_t_l.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTab_t_l.Location = New System.Drawing.Point(0, 20)
        Me.pnTab_t_l.Name = "pnTab_t_l"
        Me.pnTab_t_l.Size = New System.Drawing.Size(8, 8)
        Me.pnTab_t_l.TabIndex = 4
        '
        'pnTab_r
        '
        Me.pnTab_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_r.Controls.Add(Me.pnTab_r_m)
        Me.pnTab_r.Controls.Add(Me.pnTab_t_r)
        Me.pnTab_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnTab_r.Location = New System.Drawing.Point(422, 0)
        Me.pnTab_r.Name = "pnTab_r"
        Me.pnTab_r.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.pnTab_r.Size = New System.Drawing.Size(8, 239)
        Me.pnTab_r.TabIndex = 2
        '
        'pnTab_r_m
        '
        Me.pnTab_r_m.BackgroundImage = My.Resources.Resources.tab_corner_r
        Me.pnTab_r_m.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_r_m.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTab_r_m.Location = New System.Drawing.Point(0, 28)
        Me.pnTab_r_m.Name = "pnTab_r_m"
        Me.pnTab_r_m.Size = New System.Drawing.Size(8, 211)
        Me.pnTab_r_m.TabIndex = 5
        '
        'pnTab_t_r
        '
        Me.pnTab_t_r.BackgroundImage = My.Resources.Resources.tab_corner_t_r
        Me.pnTab_t_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_t_r.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTab_t_r.Location = New System.Drawing.Point(0, 20)
        Me.pnTab_t_r.Name = "pnTab_t_r"
        Me.pnTab_t_r.Size = New System.Drawing.Size(8, 8)
        Me.pnTab_t_r.TabIndex = 5
        '
        'pnTab_b
        '
        Me.pnTab_b.BackgroundImage = My.Resources.Resources.tab_corner_b
        Me.pnTab_b.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_b.Controls.Add(Me.pnTab_b_r)
        Me.pnTab_b.Controls.Add(Me.pnTab_b_l)
        Me.pnTab_b.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnTab_b.Location = New System.Drawing.Point(0, 239)
        Me.pnTab_b.Name = "pnTab_b"
        Me.pnTab_b.Size = New System.Drawing.Size(430, 8)
        Me.pnTab_b.TabIndex = 0
        '
        'pnTab_b_r
        '
        Me.pnTab_b_r.BackgroundImage = My.Resources.Resources.tab_corner_b_r
        Me.pnTab_b_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_b_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnTab_b_r.Location = New System.Drawing.Point(422, 0)
        Me.pnTab_b_r.Name = "pnTab_b_r"
        Me.pnTab_b_r.Size = New System.Drawing.Size(8, 8)
        Me.pnTab_b_r.TabIndex = 2
        '
        'pnTab_b_l
        '
        Me.pnTab_b_l.BackgroundImage = My.Resources.Resources.tab_corner_b_l
        Me.pnTab_b_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTab_b_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTab_b_l.Location = New System.Drawing.Point(0, 0)
        Me.pnTab_b_l.Name = "pnTab_b_l"
        Me.pnTab_b_l.Size = New System.Drawing.Size(8, 8)
        Me.pnTab_b_l.TabIndex = 1
        '
        'cmdRandomColor
        '
        Me.cmdRandomColor.Location = New System.Drawing.Point(12, 279)
        Me.cmdRandomColor.Name = "cmdRandomColor"
        Me.cmdRandomColor.Size = New System.Drawing.Size(149, 24)
        Me.cmdRandomColor.TabIndex = 11
        Me.cmdRandomColor.Text = "Random"
        Me.cmdRandomColor.UseVisualStyleBackColor = True
        Me.cmdRandomColor.Visible = False
        '
        'pnFromName
        '
        Me.pnFromName.BackColor = System.Drawing.Color.Gray
        Me.pnFromName.Controls.Add(Me.flowNamelist)
        Me.pnFromName.Location = New System.Drawing.Point(33, 49)
        Me.pnFromName.Name = "pnFromName"
        Me.pnFromName.Padding = New System.Windows.Forms.Padding(1)
        Me.pnFromName.Size = New System.Drawing.Size(379, 147)
        Me.pnFromName.TabIndex = 22
        '
        'pnFromPalette
        '
        Me.pnFromPalette.BackColor = System.Drawing.Color.Gray
        Me.pnFromPalette.Controls.Add(Me.flowPalette)
        Me.pnFromPalette.Location = New System.Drawing.Point(29, 74)
        Me.pnFromPalette.Name = "pnFromPalette"
        Me.pnFromPalette.Padding = New System.Windows.Forms.Padding(1)
        Me.pnFromPalette.Size = New System.Drawing.Size(233, 162)
        Me.pnFromPalette.TabIndex = 23
        '
        'flowPalette
        '
        Me.flowPalette.AutoScroll = True
        Me.flowPalette.BackColor = System.Drawing.Color.White
        Me.flowPalette.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowPalette.Location = New System.Drawing.Point(1, 1)
        Me.flowPalette.Margin = New System.Windows.Forms.Padding(0)
        Me.flowPalette.Name = "flowPalette"
        Me.flowPalette.Size = New System.Drawing.Size(231, 160)
        Me.flowPalette.TabIndex = 0
        '
        'cmdBrowseDir
        '
        Me.cmdBrowseDir.Location = New System.Drawing.Point(345, 47)
        Me.cmdBrowseDir.Name = "cmdBrowseDir"
        Me.cmdBrowseDir.Size = New System.Drawing.Size(67, 24)
        Me.cmdBrowseDir.TabIndex = 25
        Me.cmdBrowseDir.Text = "Browse"
        Me.cmdBrowseDir.UseVisualStyleBackColor = True
        '
        'tbDirectory
        '
        Me.tbDirectory.BackColor = System.Drawing.Color.White
        Me.tbDirectory.Location = New System.Drawing.Point(29, 50)
        Me.tbDirectory.Name = "tbDirectory"
        Me.tbDirectory.ReadOnly = True
        Me.tbDirectory.Size = New System.Drawing.Size(311, 20)
        Me.tbDirectory.TabIndex = 24
        '
        'lbSelectAColor_Palette
        '
        Me.lbSelectAColor_Palette.AutoSize = True
        Me.lbSelectAColor_Palette.Location = New System.Drawing.Point(269, 75)
        Me.lbSelectAColor_Palette.Name = "lbSelectAColor_Palette"
        Me.lbSelectAColor_Palette.Size = New System.Drawing.Size(75, 13)
        Me.lbSelectAColor_Palette.TabIndex = 27
        Me.lbSelectAColor_Palette.Text = "Select a color:"
        Me.lbSelectAColor_Palette.Visible = False
        '
        'pnPreviewPalette
        '
        Me.pnPreviewPalette.Location = New System.Drawing.Point(272, 91)
        Me.pnPreviewPalette.Name = "pnPreviewPalette"
        Me.pnPreviewPalette.Size = New System.Drawing.Size(141, 104)
        Me.pnPreviewPalette.TabIndex = 26
        '
        'pbPreview
        '
        Me.pbPreview.Location = New System.Drawing.Point(29, 74)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(233, 162)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbPreview.TabIndex = 1
        Me.pbPreview.TabStop = False
        '
        'pnFrame_r
        '
        Me.pnFrame_r.BackgroundImage = My.Resources.Resources.frame_r
        Me.pnFrame_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_r.Location = New System.Drawing.Point(439, 9)
        Me.pnFrame_r.Name = "pnFrame_r"
        Me.pnFrame_r.Size = New System.Drawing.Size(9, 247)
        Me.pnFrame_r.TabIndex = 19
        '
        'pnFrame_l
        '
        Me.pnFrame_l.BackgroundImage = My.Resources.Resources.frame_l
        Me.pnFrame_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_l.Location = New System.Drawing.Point(0, 9)
        Me.pnFrame_l.Name = "pnFrame_l"
        Me.pnFrame_l.Size = New System.Drawing.Size(9, 247)
        Me.pnFrame_l.TabIndex = 18
        '
        'pnFrame_b
        '
        Me.pnFrame_b.BackgroundImage = My.Resources.Resources.frame_b
        Me.pnFrame_b.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b.Controls.Add(Me.pnFrame_b_r)
        Me.pnFrame_b.Controls.Add(Me.pnFrame_b_l)
        Me.pnFrame_b.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnFrame_b.Location = New System.Drawing.Point(0, 256)
        Me.pnFrame_b.Name = "pnFrame_b"
        Me.pnFrame_b.Size = New System.Drawing.Size(448, 9)
        Me.pnFrame_b.TabIndex = 17
        '
        'pnFrame_b_r
        '
        Me.pnFrame_b_r.BackgroundImage = My.Resources.Resources.frame_b_r
        Me.pnFrame_b_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_b_r.Location = New System.Drawing.Point(439, 0)
        Me.pnFrame_b_r.Name = "pnFrame_b_r"
        Me.pnFrame_b_r.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_b_r.TabIndex = 20
        '
        'pnFrame_b_l
        '
        Me.pnFrame_b_l.BackgroundImage = My.Resources.Resources.frame_b_l
        Me.pnFrame_b_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_b_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_b_l.Name = "pnFrame_b_l"
        Me.pnFrame_b_l.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_b_l.TabIndex = 19
        '
        'pnFrame_t
        '
        Me.pnFrame_t.BackgroundImage = My.Resources.Resources.frame_t
        Me.pnFrame_t.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t.Controls.Add(Me.pnFrame_t_r)
        Me.pnFrame_t.Controls.Add(Me.pnFrame_t_l)
        Me.pnFrame_t.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFrame_t.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_t.Name = "pnFrame_t"
        Me.pnFrame_t.Size = New System.Drawing.Size(448, 9)
        Me.pnFrame_t.TabIndex = 16
        '
        'pnFrame_t_r
        '
        Me.pnFrame_t_r.BackgroundImage = My.Resources.Resources.frame_t_r
        Me.pnFrame_t_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_t_r.Location = New System.Drawing.Point(439, 0)
        Me.pnFrame_t_r.Name = "pnFrame_t_r"
        Me.pnFrame_t_r.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_t_r.TabIndex = 20
        '
        'pnFrame_t_l
        '
        Me.pnFrame_t_l.BackgroundImage = My.Resources.Resources.frame_t_l
        Me.pnFrame_t_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_t_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_t_l.Name = "pnFrame_t_l"
        Me.pnFrame_t_l.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_t_l.TabIndex = 19
        '
        'frmColorPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(448, 265)
        Me.Controls.Add(Me.lbSelectAColor_Palette)
        Me.Controls.Add(Me.pnPreviewPalette)
        Me.Controls.Add(Me.cmdBrowseDir)
        Me.Controls.Add(Me.tbDirectory)
        Me.Controls.Add(Me.pnFromPalette)
        Me.Controls.Add(Me.lbComingSoon)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.lbSelectAColor)
        Me.Controls.Add(Me.tbImagePath)
        Me.Controls.Add(Me.pbPreview)
        Me.Controls.Add(Me.pnFromName)
        Me.Controls.Add(Me.pnExtractedColors)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.pnFrame_r)
        Me.Controls.Add(Me.pnFrame_l)
        Me.Controls.Add(Me.cmdRandomColor)
        Me.Controls.Add(Me.pnFrame_b)
        Me.Controls.Add(Me.pnFrame_t)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmColorPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color Picker"
        Me.TopMost = True
        Me.pnMain.ResumeLayout(False)
        Me.pnTabs.ResumeLayout(False)
        Me.pnOldNewColors.ResumeLayout(False)
        Me.pnTab_l.ResumeLayout(False)
        Me.pnTab_r.ResumeLayout(False)
        Me.pnTab_b.ResumeLayout(False)
        Me.pnFromName.ResumeLayout(False)
        Me.pnFromPalette.ResumeLayout(False)
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFrame_b.ResumeLayout(False)
        Me.pnFrame_t.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnHS As System.Windows.Forms.Panel
    Friend WithEvents pnB As System.Windows.Forms.Panel
    Friend WithEvents flowNamelist As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbComingSoon As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents tbImagePath As System.Windows.Forms.TextBox
    Friend WithEvents pbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents pnExtractedColors As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t_r As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b_r As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_r As System.Windows.Forms.Panel
    Friend WithEvents pnMain As System.Windows.Forms.Panel
    Friend WithEvents cmdMinimize As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lbSelectAColor As System.Windows.Forms.Label
    Friend WithEvents flowHSB As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flowRGB As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flowCMYK As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flowHEX As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnTabs As System.Windows.Forms.Panel
    Friend WithEvents cmdFromValue As System.Windows.Forms.Button
    Friend WithEvents pnTab_b As System.Windows.Forms.Panel
    Friend WithEvents pnTab_b_r As System.Windows.Forms.Panel
    Friend WithEvents pnTab_b_l As System.Windows.Forms.Panel
    Friend WithEvents pnOldNewColors As System.Windows.Forms.Panel
    Friend WithEvents pnOriColor As System.Windows.Forms.Panel
    Friend WithEvents pnSelectedColor As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdRandomColor As System.Windows.Forms.Button
    Friend WithEvents cmdFromPicture As System.Windows.Forms.Button
    Friend WithEvents cmdFromPalette As System.Windows.Forms.Button
    Friend WithEvents cmdFromName As System.Windows.Forms.Button
    Friend WithEvents pnTab_l As System.Windows.Forms.Panel
    Friend WithEvents pnTab_r As System.Windows.Forms.Panel
    Friend WithEvents pnTab_t_l As System.Windows.Forms.Panel
    Friend WithEvents pnTab_t_r As System.Windows.Forms.Panel
    Friend WithEvents pnTab_l_m As System.Windows.Forms.Panel
    Friend WithEvents pnTab_r_m As System.Windows.Forms.Panel
    Friend WithEvents pnTab_t As System.Windows.Forms.Panel
    Friend WithEvents pnFromName As System.Windows.Forms.Panel
    Friend WithEvents pnFromPalette As System.Windows.Forms.Panel
    Friend WithEvents flowPalette As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdBrowseDir As System.Windows.Forms.Button
    Friend WithEvents tbDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lbSelectAColor_Palette As System.Windows.Forms.Label
    Friend WithEvents pnPreviewPalette As System.Windows.Forms.Panel
End Class
